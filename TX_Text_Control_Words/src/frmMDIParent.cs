/*
 * The main MDI window builds its toolbar from two parallel arrays, stores a case number in each
 * button's Tag, and passes clicks to ToolbarHandler. Button states are refreshed after every
 * click, on each child activation, and on selection, text, header/footer and close events from
 * each child. ToolbarHandler must be given the form and the toolbar before its first refresh.
 */
using System;
using System.Windows.Forms;

namespace TX_Text_Control_Words
{
    /// <summary>
    /// The main window: an MDI container whose toolbar is run by ToolbarHandler. Each button's Tag
    /// holds the handler's case number for it.
    /// </summary>
    public class frmMDIParent : Form
    {
        private ToolBar toolBar1;
        private ToolbarHandler toolbarHandler;

        public frmMDIParent()
        {
            InitializeComponent();
            toolbarHandler = new ToolbarHandler();
            toolbarHandler.MainForm = this;
            toolbarHandler.MainFormToolbar = toolBar1;
            toolbarHandler.EnableToolbarButtons();
            // Header/footer buttons start off because no document window exists yet.
            toolbarHandler.HeaderFooterButtonEnable(false);
        }

        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.Run(new frmMDIParent());
        }

        /// <summary>
        /// texts and cases must stay the same length and in step, because the loop runs over
        /// texts.Length and indexes cases with the same i.
        /// </summary>
        private void InitializeComponent()
        {
            // Position in the toolbar: text and the handler's case number; -1 is a separator.
            string[] texts = { "New", "Open", "Save", "", "Preview", "Print", "", "Cut", "Copy", "Paste", "", "Undo", "Redo", "Find", "", "Header/Footer", "Switch", "First Page", "Default" };
            int[] cases = { 0, 1, 2, -1, 3, 4, -1, 5, 6, 7, -1, 8, 9, 10, -1, 11, 12, 13, 14 };
            this.toolBar1 = new ToolBar();
            for (int i = 0; i < texts.Length; i++)
            {
                ToolBarButton button = new ToolBarButton(texts[i]);
                button.Tag = cases[i];
                if (cases[i] < 0) button.Style = ToolBarButtonStyle.Separator;
                this.toolBar1.Buttons.Add(button);
            }
            this.toolBar1.Appearance = ToolBarAppearance.Flat;
            this.toolBar1.TextAlign = ToolBarTextAlign.Right;
            this.toolBar1.ButtonClick += new ToolBarButtonClickEventHandler(this.toolBar1_ButtonClick);
            this.Controls.Add(this.toolBar1);
            this.IsMdiContainer = true;
            this.ClientSize = new System.Drawing.Size(900, 600);
            this.Text = "TX Text Control Words";
            this.MdiChildActivate += new EventHandler(this.frmMDIParent_MdiChildActivate);
        }

        private void toolBar1_ButtonClick(object sender, ToolBarButtonClickEventArgs e)
        {
            toolbarHandler.ToolbarClickEventHandler((int)e.Button.Tag);
            // Refreshed after every command, since opening, closing, pasting or undoing changes
            // what the buttons can do.
            toolbarHandler.EnableToolbarButtons();
        }

        private void frmMDIParent_MdiChildActivate(object sender, EventArgs e)
        {
            toolbarHandler.EnableToolbarButtons();
            // ActiveMdiChild is null when no window is open, which turns the header/footer buttons
            // off.
            frmMDIChild child = ActiveMdiChild as frmMDIChild;
            toolbarHandler.HeaderFooterButtonEnable(child != null && child.HeaderFooterActive);
        }

        /// <summary>Opens an empty document in a new child window.</summary>
        public void FileNew()
        {
            OpenChild(new frmMDIChild());
        }

        /// <summary>Asks for a file and opens it in a new child window.</summary>
        public void FileOpen()
        {
            using (OpenFileDialog dialog = new OpenFileDialog())
            {
                dialog.Filter = "Documents (*.tx;*.rtf)|*.tx;*.rtf|All files (*.*)|*.*";
                if (dialog.ShowDialog() != DialogResult.OK) return;
                frmMDIChild child = new frmMDIChild();
                try
                {
                    child.FileOpen(dialog.FileName);
                }
                catch (Exception ex)
                {
                    // A window whose load failed is disposed and never shown, so OpenChild is not
                    // reached.
                    child.Dispose();
                    MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }
                OpenChild(child);
            }
        }

        private void OpenChild(frmMDIChild child)
        {
            child.MdiParent = this;
            // Mono raises MdiChildActivate only when a child is first shown; each switch activates the child.
            child.Activated += new EventHandler(this.frmMDIParent_MdiChildActivate);
            child.TextControl.SelectionChanged += delegate { toolbarHandler.EnableToolbarButtons(); };
            child.TextControl.TextChanged += delegate { toolbarHandler.EnableToolbarButtons(); };
            child.TextControl.HeaderFooterActivated += delegate { toolbarHandler.HeaderFooterButtonEnable(true); };
            child.TextControl.HeaderFooterDeactivated += delegate { toolbarHandler.HeaderFooterButtonEnable(false); };
            // BeginInvoke posts the refresh to run later on the UI thread, after the close has
            // been handled, instead of inside the closing event.
            child.FormClosed += delegate { BeginInvoke(new MethodInvoker(toolbarHandler.EnableToolbarButtons)); };
            child.Show();
            toolbarHandler.EnableToolbarButtons();
        }
    }
}
