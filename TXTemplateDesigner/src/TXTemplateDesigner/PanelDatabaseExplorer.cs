/*
 * Shows a docked panel with a tree of OLE DB connections and, beside it, two owner-drawn tile
 * lists of field names on separate tabs. Connections come from the saved settings at start-up or
 * from a dialog, and they live in dbConnections. Any change rebuilds the whole tree through
 * updatePanel, which tags each connection node with its connection object. Selecting a node,
 * double-clicking a tile or pressing Insert hands the work to command objects, and those read
 * SelectedNode and SelectedField back from this panel. AdaptGuiState sets the buttons and lists as
 * enabled or disabled from the tree selection and from the current editor.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Data;
using System.Data.OleDb;
using System.Drawing;
using System.Windows.Forms;

namespace TXTemplateDesigner
{
    /// <summary>
    /// Lists saved OLE DB connections with their tables, plus two tile lists of merge fields that
    /// can be inserted into the template.
    /// </summary>
    internal class PanelDatabaseExplorer : UserControl
    {
        private System.ComponentModel.IContainer components = null;
        private Label lblDatabaseExplorer;
        private SplitContainer ctrDatabaseExplorer;
        private ToolStrip tbrDatabaseExplorer;
        private ToolStripButton tbbAddDbConnection;
        private ToolStripButton tbbRemoveDbConnection;
        private TreeView trvDatabaseExplorer;
        private ToolStrip tbrAppFields;
        private ToolStripButton tbbInsertField;
        private TabControl tabctrlAppFields;
        private TabPage tabpageMergeFields;
        private TabPage tabpageExistingFields;
        private ListView lvMergeFields;
        private ListView lvExistingFields;
        private Button btnClose;
        /// <summary>
        /// Holds the index of the tile most recently selected in whichever list last changed. A
        /// selection that is cleared leaves the old value in place.
        /// </summary>
        private int selectedField;

        /// <summary>
        /// Holds OleDbConnection objects only. The level-1 tree nodes carry these same instances in
        /// their Tag, and removeDbConnection relies on that to remove them.
        /// </summary>
        private ArrayList dbConnections = new ArrayList();

        /// <summary>
        /// Disposes the designer container only when it was created. The base call then disposes
        /// the child controls.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the layout: a caption label docked at the top, and a split container filling the
        /// rest, with the tree and its toolbar on the left and the tab control and its toolbar on
        /// the right. Layout is suspended while the controls are configured and resumed at the end.
        /// The close button is added first, so it sits at the front of the z-order and draws over
        /// the right end of the caption.
        /// </summary>
        private void InitializeComponent()
        {
            this.ctrDatabaseExplorer = new SplitContainer();
            this.trvDatabaseExplorer = new TreeView();
            this.tbrDatabaseExplorer = new ToolStrip();
            this.tbbAddDbConnection = new ToolStripButton();
            this.tbbRemoveDbConnection = new ToolStripButton();
            this.tabctrlAppFields = new TabControl();
            this.tabpageMergeFields = new TabPage();
            this.lvMergeFields = new ListView();
            this.tabpageExistingFields = new TabPage();
            this.lvExistingFields = new ListView();
            this.tbrAppFields = new ToolStrip();
            this.tbbInsertField = new ToolStripButton();
            this.btnClose = new Button();
            this.lblDatabaseExplorer = new Label();
            this.ctrDatabaseExplorer.Panel1.SuspendLayout();
            this.ctrDatabaseExplorer.Panel2.SuspendLayout();
            this.ctrDatabaseExplorer.SuspendLayout();
            this.tbrDatabaseExplorer.SuspendLayout();
            this.tabctrlAppFields.SuspendLayout();
            this.tabpageMergeFields.SuspendLayout();
            this.tabpageExistingFields.SuspendLayout();
            this.tbrAppFields.SuspendLayout();
            this.SuspendLayout();
            // 
            // ctrDatabaseExplorer
            // 
            this.ctrDatabaseExplorer.Dock = DockStyle.Fill;
            this.ctrDatabaseExplorer.Location = new Point(0, 22);
            this.ctrDatabaseExplorer.Name = "ctrDatabaseExplorer";
            this.ctrDatabaseExplorer.Panel1.Controls.Add(this.trvDatabaseExplorer);
            this.ctrDatabaseExplorer.Panel1.Controls.Add(this.tbrDatabaseExplorer);
            this.ctrDatabaseExplorer.Panel2.Controls.Add(this.tabctrlAppFields);
            this.ctrDatabaseExplorer.Panel2.Controls.Add(this.tbrAppFields);
            this.ctrDatabaseExplorer.Size = new Size(420, 138);
            this.ctrDatabaseExplorer.SplitterDistance = 140;
            this.ctrDatabaseExplorer.TabIndex = 1;
            // 
            // trvDatabaseExplorer
            // 
            this.trvDatabaseExplorer.Dock = DockStyle.Fill;
            this.trvDatabaseExplorer.Location = new Point(0, 25);
            this.trvDatabaseExplorer.Name = "trvDatabaseExplorer";
            this.trvDatabaseExplorer.Size = new Size(140, 113);
            this.trvDatabaseExplorer.TabIndex = 1;
            this.trvDatabaseExplorer.AfterSelect += new TreeViewEventHandler(this.trvDatabaseExplorer_AfterSelect);
            this.trvDatabaseExplorer.KeyDown += new KeyEventHandler(this.trvDatabaseExplorer_KeyDown);
            // 
            // tbrDatabaseExplorer
            // 
            this.tbrDatabaseExplorer.GripStyle = ToolStripGripStyle.Hidden;
            this.tbrDatabaseExplorer.Items.AddRange(new ToolStripItem[] {
                this.tbbAddDbConnection,
                this.tbbRemoveDbConnection});
            this.tbrDatabaseExplorer.Location = new Point(0, 0);
            this.tbrDatabaseExplorer.Name = "tbrDatabaseExplorer";
            this.tbrDatabaseExplorer.Size = new Size(140, 25);
            this.tbrDatabaseExplorer.TabIndex = 0;
            this.tbrDatabaseExplorer.Text = "toolStrip1";
            // 
            // tbbAddDbConnection
            // 
            this.tbbAddDbConnection.Image = Properties.Resources.database_add;
            this.tbbAddDbConnection.Name = "tbbAddDbConnection";
            this.tbbAddDbConnection.Size = new Size(49, 22);
            this.tbbAddDbConnection.Text = "Add";
            this.tbbAddDbConnection.Click += new EventHandler(this.tbbAddDbConnection_Click);
            // 
            // tbbRemoveDbConnection
            // 
            this.tbbRemoveDbConnection.Image = Properties.Resources.database_delete;
            this.tbbRemoveDbConnection.Name = "tbbRemoveDbConnection";
            this.tbbRemoveDbConnection.Size = new Size(70, 22);
            this.tbbRemoveDbConnection.Text = "Remove";
            this.tbbRemoveDbConnection.Click += new EventHandler(this.tbbRemoveDbConnection_Click);
            // 
            // tabctrlAppFields
            // 
            this.tabctrlAppFields.Controls.Add(this.tabpageMergeFields);
            this.tabctrlAppFields.Controls.Add(this.tabpageExistingFields);
            this.tabctrlAppFields.Dock = DockStyle.Fill;
            this.tabctrlAppFields.Location = new Point(0, 25);
            this.tabctrlAppFields.Name = "tabctrlAppFields";
            this.tabctrlAppFields.SelectedIndex = 0;
            this.tabctrlAppFields.Size = new Size(276, 113);
            this.tabctrlAppFields.TabIndex = 1;
            // 
            // tabpageMergeFields
            // 
            this.tabpageMergeFields.Controls.Add(this.lvMergeFields);
            this.tabpageMergeFields.Location = new Point(4, 22);
            this.tabpageMergeFields.Name = "tabpageMergeFields";
            this.tabpageMergeFields.Padding = new Padding(3);
            this.tabpageMergeFields.Size = new Size(268, 87);
            this.tabpageMergeFields.TabIndex = 0;
            this.tabpageMergeFields.Text = "Merge Fields";
            this.tabpageMergeFields.UseVisualStyleBackColor = true;
            // 
            // lvMergeFields
            // 
            this.lvMergeFields.Activation = ItemActivation.OneClick;
            this.lvMergeFields.Alignment = ListViewAlignment.Default;
            this.lvMergeFields.BorderStyle = BorderStyle.FixedSingle;
            this.lvMergeFields.Cursor = Cursors.Hand;
            this.lvMergeFields.Dock = DockStyle.Fill;
            this.lvMergeFields.LabelWrap = false;
            this.lvMergeFields.Location = new Point(3, 3);
            this.lvMergeFields.MultiSelect = false;
            this.lvMergeFields.Name = "lvMergeFields";
            this.lvMergeFields.OwnerDraw = true;
            this.lvMergeFields.ShowItemToolTips = true;
            this.lvMergeFields.Size = new Size(262, 81);
            this.lvMergeFields.TabIndex = 0;
            this.lvMergeFields.TileSize = new Size(100, 25);
            this.lvMergeFields.UseCompatibleStateImageBehavior = false;
            this.lvMergeFields.View = View.Tile;
            this.lvMergeFields.DrawItem += new DrawListViewItemEventHandler(this.lvMergeFields_DrawItem);
            this.lvMergeFields.DoubleClick += new EventHandler(this.lvMergeFields_DoubleClick);
            this.lvMergeFields.SelectedIndexChanged += new EventHandler(this.lvMergeFields_SelectedIndexChanged);
            // 
            // tabpageExistingFields
            // 
            this.tabpageExistingFields.Controls.Add(this.lvExistingFields);
            this.tabpageExistingFields.Location = new Point(4, 22);
            this.tabpageExistingFields.Name = "tabpageExistingFields";
            this.tabpageExistingFields.Padding = new Padding(3);
            this.tabpageExistingFields.Size = new Size(268, 87);
            this.tabpageExistingFields.TabIndex = 2;
            this.tabpageExistingFields.Text = "Existing Fields";
            this.tabpageExistingFields.UseVisualStyleBackColor = true;
            // 
            // lvExistingFields
            // 
            this.lvExistingFields.Activation = ItemActivation.OneClick;
            this.lvExistingFields.Alignment = ListViewAlignment.Default;
            this.lvExistingFields.BorderStyle = BorderStyle.FixedSingle;
            this.lvExistingFields.Cursor = Cursors.Hand;
            this.lvExistingFields.Dock = DockStyle.Fill;
            this.lvExistingFields.LabelWrap = false;
            this.lvExistingFields.Location = new Point(3, 3);
            this.lvExistingFields.MultiSelect = false;
            this.lvExistingFields.Name = "lvExistingFields";
            this.lvExistingFields.OwnerDraw = true;
            this.lvExistingFields.ShowItemToolTips = true;
            this.lvExistingFields.Size = new Size(262, 81);
            this.lvExistingFields.Sorting = SortOrder.Ascending;
            this.lvExistingFields.TabIndex = 0;
            this.lvExistingFields.TileSize = new Size(100, 25);
            this.lvExistingFields.UseCompatibleStateImageBehavior = false;
            this.lvExistingFields.View = View.Tile;
            this.lvExistingFields.DrawItem += new DrawListViewItemEventHandler(this.lvExistingFields_DrawItem);
            this.lvExistingFields.DoubleClick += new EventHandler(this.lvExistingFields_DoubleClick);
            this.lvExistingFields.SelectedIndexChanged += new EventHandler(this.lvExistingFields_SelectedIndexChanged);
            // 
            // tbrAppFields
            // 
            this.tbrAppFields.GripStyle = ToolStripGripStyle.Hidden;
            this.tbrAppFields.Items.AddRange(new ToolStripItem[] {
                this.tbbInsertField});
            this.tbrAppFields.Location = new Point(0, 0);
            this.tbrAppFields.Name = "tbrAppFields";
            this.tbrAppFields.Size = new Size(276, 25);
            this.tbrAppFields.TabIndex = 0;
            this.tbrAppFields.Text = "toolStrip1";
            // 
            // tbbInsertField
            // 
            this.tbbInsertField.Image = Properties.Resources.textfield_add;
            this.tbbInsertField.Name = "tbbInsertField";
            this.tbbInsertField.Size = new Size(56, 22);
            this.tbbInsertField.Text = "Insert";
            this.tbbInsertField.Click += new EventHandler(this.tbbInsertField_Click);
            // 
            // btnClose
            // 
            this.btnClose.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.btnClose.BackColor = SystemColors.ActiveCaption;
            this.btnClose.FlatAppearance.BorderSize = 0;
            this.btnClose.FlatStyle = FlatStyle.Flat;
            this.btnClose.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.btnClose.ForeColor = SystemColors.ActiveCaptionText;
            this.btnClose.Location = new Point(398, 0);
            this.btnClose.Name = "btnClose";
            this.btnClose.Size = new Size(22, 22);
            this.btnClose.TabIndex = 2;
            this.btnClose.Text = "X";
            this.btnClose.UseVisualStyleBackColor = false;
            this.btnClose.Click += new EventHandler(this.btnClose_Click);
            // 
            // lblDatabaseExplorer
            // 
            this.lblDatabaseExplorer.BackColor = SystemColors.ActiveCaption;
            this.lblDatabaseExplorer.Dock = DockStyle.Top;
            this.lblDatabaseExplorer.ForeColor = SystemColors.ActiveCaptionText;
            this.lblDatabaseExplorer.Location = new Point(0, 0);
            this.lblDatabaseExplorer.Name = "lblDatabaseExplorer";
            this.lblDatabaseExplorer.Padding = new Padding(5, 0, 0, 0);
            this.lblDatabaseExplorer.Size = new Size(420, 22);
            this.lblDatabaseExplorer.TabIndex = 0;
            this.lblDatabaseExplorer.Text = "Database Explorer";
            this.lblDatabaseExplorer.TextAlign = ContentAlignment.MiddleLeft;
            // 
            // PanelDatabaseExplorer
            // 
            this.Controls.Add(this.btnClose);
            this.Controls.Add(this.ctrDatabaseExplorer);
            this.Controls.Add(this.lblDatabaseExplorer);
            this.Name = "PanelDatabaseExplorer";
            this.Size = new Size(420, 160);
            this.ctrDatabaseExplorer.Panel1.ResumeLayout(false);
            this.ctrDatabaseExplorer.Panel1.PerformLayout();
            this.ctrDatabaseExplorer.Panel2.ResumeLayout(false);
            this.ctrDatabaseExplorer.Panel2.PerformLayout();
            this.ctrDatabaseExplorer.ResumeLayout(false);
            this.tbrDatabaseExplorer.ResumeLayout(false);
            this.tbrDatabaseExplorer.PerformLayout();
            this.tabctrlAppFields.ResumeLayout(false);
            this.tabpageMergeFields.ResumeLayout(false);
            this.tabpageExistingFields.ResumeLayout(false);
            this.tbrAppFields.ResumeLayout(false);
            this.tbrAppFields.PerformLayout();
            this.ResumeLayout(false);
        }

        /// <summary>
        /// Returns the caption label itself, so a host can restyle or retitle the panel header.
        /// </summary>
        public Label Label
        {
            get
            {
                return lblDatabaseExplorer;
            }
        }

        /// <summary>
        /// Passes the tree's selection straight through, and is null when no node is selected.
        /// AdaptGuiState and removeDbConnection both branch on it.
        /// </summary>
        public TreeNode SelectedNode
        {
            get
            {
                return trvDatabaseExplorer.SelectedNode;
            }
        }

        private bool IsDbFieldSelected
        {
            get
            {
                // Tab index 0 is the Merge Fields page. A field counts as selected only when
                // exactly one tile is selected.
                return tabctrlAppFields.SelectedIndex == 0 && lvMergeFields.SelectedItems.Count == 1;
            }
        }

        private bool IsExistingFieldSelected
        {
            get
            {
                // Tab index 1 is the Existing Fields page.
                return tabctrlAppFields.SelectedIndex == 1 && lvExistingFields.SelectedItems.Count == 1;
            }
        }

        /// <summary>
        /// Only the list on the visible tab counts. A tile still selected on the hidden tab does
        /// not make this true.
        /// </summary>
        public bool IsItemSelected
        {
            get
            {
                return IsDbFieldSelected || IsExistingFieldSelected;
            }
        }

        /// <summary>
        /// Checks the Merge Fields list before the Existing Fields list, and returns null when
        /// neither has a single selection on its visible tab. A new field object is built on every
        /// read.
        /// </summary>
        public MailMerge.ApplicationField SelectedField
        {
            get
            {
                ListViewItem item;
                if (IsDbFieldSelected)
                {
                    item = lvMergeFields.SelectedItems[0];
                }
                else if (IsExistingFieldSelected)
                {
                    item = lvExistingFields.SelectedItems[0];
                }
                else
                {
                    return null;
                }

                // The field's text wraps the item name in guillemets, so item "City" gives «City».
                MailMerge.MergeField field = (MailMerge.MergeField)MailMerge.ApplicationFieldFactory.Instance.Create(null);
                field.Name = item.Text;
                field.Text = "«" + item.Text + "»";
                return field;
            }
        }

        /// <summary>
        /// Copies the tile texts into a new array in list order. UpdateExistingFields keeps that
        /// order ascending and free of repeats.
        /// </summary>
        public string[] ExistingFieldNames
        {
            get
            {
                List<string> names = new List<string>();
                foreach (ListViewItem item in lvExistingFields.Items)
                {
                    names.Add(item.Text);
                }
                return names.ToArray();
            }
        }

        public PanelDatabaseExplorer()
        {
            InitializeComponent();
            // Restores the connections kept in settings. Any that fail to open are left out of the
            // panel but stay in the settings.
            AddDatabaseConnections(Properties.Settings.Default.RecentDbConnections);
        }

        /// <summary>
        /// Each string is test-opened and closed, and only those that open are kept. An exception
        /// skips that string, including the panel rebuild, which otherwise runs after every kept
        /// connection.
        /// </summary>
        public void AddDatabaseConnections(StringCollection pDbStrings)
        {
            // An empty collection adds nothing and never rebuilds the tree. Unlike
            // addDatabaseConnection, no duplicate check is made here.
            OleDbConnection connection;
            foreach (string connectionString in pDbStrings)
            {
                // The connection object for a string that fails to open is dropped with that
                // string.
                connection = new OleDbConnection(connectionString);
                try
                {
                    connection.Open();
                    connection.Close();
                    dbConnections.Add(connection);
                }
                catch
                {
                    continue;
                }
                updatePanel();
            }
        }

        /// <summary>
        /// Cancelling the dialog does nothing. The using block disposes the dialog either way,
        /// while the connection taken from it is kept in dbConnections.
        /// </summary>
        private void addDatabaseConnection()
        {
            using (DatabaseConnectionDialog dialog = new DatabaseConnectionDialog())
            if (dialog.ShowDialog() == DialogResult.OK)
            {
                foreach (OleDbConnection connection in dbConnections)
                {
                    // Duplicates are found by exact connection-string equality only. A duplicate
                    // is neither kept nor added to settings.
                    if (connection.ConnectionString == dialog.oleDbConnection.ConnectionString)
                    {
                        MessageBox.Show("Database connection already exists.", "TX Text Control Template Designer", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                        return;
                    }
                }
                // The new connection is stored unopened. updatePanel opens it to list its tables.
                dbConnections.Add(dialog.oleDbConnection);
                // The constructor reads this settings collection, so the connection reappears on
                // the next start.
                Properties.Settings.Default.RecentDbConnections.Add(dialog.oleDbConnection.ConnectionString);
                updatePanel();
            }
        }

        /// <summary>
        /// Rebuilds the tree from scratch: one root, one node per connection tagged with that
        /// connection, and one child per table. Each connection is opened to read its schema and
        /// then closed.
        /// </summary>
        private void updatePanel()
        {
            // Clearing the tree discards every node and the current selection, so the tree is
            // rebuilt entirely from dbConnections on each call.
            trvDatabaseExplorer.Nodes.Clear();
            // The root node uses image 1, connection nodes use image 0 and table nodes use image
            // 2.
            trvDatabaseExplorer.Nodes.Add("Data Connections", "Data Connections", 1);

            foreach (OleDbConnection connection in dbConnections)
            {
                string nodeText = "";
                // A data source longer than 30 characters shows its first and last 20 characters.
                // For a 50-character path that is chars 0–19, "...", then chars 30–49.
                if (connection.DataSource.Length > 30)
                {
                    nodeText = connection.DataSource.Substring(0, 20) + "..." + connection.DataSource.Substring(connection.DataSource.Length - 20, 20);
                }
                else
                {
                    // A data source of 30 characters or fewer is shown whole. For example, a
                    // 16-character file path appears unchanged.
                    nodeText = connection.DataSource;
                }

                // When the connection names a database, it is appended after a colon, as in
                // "server: Sales".
                if (connection.Database != "")
                {
                    nodeText = nodeText + ": " + connection.Database;
                }

                TreeNode connectionNode = new TreeNode(nodeText);
                connectionNode.Tag = connection;
                connectionNode.ImageIndex = 0;
                connectionNode.SelectedImageIndex = 0;
                trvDatabaseExplorer.Nodes[0].Nodes.Add(connectionNode);

                connection.Open();
                // The fourth restriction limits the rows to TABLE_TYPE "TABLE". Column 2 of the
                // result is TABLE_NAME.
                DataTable tables = connection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, new object[] { null, null, null, "TABLE" });
                foreach (DataRow row in tables.Rows)
                {
                    TreeNode tableNode = new TreeNode();
                    tableNode.Text = row[2].ToString();
                    tableNode.ImageIndex = 2;
                    tableNode.SelectedImageIndex = 2;
                    // The connection node just added is the last child of the root, so its tables
                    // go under it.
                    trvDatabaseExplorer.Nodes[0].Nodes[trvDatabaseExplorer.Nodes[0].Nodes.Count - 1].Nodes.Add(tableNode);
                }
                connection.Close();
                // This runs after each connection, so every node added so far stays expanded.
                trvDatabaseExplorer.ExpandAll();
            }

            // With no connections the root is removed too, leaving the tree empty.
            if (trvDatabaseExplorer.Nodes[0].Nodes.Count == 0)
            {
                trvDatabaseExplorer.Nodes.Clear();
            }
        }

        /// <summary>
        /// ListView.Clear removes the columns as well as the items.
        /// </summary>
        public void ResetMergeFields()
        {
            lvMergeFields.Clear();
        }

        /// <summary>
        /// Names are appended as given, with no sorting or duplicate check. Every tile shares the
        /// item Name "MERGEFIELD", and its tooltip appears because ShowItemToolTips is set.
        /// </summary>
        public void AddMergeField(string pName)
        {
            ListViewItem item = new ListViewItem(pName);
            item.ToolTipText = pName + " (double-click item to insert field)";
            item.Name = "MERGEFIELD";
            lvMergeFields.Items.Add(item);
        }

        /// <summary>
        /// Sorts the caller's array in place, which puts equal names next to each other. Comparing
        /// with the previous name then lists each one once, so {b, a, b} gives a, b.
        /// </summary>
        public void UpdateExistingFields(string[] pFields)
        {
            // A null array makes Array.Sort throw before the list is cleared, so the old tiles
            // remain.
            Array.Sort<string>(pFields);
            string lastField = "";
            // The list is emptied only after sorting succeeds, and it then holds exactly the
            // distinct names.
            lvExistingFields.Clear();
            foreach (string field in pFields)
            {
                if (field != lastField)
                {
                    lastField = field;
                    addExistingField(field);
                }
            }
        }

        /// <summary>
        /// Builds the same kind of tile as AddMergeField, for the Existing Fields list. That list
        /// also sorts ascending by itself.
        /// </summary>
        private void addExistingField(string pName)
        {
            ListViewItem item = new ListViewItem(pName);
            item.ToolTipText = pName + " (double-click item to insert field)";
            item.Name = "MERGEFIELD";
            lvExistingFields.Items.Add(item);
        }

        /// <summary>
        /// Sets the Remove and Add buttons from the tree selection, then sets the field lists and
        /// Insert from the editor's state. Add is switched on only in the no-selection branch. The
        /// other branches leave Add as it was.
        /// </summary>
        public void AdaptGuiState(string pEvent)
        {
            if (SelectedNode != null)
            {
                // Level 0 is the root, level 1 a connection and level 2 a table. Only a connection
                // node can be removed.
                if (SelectedNode.Level == 0)
                {
                    tbbRemoveDbConnection.Enabled = false;
                }
                else if (SelectedNode.Level == 1)
                {
                    tbbRemoveDbConnection.Enabled = true;
                }
                else
                {
                    tbbRemoveDbConnection.Enabled = false;
                }
            }
            else
            {
                tbbAddDbConnection.Enabled = true;
                tbbRemoveDbConnection.Enabled = false;
            }

            // Read on every call, so the result follows whichever editor the designer holds at
            // that moment.
            TemplateEditor editor = TemplateDesigner.Instance.TemplateEditor;
            // The field lists and Insert are usable only while an editor exists that can take a
            // field.
            bool canAddField = editor != null && editor.CanAddField;
            lvMergeFields.Enabled = canAddField;
            lvExistingFields.Enabled = canAddField;
            // Insert also needs a single selected tile on the visible tab. For example, a selected
            // Merge Fields tile with the Existing Fields tab showing leaves Insert disabled.
            tbbInsertField.Enabled = canAddField && IsItemSelected;
        }

        private void tbbAddDbConnection_Click(object sender, EventArgs e)
        {
            addDatabaseConnection();
        }

        private void lvExistingFields_DrawItem(object sender, DrawListViewItemEventArgs e)
        {
            paintItem(sender, e);
        }

        private void lvMergeFields_DrawItem(object sender, DrawListViewItemEventArgs e)
        {
            paintItem(sender, e);
        }

        /// <summary>
        /// Draws the tiles for both lists, since both are owner-drawn. A new brush is created for
        /// each tile and disposed once the fill is done.
        /// </summary>
        private void paintItem(object sender, DrawListViewItemEventArgs e)
        {
            SolidBrush brush;
            // The focused tile is filled with the caption colour, the others light grey. Text is
            // centred and ends in an ellipsis when too long.
            if (e.Item.Focused)
            {
                brush = new SolidBrush(Color.FromKnownColor(KnownColor.ActiveCaption));
            }
            else
            {
                brush = new SolidBrush(Color.LightGray);
            }

            e.DrawFocusRectangle();
            e.Graphics.FillRectangle(brush, e.Bounds);
            brush.Dispose();
            e.DrawText(TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.WordEllipsis);
        }

        /// <summary>
        /// Double-clicking a tile runs the same command as the Insert button. That command reads
        /// SelectedField from this panel.
        /// </summary>
        private void lvMergeFields_DoubleClick(object sender, EventArgs e)
        {
            new Commands.InsertField().Invoke();
        }

        /// <summary>
        /// The index is updated only while a tile is selected. AdaptGuiState then runs on every
        /// change, so Insert follows the selection even when the selection is cleared.
        /// </summary>
        private void lvMergeFields_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (lvMergeFields.SelectedItems.Count != 0)
            {
                selectedField = lvMergeFields.SelectedItems[0].Index;
            }
            AdaptGuiState(string.Empty);
        }

        private void trvDatabaseExplorer_AfterSelect(object sender, TreeViewEventArgs e)
        {
            // Any node selection refreshes both field lists before the designer updates its own
            // state.
            new Commands.UpdateDbMergeFields().Invoke();
            new Commands.UpdateDbExistingFields().Invoke();
            TemplateDesigner.Instance.AdaptGuiState("SelectDB");
        }

        private void lvExistingFields_DoubleClick(object sender, EventArgs e)
        {
            new Commands.InsertField().Invoke();
        }

        /// <summary>
        /// Closing hides nothing directly. It runs the view-toggle command, and that command
        /// decides the panel's visibility.
        /// </summary>
        private void btnClose_Click(object sender, EventArgs e)
        {
            new Commands.ToggleViewDatabaseExplorer().Invoke();
        }

        private void tbbRemoveDbConnection_Click(object sender, EventArgs e)
        {
            removeDbConnection();
        }

        /// <summary>
        /// Removes the selected connection from the settings, from dbConnections and from the tree,
        /// refreshes the merge fields, then rebuilds the tree. StringCollection.Remove drops only
        /// the first matching string, so a connection string saved twice leaves one copy in the
        /// settings.
        /// </summary>
        private void removeDbConnection()
        {
            if (SelectedNode != null)
            {
                // The Tag is cast to OleDbConnection, so this must only run on a connection node.
                // Both callers reach it only while Remove is enabled, and AdaptGuiState enables
                // Remove at level 1 alone.
                Properties.Settings.Default.RecentDbConnections.Remove(((OleDbConnection)SelectedNode.Tag).ConnectionString);
                // The same instance is removed that updatePanel stored in the Tag, so
                // ArrayList.Remove finds it by reference.
                dbConnections.Remove((OleDbConnection)SelectedNode.Tag);
                trvDatabaseExplorer.Nodes.Remove(SelectedNode);
                // The merge-field refresh runs after the node is gone, so it no longer reflects
                // the removed connection.
                new Commands.UpdateDbMergeFields().Invoke();
                updatePanel();
            }
        }

        private void tbbInsertField_Click(object sender, EventArgs e)
        {
            new Commands.InsertField().Invoke();
        }

        /// <summary>
        /// Mirrors the Merge Fields handler: it records the index only while a tile is selected,
        /// then refreshes the enabled state.
        /// </summary>
        private void lvExistingFields_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (lvExistingFields.SelectedItems.Count != 0)
            {
                selectedField = lvExistingFields.SelectedItems[0].Index;
            }
            AdaptGuiState(string.Empty);
        }

        private void trvDatabaseExplorer_KeyDown(object sender, KeyEventArgs e)
        {
            // Delete removes a connection only while the Remove button is enabled, that is, while
            // a connection node is selected.
            if (tbbRemoveDbConnection.Enabled && e.KeyCode == Keys.Delete)
            {
                removeDbConnection();
            }
        }
    }
}
