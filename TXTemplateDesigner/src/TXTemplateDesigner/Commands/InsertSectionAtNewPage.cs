/*
 * Command that adds a section break of kind BeginAtNewPage to the active editor's text control, so
 * the new section starts on a new page. Without an open editor Invoke does nothing.
 */
using System.Windows.Forms;
using TXTextControl;

namespace TXTemplateDesigner.Commands
{
    class InsertSectionAtNewPage : Command
    {
        #region Constructor

        public InsertSectionAtNewPage()
        {
        }
        #endregion

        #region Methods

        public override void Invoke()
        {
            TemplateEditor tEditor = TemplateDesigner.Instance.TemplateEditor;
            if (tEditor != null)
            {
                tEditor.TX.Sections.Add(SectionBreakKind.BeginAtNewPage);
            }
        }

        public override void Reverse()
        {
        }
        #endregion
    }
}
