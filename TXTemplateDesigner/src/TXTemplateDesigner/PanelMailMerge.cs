/*
 * Shows the open template's fields and merge blocks in two tree views on separate tabs, with a
 * property grid below them that edits the selected item. UpdateFieldView and UpdateBlockView
 * rebuild each tree from TemplateDesigner.Instance.TemplateEditor. Each node is keyed by the
 * item's ID string and tagged with the item, and the editor's selection is then restored.
 * Selecting a node pushes its tag into the grid, and edits in the grid are written back to the
 * editor's SelectedField or SelectedBlock. The toolbar buttons and the Delete key start command
 * objects, chosen by the caption of the visible tab. Selecting a block deselects the field and
 * clears a field from the grid, and selecting a field does the same for a block, so the grid shows
 * one merge item at a time.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using TXTemplateDesigner.Commands;
using TXTemplateDesigner.MailMerge;

namespace TXTemplateDesigner
{
    /// <summary>
    /// Side panel listing the open template's fields and blocks on two tabs. The tree nodes are
    /// keyed by item ID, and the property grid edits whichever item was selected last.
    /// </summary>
    internal class PanelMailMerge : UserControl
    {
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.Panel pnlMailMerge;
        private System.Windows.Forms.Label lblMailMerge;
        private System.Windows.Forms.SplitContainer ctrMailMerge;
        private System.Windows.Forms.ToolStrip tbrMailMerge;
        private System.Windows.Forms.ToolStripButton tbbRemove;
        private System.Windows.Forms.ToolStripButton tbbInsert;
        private System.Windows.Forms.TabControl tabctrlMailMerge;
        private System.Windows.Forms.TabPage tabFields;
        private System.Windows.Forms.TreeView trvFields;
        private System.Windows.Forms.Button btnClose;
        private System.Windows.Forms.PropertyGrid ppgMailMerge;
        private System.Windows.Forms.TabPage tabBlocks;
        private System.Windows.Forms.TreeView trvBlocks;

        public PanelMailMerge()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Returns the header label itself, so callers can read or change its text and style.
        /// </summary>
        public Label Label
        {
            get { return lblMailMerge; }
        }

        #region Block section

        /// <summary>
        /// Counts top-level nodes only. AddBlock inserts only at top level, so this equals the
        /// number of listed blocks.
        /// </summary>
        public int BlockCount
        {
            get { return trvBlocks.Nodes.Count; }
        }

        public int FieldCount
        {
            get { return trvFields.Nodes.Count; }
        }

        /// <summary>
        /// Reads the tree's selection whatever tab is visible, unlike isBlockSelected. Returns null
        /// when nothing is selected or the tag is not a MergeBlock.
        /// </summary>
        public MergeBlock SelectedBlock
        {
            get
            {
                if (trvBlocks.SelectedNode != null)
                    return trvBlocks.SelectedNode.Tag as MergeBlock;
                else
                    return null;
            }
        }

        bool isBlockSelected
        {
            get
            {
                // The tab is identified by its caption, so renaming "Blocks" or "Fields" in the
                // designer silently breaks the selection checks and the Insert/Remove routing.
                return tabctrlMailMerge.SelectedTab.Text == "Blocks" && trvBlocks.SelectedNode != null;
            }
        }

        bool isFieldSelected
        {
            get
            {
                return tabctrlMailMerge.SelectedTab.Text == "Fields" && trvFields.SelectedNode != null;
            }
        }

        /// <summary>
        /// Drives the Remove button: true only when the tree on the visible tab has a selected
        /// node.
        /// </summary>
        bool isMergeItemSelected
        {
            get { return isBlockSelected || isFieldSelected; }
        }

        /// <summary>
        /// Like SelectedBlock, this ignores which tab is visible.
        /// </summary>
        public ApplicationField SelectedField
        {
            get
            {
                if (trvFields.SelectedNode != null)
                {
                    return trvFields.SelectedNode.Tag as ApplicationField;
                }
                else
                {
                    return null;
                }
            }
        }

        #endregion

        #region DataSources

        /// <summary>
        /// Builds a new array on each call, so callers get a snapshot that later tree changes do
        /// not alter.
        /// </summary>
        public MergeBlock[] Blocks
        {
            get
            {
                List<MergeBlock> ret = new List<MergeBlock>();
                // The cast holds because AddBlock is the only place that adds nodes, and it always
                // tags them with a MergeBlock. The order follows the tree.
                foreach (TreeNode node in trvBlocks.Nodes)
                    ret.Add((MergeBlock)node.Tag);
                return ret.ToArray();
            }
        }

        /// <summary>
        /// Reads node text in tree order, so BlockNames[i] labels Blocks[i].
        /// </summary>
        public string[] BlockNames
        {
            get
            {
                List<string> ret = new List<string>();
                foreach (TreeNode node in trvBlocks.Nodes)
                    ret.Add((string)node.Text);
                return ret.ToArray();
            }
        }

        #endregion

        #region Methods

        /// <summary>
        /// Rebuilds the block tree from scratch. For example, an editor with blocks A and B and
        /// SelectedBlock B gives an empty tree, then A at 0, B at 1, then index 1 selected.
        /// </summary>
        public void UpdateBlockView()
        {
            TemplateEditor te = TemplateDesigner.Instance.TemplateEditor;

            // The list is cleared before the null check, so with no editor open the panel shows
            // nothing.
            clearBlockList();
            if (te == null)
                return;

            // Each AddBlock appends at the current count, so the tree order follows
            // te.MergeBlocks.
            foreach (MergeBlock block in te.MergeBlocks)
                AddBlock(block);

            // Setting SelectedNode raises AfterSelect, so restoring the selection also refreshes
            // the grid and runs SelectMergeBlock.
            if (te.SelectedBlock != null)
                SelectBlock(te.SelectedBlock);
        }

        /// <summary>
        /// Same pattern for fields. Restoring through SelectField also drops any block from the
        /// grid.
        /// </summary>
        public void UpdateFieldView()
        {
            TemplateEditor te = TemplateDesigner.Instance.TemplateEditor;

            clearFieldList();
            if (te == null)
                return;

            foreach (ApplicationField appField in te.ApplicationFields)
                AddField(appField);

            if (te.SelectedField != null)
                SelectField(te.SelectedField);
        }

        void clearBlockList()
        {
            // Deselecting first keeps Mono's TreeView from selecting a neighbour of the selected node.
            this.DeselectBlock();
            trvBlocks.Nodes.Clear();
        }

        void clearFieldList()
        {
            // Deselecting first clears the grid, so it does not keep showing a field whose node is
            // gone.
            this.DeselectField();
            trvFields.Nodes.Clear();
        }

        #region Block Helper

        public void AddBlock(MergeBlock block)
        {
            // Appends: with 3 nodes present, the new block goes in at position 3.
            AddBlock(block, trvBlocks.Nodes.Count);
        }

        public void AddBlock(MergeBlock block, int position)
        {
            string key = block.ID.ToString();
            string name = block.Name;
            // The key must be the ID string because IndexOf looks nodes up by it. With duplicate
            // IDs, IndexOfKey finds only the first. The node text is the name at insert time and
            // is not updated if the block is renamed later.
            TreeNode node = this.trvBlocks.Nodes.Insert(position, key, name);
            node.Tag = block;
        }

        #endregion

        #region Field Helper

        public void AddField(ApplicationField appField)
        {
            AddField(appField, trvFields.Nodes.Count);
        }

        /// <summary>
        /// Same keying as AddBlock, so IndexOf(ApplicationField) can find the node by ID later.
        /// </summary>
        public void AddField(ApplicationField appField, int position)
        {
            string key = appField.ID.ToString();
            string name = appField.Name;
            TreeNode node = this.trvFields.Nodes.Insert(position, key, name);
            node.Tag = appField;

            // Only MERGEFIELD entries are shown in blue. Every type uses image 0.
            switch (appField.TxApplicationField.TypeName)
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

        #endregion

        /// <summary>
        /// Returns -1 when no node carries this block's ID.
        /// </summary>
        public int IndexOf(MergeBlock block)
        {
            return this.trvBlocks.Nodes.IndexOfKey(block.ID.ToString());
        }

        /// <summary>
        /// Looks up by the ID key, not by name, so a renamed field is still found. Returns -1 when
        /// it is missing.
        /// </summary>
        public int IndexOf(ApplicationField appField)
        {
            return this.trvFields.Nodes.IndexOfKey(appField.ID.ToString());
        }

        #region Select / Deselect

        /// <summary>
        /// Clears the grid only when it shows a block, so a field being edited stays in the grid.
        /// </summary>
        public void DeselectBlock()
        {
            this.trvBlocks.SelectedNode = null;
            if (this.ppgMailMerge.SelectedObject is MergeBlock)
                this.ppgMailMerge.SelectedObject = null;
        }

        public void DeselectField()
        {
            this.trvFields.SelectedNode = null;
            if (this.ppgMailMerge.SelectedObject is ApplicationField)
                this.ppgMailMerge.SelectedObject = null;
        }

        /// <summary>
        /// Order matters: the field is dropped first, then the node is selected (which fills the
        /// grid through AfterSelect), then the Blocks tab is shown.
        /// </summary>
        public void SelectBlock(MergeBlock block)
        {
            // Null input or an empty list leaves the current selection untouched.
            if (block == null || this.trvBlocks.Nodes.Count == 0)
                return;

            try
            {
                // Only one item is shown in the grid at a time, so selecting a block first drops
                // the field from it.
                this.DeselectField();

                int index = this.IndexOf(block);

                // If the item is missing, index -1 throws here. The catch turns that into "nothing
                // selected" instead of an error.
                TreeNode node = this.trvBlocks.Nodes[index];
                this.trvBlocks.SelectedNode = node;
                // Switching to the owning tab makes isBlockSelected true, because that check reads
                // the visible tab.
                this.tabctrlMailMerge.SelectedTab = this.trvBlocks.Parent as TabPage;
            }
            catch
            {
                this.trvBlocks.SelectedNode = null;
                return;
            }
        }

        /// <summary>
        /// Mirrors SelectBlock. Setting SelectedNode raises trvFields_AfterSelect, which puts the
        /// field in the grid and calls AdaptGuiState.
        /// </summary>
        public void SelectField(ApplicationField appField)
        {
            if (appField == null || trvFields.Nodes.Count == 0)
                return;

            try
            {
                this.DeselectBlock();

                int index = this.IndexOf(appField);

                TreeNode node = this.trvFields.Nodes[index];
                this.trvFields.SelectedNode = node;
                this.tabctrlMailMerge.SelectedTab = this.trvFields.Parent as TabPage;
            }
            catch
            {
                this.trvFields.SelectedNode = null;
                return;
            }
        }

        #endregion

        /// <summary>
        /// Replaces only the tag. Node text and colour stay as AddField set them, and the grid is
        /// not refreshed.
        /// </summary>
        public void UpdateField(ApplicationField appField)
        {
            // Unlike SelectField, there is no guard here. A field that is not in the list gives
            // index -1, and the throw is left to the caller.
            TreeNode fieldNode = this.trvFields.Nodes[IndexOf(appField)];
            fieldNode.Tag = appField;
        }

        #endregion

        #region EventHandling

        /// <summary>
        /// Visibility is switched by the ToggleViewMailMerge command, not by hiding this control
        /// here.
        /// </summary>
        private void btnClose_Click(object sender, EventArgs e)
        {
            new ToggleViewMailMerge().Invoke();
        }

        /// <summary>
        /// Example: on the Blocks tab with a node selected and te.CanAddBlock false, Insert is
        /// disabled and Remove enabled. With no editor open, Insert is disabled on either tab.
        /// </summary>
        public void AdaptGuiState(string pEvent)
        {
            TemplateEditor te = TemplateDesigner.Instance.TemplateEditor;

            // On any other tab caption, Insert keeps its previous enabled state.
            if (this.tabctrlMailMerge.SelectedTab.Text == "Fields")
                this.tbbInsert.Enabled = te != null && te.CanAddField;
            else if (this.tabctrlMailMerge.SelectedTab.Text == "Blocks")
                this.tbbInsert.Enabled = te != null && te.CanAddBlock;

            this.tbbRemove.Enabled = this.isMergeItemSelected;
        }

        /// <summary>
        /// Invoke gets no argument, so the command decides which item is removed. The panel only
        /// picks the kind by tab caption.
        /// </summary>
        private void tbbRemove_Click(object sender, EventArgs e)
        {
            if (this.tabctrlMailMerge.SelectedTab.Text == "Fields")
                new DeleteField().Invoke();

            else if (this.tabctrlMailMerge.SelectedTab.Text == "Blocks")
                new DeleteMergeBlock().Invoke();
        }

        /// <summary>
        /// As with Remove, the tab caption picks between an empty field and a merge block, and any
        /// other caption does nothing.
        /// </summary>
        private void tbbInsert_Click(object sender, EventArgs e)
        {
            if (this.tabctrlMailMerge.SelectedTab.Text == "Fields")
                new InsertEmptyField().Invoke();

            else if (this.tabctrlMailMerge.SelectedTab.Text == "Blocks")
                new InsertMergeBlock().Invoke();
        }

        private void trvBlocks_AfterSelect(object sender, TreeViewEventArgs e)
        {
            // A node without a MergeBlock tag changes nothing: the grid, the editor and the GUI
            // state are all left alone.
            MergeBlock selectedBlock = e.Node.Tag as MergeBlock;

            if (selectedBlock != null)
            {
                // Reassigning the same object would rebuild the grid. Refresh only re-reads its
                // values.
                if (this.ppgMailMerge.SelectedObject != selectedBlock)
                    this.ppgMailMerge.SelectedObject = selectedBlock;
                else
                    this.ppgMailMerge.Refresh();

                // Runs after the grid update, so the grid already shows this block when the
                // command and the designer-wide AdaptGuiState run.
                new SelectMergeBlock().Invoke();
                TemplateDesigner.Instance.AdaptGuiState("AfterSelectBlock");
            }
        }

        /// <summary>
        /// The tag goes into the grid without a type check, and no command is started here.
        /// Entering a field happens in trvFields_NodeMouseClick.
        /// </summary>
        private void trvFields_AfterSelect(object sender, TreeViewEventArgs e)
        {
            if (this.ppgMailMerge.SelectedObject != e.Node.Tag)
                this.ppgMailMerge.SelectedObject = e.Node.Tag;
            else
                this.ppgMailMerge.Refresh();

            TemplateDesigner.Instance.AdaptGuiState("AfterSelectField");
        }

        private void trvFields_NodeMouseClick(object sender, TreeNodeMouseClickEventArgs e)
        {
            TemplateEditor te = TemplateDesigner.Instance.TemplateEditor;
            if (te == null)
                return;

            // Two wrappers count as the same field when their TxApplicationField values compare
            // equal with ==. In that case the click is ignored.
            ApplicationField appField = e.Node.Tag as ApplicationField;
            ApplicationField selectedField = te.SelectedField;

            // prevent unnecessary refresh of selected field
            if (appField != null && selectedField != null &&
                appField.TxApplicationField == selectedField.TxApplicationField)
                return;

            trvFields.SelectedNode = e.Node; // necessary because after select is called before node mouse click
            // is called. another approach would be handling mouse down

            new EnterField().Invoke();
        }

        /// <summary>
        /// Only the field tree has a KeyDown handler, so Delete on the block tree does nothing
        /// here.
        /// </summary>
        private void trvFields_KeyDown(object sender, KeyEventArgs e)
        {
            // Delete follows the Remove button, which is enabled only while an item on the visible
            // tab is selected.
            if (this.tbbRemove.Enabled && e.KeyCode == Keys.Delete)
                new DeleteField().Invoke();
        }

        #region Update Templatedesigner

        /// <summary>
        /// Writes the object just edited back as the editor's current selection, then a block edit
        /// also rebuilds the lists.
        /// </summary>
        private void ppgMailMerge_PropertyValueChanged(object sender, PropertyValueChangedEventArgs e)
        {
            TemplateEditor te = TemplateDesigner.Instance.TemplateEditor;
            if (te == null)
                return;

            // Only a MergeField is handed back to the editor. Other field objects edited in the
            // grid are not.
            if (ppgMailMerge.SelectedObject is MergeField)
                te.SelectedField = ppgMailMerge.SelectedObject as MergeField;

            else if (ppgMailMerge.SelectedObject is MergeBlock)
            {
                te.SelectedBlock = ppgMailMerge.SelectedObject as MergeBlock;
                // The lists are rebuilt because node text is captured at insert time, so a renamed
                // block would otherwise keep its old label.
                new UpdateBlockLists().Invoke();
                // Rebuilding the lists moves the selection around, so focus is handed back to the
                // block tree after the grid edit.
                this.trvBlocks.Focus();
            }
        }

        #endregion

        #endregion

        #region Component Designer generated code

        /// <summary>
        /// The base call disposes the child controls created in InitializeComponent.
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
        /// Builds the layout: a caption label docked at the top, the close button anchored
        /// top-right over it, and a split container with the toolbar and tabs above the property
        /// grid. The tab Text values set here are the captions the code compares against. Handlers
        /// are wired only here, so a tree event not subscribed below never reaches this panel.
        /// </summary>
        private void InitializeComponent()
        {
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
            this.pnlMailMerge.SuspendLayout();
            this.ctrMailMerge.Panel1.SuspendLayout();
            this.ctrMailMerge.Panel2.SuspendLayout();
            this.ctrMailMerge.SuspendLayout();
            this.tabctrlMailMerge.SuspendLayout();
            this.tabFields.SuspendLayout();
            this.tabBlocks.SuspendLayout();
            this.tbrMailMerge.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlMailMerge
            // 
            this.pnlMailMerge.Controls.Add(this.ctrMailMerge);
            this.pnlMailMerge.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlMailMerge.Location = new System.Drawing.Point(0, 22);
            this.pnlMailMerge.Name = "pnlMailMerge";
            this.pnlMailMerge.Size = new System.Drawing.Size(160, 298);
            this.pnlMailMerge.TabIndex = 7;
            // 
            // ctrMailMerge
            // 
            this.ctrMailMerge.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ctrMailMerge.Location = new System.Drawing.Point(0, 0);
            this.ctrMailMerge.Name = "ctrMailMerge";
            this.ctrMailMerge.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.ctrMailMerge.Panel1.Controls.Add(this.tabctrlMailMerge);
            this.ctrMailMerge.Panel1.Controls.Add(this.tbrMailMerge);
            this.ctrMailMerge.Panel2.Controls.Add(this.ppgMailMerge);
            this.ctrMailMerge.Size = new System.Drawing.Size(160, 298);
            this.ctrMailMerge.SplitterDistance = 145;
            this.ctrMailMerge.TabIndex = 0;
            // 
            // tabctrlMailMerge
            // 
            this.tabctrlMailMerge.Controls.Add(this.tabFields);
            this.tabctrlMailMerge.Controls.Add(this.tabBlocks);
            this.tabctrlMailMerge.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tabctrlMailMerge.Location = new System.Drawing.Point(0, 25);
            this.tabctrlMailMerge.Name = "tabctrlMailMerge";
            this.tabctrlMailMerge.SelectedIndex = 0;
            this.tabctrlMailMerge.Size = new System.Drawing.Size(160, 120);
            this.tabctrlMailMerge.TabIndex = 2;
            // 
            // tabFields
            // 
            this.tabFields.Controls.Add(this.trvFields);
            this.tabFields.Location = new System.Drawing.Point(4, 22);
            this.tabFields.Name = "tabFields";
            this.tabFields.Size = new System.Drawing.Size(152, 94);
            this.tabFields.TabIndex = 0;
            this.tabFields.Text = "Fields";
            this.tabFields.UseVisualStyleBackColor = true;
            // 
            // trvFields
            // 
            this.trvFields.Dock = System.Windows.Forms.DockStyle.Fill;
            this.trvFields.HideSelection = false;
            this.trvFields.Location = new System.Drawing.Point(0, 0);
            this.trvFields.Name = "trvFields";
            this.trvFields.Size = new System.Drawing.Size(152, 94);
            this.trvFields.TabIndex = 3;
            this.trvFields.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.trvFields_AfterSelect);
            this.trvFields.NodeMouseClick += new System.Windows.Forms.TreeNodeMouseClickEventHandler(this.trvFields_NodeMouseClick);
            this.trvFields.KeyDown += new System.Windows.Forms.KeyEventHandler(this.trvFields_KeyDown);
            // 
            // tabBlocks
            // 
            this.tabBlocks.Controls.Add(this.trvBlocks);
            this.tabBlocks.Location = new System.Drawing.Point(4, 22);
            this.tabBlocks.Name = "tabBlocks";
            this.tabBlocks.Size = new System.Drawing.Size(152, 94);
            this.tabBlocks.TabIndex = 1;
            this.tabBlocks.Text = "Blocks";
            this.tabBlocks.UseVisualStyleBackColor = true;
            // 
            // trvBlocks
            // 
            this.trvBlocks.Dock = System.Windows.Forms.DockStyle.Fill;
            this.trvBlocks.HideSelection = false;
            this.trvBlocks.Location = new System.Drawing.Point(0, 0);
            this.trvBlocks.Name = "trvBlocks";
            this.trvBlocks.Size = new System.Drawing.Size(152, 94);
            this.trvBlocks.TabIndex = 0;
            this.trvBlocks.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.trvBlocks_AfterSelect);
            // 
            // tbrMailMerge
            // 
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
            this.tbbInsert.Click += new System.EventHandler(this.tbbInsert_Click);
            // 
            // tbbRemove
            // 
            this.tbbRemove.Image = global::TXTemplateDesigner.Properties.Resources.delete;
            this.tbbRemove.Name = "tbbRemove";
            this.tbbRemove.Size = new System.Drawing.Size(66, 22);
            this.tbbRemove.Text = "Remove";
            this.tbbRemove.Click += new System.EventHandler(this.tbbRemove_Click);
            // 
            // ppgMailMerge
            // 
            this.ppgMailMerge.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ppgMailMerge.Location = new System.Drawing.Point(0, 0);
            this.ppgMailMerge.Name = "ppgMailMerge";
            this.ppgMailMerge.Size = new System.Drawing.Size(160, 149);
            this.ppgMailMerge.TabIndex = 1;
            this.ppgMailMerge.PropertyValueChanged += new System.Windows.Forms.PropertyValueChangedEventHandler(this.ppgMailMerge_PropertyValueChanged);
            // 
            // btnClose
            // 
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
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // lblMailMerge
            // 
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
            // 
            // PanelMailMerge
            // 
            this.Controls.Add(this.btnClose);
            this.Controls.Add(this.pnlMailMerge);
            this.Controls.Add(this.lblMailMerge);
            this.Name = "PanelMailMerge";
            this.Size = new System.Drawing.Size(160, 320);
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
        }

        #endregion
    }
}
