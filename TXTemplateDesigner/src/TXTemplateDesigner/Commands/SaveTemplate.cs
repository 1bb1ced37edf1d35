namespace TXTemplateDesigner.Commands
{
    /// <summary>
    /// Saves the open template either as *.tx or *.rtf file. 
    /// This performs either as "Save" or as "Save As" if the document has not yet been saved.
    /// </summary>
	class SaveTemplate : Command
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        public SaveTemplate()
            : base()
        {
        }

        /// <summary>
        /// The editor decides whether to save in place or ask for a name as with Save As.
        /// </summary>
        public override void Invoke()
        {
            TemplateEditor editor = TemplateDesigner.Instance.TemplateEditor;
            
            if (editor != null)
                editor.Save();
        }

        public override void Reverse()
        {
        }
    }
}
