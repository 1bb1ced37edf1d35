/*
 * Runs the main designer window as one form: a tab control with one template editor per tab page,
 * a mail merge panel, a database explorer, a menu, a toolbar and a status bar. Most menu and
 * toolbar handlers create a command object and call Invoke. The TemplateEditor property reads the
 * selected tab and is how handlers reach the current document; it is null when no tab is open.
 * AdaptGuiState enables items from that editor's state when a menu opens, the tab changes, or a
 * template is added or closed. Load restores the window geometry and settings that FormClosing
 * stores.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

using TXTextControl;

using TXTemplateDesigner.Commands;
using TXTemplateDesigner.Properties;

namespace TXTemplateDesigner
{
    internal class TemplateDesigner : Form
    {
        #region members and constants

        /// <summary>
        /// Appended to every window caption by the Title setter.
        /// </summary>
        private const string ApplicationTitle = "TX Text Control® Server Template Designer";
        /// <summary>
        /// Prefix of new tab names; getNewFilename adds the running number.
        /// </summary>
        private const string DefaultTemplateName = "Template";
        /// <summary>
        /// Backing field of Instance, assigned on first access.
        /// </summary>
        private static TemplateDesigner _instance;
        /// <summary>
        /// Counts the templates named since start, or since the last tab was closed. Only the
        /// number in new names depends on it.
        /// </summary>
        private int _iFilesCreated;
        /// <summary>
        /// Set through StartupFiles and cleared in Load after the files are opened.
        /// </summary>
        private string[] _aryCommandLineArgs;

        #endregion

        #region constructors

        protected TemplateDesigner()
        {
            // Builds every control, including the first tab and its editor, which the next two
            // statements read.
            InitializeComponent();

            // The designer already creates one tab, "Template1", so the counter starts at the tab
            // count and the next new template is named "Template2".
            _iFilesCreated = tabctrlTemplateEditor.TabCount;
            // The designer-created editor has an empty Filename, so it takes the tab's caption to
            // match later templates.
            TemplateEditor.Filename = tabctrlTemplateEditor.SelectedTab.Text;
        }

        #endregion

        #region properties

        /// <summary>
        /// The constructor is protected, so the form is built here on first access and every later
        /// call returns that same form.
        /// </summary>
        public static TemplateDesigner Instance
        {
            get
            {
                if (_instance == null)
                    _instance = new TemplateDesigner();
                return _instance;
            }
        }

        /// <summary>
        /// Each call reads the tab control again, so an editor reference held across a tab switch
        /// still points at the old tab. Any other control placed first on a page would make the
        /// cast throw InvalidCastException.
        /// </summary>
        public TemplateEditor TemplateEditor
        {
            get
            {
                // Null when no tab is selected, for example after the last tab is closed; every
                // caller must check before use.
                if (tabctrlTemplateEditor.TabCount == 0 || tabctrlTemplateEditor.SelectedTab == null)
                    return null;

                // Assumes the editor is the first child of every tab page, as NewTemplate and the
                // designer add it.
                return (TemplateEditor)tabctrlTemplateEditor.SelectedTab.Controls[0];
            }
        }

        /// <summary>
        /// Exposes the designer-created mail merge panel; CloseTemplate and AdaptGuiState reach it
        /// through this property.
        /// </summary>
        public PanelMailMerge MailMerge
        {
            get
            {
                return this.pnlMailMerge;
            }

        }

        /// <summary>
        /// Exposes the database explorer panel in the same way; AdaptGuiState uses it.
        /// </summary>
        public PanelDatabaseExplorer DatabaseExplorer
        {
            get
            {
                return this.pnlDatabaseExplorer;
            }

        }

        #endregion

        #region properties

        /// <summary>
        /// Must be set before the form loads; the files are opened once in Load.
        /// </summary>
        public string[] StartupFiles
        {
            set
            {
                _aryCommandLineArgs = value;
            }
        }

        /// <summary>
        /// Write-only; within this form SetTitle is its caller.
        /// </summary>
        public string Title
        {
            set
            {
                // An empty value shows only the application name; otherwise, for example,
                // "Invoice.docx - " followed by the application title.
                this.Text = value + (value != "" ? " - " : "") + ApplicationTitle;
            }

        }

        #endregion

        #region event handling
        private void TemplateDesigner_Load(object sender, EventArgs e)
        {
            // The executable's own path, used only to find its folder.
            System.IO.FileInfo fileInfo = new System.IO.FileInfo(System.Reflection.Assembly.GetExecutingAssembly().Location);
            // The help file is expected next to the executable.
            helpProvider.HelpNamespace = fileInfo.DirectoryName + "\\TXTemplateDesigner.chm";

            // Reload rereads the stored values before the window geometry is applied.
            Settings.Default.Reload();

            // StartPosition is Manual in InitializeComponent, so the stored location is used
            // instead of a system-chosen one.
            this.Location = Settings.Default.MainFormLocation;
            this.Size = Settings.Default.MainFormSize;
            // Set after Location and Size, so the bounds just applied become the ones the window
            // restores to from a maximized state.
            this.WindowState = Settings.Default.MainFormWindowState;

            // Menu checks mirror the panels' current visibility.
            this.miViewDatabaseExplorer.Checked = pnlDatabaseExplorer.Visible;
            this.miViewMailMerge.Checked = pnlMailMerge.Visible;
            // The mini editor has no panel to read, so its check comes from the stored setting and
            // is written back when the form closes.
            this.miViewEditor.Checked = Settings.Default.ShowMiniEditor;

            // These collections are null until something has been stored, and later Contains, Add
            // and Remove calls need an instance.
            if (Settings.Default.RecentDbConnections == null)
                Settings.Default.RecentDbConnections = new StringCollection();
            if (Settings.Default.RecentFiles == null)
                Settings.Default.RecentFiles = new StringCollection();

            // An empty event refreshes only the menu items common to every call.
            AdaptGuiState("");

            // Puts the caret in the first tab's editor, the one the designer creates.
            templateEditor1.Focus();

            // open specified documents
            if (_aryCommandLineArgs != null)
                if (_aryCommandLineArgs.Length > 0)
                {
                    // The constructor is protected and reached through Instance, so Instance is
                    // this same form.
                    TemplateDesigner.Instance.Open(_aryCommandLineArgs);
                    // Cleared so the startup files are opened only once.
                    _aryCommandLineArgs = null;
                }
        }

        /// <summary>
        /// Stores the window state and the recent files, then tries to close every template. If any
        /// tab is left open, shutdown is cancelled.
        /// </summary>
        private void TemplateDesigner_FormClosing(object sender, FormClosingEventArgs e)
        {
            // When maximized or minimized, Location and Size describe that state. RestoreBounds
            // holds the normal-window bounds, which are what should be restored next start.
            if (this.WindowState == FormWindowState.Normal)
            {
                Settings.Default.MainFormLocation = this.Location;
                Settings.Default.MainFormSize = this.Size;
            }
            else
            {
                Settings.Default.MainFormLocation = this.RestoreBounds.Location;
                Settings.Default.MainFormSize = this.RestoreBounds.Size;
            }

            // A minimized state is stored as is, so Load restores it on the next start.
            Settings.Default.MainFormWindowState = this.WindowState;

            // The menu check is the live value of the mini editor toggle.
            Settings.Default.ShowMiniEditor = this.miViewEditor.Checked;

            // if more than 10 recent files, trim the excess
            if (Settings.Default.RecentFiles.Count > 10)
            {
                // AddToFileList appends the newest path at the end, so removing from index 0 drops
                // the oldest entries and keeps the last ten. For example, 13 entries lose the
                // first 3.
                int l_i = Settings.Default.RecentFiles.Count - 10;
                for (int a = 0; a < l_i; a++)
                    Settings.Default.RecentFiles.RemoveAt(0);
            }

            // Settings are saved before templates are closed, so the window layout and recent
            // files persist even if the user cancels shutdown in a save prompt below.
            Settings.Default.Save();

            // If one of the templates is still open, close all templates
            if (TemplateDesigner.Instance.TemplateEditor != null)
            {
                // CloseAllTemplates stops at the first tab whose save prompt is cancelled, so an
                // editor can still be selected afterwards.
                new CloseAllTemplates().Invoke();
            }

            // Cancel shutdown if one of the templates is still open
            if (TemplateDesigner.Instance.TemplateEditor != null)
                e.Cancel = true;
        }
        #endregion

        #region public methods

        /// <summary>
        /// Opens each existing file that has an accepted extension. Paths that do not exist or have
        /// another extension are skipped without a message.
        /// </summary>
        public void Open(string[] pFilenames)
        {
            // With no tab open nothing is opened.
            TemplateEditor te = TemplateDesigner.Instance.TemplateEditor;

            if (te == null)
                return;

            // i counts every path, skipped ones included. For example, with "a.txt" followed by
            // "b.docx", b.docx gets a new tab, because its i is 1.
            for (int i=0;i<pFilenames.Length;i++)
            {
                string strFilename = pFilenames[i];

                // The extension test looks for "(*" plus the lower-cased extension in the filter
                // text. "Report.DOCX" matches "(*.docx)", while a file with no extension gives
                // "(*)", which matches nothing.
                if (File.Exists(strFilename))
                    if ("MS Word (*.docx)|*.docx|MS Word 97-2003 (*.doc)|*.doc|Rich Text Format (*.rtf)|*.rtf|TX Template (*.txd)|*.txd".Contains("(*" + Path.GetExtension(strFilename).ToLower() + ")"))
                    {
                        // The first file goes into the current tab; each later file gets a new tab
                        // first.
                        if ((i > 0)) new CreateNewTemplate().Invoke();
                        // Read again because CreateNewTemplate may have changed the selected tab.
                        // The panels are refreshed once, after the last path in the list opens.
                        te = TemplateDesigner.Instance.TemplateEditor;

                        // A file that fails to open has its tab closed instead of leaving an empty
                        // tab behind.
                        if (!te.Open(strFilename))
                            new CloseTemplate().Invoke();
                        else
                            if ((i + 1) == pFilenames.Length)
                            new UpdateFieldPanels().Invoke();
                    }
            }
        }

        /// <summary>
        /// Creates an editor named by the counter, puts it in a new tab page whose caption is that
        /// same name, and selects the page.
        /// </summary>
        public void NewTemplate()
        {
            // instantiate template editor
            TemplateEditor te = new TemplateEditor();
            te.Filename = getNewFilename();
            // Fill docking makes the editor follow the tab page's size.
            te.Dock = DockStyle.Fill;

            // create new tab page and add template editor as a child control
            TabPage tp = new TabPage(te.Filename);
            tp.Controls.Add(te);

            // add new tab page and select the tab for editing
            tabctrlTemplateEditor.TabPages.Add(tp);
            tabctrlTemplateEditor.SelectedTab = tp;

            // Switching between existing tabs refreshes menus through SelectedIndexChanged. The
            // explicit call covers the step from no tab to one.
            if (tabctrlTemplateEditor.TabCount == 1)
            {
                // adapting GUI state
                this.AdaptGuiState("NewTemplate");
            }
        }

        /// <summary>
        /// Returns false only when the user cancels the save prompt. Otherwise the tab that was
        /// selected is removed, after saving it if the user chose Yes.
        /// </summary>
        public bool CloseTemplate()
        {
            // Tab, index and count are read before the save prompt so the tab that was current is
            // the one removed.
            TabPage tabpage = tabctrlTemplateEditor.SelectedTab;
            int l_Current = tabctrlTemplateEditor.SelectedIndex;
            int l_Count = tabctrlTemplateEditor.TabCount;

            // ask to save changes
            if (this.TemplateEditor.HasChanged)
            {
                // The prompt appears only for a changed document; No closes it without saving.
                DialogResult dr = MessageBox.Show(this, "Save changes to " + TemplateEditor.Title + "?", "TX Template Designer", MessageBoxButtons.YesNoCancel);
                switch (dr)
                {
                    // Returning false keeps the tab open and tells CloseAllTemplates to stop.
                    case DialogResult.Cancel:
                        return false;
                    case DialogResult.Yes:
                        {
                            // Saves through the same command as File > Save before the tab is
                            // removed.
                            new SaveTemplate().Invoke();
                            break;
                        }
                    default:
                        break;
                }
            }

            // select a tab page
            if (l_Count == 1)
                tabctrlTemplateEditor.SelectedIndex = -1;
            else
            {
                // The neighbour is selected before removal so that TemplateEditor refers to it
                // once the tab is gone. With 3 tabs, closing index 1 selects index 2 and closing
                // index 2 selects index 1.
                l_Count--;

                if (l_Current < l_Count)
                    tabctrlTemplateEditor.SelectedIndex = ++l_Current;
                else
                    tabctrlTemplateEditor.SelectedIndex = --l_Current;
            }

            // Removes the page captured at the start; while other tabs remain, it is no longer the
            // selected one.
            tabctrlTemplateEditor.TabPages.Remove(tabpage);

            // With no tab left the SelectedIndexChanged handler returns early, so the title and
            // mail merge views are cleared here instead.
            if (tabctrlTemplateEditor.TabCount == 0)
            {
                // Resetting the counter makes the next new template "Template1" again.
                _iFilesCreated = 0;

                // With no editor left, SetTitle shows only the application name.
                this.SetTitle();
                
                // update mail merge view
                this.MailMerge.UpdateFieldView();
                this.MailMerge.UpdateBlockView();
            }

            // "CloseTemplate" matches no menu case, so only the items that are always updated, the
            // editor and the panels are refreshed.
            AdaptGuiState("CloseTemplate");

            return true;
        }


        /// <summary>
        /// Starts with whichever tab is selected; each CloseTemplate moves the selection to a
        /// neighbour before removing its tab.
        /// </summary>
        public void CloseAllTemplates()
        {
            // Each successful CloseTemplate removes one tab, so the loop ends when none are left
            // or the user cancels.
            while (tabctrlTemplateEditor.TabCount > 0)
            {
                if (!CloseTemplate()) return;
            }
        }

        private void tabctrlTemplateEditor_SelectedIndexChanged(object sender, EventArgs e)
        {
            // No tab is selected after the last one is closed, so nothing is refreshed.
            if (this.TemplateEditor == null)
                return;

            // update mail merge view
            new UpdateFieldLists().Invoke();
            new UpdateBlockLists().Invoke();

            // Focus returns to the editor so typing continues after a tab switch.
            this.TemplateEditor.Focus();

            // Passes its own name, which matches no menu case, so only the shared items are
            // recomputed.
            AdaptGuiState("tabctrlTemplateEditor");
        }

        /// <summary>
        /// Updates the window caption and the selected tab's caption from the editor's Title. With
        /// no editor, only the window caption is reset.
        /// </summary>
        public void SetTitle()
        {
            if (this.TemplateEditor != null)
            {
                // The tab caption follows the editor title, so a save under a new name shows on
                // both.
                TemplateDesigner.Instance.Title = TemplateEditor.Title;
                tabctrlTemplateEditor.SelectedTab.Text = TemplateEditor.Title;
            }
            else
                TemplateDesigner.Instance.Title = ""; 
        }

        /// <summary>
        /// Uses an empty prefix, so only ex.Message is shown.
        /// </summary>
        public void ErrorMessage(Exception ex)
        {
            ErrorMessage("", ex);
        }

        public void ErrorMessage(string msg, Exception ex)
        {
            // "internal" is replaced by a generic text, and an empty message shows only
            // ex.Message. ("Open failed", ex) shows "Open failed: " followed by ex.Message.
            MessageBox.Show(this,
                (msg.Equals("internal") ? "An internal error occurred" : msg) + (msg.Equals("") ? "" : ": ") + ex.Message, 
                "TX Template Designer");

        }
        #endregion

        #region event handling
        /// <summary>
        /// KeyPreview is on in InitializeComponent, so the form receives key presses before the
        /// focused control does.
        /// </summary>
        private void TemplateDesigner_KeyPress(object sender, KeyPressEventArgs e)
        {
            TemplateEditor l_te = TemplateDesigner.Instance.TemplateEditor;
            if (l_te == null)
                return;

            // Escape
            if (l_te.SelectedField != null || l_te.SelectedBlock != null)
                if (e.KeyChar == 0x1B)
                {
                    new HideMiniEditor().Invoke();
                    // Handled keeps the Esc character from reaching the focused control. Esc with
                    // nothing selected is left alone.
                    e.Handled = true;
                }
        }

        /// <summary>
        /// Closes the selected tab through the same command as File &gt; Close, including its save
        /// prompt.
        /// </summary>
        private void tabctrlTemplateEditor_DoubleClick(object sender, EventArgs e)
        {
            new CloseTemplate().Invoke();
        }

        #endregion

        #region default factory methods

        #region helper methods

        public static int Twips2Pixels(int twips, float dpi)
        {
            TemplateEditor te = TemplateDesigner.Instance.TemplateEditor;
            if (te != null)
            {
                // 1440 twips make one inch, and the result is scaled by the zoom percentage. For
                // example, 1440 twips at 96 dpi and zoom 100 give 96 px; at zoom 150 they give 144
                // px.
                return (int)Math.Round((dpi * twips / 1440D) * TemplateDesigner.Instance.TemplateEditor.TX.ZoomFactor / 100);
            }
            // int.MinValue marks "no editor open"; callers must test for it before using the
            // result.
            return int.MinValue;
        }

        /// <summary>
        /// For example, 96 px at 96 dpi and zoom 200 give 720 twips, half the value at zoom 100.
        /// </summary>
        public static int Pixels2Twips(int px, float dpi)
        {
            TemplateEditor te = TemplateDesigner.Instance.TemplateEditor;
            if (te != null)
            {
                // At zoom 100, 96 px at 96 dpi give 1440 twips; the zoom is divided out, the inverse of Twips2Pixels.
                return (int)Math.Round((px / dpi) * 1440D * 100 / TemplateDesigner.Instance.TemplateEditor.TX.ZoomFactor);
            }
            // int.MinValue marks "no editor open", as in Twips2Pixels.
            return int.MinValue;
        }


        /// <summary>
        /// Double quotes are removed and spaces become underscores: "First Name" in quotes becomes
        /// First_Name.
        /// </summary>
        public static string NormalizeFieldName(string pName)
        {
            // Both replacements act on every occurrence; an empty name stays empty.
            string l_Tmp = pName.Replace("\"", "");
            return l_Tmp.Replace(" ", "_");
        }
        #endregion

        #region private methods

        // sequence for new template names
        private string getNewFilename()
        {
            // Pre-increment: after 3 templates created the next name is "Template4".
            return DefaultTemplateName + (++_iFilesCreated).ToString();
        }

        #endregion

        #endregion

        #region GUI state flags

        // Mono's ToolStripItemCollection.Find does not search the drop-down menus, so the items
        // of the given name are looked up here, nested menus included.
        private ToolStripItem[] FindMenuItems(string pName)
        {
            List<ToolStripItem> found = new List<ToolStripItem>();
            // Collections still to scan. The stack visits nested menus depth first and scans each
            // collection once.
            Stack<ToolStripItemCollection> menus = new Stack<ToolStripItemCollection>();
            menus.Push(mainMenu.Items);
            while (menus.Count > 0)
            {
                // Matches are collected from every level, so a name used twice yields both items,
                // in scan order.
                foreach (ToolStripItem item in menus.Pop())
                {
                    if (item.Name == pName) found.Add(item);
                    // Every drop-down item is pushed, even one without children; an empty
                    // collection just ends that branch.
                    if (item is ToolStripDropDownItem) menus.Push(((ToolStripDropDownItem)item).DropDownItems);
                }
            }
            return found.ToArray();
        }

        // test for a certain menu entry being visible    
        public bool IsMenuItemEnabled(string pName)
        {
            // Reports the item's Visible flag. Find searches nested menus and the last match is
            // used. No match, or a match that is not a ToolStripMenuItem such as a separator,
            // throws and yields false.
            try
            {
                ToolStripItem[] results = FindMenuItems(pName);
                // An empty result makes the index -1, which throws; a match that is not a menu
                // item leaves mi null. Both paths land in the catch.
                ToolStripMenuItem mi = results[results.Length - 1] as ToolStripMenuItem;
                return mi.Visible;
            }
            catch
            {
                return false;
            }
        }

        // toggle menu entry's visibility
        public void ToggleMenuItem(string pName)
        {
            // Missing or non-menu items are silently ignored.
            try
            {
                ToolStripItem[] results = FindMenuItems(pName);
                ToolStripMenuItem mi = results[results.Length - 1] as ToolStripMenuItem;
                // Uses the same lookup and flips the last match only.
                mi.Visible = !mi.Visible;
            }
            catch
            { }
        }

        // test for a certain menu entry being checked    
        public bool IsMenuItemChecked(string pName)
        {
            // Same lookup as above; an unknown name yields false.
            try
            {
                // The last scanned match is used, as in the two methods above.
                ToolStripItem[] results = FindMenuItems(pName);
                ToolStripMenuItem mi = results[results.Length - 1] as ToolStripMenuItem;
                return mi.Checked;
            }
            catch
            {
                return false;
            }
        }

        // toggle menu entry's check state
        public void ToggleMenuItemCheck(string pName)
        {
            // Unknown names are silently ignored.
            try
            {
                ToolStripItem[] results = FindMenuItems(pName);
                ToolStripMenuItem mi = results[results.Length - 1] as ToolStripMenuItem;
                // Only the check mark flips; this raises CheckedChanged but not Click, so the
                // command bound to the item does not run.
                mi.Checked = !mi.Checked;
            }
            catch
            {
            }
        }

        /// <summary>
        /// pEvent names the menu being opened, and only that menu's items are recomputed. Items in
        /// the File, Edit, Insert and Format sections below and the toolbar are updated on every
        /// call. An unrecognised value, such as "", updates just those.
        /// </summary>
        public void AdaptGuiState(string pEvent)
        {
            // After this form's own items, the editor gets the same pEvent when one is open. Both
            // panels always get it, even with no editor.
            switch (pEvent)
            {
                case "miFile" :
                    // File
                    miFilePageSetup.Enabled = (TemplateEditor != null);
                    miFilePrintPreview.Enabled = (TemplateEditor != null);
                    break;

                case "miView" :
                    // View
                    miViewEditor.Enabled = (TemplateEditor != null);
                    miViewZoom.Enabled = (TemplateEditor != null);
                    break;

                case "miInsert" :
                    // Insert
                    miInsertImage.Enabled = (TemplateEditor != null);
                    miInsertTextFrame.Enabled = (TemplateEditor != null && TemplateEditor.CanAddTextFrame);
                    // Break is enabled when either a page break or a section can be added at the
                    // caret.
                    miInsertBreak.Enabled = (TemplateEditor != null && (TemplateEditor.CanAddPageBreak || TemplateEditor.CanAddSection));
                    miInsertHeadersAndFooters.Enabled = (TemplateEditor != null);
                    break;

                case "miFormat" :
                    // Format
                    miFormatCharacter.Enabled = (TemplateEditor != null);
                    miFormatParagraph.Enabled = (TemplateEditor != null);
                    miFormatTabs.Enabled = (TemplateEditor != null);
                    miFormatLists.Enabled = (TemplateEditor != null);
                    miFormatListsAttributes.Enabled = (TemplateEditor != null);
                    // A level change needs the caret inside a list and a level still to move to.
                    // At the maximum level only Decrease stays enabled, and at the minimum only
                    // Increase.
                    miFormatListsIncreaseLevel.Enabled = (TemplateEditor != null && TemplateEditor.IsInsideList && !TemplateEditor.IsListLevelAtMax);
                    miFormatListsDecreaseLevel.Enabled = (TemplateEditor != null && TemplateEditor.IsInsideList && !TemplateEditor.IsListLevelAtMin);
                    // Each numbering item is disabled while the list already uses that format, so
                    // only the other formats can be chosen.
                    miFormatListsArabic.Enabled = (TemplateEditor != null && !TemplateEditor.IsListNumberFormat(NumberFormat.ArabicNumbers));
                    miFormatListsCapitals.Enabled = (TemplateEditor != null && !TemplateEditor.IsListNumberFormat(NumberFormat.CapitalLetters));
                    miFormatListsLetters.Enabled = (TemplateEditor != null && !TemplateEditor.IsListNumberFormat(NumberFormat.Letters));
                    miFormatListsRoman.Enabled = (TemplateEditor != null && !TemplateEditor.IsListNumberFormat(NumberFormat.CapitalRomanNumbers));
                    miFormatListsSmallRoman.Enabled = (TemplateEditor != null && !TemplateEditor.IsListNumberFormat(NumberFormat.RomanNumbers));
                    miFormatListsBullets.Enabled = (TemplateEditor != null && !TemplateEditor.IsListBulleted);
                    miFormatStyles.Enabled = (TemplateEditor != null);
                    // Image and text frame formatting depend on what is selected at the moment the
                    // menu opens.
                    miFormatImage.Enabled = (TemplateEditor != null && TemplateEditor.IsImageSelected);
                    miFormatTextFrame.Enabled = (TemplateEditor != null && TemplateEditor.IsInsideTextFrame);
                    break;

                case "miTable" :
                    // Table
                    miTableInsert.Enabled = (TemplateEditor != null);
                    miTableDelete.Enabled = (TemplateEditor != null && TemplateEditor.IsInsideTable);
                    miTableSplit.Enabled = (TemplateEditor != null && TemplateEditor.IsInsideTable);
                    miTableSelect.Enabled = (TemplateEditor != null && TemplateEditor.IsInsideTable);
                    miTableGridLines.Enabled = (TemplateEditor != null);
                    miTableProperties.Enabled = (TemplateEditor != null && TemplateEditor.IsInsideTable);
                    break;

                // Each table submenu is recomputed when it opens, through its own DropDownOpening
                // handler.
                case "miTableInsert" :
                    // Table->Insert
                    miTableInsertTable.Enabled = (TemplateEditor != null && TemplateEditor.CanAddTable);
                    miTableInsertColumnToTheLeft.Enabled = (TemplateEditor != null && TemplateEditor.CanAddTableColumn);
                    miTableInsertColumnToTheRight.Enabled = (TemplateEditor != null && TemplateEditor.CanAddTableColumn);
                    miTableInsertRowAbove.Enabled = (TemplateEditor != null && TemplateEditor.CanAddTableRow);
                    miTableInsertRowBelow.Enabled = (TemplateEditor != null && TemplateEditor.CanAddTableRow);
                    break;

                case "miTableDelete" :
                    // Table->Delete
                    miTableDeleteTable.Enabled = (TemplateEditor != null && TemplateEditor.IsInsideTable);
                    miTableDeleteColumns.Enabled = (TemplateEditor != null && TemplateEditor.CanRemoveTableColumns);
                    miTableDeleteRows.Enabled = (TemplateEditor != null && TemplateEditor.CanRemoveTableRows);
                    break;

                case "miTableSplit" :
                    // Table->Split
                    miTableSplitAbove.Enabled = (TemplateEditor != null && TemplateEditor.CanSplitTable);
                    miTableSplitBelow.Enabled = (TemplateEditor != null && TemplateEditor.CanSplitTable);
                    break;

                case "miTableSelect" :
                    // Table->Select
                    miTableSelectTable.Enabled = (TemplateEditor != null && TemplateEditor.IsInsideTable);
                    miTableSelectRow.Enabled = (TemplateEditor != null && TemplateEditor.IsInsideTable);
                    miTableSelectCell.Enabled = (TemplateEditor != null && TemplateEditor.IsInsideTable);
                    break;
            }

            // File
            miFileClose.Enabled = (TemplateEditor != null);
            miFileCloseAll.Enabled = (TemplateEditor != null);
            // Save stays enabled for a new file even when unchanged, so it can be given a path.
            miFileSave.Enabled = (TemplateEditor != null && (TemplateEditor.IsNewFile || TemplateEditor.HasChanged));
            miFileSaveAs.Enabled = (TemplateEditor != null);
            miFilePrint.Enabled = (TemplateEditor != null);

            // Edit
            miEditUndo.Enabled = (TemplateEditor != null && CommandHistory.Instance.CanUndo);
            miEditRedo.Enabled = (TemplateEditor != null && CommandHistory.Instance.CanRedo);
            miEditDeleteField.Enabled = (TemplateEditor != null && TemplateEditor.IsInsideField);
            miEditCut.Enabled = (TemplateEditor != null && TemplateEditor.CanCopy);  
            miEditCopy.Enabled = (TemplateEditor != null && TemplateEditor.CanCopy);
            miEditPaste.Enabled = (TemplateEditor != null && TemplateEditor.CanPaste);
            // An empty document disables Find, Replace and Select All, since there is nothing to
            // find or select.
            miEditFind.Enabled = (TemplateEditor != null && !TemplateEditor.IsEmpty);
            miEditFindAndReplace.Enabled = (TemplateEditor != null && !TemplateEditor.IsEmpty);
            miEditSelectAll.Enabled = (TemplateEditor != null && !TemplateEditor.IsEmpty);

            // Insert
            miInsertField.Enabled = (TemplateEditor != null && TemplateEditor.CanAddField);  
            miInsertBlock.Enabled = (TemplateEditor != null && TemplateEditor.CanAddBlock);

            // Format

            miFormatField.Enabled = (TemplateEditor != null && TemplateEditor.SelectedField != null);

            // Toolbar
            tbbClose.Enabled = (TemplateEditor != null);
            // The toolbar's Save follows the same rule as the Save menu item.
            tbbSave.Enabled = (TemplateEditor != null && (TemplateEditor.IsNewFile || TemplateEditor.HasChanged));
            tbbPrint.Enabled = (TemplateEditor != null);
            
            // Let child controls to adapt themselves
            //==========================================

            // template header form
            if (TemplateEditor != null)
                this.TemplateEditor.AdaptGuiState(pEvent);

            // database form
            DatabaseExplorer.AdaptGuiState(pEvent);

            // mail merge form
            MailMerge.AdaptGuiState(pEvent);
        }
        private void TemplateDesigner_KeyUp(object sender, KeyEventArgs e)
        {
            e.SuppressKeyPress = false;
        }
        #endregion
        #region menus
        #region File Menu

        /// <summary>
        /// Each top-level menu recomputes its own items as it opens, so their state is current when
        /// they are shown.
        /// </summary>
        private void miFile_DropDownOpening(object sender, EventArgs e)
        {
            TemplateDesigner.Instance.AdaptGuiState("miFile");
        }

        private void miFileNew_Click(object sender, EventArgs e)
        {
            // File > New uses OpenNewTab, while the toolbar's New uses CreateNewTemplate.
            new OpenNewTab().Invoke();
        }

        private void miFileOpen_Click(object sender, EventArgs e)
        {
            new OpenDocument().Invoke();
        }

        private void miFileClose_Click(object sender, EventArgs e)
        {
            new CloseTemplate().Invoke();
        }
        
        private void miFileCloseAll_Click(object sender, EventArgs e)
        {
            new CloseAllTemplates().Invoke();
        }

        private void miFileSave_Click(object sender, EventArgs e)
        {
            new SaveTemplate().Invoke();
        }

        private void miFileSaveAs_Click(object sender, EventArgs e)
        {
            new SaveAsTemplate().Invoke();
        }

        private void miFilePageSetup_Click(object sender, EventArgs e)
        {
            new SetupPage().Invoke();
        }

        private void miFilePrintPreview_Click(object sender, EventArgs e)
        {
            new ShowPrintPreview().Invoke();
        }

        private void miFilePrint_Click(object sender, EventArgs e)
        {
            new PrintTemplate().Invoke();
        }

        private void miFileExit_Click(object sender, EventArgs e)
        {
            new ExitApplication().Invoke();
        }
        /// <summary>
        /// Removing first keeps each path unique and moves a reopened file to the end, where the
        /// newest entries live.
        /// </summary>
        public void AddToFileList(string pPath)
        {
            // replace file name already contained in the list
            if (Settings.Default.RecentFiles.Contains(pPath))
                Settings.Default.RecentFiles.Remove(pPath);

            // add to file list
            Settings.Default.RecentFiles.Add(pPath);
        }

        #endregion
        #region Edit Menu

        /// <summary>
        /// miEdit has no case in AdaptGuiState, so opening Edit refreshes only the shared items.
        /// Every Edit item is among them.
        /// </summary>
        private void miEdit_DropDownOpening(object sender, EventArgs e)
        {
            AdaptGuiState("miEdit");
        }

        private void miEditUndo_Click(object sender, EventArgs e)
        {
            // Undo and Redo act on the shared CommandHistory rather than on a new command object.
            CommandHistory.Instance.Undo();
        }

        private void miEditRedo_Click(object sender, EventArgs e)
        {
            CommandHistory.Instance.Redo();
        }

        private void miEditDeleteField_Click(object sender, EventArgs e)
        {
            new DeleteField().Invoke();
        }

        private void miEditCut_Click(object sender, EventArgs e)
        {
            new CutSelection().Invoke();
        }

        private void miEditCopy_Click(object sender, EventArgs e)
        {
            new CopySelection().Invoke();
        }

        private void miEditPaste_Click(object sender, EventArgs e)
        {
            new PasteClipboard().Invoke();
        }

        private void miEditFind_Click(object sender, EventArgs e)
        {
            new OpenFindDialog().Invoke();
        }

        private void miEditFindAndReplace_Click(object sender, EventArgs e)
        {
            new OpenReplaceDialog().Invoke();
        }

        private void miEditSelectAll_Click(object sender, EventArgs e)
        {
            new SelectAll().Invoke();
        }

        #endregion

        #region View Menu

        private void miView_DropDownOpening(object sender, EventArgs e)
        {
            // Recomputes the mini editor toggle and Zoom, which need an open document.
            TemplateDesigner.Instance.AdaptGuiState("miView");
        }

        private void miViewMailMerge_Click(object sender, EventArgs e)
        {
            new ToggleViewMailMerge().Invoke();
        }

        private void pnlMailMerge_VisibleChanged(object sender, EventArgs e)
        {
            // The splitter is shown and hidden with its panel so no stray divider remains.
            this.splitterMailMerge.Visible = this.pnlMailMerge.Visible;
        }

        private void miViewDatabaseExplorer_Click(object sender, EventArgs e)
        {
            new ToggleViewDatabaseExplorer().Invoke();
        }

        private void pnlDatabaseExplorer_VisibleChanged(object sender, EventArgs e)
        {
            // Same pairing for the database explorer and its splitter.
            this.splitterDatabaseExplorer.Visible = this.pnlDatabaseExplorer.Visible;
        }

        private void miViewGettingStarted_Click(object sender, EventArgs e)
        {
            new ToggleViewGettingStarted().Invoke();
        }

        private void miViewEditor_Click(object sender, EventArgs e)
        {
            new ToggleViewEditor().Invoke();
        }

        #region Zoom

        private void miViewZoom25_Click(object sender, EventArgs e)
        {
            // Each zoom level, from 25 to 300 percent, has its own command class.
            new ZoomTo25().Invoke();
        }

        private void miViewZoom50_Click(object sender, EventArgs e)
        {
            new ZoomTo50().Invoke();
        }

        private void miViewZoom75_Click(object sender, EventArgs e)
        {
            new ZoomTo75().Invoke();
        }

        private void miViewZoom100_Click(object sender, EventArgs e)
        {
            new ZoomTo100().Invoke();
        }

        private void miViewZoom150_Click(object sender, EventArgs e)
        {
            new ZoomTo150().Invoke();
        }

        private void miViewZoom200_Click(object sender, EventArgs e)
        {
            new ZoomTo200().Invoke();
        }
        private void miViewZoom300_Click(object sender, EventArgs e)
        {
            new ZoomTo300().Invoke();
        }
        #endregion

        #endregion

        #region Insert Menu
        private void miInsert_DropDownOpening(object sender, EventArgs e)
        {
            TemplateDesigner.Instance.AdaptGuiState("miInsert");
        }

        private void miInserField_Click(object sender, EventArgs e)
        {
            new InsertEmptyField().Invoke();
        }

        private void miInsertBlock_Click(object sender, EventArgs e)
        {
            new InsertMergeBlock().Invoke();
        }

        private void miInsertImage_Click(object sender, EventArgs e)
        {
            new InsertImage().Invoke();
        }

        private void miInsertTextFrame_Click(object sender, EventArgs e)
        {
            new InsertTextFrame().Invoke();
        }

        private void miInsertBreak_Click(object sender, EventArgs e)
        {
            // The dialog is disposed when the using statement ends, after ShowDialog returns.
            using (dlg_insertBreak l_Dlg = new dlg_insertBreak())
            // Shown modally with this form as owner.
            l_Dlg.ShowDialog(this);
        }

        private void miInsertSectionAtNewLine_Click(object sender, EventArgs e)
        {
            new InsertSectionAtNewLine().Invoke();
        }

        private void miInsertSectionAtNewPage_Click(object sender, EventArgs e)
        {
            new InsertSectionAtNewPage().Invoke();
        }

        private void miInsertHeadersAndFooters_Click(object sender, EventArgs e)
        {
            new SetupHeadersFooters().Invoke();
        }

        #endregion

        #region Format Menu
        private void miFormat_DropDownOpening(object sender, EventArgs e)
        {
            TemplateDesigner.Instance.AdaptGuiState("miFormat");
        }

        private void miFormatField_Click(object sender, EventArgs e)
        {
            // F2 reaches this item only while it is enabled, which means while a field is
            // selected.
            new ShowFieldProps().Invoke();
        }

        private void miFormatCharacter_Click(object sender, EventArgs e)
        {
            new FormatFont().Invoke();
        }

        private void miFormatParagraph_Click(object sender, EventArgs e)
        {
            new FormatParagraph().Invoke();
        }

        private void miFormatTabs_Click(object sender, EventArgs e)
        {
            new FormatTabs().Invoke();
        }

        private void miFormatListsAttributes_Click(object sender, EventArgs e)
        {
            new FormatList().Invoke();
        }

        private void miFormatListsIncreaseLevel_Click(object sender, EventArgs e)
        {
            // Increase and Decrease are enabled only within the list level limits checked in the
            // miFormat case.
            new IncreaseListLevel().Invoke();
        }

        private void miFormatListsDecreaseLevel_Click(object sender, EventArgs e)
        {
            new DecreaseListLevel().Invoke();
        }

        private void miFormatListsArabic_Click(object sender, EventArgs e)
        {
            new FormatListArabic().Invoke();
        }

        private void miFormatListsCapitals_Click(object sender, EventArgs e)
        {
            new FormatListCapitals().Invoke();
        }

        private void miFormatListsLetters_Click(object sender, EventArgs e)
        {
            new FormatListLetters().Invoke();
        }

        private void miFormatListsRoman_Click(object sender, EventArgs e)
        {
            new FormatListRoman().Invoke();
        }

        private void miFormatListsSmallRoman_Click(object sender, EventArgs e)
        {
            new FormatListSmallRoman().Invoke();
        }

        private void miFormatListsBullets_Click(object sender, EventArgs e)
        {
            new FormatListBullets().Invoke();
        }

        private void miFormatStyles_Click(object sender, EventArgs e)
        {
            new FormatStyles().Invoke();
        }

        private void miFormatImage_Click(object sender, EventArgs e)
        {
            new FormatImage().Invoke();
        }

        private void miFormatTextFrame_Click(object sender, EventArgs e)
        {
            new FormatTextFrame().Invoke();
        }

        #endregion

        #region Table Menu
        private void miTable_DropDownOpening(object sender, EventArgs e)
        {
            // The Table menu and each of its Insert, Delete, Split and Select submenus refresh
            // their own items as they open.
            TemplateDesigner.Instance.AdaptGuiState("miTable");
        }

        private void miTableInsert_DropDownOpening(object sender, EventArgs e)
        {
            TemplateDesigner.Instance.AdaptGuiState("miTableInsert");
        }

        private void miTableInsertTable_Click(object sender, EventArgs e)
        {
            new InsertTable().Invoke();
        }

        private void miTableInsertColumnToTheLeft_Click(object sender, EventArgs e)
        {
            new InsertTableColumnLeft().Invoke();
        }

        private void miTableInsertColumnToTheRight_Click(object sender, EventArgs e)
        {
            new InsertTableColumnRight().Invoke();
        }

        private void miTableInsertRowAbove_Click(object sender, EventArgs e)
        {
            new InsertTableRowAbove().Invoke();
        }

        private void miTableInsertRowBelow_Click(object sender, EventArgs e)
        {
            new InsertTableRowBelow().Invoke();
        }

        private void miTableDelete_DropDownOpening(object sender, EventArgs e)
        {
            TemplateDesigner.Instance.AdaptGuiState("miTableDelete");
        }

        private void miTableDeleteTable_Click(object sender, EventArgs e)
        {
            new DeleteTable().Invoke();
        }

        private void miTableDeleteColumns_Click(object sender, EventArgs e)
        {
            new DeleteTableColumn().Invoke();
        }

        private void miTableDeleteRows_Click(object sender, EventArgs e)
        {
            new DeleteTableRow().Invoke();
        }

        private void miTableSplit_DropDownOpening(object sender, EventArgs e)
        {
            TemplateDesigner.Instance.AdaptGuiState("miTableSplit");
        }

        private void miTableSplitAbove_Click(object sender, EventArgs e)
        {
            new SplitTableAbove().Invoke();
        }

        private void miTableSplitBelow_Click(object sender, EventArgs e)
        {
            new SplitTableBelow().Invoke();
        }

        private void miTableSelect_DropDownOpening(object sender, EventArgs e)
        {
            TemplateDesigner.Instance.AdaptGuiState("miTableSelect");
        }

        private void miTableSelectTable_Click(object sender, EventArgs e)
        {
            new SelectTable().Invoke();
        }

        private void miTableSelectRow_Click(object sender, EventArgs e)
        {
            new SelectTableRow().Invoke();
        }

        private void miTableSelectCell_Click(object sender, EventArgs e)
        {
            new SelectTableCell().Invoke();
        }

        private void miTableGridLines_Click(object sender, EventArgs e)
        {
            new ToggleTableGridLines().Invoke();
        }

        private void miTableProperties_Click(object sender, EventArgs e)
        {
            new ShowTableProps().Invoke();
        }

        #endregion

        #region Help Menu

        private void miHelpHelp_Click(object sender, EventArgs e)
        {
            // Uses the help file path set in Load.
            Help.ShowHelp(this, helpProvider.HelpNamespace);
        }

        private void miHelpAbout_Click(object sender, EventArgs e)
        {
            // The same form built with about set to true: it has an OK button and no timer.
            SplashScreen splash = new SplashScreen(true);
            // Shown modally, without an owner argument.
            splash.ShowDialog();
        }

        #endregion

        #region Toolbar Buttons

        private void tbbNew_Click(object sender, EventArgs e)
        {
            // The toolbar's New uses CreateNewTemplate, the same command Open and drag-and-drop
            // use to add tabs.
            new CreateNewTemplate().Invoke();
        }

        private void tbbOpen_Click(object sender, EventArgs e)
        {
            new OpenDocument().Invoke();
        }

        private void tbbClose_Click(object sender, EventArgs e)
        {
            new CloseTemplate().Invoke();
        }

        private void tbbSave_Click(object sender, EventArgs e)
        {
            new SaveTemplate().Invoke();
        }

        private void tbbPrint_Click(object sender, EventArgs e)
        {
            new PrintTemplate().Invoke();
        }

        private void tbbHelp_Click(object sender, EventArgs e)
        {
            // Makes the same help call as Help > Help, which is also on F1.
            Help.ShowHelp(this, helpProvider.HelpNamespace);
        }
        #endregion
        #endregion
        #region Drag and Drop

        private void tabctrlTemplateEditor_DragDrop(object sender, DragEventArgs e)
        {
            String[] droppedFilePaths = (String[])e.Data.GetData(DataFormats.FileDrop);

            // Dropped files are handled in drop order. Each path passes the same extension test as
            // Open, and other paths are skipped without a message.
            foreach (string l_Filename in droppedFilePaths)
            {
                if ("MS Word (*.docx)|*.docx|MS Word 97-2003 (*.doc)|*.doc|Rich Text Format (*.rtf)|*.rtf|TX Template (*.txd)|*.txd".Contains("(*" + Path.GetExtension(l_Filename).ToLower() + ")"))
                {
                    // A new, not yet saved template in the current tab is reused for the dropped
                    // file; otherwise a new tab is created.
                    if (!(TemplateEditor != null && TemplateEditor.IsNewFile))
                        new CreateNewTemplate().Invoke();

                    // open template
                    if (!TemplateDesigner.Instance.TemplateEditor.Open(l_Filename))
                        new CloseTemplate().Invoke();
                }
            }

            // Panels are refreshed once after all dropped files.
            new UpdateFieldPanels().Invoke();
        }

        /// <summary>
        /// Only extensions are checked here; whether the files exist is not.
        /// </summary>
        private void tabctrlTemplateEditor_DragEnter(object sender, DragEventArgs e)
        {
            // The drop is refused unless at least one file has an accepted extension. This also
            // means DragDrop only fires for file drops.
            e.Effect = DragDropEffects.None;

            // set drag effect
            if (e.Data.GetDataPresent(DataFormats.FileDrop))
            {
                String[] droppedFilePaths = (String[])e.Data.GetData(DataFormats.FileDrop);

                foreach (string l_Filename in droppedFilePaths)
                {
                    if ("MS Word (*.docx)|*.docx|MS Word 97-2003 (*.doc)|*.doc|Rich Text Format (*.rtf)|*.rtf|TX Template (*.txd)|*.txd".Contains("(*" + Path.GetExtension(l_Filename).ToLower() + ")"))
                    {
                        // One accepted file is enough to allow the drop; the rest are filtered
                        // again in DragDrop.
                        e.Effect = DragDropEffects.Copy;
                        return;
                    }
                }
            }
        }

        #endregion

        #region Dispose
        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            // The base Dispose also disposes the form's child controls, including the tab pages
            // and their editors.
            base.Dispose(disposing);
        }

        #endregion Dispose

        #region Windows Form Designer generated code
        /// <summary>
        /// This method is required for Windows Forms designer support.
        /// Do not change the content of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(TemplateDesigner));
            this.miFile = new System.Windows.Forms.ToolStripMenuItem();
            this.miFileNew = new System.Windows.Forms.ToolStripMenuItem();
            this.miFileOpen = new System.Windows.Forms.ToolStripMenuItem();
            this.miFileSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.miFileClose = new System.Windows.Forms.ToolStripMenuItem();
            this.miFileCloseAll = new System.Windows.Forms.ToolStripMenuItem();
            this.miFileSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.miFileSave = new System.Windows.Forms.ToolStripMenuItem();
            this.miFileSaveAs = new System.Windows.Forms.ToolStripMenuItem();
            this.miFileSeparator3 = new System.Windows.Forms.ToolStripSeparator();
            this.miFilePageSetup = new System.Windows.Forms.ToolStripMenuItem();
            this.miFilePrintPreview = new System.Windows.Forms.ToolStripMenuItem();
            this.miFilePrint = new System.Windows.Forms.ToolStripMenuItem();
            this.miFileSeparator4 = new System.Windows.Forms.ToolStripSeparator();
            this.miFileExit = new System.Windows.Forms.ToolStripMenuItem();
            this.miEdit = new System.Windows.Forms.ToolStripMenuItem();
            this.miEditUndo = new System.Windows.Forms.ToolStripMenuItem();
            this.miEditRedo = new System.Windows.Forms.ToolStripMenuItem();
            this.miEditSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.miEditDeleteField = new System.Windows.Forms.ToolStripMenuItem();
            this.miEditSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.miEditCut = new System.Windows.Forms.ToolStripMenuItem();
            this.miEditCopy = new System.Windows.Forms.ToolStripMenuItem();
            this.miEditPaste = new System.Windows.Forms.ToolStripMenuItem();
            this.miEditSeparator3 = new System.Windows.Forms.ToolStripSeparator();
            this.miEditFind = new System.Windows.Forms.ToolStripMenuItem();
            this.miEditFindAndReplace = new System.Windows.Forms.ToolStripMenuItem();
            this.miEditSeparator4 = new System.Windows.Forms.ToolStripSeparator();
            this.miEditSelectAll = new System.Windows.Forms.ToolStripMenuItem();
            this.miInsert = new System.Windows.Forms.ToolStripMenuItem();
            this.miInsertField = new System.Windows.Forms.ToolStripMenuItem();
            this.miInsertBlock = new System.Windows.Forms.ToolStripMenuItem();
            this.miInsertSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.miInsertImage = new System.Windows.Forms.ToolStripMenuItem();
            this.miInsertTextFrame = new System.Windows.Forms.ToolStripMenuItem();
            this.miInsertSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.miInsertBreak = new System.Windows.Forms.ToolStripMenuItem();
            this.miInsertHeadersAndFooters = new System.Windows.Forms.ToolStripMenuItem();
            this.miFormat = new System.Windows.Forms.ToolStripMenuItem();
            this.miFormatField = new System.Windows.Forms.ToolStripMenuItem();
            this.miFormatSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.miFormatCharacter = new System.Windows.Forms.ToolStripMenuItem();
            this.miFormatParagraph = new System.Windows.Forms.ToolStripMenuItem();
            this.miFormatTabs = new System.Windows.Forms.ToolStripMenuItem();
            this.miFormatSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.miFormatLists = new System.Windows.Forms.ToolStripMenuItem();
            this.miFormatListsAttributes = new System.Windows.Forms.ToolStripMenuItem();
            this.miFormatListsSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.miFormatListsIncreaseLevel = new System.Windows.Forms.ToolStripMenuItem();
            this.miFormatListsDecreaseLevel = new System.Windows.Forms.ToolStripMenuItem();
            this.miFormatListsSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.miFormatListsArabic = new System.Windows.Forms.ToolStripMenuItem();
            this.miFormatListsCapitals = new System.Windows.Forms.ToolStripMenuItem();
            this.miFormatListsLetters = new System.Windows.Forms.ToolStripMenuItem();
            this.miFormatListsRoman = new System.Windows.Forms.ToolStripMenuItem();
            this.miFormatListsSmallRoman = new System.Windows.Forms.ToolStripMenuItem();
            this.miFormatListsBullets = new System.Windows.Forms.ToolStripMenuItem();
            this.miFormatStyles = new System.Windows.Forms.ToolStripMenuItem();
            this.miFormatSeparator3 = new System.Windows.Forms.ToolStripSeparator();
            this.miFormatImage = new System.Windows.Forms.ToolStripMenuItem();
            this.miFormatTextFrame = new System.Windows.Forms.ToolStripMenuItem();
            this.miTable = new System.Windows.Forms.ToolStripMenuItem();
            this.miTableInsert = new System.Windows.Forms.ToolStripMenuItem();
            this.miTableInsertTable = new System.Windows.Forms.ToolStripMenuItem();
            this.miTableInsertSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.miTableInsertColumnToTheLeft = new System.Windows.Forms.ToolStripMenuItem();
            this.miTableInsertColumnToTheRight = new System.Windows.Forms.ToolStripMenuItem();
            this.miTableInsertSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.miTableInsertRowAbove = new System.Windows.Forms.ToolStripMenuItem();
            this.miTableInsertRowBelow = new System.Windows.Forms.ToolStripMenuItem();
            this.miTableDelete = new System.Windows.Forms.ToolStripMenuItem();
            this.miTableDeleteTable = new System.Windows.Forms.ToolStripMenuItem();
            this.miTableDeleteColumns = new System.Windows.Forms.ToolStripMenuItem();
            this.miTableDeleteRows = new System.Windows.Forms.ToolStripMenuItem();
            this.miTableSplit = new System.Windows.Forms.ToolStripMenuItem();
            this.miTableSplitAbove = new System.Windows.Forms.ToolStripMenuItem();
            this.miTableSplitBelow = new System.Windows.Forms.ToolStripMenuItem();
            this.miTableSelect = new System.Windows.Forms.ToolStripMenuItem();
            this.miTableSelectTable = new System.Windows.Forms.ToolStripMenuItem();
            this.miTableSelectRow = new System.Windows.Forms.ToolStripMenuItem();
            this.miTableSelectCell = new System.Windows.Forms.ToolStripMenuItem();
            this.miTableSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.miTableGridLines = new System.Windows.Forms.ToolStripMenuItem();
            this.miTableProperties = new System.Windows.Forms.ToolStripMenuItem();
            this.miView = new System.Windows.Forms.ToolStripMenuItem();
            this.miViewMailMerge = new System.Windows.Forms.ToolStripMenuItem();
            this.miViewDatabaseExplorer = new System.Windows.Forms.ToolStripMenuItem();
            this.miViewEditor = new System.Windows.Forms.ToolStripMenuItem();
            this.miViewSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.miViewZoom = new System.Windows.Forms.ToolStripMenuItem();
            this.miViewZoom25 = new System.Windows.Forms.ToolStripMenuItem();
            this.miViewZoom50 = new System.Windows.Forms.ToolStripMenuItem();
            this.miViewZoom75 = new System.Windows.Forms.ToolStripMenuItem();
            this.miViewZoom100 = new System.Windows.Forms.ToolStripMenuItem();
            this.miViewZoom150 = new System.Windows.Forms.ToolStripMenuItem();
            this.miViewZoom200 = new System.Windows.Forms.ToolStripMenuItem();
            this.miViewZoom300 = new System.Windows.Forms.ToolStripMenuItem();
            this.dlgOpenFile = new System.Windows.Forms.OpenFileDialog();
            this.tbbNew = new System.Windows.Forms.ToolStripButton();
            this.tbbOpen = new System.Windows.Forms.ToolStripButton();
            this.tbbClose = new System.Windows.Forms.ToolStripButton();
            this.tbbSave = new System.Windows.Forms.ToolStripButton();
            this.tbbPrint = new System.Windows.Forms.ToolStripButton();
            this.tbbHelp = new System.Windows.Forms.ToolStripButton();
            this.mainMenu = new System.Windows.Forms.MenuStrip();
            this.miHelp = new System.Windows.Forms.ToolStripMenuItem();
            this.miHelpHelp = new System.Windows.Forms.ToolStripMenuItem();
            this.miHelpAbout = new System.Windows.Forms.ToolStripMenuItem();
            this.toolbar = new System.Windows.Forms.ToolStrip();
            this.tbSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.statusLabel = new System.Windows.Forms.ToolStripStatusLabel();
            this.progressbar = new System.Windows.Forms.ToolStripProgressBar();
            this.statusbar = new System.Windows.Forms.StatusStrip();
            this.pnlTools = new System.Windows.Forms.Panel();
            this.tabctrlTemplateEditor = new System.Windows.Forms.TabControl();
            this.tabTemplate1 = new System.Windows.Forms.TabPage();
            this.templateEditor1 = new TXTemplateDesigner.TemplateEditor();
            this.splitterMailMerge = new System.Windows.Forms.Splitter();
            this.splitterDatabaseExplorer = new System.Windows.Forms.Splitter();
            this.pnlMailMerge = new TXTemplateDesigner.PanelMailMerge();
            this.pnlDatabaseExplorer = new TXTemplateDesigner.PanelDatabaseExplorer();
            this.helpProvider = new System.Windows.Forms.HelpProvider();
            this.mainMenu.SuspendLayout();
            this.toolbar.SuspendLayout();
            this.statusbar.SuspendLayout();
            this.tabctrlTemplateEditor.SuspendLayout();
            this.tabTemplate1.SuspendLayout();
            this.SuspendLayout();
            // 
            // miFile
            // 
            this.miFile.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.miFileNew,
            this.miFileOpen,
            this.miFileSeparator1,
            this.miFileClose,
            this.miFileCloseAll,
            this.miFileSeparator2,
            this.miFileSave,
            this.miFileSaveAs,
            this.miFileSeparator3,
            this.miFilePageSetup,
            this.miFilePrintPreview,
            this.miFilePrint,
            this.miFileSeparator4,
            this.miFileExit});
            this.miFile.Name = "miFile";
            this.miFile.Size = new System.Drawing.Size(35, 20);
            this.miFile.Text = "&File";
            this.miFile.DropDownOpening += new System.EventHandler(this.miFile_DropDownOpening);
            // 
            // miFileNew
            // 
            this.miFileNew.Image = global::TXTemplateDesigner.Properties.Resources.page_white;
            this.miFileNew.Name = "miFileNew";
            this.miFileNew.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.N)));
            this.miFileNew.Size = new System.Drawing.Size(197, 22);
            this.miFileNew.Text = "&New";
            this.miFileNew.Click += new System.EventHandler(this.miFileNew_Click);
            // 
            // miFileOpen
            // 
            this.miFileOpen.Image = global::TXTemplateDesigner.Properties.Resources.folder_page_white;
            this.miFileOpen.Name = "miFileOpen";
            this.miFileOpen.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.O)));
            this.miFileOpen.Size = new System.Drawing.Size(197, 22);
            this.miFileOpen.Text = "&Open...";
            this.miFileOpen.Click += new System.EventHandler(this.miFileOpen_Click);
            // 
            // miFileSeparator1
            // 
            this.miFileSeparator1.Name = "miFileSeparator1";
            this.miFileSeparator1.Size = new System.Drawing.Size(194, 6);
            // 
            // miFileClose
            // 
            this.miFileClose.Name = "miFileClose";
            this.miFileClose.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.W)));
            this.miFileClose.Size = new System.Drawing.Size(197, 22);
            this.miFileClose.Text = "&Close";
            this.miFileClose.Click += new System.EventHandler(this.miFileClose_Click);
            // 
            // miFileCloseAll
            // 
            this.miFileCloseAll.Name = "miFileCloseAll";
            this.miFileCloseAll.ShortcutKeys = ((System.Windows.Forms.Keys)(((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.Shift)
                        | System.Windows.Forms.Keys.W)));
            this.miFileCloseAll.Size = new System.Drawing.Size(197, 22);
            this.miFileCloseAll.Text = "Clos&e All";
            this.miFileCloseAll.Click += new System.EventHandler(this.miFileCloseAll_Click);
            // 
            // miFileSeparator2
            // 
            this.miFileSeparator2.Name = "miFileSeparator2";
            this.miFileSeparator2.Size = new System.Drawing.Size(194, 6);
            // 
            // miFileSave
            // 
            this.miFileSave.Image = global::TXTemplateDesigner.Properties.Resources.disk;
            this.miFileSave.Name = "miFileSave";
            this.miFileSave.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.S)));
            this.miFileSave.Size = new System.Drawing.Size(197, 22);
            this.miFileSave.Text = "&Save";
            this.miFileSave.Click += new System.EventHandler(this.miFileSave_Click);
            // 
            // miFileSaveAs
            // 
            this.miFileSaveAs.Name = "miFileSaveAs";
            this.miFileSaveAs.ShortcutKeys = System.Windows.Forms.Keys.F12;
            this.miFileSaveAs.Size = new System.Drawing.Size(197, 22);
            this.miFileSaveAs.Text = "Save &As...";
            this.miFileSaveAs.Click += new System.EventHandler(this.miFileSaveAs_Click);
            // 
            // miFileSeparator3
            // 
            this.miFileSeparator3.Name = "miFileSeparator3";
            this.miFileSeparator3.Size = new System.Drawing.Size(194, 6);
            // 
            // miFilePageSetup
            // 
            this.miFilePageSetup.Image = global::TXTemplateDesigner.Properties.Resources.page_white_wrench;
            this.miFilePageSetup.Name = "miFilePageSetup";
            this.miFilePageSetup.Size = new System.Drawing.Size(197, 22);
            this.miFilePageSetup.Text = "Page Set&up...";
            this.miFilePageSetup.Click += new System.EventHandler(this.miFilePageSetup_Click);
            // 
            // miFilePrintPreview
            // 
            this.miFilePrintPreview.Image = global::TXTemplateDesigner.Properties.Resources.page_white_magnify;
            this.miFilePrintPreview.Name = "miFilePrintPreview";
            this.miFilePrintPreview.Size = new System.Drawing.Size(197, 22);
            this.miFilePrintPreview.Text = "Print Pre&view...";
            this.miFilePrintPreview.Click += new System.EventHandler(this.miFilePrintPreview_Click);
            // 
            // miFilePrint
            // 
            this.miFilePrint.Image = global::TXTemplateDesigner.Properties.Resources.printer;
            this.miFilePrint.Name = "miFilePrint";
            this.miFilePrint.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.P)));
            this.miFilePrint.Size = new System.Drawing.Size(197, 22);
            this.miFilePrint.Text = "&Print...";
            this.miFilePrint.Click += new System.EventHandler(this.miFilePrint_Click);
            // 
            // miFileSeparator4
            // 
            this.miFileSeparator4.Name = "miFileSeparator4";
            this.miFileSeparator4.Size = new System.Drawing.Size(194, 6);
            // 
            // miFileExit
            // 
            this.miFileExit.Image = global::TXTemplateDesigner.Properties.Resources.door_out;
            this.miFileExit.Name = "miFileExit";
            this.miFileExit.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Alt | System.Windows.Forms.Keys.F4)));
            this.miFileExit.Size = new System.Drawing.Size(197, 22);
            this.miFileExit.Text = "E&xit";
            this.miFileExit.Click += new System.EventHandler(this.miFileExit_Click);
            // 
            // miEdit
            // 
            this.miEdit.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.miEditUndo,
            this.miEditRedo,
            this.miEditSeparator1,
            this.miEditDeleteField,
            this.miEditSeparator2,
            this.miEditCut,
            this.miEditCopy,
            this.miEditPaste,
            this.miEditSeparator3,
            this.miEditFind,
            this.miEditFindAndReplace,
            this.miEditSeparator4,
            this.miEditSelectAll});
            this.miEdit.Name = "miEdit";
            this.miEdit.Size = new System.Drawing.Size(37, 20);
            this.miEdit.Text = "&Edit";
            this.miEdit.DropDownOpening += new System.EventHandler(this.miEdit_DropDownOpening);
            // 
            // miEditUndo
            // 
            this.miEditUndo.Image = global::TXTemplateDesigner.Properties.Resources.arrow_undo;
            this.miEditUndo.Name = "miEditUndo";
            this.miEditUndo.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.Z)));
            this.miEditUndo.Size = new System.Drawing.Size(206, 22);
            this.miEditUndo.Text = "&Undo";
            this.miEditUndo.Click += new System.EventHandler(this.miEditUndo_Click);
            // 
            // miEditRedo
            // 
            this.miEditRedo.Image = global::TXTemplateDesigner.Properties.Resources.arrow_redo;
            this.miEditRedo.Name = "miEditRedo";
            this.miEditRedo.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.Y)));
            this.miEditRedo.Size = new System.Drawing.Size(206, 22);
            this.miEditRedo.Text = "&Redo";
            this.miEditRedo.Click += new System.EventHandler(this.miEditRedo_Click);
            // 
            // miEditSeparator1
            // 
            this.miEditSeparator1.Name = "miEditSeparator1";
            this.miEditSeparator1.Size = new System.Drawing.Size(203, 6);
            // 
            // miEditDeleteField
            // 
            this.miEditDeleteField.Image = global::TXTemplateDesigner.Properties.Resources.textfield_delete;
            this.miEditDeleteField.Name = "miEditDeleteField";
            this.miEditDeleteField.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.Delete)));
            this.miEditDeleteField.Size = new System.Drawing.Size(206, 22);
            this.miEditDeleteField.Text = "&Delete Field";
            this.miEditDeleteField.Click += new System.EventHandler(this.miEditDeleteField_Click);
            // 
            // miEditSeparator2
            // 
            this.miEditSeparator2.Name = "miEditSeparator2";
            this.miEditSeparator2.Size = new System.Drawing.Size(203, 6);
            // 
            // miEditCut
            // 
            this.miEditCut.Image = global::TXTemplateDesigner.Properties.Resources.cut;
            this.miEditCut.Name = "miEditCut";
            this.miEditCut.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.X)));
            this.miEditCut.Size = new System.Drawing.Size(206, 22);
            this.miEditCut.Text = "C&ut";
            this.miEditCut.Click += new System.EventHandler(this.miEditCut_Click);
            // 
            // miEditCopy
            // 
            this.miEditCopy.Image = global::TXTemplateDesigner.Properties.Resources.page_white_copy;
            this.miEditCopy.Name = "miEditCopy";
            this.miEditCopy.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.C)));
            this.miEditCopy.Size = new System.Drawing.Size(206, 22);
            this.miEditCopy.Text = "&Copy";
            this.miEditCopy.Click += new System.EventHandler(this.miEditCopy_Click);
            // 
            // miEditPaste
            // 
            this.miEditPaste.Image = global::TXTemplateDesigner.Properties.Resources.page_white_paste;
            this.miEditPaste.Name = "miEditPaste";
            this.miEditPaste.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.V)));
            this.miEditPaste.Size = new System.Drawing.Size(206, 22);
            this.miEditPaste.Text = "&Paste";
            this.miEditPaste.Click += new System.EventHandler(this.miEditPaste_Click);
            // 
            // miEditSeparator3
            // 
            this.miEditSeparator3.Name = "miEditSeparator3";
            this.miEditSeparator3.Size = new System.Drawing.Size(203, 6);
            // 
            // miEditFind
            // 
            this.miEditFind.Image = global::TXTemplateDesigner.Properties.Resources.find;
            this.miEditFind.Name = "miEditFind";
            this.miEditFind.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.F)));
            this.miEditFind.Size = new System.Drawing.Size(206, 22);
            this.miEditFind.Text = "&Find";
            this.miEditFind.Click += new System.EventHandler(this.miEditFind_Click);
            // 
            // miEditFindAndReplace
            // 
            this.miEditFindAndReplace.Name = "miEditFindAndReplace";
            this.miEditFindAndReplace.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.R)));
            this.miEditFindAndReplace.Size = new System.Drawing.Size(206, 22);
            this.miEditFindAndReplace.Text = "Find and R&eplace";
            this.miEditFindAndReplace.Click += new System.EventHandler(this.miEditFindAndReplace_Click);
            // 
            // miEditSeparator4
            // 
            this.miEditSeparator4.Name = "miEditSeparator4";
            this.miEditSeparator4.Size = new System.Drawing.Size(203, 6);
            // 
            // miEditSelectAll
            // 
            this.miEditSelectAll.Name = "miEditSelectAll";
            this.miEditSelectAll.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.A)));
            this.miEditSelectAll.Size = new System.Drawing.Size(206, 22);
            this.miEditSelectAll.Text = "Select &All";
            this.miEditSelectAll.Click += new System.EventHandler(this.miEditSelectAll_Click);
            // 
            // miInsert
            // 
            this.miInsert.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.miInsertField,
            this.miInsertBlock,
            this.miInsertSeparator1,
            this.miInsertImage,
            this.miInsertTextFrame,
            this.miInsertSeparator2,
            this.miInsertBreak,
            this.miInsertHeadersAndFooters});
            this.miInsert.Name = "miInsert";
            this.miInsert.Size = new System.Drawing.Size(48, 20);
            this.miInsert.Text = "&Insert";
            this.miInsert.DropDownOpening += new System.EventHandler(this.miInsert_DropDownOpening);
            // 
            // miInsertField
            // 
            this.miInsertField.Image = global::TXTemplateDesigner.Properties.Resources.textfield_add;
            this.miInsertField.Name = "miInsertField";
            this.miInsertField.ShortcutKeys = ((System.Windows.Forms.Keys)(((System.Windows.Forms.Keys.Alt | System.Windows.Forms.Keys.Control)
                        | System.Windows.Forms.Keys.F)));
            this.miInsertField.Size = new System.Drawing.Size(199, 22);
            this.miInsertField.Text = "Merge &Field";
            this.miInsertField.Click += new System.EventHandler(this.miInserField_Click);
            // 
            // miInsertBlock
            // 
            this.miInsertBlock.Image = ((System.Drawing.Image)(resources.GetObject("miInsertBlock.Image")));
            this.miInsertBlock.Name = "miInsertBlock";
            this.miInsertBlock.Size = new System.Drawing.Size(199, 22);
            this.miInsertBlock.Text = "Merge Block";
            this.miInsertBlock.Click += new System.EventHandler(this.miInsertBlock_Click);
            // 
            // miInsertSeparator1
            // 
            this.miInsertSeparator1.Name = "miInsertSeparator1";
            this.miInsertSeparator1.Size = new System.Drawing.Size(196, 6);
            // 
            // miInsertImage
            // 
            this.miInsertImage.Image = global::TXTemplateDesigner.Properties.Resources.image_add;
            this.miInsertImage.Name = "miInsertImage";
            this.miInsertImage.Size = new System.Drawing.Size(199, 22);
            this.miInsertImage.Text = "Image...";
            this.miInsertImage.Click += new System.EventHandler(this.miInsertImage_Click);
            // 
            // miInsertTextFrame
            // 
            this.miInsertTextFrame.Image = global::TXTemplateDesigner.Properties.Resources.textframe_add;
            this.miInsertTextFrame.Name = "miInsertTextFrame";
            this.miInsertTextFrame.Size = new System.Drawing.Size(199, 22);
            this.miInsertTextFrame.Text = "&Text Frame";
            this.miInsertTextFrame.Click += new System.EventHandler(this.miInsertTextFrame_Click);
            // 
            // miInsertSeparator2
            // 
            this.miInsertSeparator2.Name = "miInsertSeparator2";
            this.miInsertSeparator2.Size = new System.Drawing.Size(196, 6);
            // 
            // miInsertBreak
            // 
            this.miInsertBreak.Image = global::TXTemplateDesigner.Properties.Resources.tag;
            this.miInsertBreak.Name = "miInsertBreak";
            this.miInsertBreak.Size = new System.Drawing.Size(199, 22);
            this.miInsertBreak.Text = "B&reak...";
            this.miInsertBreak.Click += new System.EventHandler(this.miInsertBreak_Click);
            // 
            // miInsertHeadersAndFooters
            // 
            this.miInsertHeadersAndFooters.Name = "miInsertHeadersAndFooters";
            this.miInsertHeadersAndFooters.Size = new System.Drawing.Size(199, 22);
            this.miInsertHeadersAndFooters.Text = "&Headers and Footers...";
            this.miInsertHeadersAndFooters.Click += new System.EventHandler(this.miInsertHeadersAndFooters_Click);
            // 
            // miFormat
            // 
            this.miFormat.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.miFormatField,
            this.miFormatSeparator1,
            this.miFormatCharacter,
            this.miFormatParagraph,
            this.miFormatTabs,
            this.miFormatSeparator2,
            this.miFormatLists,
            this.miFormatStyles,
            this.miFormatSeparator3,
            this.miFormatImage,
            this.miFormatTextFrame});
            this.miFormat.Name = "miFormat";
            this.miFormat.Size = new System.Drawing.Size(53, 20);
            this.miFormat.Text = "For&mat";
            this.miFormat.DropDownOpening += new System.EventHandler(this.miFormat_DropDownOpening);
            // 
            // miFormatField
            // 
            this.miFormatField.Image = global::TXTemplateDesigner.Properties.Resources.textfield;
            this.miFormatField.Name = "miFormatField";
            this.miFormatField.ShortcutKeys = System.Windows.Forms.Keys.F2;
            this.miFormatField.Size = new System.Drawing.Size(191, 22);
            this.miFormatField.Text = "Merge &Field...";
            this.miFormatField.Click += new System.EventHandler(this.miFormatField_Click);
            // 
            // miFormatSeparator1
            // 
            this.miFormatSeparator1.Name = "miFormatSeparator1";
            this.miFormatSeparator1.Size = new System.Drawing.Size(188, 6);
            // 
            // miFormatCharacter
            // 
            this.miFormatCharacter.Image = global::TXTemplateDesigner.Properties.Resources.font;
            this.miFormatCharacter.Name = "miFormatCharacter";
            this.miFormatCharacter.Size = new System.Drawing.Size(191, 22);
            this.miFormatCharacter.Text = "&Character...";
            this.miFormatCharacter.Click += new System.EventHandler(this.miFormatCharacter_Click);
            // 
            // miFormatParagraph
            // 
            this.miFormatParagraph.Name = "miFormatParagraph";
            this.miFormatParagraph.Size = new System.Drawing.Size(191, 22);
            this.miFormatParagraph.Text = "&Paragraph...";
            this.miFormatParagraph.Click += new System.EventHandler(this.miFormatParagraph_Click);
            // 
            // miFormatTabs
            // 
            this.miFormatTabs.Name = "miFormatTabs";
            this.miFormatTabs.Size = new System.Drawing.Size(191, 22);
            this.miFormatTabs.Text = "&Tabs...";
            this.miFormatTabs.Click += new System.EventHandler(this.miFormatTabs_Click);
            // 
            // miFormatSeparator2
            // 
            this.miFormatSeparator2.Name = "miFormatSeparator2";
            this.miFormatSeparator2.Size = new System.Drawing.Size(188, 6);
            // 
            // miFormatLists
            // 
            this.miFormatLists.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.miFormatListsAttributes,
            this.miFormatListsSeparator1,
            this.miFormatListsIncreaseLevel,
            this.miFormatListsDecreaseLevel,
            this.miFormatListsSeparator2,
            this.miFormatListsArabic,
            this.miFormatListsCapitals,
            this.miFormatListsLetters,
            this.miFormatListsRoman,
            this.miFormatListsSmallRoman,
            this.miFormatListsBullets});
            this.miFormatLists.Image = global::TXTemplateDesigner.Properties.Resources.text_list_bullets;
            this.miFormatLists.Name = "miFormatLists";
            this.miFormatLists.Size = new System.Drawing.Size(191, 22);
            this.miFormatLists.Text = "Bullets and &Numbering";
            // 
            // miFormatListsAttributes
            // 
            this.miFormatListsAttributes.Name = "miFormatListsAttributes";
            this.miFormatListsAttributes.Size = new System.Drawing.Size(158, 22);
            this.miFormatListsAttributes.Text = "&Attributes...";
            this.miFormatListsAttributes.Click += new System.EventHandler(this.miFormatListsAttributes_Click);
            // 
            // miFormatListsSeparator1
            // 
            this.miFormatListsSeparator1.Name = "miFormatListsSeparator1";
            this.miFormatListsSeparator1.Size = new System.Drawing.Size(155, 6);
            // 
            // miFormatListsIncreaseLevel
            // 
            this.miFormatListsIncreaseLevel.Image = global::TXTemplateDesigner.Properties.Resources.text_indent;
            this.miFormatListsIncreaseLevel.Name = "miFormatListsIncreaseLevel";
            this.miFormatListsIncreaseLevel.Size = new System.Drawing.Size(158, 22);
            this.miFormatListsIncreaseLevel.Text = "&Increase Level";
            this.miFormatListsIncreaseLevel.Click += new System.EventHandler(this.miFormatListsIncreaseLevel_Click);
            // 
            // miFormatListsDecreaseLevel
            // 
            this.miFormatListsDecreaseLevel.Image = global::TXTemplateDesigner.Properties.Resources.text_indent_remove;
            this.miFormatListsDecreaseLevel.Name = "miFormatListsDecreaseLevel";
            this.miFormatListsDecreaseLevel.Size = new System.Drawing.Size(158, 22);
            this.miFormatListsDecreaseLevel.Text = "&Decrease Level";
            this.miFormatListsDecreaseLevel.Click += new System.EventHandler(this.miFormatListsDecreaseLevel_Click);
            // 
            // miFormatListsSeparator2
            // 
            this.miFormatListsSeparator2.Name = "miFormatListsSeparator2";
            this.miFormatListsSeparator2.Size = new System.Drawing.Size(155, 6);
            // 
            // miFormatListsArabic
            // 
            this.miFormatListsArabic.Name = "miFormatListsArabic";
            this.miFormatListsArabic.Size = new System.Drawing.Size(158, 22);
            this.miFormatListsArabic.Text = "&1,2,3";
            this.miFormatListsArabic.Click += new System.EventHandler(this.miFormatListsArabic_Click);
            // 
            // miFormatListsCapitals
            // 
            this.miFormatListsCapitals.Name = "miFormatListsCapitals";
            this.miFormatListsCapitals.Size = new System.Drawing.Size(158, 22);
            this.miFormatListsCapitals.Text = "&A,B,C";
            this.miFormatListsCapitals.Click += new System.EventHandler(this.miFormatListsCapitals_Click);
            // 
            // miFormatListsLetters
            // 
            this.miFormatListsLetters.Name = "miFormatListsLetters";
            this.miFormatListsLetters.Size = new System.Drawing.Size(158, 22);
            this.miFormatListsLetters.Text = "&a,b,c";
            this.miFormatListsLetters.Click += new System.EventHandler(this.miFormatListsLetters_Click);
            // 
            // miFormatListsRoman
            // 
            this.miFormatListsRoman.Name = "miFormatListsRoman";
            this.miFormatListsRoman.Size = new System.Drawing.Size(158, 22);
            this.miFormatListsRoman.Text = "&I,II,III";
            this.miFormatListsRoman.Click += new System.EventHandler(this.miFormatListsRoman_Click);
            // 
            // miFormatListsSmallRoman
            // 
            this.miFormatListsSmallRoman.Name = "miFormatListsSmallRoman";
            this.miFormatListsSmallRoman.Size = new System.Drawing.Size(158, 22);
            this.miFormatListsSmallRoman.Text = "&i,ii,iii";
            this.miFormatListsSmallRoman.Click += new System.EventHandler(this.miFormatListsSmallRoman_Click);
            // 
            // miFormatListsBullets
            // 
            this.miFormatListsBullets.Name = "miFormatListsBullets";
            this.miFormatListsBullets.Size = new System.Drawing.Size(158, 22);
            this.miFormatListsBullets.Text = "&Bullets";
            this.miFormatListsBullets.Click += new System.EventHandler(this.miFormatListsBullets_Click);
            // 
            // miFormatStyles
            // 
            this.miFormatStyles.Image = global::TXTemplateDesigner.Properties.Resources.style;
            this.miFormatStyles.Name = "miFormatStyles";
            this.miFormatStyles.Size = new System.Drawing.Size(191, 22);
            this.miFormatStyles.Text = "Styl&es...";
            this.miFormatStyles.Click += new System.EventHandler(this.miFormatStyles_Click);
            // 
            // miFormatSeparator3
            // 
            this.miFormatSeparator3.Name = "miFormatSeparator3";
            this.miFormatSeparator3.Size = new System.Drawing.Size(188, 6);
            // 
            // miFormatImage
            // 
            this.miFormatImage.Image = global::TXTemplateDesigner.Properties.Resources.image;
            this.miFormatImage.Name = "miFormatImage";
            this.miFormatImage.Size = new System.Drawing.Size(191, 22);
            this.miFormatImage.Text = "Image...";
            this.miFormatImage.Click += new System.EventHandler(this.miFormatImage_Click);
            // 
            // miFormatTextFrame
            // 
            this.miFormatTextFrame.Image = global::TXTemplateDesigner.Properties.Resources.textframe;
            this.miFormatTextFrame.Name = "miFormatTextFrame";
            this.miFormatTextFrame.Size = new System.Drawing.Size(191, 22);
            this.miFormatTextFrame.Text = "Te&xt Frame...";
            this.miFormatTextFrame.Click += new System.EventHandler(this.miFormatTextFrame_Click);
            // 
            // miTable
            // 
            this.miTable.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.miTableInsert,
            this.miTableDelete,
            this.miTableSplit,
            this.miTableSelect,
            this.miTableSeparator1,
            this.miTableGridLines,
            this.miTableProperties});
            this.miTable.Name = "miTable";
            this.miTable.Size = new System.Drawing.Size(45, 20);
            this.miTable.Text = "&Table";
            this.miTable.DropDownOpening += new System.EventHandler(this.miTable_DropDownOpening);
            // 
            // miTableInsert
            // 
            this.miTableInsert.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.miTableInsertTable,
            this.miTableInsertSeparator1,
            this.miTableInsertColumnToTheLeft,
            this.miTableInsertColumnToTheRight,
            this.miTableInsertSeparator2,
            this.miTableInsertRowAbove,
            this.miTableInsertRowBelow});
            this.miTableInsert.Image = global::TXTemplateDesigner.Properties.Resources.table_add;
            this.miTableInsert.Name = "miTableInsert";
            this.miTableInsert.Size = new System.Drawing.Size(146, 22);
            this.miTableInsert.Text = "&Insert";
            this.miTableInsert.DropDownOpening += new System.EventHandler(this.miTableInsert_DropDownOpening);
            // 
            // miTableInsertTable
            // 
            this.miTableInsertTable.Name = "miTableInsertTable";
            this.miTableInsertTable.Size = new System.Drawing.Size(180, 22);
            this.miTableInsertTable.Text = "&Table...";
            this.miTableInsertTable.Click += new System.EventHandler(this.miTableInsertTable_Click);
            // 
            // miTableInsertSeparator1
            // 
            this.miTableInsertSeparator1.Name = "miTableInsertSeparator1";
            this.miTableInsertSeparator1.Size = new System.Drawing.Size(177, 6);
            // 
            // miTableInsertColumnToTheLeft
            // 
            this.miTableInsertColumnToTheLeft.Name = "miTableInsertColumnToTheLeft";
            this.miTableInsertColumnToTheLeft.Size = new System.Drawing.Size(180, 22);
            this.miTableInsertColumnToTheLeft.Text = "Column to the &Left";
            this.miTableInsertColumnToTheLeft.Click += new System.EventHandler(this.miTableInsertColumnToTheLeft_Click);
            // 
            // miTableInsertColumnToTheRight
            // 
            this.miTableInsertColumnToTheRight.Name = "miTableInsertColumnToTheRight";
            this.miTableInsertColumnToTheRight.Size = new System.Drawing.Size(180, 22);
            this.miTableInsertColumnToTheRight.Text = "Column to the &Right";
            this.miTableInsertColumnToTheRight.Click += new System.EventHandler(this.miTableInsertColumnToTheRight_Click);
            // 
            // miTableInsertSeparator2
            // 
            this.miTableInsertSeparator2.Name = "miTableInsertSeparator2";
            this.miTableInsertSeparator2.Size = new System.Drawing.Size(177, 6);
            // 
            // miTableInsertRowAbove
            // 
            this.miTableInsertRowAbove.Name = "miTableInsertRowAbove";
            this.miTableInsertRowAbove.Size = new System.Drawing.Size(180, 22);
            this.miTableInsertRowAbove.Text = "Row &Above";
            this.miTableInsertRowAbove.Click += new System.EventHandler(this.miTableInsertRowAbove_Click);
            // 
            // miTableInsertRowBelow
            // 
            this.miTableInsertRowBelow.Name = "miTableInsertRowBelow";
            this.miTableInsertRowBelow.Size = new System.Drawing.Size(180, 22);
            this.miTableInsertRowBelow.Text = "Row &Below";
            this.miTableInsertRowBelow.Click += new System.EventHandler(this.miTableInsertRowBelow_Click);
            // 
            // miTableDelete
            // 
            this.miTableDelete.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.miTableDeleteTable,
            this.miTableDeleteColumns,
            this.miTableDeleteRows});
            this.miTableDelete.Image = global::TXTemplateDesigner.Properties.Resources.table_delete;
            this.miTableDelete.Name = "miTableDelete";
            this.miTableDelete.Size = new System.Drawing.Size(146, 22);
            this.miTableDelete.Text = "&Delete";
            this.miTableDelete.DropDownOpening += new System.EventHandler(this.miTableDelete_DropDownOpening);
            // 
            // miTableDeleteTable
            // 
            this.miTableDeleteTable.Name = "miTableDeleteTable";
            this.miTableDeleteTable.Size = new System.Drawing.Size(125, 22);
            this.miTableDeleteTable.Text = "&Table";
            this.miTableDeleteTable.Click += new System.EventHandler(this.miTableDeleteTable_Click);
            // 
            // miTableDeleteColumns
            // 
            this.miTableDeleteColumns.Name = "miTableDeleteColumns";
            this.miTableDeleteColumns.Size = new System.Drawing.Size(125, 22);
            this.miTableDeleteColumns.Text = "&Columns";
            this.miTableDeleteColumns.Click += new System.EventHandler(this.miTableDeleteColumns_Click);
            // 
            // miTableDeleteRows
            // 
            this.miTableDeleteRows.Name = "miTableDeleteRows";
            this.miTableDeleteRows.Size = new System.Drawing.Size(125, 22);
            this.miTableDeleteRows.Text = "&Rows";
            this.miTableDeleteRows.Click += new System.EventHandler(this.miTableDeleteRows_Click);
            // 
            // miTableSplit
            // 
            this.miTableSplit.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.miTableSplitAbove,
            this.miTableSplitBelow});
            this.miTableSplit.Image = global::TXTemplateDesigner.Properties.Resources.table_relationship;
            this.miTableSplit.Name = "miTableSplit";
            this.miTableSplit.Size = new System.Drawing.Size(146, 22);
            this.miTableSplit.Text = "&Split";
            this.miTableSplit.DropDownOpening += new System.EventHandler(this.miTableSplit_DropDownOpening);
            // 
            // miTableSplitAbove
            // 
            this.miTableSplitAbove.Name = "miTableSplitAbove";
            this.miTableSplitAbove.Size = new System.Drawing.Size(116, 22);
            this.miTableSplitAbove.Text = "&Above";
            this.miTableSplitAbove.Click += new System.EventHandler(this.miTableSplitAbove_Click);
            // 
            // miTableSplitBelow
            // 
            this.miTableSplitBelow.Name = "miTableSplitBelow";
            this.miTableSplitBelow.Size = new System.Drawing.Size(116, 22);
            this.miTableSplitBelow.Text = "&Below";
            this.miTableSplitBelow.Click += new System.EventHandler(this.miTableSplitBelow_Click);
            // 
            // miTableSelect
            // 
            this.miTableSelect.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.miTableSelectTable,
            this.miTableSelectRow,
            this.miTableSelectCell});
            this.miTableSelect.Name = "miTableSelect";
            this.miTableSelect.Size = new System.Drawing.Size(146, 22);
            this.miTableSelect.Text = "S&elect";
            this.miTableSelect.DropDownOpening += new System.EventHandler(this.miTableSelect_DropDownOpening);
            // 
            // miTableSelectTable
            // 
            this.miTableSelectTable.Name = "miTableSelectTable";
            this.miTableSelectTable.Size = new System.Drawing.Size(111, 22);
            this.miTableSelectTable.Text = "&Table";
            this.miTableSelectTable.Click += new System.EventHandler(this.miTableSelectTable_Click);
            // 
            // miTableSelectRow
            // 
            this.miTableSelectRow.Name = "miTableSelectRow";
            this.miTableSelectRow.Size = new System.Drawing.Size(111, 22);
            this.miTableSelectRow.Text = "&Row";
            this.miTableSelectRow.Click += new System.EventHandler(this.miTableSelectRow_Click);
            // 
            // miTableSelectCell
            // 
            this.miTableSelectCell.Name = "miTableSelectCell";
            this.miTableSelectCell.Size = new System.Drawing.Size(111, 22);
            this.miTableSelectCell.Text = "&Cell";
            this.miTableSelectCell.Click += new System.EventHandler(this.miTableSelectCell_Click);
            // 
            // miTableSeparator1
            // 
            this.miTableSeparator1.Name = "miTableSeparator1";
            this.miTableSeparator1.Size = new System.Drawing.Size(143, 6);
            // 
            // miTableGridLines
            // 
            this.miTableGridLines.Checked = true;
            this.miTableGridLines.CheckState = System.Windows.Forms.CheckState.Checked;
            this.miTableGridLines.Name = "miTableGridLines";
            this.miTableGridLines.Size = new System.Drawing.Size(146, 22);
            this.miTableGridLines.Text = "&Grid Lines";
            this.miTableGridLines.Click += new System.EventHandler(this.miTableGridLines_Click);
            // 
            // miTableProperties
            // 
            this.miTableProperties.Image = global::TXTemplateDesigner.Properties.Resources.table;
            this.miTableProperties.Name = "miTableProperties";
            this.miTableProperties.Size = new System.Drawing.Size(146, 22);
            this.miTableProperties.Text = "&Properties...";
            this.miTableProperties.Click += new System.EventHandler(this.miTableProperties_Click);
            // 
            // miView
            // 
            this.miView.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.miViewMailMerge,
            this.miViewDatabaseExplorer,
            this.miViewEditor,
            this.miViewSeparator1,
            this.miViewZoom});
            this.miView.Name = "miView";
            this.miView.Size = new System.Drawing.Size(41, 20);
            this.miView.Text = "&View";
            this.miView.DropDownOpening += new System.EventHandler(this.miView_DropDownOpening);
            // 
            // miViewMailMerge
            // 
            this.miViewMailMerge.Checked = true;
            this.miViewMailMerge.CheckState = System.Windows.Forms.CheckState.Checked;
            this.miViewMailMerge.Name = "miViewMailMerge";
            this.miViewMailMerge.Size = new System.Drawing.Size(174, 22);
            this.miViewMailMerge.Text = "&Mail Merge";
            this.miViewMailMerge.Click += new System.EventHandler(this.miViewMailMerge_Click);
            // 
            // miViewDatabaseExplorer
            // 
            this.miViewDatabaseExplorer.Checked = true;
            this.miViewDatabaseExplorer.CheckState = System.Windows.Forms.CheckState.Checked;
            this.miViewDatabaseExplorer.Name = "miViewDatabaseExplorer";
            this.miViewDatabaseExplorer.Size = new System.Drawing.Size(174, 22);
            this.miViewDatabaseExplorer.Text = "&Database Explorer";
            this.miViewDatabaseExplorer.Click += new System.EventHandler(this.miViewDatabaseExplorer_Click);
            // 
            // miViewEditor
            // 
            this.miViewEditor.Checked = true;
            this.miViewEditor.CheckState = System.Windows.Forms.CheckState.Checked;
            this.miViewEditor.Name = "miViewEditor";
            this.miViewEditor.Size = new System.Drawing.Size(174, 22);
            this.miViewEditor.Text = "Mini &Editor";
            this.miViewEditor.Click += new System.EventHandler(this.miViewEditor_Click);
            // 
            // miViewSeparator1
            // 
            this.miViewSeparator1.Name = "miViewSeparator1";
            this.miViewSeparator1.Size = new System.Drawing.Size(171, 6);
            // 
            // miViewZoom
            // 
            this.miViewZoom.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.miViewZoom25,
            this.miViewZoom50,
            this.miViewZoom75,
            this.miViewZoom100,
            this.miViewZoom150,
            this.miViewZoom200,
            this.miViewZoom300});
            this.miViewZoom.Image = global::TXTemplateDesigner.Properties.Resources.zoom;
            this.miViewZoom.Name = "miViewZoom";
            this.miViewZoom.Size = new System.Drawing.Size(174, 22);
            this.miViewZoom.Text = "&Zoom";
            // 
            // miViewZoom25
            // 
            this.miViewZoom25.Name = "miViewZoom25";
            this.miViewZoom25.Size = new System.Drawing.Size(114, 22);
            this.miViewZoom25.Text = "25%";
            this.miViewZoom25.Click += new System.EventHandler(this.miViewZoom25_Click);
            // 
            // miViewZoom50
            // 
            this.miViewZoom50.Name = "miViewZoom50";
            this.miViewZoom50.Size = new System.Drawing.Size(114, 22);
            this.miViewZoom50.Text = "50%";
            this.miViewZoom50.Click += new System.EventHandler(this.miViewZoom50_Click);
            // 
            // miViewZoom75
            // 
            this.miViewZoom75.Name = "miViewZoom75";
            this.miViewZoom75.Size = new System.Drawing.Size(114, 22);
            this.miViewZoom75.Text = "75%";
            this.miViewZoom75.Click += new System.EventHandler(this.miViewZoom75_Click);
            // 
            // miViewZoom100
            // 
            this.miViewZoom100.Name = "miViewZoom100";
            this.miViewZoom100.Size = new System.Drawing.Size(114, 22);
            this.miViewZoom100.Text = "100%";
            this.miViewZoom100.Click += new System.EventHandler(this.miViewZoom100_Click);
            // 
            // miViewZoom150
            // 
            this.miViewZoom150.Name = "miViewZoom150";
            this.miViewZoom150.Size = new System.Drawing.Size(114, 22);
            this.miViewZoom150.Text = "150%";
            this.miViewZoom150.Click += new System.EventHandler(this.miViewZoom150_Click);
            // 
            // miViewZoom200
            // 
            this.miViewZoom200.Name = "miViewZoom200";
            this.miViewZoom200.Size = new System.Drawing.Size(114, 22);
            this.miViewZoom200.Text = "200%";
            this.miViewZoom200.Click += new System.EventHandler(this.miViewZoom200_Click);
            // 
            // miViewZoom300
            // 
            this.miViewZoom300.Name = "miViewZoom300";
            this.miViewZoom300.Size = new System.Drawing.Size(114, 22);
            this.miViewZoom300.Text = "300%";
            this.miViewZoom300.Click += new System.EventHandler(this.miViewZoom300_Click);
            // 
            // tbbNew
            // 
            this.tbbNew.Image = global::TXTemplateDesigner.Properties.Resources.page_white;
            this.tbbNew.Name = "tbbNew";
            this.tbbNew.Size = new System.Drawing.Size(48, 22);
            this.tbbNew.Text = "New";
            this.tbbNew.Click += new System.EventHandler(this.tbbNew_Click);
            // 
            // tbbOpen
            // 
            this.tbbOpen.Image = global::TXTemplateDesigner.Properties.Resources.folder_page_white;
            this.tbbOpen.Name = "tbbOpen";
            this.tbbOpen.Size = new System.Drawing.Size(53, 22);
            this.tbbOpen.Text = "Open";
            this.tbbOpen.Click += new System.EventHandler(this.tbbOpen_Click);
            // 
            // tbbClose
            // 
            this.tbbClose.Name = "tbbClose";
            this.tbbClose.Size = new System.Drawing.Size(37, 22);
            this.tbbClose.Text = "Close";
            this.tbbClose.Click += new System.EventHandler(this.tbbClose_Click);
            // 
            // tbbSave
            // 
            this.tbbSave.Image = global::TXTemplateDesigner.Properties.Resources.disk;
            this.tbbSave.Name = "tbbSave";
            this.tbbSave.Size = new System.Drawing.Size(51, 22);
            this.tbbSave.Text = "Save";
            this.tbbSave.Click += new System.EventHandler(this.tbbSave_Click);
            // 
            // tbbPrint
            // 
            this.tbbPrint.Image = global::TXTemplateDesigner.Properties.Resources.printer;
            this.tbbPrint.Name = "tbbPrint";
            this.tbbPrint.Size = new System.Drawing.Size(49, 22);
            this.tbbPrint.Text = "Print";
            this.tbbPrint.Click += new System.EventHandler(this.tbbPrint_Click);
            // 
            // tbbHelp
            // 
            this.tbbHelp.Image = global::TXTemplateDesigner.Properties.Resources.help;
            this.tbbHelp.Name = "tbbHelp";
            this.tbbHelp.Size = new System.Drawing.Size(48, 22);
            this.tbbHelp.Text = "Help";
            this.tbbHelp.Click += new System.EventHandler(this.tbbHelp_Click);
            // 
            // mainMenu
            // 
            this.mainMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.miFile,
            this.miEdit,
            this.miView,
            this.miInsert,
            this.miFormat,
            this.miTable,
            this.miHelp});
            this.mainMenu.Location = new System.Drawing.Point(0, 0);
            this.mainMenu.Name = "mainMenu";
            this.mainMenu.Size = new System.Drawing.Size(628, 24);
            this.mainMenu.TabIndex = 28;
            this.mainMenu.Text = "menuStrip1";
            // 
            // miHelp
            // 
            this.miHelp.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.miHelpHelp,
            this.miHelpAbout});
            this.miHelp.Name = "miHelp";
            this.miHelp.Size = new System.Drawing.Size(40, 20);
            this.miHelp.Text = "&Help";
            // 
            // miHelpHelp
            // 
            this.miHelpHelp.Image = global::TXTemplateDesigner.Properties.Resources.help;
            this.miHelpHelp.Name = "miHelpHelp";
            this.miHelpHelp.ShortcutKeys = System.Windows.Forms.Keys.F1;
            this.miHelpHelp.Size = new System.Drawing.Size(126, 22);
            this.miHelpHelp.Text = "Help";
            this.miHelpHelp.Click += new System.EventHandler(this.miHelpHelp_Click);
            // 
            // miHelpAbout
            // 
            this.miHelpAbout.Name = "miHelpAbout";
            this.miHelpAbout.Size = new System.Drawing.Size(126, 22);
            this.miHelpAbout.Text = "&About...";
            this.miHelpAbout.Click += new System.EventHandler(this.miHelpAbout_Click);
            // 
            // toolbar
            // 
            this.toolbar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
            this.toolbar.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tbbNew,
            this.tbbOpen,
            this.tbbClose,
            this.tbbSave,
            this.tbSeparator1,
            this.tbbPrint,
            this.tbbHelp});
            this.toolbar.Location = new System.Drawing.Point(0, 24);
            this.toolbar.Name = "toolbar";
            this.toolbar.Size = new System.Drawing.Size(628, 25);
            this.toolbar.TabIndex = 29;
            this.toolbar.Text = "toolStrip1";
            // 
            // tbSeparator1
            // 
            this.tbSeparator1.Name = "tbSeparator1";
            this.tbSeparator1.Size = new System.Drawing.Size(6, 25);
            // 
            // statusLabel
            // 
            this.statusLabel.Name = "statusLabel";
            this.statusLabel.Size = new System.Drawing.Size(38, 17);
            this.statusLabel.Text = "Ready";
            // 
            // progressbar
            // 
            this.progressbar.Maximum = 200;
            this.progressbar.Name = "progressbar";
            this.progressbar.Size = new System.Drawing.Size(100, 16);
            this.progressbar.Value = 50;
            this.progressbar.Visible = false;
            // 
            // statusbar
            // 
            this.statusbar.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.statusLabel,
            this.progressbar});
            this.statusbar.Location = new System.Drawing.Point(0, 420);
            this.statusbar.Name = "statusbar";
            this.statusbar.Size = new System.Drawing.Size(628, 22);
            this.statusbar.TabIndex = 22;
            // 
            // pnlTools
            // 
            this.pnlTools.Location = new System.Drawing.Point(0, 0);
            this.pnlTools.Name = "pnlTools";
            this.pnlTools.Size = new System.Drawing.Size(200, 100);
            this.pnlTools.TabIndex = 0;
            // 
            // tabctrlTemplateEditor
            // 
            this.tabctrlTemplateEditor.AllowDrop = true;
            this.tabctrlTemplateEditor.Controls.Add(this.tabTemplate1);
            this.tabctrlTemplateEditor.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tabctrlTemplateEditor.Location = new System.Drawing.Point(178, 49);
            this.tabctrlTemplateEditor.Name = "tabctrlTemplateEditor";
            this.tabctrlTemplateEditor.SelectedIndex = 0;
            this.tabctrlTemplateEditor.Size = new System.Drawing.Size(450, 226);
            this.tabctrlTemplateEditor.TabIndex = 0;
            this.tabctrlTemplateEditor.DoubleClick += new System.EventHandler(this.tabctrlTemplateEditor_DoubleClick);
            this.tabctrlTemplateEditor.DragDrop += new System.Windows.Forms.DragEventHandler(this.tabctrlTemplateEditor_DragDrop);
            this.tabctrlTemplateEditor.DragEnter += new System.Windows.Forms.DragEventHandler(this.tabctrlTemplateEditor_DragEnter);
            this.tabctrlTemplateEditor.SelectedIndexChanged += new System.EventHandler(this.tabctrlTemplateEditor_SelectedIndexChanged);
            // 
            // tabTemplate1
            // 
            this.tabTemplate1.Controls.Add(this.templateEditor1);
            this.tabTemplate1.Location = new System.Drawing.Point(4, 22);
            this.tabTemplate1.Name = "tabTemplate1";
            this.tabTemplate1.Size = new System.Drawing.Size(442, 200);
            this.tabTemplate1.TabIndex = 0;
            this.tabTemplate1.Text = "Template1";
            this.tabTemplate1.UseVisualStyleBackColor = true;
            // 
            // templateEditor1
            // 
            this.templateEditor1.AllowDrop = true;
            this.templateEditor1.BlockMarker = null;
            this.templateEditor1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.templateEditor1.Filename = "";
            this.templateEditor1.Location = new System.Drawing.Point(0, 0);
            this.templateEditor1.Margin = new System.Windows.Forms.Padding(0);
            this.templateEditor1.Name = "templateEditor1";
            this.templateEditor1.SelectedBlock = null;
            this.templateEditor1.SelectedField = null;
            this.templateEditor1.Size = new System.Drawing.Size(442, 200);
            this.templateEditor1.TabIndex = 0;
            // 
            // splitterMailMerge
            // 
            this.splitterMailMerge.Location = new System.Drawing.Point(175, 49);
            this.splitterMailMerge.Name = "splitterMailMerge";
            this.splitterMailMerge.Size = new System.Drawing.Size(3, 226);
            this.splitterMailMerge.TabIndex = 5;
            this.splitterMailMerge.TabStop = false;
            // 
            // splitterDatabaseExplorer
            // 
            this.splitterDatabaseExplorer.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.splitterDatabaseExplorer.Location = new System.Drawing.Point(0, 275);
            this.splitterDatabaseExplorer.Margin = new System.Windows.Forms.Padding(0);
            this.splitterDatabaseExplorer.Name = "splitterDatabaseExplorer";
            this.splitterDatabaseExplorer.Size = new System.Drawing.Size(628, 3);
            this.splitterDatabaseExplorer.TabIndex = 1;
            this.splitterDatabaseExplorer.TabStop = false;
            // 
            // pnlMailMerge
            // 
            this.pnlMailMerge.Dock = System.Windows.Forms.DockStyle.Left;
            this.pnlMailMerge.Location = new System.Drawing.Point(0, 49);
            this.pnlMailMerge.Name = "pnlMailMerge";
            this.pnlMailMerge.Size = new System.Drawing.Size(175, 226);
            this.pnlMailMerge.TabIndex = 4;
            this.pnlMailMerge.VisibleChanged += new System.EventHandler(this.pnlMailMerge_VisibleChanged);
            // 
            // pnlDatabaseExplorer
            // 
            this.pnlDatabaseExplorer.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.pnlDatabaseExplorer.Location = new System.Drawing.Point(0, 278);
            this.pnlDatabaseExplorer.Name = "pnlDatabaseExplorer";
            this.pnlDatabaseExplorer.Size = new System.Drawing.Size(628, 142);
            this.pnlDatabaseExplorer.TabIndex = 0;
            this.pnlDatabaseExplorer.VisibleChanged += new System.EventHandler(this.pnlDatabaseExplorer_VisibleChanged);
            // 
            // TemplateDesigner
            // 
            this.AllowDrop = true;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(628, 442);
            this.Controls.Add(this.tabctrlTemplateEditor);
            this.Controls.Add(this.splitterMailMerge);
            this.Controls.Add(this.pnlMailMerge);
            this.Controls.Add(this.splitterDatabaseExplorer);
            this.Controls.Add(this.pnlDatabaseExplorer);
            this.Controls.Add(this.toolbar);
            this.Controls.Add(this.mainMenu);
            this.Controls.Add(this.statusbar);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.KeyPreview = true;
            this.Name = "TemplateDesigner";
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.Text = "TX Text Control® Server Template Designer";
            this.Load += new System.EventHandler(this.TemplateDesigner_Load);
            this.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.TemplateDesigner_KeyPress);
            this.KeyUp += new System.Windows.Forms.KeyEventHandler(this.TemplateDesigner_KeyUp);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.TemplateDesigner_FormClosing);
            this.mainMenu.ResumeLayout(false);
            this.mainMenu.PerformLayout();
            this.toolbar.ResumeLayout(false);
            this.toolbar.PerformLayout();
            this.statusbar.ResumeLayout(false);
            this.statusbar.PerformLayout();
            this.tabctrlTemplateEditor.ResumeLayout(false);
            this.tabTemplate1.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion Windows Form Designer generated code

        #region designer fields

        /// <summary>
        /// Container for non-visual components; Dispose releases it when it is set.
        /// </summary>
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.ToolStripMenuItem miFile;
        private System.Windows.Forms.ToolStripMenuItem miFileNew;
        private System.Windows.Forms.ToolStripMenuItem miFileOpen;
        private System.Windows.Forms.ToolStripSeparator miFileSeparator1;
        private System.Windows.Forms.ToolStripMenuItem miFileClose;
        private System.Windows.Forms.ToolStripMenuItem miFileCloseAll;
        private System.Windows.Forms.ToolStripSeparator miFileSeparator2;
        private System.Windows.Forms.ToolStripMenuItem miFileSave;
        private System.Windows.Forms.ToolStripMenuItem miFileSaveAs;
        private System.Windows.Forms.ToolStripSeparator miFileSeparator3;
        private System.Windows.Forms.ToolStripMenuItem miFilePageSetup;
        private System.Windows.Forms.ToolStripMenuItem miFilePrintPreview;
        private System.Windows.Forms.ToolStripMenuItem miFilePrint;
        private System.Windows.Forms.ToolStripSeparator miFileSeparator4;
        private System.Windows.Forms.ToolStripMenuItem miFileExit;
        private System.Windows.Forms.ToolStripMenuItem miView;
        private System.Windows.Forms.ToolStripMenuItem miEdit;
        private System.Windows.Forms.ToolStripMenuItem miInsert;
        private System.Windows.Forms.ToolStripMenuItem miFormat;
        private System.Windows.Forms.ToolStripMenuItem miTable;
        private System.Windows.Forms.OpenFileDialog dlgOpenFile;
        /// <summary>
        /// Its check mirrors the stored ShowMiniEditor setting, which is read in Load and written
        /// back on closing.
        /// </summary>
        private System.Windows.Forms.ToolStripMenuItem miViewEditor;
        private System.Windows.Forms.ToolStripButton tbbNew;
        private System.Windows.Forms.ToolStripButton tbbOpen;
        private System.Windows.Forms.ToolStripButton tbbSave;
        private System.Windows.Forms.ToolStripButton tbbPrint;
        private System.Windows.Forms.ToolStripButton tbbHelp;
        private System.Windows.Forms.ToolStripMenuItem miTableInsert;
        private System.Windows.Forms.ToolStripButton tbbClose;
        private System.Windows.Forms.ToolStripMenuItem miEditUndo;
        private System.Windows.Forms.ToolStripMenuItem miEditRedo;
        private System.Windows.Forms.ToolStripSeparator miEditSeparator1;
        private System.Windows.Forms.ToolStripMenuItem miEditDeleteField;
        private System.Windows.Forms.ToolStripSeparator miEditSeparator2;
        private System.Windows.Forms.ToolStripMenuItem miEditCut;
        private System.Windows.Forms.ToolStripMenuItem miEditCopy;
        private System.Windows.Forms.ToolStripMenuItem miEditPaste;
        private System.Windows.Forms.ToolStripSeparator miEditSeparator3;
        private System.Windows.Forms.ToolStripMenuItem miEditFind;
        private System.Windows.Forms.ToolStripMenuItem miEditFindAndReplace;
        private System.Windows.Forms.ToolStripSeparator miEditSeparator4;
        private System.Windows.Forms.ToolStripMenuItem miEditSelectAll;
        private System.Windows.Forms.ToolStripMenuItem miInsertImage;
        private System.Windows.Forms.ToolStripSeparator miInsertSeparator2;
        private System.Windows.Forms.ToolStripMenuItem miInsertBreak;
        private System.Windows.Forms.ToolStripMenuItem miFormatCharacter;
        private System.Windows.Forms.ToolStripMenuItem miFormatParagraph;
        private System.Windows.Forms.ToolStripMenuItem miFormatTabs;
        private System.Windows.Forms.ToolStripSeparator miFormatSeparator2;
        private System.Windows.Forms.ToolStripMenuItem miFormatLists;
        private System.Windows.Forms.ToolStripMenuItem miFormatListsAttributes;
        private System.Windows.Forms.ToolStripSeparator miFormatListsSeparator1;
        private System.Windows.Forms.ToolStripMenuItem miFormatListsIncreaseLevel;
        private System.Windows.Forms.ToolStripMenuItem miFormatListsDecreaseLevel;
        private System.Windows.Forms.ToolStripSeparator miFormatListsSeparator2;
        private System.Windows.Forms.ToolStripMenuItem miFormatListsArabic;
        private System.Windows.Forms.ToolStripMenuItem miFormatListsCapitals;
        private System.Windows.Forms.ToolStripMenuItem miFormatListsLetters;
        private System.Windows.Forms.ToolStripMenuItem miFormatListsRoman;
        private System.Windows.Forms.ToolStripMenuItem miFormatListsSmallRoman;
        private System.Windows.Forms.ToolStripMenuItem miFormatListsBullets;
        private System.Windows.Forms.ToolStripMenuItem miFormatStyles;
        private System.Windows.Forms.ToolStripMenuItem miInsertTextFrame;
        private System.Windows.Forms.ToolStripSeparator miFormatSeparator3;
        private System.Windows.Forms.ToolStripMenuItem miFormatImage;
        private System.Windows.Forms.ToolStripMenuItem miFormatTextFrame;
        private System.Windows.Forms.ToolStripMenuItem miTableInsertTable;
        private System.Windows.Forms.ToolStripSeparator miTableInsertSeparator1;
        private System.Windows.Forms.ToolStripMenuItem miTableInsertColumnToTheLeft;
        private System.Windows.Forms.ToolStripMenuItem miTableInsertColumnToTheRight;
        private System.Windows.Forms.ToolStripSeparator miTableInsertSeparator2;
        private System.Windows.Forms.ToolStripMenuItem miTableInsertRowAbove;
        private System.Windows.Forms.ToolStripMenuItem miTableInsertRowBelow;
        private System.Windows.Forms.ToolStripMenuItem miTableDelete;
        private System.Windows.Forms.ToolStripMenuItem miTableDeleteTable;
        private System.Windows.Forms.ToolStripMenuItem miTableDeleteColumns;
        private System.Windows.Forms.ToolStripMenuItem miTableDeleteRows;
        private System.Windows.Forms.ToolStripMenuItem miTableSplit;
        private System.Windows.Forms.ToolStripMenuItem miTableSplitAbove;
        private System.Windows.Forms.ToolStripMenuItem miTableSplitBelow;
        private System.Windows.Forms.ToolStripMenuItem miTableSelect;
        private System.Windows.Forms.ToolStripMenuItem miTableSelectTable;
        private System.Windows.Forms.ToolStripMenuItem miTableSelectRow;
        private System.Windows.Forms.ToolStripMenuItem miTableSelectCell;
        private System.Windows.Forms.ToolStripSeparator miTableSeparator1;
        /// <summary>
        /// Starts checked in InitializeComponent; AdaptGuiState enables it whenever an editor is
        /// open.
        /// </summary>
        private System.Windows.Forms.ToolStripMenuItem miTableGridLines;
        private System.Windows.Forms.ToolStripMenuItem miTableProperties;
        /// <summary>
        /// The root collection from which FindMenuItems starts its search.
        /// </summary>
        private System.Windows.Forms.MenuStrip mainMenu;
        private System.Windows.Forms.ToolStripSeparator tbSeparator1;
        private System.Windows.Forms.ToolStrip toolbar;
        private System.Windows.Forms.ToolStripMenuItem miHelp;
        private System.Windows.Forms.ToolStripMenuItem miHelpAbout;
        private System.Windows.Forms.ToolStripMenuItem miInsertHeadersAndFooters;
        private System.Windows.Forms.ToolStripMenuItem miInsertField;
        private System.Windows.Forms.ToolStripSeparator miInsertSeparator1;
        /// <summary>
        /// These two checks are set from the panels' visibility in Load.
        /// </summary>
        private System.Windows.Forms.ToolStripMenuItem miViewMailMerge;
        private System.Windows.Forms.ToolStripMenuItem miViewDatabaseExplorer;
        private System.Windows.Forms.ToolStripMenuItem miFormatField;
        private System.Windows.Forms.ToolStripSeparator miFormatSeparator1;
        /// <summary>
        /// Shows "Ready", as set in InitializeComponent.
        /// </summary>
        private System.Windows.Forms.ToolStripStatusLabel statusLabel;
        /// <summary>
        /// Public, unlike the other fields, so code outside the form can use it. It starts hidden,
        /// with Maximum 200.
        /// </summary>
        public System.Windows.Forms.ToolStripProgressBar progressbar;
        private System.Windows.Forms.StatusStrip statusbar;
        private System.Windows.Forms.Panel pnlTools;
        private PanelDatabaseExplorer pnlDatabaseExplorer;
        private System.Windows.Forms.Splitter splitterDatabaseExplorer;
        private System.Windows.Forms.Splitter splitterMailMerge;
        private PanelMailMerge pnlMailMerge;
        /// <summary>
        /// The tab control whose selected page every TemplateEditor lookup reads.
        /// </summary>
        private System.Windows.Forms.TabControl tabctrlTemplateEditor;
        /// <summary>
        /// The first tab, made in InitializeComponent; later tabs are built by NewTemplate.
        /// </summary>
        private System.Windows.Forms.TabPage tabTemplate1;
        /// <summary>
        /// The designer-created editor; the constructor sets its Filename from this tab's caption.
        /// </summary>
        private TemplateEditor templateEditor1;
        private System.Windows.Forms.ToolStripSeparator miViewSeparator1;
        private System.Windows.Forms.ToolStripMenuItem miViewZoom;
        private System.Windows.Forms.ToolStripMenuItem miViewZoom25;
        private System.Windows.Forms.ToolStripMenuItem miViewZoom50;
        private System.Windows.Forms.ToolStripMenuItem miViewZoom75;
        private System.Windows.Forms.ToolStripMenuItem miViewZoom100;
        private System.Windows.Forms.ToolStripMenuItem miViewZoom150;
        private System.Windows.Forms.ToolStripMenuItem miViewZoom200;
        private System.Windows.Forms.ToolStripMenuItem miViewZoom300;
        private System.Windows.Forms.ToolStripMenuItem miHelpHelp;
        /// <summary>
        /// Its HelpNamespace is set to the .chm path in Load and read by both help handlers.
        /// </summary>
        private System.Windows.Forms.HelpProvider helpProvider;
        /// <summary>
        /// Takes its image from the form's own resource file rather than from Properties.Resources.
        /// </summary>
        private System.Windows.Forms.ToolStripMenuItem miInsertBlock;

        #endregion
    }
}
