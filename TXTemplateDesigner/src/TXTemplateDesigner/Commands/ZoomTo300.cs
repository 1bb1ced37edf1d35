namespace TXTemplateDesigner.Commands
{
    /// <summary>
    /// Sets the zoom factor of the document to 300%.
    /// </summary>
    class ZoomTo300 : Command
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        public ZoomTo300()
            : base()
        {
        }

        /// <summary>
        /// Sets the zoom factor of the document to 300%.
        /// </summary>
        public override void Invoke()
        {
            // otherwise a click into status strip will set an empty editor's zoom to default 
            // throwing an exception
			TemplateEditor doc = TemplateDesigner.Instance.TemplateEditor;
			if (doc == null)
				return;
			TXTextControl.TextControl tX = doc.TX;

			// 300 percent, three times the normal page size.
			tX.ZoomFactor = 300;
        }

        public override void Reverse()
        {
        }
    }
}
