using System;

namespace TXTemplateDesigner.Commands
{
   /// <summary>
   /// Displays the dialog the user can use to replace specific text.
   /// </summary>
   class OpenReplaceDialog : Command 
   {
      /// <summary>
      /// Constructor
      /// </summary>
      public OpenReplaceDialog() : base() { }

      /// <summary>
      /// Displays the dialog the user can use to replace specific text.
      /// </summary>
      public override void Invoke()
      {
          // get document
          TemplateEditor doc = TemplateDesigner.Instance.TemplateEditor;
          // The replace dialog acts on the whole document, not only the selection.
          if (doc != null)
          {
              // open replacement dialog
              doc.TX.Replace();
          }
      }

      public override void Reverse()
      {
      }
   }
}
