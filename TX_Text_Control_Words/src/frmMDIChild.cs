/*
 * A document window that wraps one TextControl, gives it a page view with four kinds of header and
 * footer, and forwards the toolbar's file, print, edit and find commands to it. The control's
 * header/footer events keep activeHeaderFooter current, and the three navigation methods read that
 * field to choose which header or footer to activate next. fileName ties FileOpen to FileSave, so
 * a document that was opened or already saved is saved again without a dialog.
 */
using System;
using System.IO;
using System.Windows.Forms;
using TXTextControl;

namespace TX_Text_Control_Words
{
    /// <summary>A document window: one TextControl, and the toolbar's actions on it.</summary>
    public class frmMDIChild : Form
    {
        /// <summary>
        /// Shared by every window and only ever incremented, so titles keep counting up after
        /// windows close. A window made for an opened file also uses a number before FileOpen
        /// replaces its title.
        /// </summary>
        private static int untitled;
        private TextControl textControl1;
        /// <summary>
        /// Null while the caret is in the main text; the navigation methods do nothing then.
        /// </summary>
        private HeaderFooter activeHeaderFooter;
        /// <summary>
        /// Null until a file is opened or first saved; FileSave asks for a name only while it is
        /// null.
        /// </summary>
        private string fileName;

        public frmMDIChild()
        {
            this.textControl1 = new TextControl();
            this.textControl1.Dock = DockStyle.Fill;
            this.textControl1.ViewMode = ViewMode.PageView;
            // All four kinds are created up front so that Activate can find each one when the user
            // moves between them.
            this.textControl1.HeadersAndFooters.Add(HeaderFooterType.HeaderBlank | HeaderFooterType.Footer | HeaderFooterType.HeaderFirstPage | HeaderFooterType.FooterFirstPage);
            this.textControl1.HeaderFooterActivated += delegate(object sender, HeaderFooterEventArgs e) { activeHeaderFooter = e.HeaderFooter; };
            this.textControl1.HeaderFooterDeactivated += delegate { activeHeaderFooter = null; };
            this.Controls.Add(this.textControl1);
            this.Text = "Document" + (++untitled);
        }

        public TextControl TextControl { get { return textControl1; } }
        public bool CanCopy { get { return textControl1.CanCopy; } }
        public bool CanPaste { get { return textControl1.CanPaste; } }
        public bool CanUndo { get { return textControl1.CanUndo; } }
        public bool CanRedo { get { return textControl1.CanRedo; } }
        public bool HeaderFooterActive { get { return activeHeaderFooter != null; } }

        public void FileOpen(string path)
        {
            // The file is loaded before fileName and the title change, so a load that throws
            // leaves both untouched and passes the exception to the caller.
            textControl1.Load(path);
            fileName = path;
            Text = Path.GetFileName(path);
        }

        /// <summary>Saves to the document's file, asking for one the first time.</summary>
        public void FileSave()
        {
            if (fileName == null)
            {
                using (SaveFileDialog dialog = new SaveFileDialog())
                {
                    dialog.Filter = "Documents (*.tx)|*.tx|All files (*.*)|*.*";
                    // On cancel nothing is saved and fileName stays null, so the next save asks
                    // again.
                    if (dialog.ShowDialog() != DialogResult.OK) return;
                    fileName = dialog.FileName;
                    Text = Path.GetFileName(fileName);
                }
            }
            textControl1.Save(fileName);
        }

        public void PrintPreview() { textControl1.PrintPreview(Text); }
        public void Print() { textControl1.Print(Text); }
        public void Cut() { textControl1.Cut(); }
        public void Copy() { textControl1.Copy(); }
        public void Paste() { textControl1.Paste(); }
        public void Undo() { textControl1.Undo(); }
        public void Redo() { textControl1.Redo(); }
        public void Find() { textControl1.Find(); }
        public void HeaderAttributes() { textControl1.SectionFormatDialog(1); }

        /// <summary>From a header to the footer of the same kind and back.</summary>
        public void SwitchBetweenHeaderAndFooter()
        {
            if (activeHeaderFooter == null) return;
            // Any type other than these four falls through the switch unchanged.
            switch (activeHeaderFooter.Type)
            {
                case HeaderFooterType.HeaderBlank: Activate(HeaderFooterType.Footer); break;
                case HeaderFooterType.Footer: Activate(HeaderFooterType.HeaderBlank); break;
                case HeaderFooterType.HeaderFirstPage: Activate(HeaderFooterType.FooterFirstPage); break;
                case HeaderFooterType.FooterFirstPage: Activate(HeaderFooterType.HeaderFirstPage); break;
            }
        }

        /// <summary>From the default header or footer to the first page's.</summary>
        public void GoToFirstPage()
        {
            if (activeHeaderFooter == null) return;
            if (activeHeaderFooter.Type == HeaderFooterType.HeaderBlank) Activate(HeaderFooterType.HeaderFirstPage);
            else if (activeHeaderFooter.Type == HeaderFooterType.Footer) Activate(HeaderFooterType.FooterFirstPage);
        }

        /// <summary>From the first page's header or footer to the default one.</summary>
        public void GoToDefault()
        {
            if (activeHeaderFooter == null) return;
            if (activeHeaderFooter.Type == HeaderFooterType.HeaderFirstPage) Activate(HeaderFooterType.HeaderBlank);
            else if (activeHeaderFooter.Type == HeaderFooterType.FooterFirstPage) Activate(HeaderFooterType.Footer);
        }

        /// <summary>
        /// Looks up the header or footer of the given kind and activates it; when the control
        /// returns no item for that kind, nothing happens.
        /// </summary>
        private void Activate(HeaderFooterType type)
        {
            HeaderFooter item = textControl1.HeadersAndFooters.GetItem(type);
            if (item != null) item.Activate();
        }
    }
}
