/*
 * Runs the designer's main window as a lazily created single instance. Each tab page holds one
 * DocumentHandle as its first control, and every menu, toolbar and command handler reaches the
 * selected one through CurrentEditor. EditorSetCaption is the central refresh: a drop-down that
 * opens passes its own name, so that only its items are re-evaluated against the current editor,
 * and the same key goes on to the editor and both side panels. Opening, dropping and closing
 * documents add or remove tab pages, and a shared counter names new tabs Template1, Template2 and
 * so on. Load restores window bounds and settings and opens command-line files, and FormClosing
 * writes them back and can keep the window open while an editor remains.
 */
using System;
using System.Windows.Forms;

using System.IO;
using System.Collections.Specialized;

using Properties = TXTemplateDesigner.Properties;

/// <summary>
/// Main window of the designer. It owns the tab control that holds one DocumentHandle per open
/// template, the mail merge and database explorer panels, and the menus and toolbar whose enabled
/// state follows the current editor.
/// </summary>
class TemplateDesigner : Form {
	/// <summary>
	/// Suffix of the window caption. The DocumentName setter appends it after the document name,
	/// and InitializeComponent starts the form with the same text.
	/// </summary>
	private const string DesignerTitle = "TX Text Control® Server Template Designer";
	/// <summary>
	/// Prefix of generated tab names. NewTemplateName joins it with the incremented counter.
	/// </summary>
	private const string DefaultTemplateName = "Template";

	/// <summary>
	/// Backing field of Instance. It stays null until Instance is first read.
	/// </summary>
	private static TemplateDesigner mcTemplateDesigner;

	/// <summary>
	/// Last number handed out for a tab name. It is reset to 0 only when the last tab closes, so no
	/// number is reused while any tab is still open.
	/// </summary>
	private int _mi_EditorTemplateCounter;
	/// <summary>
	/// Set through CommandLineArguments before the form loads. Load opens these files once and then
	/// sets the field back to null.
	/// </summary>
	private string[] _mas_CommandLineArgs;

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
	private System.Windows.Forms.ToolStripMenuItem miTableGridLines;
	private System.Windows.Forms.ToolStripMenuItem miTableProperties;
	private System.Windows.Forms.MenuStrip mainMenu;
	private System.Windows.Forms.ToolStripSeparator tbSeparator1;
	private System.Windows.Forms.ToolStrip toolbar;
	private System.Windows.Forms.ToolStripMenuItem miHelp;
	private System.Windows.Forms.ToolStripMenuItem miHelpAbout;
	private System.Windows.Forms.ToolStripMenuItem miInsertHeadersAndFooters;
	private System.Windows.Forms.ToolStripMenuItem miInsertField;
	private System.Windows.Forms.ToolStripSeparator miInsertSeparator1;
	private System.Windows.Forms.ToolStripMenuItem miViewMailMerge;
	private System.Windows.Forms.ToolStripMenuItem miViewDatabaseExplorer;
	private System.Windows.Forms.ToolStripMenuItem miFormatField;
	private System.Windows.Forms.ToolStripSeparator miFormatSeparator1;
	private System.Windows.Forms.ToolStripStatusLabel statusLabel;
	/// <summary>
	/// Internal, so code elsewhere in the assembly can drive it. InitializeComponent creates it
	/// hidden, with Maximum 200 and Value 50.
	/// </summary>
	internal System.Windows.Forms.ToolStripProgressBar progressbar;
	private System.Windows.Forms.StatusStrip statusbar;
	private System.Windows.Forms.Panel pnlTools;
	private DatabaseExplorerPanel pnlDatabaseExplorer;
	private System.Windows.Forms.Splitter splitterDatabaseExplorer;
	private System.Windows.Forms.Splitter splitterMailMerge;
	private MailMergePanel pnlMailMerge;
	private System.Windows.Forms.TabControl tabctrlTemplateEditor;
	private System.Windows.Forms.TabPage tabTemplate1;
	/// <summary>
	/// Editor of the single tab built by InitializeComponent. Load gives it focus, and it is what
	/// CurrentEditor returns until another tab is selected.
	/// </summary>
	private DocumentHandle templateEditor1;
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
	private System.Windows.Forms.HelpProvider _HelpProvider;
	private System.Windows.Forms.ToolStripMenuItem miInsertBlock;

	#region Constructors

	internal TemplateDesigner()
	{
		InitializeComponent();

		// The counter starts at the number of tabs already created in the layout. With the one tab
		// from InitializeComponent, the first new tab becomes Template2.
		this._mi_EditorTemplateCounter = this.tabctrlTemplateEditor.TabCount;

		// The first editor takes its document name from the tab caption, which InitializeComponent
		// sets to Template1. The DocumentHandle itself starts with an empty name.
		this.CurrentEditor.DocumentName = 
			this.tabctrlTemplateEditor.SelectedTab.Text;
	}

	#endregion

	#region Get Properties

	internal static TemplateDesigner Instance
	{
		get
		{
			// The single instance is created on first access. Code that uses Instance before the
			// form is shown gets that same object.
			if(mcTemplateDesigner == null)
				mcTemplateDesigner = new TemplateDesigner();

			return mcTemplateDesigner;
		}
	}

	/// <summary>
	/// A tab page whose first control is not a DocumentHandle makes this getter throw
	/// InvalidCastException, and a page without controls makes it throw
	/// ArgumentOutOfRangeException. It is read on nearly every refresh, so any code that builds tab
	/// pages must keep this layout.
	/// </summary>
	internal DocumentHandle CurrentEditor
	{
		get
		{
			// No tab is selected once the last one is closed, or after SelectedIndex is set to -1.
			// Callers rely on null meaning "no document".
			if(this.tabctrlTemplateEditor.SelectedTab == null)
				return null;

			// Every tab page is expected to hold its DocumentHandle as its first control.
			// EditorNewTab and the layout both add it that way.
			return (DocumentHandle)this.tabctrlTemplateEditor.SelectedTab.Controls[0];
		}
	}

	/// <summary>
	/// EditorSetCaption and EditorCloseCurrentTab reach the mail merge panel through this property.
	/// </summary>
	internal MailMergePanel MailMergeManager
	{
		get { return this.pnlMailMerge; }
	}

	internal DatabaseExplorerPanel DatabaseManager
	{
		get { return this.pnlDatabaseExplorer; }
	}

	#endregion

	#region Set Properties

	/// <summary>
	/// Write-only, and read once by Load. A value set after the form has loaded is only used if
	/// Load runs again.
	/// </summary>
	internal string[] CommandLineArguments
	{
		set { this._mas_CommandLineArgs = value; }
	}

	/// <summary>
	/// A null value is not equal to "", so it gets the separator as well and the caption starts
	/// with " - ".
	/// </summary>
	internal string DocumentName
	{
		set
		{
			// Example: "Template1" gives "Template1 - " followed by the designer title. An empty
			// name shows the title alone.
			this.Text = value + (value != "" ? " - " : "") + DesignerTitle;
		}
	}

	/// <summary>
	/// Runs when the form is first shown. It restores the window bounds and the View menu checks
	/// from settings, prepares the recent-item lists, refreshes the menu items and then opens any
	/// command-line files.
	/// </summary>
	private void TemplateDesigner_Load(object sender, EventArgs e)
	{
		FileInfo fi = new FileInfo(
			System.Reflection.Assembly.GetExecutingAssembly().Location);

		// The help file is looked up next to the running assembly, not in the working directory.
		_HelpProvider.HelpNamespace = 
			fi.DirectoryName + @"\TXTemplateDesigner.chm";

		// Settings are reloaded before the window bounds are read, so the last saved values are
		// used.
		Properties.Settings.Default.Reload();

		// StartPosition is Manual in InitializeComponent, so the stored Location is applied as it
		// is. WindowState is set last, so the stored location and size become the normal bounds
		// that a maximized window restores to.
		this.Location = Properties.Settings.Default.MainFormLocation;
		this.Size = Properties.Settings.Default.MainFormSize;
		this.WindowState = Properties.Settings.Default.MainFormWindowState;

		// The two panel checks follow the panels' actual visibility. The mini editor check comes
		// from the stored setting instead.
		this.miViewDatabaseExplorer.Checked = this.pnlDatabaseExplorer.Visible;
		this.miViewMailMerge.Checked = this.pnlMailMerge.Visible;
		this.miViewEditor.Checked = Properties.Settings.Default.ShowMiniEditor;

		// On first run the stored collections can be null. They are created here so that
		// UpdateRecentFiles and the closing code can use them without checks.
		if (Properties.Settings.Default.RecentDbConnections == null)
		{
			Properties.Settings.Default.RecentDbConnections = 
				new StringCollection();
		}

		if (Properties.Settings.Default.RecentFiles == null)
		{
			Properties.Settings.Default.RecentFiles =
				new StringCollection();
		}

		// An empty key matches no case in the switch of EditorSetCaption. Only the items that are
		// refreshed on every call are updated here.
		this.EditorSetCaption(string.Empty);

		this.templateEditor1.Focus();

		// open documents from command line
		if (_mas_CommandLineArgs != null && _mas_CommandLineArgs.Length > 0)
		{
			// The arguments are cleared after use so that a later Load does not open the same
			// files again.
			TemplateDesigner.Instance.EditorOpenFiles(this._mas_CommandLineArgs);

			this._mas_CommandLineArgs = null;
		}
	}

	/// <summary>
	/// Settings are written first. After that the open editors are handed to the commands, and the
	/// close goes ahead only if no editor is left.
	/// </summary>
	private void TemplateDesigner_FormClosing(object sender, FormClosingEventArgs e)
	{
		// While maximized or minimized, Location and Size describe that state. RestoreBounds keeps
		// the normal bounds, so the next start restores a usable window.
		if(this.WindowState == FormWindowState.Normal)
		{
			Properties.Settings.Default.MainFormLocation = this.Location;
			Properties.Settings.Default.MainFormSize = this.Size;
		}
		else
		{
			Properties.Settings.Default.MainFormLocation = this.RestoreBounds.Location;
			Properties.Settings.Default.MainFormSize = this.RestoreBounds.Size;
		}

		// The state is stored as it is, so a window that is minimized at exit is restored
		// minimized by Load.
		Properties.Settings.Default.MainFormWindowState = this.WindowState;

		// store the checked state of the mini editor menu item
		Properties.Settings.Default.ShowMiniEditor = this.miViewEditor.Checked;

		// Keeps only the 10 newest entries. UpdateRecentFiles appends the newest path at the end,
		// so the oldest entries sit at the front. With 13 entries, i runs 2, 1, 0 and leaves the
		// last 10. Removing from the highest index down keeps the lower indexes valid while items
		// are removed.
		if (Properties.Settings.Default.RecentFiles.Count > 10)
		{
			for (int i = Properties.Settings.Default.RecentFiles.Count - 11;
				i >= 0; i--)
				Properties.Settings.Default.RecentFiles.RemoveAt(i);
		}

		// Save also writes the empty collections that Load created on first run.
		Properties.Settings.Default.Save();

		// ClearSelection runs before the check, so it runs even when no tab is open.
		// ForwardCommand runs only when an editor exists.
		ClearSelection cs = new ClearSelection();
		cs.Invoke();

		if (TemplateDesigner.Instance.CurrentEditor != null)
		{
			ForwardCommand fc = new ForwardCommand();
			fc.Invoke();
		}

		// If an editor is still open at this point, a save prompt was cancelled, so the form is
		// kept open. The settings have already been saved above either way.
		if (TemplateDesigner.Instance.CurrentEditor != null)
			e.Cancel = true;  // stops form from closing
	}

	#endregion

	#region Methods

	/// <summary>
	/// Opens each argument that names an existing file with a supported extension, in argument
	/// order. Every other argument is skipped without a message.
	/// </summary>
	internal void EditorOpenFiles(string[] cmdLineArgs)
	{
		// Without any open tab the files are ignored.
		DocumentHandle cte = TemplateDesigner.Instance.CurrentEditor;

		if(cte == null)
			return;


		// i counts every argument, the skipped ones included. If the first argument is skipped,
		// the first file that does open still goes to a new tab, because i is already above 0.
		for(int i = 0; i < cmdLineArgs.Length; i++)	
		{
			// The extension test looks for "(*" + extension + ")" in the filter text.
			// "Report.DOCX" gives "(*.docx)" and matches, ".doc" matches only "(*.doc)" because of
			// the closing parenthesis, and a file without an extension gives "(*)" and is skipped.
			string arg = cmdLineArgs[i];

			// check extension for supported file format
			if(System.IO.File.Exists(arg) &&
				("MS Word (*.docx)|*.docx|" +
				"MS Word 97-2003 (*.doc)|*.doc|" +
				"Rich Text Format (*.rtf)|*.rtf|" +
				"TX Template (*.txd)|*.txd").
				Contains("(*" + System.IO.Path.GetExtension(arg).ToLower() + ")"))
			{
				// The first file reuses the current tab. Every later file gets a fresh tab first,
				// because LoadFile is then called on the editor that the refresh command selects.
				if(i > 0)
				{
					// all files after the first shall be opened in a new tab
					RefreshDocumentCommand rdc = new RefreshDocumentCommand();
					rdc.Invoke();
					// cte must be read again here, because the command changes which tab is
					// selected.
					cte = TemplateDesigner.Instance.CurrentEditor;
				}

				// After a failed load and the OpenTemplate command, the loop goes on with the next
				// argument. If the last argument fails or is skipped, the menus are not refreshed
				// at the end.
				if(!cte.LoadFile(arg))
				{
					OpenTemplate ot = new OpenTemplate();
					ot.Invoke();
				}
				else
				{
					// Menus are refreshed once, and only after the last argument has loaded
					// successfully.
					if(i+1 == cmdLineArgs.Length)
					{
						RefreshMenus rm = new RefreshMenus();
						rm.Invoke();
					}
				}
			}
		}
	}


	/// <summary>
	/// Builds a DocumentHandle named by NewTemplateName, makes it the only control of a new tab
	/// page and selects that page. Example: with the counter at 1, both the tab and its document
	/// are named Template2.
	/// </summary>
	internal void EditorNewTab()
	{
		DocumentHandle tb =
			new DocumentHandle();
		tb.DocumentName = this.NewTemplateName;
		tb.Dock = DockStyle.Fill;

		TabPage tp = new TabPage(tb.DocumentName);
		tp.Controls.Add(tb);

		this.tabctrlTemplateEditor.TabPages.Add(tp);
		this.tabctrlTemplateEditor.SelectedTab = tp;

		// When the new tab is the only one, the menus are refreshed here. The key matches no
		// submenu case, so only the items refreshed on every call change.
		if(this.tabctrlTemplateEditor.TabCount == 1)
		{
			this.EditorSetCaption("NewTemplate");
		}
	}

	/// <summary>
	/// Returns false only when the save prompt is cancelled. Yes invokes SaveTemplate and then
	/// closes the tab, and No closes it without saving, because the switch has no case for No.
	/// CurrentEditor is dereferenced without a null check, so a tab must be selected.
	/// </summary>
	internal bool EditorCloseCurrentTab()
	{
		TabPage cTabPage = tabctrlTemplateEditor.SelectedTab;
		int selectTabIndex = tabctrlTemplateEditor.SelectedIndex;

		int editorTemplateCount = tabctrlTemplateEditor.TabCount;
		if(this.CurrentEditor.Modified)
		{
			DialogResult result = MessageBox.Show(this, "Save changes to " + 
				this.CurrentEditor.DisplayName + "?", 
				"TX Template Designer", MessageBoxButtons.YesNoCancel);

			switch(result)
			{
				case DialogResult.Yes:
					SaveTemplate st = new SaveTemplate();
					st.Invoke();
					break;
				case DialogResult.Cancel:
					return false;
			}
		}

		// A different tab is selected before the current one is removed. Otherwise removing the
		// selected page would leave the selection to the tab control. With a single tab the
		// selection is cleared, so CurrentEditor becomes null.
		if(editorTemplateCount == 1)
			tabctrlTemplateEditor.SelectedIndex = -1;
		else
			if(selectTabIndex < --editorTemplateCount )
			{
				// Example with three tabs: closing index 0 selects index 1, and that tab becomes
				// index 0 once the page is removed.
				tabctrlTemplateEditor.SelectedIndex = ++selectTabIndex;
			}
			else
			{
				// Closing index 2 of three gives 2 < 2, which is false, so index 1 is selected
				// instead.
				tabctrlTemplateEditor.SelectedIndex = --selectTabIndex;
			}
		// The page is removed by reference, so it does not matter that the selected index changed
		// above.
		tabctrlTemplateEditor.TabPages.Remove(cTabPage);

		// With no tabs left, the counter restarts, so the next new tab is named Template1 again.
		// The panels are reloaded so they no longer show fields of a closed document.
		if(tabctrlTemplateEditor.TabCount == 0)
		{
			this._mi_EditorTemplateCounter = 0;
			this.EditorSetCaption();
			this.MailMergeManager.LoadFields();
			this.MailMergeManager.LoadBlocks();

		}

		// This runs on every close. With no tab left, CurrentEditor is null and every item that
		// needs an editor is disabled.
		this.EditorSetCaption("CloseTemplate");

		return true;
	}

	/// <summary>
	/// Skipped when the selection becomes empty. The refresh commands expect a current editor.
	/// </summary>
	private void tabctrlTemplateEditor_SelectedIndexChanged(object sender, EventArgs e)
	{
		// Each refresh below and the focus call need the newly selected editor.
		if(this.CurrentEditor == null)
			return;

		RefreshViewCommand rvc =
			new RefreshViewCommand();
		rvc.Invoke();

		RefreshBlockCommand rbc = new RefreshBlockCommand();
		rbc.Invoke();

		this.CurrentEditor.Focus();

		EditorSetCaption("tabctrlTemplateEditor");
	}

	/// <summary>
	/// Each pass closes the tab that the previous close selected. The order follows those selection
	/// moves, not the order of the tabs.
	/// </summary>
	internal void EditorCloseAll()
	{
		while(tabctrlTemplateEditor.TabCount > 0)
		{
			// Stops at the first cancelled save prompt, so the remaining tabs stay open.
			if(!this.EditorCloseCurrentTab())  // false if user selects cancel during save prompt
				break;
		}
	}

	/// <summary>
	/// Updates only the window title and the selected tab's text. It does not change menu states.
	/// Example: display name Template2 shows "Template2 - " followed by the designer title.
	/// </summary>
	internal void EditorSetCaption()
	{
		if(this.CurrentEditor != null)
		{
			TemplateDesigner.Instance.DocumentName = CurrentEditor.DisplayName;
			this.tabctrlTemplateEditor.SelectedTab.Text = 
				this.CurrentEditor.DisplayName;
		}
		else
		{
			TemplateDesigner.Instance.DocumentName = "";
		}
	}

	/// <summary>
	/// An empty sender shows the exception message on its own.
	/// </summary>
	internal void EditorOpenActionException(Exception exc)
	{
		this.EditorOpenActionException("", exc);			
	}

	/// <summary>
	/// sender must not be null, because Equals is called on it. Example: sender "Open" shows "Open:
	/// " followed by the message.
	/// </summary>
	internal void EditorOpenActionException(string sender, Exception exc)
	{
		// With "internal" the text becomes "An internal error occurred: " followed by the message.
		// An empty sender shows the exception message alone, without a separator.
		MessageBox.Show(this, (sender.Equals("internal") ? 
			"An internal error occurred" : sender) +
			(sender.Equals("") ? "" : ": ") + 
			exc.Message, "TX Template Designer");
	}

	/// <summary>
	/// KeyPreview is set in InitializeComponent, so this form handler sees key presses before the
	/// focused editor does. That is what allows Handled to keep Escape away from the editor.
	/// </summary>
	private void TemplateDesigner_KeyPress(object sender, KeyPressEventArgs e)
	{
		DocumentHandle cte = TemplateDesigner.Instance.CurrentEditor;
		
		if(cte == null)
			return;

		// Escape is only intercepted while a merge field or block is marked. In that case it
		// clears the mark instead of reaching the text control.
		if(cte.PreviousMergeField != null || 
			cte.PreviousMergeBlock != null)
		{
			if(e.KeyChar == (char)Keys.Escape)
			{
				ClearSelection cs = new ClearSelection();
				cs.Invoke();

				// prevent from sending the escape key to the text control
				e.Handled = true;
			}
		}
	}

	/// <summary>
	/// Wired to the tab control's DoubleClick in InitializeComponent, not to the form's.
	/// </summary>
	private void TemplateDesigner_DoubleClick(object sender, EventArgs e)
	{
		OpenTemplate ot = new OpenTemplate();
		ot.Invoke();
	}

	/// <summary>
	/// Each dropped file with a supported extension is opened, and the others are skipped, so a
	/// mixed drop opens only the supported files.
	/// </summary>
	private void tabctrlTemplateEditor_DragDrop(object sender, DragEventArgs e)
	{
		// DragEnter allows the drop only for file-drop data, so in a normal drop this array is not
		// null.
		string[] file = (string[])e.Data.GetData(DataFormats.FileDrop);

		foreach(string f in file)
		{
			// check extension for supported file format
			if(("MS Word (*.docx)|*.docx|" +
				"MS Word 97-2003 (*.doc)|*.doc|" +
				"Rich Text Format (*.rtf)|*.rtf|" +
				"TX Template (*.txd)|*.txd").
				Contains("(*" + System.IO.Path.GetExtension(f).ToLower() + ")"))
			{
				// An empty current editor is reused for the dropped file. A new tab is only
				// created when there is no editor or the current one already holds content.
				if(this.CurrentEditor == null || 
					this.CurrentEditor.IsEmpty == false)
				{
					RefreshDocumentCommand rdc = new RefreshDocumentCommand();
					rdc.Invoke();
				}

				if(!TemplateDesigner.Instance.CurrentEditor.LoadFile(f))
				{
					OpenTemplate ot = new OpenTemplate();
					ot.Invoke();
				}
			}
		}

		// Runs once after the loop, even if no file was loaded.
		RefreshMenus rm = new RefreshMenus();
		rm.Invoke();
	}

	private void tabctrlTemplateEditor_DragEnter(object sender, DragEventArgs e)
	{
		// The drop is refused unless at least one dragged file has a supported extension. One
		// match is enough to allow a copy.
		e.Effect = DragDropEffects.None;
		
		if(e.Data.GetDataPresent(DataFormats.FileDrop))
		{
			string[] file = (string[])e.Data.GetData(DataFormats.FileDrop);

			foreach(string f in file)
			{
				// check extension for supported file format
				if(("MS Word (*.docx)|*.docx|" +
					"MS Word 97-2003 (*.doc)|*.doc|" +
					"Rich Text Format (*.rtf)|*.rtf|" +
					"TX Template (*.txd)|*.txd").
					Contains("(*" + System.IO.Path.GetExtension(f).ToLower() + ")"))
				{
					e.Effect = DragDropEffects.Copy;
					break;
				}
			}
		}
	}



	#endregion Methods

	/// <summary>
	/// Drop-down handlers call this with their own menu's Name, and other code calls it with keys
	/// that match no case. Example: "miTable" enables Delete, Split, Select and Properties only
	/// while IsInTable is true, while Insert and Grid Lines need only an open editor.
	/// </summary>
	internal void EditorSetCaption(string s)
	{
		DocumentHandle cte = this.CurrentEditor;

		// Only the submenu named by s has its items re-evaluated. Unknown names, such as
		// "NewTemplate" or "CloseTemplate", skip the switch and refresh only the items below.
		switch(s)
		{
			case "miFile":
				this.miFilePageSetup.Enabled = cte != null;
				this.miFilePrintPreview.Enabled = cte != null;
				break;
			case "miView":
				this.miViewEditor.Enabled = cte != null;
				this.miViewZoom.Enabled = cte != null;
				break;
			// Break is enabled when either kind of break can be inserted, because the dialog it
			// opens offers both kinds.
			case "miInsert":
				this.miInsertImage.Enabled = cte != null;
				this.miInsertTextFrame.Enabled = cte != null && cte.CanInsertTextFrame;
				this.miInsertBreak.Enabled = cte != null && 
					(cte.CanInsertPageBreak || cte.CanInsertSectionBreak);
				this.miInsertHeadersAndFooters.Enabled = cte != null;
				break;
			// Each numbering format item is disabled while the selection already uses that format,
			// so only a change is offered. Increase and Decrease also need a selected list and a
			// level that is not already at its maximum or minimum.
			case "miFormat":
				this.miFormatCharacter.Enabled = cte != null;
				this.miFormatParagraph.Enabled = cte != null;
				this.miFormatTabs.Enabled = cte != null;
				this.miFormatLists.Enabled = cte != null;
				this.miFormatListsAttributes.Enabled = cte != null;
				this.miFormatListsIncreaseLevel.Enabled = cte != null && 
					cte.IsListSelected && !cte.IsMaxListLevel;
				this.miFormatListsDecreaseLevel.Enabled = cte != null && 
					cte.IsListSelected && !cte.IsMinListLevel;
				this.miFormatListsArabic.Enabled = cte != null && 
					!cte.IsListNumberFormat(TXTextControl.NumberFormat.ArabicNumbers);
				this.miFormatListsCapitals.Enabled = cte != null && 
					!cte.IsListNumberFormat(TXTextControl.NumberFormat.CapitalLetters);
				this.miFormatListsLetters.Enabled = cte != null && 
					!cte.IsListNumberFormat(TXTextControl.NumberFormat.Letters);
				this.miFormatListsRoman.Enabled = cte != null && 
					!cte.IsListNumberFormat(TXTextControl.NumberFormat.RomanNumbers);
				this.miFormatListsSmallRoman.Enabled = cte != null && 
					!cte.IsListNumberFormat(TXTextControl.NumberFormat.SmallRomanNumbers);
				this.miFormatListsBullets.Enabled = cte != null && !cte.IsBulletList;
				this.miFormatStyles.Enabled = cte != null;
				this.miFormatImage.Enabled = cte != null && cte.IsImageSelected;
				this.miFormatTextFrame.Enabled = cte != null && cte.IsTextFrameSelected;
				break;
			case "miTable":
				this.miTableInsert.Enabled = cte != null;
				this.miTableDelete.Enabled = cte != null && cte.IsInTable;
				this.miTableSplit.Enabled = cte != null && cte.IsInTable;
				this.miTableSelect.Enabled = cte != null && cte.IsInTable;
				this.miTableGridLines.Enabled = cte != null;
				this.miTableProperties.Enabled = cte != null && cte.IsInTable;
				break;
			// The submenu keys come from the submenus' own DropDownOpening handlers. The "miTable"
			// case decides whether each submenu can be opened at all.
			case "miTableInsert":
				this.miTableInsertTable.Enabled = cte != null && cte.CanInsertTable;
				this.miTableInsertColumnToTheLeft.Enabled = cte != null && cte.CanInsertColumn;
				this.miTableInsertColumnToTheRight.Enabled = cte != null && cte.CanInsertColumn;
				this.miTableInsertRowAbove.Enabled = cte != null && cte.CanInsertRow;
				this.miTableInsertRowBelow.Enabled = cte != null && cte.CanInsertRow;
				break;
			case "miTableDelete":
				this.miTableDeleteTable.Enabled = cte != null && cte.IsInTable;
				this.miTableDeleteColumns.Enabled = cte != null && cte.CanDeleteColumns;
				this.miTableDeleteRows.Enabled = cte != null && cte.CanDeleteRows;
				break;
			case "miTableSplit":
				this.miTableSplitAbove.Enabled = cte != null && cte.CanSplitTable;
				this.miTableSplitBelow.Enabled = cte != null && cte.CanSplitTable;
				break;
			case "miTableSelect":
				this.miTableSelectTable.Enabled = cte != null && cte.IsInTable;
				this.miTableSelectRow.Enabled = cte != null && cte.IsInTable;
				this.miTableSelectCell.Enabled = cte != null && cte.IsInTable;
				break;
		}

		// These items stay visible outside their dropdowns, or back shortcut keys, so they are
		// refreshed on every call.
		this.miFileClose.Enabled = cte != null;
		this.miFileCloseAll.Enabled = cte != null;
		// An empty document counts as saveable, as well as a modified one. The toolbar Save button
		// follows the same rule.
		this.miFileSave.Enabled = cte != null && (cte.IsEmpty || cte.Modified);
		this.miFileSaveAs.Enabled = cte != null;
		this.miFilePrint.Enabled = cte != null;
		// Undo and Redo follow the shared CommandHistory rather than the editor, but they still
		// need an open editor.
		this.miEditUndo.Enabled = cte != null && CommandHistory.Instance.CanUndo;
		this.miEditRedo.Enabled = cte != null && CommandHistory.Instance.CanRedo;
		this.miEditDeleteField.Enabled = cte != null && cte.CanDeleteField;
		// Cut is enabled by CanCopy, the same test as Copy.
		this.miEditCut.Enabled = cte != null && cte.CanCopy;
		this.miEditCopy.Enabled = cte != null && cte.CanCopy;
		this.miEditPaste.Enabled = cte != null && cte.CanPaste;
		// Find, Find and Replace and Select All all need the document to contain text.
		this.miEditFind.Enabled = cte != null && !cte.IsTextEmpty;
		this.miEditFindAndReplace.Enabled = cte != null && !cte.IsTextEmpty;
		this.miEditSelectAll.Enabled = cte != null && !cte.IsTextEmpty;
		this.miInsertField.Enabled = cte != null && cte.CanInsertField;
		this.miInsertBlock.Enabled = cte != null && cte.CanInsertBlock;
		// Format Field needs a marked merge field, the same state in which the key handler lets
		// Escape clear the mark.
		this.miFormatField.Enabled = cte != null && cte.PreviousMergeField != null;
		this.tbbClose.Enabled = cte != null;
		this.tbbSave.Enabled = cte != null && (cte.IsEmpty || cte.Modified);
		this.tbbPrint.Enabled = cte != null;

		// The same key is passed on to the editor and to both panels, so they can update their own
		// controls for the same context.
		if(cte != null)
			cte.SetCaption(s);

		// The panels get the key even when no editor is open. The editor gets it only when one
		// exists.
		this.DatabaseManager.UpdateButtonStates(s);
		this.MailMergeManager.UpdateButtons(s);
	}

	#region Float methods

	/// <summary>
	/// Converts a width in twips to pixels for the current view. Both the given factor and the text
	/// control zoom percentage are applied. Example: tw 1440, zoomFactor 96, zoom 150 gives 96 * 1
	/// * 1.5 = 144. Returns int.MinValue when no editor is open, so callers must check for it.
	/// </summary>
	internal static int Twips2Pixels(int tw, float zoomFactor)
	{
		// Twips are converted at 1440 per inch. Math.Round rounds halves to even, so a raw result
		// of 2.5 becomes 2, and 3.5 becomes 4.
		DocumentHandle cte = TemplateDesigner.Instance.CurrentEditor;

		if(cte != null)
		{
			return (int)Math.Round(
				zoomFactor * tw / 1440d 
				* cte.TextControl.ZoomFactor / 100d);
		}

		return int.MinValue;
	}

	/// <summary>
	/// Reverse direction: a pixel width measured at oldZoomFactor is turned back into twips, then
	/// scaled by the current zoom percentage. Example: tw 96, oldZoomFactor 96, zoom 150 gives 1 *
	/// 1440 * 1.5 = 2160. Returns int.MinValue without an editor.
	/// </summary>
	internal static int Pixels2Twips(
		int tw, float oldZoomFactor)
	{
		// oldZoomFactor must not be 0. The float division would give infinity, or NaN when tw is
		// also 0, before the cast.
		DocumentHandle cte = TemplateDesigner.Instance.CurrentEditor;


		if(cte != null)
		{
			return (int)Math.Round(
				tw / oldZoomFactor 
				* 1440d 
				* cte.TextControl.ZoomFactor / 100d);
		}

		return int.MinValue;
	}

	#endregion

	#region String methods

	/// <summary>
	/// Example: "Last Name" with its quotes becomes Last_Name. Only the space character is
	/// replaced, so tabs stay, and a null argument throws.
	/// </summary>
	internal static string ReplaceNameQuotes(string s)
	{
		// remove " wherever found and replace spaces with _
		string sL = s.Replace("\"", "");
		return sL.Replace(" ", "_");
	}

	/// <summary>
	/// Reading this property has a side effect. Each read uses up a number, so reading it twice
	/// skips one: with the counter at 2, two reads give Template3 and Template4.
	/// </summary>
	private string NewTemplateName
	{
		get
		{
			// The counter is pre-incremented, so each call yields a new, higher number even if
			// earlier tabs were closed.
			return DefaultTemplateName + 
				(++this._mi_EditorTemplateCounter);
		}
	}

	#endregion

	#region NE methods

	/// <summary>
	/// A null or empty name also ends in the catch, because Find rejects such a key.
	/// </summary>
	internal bool MenuItemEnabled(string name)
	{
		try 
		{
			// Find searches all nested dropdowns. The last match is used. An empty result or a
			// non-menu item throws, and the catch returns false.
			ToolStripItem[] tsiA = this.mainMenu.Items.Find(name, true);
			ToolStripMenuItem tsmiI = tsiA[tsiA.Length - 1] as ToolStripMenuItem;

			// This reports Visible, not Enabled. The toggle below flips the same property.
			return tsmiI.Visible;
		} 
        catch 
        {  
            return false; 
        }
	}

	/// <summary>
	/// Silently does nothing when no menu item has this name.
	/// </summary>
	internal void MenuItemToggleEnabled(string name)
	{
		// A hidden item drops out of its menu's layout. A second call with the same name shows it
		// again.
		try 
		{
			ToolStripItem[] tsiA = this.mainMenu.Items.Find(name, true);
			ToolStripMenuItem tsmiI = tsiA[tsiA.Length - 1] as ToolStripMenuItem;

			tsmiI.Visible = !(tsmiI.Visible);
		} 
		catch 
		{
		}
	}

	/// <summary>
	/// Returns false both for an unchecked item and for a name that is not found.
	/// </summary>
	internal bool MenuItemChecked(string name)
	{
		// Find matches the Name property, not the displayed text. A key like "miViewMailMerge"
		// works, while "&Mail Merge" finds nothing and returns false.
		try 
		{
			ToolStripItem[] tsiA = this.mainMenu.Items.Find(name, true);
			ToolStripMenuItem tsmiI = tsiA[tsiA.Length - 1] as ToolStripMenuItem;

			return tsmiI.Checked;
		} 
        catch 
        {  
            return false; 
        }
	}

	/// <summary>
	/// Only the check mark changes. The panel or editor that the item stands for is not touched
	/// here.
	/// </summary>
	internal void MenuItemToggleChecked(string name)
	{
		try 
		{
			ToolStripItem[] tsiA = this.mainMenu.Items.Find(name, true);
			ToolStripMenuItem tsmiI = tsiA[tsiA.Length - 1] as ToolStripMenuItem;

			tsmiI.Checked = !(tsmiI.Checked);
		} 
		catch 
		{
		}
	}

	#endregion

	/// <summary>
	/// Attached to the form's KeyUp. Because of KeyPreview, it sees each key-up before the focused
	/// control does.
	/// </summary>
	private void Toolbar_KeyUp(object sender, KeyEventArgs e)
	{
		// Makes sure that key-ups reaching the form are never suppressed.
		e.SuppressKeyPress = false;
	}

    /// <summary>
    /// Each DropDownOpening handler passes its item's own Name. That way the switch in
    /// EditorSetCaption refreshes only that drop-down, just before it is shown.
    /// </summary>
    private void FileMenu_DropDownOpening(object sender, EventArgs e)
    {
		TemplateDesigner.Instance.EditorSetCaption("miFile");
    }

    private void miFileNew_Click(object sender, EventArgs e)
    {
		DefaultCommandSet dcs = new DefaultCommandSet();
		dcs.Invoke();
    }

    private void miFileOpen_Click(object sender, EventArgs e)
    {
		MailMergeCommandGroup mmcg = new MailMergeCommandGroup();
		mmcg.Invoke();
    }

	private void miFileClose_Click(object sender, EventArgs e)
	{
		OpenTemplate ot = new OpenTemplate();
		ot.Invoke();	
	}

	private void miFileCloseAll_Click(object sender, EventArgs e)
	{
		ForwardCommand fc = new ForwardCommand();
		fc.Invoke();	
	}

    private void miFileSave_Click(object sender, EventArgs e)
    {
		SaveTemplate st = new SaveTemplate();
		st.Invoke();
    }

    private void miFileSaveAs_Click(object sender, EventArgs e)
    {
		InsertMergeBlock imb = new InsertMergeBlock();
		imb.Invoke();
    }

	private void miFilePageSetup_Click(object sender, EventArgs e)
	{
		PageSetupDialog psd = new PageSetupDialog();
		psd.Invoke();
	}

	private void miFilePrintPreview_Click(object sender, EventArgs e)
	{
		PrintPreviewDialog ppd = new PrintPreviewDialog();
		ppd.Invoke();
	}

    private void miFilePrint_Click(object sender, EventArgs e)
    {
		PrintDialog pd = new PrintDialog();
		pd.Invoke();
    }

    private void miFileExit_Click(object sender, EventArgs e)
    {
		ExitApplication ea = new ExitApplication();
		ea.Invoke();
    }

	/// <summary>
	/// A path already in the list is moved to the end, so each path appears once and the newest is
	/// last. The closing code relies on this order when it trims the list.
	/// </summary>
	internal void UpdateRecentFiles(string savedFilePath)
	{
		// Contains and Remove compare paths case-sensitively, so two spellings of one path are
		// kept as two entries. RecentFiles must already exist, which Load ensures.
		if (Properties.Settings.Default.RecentFiles.Contains(savedFilePath) == true)
		{
			Properties.Settings.Default.RecentFiles.Remove(savedFilePath);
		}
		Properties.Settings.Default.RecentFiles.Add(savedFilePath);
	}

    /// <summary>
    /// "miEdit" has no case in the switch. The Edit items are among those refreshed on every call.
    /// </summary>
    private void EditMenu_DropDownOpening(object sender, EventArgs e)
    {
		this.EditorSetCaption("miEdit");
    }

    /// <summary>
    /// Ctrl+Z reaches this handler only while the item is enabled. Whether the shortcut works
    /// therefore depends on the last EditorSetCaption call.
    /// </summary>
    private void miEditUndo_Click(object sender, EventArgs e)
    {
		CommandHistory.Instance.Undo();
	}

	private void miEditRedo_Click(object sender, EventArgs e)
	{
		CommandHistory.Instance.Redo();
	}

    private void miEditDeleteField_Click(object sender, EventArgs e)
    {
		RemoveFieldCommand rfc = new RemoveFieldCommand();
		rfc.Invoke();
    }

    private void miEditCut_Click(object sender, EventArgs e)
    {
		DeleteTableConfirm dtc = new DeleteTableConfirm();
		dtc.Invoke();
    }

    private void miEditCopy_Click(object sender, EventArgs e)
    {
		CopyCommand cc = new CopyCommand();
		cc.Invoke();
    }

    private void miEditPaste_Click(object sender, EventArgs e)
    {
		TableSplitDialog tsd = new TableSplitDialog();
		tsd.Invoke();
    }

    private void miEditFind_Click(object sender, EventArgs e)
    {
		InsertRowAboveDialog irad = new InsertRowAboveDialog();
		irad.Invoke();
    }

    private void miEditFindAndReplace_Click(object sender, EventArgs e)
    {
		InsertSeparatorDialog isd = new InsertSeparatorDialog();
		isd.Invoke();
    }

    private void miEditSelectAll_Click(object sender, EventArgs e)
    {
		InsertColumnRightDialog icrd = new InsertColumnRightDialog();
		icrd.Invoke();
    }

    private void InsertMenu_DropDownOpening(object sender, EventArgs e)
    {
		TemplateDesigner.Instance.EditorSetCaption("miInsert");
    }

    private void miInsertField_Click(object sender, EventArgs e)
    {
		BreakInsertDialog bid = new BreakInsertDialog();
		bid.Invoke();
	}

    private void miInsertBlock_Click(object sender, EventArgs e)
    {
		InsertBlockCommand ibc =
			new InsertBlockCommand();
		ibc.Invoke();
    }

    private void miInsertImage_Click(object sender, EventArgs e)
    {
		InsertImageCommand iic =
			new InsertImageCommand();
		iic.Invoke();
    }

    private void miInsertTextFrame_Click(object sender, EventArgs e)
    {
		FormatFieldDialog ffd =
			new FormatFieldDialog();
		ffd.Invoke();
    }

	/// <summary>
	/// ShowDialog(this) makes the main window the dialog's owner. The using block disposes the
	/// dialog once it has closed.
	/// </summary>
	private void miInsertBreak_Click(object sender, EventArgs e)
	{
		using (BreakDialog bd = new BreakDialog()) bd.ShowDialog(this);
	}

    private void miInsertHeadersAndFooters_Click(object sender, EventArgs e)
    {
		SectionFormatCommand sfc =
			new SectionFormatCommand();
		sfc.Invoke();
    }

    private void FormatMenu_DropDownOpening(object sender, EventArgs e)
    {
		TemplateDesigner.Instance.EditorSetCaption("miFormat");
    }

    private void miFormatField_Click(object sender, EventArgs e)
    {
		MergeFieldDialog mfd = new MergeFieldDialog();
		mfd.Invoke();
    }

    private void miFormatCharacter_Click(object sender, EventArgs e)
    {
		SplitBelowDialog sbd = new SplitBelowDialog();
		sbd.Invoke();
    }

    private void miFormatParagraph_Click(object sender, EventArgs e)
    {
		ParagraphDialog pd = new ParagraphDialog();
		pd.Invoke();
    }

    private void miFormatTabs_Click(object sender, EventArgs e)
    {
		TabsDialog td = new TabsDialog();
		td.Invoke();
    }

    private void miFormatListsAttributes_Click(object sender, EventArgs e)
    {
		TableDeleteDialog tdd =
			new TableDeleteDialog();
		tdd.Invoke();
    }

    private void miFormatListsIncreaseLevel_Click(object sender, EventArgs e)
    {
		ProgressReporter pr =
			new ProgressReporter();
		pr.Invoke();
    }

    private void miFormatListsDecreaseLevel_Click(object sender, EventArgs e)
    {
		MailMergeDialog mmd =
			new MailMergeDialog();
		mmd.Invoke();
    }

    private void miFormatListsArabic_Click(object sender, EventArgs e)
    {
		SplitCellDialog scd =
			new SplitCellDialog();
		scd.Invoke();
    }

    private void miFormatListsCapitals_Click(object sender, EventArgs e)
    {
		FormatListDialog fld =
			new FormatListDialog();
		fld.Invoke();
    }

    private void miFormatListsLetters_Click(object sender, EventArgs e)
    {
		StatusReporter sr =
			new StatusReporter();
		sr.Invoke();
    }

    private void miFormatListsRoman_Click(object sender, EventArgs e)
    {
		ColumnDialog cd =
			new ColumnDialog();
		cd.Invoke();
    }

    private void miFormatListsSmallRoman_Click(object sender, EventArgs e)
    {
		ZoomDialog zd =
			new ZoomDialog();
		zd.Invoke();
    }

    private void miFormatListsBullets_Click(object sender, EventArgs e)
    {
		ListAttributesDialog lad =
			new ListAttributesDialog();
		lad.Invoke();
    }

    private void miFormatStyles_Click(object sender, EventArgs e)
    {
		ShowFormattingStylesCommand sfsc =
			new ShowFormattingStylesCommand();
		sfsc.Invoke();
    }

    private void miFormatImage_Click(object sender, EventArgs e)
    {
		TextFrameDialog tfd =
			new TextFrameDialog();
		tfd.Invoke();
    }

    private void miFormatTextFrame_Click(object sender, EventArgs e)
    {
		TableDialog td =
			new TableDialog();
		td.Invoke();
    }

    private void TableMenu_DropDownOpening(object sender, EventArgs e)
    {
		TemplateDesigner.Instance.EditorSetCaption("miTable");
    }

    private void miTableInsert_DropDownOpening(object sender, EventArgs e)
    {
		TemplateDesigner.Instance.EditorSetCaption("miTableInsert");
    }

    private void miTableInsertTable_Click(object sender, EventArgs e)
    {
		InsertTableDialog itd = new InsertTableDialog();
		itd.Invoke();
    }

    private void miTableInsertColumnToTheLeft_Click(object sender, EventArgs e)
    {
		StatusLabelUpdater slu =
			new StatusLabelUpdater();
		slu.Invoke();
    }

    private void miTableInsertColumnToTheRight_Click(object sender, EventArgs e)
    {
		TextFrameInsertDialog tfid =
			new TextFrameInsertDialog();
		tfid.Invoke();
    }

    private void miTableInsertRowAbove_Click(object sender, EventArgs e)
    {
		AddRowCommand arc = new AddRowCommand();
		arc.Invoke();
    }

    private void miTableInsertRowBelow_Click(object sender, EventArgs e)
    {
		InsertImageDialog iid = new InsertImageDialog();
		iid.Invoke();
    }

    private void miTableDelete_DropDownOpening(object sender, EventArgs e)
    {
		TemplateDesigner.Instance.EditorSetCaption("miTableDelete");
    }

    private void miTableDeleteTable_Click(object sender, EventArgs e)
    {
		DeleteTableDialog dtd = new DeleteTableDialog();
		dtd.Invoke();
    }

    private void miTableDeleteColumn_Click(object sender, EventArgs e)
    {
		DeleteTableColumnCommand dtcc = new DeleteTableColumnCommand();
		dtcc.Invoke();
    }

    private void miTableDeleteRow_Click(object sender, EventArgs e)
    {
		SelectCellDialog scd = new SelectCellDialog();
		scd.Invoke();
    }

    private void miTableSplit_DropDownOpening(object sender, EventArgs e)
    {
		TemplateDesigner.Instance.EditorSetCaption("miTableSplit");
    }

    private void miTableSplitAbove_Click(object sender, EventArgs e)
    {
		HeadersAndFootersDialog hafd = new HeadersAndFootersDialog();
		hafd.Invoke();
    }

    private void miTableSplitBelow_Click(object sender, EventArgs e)
    {
		SplitTableCommand stc = new SplitTableCommand();
		stc.Invoke();
    }

    private void miTableSelect_DropDownOpening(object sender, EventArgs e)
    {
		TemplateDesigner.Instance.EditorSetCaption("miTableSelect");
    }

    private void miTableSelectTable_Click(object sender, EventArgs e)
    {
		SelectTableCommand stc = new SelectTableCommand();
		stc.Invoke();
    }

    private void miTableSelectRow_Click(object sender, EventArgs e)
    {
		ZoomSelectDialog zsd = new ZoomSelectDialog();
		zsd.Invoke();
    }

    private void miTableSelectCell_Click(object sender, EventArgs e)
    {
		RowsDialog rd = new RowsDialog();
		rd.Invoke();
    }

    private void miTableGridLines_Click(object sender, EventArgs e)
    {
		TableInsertDialog tid =
			new TableInsertDialog();
		tid.Invoke();
    }

    private void miTableProperties_Click(object sender, EventArgs e)
    {
		TablePropertiesDialog tpd = new TablePropertiesDialog();
		tpd.Invoke();
    }

    private void ViewMenu_DropDownOpening(object sender, EventArgs e)
    {
		TemplateDesigner.Instance.EditorSetCaption("miView");
    }

    private void miViewMailMerge_Click(object sender, EventArgs e)
    {
		ToggleMailMergeViewCommand tmmvc = new ToggleMailMergeViewCommand();
		tmmvc.Invoke();
    }

    private void miViewMailMergeSplitter_VisibleChanged(object sender, EventArgs e)
    {
		// The splitter is only useful next to its panel, so it is shown and hidden with it.
		this.splitterMailMerge.Visible = pnlMailMerge.Visible;
	}

    private void miViewDatabaseExplorer_Click(object sender, EventArgs e)
    {
		ZoomTo75Dialog ztd = new ZoomTo75Dialog();
		ztd.Invoke();
    }

	private void miViewEditor_Click(object sender, EventArgs e)
	{
		SelectRowDialog srd = new SelectRowDialog();
		srd.Invoke();
	}

    /// <summary>
    /// The database explorer splitter is shown and hidden together with its panel.
    /// </summary>
    private void miDatabaseExplorerSplitter_VisibleChanged(object sender, EventArgs e)
    {
		// Same rule as the mail merge splitter: it follows the database explorer panel.
		this.splitterDatabaseExplorer.Visible = pnlDatabaseExplorer.Visible;
    }

    private void miViewZoom25_Click(object sender, EventArgs e)
    {
		ZoomOutCommand zoc = new ZoomOutCommand();
		zoc.Invoke();
	}

    private void miViewZoom50_Click(object sender, EventArgs e)
    {
		DeleteRowsDialog drd = new DeleteRowsDialog();
		drd.Invoke();
	}

    private void miViewZoom75_Click(object sender, EventArgs e)
    {
		ZoomTo75Command ztc = new ZoomTo75Command();
		ztc.Invoke();
	}

    private void miViewZoom100_Click(object sender, EventArgs e)
    {
		SettingsDialog sd = new SettingsDialog();
		sd.Invoke();
	}

    private void miViewZoom150_Click(object sender, EventArgs e)
    {
		TableMenuDialog tmd = new TableMenuDialog();
		tmd.Invoke();
	}

    private void miViewZoom200_Click(object sender, EventArgs e)
    {
		ZoomCommand zc = new ZoomCommand();
		zc.Invoke();
	}

    private void miViewZoom300_Click(object sender, EventArgs e)
    {
		ZoomInCommand zic = new ZoomInCommand();
		zic.Invoke();
	}

    /// <summary>
    /// Invokes the same command that EditorOpenFiles and the drop handler use before they load a
    /// file into a new tab.
    /// </summary>
    private void ToolNew_Click(object sender, EventArgs e)
    {
		RefreshDocumentCommand rdc = new RefreshDocumentCommand();
		rdc.Invoke();
	}

    private void ToolOpen_Click(object sender, EventArgs e)
    {
		MailMergeCommandGroup mmcg = new MailMergeCommandGroup();
		mmcg.Invoke();
    }

    private void tbbClose_Click(object sender, EventArgs e)
    {
		OpenTemplate ot =
			new OpenTemplate();
		ot.Invoke();
    }

    private void ToolSave_Click(object sender, EventArgs e)
    {
		SaveTemplate st = new SaveTemplate();
		st.Invoke();
    }

    private void ToolPrint_Click(object sender, EventArgs e)
    {
		PrintDialog pd = new PrintDialog();
		pd.Invoke();
    }

    private void ToolHelp_Click(object sender, EventArgs e)
    {
		// Opens the help file whose path Load placed next to the running assembly.
		Help.ShowHelp(this, _HelpProvider.HelpNamespace);
    }

    private void miHelpHelp_Click(object sender, EventArgs e)
    {
		// Uses the same help file as the toolbar Help button. It can also be reached with F1.
		Help.ShowHelp(this, _HelpProvider.HelpNamespace);
    }

    private void miHelpAbout_Click(object sender, EventArgs e)
    {
		AboutDialog about = new AboutDialog(true);
		about.ShowDialog();
    }

	protected override void Dispose(bool disposing)
	{
		// components is disposed only if it was created. base.Dispose also disposes the form's
		// child controls, which include the tab pages and their editors.
		if (disposing && components != null)
		{
			components.Dispose();
		}
		base.Dispose(disposing);
	}

	/// <summary>
	/// Controls are added in this order on purpose. WinForms docks the later-added controls first,
	/// so the status bar, menu, toolbar and side panels claim their edges before the Fill-docked
	/// tab control takes the remaining space.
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
		this.templateEditor1 = new DocumentHandle();
		this.splitterMailMerge = new System.Windows.Forms.Splitter();
		this.splitterDatabaseExplorer = new System.Windows.Forms.Splitter();
		this.pnlMailMerge = new MailMergePanel();
		this.pnlDatabaseExplorer = new DatabaseExplorerPanel();
		this._HelpProvider = new System.Windows.Forms.HelpProvider();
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
		this.miFile.DropDownOpening += new System.EventHandler(this.FileMenu_DropDownOpening);
		// 
		// miFileNew
		// 
		this.miFileNew.Image = global::TXTemplateDesigner.Properties.Resources.page_white;
		this.miFileNew.Name = "miFileNew";
		this.miFileNew.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.N;
		this.miFileNew.Size = new System.Drawing.Size(197, 22);
		this.miFileNew.Text = "&New";
		this.miFileNew.Click += new System.EventHandler(this.miFileNew_Click);
		// 
		// miFileOpen
		// 
		this.miFileOpen.Image = global::TXTemplateDesigner.Properties.Resources.folder_page_white;
		this.miFileOpen.Name = "miFileOpen";
		this.miFileOpen.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.O;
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
		this.miFileClose.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.W;
		this.miFileClose.Size = new System.Drawing.Size(197, 22);
		this.miFileClose.Text = "&Close";
		this.miFileClose.Click += new System.EventHandler(this.miFileClose_Click);
		// 
		// miFileCloseAll
		// 
		this.miFileCloseAll.Name = "miFileCloseAll";
		this.miFileCloseAll.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.Shift | System.Windows.Forms.Keys.W;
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
		this.miFileSave.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.S;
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
		this.miFilePrint.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.P;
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
		this.miFileExit.ShortcutKeys = System.Windows.Forms.Keys.Alt | System.Windows.Forms.Keys.F4;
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
		this.miEdit.DropDownOpening += new System.EventHandler(this.EditMenu_DropDownOpening);
		// 
		// miEditUndo
		// 
		this.miEditUndo.Image = global::TXTemplateDesigner.Properties.Resources.arrow_undo;
		this.miEditUndo.Name = "miEditUndo";
		this.miEditUndo.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.Z;
		this.miEditUndo.Size = new System.Drawing.Size(206, 22);
		this.miEditUndo.Text = "&Undo";
		this.miEditUndo.Click += new System.EventHandler(this.miEditUndo_Click);
		// 
		// miEditRedo
		// 
		this.miEditRedo.Image = global::TXTemplateDesigner.Properties.Resources.arrow_redo;
		this.miEditRedo.Name = "miEditRedo";
		this.miEditRedo.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.Y;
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
		this.miEditDeleteField.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.Delete;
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
		this.miEditCut.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.X;
		this.miEditCut.Size = new System.Drawing.Size(206, 22);
		this.miEditCut.Text = "C&ut";
		this.miEditCut.Click += new System.EventHandler(this.miEditCut_Click);
		// 
		// miEditCopy
		// 
		this.miEditCopy.Image = global::TXTemplateDesigner.Properties.Resources.page_white_copy;
		this.miEditCopy.Name = "miEditCopy";
		this.miEditCopy.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.C;
		this.miEditCopy.Size = new System.Drawing.Size(206, 22);
		this.miEditCopy.Text = "&Copy";
		this.miEditCopy.Click += new System.EventHandler(this.miEditCopy_Click);
		// 
		// miEditPaste
		// 
		this.miEditPaste.Image = global::TXTemplateDesigner.Properties.Resources.page_white_paste;
		this.miEditPaste.Name = "miEditPaste";
		this.miEditPaste.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.V;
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
		this.miEditFind.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.F;
		this.miEditFind.Size = new System.Drawing.Size(206, 22);
		this.miEditFind.Text = "&Find";
		this.miEditFind.Click += new System.EventHandler(this.miEditFind_Click);
		// 
		// miEditFindAndReplace
		// 
		this.miEditFindAndReplace.Name = "miEditFindAndReplace";
		this.miEditFindAndReplace.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.R;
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
		this.miEditSelectAll.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.A;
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
		this.miInsert.DropDownOpening += new System.EventHandler(this.InsertMenu_DropDownOpening);
		// 
		// miInsertField
		// 
		this.miInsertField.Image = global::TXTemplateDesigner.Properties.Resources.textfield_add;
		this.miInsertField.Name = "miInsertField";
		this.miInsertField.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.Alt | System.Windows.Forms.Keys.F;
		this.miInsertField.Size = new System.Drawing.Size(201, 22);
		this.miInsertField.Text = "Merge &Field";
		this.miInsertField.Click += new System.EventHandler(this.miInsertField_Click);
		// 
		// miInsertBlock
		// 
		this.miInsertBlock.Image = ((System.Drawing.Image)(resources.GetObject("miInsertBlock.Image")));
		this.miInsertBlock.Name = "miInsertBlock";
		this.miInsertBlock.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.Alt | System.Windows.Forms.Keys.B;
		this.miInsertBlock.Size = new System.Drawing.Size(201, 22);
		this.miInsertBlock.Text = "Merge Block";
		this.miInsertBlock.Click += new System.EventHandler(this.miInsertBlock_Click);
		// 
		// miInsertSeparator1
		// 
		this.miInsertSeparator1.Name = "miInsertSeparator1";
		this.miInsertSeparator1.Size = new System.Drawing.Size(198, 6);
		// 
		// miInsertImage
		// 
		this.miInsertImage.Image = global::TXTemplateDesigner.Properties.Resources.image_add;
		this.miInsertImage.Name = "miInsertImage";
		this.miInsertImage.Size = new System.Drawing.Size(201, 22);
		this.miInsertImage.Text = "Image...";
		this.miInsertImage.Click += new System.EventHandler(this.miInsertImage_Click);
		// 
		// miInsertTextFrame
		// 
		this.miInsertTextFrame.Image = global::TXTemplateDesigner.Properties.Resources.textframe_add;
		this.miInsertTextFrame.Name = "miInsertTextFrame";
		this.miInsertTextFrame.Size = new System.Drawing.Size(201, 22);
		this.miInsertTextFrame.Text = "&Text Frame";
		this.miInsertTextFrame.Click += new System.EventHandler(this.miInsertTextFrame_Click);
		// 
		// miInsertSeparator2
		// 
		this.miInsertSeparator2.Name = "miInsertSeparator2";
		this.miInsertSeparator2.Size = new System.Drawing.Size(198, 6);
		// 
		// miInsertBreak
		// 
		this.miInsertBreak.Image = global::TXTemplateDesigner.Properties.Resources.tag;
		this.miInsertBreak.Name = "miInsertBreak";
		this.miInsertBreak.Size = new System.Drawing.Size(201, 22);
		this.miInsertBreak.Text = "B&reak...";
		this.miInsertBreak.Click += new System.EventHandler(this.miInsertBreak_Click);
		// 
		// miInsertHeadersAndFooters
		// 
		this.miInsertHeadersAndFooters.Name = "miInsertHeadersAndFooters";
		this.miInsertHeadersAndFooters.Size = new System.Drawing.Size(201, 22);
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
		this.miFormat.DropDownOpening += new System.EventHandler(this.FormatMenu_DropDownOpening);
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
		this.miTable.DropDownOpening += new System.EventHandler(this.TableMenu_DropDownOpening);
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
		this.miTableDeleteColumns.Click += new System.EventHandler(this.miTableDeleteColumn_Click);
		// 
		// miTableDeleteRows
		// 
		this.miTableDeleteRows.Name = "miTableDeleteRows";
		this.miTableDeleteRows.Size = new System.Drawing.Size(125, 22);
		this.miTableDeleteRows.Text = "&Rows";
		this.miTableDeleteRows.Click += new System.EventHandler(this.miTableDeleteRow_Click);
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
		this.miView.DropDownOpening += new System.EventHandler(this.ViewMenu_DropDownOpening);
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
		this.tbbNew.Click += new System.EventHandler(this.ToolNew_Click);
		// 
		// tbbOpen
		// 
		this.tbbOpen.Image = global::TXTemplateDesigner.Properties.Resources.folder_page_white;
		this.tbbOpen.Name = "tbbOpen";
		this.tbbOpen.Size = new System.Drawing.Size(53, 22);
		this.tbbOpen.Text = "Open";
		this.tbbOpen.Click += new System.EventHandler(this.ToolOpen_Click);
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
		this.tbbSave.Click += new System.EventHandler(this.ToolSave_Click);
		// 
		// tbbPrint
		// 
		this.tbbPrint.Image = global::TXTemplateDesigner.Properties.Resources.printer;
		this.tbbPrint.Name = "tbbPrint";
		this.tbbPrint.Size = new System.Drawing.Size(49, 22);
		this.tbbPrint.Text = "Print";
		this.tbbPrint.Click += new System.EventHandler(this.ToolPrint_Click);
		// 
		// tbbHelp
		// 
		this.tbbHelp.Image = global::TXTemplateDesigner.Properties.Resources.help;
		this.tbbHelp.Name = "tbbHelp";
		this.tbbHelp.Size = new System.Drawing.Size(48, 22);
		this.tbbHelp.Text = "Help";
		this.tbbHelp.Click += new System.EventHandler(this.ToolHelp_Click);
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
		this.tabctrlTemplateEditor.DoubleClick += new System.EventHandler(this.TemplateDesigner_DoubleClick);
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
		this.templateEditor1.CurrentMergeBlockMarker = null;
		this.templateEditor1.Dock = System.Windows.Forms.DockStyle.Fill;
		this.templateEditor1.DocumentName = "";
		this.templateEditor1.Location = new System.Drawing.Point(0, 0);
		this.templateEditor1.Margin = new System.Windows.Forms.Padding(0);
		this.templateEditor1.Name = "templateEditor1";
		this.templateEditor1.PreviousMergeBlock = null;
		this.templateEditor1.PreviousMergeField = null;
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
		this.pnlMailMerge.VisibleChanged += new System.EventHandler(this.miViewMailMergeSplitter_VisibleChanged);
		// 
		// pnlDatabaseExplorer
		// 
		this.pnlDatabaseExplorer.Dock = System.Windows.Forms.DockStyle.Bottom;
		this.pnlDatabaseExplorer.Location = new System.Drawing.Point(0, 278);
		this.pnlDatabaseExplorer.Name = "pnlDatabaseExplorer";
		this.pnlDatabaseExplorer.Size = new System.Drawing.Size(628, 142);
		this.pnlDatabaseExplorer.TabIndex = 0;
		this.pnlDatabaseExplorer.VisibleChanged += new System.EventHandler(this.miDatabaseExplorerSplitter_VisibleChanged);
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
		this.KeyUp += new System.Windows.Forms.KeyEventHandler(this.Toolbar_KeyUp);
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
}
