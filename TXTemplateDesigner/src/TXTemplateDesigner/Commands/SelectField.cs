namespace TXTemplateDesigner.Commands
{
    /// <summary>
    /// Selects the field item whose range is current within the open template document.
    /// </summary>
    class SelectField : Command
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        public SelectField()
            : base()
        {
        }

        /// <summary>
        /// Selects the field item whose range is current within the open template document.
        /// </summary>
        public override void Invoke()
        {
            // try to find the currently selected merge field
            TemplateEditor editor = TemplateDesigner.Instance.TemplateEditor;

            if (editor == null) return;

            PanelMailMerge mailMerge = TemplateDesigner.Instance.MailMerge;
            // May be null when the cursor is not in a field; the panel receives it unchanged.
            TXTemplateDesigner.MailMerge.ApplicationField field = editor.SelectedField;

            // sync
            mailMerge.SelectField(field);

            // refresh minieditor
            if (Properties.Settings.Default.ShowMiniEditor)
            {
                // Hiding before showing forces the mini editor to rebuild for the newly selected
                // field instead of keeping stale content.
                editor.HideMiniEditor();
                editor.ShowMiniEditor();
            }

            // Runs after the panel sync so menu and toolbar state reflect the new selection.
            TemplateDesigner.Instance.AdaptGuiState("SelectField");
        }

        public override void Reverse()
        {
        }
    }
}
