namespace TXTemplateDesigner.Commands
{
   /// <summary>
   /// Inserts an image from a file at the cursor position
   /// </summary>
    class InsertImage : Command 
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public InsertImage() : base() { }

        /// <summary>
        /// Inserts an image from a file at the cursor position
        /// </summary>
        public override void Invoke()
        {
         // get document
         TemplateEditor doc = TemplateDesigner.Instance.TemplateEditor;
         if (doc != null)
         {
             // Add without arguments lets the text control ask the user for the image file.
             doc.TX.Images.Add();
         }
      }

        public override void Reverse()
        {
        }
    }
}
