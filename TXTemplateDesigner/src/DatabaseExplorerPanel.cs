/*
 * Shows saved OLE DB connections as a tree and lists field names as tiles, so fields can be picked
 * and inserted into a mail-merge template. Connections live in _dbConnList and in the
 * RecentDbConnections setting, and AddTreeViewNodes rebuilds the whole tree from that list each
 * time it changes. The tree has a "Data Connections" root, one child per connection and one
 * grandchild per table. Selecting a node runs the schema command, then the merge-field loader,
 * then the designer's UI update. Other code fills the two lists through ClearMergeFields,
 * AddMergeField and LoadExistingFields, and reads the picked field through
 * SelectedApplicationField.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Drawing;
using System.Windows.Forms;
using TXTemplateDesigner.MailMerge;
using System.ComponentModel;
using System.Collections.Specialized;

// This class controls the layout of the windows form
class DatabaseExplorerPanel : UserControl
{

    #region Managed code

    private void tsbAddDbConnection_Click(object sender, EventArgs e) { SearchForDbConnections(); }
    /// <summary>
    /// Double-clicking the splitter swaps the panes between side by side and stacked.
    /// </summary>
    private void splitContainer1_DoubleClick(object sender, EventArgs e)
    {
        if (splitContainer1.Orientation == Orientation.Horizontal)
            splitContainer1.Orientation = Orientation.Vertical;
        else
            splitContainer1.Orientation = Orientation.Horizontal;
    }
    private void lvMergeFields_DrawItem(object sender, DrawListViewItemEventArgs e) { DrawItem(sender, e); }
    private void lvExistingFields_DrawItem(object sender, DrawListViewItemEventArgs e) { DrawItem(sender, e); }
    /// <summary>
    /// Both list views are owner-drawn and share this painter: the focused tile gets the active
    /// caption colour and every other tile gets light gray.
    /// </summary>
    private void DrawItem(object sender, DrawListViewItemEventArgs e)
    {

        SolidBrush backgroundBrush;

        // A new brush is made for each tile and disposed after the fill.
        if (e.Item.Focused)
            backgroundBrush = new SolidBrush(Color.FromKnownColor(KnownColor.ActiveCaption));
        else
            backgroundBrush = new SolidBrush(Color.LightGray);

        e.DrawFocusRectangle();
        e.Graphics.FillRectangle(backgroundBrush, e.Bounds);
        backgroundBrush.Dispose();
        // Text is drawn after the fill so it stays visible, centred both ways and cut with an
        // ellipsis at a word boundary when it is too long for the 100x25 tile.
        e.DrawText(TextFormatFlags.VerticalCenter | TextFormatFlags.HorizontalCenter | TextFormatFlags.WordEllipsis);

    }

    /// <summary>
    /// Any tab switch empties the merge-field list, whichever tab becomes active.
    /// </summary>
    private void tabCtrlDbExplorerView_SelectedIndexChanged(object sender, EventArgs e) { ClearMergeFields(); }
    private void lvMergeFields_DoubleClick(object sender, EventArgs e) { new CmdInsertMergeField().Invoke(); }
    /// <summary>
    /// When the selection empties, the last remembered index is kept; the button states are
    /// refreshed either way.
    /// </summary>
    private void lvMergeFields_SelectedIndexChanged(object sender, EventArgs e)
    {
        if (lvMergeFields.SelectedItems.Count != 0)
            _selectedFieldItemIndex = lvMergeFields.SelectedItems[0].Index;

        UpdateButtonStates(string.Empty);
    }

    /// <summary>
    /// The order matters: the schema is fetched before merge fields are loaded for it, and the UI
    /// is updated last.
    /// </summary>
    private void trvDatabaseExplorer_AfterSelect(object sender, TreeViewEventArgs e)
    {
        new CmdGetDbSchema().Invoke();
        new CmdLoadMergeFields().Invoke();
        TemplateDesigner.Instance.UpdateDatabaseUI("SelectDB");
    }

    private void lvExistingFields_DoubleClick(object sender, EventArgs e) { new CmdInsertMergeField().Invoke(); }
    private void tbbInsertField_Click(object sender, EventArgs e) { new CmdInsertMergeField().Invoke(); }
    private void lvExistingFields_SelectedIndexChanged(object sender, EventArgs e)
    {
        if (lvExistingFields.SelectedItems.Count != 0)
            _selectedFieldItemIndex = lvExistingFields.SelectedItems[0].Index;

        UpdateButtonStates(string.Empty);
    }

    private void tsbRemoveDbConnection_Click(object sender, EventArgs e) { RemoveDbConnection(); }

    /// <summary>
    /// Delete acts only while Remove is enabled, which UpdateButtonStates allows only for a
    /// connection node.
    /// </summary>
    private void trvDatabaseExplorer_KeyDown(object sender, KeyEventArgs e)
    {
        if (tsbRemoveDbConnection.Enabled == true && e.KeyCode == Keys.Delete)
            RemoveDbConnection();
    }

    /// <summary>
    /// The header close button runs ZoomTo75Dialog, the command of View › Database Explorer.
    /// </summary>
    private void btnClose_Click(object sender, EventArgs e) { new ZoomTo75Dialog().Invoke(); }

    #endregion


    #region Designer generated code

    /// <summary>
    /// Disposes resources used by the control.
    /// </summary>
    protected override void Dispose(bool disposing)
    {
        // When disposing is false, only the base class cleans up.
        if (disposing)
            if (components != null)
                components.Dispose();
        base.Dispose(disposing);
    }
    /// <summary>
    /// Builds the 420x160 panel: a caption label docked at the top, a close button at x 398 so its
    /// 22-pixel width ends at the right edge, and a split container with the connection tree on the
    /// left and the field tabs on the right. Both list views are single-select tile views with
    /// 100x25 tiles; only the existing-fields list sorts ascending.
    /// </summary>
    private void InitializeComponent()
    {
        this.splitContainer1 = new System.Windows.Forms.SplitContainer();
        this.trvDatabaseExplorer = new System.Windows.Forms.TreeView();
        this.tbrDatabaseExplorer = new System.Windows.Forms.ToolStrip();
        this.tsbAddDbConnection = new System.Windows.Forms.ToolStripButton();
        this.tsbRemoveDbConnection = new System.Windows.Forms.ToolStripButton();
        this.tabCtrlDbExplorerView = new System.Windows.Forms.TabControl();
        this.tabpageMergeFields = new System.Windows.Forms.TabPage();
        this.lvMergeFields = new System.Windows.Forms.ListView();
        this.tabpageExistingFields = new System.Windows.Forms.TabPage();
        this.lvExistingFields = new System.Windows.Forms.ListView();
        this.tbrAppFields = new System.Windows.Forms.ToolStrip();
        this.tbbInsertField = new System.Windows.Forms.ToolStripButton();
        this.btnClose = new System.Windows.Forms.Button();
        this.lblDatabaseExplorer = new System.Windows.Forms.Label();
        this.splitContainer1.Panel1.SuspendLayout();
        this.splitContainer1.Panel2.SuspendLayout();
        this.splitContainer1.SuspendLayout();
        this.tbrDatabaseExplorer.SuspendLayout();
        this.tabCtrlDbExplorerView.SuspendLayout();
        this.tabpageMergeFields.SuspendLayout();
        this.tabpageExistingFields.SuspendLayout();
        this.tbrAppFields.SuspendLayout();
        this.SuspendLayout();
        // 
        // splitContainer1
        // 
        this.splitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
        this.splitContainer1.Location = new System.Drawing.Point(0, 22);
        this.splitContainer1.Name = "ctrDatabaseExplorer";
        // 
        // splitContainer1.Panel1
        // 
        this.splitContainer1.Panel1.Controls.Add(this.trvDatabaseExplorer);
        this.splitContainer1.Panel1.Controls.Add(this.tbrDatabaseExplorer);
        // 
        // splitContainer1.Panel2
        // 
        this.splitContainer1.Panel2.Controls.Add(this.tabCtrlDbExplorerView);
        this.splitContainer1.Panel2.Controls.Add(this.tbrAppFields);
        this.splitContainer1.Size = new System.Drawing.Size(420, 138);
        this.splitContainer1.SplitterDistance = 140;
        this.splitContainer1.TabIndex = 1;
        // 
        // trvDatabaseExplorer
        // 
        this.trvDatabaseExplorer.Dock = System.Windows.Forms.DockStyle.Fill;
        this.trvDatabaseExplorer.Location = new System.Drawing.Point(0, 25);
        this.trvDatabaseExplorer.Name = "trvDatabaseExplorer";
        this.trvDatabaseExplorer.Size = new System.Drawing.Size(140, 113);
        this.trvDatabaseExplorer.TabIndex = 1;
        this.trvDatabaseExplorer.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.trvDatabaseExplorer_AfterSelect);
        this.trvDatabaseExplorer.KeyDown += new System.Windows.Forms.KeyEventHandler(this.trvDatabaseExplorer_KeyDown);
        // 
        // tbrDatabaseExplorer
        // 
        this.tbrDatabaseExplorer.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
        this.tbrDatabaseExplorer.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
        this.tsbAddDbConnection,
        this.tsbRemoveDbConnection});
        this.tbrDatabaseExplorer.Location = new System.Drawing.Point(0, 0);
        this.tbrDatabaseExplorer.Name = "tbrDatabaseExplorer";
        this.tbrDatabaseExplorer.Size = new System.Drawing.Size(140, 25);
        this.tbrDatabaseExplorer.TabIndex = 0;
        this.tbrDatabaseExplorer.Text = "toolStrip1";
        // 
        // tsbAddDbConnection
        // 
        this.tsbAddDbConnection.Image = global::TXTemplateDesigner.Properties.Resources.database_add;
        this.tsbAddDbConnection.Name = "tbbAddDbConnection";
        this.tsbAddDbConnection.Size = new System.Drawing.Size(49, 22);
        this.tsbAddDbConnection.Text = "Add";
        this.tsbAddDbConnection.Click += new System.EventHandler(this.tsbAddDbConnection_Click);
        // 
        // tsbRemoveDbConnection
        // 
        this.tsbRemoveDbConnection.Image = global::TXTemplateDesigner.Properties.Resources.database_delete;
        this.tsbRemoveDbConnection.Name = "tbbRemoveDbConnection";
        this.tsbRemoveDbConnection.Size = new System.Drawing.Size(70, 22);
        this.tsbRemoveDbConnection.Text = "Remove";
        this.tsbRemoveDbConnection.Click += new System.EventHandler(this.tsbRemoveDbConnection_Click);
        // 
        // tabCtrlDbExplorerView
        // 
        this.tabCtrlDbExplorerView.Controls.Add(this.tabpageMergeFields);
        this.tabCtrlDbExplorerView.Controls.Add(this.tabpageExistingFields);
        this.tabCtrlDbExplorerView.Dock = System.Windows.Forms.DockStyle.Fill;
        this.tabCtrlDbExplorerView.Location = new System.Drawing.Point(0, 25);
        this.tabCtrlDbExplorerView.Name = "tabctrlAppFields";
        this.tabCtrlDbExplorerView.SelectedIndex = 0;
        this.tabCtrlDbExplorerView.Size = new System.Drawing.Size(276, 113);
        this.tabCtrlDbExplorerView.TabIndex = 1;
        // 
        // tabpageMergeFields
        // 
        this.tabpageMergeFields.Controls.Add(this.lvMergeFields);
        this.tabpageMergeFields.Location = new System.Drawing.Point(4, 22);
        this.tabpageMergeFields.Name = "tabpageMergeFields";
        this.tabpageMergeFields.Padding = new System.Windows.Forms.Padding(3);
        this.tabpageMergeFields.Size = new System.Drawing.Size(268, 87);
        this.tabpageMergeFields.TabIndex = 0;
        this.tabpageMergeFields.Text = "Merge Fields";
        this.tabpageMergeFields.UseVisualStyleBackColor = true;
        // 
        // lvMergeFields
        // 
        this.lvMergeFields.Activation = System.Windows.Forms.ItemActivation.OneClick;
        this.lvMergeFields.Alignment = System.Windows.Forms.ListViewAlignment.Default;
        this.lvMergeFields.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.lvMergeFields.Cursor = System.Windows.Forms.Cursors.Hand;
        this.lvMergeFields.Dock = System.Windows.Forms.DockStyle.Fill;
        this.lvMergeFields.LabelWrap = false;
        this.lvMergeFields.Location = new System.Drawing.Point(3, 3);
        this.lvMergeFields.MultiSelect = false;
        this.lvMergeFields.Name = "lvMergeFields";
        this.lvMergeFields.OwnerDraw = true;
        this.lvMergeFields.ShowItemToolTips = true;
        this.lvMergeFields.Size = new System.Drawing.Size(262, 81);
        this.lvMergeFields.TabIndex = 0;
        this.lvMergeFields.TileSize = new System.Drawing.Size(100, 25);
        this.lvMergeFields.UseCompatibleStateImageBehavior = false;
        this.lvMergeFields.View = System.Windows.Forms.View.Tile;
        this.lvMergeFields.DrawItem += new System.Windows.Forms.DrawListViewItemEventHandler(this.lvMergeFields_DrawItem);
        this.lvMergeFields.DoubleClick += new System.EventHandler(this.lvMergeFields_DoubleClick);
        this.lvMergeFields.SelectedIndexChanged += new System.EventHandler(this.lvMergeFields_SelectedIndexChanged);
        // 
        // tabpageExistingFields
        // 
        this.tabpageExistingFields.Controls.Add(this.lvExistingFields);
        this.tabpageExistingFields.Location = new System.Drawing.Point(4, 22);
        this.tabpageExistingFields.Name = "tabpageExistingFields";
        this.tabpageExistingFields.Padding = new System.Windows.Forms.Padding(3);
        this.tabpageExistingFields.Size = new System.Drawing.Size(268, 87);
        this.tabpageExistingFields.TabIndex = 2;
        this.tabpageExistingFields.Text = "Existing Fields";
        this.tabpageExistingFields.UseVisualStyleBackColor = true;
        // 
        // lvExistingFields
        // 
        this.lvExistingFields.Activation = System.Windows.Forms.ItemActivation.OneClick;
        this.lvExistingFields.Alignment = System.Windows.Forms.ListViewAlignment.Default;
        this.lvExistingFields.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.lvExistingFields.Cursor = System.Windows.Forms.Cursors.Hand;
        this.lvExistingFields.Dock = System.Windows.Forms.DockStyle.Fill;
        this.lvExistingFields.LabelWrap = false;
        this.lvExistingFields.Location = new System.Drawing.Point(3, 3);
        this.lvExistingFields.MultiSelect = false;
        this.lvExistingFields.Name = "lvExistingFields";
        this.lvExistingFields.OwnerDraw = true;
        this.lvExistingFields.ShowItemToolTips = true;
        this.lvExistingFields.Size = new System.Drawing.Size(262, 81);
        this.lvExistingFields.Sorting = System.Windows.Forms.SortOrder.Ascending;
        this.lvExistingFields.TabIndex = 0;
        this.lvExistingFields.TileSize = new System.Drawing.Size(100, 25);
        this.lvExistingFields.UseCompatibleStateImageBehavior = false;
        this.lvExistingFields.View = System.Windows.Forms.View.Tile;
        this.lvExistingFields.DrawItem += new System.Windows.Forms.DrawListViewItemEventHandler(this.lvExistingFields_DrawItem);
        this.lvExistingFields.DoubleClick += new System.EventHandler(this.lvExistingFields_DoubleClick);
        this.lvExistingFields.SelectedIndexChanged += new System.EventHandler(this.lvExistingFields_SelectedIndexChanged);
        // 
        // tbrAppFields
        // 
        this.tbrAppFields.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
        this.tbrAppFields.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
        this.tbbInsertField});
        this.tbrAppFields.Location = new System.Drawing.Point(0, 0);
        this.tbrAppFields.Name = "tbrAppFields";
        this.tbrAppFields.Size = new System.Drawing.Size(276, 25);
        this.tbrAppFields.TabIndex = 0;
        this.tbrAppFields.Text = "toolStrip1";
        // 
        // tbbInsertField
        // 
        this.tbbInsertField.Image = global::TXTemplateDesigner.Properties.Resources.textfield_add;
        this.tbbInsertField.Name = "tbbInsertField";
        this.tbbInsertField.Size = new System.Drawing.Size(56, 22);
        this.tbbInsertField.Text = "Insert";
        this.tbbInsertField.Click += new System.EventHandler(this.tbbInsertField_Click);
        // 
        // btnClose
        // 
        this.btnClose.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
        this.btnClose.BackColor = System.Drawing.SystemColors.ActiveCaption;
        this.btnClose.FlatAppearance.BorderSize = 0;
        this.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
        this.btnClose.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.btnClose.ForeColor = System.Drawing.SystemColors.ActiveCaptionText;
        this.btnClose.Location = new System.Drawing.Point(398, 0);
        this.btnClose.Name = "btnClose";
        this.btnClose.Size = new System.Drawing.Size(22, 22);
        this.btnClose.TabIndex = 2;
        this.btnClose.Text = "X";
        this.btnClose.UseVisualStyleBackColor = false;
        this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
        // 
        // lblDatabaseExplorer
        // 
        this.lblDatabaseExplorer.BackColor = System.Drawing.SystemColors.ActiveCaption;
        this.lblDatabaseExplorer.Dock = System.Windows.Forms.DockStyle.Top;
        this.lblDatabaseExplorer.ForeColor = System.Drawing.SystemColors.ActiveCaptionText;
        this.lblDatabaseExplorer.Location = new System.Drawing.Point(0, 0);
        this.lblDatabaseExplorer.Name = "lblDatabaseExplorer";
        this.lblDatabaseExplorer.Padding = new System.Windows.Forms.Padding(5, 0, 0, 0);
        this.lblDatabaseExplorer.Size = new System.Drawing.Size(420, 22);
        this.lblDatabaseExplorer.TabIndex = 0;
        this.lblDatabaseExplorer.Text = "Database Explorer";
        this.lblDatabaseExplorer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // DatabaseExplorerPanel
        // 
        this.Controls.Add(this.btnClose);
        this.Controls.Add(this.splitContainer1);
        this.Controls.Add(this.lblDatabaseExplorer);
        this.Name = "PanelDatabaseExplorer";
        this.Size = new System.Drawing.Size(420, 160);
        this.splitContainer1.Panel1.ResumeLayout(false);
        this.splitContainer1.Panel1.PerformLayout();
        this.splitContainer1.Panel2.ResumeLayout(false);
        this.splitContainer1.Panel2.PerformLayout();
        this.splitContainer1.ResumeLayout(false);
        this.tbrDatabaseExplorer.ResumeLayout(false);
        this.tbrDatabaseExplorer.PerformLayout();
        this.tabCtrlDbExplorerView.ResumeLayout(false);
        this.tabpageMergeFields.ResumeLayout(false);
        this.tabpageExistingFields.ResumeLayout(false);
        this.tbrAppFields.ResumeLayout(false);
        this.tbrAppFields.PerformLayout();
        this.ResumeLayout(false);

    }
    private System.ComponentModel.IContainer components = null;
    private Label lblDatabaseExplorer;
    private SplitContainer splitContainer1;
    private ToolStrip tbrDatabaseExplorer;
    private ToolStripButton tsbAddDbConnection;
    private ToolStripButton tsbRemoveDbConnection;
    private TreeView trvDatabaseExplorer;
    private ToolStrip tbrAppFields;
    private ToolStripButton tbbInsertField;
    private TabControl tabCtrlDbExplorerView;
    private TabPage tabpageMergeFields;
    private TabPage tabpageExistingFields;
    private ListView lvMergeFields;
    private ListView lvExistingFields;
    private Button btnClose;

    #endregion


    #region Internal Methods/Properties

    /// <summary>
    /// Index of the item last selected in whichever list raised the event.
    /// </summary>
    private int _selectedFieldItemIndex;

    internal Label HeaderLabel { get { return lblDatabaseExplorer; } }
    // active nodes in UI
    internal TreeNode SelectedConnectionNode { get { return trvDatabaseExplorer.SelectedNode; } }
    /// <summary>
    /// Tab 0 holds merge fields and tab 1 holds existing fields; exactly one item must be selected
    /// in the visible tab.
    /// </summary>
    private bool IsMergeFieldSelected { get { return tabCtrlDbExplorerView.SelectedIndex == 0 && lvMergeFields.SelectedItems.Count == 1; } }
    private bool IsExistingFieldSelected { get { return tabCtrlDbExplorerView.SelectedIndex == 1 && lvExistingFields.SelectedItems.Count == 1; } }
    internal bool IsFieldSelected { get { return IsMergeFieldSelected || IsExistingFieldSelected; } }
    /// <summary>
    /// Builds a fresh MergeField from the selected tile rather than reading one from the document;
    /// for a tile "City", Name is City and Text is «City». It returns null when the visible tab has
    /// no single selection.
    /// </summary>
    internal ApplicationField SelectedApplicationField
    {
        get
        {
            ListViewItem item;

            if (IsMergeFieldSelected)
                item = lvMergeFields.SelectedItems[0];
            else if (IsExistingFieldSelected)
                item = lvExistingFields.SelectedItems[0];
            else
                return null;

            MergeField f = (MergeField)ApplicationFieldFactory.Instance.CreateField((TXTextControl.ApplicationField)null);
            f.Name = item.Text;
            f.Text = "«" + item.Text + "»";

            return f;
        }
    }
    /// <summary>
    /// Returns the tile texts in list order, which is ascending because that list sorts its items.
    /// </summary>
    internal string[] ExistingFieldNames
    {
        get
        {
            List<string> existingFields = new List<string>();

            foreach (ListViewItem item in this.lvExistingFields.Items)
                existingFields.Add(item.Text);

            return existingFields.ToArray();
        }
    }

    /// <summary>
    /// Holds the OleDbConnection objects shown in the tree; each connection node's Tag points to
    /// the same object, and RemoveDbConnection removes it by that reference.
    /// </summary>
    private ArrayList _dbConnList = new ArrayList();


    // Constructor. Loads recent connections from settings and adds to tree.
    internal DatabaseExplorerPanel()
    {
        InitializeComponent();

        // Saved connection strings are test-opened before they are shown.
        LoadConnections(TXTemplateDesigner.Properties.Settings.Default.RecentDbConnections);
    }

    // Gets strings from stringcollection for quicker access, and adds node to tree
    internal void LoadConnections(StringCollection connStrings)
    {
        // A string whose connection fails to open or close is skipped without a message. Each one
        // that succeeds is added and the tree is rebuilt.
        foreach (string connString in connStrings)
        {
            OleDbConnection conn = new OleDbConnection(connString);

            try
            {
                conn.Open();
                conn.Close();
                _dbConnList.Add(conn);
            }
            catch
            {
                continue;
            }

            AddTreeViewNodes();
        }
    }

    // Shows the connection dialog and adds the new connection to _dbConnList
    private void SearchForDbConnections()
    {
        // A string that exactly matches an existing connection's string is reported and not added.
        // On OK, the new connection goes into both the list and the settings.
        using (DatabaseConnectionDialog frm = new DatabaseConnectionDialog())

        if (frm.ShowDialog() == DialogResult.OK)
        {
            foreach (OleDbConnection conn in _dbConnList)
            {
                if (conn.ConnectionString == frm.oleDbConnection.ConnectionString)
                {
                    MessageBox.Show("Database connection already exists.", "TX Text Control Template Designer", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    return;
                }
            }

            _dbConnList.Add(frm.oleDbConnection);
            TXTemplateDesigner.Properties.Settings.Default.RecentDbConnections.Add(frm.oleDbConnection.ConnectionString);

            AddTreeViewNodes();
        }

    }

    // UI generation -- adds connection nodes, then connection merge table schema tables in given connection nodes.
    private void AddTreeViewNodes()
    {
        // Clearing first means expansion and selection are lost on every rebuild.
        trvDatabaseExplorer.Nodes.Clear();

        // Root Connections Node
        trvDatabaseExplorer.Nodes.Add("Data Connections", "Data Connections", 1);

        // Merge Table nodes
        foreach (OleDbConnection odbc in _dbConnList)
        {
            string dataSource = "";
            // Long sources keep their first and last 20 characters; a 50-character path becomes 20
            // + "..." + 20 = 43 characters.
            if (odbc.DataSource.Length > 30)
                dataSource = odbc.DataSource.Substring(0, 20) + "..." + odbc.DataSource.Substring(odbc.DataSource.Length - 20, 20);
            else
                dataSource = odbc.DataSource;

            if (odbc.Database != "")
                dataSource = dataSource + ": " + odbc.Database;

            TreeNode rootItem = new TreeNode(dataSource);
            // The Tag lets RemoveDbConnection recover the connection from its node.
            rootItem.Tag = odbc;
            rootItem.ImageIndex = 0;
            rootItem.SelectedImageIndex = 0;

            trvDatabaseExplorer.Nodes[0].Nodes.Add(rootItem);

            odbc.Open();

            // The restrictions are catalog, schema, table name and table type; only the type is
            // set, so only objects of type "TABLE" are returned.
            DataTable mergetables = odbc.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, new object[] { null, null, null, "TABLE" });
            foreach (DataRow row in mergetables.Rows)
            {
                // Add table schemas
                TreeNode node = new TreeNode();
                // Column 2 of the OLE DB tables schema rowset is the table name.
                node.Text = row[2].ToString();
                node.ImageIndex = 2;
                node.SelectedImageIndex = 2;

                // The last child of the root is the connection node just added, so its tables go
                // under it.
                trvDatabaseExplorer.Nodes[0].Nodes[trvDatabaseExplorer.Nodes[0].Nodes.Count - 1].Nodes.Add(node);
            }

            odbc.Close();

            trvDatabaseExplorer.ExpandAll();
        }

        // With no connections left, the root node is removed too and the tree is empty.
        if (trvDatabaseExplorer.Nodes[0].Nodes.Count == 0)
            trvDatabaseExplorer.Nodes.Clear();
    }

    internal void ClearMergeFields()
    {
        this.lvMergeFields.Clear();
    }

    // f: Name of the field
    internal void AddMergeField(string f)
    {
        ListViewItem fLVItem = new ListViewItem(f);
        fLVItem.ToolTipText = f + " (double-click item to insert field)";
        fLVItem.Name = "MERGEFIELD";
        this.lvMergeFields.Items.Add(fLVItem);
    }

    // Add new fields to existing fields tab
    internal void LoadExistingFields(string[] fieldNames)
    {
        // Sorts the caller's array in place so duplicates are adjacent and one compare against the
        // previous name removes them; {"b","a","b"} shows a, b. An empty name is never added
        // because it equals the starting previousField.
        Array.Sort(fieldNames);

        string previousField = "";

        this.lvExistingFields.Clear();

        foreach (string fieldName in fieldNames)
        {
            if (fieldName != previousField)
            {
                previousField = fieldName;
                addExistingField(fieldName);
            }
        }
    }

    // Adds each merge field to Existing Fields (maintaining only distinct names )
    private void addExistingField(string f)
    {
        ListViewItem fLVItem = new ListViewItem(f);
        fLVItem.ToolTipText = f + " (double-click item to insert field)";
        fLVItem.Name = "MERGEFIELD";
        this.lvExistingFields.Items.Add(fLVItem);

    }

    /// <summary>
    /// Remove is enabled only on level 1, the connection nodes; the root (level 0) and tables
    /// (level 2) disable it. Add is set only when nothing is selected. The lists work only when the
    /// active document is in mail-merge mode, and Insert also needs a selected field.
    /// </summary>
    internal void UpdateButtonStates(string s)
    {
        if (SelectedConnectionNode != null)
        {
            if (SelectedConnectionNode.Level == 0)
                tsbRemoveDbConnection.Enabled = false;
            else if (SelectedConnectionNode.Level == 1)
                tsbRemoveDbConnection.Enabled = true;
            else
                tsbRemoveDbConnection.Enabled = false;
        }
        else
        {
            tsbAddDbConnection.Enabled = true;
            tsbRemoveDbConnection.Enabled = false;
        }
        DocumentHandle activeDocument = TemplateDesigner.Instance.ActiveDocument;
        bool templateOpen = activeDocument != null && activeDocument.MailMergeMode;

        lvMergeFields.Enabled = templateOpen;
        lvExistingFields.Enabled = templateOpen;
        tbbInsertField.Enabled = templateOpen && IsFieldSelected;
    }

    #endregion


    #region Button Methods

    private void RemoveDbConnection()
    {
        if (SelectedConnectionNode != null)
        {
            // The selected node must be a connection node, because only those carry an
            // OleDbConnection Tag; the enabled state of Remove enforces this.
            TXTemplateDesigner.Properties.Settings.Default.RecentDbConnections.Remove(((OleDbConnection)SelectedConnectionNode.Tag).ConnectionString);
            _dbConnList.Remove((OleDbConnection)SelectedConnectionNode.Tag);
            trvDatabaseExplorer.Nodes.Remove(SelectedConnectionNode);
            // The schema command runs after the node is gone and before the tree is rebuilt from
            // the shortened list.
            new CmdGetDbSchema().Invoke();
            AddTreeViewNodes();
        }

    }

    #endregion

}   // end class DatabaseExplorerPanel
