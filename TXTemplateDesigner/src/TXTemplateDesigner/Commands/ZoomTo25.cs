namespace TXTemplateDesigner.Commands
{
    /// <summary>
    /// Sets the zoom factor of the document to 25%.
    /// </summary>    
    class ZoomTo25 : Command
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        public ZoomTo25()
            : base()
        { 
        }

        /// <summary>
        /// Sets the zoom factor of the document to 25%.
        /// </summary> 
        public override void Invoke()
        {
            // otherwise a click into status strip will set an empty editor's zoom to default 
            // throwing an exception
			TemplateEditor doc = TemplateDesigner.Instance.TemplateEditor;
			// Without this check a click in the status strip with no document open would throw.
			if (doc == null)
				return;
			TXTextControl.TextControl tX = doc.TX;

            // The zoom factor is a percentage, so 25 shows the page at a quarter of its size.
            tX.ZoomFactor = 25;
        }

        public override void Reverse()
        {
        }
    }
}
