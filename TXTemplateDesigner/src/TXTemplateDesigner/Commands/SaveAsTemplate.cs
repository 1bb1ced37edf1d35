namespace TXTemplateDesigner.Commands
{
   /// <summary>
   /// Saves the open template as custom named *.tx file. 
	/// <para>(will always prompt for a new file name.)</para>
   /// </summary>
	class SaveAsTemplate : Command
	{
		/// <summary>
		/// Constructor.
		/// </summary>
		public SaveAsTemplate()
			: base()
		{
		}

        /// <summary>
        /// Always asks for a new file name, even when the template was saved before.
        /// </summary>
        public override void Invoke()
        {
            TemplateEditor editor = TemplateDesigner.Instance.TemplateEditor;
            
			if (editor != null)
				editor.SaveAs();
        }

        public override void Reverse()
        {
        }
    }
}
