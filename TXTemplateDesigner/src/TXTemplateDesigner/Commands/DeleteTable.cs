using System.Collections.Generic;

namespace TXTemplateDesigner.Commands
{
   /// <summary>
   /// Removes the table.
   /// </summary>
   class DeleteTable : Command 
   {
      /// <summary>
      /// Constructor
      /// </summary>
      public DeleteTable() : base() { }

      /// <summary>
      /// Removes the table.
      /// </summary>
      public override void Invoke()
      {
            // get document
            TemplateEditor doc = TemplateDesigner.Instance.TemplateEditor;
            if (doc == null)
                return;

            TXTextControl.TextControl tX = doc.TX;

            // Remove without arguments removes the table at the cursor, so it is called only when
            // a table is found there.
            TXTextControl.Table currentTable = tX.Tables.GetItem();

            // abort if currnet table is null
            if (currentTable != null)
                tX.Tables.Remove();
      }

      public override void Reverse()
      {
      }
   }
}
