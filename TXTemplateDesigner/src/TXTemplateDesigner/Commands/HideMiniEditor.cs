namespace TXTemplateDesigner.Commands
{
    /// <summary>
    /// Hides the docking MiniEditor if shown.
    /// </summary>
    class HideMiniEditor : Command
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        public HideMiniEditor()
            : base()
        {
        }

        /// <summary>
        /// Hides the docking MiniEditor if shown.
        /// </summary>
        public override void Invoke()
        {
			TemplateEditor doc = TemplateDesigner.Instance.TemplateEditor;
			if (doc == null)
				return;

            // Only the mini editor is hidden; the saved ShowMiniEditor setting stays as it is.
            doc.HideMiniEditor();
        }

        public override void Reverse()
        {
            // Undo shows the mini editor again even if it was hidden before Invoke.
            TemplateEditor doc = TemplateDesigner.Instance.TemplateEditor;
            if (doc != null)
            {
                doc.ShowMiniEditor();
            }
        }
    }
}
