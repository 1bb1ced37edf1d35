namespace TXTemplateDesigner.Commands
{
    /// <summary>
    /// Sets the zoom factor of the document to 200%.
    /// </summary>
    class ZoomTo200 : Command
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        public ZoomTo200()
            : base()
        {
        }
        /// <summary>
        /// Sets the zoom factor of the document to 200%.
        /// </summary>
        public override void Invoke()
        {
            // otherwise a click into status strip will set an empty editor's zoom to default 
            // throwing an exception
            TemplateEditor doc = TemplateDesigner.Instance.TemplateEditor;
            if (doc == null)
                return;
            
            TXTextControl.TextControl tX = doc.TX;

            // 200 percent, twice the normal size.
            tX.ZoomFactor = 200;
        }

        public override void Reverse()
        {
        }
    }
}
