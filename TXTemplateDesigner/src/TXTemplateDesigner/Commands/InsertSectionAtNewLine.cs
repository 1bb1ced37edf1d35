using TXTextControl;

namespace TXTemplateDesigner.Commands
{
   /// <summary>
   /// Inserts a new section below the cursor position.
   /// </summary>
   class InsertSectionAtNewLine : Command 
   {
      /// <summary>
      /// Constructor
      /// </summary>
      public InsertSectionAtNewLine() : base() { }

      /// <summary>
      /// Inserts a new section below the cursor position.
      /// </summary>
      public override void Invoke()
      {
         // get document
         TemplateEditor doc = TemplateDesigner.Instance.TemplateEditor;
         // The new section starts on a new line rather than a new page, below the cursor.
         if (doc != null)
         {
            doc.TX.Sections.Add(SectionBreakKind.BeginAtNewLine);
         }
      }

      public override void Reverse()
      {
      }
   }
}
