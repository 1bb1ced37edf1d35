/*
 * Inserts a field into the active template editor. If the database explorer has an item selected,
 * that field is inserted; otherwise an InsertEmptyField command runs instead. In both cases the
 * designer then adapts its GUI state.
 */
using TXTextControl;

namespace TXTemplateDesigner.Commands
{
    class InsertField : Command
    {
        public InsertField() : base() { }

        public override void Invoke()
        {
            var editor = TemplateDesigner.Instance.TemplateEditor;
            if (editor == null)
                return;

            var dbExplorer = TemplateDesigner.Instance.DatabaseExplorer;

            editor.HideMiniEditor();

            if (dbExplorer.IsItemSelected)
            {
                editor.InsertField(dbExplorer.SelectedField);
            }
            else
            {
                new InsertEmptyField().Invoke();
            }

            TemplateDesigner.Instance.AdaptGuiState("InsertField");
        }

        public override void Reverse() { }
    }
}
