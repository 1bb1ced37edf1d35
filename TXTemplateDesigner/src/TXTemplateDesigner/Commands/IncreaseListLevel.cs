namespace TXTemplateDesigner.Commands
{
    /// <summary>
    /// Sets the list level of the current selection to the next higher level.
    /// </summary>
    class IncreaseListLevel : Command
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        public IncreaseListLevel()
            : base()
        {
        }

        /// <summary>
        /// Sets the list level of the current selection to the next higher level.
        /// </summary>
        public override void Invoke()
        {
            // abort if no editor available
			TemplateEditor doc = TemplateDesigner.Instance.TemplateEditor;
			if (doc == null)
				return;
			TXTextControl.TextControl tX = doc.TX;

            // adapt presentation
            tX.Selection.ListFormat.Level++;
            // The indent grows by one hanging indent per level, e.g. level 2 with left 360 and
            // hanging 360 becomes level 3 with left 720.
            tX.Selection.ListFormat.LeftIndent +=
                tX.Selection.ListFormat.HangingIndent;
        }

        public override void Reverse()
        {
        }
    }
}
