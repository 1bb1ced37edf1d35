/*
 * Flips the mail merge panel's visibility. It then asks the designer to toggle the check state of
 * the miViewMailMerge menu item.
 */
namespace TXTemplateDesigner.Commands
{
    class ToggleViewMailMerge : Command
    {
        public ToggleViewMailMerge() : base() { }

        public override void Invoke()
        {
            TemplateDesigner.Instance.MailMerge.Visible = !TemplateDesigner.Instance.MailMerge.Visible;
            TemplateDesigner.Instance.ToggleMenuItemCheck("miViewMailMerge");
        }

        public override void Reverse() { }
    }
}
