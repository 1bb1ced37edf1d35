namespace TXTemplateDesigner.Commands
{
    /// <summary>
    /// Displays a modal field properties dialog of the
    /// ApplicationField within the template document.
    /// </summary>
    class ShowFieldProps : Command
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        public ShowFieldProps()
            : base()
        {
        }

        /// <summary>
        /// Displays a modal field properties dialog of the
        /// ApplicationField within the template document.
        /// </summary>
        public override void Invoke()
        {
            TemplateEditor editor = TemplateDesigner.Instance.TemplateEditor;
            
            if (editor == null)
                return;

            TXTemplateDesigner.MailMerge.ApplicationField field =
                editor.SelectedField;

            // The dialog is opened only when the cursor is inside a merge field.
            if (field != null)
                field.ShowDialog();
        }

        public override void Reverse()
        {
        }
    }
}
