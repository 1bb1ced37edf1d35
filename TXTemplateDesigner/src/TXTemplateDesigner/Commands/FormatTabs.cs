namespace TXTemplateDesigner.Commands
{
   /// <summary>
   /// Displays a dialog that allows the user to specify the tabulators.
   /// </summary>
   class FormatTabs : Command 
   {
      /// <summary>
      /// Constructor
      /// </summary>
      public FormatTabs() : base() { }

      /// <summary>
      /// Displays a dialog that allows the user to specify the tabulators.
      /// </summary>
      public override void Invoke()
      {
          // get document
          TemplateEditor doc = TemplateDesigner.Instance.TemplateEditor;
          if (doc != null)
          {
              // The dialog edits the tab stops of the current paragraphs.
              doc.TX.TabDialog();
          }
      }

      public override void Reverse()
      {
      }
   }
}
