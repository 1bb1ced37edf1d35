/*
 * Macro built from LoadDocument followed by UpdateFieldPanels, so loading is paired with a panel
 * refresh.
 */
namespace TXTemplateDesigner.Commands
{
    class OpenDocument : Macro
    {
        #region Constructor

        public OpenDocument()
            : base(new Command[] { new LoadDocument(), new UpdateFieldPanels() })
        {
        }
        #endregion
    }
}
