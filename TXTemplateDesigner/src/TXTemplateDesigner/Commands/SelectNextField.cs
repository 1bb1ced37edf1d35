/*
 * Moves the editor's selection to the next field and then runs SelectField.
 */
using TXTemplateDesigner.MailMerge;

namespace TXTemplateDesigner.Commands
{
    class SelectNextField : Command
    {
        public SelectNextField() : base() { }

        public override void Invoke()
        {
            var editor = TemplateDesigner.Instance.TemplateEditor;
            if (editor == null)
                return;

            // Without a selected field there is no position to advance from, so the command stops
            // here.
            ApplicationField current = editor.SelectedField;
            if (current == null)
                return;

            // Only a field at the First or Amidst position advances; any other position leaves the
            // selection unchanged.
            if (current.Position == ApplicationField.FieldPosition.First || current.Position == ApplicationField.FieldPosition.Amidst)
            {
                editor.SelectNext();
                new SelectField().Invoke();
            }     
        }

        public override void Reverse() { }
    }
}
