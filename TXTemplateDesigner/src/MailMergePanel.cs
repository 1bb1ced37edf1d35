/*
 * Shows the active document's mail merge fields and merge blocks in two tree views on separate
 * tabs, with a property grid below that edits the selected field or block. LoadFields and
 * LoadBlocks rebuild each tree from TemplateDesigner.Instance.ActiveDocument. Each node is tagged
 * with its object and keyed by that object's ID, so the Index and Select methods can find it
 * again. Selecting a node, whether in code or by mouse, raises AfterSelect, which puts the tagged
 * object into the grid and fires an application event. Grid edits are written back to the active
 * document, and the toolbar and close button run command objects chosen by the visible tab's Text.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Drawing;

using TXTemplateDesigner;
using TXTemplateDesigner.MailMerge;

internal class MailMergePanel : UserControl
{
    #region [members]

    internal Label TitleLabel
    {
        get { return lblMailMerge; }
    }

    /// <summary>
    /// Counts only root nodes, which is where InsertBlockAt puts every block.
    /// </summary>
    internal int BlockCount
    {
        get { return this.trvBlocks.Nodes.Count; }
    }

    internal int FieldCount
    {
        get { return this.trvFields.Nodes.Count; }
    }

    /// <summary>
    /// Null when nothing is selected, and also when the selected node's Tag is not a MergeBlock,
    /// because the as cast yields null.
    /// </summary>
    internal MergeBlock SelectedBlock
    {
        get
        {
            if (this.trvBlocks.SelectedNode != null)
                return (this.trvBlocks.SelectedNode.Tag as MergeBlock);
            else
                return null;
        }
    }

    /// <summary>
    /// True exactly when the tree on the visible tab has a selected node; a selection on the hidden
    /// tab doesn't count. Example: Blocks tab visible and only a field selected gives false.
    /// UpdateButtons uses this to enable Remove.
    /// </summary>
    bool IsModified
    {
        get
        {
            // if the current tab page is the fields tab...
            if (this.tabctrlMailMerge.SelectedTab.Text == "Fields" && this.trvFields.SelectedNode != null)
                return true;
            // if blocks tab...
            if (this.tabctrlMailMerge.SelectedTab.Text == "Blocks" && this.trvBlocks.SelectedNode != null)
                return true;
            return false;
        }
    }

    /// <summary>
    /// Null when no node is selected or its Tag is not an ApplicationField.
    /// </summary>
    internal ApplicationField SelectedField
    {
        get
        {
            if (this.trvFields.SelectedNode != null)
                return (this.trvFields.SelectedNode.Tag as ApplicationField);
            else
                return null;
        }
    }

    /// <summary>
    /// Builds a new array in tree order on each call, so changes to the tree don't alter an array
    /// already returned. The hard cast relies on every node's Tag being a MergeBlock, as
    /// InsertBlockAt sets it.
    /// </summary>
    internal MergeBlock[] Blocks
    {
        get
        {
            List<MergeBlock> blocks = new List<MergeBlock>();
            foreach (TreeNode node in this.trvBlocks.Nodes)
            {
                blocks.Add((MergeBlock) node.Tag);
            }
            return blocks.ToArray();
        }
    }

    /// <summary>
    /// Node text is copied from block.Name when the node is inserted, and nothing in this class
    /// rewrites it later.
    /// </summary>
    internal string[] BlockNames
    {
        get
        {
            List<string> blockNames = new List<string>();
            foreach (TreeNode node in this.trvBlocks.Nodes)
            {
                blockNames.Add(node.Text);
            }
            return blockNames.ToArray();
        }
    }

    #endregion

    #region [construction / destruction]

    /// <summary>
    /// The trees start empty; LoadBlocks and LoadFields fill them from the active document.
    /// </summary>
    internal MailMergePanel()
    {
        this.InitializeComponents();
    }

    #endregion

    #region [methods]        

    internal void LoadBlocks()
    {
        DocumentHandle main = TemplateDesigner.Instance.ActiveDocument;
        // Clearing comes before the null check, so with no active document the tree ends empty
        // rather than still showing another document's blocks.
        this.RemoveAllBlocks();
        if (main == null)
            return;

        foreach (MergeBlock block in main.DocumentBlocks)
        {
            this.AddBlock(block);
        }

        // SelectBlock also switches to the Blocks tab and clears any field selection.
        if (main.SelectedBlock != null)
            this.SelectBlock(main.SelectedBlock);
    }

    internal void LoadFields()
    {
        // Same pattern as LoadBlocks. If both loads run and both documents have a selection, the
        // later call decides the visible tab and which selection survives, since each Select
        // method clears the other tree.
        DocumentHandle main = TemplateDesigner.Instance.ActiveDocument;
        this.RemoveAllFields();
        if (main == null)
            return;
        foreach (ApplicationField field in main.DocumentFields)
        {
            this.AddField(field);
        }
        if (main.SelectedField != null)
            this.SelectField(main.SelectedField);
    }

    private void RemoveAllBlocks()
    {
        // The grid's block is dropped first so it never shows a block whose node is gone.
        this.ClearBlockSelection();
        this.trvBlocks.Nodes.Clear();
    }            

    private void RemoveAllFields()
    {
        // The grid's field is dropped before the nodes go, for the same reason as with blocks.
        this.ClearFieldSelection();
        this.trvFields.Nodes.Clear();
    }

    internal void AddBlock(MergeBlock block)
    {
        // Inserting at Count appends the node at the end of the tree.
        this.InsertBlockAt(block, this.trvBlocks.Nodes.Count);
    }

    internal void InsertBlockAt(MergeBlock block, int position)
    {
        // The ID string becomes the node key that BlockIndex looks up; the name only becomes the
        // visible text.
        string key = block.ID.ToString();
        string text = block.Name;
        TreeNode node = this.trvBlocks.Nodes.Insert(position, key, text);
        node.Tag = block;
    }


    internal void AddField(ApplicationField field)
    {
        this.InsertFieldAt(field, this.trvFields.Nodes.Count);
    }

    /// <summary>
    /// Mirrors InsertBlockAt, keying the node by the field's ID and adding a colour that depends on
    /// the field type.
    /// </summary>
    internal void InsertFieldAt(ApplicationField field, int position)
    {
        string key = field.ID.ToString();
        string text = field.Name;
        TreeNode node = this.trvFields.Nodes.Insert(position, key, text);
        node.Tag = field;
        // Both branches use image 0; only the colour differs, blue for type name "MERGEFIELD" and
        // black for any other type name.
        switch (field.TxApplicationField.TypeName)
        {
            case "MERGEFIELD":
                node.ForeColor = Color.Blue;
                node.ImageIndex = 0;
                break;
            default:
                node.ForeColor = Color.Black;
                node.ImageIndex = 0;
                break;
        }
    }

    internal int BlockIndex(MergeBlock block)
    {
        // Gives -1 when no node has this key; if two nodes share a key, the first one's index is
        // returned.
        return this.trvBlocks.Nodes.IndexOfKey(block.ID.ToString());
    }

    internal int FieldIndex(ApplicationField field)
    {
        return this.trvFields.Nodes.IndexOfKey(field.ID.ToString());        
    }

    /// <summary>
    /// The grid is cleared only when it shows a block, so a field shown there stays put.
    /// </summary>
    internal void ClearBlockSelection()
    {
        this.trvBlocks.SelectedNode = null;
        if (this.ppgMailMerge.SelectedObject is MergeBlock)
            this.ppgMailMerge.SelectedObject = null;
    }

    internal void ClearFieldSelection()
    {
        this.trvFields.SelectedNode = null;
        if (this.ppgMailMerge.SelectedObject is ApplicationField)
            this.ppgMailMerge.SelectedObject = null;
    }

    internal void SelectBlock(MergeBlock block)
    {
        // A null block or an empty tree returns without touching either tree, the grid or the tab.
        if (block == null || this.trvBlocks.Nodes.Count == 0)
            return;
        try
        {
            // Clearing the field side first keeps the grid from holding a field while a block
            // becomes selected.
            this.ClearFieldSelection();
            // An unknown block gives index -1, the indexer throws, and the catch below leaves no
            // block selected.
            TreeNode node = this.trvBlocks.Nodes[this.BlockIndex(block)];
            // Setting SelectedNode raises AfterSelect, so trvBlocks_AfterSelect loads the block
            // into the grid.
            this.trvBlocks.SelectedNode = node;
            // The tab switch comes after selection; the tree's parent is the Blocks tab page.
            this.tabctrlMailMerge.SelectedTab = this.trvBlocks.Parent as TabPage;
        }
        catch { this.trvBlocks.SelectedNode = null; }
    }

    /// <summary>
    /// Mirrors SelectBlock for fields. An unknown field makes the indexer throw, and the catch
    /// clears the field selection.
    /// </summary>
    internal void SelectField(ApplicationField field)
    {
        if (field == null || this.trvFields.Nodes.Count == 0)
            return;
        try
        {
            this.ClearBlockSelection();
            TreeNode node = this.trvFields.Nodes[this.FieldIndex(field)];
            this.trvFields.SelectedNode = node;
            this.tabctrlMailMerge.SelectedTab = this.trvFields.Parent as TabPage;
        }
        catch { this.trvFields.SelectedNode = null; }
    }

    /// <summary>
    /// Swaps the object behind an existing node so SelectedField and later selections see the new
    /// one; the node text stays unchanged. With no matching node the index is -1, and the indexer
    /// exception reaches the caller because nothing here catches it.
    /// </summary>
    internal void UpdateField(ApplicationField field)
    {
        TreeNode node = this.trvFields.Nodes[this.FieldIndex(field)];
        node.Tag = field;
    }

    #endregion

    #region [event handling: UI event handling]

    private void ctrButton_Click(object sender, EventArgs e)
    {
        // Wired to the X button at the top right of the panel.
        new ToggleMailMergeViewCommand().Invoke();
    }

    internal void UpdateButtons(string msg)
    {
        // Only the button matching the visible tab is recomputed; without an active document
        // Insert is disabled.
        var main = TemplateDesigner.Instance.ActiveDocument;
        if (this.tabctrlMailMerge.SelectedTab.Text == "Fields")
            this.tbbInsert.Enabled = main != null && main.CanInsertField;
        else if (this.tabctrlMailMerge.SelectedTab.Text == "Blocks")
            this.tbbInsert.Enabled = main != null && main.CanAddBlock;

        // Remove follows selection on the visible tab, not the document's state.
        this.tbbRemove.Enabled = this.IsModified;
    }

    private void toolStripButtonAddField_Click(object sender, EventArgs e)
    {
        // Dispatch goes by the tab's Text, so renaming a tab in the designer would make this
        // handler do nothing.
        if (this.tabctrlMailMerge.SelectedTab.Text == "Fields")
        {
            // On the Fields tab, Insert runs the command of Insert › Field.
            new BreakInsertDialog().Invoke();
        }
        else if (this.tabctrlMailMerge.SelectedTab.Text == "Blocks")
        {
            new InsertBlockCommand().Invoke();
        }
    }

    /// <summary>
    /// Picks the remove command by the visible tab, as the Insert handler does.
    /// </summary>
    private void toolStripButtonRemove_Click(object sender, EventArgs e)
    {
        if (this.tabctrlMailMerge.SelectedTab.Text == "Fields")
        {
            new RemoveFieldCommand().Invoke();
        }
        else if (this.tabctrlMailMerge.SelectedTab.Text == "Blocks")
        {
            new RemoveBlockCommand().Invoke();
        }
    }

    private void trvBlocks_AfterSelect(object sender, TreeViewEventArgs e)
    {
        // Nodes whose Tag is not a MergeBlock are ignored, so the grid, the command group and the
        // event stay untouched.
        MergeBlock block = e.Node.Tag as MergeBlock;
        if (block == null)
            return;

        // Reassigning the same object would not show changed values, so Refresh re-reads them
        // instead.
        if (this.ppgMailMerge.SelectedObject != block)
            this.ppgMailMerge.SelectedObject = block;
        else
            this.ppgMailMerge.Refresh();

        // Runs after the grid is set, so the command group and listeners of "AfterSelectBlock" see
        // the new block in the grid.
        new EditCommandGroup().Invoke();
        TemplateDesigner.Instance.FireEvent("AfterSelectBlock");
    }

    private void trvFields_AfterSelect(object sender, TreeViewEventArgs e)
    {
        // Unlike the block handler, this takes any Tag without a type check.
        if (this.ppgMailMerge.SelectedObject != e.Node.Tag)
            this.ppgMailMerge.SelectedObject = e.Node.Tag;
        else
            this.ppgMailMerge.Refresh();

        TemplateDesigner.Instance.FireEvent("AfterSelectField");
    }

    private void trvFields_NodeMouseClick(object sender, TreeNodeMouseClickEventArgs e)
    {
        // Without an active document, a click changes nothing, not even the tree's selection.
        DocumentHandle main = TemplateDesigner.Instance.ActiveDocument;
        if (main == null)
            return;

        ApplicationField newField = e.Node.Tag as ApplicationField;
        ApplicationField selField = main.SelectedField;
        // Clicking the field the document already has selected, compared by its underlying
        // TxApplicationField, does nothing.
        if (newField != null && selField != null && newField.TxApplicationField == selField.TxApplicationField)
            return;

        // Setting SelectedNode raises AfterSelect before SelectFieldCommand runs, so the grid
        // already shows the clicked field.
        this.trvFields.SelectedNode = e.Node;
        new SelectFieldCommand().Invoke();
    }

    private void trvFields_KeyDown(object sender, KeyEventArgs e)
    {
        // if remove button is enabled and key pressed is delete, remove the selected application field
        if (this.tbbRemove.Enabled && e.KeyCode == Keys.Delete)
            new RemoveFieldCommand().Invoke();
    }

    private void ppgMailMerge_PropertyValueChanged(object s, PropertyValueChangedEventArgs e)
    {
        var main = TemplateDesigner.Instance.ActiveDocument;
        if (main == null)
            return;
        // Fields go through a MergeField check and are cast back to ApplicationField before being
        // stored as the document's selected field.
        if (this.ppgMailMerge.SelectedObject is MergeField)
        {
            main.SelectedField = (ApplicationField)(this.ppgMailMerge.SelectedObject as MergeField);
        }
        else if (this.ppgMailMerge.SelectedObject is MergeBlock)
        {
            // For blocks the document selection is updated first, then RefreshBlockCommand runs,
            // then focus returns to the block tree.
            main.SelectedBlock = (this.ppgMailMerge.SelectedObject as MergeBlock);
            new RefreshBlockCommand().Invoke();
            this.trvBlocks.Focus();
        }
    }

    #endregion

    #region [event handling: Dispose()]

    protected override void Dispose(bool disposing)
    {
        // components is only non-null once something has created it; the check keeps disposal from
        // failing otherwise.
        if (disposing && (components != null)) {
            components.Dispose();
        }
        base.Dispose(disposing);
    }
    #endregion

    #region [code generated by visual designer]

    private System.Windows.Forms.Button btnClose;
    private System.ComponentModel.IContainer components;
    private System.Windows.Forms.Panel pnlMailMerge;
    private System.Windows.Forms.Label lblMailMerge;
    private System.Windows.Forms.SplitContainer ctrMailMerge;
    private System.Windows.Forms.ToolStrip tbrMailMerge;
    private System.Windows.Forms.ToolStripButton tbbRemove;
    private System.Windows.Forms.ToolStripButton tbbInsert;
    private System.Windows.Forms.TabControl tabctrlMailMerge;
    private System.Windows.Forms.TabPage tabFields;
    private System.Windows.Forms.TreeView trvFields;
    private System.Windows.Forms.PropertyGrid ppgMailMerge;
    private System.Windows.Forms.TabPage tabBlocks;
    private System.Windows.Forms.TreeView trvBlocks;

    /// <summary>
    /// Design Method - don't edit code - instead use designer to make changes
    /// </summary>
    private void InitializeComponents()
    {
        // Creates every control before any property is set, so the Controls.Add calls below only
        // add objects that already exist.
        this.pnlMailMerge = new System.Windows.Forms.Panel();
        this.ctrMailMerge = new System.Windows.Forms.SplitContainer();
        this.tabctrlMailMerge = new System.Windows.Forms.TabControl();
        this.tabFields = new System.Windows.Forms.TabPage();
        this.trvFields = new System.Windows.Forms.TreeView();
        this.tabBlocks = new System.Windows.Forms.TabPage();
        this.trvBlocks = new System.Windows.Forms.TreeView();
        this.tbrMailMerge = new System.Windows.Forms.ToolStrip();
        this.tbbInsert = new System.Windows.Forms.ToolStripButton();
        this.tbbRemove = new System.Windows.Forms.ToolStripButton();
        this.ppgMailMerge = new System.Windows.Forms.PropertyGrid();
        this.btnClose = new System.Windows.Forms.Button();
        this.lblMailMerge = new System.Windows.Forms.Label();
        // Layout is suspended while properties are set and resumed at the end, so the controls lay
        // out once.
        this.pnlMailMerge.SuspendLayout();
        this.ctrMailMerge.Panel1.SuspendLayout();
        this.ctrMailMerge.Panel2.SuspendLayout();
        this.ctrMailMerge.SuspendLayout();
        this.tabctrlMailMerge.SuspendLayout();
        this.tabFields.SuspendLayout();
        this.tabBlocks.SuspendLayout();
        this.tbrMailMerge.SuspendLayout();
        this.SuspendLayout();

        #region pnlMailMerge
        // Everything below the title bar sits in this panel, which fills the space left by the
        // docked label.
        this.pnlMailMerge.Controls.Add(this.ctrMailMerge);
        this.pnlMailMerge.Dock = System.Windows.Forms.DockStyle.Fill;
        this.pnlMailMerge.Location = new System.Drawing.Point(0, 22);
        this.pnlMailMerge.Name = "pnlMailMerge";
        this.pnlMailMerge.Size = new System.Drawing.Size(160, 298);
        this.pnlMailMerge.TabIndex = 7;
        #endregion

        #region ctrMailMerge
        this.ctrMailMerge.Dock = System.Windows.Forms.DockStyle.Fill;
        this.ctrMailMerge.Location = new System.Drawing.Point(0, 0);
        this.ctrMailMerge.Name = "ctrMailMerge";
        // Horizontal orientation stacks the two panes: tabs and toolbar on top, property grid
        // below.
        this.ctrMailMerge.Orientation = System.Windows.Forms.Orientation.Horizontal;
        // 
        // ctrMailMerge.Panel1
        // 
        this.ctrMailMerge.Panel1.Controls.Add(this.tabctrlMailMerge);
        // Docking runs from the last added control back to the first, so the toolbar takes the top
        // strip and the tab control fills what remains.
        this.ctrMailMerge.Panel1.Controls.Add(this.tbrMailMerge);
        // 
        // ctrMailMerge.Panel2
        // 
        this.ctrMailMerge.Panel2.Controls.Add(this.ppgMailMerge);
        this.ctrMailMerge.Size = new System.Drawing.Size(160, 298);
        // The top pane starts 145 pixels tall; the grid gets the rest.
        this.ctrMailMerge.SplitterDistance = 145;
        this.ctrMailMerge.TabIndex = 0;
        #endregion

        #region tabctrlMailMerge
        this.tabctrlMailMerge.Controls.Add(this.tabFields);
        this.tabctrlMailMerge.Controls.Add(this.tabBlocks);
        this.tabctrlMailMerge.Dock = System.Windows.Forms.DockStyle.Fill;
        this.tabctrlMailMerge.Location = new System.Drawing.Point(0, 25);
        this.tabctrlMailMerge.Name = "tabctrlMailMerge";
        this.tabctrlMailMerge.SelectedIndex = 0;
        this.tabctrlMailMerge.Size = new System.Drawing.Size(160, 120);
        this.tabctrlMailMerge.TabIndex = 2;

        #region tabFields
        this.tabFields.Controls.Add(this.trvFields);
        this.tabFields.Location = new System.Drawing.Point(4, 22);
        this.tabFields.Name = "tabFields";
        this.tabFields.Size = new System.Drawing.Size(152, 94);
        this.tabFields.TabIndex = 0;
        // UpdateButtons, IsModified and the toolbar handlers compare against this exact text.
        this.tabFields.Text = "Fields";
        this.tabFields.UseVisualStyleBackColor = true;

        #region trvFields
        this.trvFields.Dock = System.Windows.Forms.DockStyle.Fill;
        // Keeps the selected field highlighted when the tree loses focus, since the selection
        // drives the grid and the Remove button.
        this.trvFields.HideSelection = false;
        this.trvFields.Location = new System.Drawing.Point(0, 0);
        this.trvFields.Name = "trvFields";
        this.trvFields.Size = new System.Drawing.Size(152, 94);
        this.trvFields.TabIndex = 3;
        // Three handlers are wired here: selection, mouse click and the Delete key.
        this.trvFields.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.trvFields_AfterSelect);
        this.trvFields.NodeMouseClick += new System.Windows.Forms.TreeNodeMouseClickEventHandler(this.trvFields_NodeMouseClick);
        this.trvFields.KeyDown += new System.Windows.Forms.KeyEventHandler(this.trvFields_KeyDown);
        #endregion

        #endregion

        #region tabBlocks
        this.tabBlocks.Controls.Add(this.trvBlocks);
        this.tabBlocks.Location = new System.Drawing.Point(4, 22);
        this.tabBlocks.Name = "tabBlocks";
        this.tabBlocks.Size = new System.Drawing.Size(152, 94);
        this.tabBlocks.TabIndex = 1;
        // Compared by the same code as "Fields"; changing it disables the Blocks branches.
        this.tabBlocks.Text = "Blocks";
        this.tabBlocks.UseVisualStyleBackColor = true;

        #region trvBlocks
        this.trvBlocks.Dock = System.Windows.Forms.DockStyle.Fill;
        // Keeps the selected block highlighted without focus, as for the field tree.
        this.trvBlocks.HideSelection = false;
        this.trvBlocks.Location = new System.Drawing.Point(0, 0);
        this.trvBlocks.Name = "trvBlocks";
        this.trvBlocks.Size = new System.Drawing.Size(152, 94);
        this.trvBlocks.TabIndex = 0;
        // Only AfterSelect is wired for blocks; there is no mouse or key handler as the field tree
        // has.
        this.trvBlocks.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.trvBlocks_AfterSelect);
        #endregion

        #endregion

        #endregion

        #region tbrMailMerge
        // The grip is hidden so the two buttons can't be dragged off the strip.
        this.tbrMailMerge.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
        this.tbrMailMerge.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
        this.tbbInsert,
        this.tbbRemove});
        this.tbrMailMerge.Location = new System.Drawing.Point(0, 0);
        this.tbrMailMerge.Name = "tbrMailMerge";
        this.tbrMailMerge.Size = new System.Drawing.Size(160, 25);
        this.tbrMailMerge.TabIndex = 1;
        this.tbrMailMerge.Text = "tbrMailMerge";
        // 
        // tbbInsert
        // 
        this.tbbInsert.Image = global::TXTemplateDesigner.Properties.Resources.add;
        this.tbbInsert.Name = "tbbInsert";
        this.tbbInsert.Size = new System.Drawing.Size(56, 22);
        this.tbbInsert.Text = "Insert";
        // The Insert button runs the tab-dependent handler for both tabs, despite the handler's
        // field-oriented name.
        this.tbbInsert.Click += new System.EventHandler(this.toolStripButtonAddField_Click);
        // 
        // tbbRemove
        // 
        this.tbbRemove.Image = global::TXTemplateDesigner.Properties.Resources.delete;
        this.tbbRemove.Name = "tbbRemove";
        this.tbbRemove.Size = new System.Drawing.Size(66, 22);
        this.tbbRemove.Text = "Remove";
        // Remove also picks its command by the visible tab.
        this.tbbRemove.Click += new System.EventHandler(this.toolStripButtonRemove_Click);
        #endregion

        #region ppgMailMerge
        this.ppgMailMerge.Dock = System.Windows.Forms.DockStyle.Fill;
        this.ppgMailMerge.Location = new System.Drawing.Point(0, 0);
        this.ppgMailMerge.Name = "ppgMailMerge";
        this.ppgMailMerge.Size = new System.Drawing.Size(160, 149);
        this.ppgMailMerge.TabIndex = 1;
        // Only value changes made in the grid reach the handler that writes the selection back to
        // the document.
        this.ppgMailMerge.PropertyValueChanged += new System.Windows.Forms.PropertyValueChangedEventHandler(this.ppgMailMerge_PropertyValueChanged);
        #endregion

        #region btnClose
        // Anchored top-right at x 138, which with its width of 22 puts it at the right edge of the
        // 160-pixel-wide panel, over the title label.
        this.btnClose.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
        this.btnClose.BackColor = System.Drawing.SystemColors.ActiveCaption;
        this.btnClose.FlatAppearance.BorderSize = 0;
        this.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
        this.btnClose.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.btnClose.ForeColor = System.Drawing.SystemColors.ActiveCaptionText;
        this.btnClose.Location = new System.Drawing.Point(138, 0);
        this.btnClose.Name = "btnClose";
        this.btnClose.Size = new System.Drawing.Size(22, 22);
        this.btnClose.TabIndex = 6;
        this.btnClose.Text = "X";
        this.btnClose.UseVisualStyleBackColor = false;
        // The close button toggles the mail merge view instead of closing the control directly.
        this.btnClose.Click += new System.EventHandler(this.ctrButton_Click);
        #endregion

        #region lblMailMerge
        this.lblMailMerge.BackColor = System.Drawing.SystemColors.ActiveCaption;
        this.lblMailMerge.Dock = System.Windows.Forms.DockStyle.Top;
        this.lblMailMerge.ForeColor = System.Drawing.SystemColors.ActiveCaptionText;
        this.lblMailMerge.Location = new System.Drawing.Point(0, 0);
        this.lblMailMerge.Name = "lblMailMerge";
        this.lblMailMerge.Padding = new System.Windows.Forms.Padding(5, 0, 0, 0);
        this.lblMailMerge.Size = new System.Drawing.Size(160, 22);
        this.lblMailMerge.TabIndex = 0;
        this.lblMailMerge.Text = "Mail Merge";
        this.lblMailMerge.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        #endregion

        #region this
        // Added first, the button is at the top of the z-order and stays visible over the label.
        // The label, added last, docks first, and the panel fills the space below it.
        this.Controls.Add(this.btnClose);
        this.Controls.Add(this.pnlMailMerge);
        this.Controls.Add(this.lblMailMerge);
        this.Name = "PanelMailMerge";
        this.Size = new System.Drawing.Size(160, 320);
        // Layout resumes child first, and PerformLayout is called where docked children share a
        // parent.
        this.pnlMailMerge.ResumeLayout(false);
        this.ctrMailMerge.Panel1.ResumeLayout(false);
        this.ctrMailMerge.Panel1.PerformLayout();
        this.ctrMailMerge.Panel2.ResumeLayout(false);
        this.ctrMailMerge.ResumeLayout(false);
        this.tabctrlMailMerge.ResumeLayout(false);
        this.tabFields.ResumeLayout(false);
        this.tabBlocks.ResumeLayout(false);
        this.tbrMailMerge.ResumeLayout(false);
        this.tbrMailMerge.PerformLayout();
        this.ResumeLayout(false);
        #endregion
    }

    #endregion
}
