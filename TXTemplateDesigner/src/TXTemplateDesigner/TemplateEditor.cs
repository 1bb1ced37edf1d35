/*
 * Hosts a TX Text Control editor as a WinForms user control for designing mail-merge templates,
 * and keeps its own model of what the document holds. That model has two parts: merge fields
 * (application fields whose type name is MERGEFIELD) and merge blocks (pairs of document targets
 * named "BlockStart_<name>" and "BlockEnd_<name>"). Events from the text control update the
 * current field, block, text frame and header/footer, and they invoke command objects that rebuild
 * the field and block lists and drive the designer window. The SelectedBlock and SelectedField
 * setters each clear the other. The _bSelecting flag stops a field from being selected while a
 * mouse or Shift selection is in progress, and _bLoading stops SelectField from running during
 * Open. Files are loaded in a format chosen from the file extension, saved in the format chosen
 * from the save dialog's filter index, and toolbar and context-menu items are enabled from the
 * current caret and selection state.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using TXTextControl;
using TXTemplateDesigner.Commands;
using TXTemplateDesigner.MailMerge;
using System.Collections.Generic;
using TXTemplateDesigner.Properties;

namespace TXTemplateDesigner
{
    /// <summary>
    /// User control that owns the TextControl "tx", its rulers, button bar and status bar, two
    /// toolbars, a context menu and two mini editors that float over the document.
    /// </summary>
    class TemplateEditor : UserControl
    {
        #region Constants

        /// <summary>
        /// The order of the four entries matters: SaveAs maps FilterIndex 1 to 4 to these formats
        /// in this order. The drag-and-drop handlers accept a file only if its lower-cased
        /// extension appears here in the form "(*.ext)".
        /// </summary>
        public const string FileFormatFilter = "MS Word (*.docx)|*.docx|MS Word 97-2003 (*.doc)|*.doc|Rich Text Format (*.rtf)|*.rtf|TX Template (*.txd)|*.txd";

        #endregion

        #region Private fields

        private IContainer components;
        /// <summary>
        /// Path of the current template, or "" for a new file. Save writes directly only when this
        /// is a rooted path, and Title shows only the part after the last backslash.
        /// </summary>
        private string _strFilename;
        /// <summary>
        /// Stream format used by Save. Open sets it from the file extension, and SaveAs sets it
        /// from the chosen filter, restoring the previous value if saving fails.
        /// </summary>
        private StreamType _stypeFormat;
        private bool _bIsNewFile;
        private bool _bHasChanged;
        /// <summary>
        /// True while a mouse button or the Shift key is held down in tx. tx_TextFieldEntered
        /// ignores fields entered during such a selection.
        /// </summary>
        private bool _bSelecting;

        /// <summary>
        /// Wrappers for the MERGEFIELD application fields in the current context, rebuilt in place
        /// by UpdateApplicationFields. The list object itself is never replaced, so the
        /// ApplicationFields accessor always returns this same instance.
        /// </summary>
        private List<MailMerge.ApplicationField> _lstApplicationFields;
        /// <summary>
        /// Blocks found by pairing start and end targets, rebuilt in place by UpateMergeBlocks.
        /// </summary>
        private List<MergeBlock> _lstMergeBlocks;
        /// <summary>
        /// Set through BlockMarker, which stores a marker only if IsBlockMarkerValid accepts it and
        /// otherwise stores null.
        /// </summary>
        private MergeBlockMarker _marker;
        private MergeBlock _selectedBlock;
        private MailMerge.ApplicationField _selectedField;
        /// <summary>
        /// Text frame reported by TextFrameActivated. It is cleared on a click or on deactivation,
        /// after which SelectedTextFrame asks tx for the frame instead.
        /// </summary>
        private TextFrame _selectedTextFrame;
        private HeaderFooter _selectedHeaderFooter;
        /// <summary>
        /// Both mini editors are children of tx and stay hidden until ShowMiniEditor shows one of
        /// them.
        /// </summary>
        private MiniBlockEditor _blockEditor;
        private MiniFieldEditor _fieldEditor;
        /// <summary>
        /// True only while Open runs tx.Load. It is reset in a finally block, so it is reset even
        /// when the load fails.
        /// </summary>
        private bool _bLoading;
        private TXTextControl.TextControl tx;
        private TXTextControl.ButtonBar txButtonBar;
        private TXTextControl.RulerBar txRulerBarX;
        private TXTextControl.StatusBar txStatusBar;
        private TXTextControl.RulerBar txRulerBarY;
        private SaveFileDialog dlgSaveFile;
        private ContextMenuStrip cmTemplateEditor;
        private ToolStripMenuItem cmiCut;
        private ToolStripMenuItem cmiCopy;
        private ToolStripMenuItem cmiPaste;
        private ToolStrip tbrMain;
        private ToolStripButton tbbUndo;
        private ToolStripButton tbbRedo;
        private ToolStripSeparator toolStripSeparator2;
        private ToolStripButton tbbCut;
        private ToolStripButton tbbCopy;
        private ToolStripButton tbbPaste;
        private ToolStrip tbrAux;
        private ToolStripButton tbbInsertTable;
        private ToolStripButton tbbRemoveTable;
        private ToolStripSeparator toolStripSeparator1;
        private ToolStripButton tbbInsertRowBelow;
        private ToolStripButton tbbInsertRowAbove;
        private ToolStripButton tbbInsertColumnRight;
        private ToolStripButton tbbInsertColumnLeft;
        private ToolStripSeparator toolStripSeparator3;
        private ToolStripButton tbbDeleteRows;
        private ToolStripButton tbbDeleteColumns;
        private ToolStripButton tbbTableProperties;
        private ToolStripSeparator toolStripSeparator4;
        private ToolStripButton tbbInsertImage;
        private ToolStripButton tbbInsertTextFrame;
        private ToolStripButton tbbFind;
        private ToolStripMenuItem cmiFormatField;
        private ToolStripSeparator cmiSeparator1;
        private ToolStripMenuItem cmiFormatTable;
        private ToolStripMenuItem cmiFormatTextFrame;
        private ToolStripMenuItem cmiFormatImage;

        #endregion

        #region Constructor

        /// <summary>
        /// Sets up an empty new-file state, creates empty lists and hosts the hidden mini editors
        /// inside tx.
        /// </summary>
        public TemplateEditor()
        {
            // Must run first: it creates tx, which the mini editors are added to below.
            InitializeComponent();


            // Setup file properties
            _strFilename = "";
            _bIsNewFile = true;
            _bHasChanged = false;
            _bLoading = false;

            // Init lists
            _lstApplicationFields = new List<MailMerge.ApplicationField>();
            _lstMergeBlocks = new List<MergeBlock>();

            // Init block marker
            _marker = null;

            // Init block editor
            _blockEditor = new MiniBlockEditor(this);
            _fieldEditor = new MiniFieldEditor(this);
            _blockEditor.Visible = false;
            _fieldEditor.Visible = false;
            // Adding the editors to tx.Controls places them over the document area, so that Show
            // and Hide only toggle their visibility.
            this.tx.Controls.Add(_blockEditor);
            this.tx.Controls.Add(_fieldEditor);
        }

        #endregion

        #region Setup

        /// <summary>
        /// Connects the bars created in InitializeComponent to tx, forces tx's handle to be
        /// created, then makes a header or footer activate on a single click or a double click and
        /// hides header/footer frames.
        /// </summary>
        private void TemplateEditor_Load(object sender, EventArgs e)
        {
            tx.ButtonBar = txButtonBar;
            tx.RulerBar = txRulerBarX;
            tx.VerticalRulerBar = txRulerBarY;
            tx.StatusBar = txStatusBar;

            tx.CreateControl();
            
            tx.HeaderFooterActivationStyle = HeaderFooterActivationStyle.ActivateDblClk | HeaderFooterActivationStyle.ActivateClick;
            tx.HeaderFooterFrameStyle = HeaderFooterFrameStyle.HideAll;
        }

        #region Accessors

        /// <summary>
        /// Returns the underlying TXTextcontrol instance.
        /// </summary>
        public TXTextControl.TextControl TX
        {
            get { return tx; }
        }

        /// <summary>
        /// Returns the current Graphics object.
        /// </summary>
        public System.Drawing.Graphics Graphics
        {
            // Returns a new Graphics object for tx on every call, and the caller must dispose it,
            // as ScrollToInput does with a using block.
            get { return tx.CreateGraphics(); }
        }

        /// <summary>
        /// The list of application fields currently in the document.
        /// </summary>
        public ICollection<MailMerge.ApplicationField> ApplicationFields
        {
            // Returns the live list rather than a copy, so holders of this reference see every
            // rebuild done by UpdateApplicationFields.
            get { return _lstApplicationFields; }
        }

        /// <summary>
        /// The list of merge blocks currently in the document.
        /// </summary>
        public ICollection<MergeBlock> MergeBlocks
        {
            get { return _lstMergeBlocks; }
        }

        /// <summary>
        /// Gets or sets a new blockmarker
        /// </summary>
        public MergeBlockMarker BlockMarker
        {
            get { return _marker; }
            set
            {
                // A null marker and a marker rejected by IsBlockMarkerValid both clear the stored
                // marker. Note that validation moves the caret and ends by selecting the range
                // from marker.Start - 1 to marker.End.
                if (value != null && IsBlockMarkerValid(value))
                {
                    _marker = value;
                }
                else
                {
                    _marker = null;
                }
            }
        }

        /// <summary>
        /// The list of names of merge blocks currently in the document.
        /// </summary>
        public ICollection<string> BlockNames
        {
            get
            {
                // Builds a fresh list on every call, holding the block names in MergeBlocks order.
                List<string> list = new List<string>();
                foreach (MergeBlock block in this.MergeBlocks)
                {
                    list.Add(block.Name);
                }
                return list;
            }
        }

        /// <summary>
        /// Gets a value indicating whether the mini editor is visible
        /// </summary>
        public bool IsMiniEditorVisible
        {
            // True if either the block editor or the field editor is shown.
            get { return _blockEditor.Visible || _fieldEditor.Visible; }
        }

        /// <summary>
        /// Gets or sets the currently selected merge block
        /// </summary>
        public MergeBlock SelectedBlock
        {
            get { return _selectedBlock; }
            set
            {
                // Clears the selected field first, which also hides the field editor if it is
                // visible, so a block and a field are never selected together through these
                // setters.
                this.DeselectField();
                _selectedBlock = value;
            }
        }

        /// <summary>
        /// Gets or sets the currently selected application field
        /// </summary>
        public MailMerge.ApplicationField SelectedField
        {
            get { return _selectedField; }
            set
            {
                // Clears the block first. Setting null stops here, while a non-null field also
                // triggers a rebuild of the field lists.
                this.DeselectBlock();
                _selectedField = value;

                if (_selectedField == null)
                {
                    return;
                }

                // Update lists
                new UpdateFieldLists().Invoke();
            }
        }

        /// <summary>
        /// Gets the currently selected HeaderFooter
        /// </summary>
        public HeaderFooter SelectedHeaderFooter
        {
            get { return _selectedHeaderFooter; }
        }

        /// <summary>
        /// Gets the currently selected TextFrame
        /// </summary>
        public TextFrame SelectedTextFrame
        {
            get
            {
                // Prefers the frame cached from TextFrameActivated; otherwise it asks tx for the
                // frame at the caret. Any exception from that query is treated as no frame.
                try
                {
                    if (_selectedTextFrame != null)
                    {
                        return _selectedTextFrame;
                    }
                    else
                    {
                        return tx.TextFrames.GetItem();
                    }
                }
                catch
                {
                    return null;
                }
            }
        }

        /// <summary>
        /// Gets a value indicating whether the templatefile is brand new
        /// </summary>
        public bool IsNewFile
        {
            get { return this._bIsNewFile; }
            protected set { this._bIsNewFile = value; }
        }

        /// <summary>
        /// Gets or sets a value indicating whether the templatefile has changes.
        /// </summary>
        public bool HasChanged
        {
            get { return this._bHasChanged; }
            internal set { this._bHasChanged = value; }
        }

        /// <summary>
        /// Gets or sets the filename of the templatefile
        /// </summary>
        public string Filename
        {
            get { return this._strFilename; }
            set { this._strFilename = value; }
        }

        /// <summary>
        /// Gets the title of the templatefile (filename+changed status)
        /// </summary>
        public string Title
        {
            get
            {
                // Takes the last backslash-separated segment and adds "*" when there are unsaved
                // changes; for example "C:\docs\letter.docx" with changes gives "letter.docx*". An
                // empty filename gives "" or "*".
                return Filename.Split('\\').GetValue(Filename.Split('\\').Length - 1).ToString() + (HasChanged ? "*" : "");
            }
        }

        #endregion

        #region GUI States

        /// <summary>
        /// Refreshes the enabled and visible state of the controls for the event named in pEvent.
        /// Only "cmTemplateEditor" touches the context-menu items; every call updates the toolbar
        /// buttons and then the designer's title.
        /// </summary>
        public void AdaptGuiState(string pEvent)
        {
            switch (pEvent)
            {
                case "cmTemplateEditor":
                    this.cmiCut.Enabled = CanCopy;
                    this.cmiCopy.Enabled = CanCopy;
                    this.cmiPaste.Enabled = CanPaste;
                    this.cmiFormatField.Visible = (this.SelectedField != null);
                    this.cmiFormatTable.Visible = this.IsInsideTable;
                    this.cmiFormatImage.Visible = this.IsImageSelected;
                    try
                    {
                        // Querying the text frame at the caret can throw, and a failure is treated
                        // as no frame, which hides the item.
                        this.cmiFormatTextFrame.Visible = (this.tx.TextFrames.GetItem() != null);
                    }
                    catch
                    {
                        this.cmiFormatTextFrame.Visible = false;
                    }
                    // The separator is shown only when at least one of the four format items below
                    // it is visible.
                    this.cmiSeparator1.Visible = (this.cmiFormatField.Visible || this.cmiFormatTable.Visible || this.cmiFormatTextFrame.Visible || this.cmiFormatImage.Visible);
                    break;
            }

            this.tbbUndo.Enabled = CommandHistory.Instance.CanUndo;
            this.tbbRedo.Enabled = CommandHistory.Instance.CanRedo;
            this.tbbFind.Enabled = !this.IsEmpty;
            this.tbbCut.Enabled = this.CanCopy;
            this.tbbCopy.Enabled = this.CanCopy;
            this.tbbPaste.Enabled = this.CanPaste;
            this.tbbInsertTable.Enabled = this.CanAddTable;
            this.tbbRemoveTable.Enabled = this.IsInsideTable;
            this.tbbTableProperties.Enabled = this.IsInsideTable;
            this.tbbInsertRowBelow.Enabled = this.CanAddTableRow;
            this.tbbInsertRowAbove.Enabled = this.CanAddTableRow;
            this.tbbInsertColumnRight.Enabled = this.CanAddTableColumn;
            this.tbbInsertColumnLeft.Enabled = this.CanAddTableColumn;
            this.tbbDeleteRows.Enabled = this.CanRemoveTableRows;
            this.tbbDeleteColumns.Enabled = this.CanRemoveTableColumns;
            this.tbbInsertTextFrame.Enabled = this.CanAddTextFrame;

            TemplateDesigner.Instance.SetTitle();
        }

        /// <summary>
        /// Gets a value indicating whether the TextControl contains any text
        /// </summary>
        public bool IsEmpty
        {
            get
            {
                // The editor counts as empty when tx holds no text at all, and Find is disabled in
                // that case.
                return tx.Text == string.Empty;
            }
        }

        /// <summary>
        /// Gets a value indicating whether the input position is within a block
        /// </summary>
        public bool IsInsideBlock
        {
            get
            {
                // A caret counts as inside a block from one character before the start target
                // through the end target's position, both ends included. For a start target at 10
                // and an end target at 20, positions 9 to 20 match.
                int pos = this.TX.InputPosition.TextPosition;
                foreach (MergeBlock block in MergeBlocks)
                {
                    if ((block.Start.Start - 1) <= pos && pos <= block.End.Start)
                    {
                        return true;
                    }
                }
                return false;
            }
        }

        /// <summary>
        /// Gets a value indicating whether the input position is within a field
        /// </summary>
        public bool IsInsideField
        {
            get
            {
                // Depends only on the selected field, not on the caret, so it is true for as long
                // as a field stays selected.
                return this.SelectedField != null;
            }
        }

        /// <summary>
        /// Gets a value indicating whether the input position is within a table (actually within a cell)
        /// </summary>
        public bool IsInsideTable
        {
            // True whenever tx reports a table at the caret.
            get { return this.TX.Tables.GetItem() != null; }
        }

        /// <summary>
        /// Gets a value indicating whether the input position is within a text frame
        /// </summary>
        public bool IsInsideTextFrame
        {
            get { return this.SelectedTextFrame != null; }
        }

        /// <summary>
        /// Gets a value indicating whether the input position is within a headerfooter
        /// </summary>
        public bool IsInsideHeaderFooter
        {
            get { return this.SelectedHeaderFooter != null; }
        }

        /// <summary>
        /// Gets a value indicating whether the input position is within a list
        /// </summary>
        public bool IsInsideList
        {
            get { return this.tx.ListFormat.Type != ListType.None; }
        }

        /// <summary>
        /// Gets a value indicating whether the input position is within a list at its min level
        /// </summary>
        public bool IsListLevelAtMin
        {
            // Level 1 is treated as the lowest list level and level 10 as the highest.
            get { return this.tx.ListFormat.Level == 1; }
        }

        /// <summary>
        /// Gets a value indicating whether the input position is within a list at its max level
        /// </summary>
        public bool IsListLevelAtMax
        {
            get { return this.tx.ListFormat.Level == 10; }
        }
        /// <summary>
        /// Gets a value indicating whether the input position is within a bulleted list
        /// </summary>
        public bool IsListBulleted
        {
            get { return this.tx.ListFormat.Type == ListType.Bulleted; }
        }

        /// <summary>
        /// Gets a value indicating whether the input position is within a numbered list of the given number format
        /// </summary>
        public bool IsListNumberFormat(NumberFormat nf)
        {
            // Requires a numbered list and an exact match of the number format, so a bulleted list
            // never matches.
            return this.IsInsideList && this.tx.ListFormat.Type == ListType.Numbered && this.tx.ListFormat.NumberFormat == nf;
        }

        /// <summary>
        /// Gets a value indicating whether the selection-clipboard can be used at the moment
        /// </summary>
        public bool CanCopy
        {
            get { return this.tx.CanCopy; }
        }

        /// <summary>
        /// Gets a value indicating whether the clipboard can be pasted at the moment
        /// </summary>
        public bool CanPaste
        {
            get { return this.tx.CanPaste; }
        }

        /// <summary>
        /// Gets a value indicating whether a table can be added at the moment
        /// </summary>
        public bool CanAddTable
        {
            get { return this.tx.Tables.CanAdd; }
        }
        /// <summary>
        /// Gets a value indicating whether a tablecolumn can be added to the current table 
        /// </summary>
        public bool CanAddTableColumn
        {
            // The && short-circuits, so tx.Tables.GetItem() is called again only when a table was
            // found. The same pattern holds for the other table checks below.
            get { return (this.IsInsideTable && this.tx.Tables.GetItem().Columns.CanAdd); }
        }

        /// <summary>
        /// Gets a value indicating whether a tablerow can be added to the current table
        /// </summary>
        public bool CanAddTableRow
        {
            get { return (this.IsInsideTable && this.tx.Tables.GetItem().Rows.CanAdd); }
        }
        /// <summary>
        /// Gets a value indicating whether tablecolumns can be removed from the current table 
        /// </summary>
        public bool CanRemoveTableColumns
        {
            get { return (this.IsInsideTable && this.tx.Tables.GetItem().Columns.CanRemove); }
        }

        /// <summary>
        /// Gets a value indicating whether tablerows can be removed from the current table
        /// </summary>
        public bool CanRemoveTableRows
        {
            get { return (this.IsInsideTable && this.tx.Tables.GetItem().Rows.CanRemove); }
        }

        /// <summary>
        /// Gets a value indicating whether the current table can be split
        /// </summary>
        public bool CanSplitTable
        {
            get { return (this.IsInsideTable && this.tx.Tables.GetItem().CanSplit); }
        }

        /// <summary>
        /// Gets a value indicating whether an image is currently selected
        /// </summary>
        public bool IsImageSelected
        {
            get { return tx.Images.GetItem() != null; }
        }

        /// <summary>
        /// Gets a value indicating whether a text frame can be added at the moment
        /// </summary>
        public bool CanAddTextFrame
        {
            // The same four-condition test guards text frames, sections and page breaks: none may
            // be added inside a block, a selected field, a table or a text frame.
            get { return !(IsInsideBlock || IsInsideField || IsInsideTable || IsInsideTextFrame); }
        }

        /// <summary>
        /// Gets a value indicating whether a section can be added at the moment
        /// </summary>
        public bool CanAddSection
        {
            get { return !(IsInsideBlock || IsInsideField || IsInsideTable || IsInsideTextFrame); }
        }

        /// <summary>
        /// Gets a value indicating whether a page break can be added at the moment
        /// </summary>
        public bool CanAddPageBreak
        {
            get { return !(IsInsideBlock || IsInsideField || IsInsideTable || IsInsideTextFrame); }
        }

        /// <summary>
        /// Gets a value indicating whether a field can be added at the moment
        /// </summary>
        public bool CanAddField
        {
            get
            {
                try
                {
                    // Any exception from querying tx.ApplicationFields is treated as "cannot add".
                    return this.tx.ApplicationFields.CanAdd;
                }
                catch
                {
                }
                return false;
            }
        }

        /// <summary>
        /// Gets a value indicating whether a block can be added at the moment
        /// </summary>
        public bool CanAddBlock
        {
            get
            {
                // Checking Selection, too
                return (SelectionExists && !SelectionIsInBlock && !SelectionContainsBlock && !IsInsideField && !IsInsideTextFrame && !SelectionDoesBreakTable);
            }
        }

        /// <summary>
        /// Gets a value indicating whether the Selection contains text.
        /// </summary>
        protected bool SelectionExists
        {
            get
            {
                return this.TX.Selection.Length > 0;
            }
        }

        /// <summary>
        /// Gets a value indicating whether any part of the Selection is in a merge block
        /// </summary>
        protected bool SelectionIsInBlock
        {
            get
            {
                // Save  current selection
                bool bInBlock = false;
                // An empty selection is never in a block. Otherwise the caret is moved to both
                // ends in turn and tested with IsInsideBlock; for start 5 and length 3, positions
                // 5 and 8 are checked, stopping at the first hit.
                if (!SelectionExists)
                {
                    return bInBlock;
                }
                int start = this.TX.Selection.Start;
                int length = this.TX.Selection.Length;

                // Check block at start and end positions
                foreach (int pos in new int[] { start, start + length })
                {
                    if (this.TX.InputPosition.TextPosition != pos)
                    {
                        this.TX.InputPosition = new InputPosition(pos);
                    }
                    if (IsInsideBlock)
                    {
                        bInBlock = true;
                    }
                    if (bInBlock)
                    {
                        break;
                    }
                }

                // Restore selection
                if (this.TX.Selection.Start != start)
                {
                    this.TX.Selection.Start = start;
                }
                if (this.TX.Selection.Length != length)
                {
                    this.TX.Selection.Length = length;
                }

                return bInBlock;
            }
        }

        /// <summary>
        /// Gets a value indicating whether the Selection contains the start of a merge block
        /// </summary>
        protected bool SelectionContainsBlock
        {
            get
            {
                // Pure position arithmetic that does not move the caret: true if any block's start
                // target lies in the range from start to start + length, both ends included. Only
                // start targets are checked.
                bool bInBlock = false;
                if (!SelectionExists)
                {
                    return bInBlock;
                }

                // Check if any block.start is in selection
                int length = this.TX.Selection.Length;
                int start = this.TX.Selection.Start;
                int end = start + length;

                int blockStart;
                foreach (MergeBlock block in MergeBlocks)
                {
                    blockStart = block.Start.Start;
                    if (start <= blockStart && blockStart <= end)
                    {
                        bInBlock = true;
                        break;
                    }
                }

                return bInBlock;
            }
        }

        /// <summary>
        /// Gets a value indicating whether the selection goes beyond the bounds of the current table
        /// </summary>
        public bool SelectionDoesBreakTable
        {
            // Moves the caret to the selection's start and then to its end. If an end lies in a
            // table cell, it must sit exactly at the position before the cell's start, in column
            // 1; otherwise the selection breaks the table. When both ends are in tables, their IDs
            // must also match. The selection is restored afterwards.
            get
            {
                // Save  current selection
                bool bTableBreaks = false;
                if (!SelectionExists)
                {
                    return bTableBreaks;
                }
                int Length = this.TX.Selection.Length;
                int Start = this.TX.Selection.Start;
                int End = Start + Length;

                Table tableL = null;
                Table tableR = null;
                // Check first char of selection
                this.TX.InputPosition = new InputPosition(Start);
                if (IsInsideTable)
                {
                    tableL = this.TX.Tables.GetItem();
                    TableCell cellL = tableL.Cells.GetItem();
                    if (cellL != null)
                    {
                        // An end inside a table passes only when the cell is in column 1 and the
                        // end equals cell.Start - 1, that is, the selection begins exactly at the
                        // start of a first-column cell.
                        if (cellL.Column != 1 || Start != (cellL.Start - 1))
                        {
                            bTableBreaks = true;
                        }
                    }
                }
                if (!bTableBreaks)
                {
                    // Check last char of selection
                    this.TX.InputPosition = new InputPosition(End);
                    if (IsInsideTable)
                    {
                        tableR = this.TX.Tables.GetItem();
                        TableCell cellR = tableR.Cells.GetItem();
                        if (cellR != null)
                        {
                            if (cellR.Column != 1 || End != (cellR.Start - 1))
                            {
                                bTableBreaks = true;
                            }
                        }
                    }
                }

                // Check if Tables are identical
                if (!bTableBreaks && tableL != null && tableR != null)
                {
                    if (tableL.ID == 0)
                    {
                        tableL.ID = this.GetTableId();
                    }
                    bTableBreaks = !(tableL.ID == tableR.ID);
                }

                // Restore selection
                if (this.TX.Selection.Start != Start)
                {
                    this.TX.Selection.Start = Start;
                }
                if (this.TX.Selection.Length != Length)
                {
                    this.TX.Selection.Length = Length;
                }

                return bTableBreaks;
            }
        }

        /// <summary>
        /// Draws a random ID from 10 to short.MaxValue - 1 (Next(32757) yields 0 to 32756, plus
        /// 10). If tx already has a table with that ID, it draws again recursively.
        /// </summary>
        protected int GetTableId()
        {
            Random rand = new Random();
            int ID = rand.Next(short.MaxValue - 10) + 10;
            if (this.TX.Tables.GetItem(ID) == null)
            {
                return ID;
            }
            else
            {
                return this.GetTableId();
            }
        }
        #endregion

        #endregion

        #region Mini-Editor
        /// <summary>
        /// Shows appropriate mini-editor in the current field or block
        /// </summary>
        public void ShowMiniEditor()
        {
            // Does nothing when the ShowMiniEditor setting is off or when a header/footer or text
            // frame is active. Otherwise it hides both editors and shows the block editor if a
            // block is selected, or else the field editor if a field is selected.
            if (!Settings.Default.ShowMiniEditor || this.IsInsideHeaderFooter || this.IsInsideTextFrame)
            {
                return;
            }
            this.HideMiniEditor();
            if (this.SelectedBlock != null)
            {
                this._blockEditor.Show();
                return;
            }
            if (this.SelectedField != null)
            {
                this._fieldEditor.Show();
            }
        }

        /// <summary>
        /// Focuses the visible mini editor, if any
        /// </summary>
        public void FocusMiniEditor()
        {
            // The block editor takes precedence, matching the order used in ShowMiniEditor.
            if (this._blockEditor.Visible)
            {
                this._blockEditor.Focus();
                return;
            }
            if (this._fieldEditor.Visible)
            {
                this._fieldEditor.Focus();
            }
        }

        /// <summary>
        /// Hides any mini-editors
        /// </summary>
        public void HideMiniEditor()
        {
            // Hides whichever editor is visible. Outside headers, footers and text frames it then
            // refreshes tx and gives it focus, so that typing returns to the document.
            if (this._blockEditor.Visible)
            {
                this._blockEditor.Hide();
            }
            if (this._fieldEditor.Visible)
            {
                this._fieldEditor.Hide();
            }
            if (this.IsInsideHeaderFooter || this.IsInsideTextFrame)
            {
                return;
            }
            // Editor needs focus for further action
            this.TX.Refresh();
            this.TX.Focus();
        }

        #endregion

        #region Access events
        /// <summary>
        /// Marks the template dirty and appends "*" to the parent's text only once. It relies on
        /// Parent being set, then lets the designer window refresh its own GUI state.
        /// </summary>
        private void tx_Changed(object sender, EventArgs e)
        {
            _bHasChanged = true;
            if (!this.Parent.Text.EndsWith("*"))
            {
                this.Parent.Text += "*";
            }
            TemplateDesigner.Instance.AdaptGuiState("txChanged");
        }

        private void tx_Click(object sender, EventArgs e)
        {
            // A click clears the cached text frame, so SelectedTextFrame falls back to querying tx
            // for the frame at the caret.
            _selectedTextFrame = null;
            new UpdateFieldLists().Invoke();
        }

        private void tx_TextFrameActivated(object sender, TextFrameEventArgs e)
        {
            new DeselectField().Invoke();
            this._selectedTextFrame = e.TextFrame;
            new UpdateFieldLists().Invoke();
        }

        /// <summary>
        /// Deactivation is ignored when tx no longer has focus, so the frame stays selected when
        /// focus moves to another control.
        /// </summary>
        private void tx_TextFrameDeactivated(object sender, TextFrameEventArgs e)
        {
            if (!this.TX.ContainsFocus)
            {
                return;
            }
            new DeselectField().Invoke();
            this._selectedTextFrame = null;
            new UpdateFieldLists().Invoke();
        }

        private void tx_HeaderFooterActivated(object sender, HeaderFooterEventArgs e)
        {
            new DeselectField().Invoke();
            this._selectedHeaderFooter = e.HeaderFooter;
            new UpdateFieldLists().Invoke();
        }

        /// <summary>
        /// Same rule as for text frames: the header/footer stays selected while focus is outside
        /// tx.
        /// </summary>
        private void tx_HeaderFooterDeactivated(object sender, HeaderFooterEventArgs e)
        {
            if (!this.TX.ContainsFocus)
            {
                return;
            }
            new DeselectField().Invoke();
            this._selectedHeaderFooter = null;
            new UpdateFieldLists().Invoke();
        }

        /// <summary>
        /// Loads a template file.
        /// </summary>
        /// <param name="pFilename"></param>
        /// <returns></returns>
        public bool Open(string pFilename)
        {
            // Loads the named file into tx. Unsaved changes are offered for saving first: Cancel
            // aborts with false, Yes runs SaveTemplate, and No continues without saving.
            if (this.HasChanged)
            {
                // offer to save the mess
                DialogResult res = MessageBox.Show("Save changes to " + this.Title + "?", "TX Template Designer", MessageBoxButtons.YesNoCancel);
                switch (res)
                {
                    case DialogResult.Cancel:
                        return false;

                    case DialogResult.Yes:
                        new SaveTemplate().Invoke();
                        break;
                }
            }

            LoadSettings ls = new LoadSettings();
            // Asks the loader to import fields of every supported format as application fields, so
            // that merge fields in any of the file types become available.
            ls.ApplicationFieldFormat = ApplicationFieldFormat.All;

            // The format is picked from the file ending in any case and kept for later Save calls.
            // Any other ending, such as ".txd", loads in the internal format.
            if (pFilename.ToLower().EndsWith("docx"))
                this._stypeFormat = StreamType.WordprocessingML;
            else if (pFilename.ToLower().EndsWith("doc"))
                this._stypeFormat = StreamType.MSWord;
            else if (pFilename.ToLower().EndsWith("rtf"))
                this._stypeFormat = StreamType.RichTextFormat;
            else
                this._stypeFormat = StreamType.InternalUnicodeFormat;

            try
            {
                // Setting the flag before loading keeps tx_TextFieldEntered from invoking
                // SelectField for fields met while the document loads.
                this._bLoading = true;
                this.tx.Load(pFilename, this._stypeFormat, ls);
                _strFilename = pFilename;
                // Reset after the load so that a Changed event fired while loading does not leave
                // the fresh document marked as modified.
                HasChanged = false;
                IsNewFile = false;
                TemplateDesigner.Instance.SetTitle();

                new UpdateFieldLists().Invoke();
                new UpdateBlockLists().Invoke();

                // Only reasonable selection is at position 0
                if (this.SelectedField != null)
                {
                    this._selectedField = null;
                    this.tx.InputPosition = new InputPosition(0, TextFieldPosition.OutsideTextField);
                }
            }
            catch (Exception e)
            {
                // On failure the filename is cleared and false is returned. The finally block
                // still resets _bLoading.
                _strFilename = "";
                TemplateDesigner.Instance.ErrorMessage("There was an error loading the document", e);
                return false;
            }
            finally
            {
                this._bLoading = false;
            }
            return true;
        }
        private void TemplateEditor_DragDrop(object sender, DragEventArgs e)
        {
            // Opens each dropped file whose extension appears in FileFormatFilter. A new template
            // is created first unless the current one is still new, and the file is opened on
            // whatever editor the designer holds afterwards. A failed open closes that template.
            // Field panels are refreshed once at the end.
            string[] files = (string[])e.Data.GetData(DataFormats.FileDrop);
            foreach (string filename in files)
            {
                // The extension, in lower case, must stand in the filter string as "(*.ext)".
                if (TemplateEditor.FileFormatFilter.Contains("(*" + System.IO.Path.GetExtension(filename).ToLower() + ")"))
                {
                    if (!this.IsNewFile)
                    {
                        new CreateNewTemplate().Invoke();
                    }
                    if (!TemplateDesigner.Instance.TemplateEditor.Open(filename))
                    {
                        new CloseTemplate().Invoke();
                    }
                }
            }
            new UpdateFieldPanels().Invoke();
        }

        private void TemplateEditor_DragEnter(object sender, DragEventArgs e)
        {
            // Starts from None and switches to Copy if any dropped file has a supported extension.
            // For example, "A.DOCX" becomes ".docx", and "(*.docx)" is found in the filter.
            e.Effect = DragDropEffects.None;
            if (e.Data.GetDataPresent(DataFormats.FileDrop))
            {
                string[] files = (string[])e.Data.GetData(DataFormats.FileDrop);
                foreach (string filename in files)
                {
                    if (TemplateEditor.FileFormatFilter.Contains("(*" + System.IO.Path.GetExtension(filename).ToLower() + ")"))
                    {
                        e.Effect = DragDropEffects.Copy;
                    }
                }
            }
        }

        /// <summary>
        /// Saves a Template. 
        /// </summary>
        /// <returns>Returns True if the file has been saved.</returns>
        public bool Save()
        {
            // Returns true only when the file was written. Both the direct path and the SaveAs
            // path end by refreshing the title and the GUI state.
            bool success;
            // Only a full path is saved to directly. A bare name, as for a new file, goes through
            // SaveAs.
            if (System.IO.Path.IsPathRooted(this._strFilename))
            {
                try
                {
                    tx.Save(this._strFilename, this._stypeFormat);
                    HasChanged = false;
                    IsNewFile = false;
                    success = true;
                }
                catch (Exception e)
                {
                    // On failure HasChanged and IsNewFile keep their values and the error is
                    // shown.
                    success = false;
                    TemplateDesigner.Instance.ErrorMessage("There was an error saving the document", e);
                }
            }
            else
            {
                success = this.SaveAs();
            }

            TemplateDesigner.Instance.SetTitle();
            TemplateDesigner.Instance.AdaptGuiState("Save");
            return success;
        }

        /// <summary>
        /// Saves a Template using the Save File Dialog.
        /// </summary>
        /// <returns>Returns True if the file has been saved.</returns>
        public bool SaveAs()
        {
            dlgSaveFile.Filter = FileFormatFilter;
            // Proposes the current name without its last extension, so "report.docx" becomes
            // "report". A name without a dot, including "", is used as it is.
            dlgSaveFile.FileName = (Filename.Contains(".")) ? Filename.Substring(0, Filename.LastIndexOf(".")) : Filename;
            DialogResult dr = dlgSaveFile.ShowDialog();
            // Cancelling returns false before any state is touched.
            if (dr == DialogResult.Cancel)
            {
                return false;
            }

            StreamType styp = this._stypeFormat;
            string pFilename = this._strFilename;
            // FilterIndex is 1-based and follows the entry order in FileFormatFilter. Any other
            // index keeps the current format.
            switch (dlgSaveFile.FilterIndex)
            {
                case 1:
                    this._stypeFormat = StreamType.WordprocessingML;
                    break;

                case 2:
                    this._stypeFormat = StreamType.MSWord;
                    break;

                case 3:
                    this._stypeFormat = StreamType.RichTextFormat;
                    break;

                case 4:
                    this._stypeFormat = StreamType.InternalUnicodeFormat;
                    break;
            }

            // The dialog returns a full path, so the Save call below takes its direct branch
            // instead of coming back here.
            this._strFilename = dlgSaveFile.FileName;
            if (Save())
            {
                return true;
            }

            // A failed save restores the previous format and filename, so a later Save still
            // targets the old file.
            this._stypeFormat = styp;
            this._strFilename = pFilename;
            return false;
        }

        /// <summary>
        /// Update application fields
        /// </summary>
        public void UpdateApplicationFields()
        {
            try
            {
                // Rebuilds the field list from the active context, checked in this order: the
                // selected header/footer, then the text frame, then the main text. An exception at
                // any step leaves the list as far as it was filled and skips the panel and GUI
                // updates.
                this._lstApplicationFields.Clear();
                ApplicationFieldCollection appFields = null;
                if (IsInsideHeaderFooter)
                {
                    appFields = _selectedHeaderFooter.ApplicationFields;
                }
                else if (IsInsideTextFrame)
                {
                    appFields = SelectedTextFrame.ApplicationFields;
                }
                else if (this.tx.ApplicationFields != null)
                {
                    appFields = this.tx.ApplicationFields;
                }
                foreach (TXTextControl.ApplicationField appField in appFields)
                {
                    // Filter merge fields 
                    if (appField.TypeName == "MERGEFIELD")
                    {
                        var af = ApplicationFieldFactory.Instance.Create(appField);
                        this._lstApplicationFields.Add(af);
                    }
                }

                new UpdateFieldPanels().Invoke();
                TemplateDesigner.Instance.AdaptGuiState("UpdateApplicationFields");
            }
            catch
            {
            }
        }

        /// <summary>
        /// Set the selected field/block member variable according to a TextField parameter
        /// </summary>
        private void setSelected(TextField pTextField)
        {
            // A document target counts only while the caret is inside a block, and it selects the
            // block whose name follows the first '_' in the target's name. A merge field selects a
            // new wrapper made by the factory, and any other field changes nothing.
            if (pTextField is DocumentTarget && IsInsideBlock)
            {
                DocumentTarget target = pTextField as DocumentTarget;
                if (target != null)
                {
                    string name = getBlockName(target.TargetName);
                    MergeBlock block = getMergeBlock(name);
                    this._selectedBlock = block;
                }
                return;
            }
            if (pTextField is TXTextControl.ApplicationField)
            {
                TXTextControl.ApplicationField appField = pTextField as TXTextControl.ApplicationField;
                if (appField == null || appField.TypeName != "MERGEFIELD")
                {
                    return;
                }
                MailMerge.ApplicationField field = ApplicationFieldFactory.Instance.Create(appField);
                this._selectedField = field;
            }
        }

        /// <summary>
        /// Sets the selected field to the previous one in TX.ApplicationFields
        /// </summary>
        public void SelectPrevious()
        {
            // IndexOf returns -1 when no listed field matches, so nothing happens then, and
            // nothing happens at index 0 either. For example, at index 2 the field at index 1 is
            // entered and selected.
            int i = this._lstApplicationFields.IndexOf(this.SelectedField);

            // If its not the first i, get previous
            if (i > 0)
            {
                this.EnterField(this._lstApplicationFields[--i].TxApplicationField);
                new SelectField().Invoke();
            }
        }

        /// <summary>
        /// Sets the selected field to the next one in TX.ApplicationFields
        /// </summary>
        public void SelectNext()
        {
            // With three fields, last is 2: index -1 (no match) enters field 0, and index 2 does
            // nothing. An empty list gives last = -1, so nothing happens.
            int i = this._lstApplicationFields.IndexOf(this.SelectedField);
            int last = this._lstApplicationFields.Count - 1;

            // If its not the last i, get next
            if (i < last)
            {
                this.EnterField(this._lstApplicationFields[++i].TxApplicationField);
                new SelectField().Invoke();
            }
        }

        /// <summary>
        /// Deselects the current field
        /// </summary>
        public void DeselectField()
        {
            // Clears only the field. HideMiniEditor runs only when the field editor is shown, and
            // it also returns focus to tx.
            this._selectedField = null;

            if (this._fieldEditor.Visible)
            {
                this.HideMiniEditor();
            }
        }

        /// <summary>
        /// Inserts a new field at the current input position
        /// </summary>
        /// <param name="appField">An ApplicationField that implements IApplicationField</param>
        public void InsertField(MailMerge.ApplicationField appField)
        {
            try
            {
                // The main collection's CanAdd is the gate even when the field goes into a text
                // frame or a header/footer. A frame is reactivated after the insert, and the field
                // lists are rebuilt after any successful add.
                if (tx.ApplicationFields.CanAdd)
                {
                    if (IsInsideTextFrame)
                    {
                        this.SelectedTextFrame.ApplicationFields.Add(appField.TxApplicationField);
                        this.SelectedTextFrame.Activate();
                    }
                    else if (IsInsideHeaderFooter)
                    {
                        this.SelectedHeaderFooter.ApplicationFields.Add(appField.TxApplicationField);
                    }
                    else
                    {
                        tx.ApplicationFields.Add(appField.TxApplicationField);
                    }
                    new UpdateFieldLists().Invoke();
                }
            }
            catch (Exception e)
            {
                TemplateDesigner.Instance.ErrorMessage(e);
            }
        }

        /// <summary>
        /// A newly created field is listed at once by rebuilding the field lists.
        /// </summary>
        private void tx_TextFieldCreated(object sender, TextFieldEventArgs e)
        {
            new UpdateFieldLists().Invoke();
        }

        /// <summary>
        /// Enters a new applicationfield
        /// </summary>
        public void EnterField(TextField pTextField)
        {
            // Places the caret inside the field at its start and scrolls it into view. For
            // application fields it runs SelectField, resets both selections, sets the selection
            // from this field and shows the mini editor.
            tx.InputPosition = new InputPosition(pTextField.Start, TextFieldPosition.InsideTextField);
            this.ScrollToInput();

            if (pTextField is TXTextControl.ApplicationField)
            {
                new TXTemplateDesigner.Commands.SelectField().Invoke();
                this._selectedBlock = null;
                this._selectedField = null;
                this.setSelected(pTextField);
                this.ShowMiniEditor();
            }

            TemplateDesigner.Instance.AdaptGuiState("EnterField");
        }

        /// <summary>
        /// Treats positions, the scroll offset and the converted control height as twips. It
        /// scrolls when the caret is within 1 cm of the top or 1 inch of the bottom of the view,
        /// and puts the caret 1 cm below the new top. Example: top 10000, height 6000; y = 15000 is
        /// at or past 14560, so the view scrolls to 14433.
        /// </summary>
        private void ScrollToInput()
        {
            // Scroll to InputPosition if it's offscreen or close to edge
            using (Graphics gfx = this.Graphics)
            {
                // The DPI is read so the control's pixel height can be turned into twips by
                // Pixels2Twips.
                int iDpiY = (int)gfx.DpiY;
                gfx.Dispose();

                int y = this.TX.InputPosition.Location.Y;
                int margin = 567; // 1cm
                int borderSpace = 1440; // 1 inch
                int txHeight = TemplateDesigner.Pixels2Twips(this.tx.Height, iDpiY);
                int iTxScrollTop = this.TX.ScrollLocation.Y;
                // Detect if input is visible
                if (y <= (iTxScrollTop + margin) || (iTxScrollTop + txHeight - borderSpace) <= y)
                {
                    this.TX.ScrollLocation = new System.Drawing.Point(this.TX.ScrollLocation.X, y - margin);
                }
            }
        }

        private void tx_KeyUp(object sender, KeyEventArgs e)
        {
            // Releasing Shift ends a keyboard selection, so field entry is processed again.
            if (e.KeyCode == Keys.ShiftKey)
            {
                this._bSelecting = false;
            }
        }

        private void tx_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.ShiftKey)
            {
                this._bSelecting = true;
            }
        }

        /// <summary>
        /// Any mouse press starts a possible drag selection, and the release below ends it.
        /// </summary>
        private void tx_MouseDown(object sender, MouseEventArgs e)
        {
            this._bSelecting = true;
        }

        private void tx_MouseUp(object sender, MouseEventArgs e)
        {
            this._bSelecting = false;
        }

        private void tx_TextFieldClicked(object sender, TextFieldEventArgs e)
        {
            // Inside headers, footers and text frames a click clears the selecting flag, which
            // MouseDown has just set, and handles the field as entered. Elsewhere clicks are left
            // to TextFieldEntered.
            if (this.IsInsideHeaderFooter || this.IsInsideTextFrame)
            {
                this._bSelecting = false;
                tx_TextFieldEntered(sender, e);
            }
        }

        private void tx_TextFieldEntered(object sender, TextFieldEventArgs e)
        {
            // Skipped during a mouse or Shift selection and for fields that are not application
            // fields. Otherwise both selections are reset and set from this field; SelectField
            // runs only when no file is loading.
            if (this._bSelecting)
            {
                return;
            }
            TXTextControl.ApplicationField appField = e.TextField as TXTextControl.ApplicationField;
            if (appField == null)
            {
                return;
            }
            this._selectedBlock = null;
            this._selectedField = null;
            this.setSelected(appField);
            if (!this._bLoading)
            {
                new SelectField().Invoke();
            }
        }

        /// <summary>
        /// Deletes the provided field
        /// </summary>
        public void DeleteField(MailMerge.ApplicationField appField)
        {
            // Deselects first so no mini editor points at the removed field. Removal is attempted
            // only from the main text's collection, and errors are reported without being
            // rethrown.
            this.DeselectField();
            //Try to delete the provided Textfield
            try
            {
                tx.ApplicationFields.Remove(appField.TxApplicationField);
                new UpdateFieldLists().Invoke();
            }
            catch (Exception e)
            {
                TemplateDesigner.Instance.ErrorMessage(e);
            }
        }

        /// <summary>
        /// Rebuilds both lists, since the deleted item may be a merge field or a block's target.
        /// </summary>
        private void tx_TextFieldDeleted(object sender, TextFieldEventArgs e)
        {
            new UpdateFieldLists().Invoke();
            new UpdateBlockLists().Invoke();
        }

        /// <summary>
        /// Leaving any field clears both the block and the field selection through their commands.
        /// </summary>
        private void tx_TextFieldLeft(object sender, TextFieldEventArgs e)
        {
            new DeselectBlock().Invoke();
            new DeselectField().Invoke();
        }
        #endregion

        #region Blockfields

        /// <summary>
        /// Determines if target markers around a block are valid
        /// </summary>
        /// <param name="marker"></param>
        private bool IsBlockMarkerValid(MergeBlockMarker marker)
        {
            // Checks the positions Start - 1 and End. A marker that matches an existing block by
            // name and both positions is accepted at once. Otherwise neither position may be
            // inside a block, header/footer or text frame, and positions inside a table must be at
            // cell bounds or in the same cell. The finally block always selects from Start - 1 to
            // End; for Start 11 and End 20 that is position 10 with length 10.
            bool bSuccess = true;
            int[] iTemp = new int[] { marker.Start - 1, marker.End };
            int iStart = iTemp[0];
            int iEnd = iTemp[1];
            try
            {
                // A marker matching an existing block is valid
                foreach (MergeBlock block in MergeBlocks)
                {
                    if (block.Name == marker.Name &&
                        block.Start.Start == marker.Start &&
                        block.End.Start == marker.End)
                    {
                        return true;
                    }
                }
                foreach (int iPos in iTemp)
                {
                    // Check if input targets are inside blocks, headers/footers or textframes
                    this.TX.Select(iPos, 0);
                    // Each position is visited by placing a collapsed selection there, so the
                    // caret-based checks below apply to that spot.
                    if (this.IsInsideBlock || this.IsInsideHeaderFooter || this.IsInsideTextFrame)
                    {
                        bSuccess = false;
                        break;
                    }
                    if (this.IsInsideTable)
                    {
                        TableCell cell = this.TX.Tables.GetItem().Cells.GetItem();
                        int cellStart = cell.Start - 1;
                        int cellEnd = cellStart + cell.Length;

                        // If start and end target are not at the bounds of the enclosing cell,
                        // both have to be in the same cell
                        if (iPos != iStart || iPos != cellStart)
                        {
                            if (iPos != iEnd || iPos != cellEnd)
                            {
                                if (iPos == iStart)
                                {
                                    this.TX.Select(iEnd, 0);
                                }
                                else if (iPos == iEnd)
                                {
                                    this.TX.Select(iStart, 0);
                                }
                                TableCell cellOpposite = this.TX.Tables.GetItem().Cells.GetItem();

                                // Compares the two cell objects. A match ends the loop as valid
                                // without checking the other position, and a mismatch makes the
                                // marker invalid.
                                if (cell == cellOpposite)
                                {
                                    break;
                                }
                                else
                                {
                                    bSuccess = false;
                                    break;
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception e)
            {
                // Any exception makes the marker invalid and is reported. The finally block below
                // still sets the selection.
                bSuccess = false;
                TemplateDesigner.Instance.ErrorMessage(e);
            }
            finally
            {
                int start = iStart;
                int length = (iEnd - start);
                this.TX.Select(start, length);
            }
            return bSuccess;
        }

        /// <summary>
        /// Insert a new mergeblock at current selection
        /// </summary>
        public void InsertBlock()
        {
            // Requires a non-empty selection and puts a start target at its beginning and an end
            // target at its end. The new block is selected, but MergeBlocks is not extended here;
            // that list is rebuilt from the document's targets by UpateMergeBlocks.
            if (this.tx.Selection.Length > 0)
            {
                int start = this.tx.Selection.Start;
                int end = start + this.tx.Selection.Length;
                int blockCount = this.MergeBlocks.Count;
                // The name is one past the current count, so with two blocks listed the new one is
                // "Block3", or the next number not yet taken. Both target names carry this suffix
                // so UpateMergeBlocks can pair them.
                string name = string.Format("Block{0}", blockCount + 1);
                while (getMergeBlock(name) != null) name = string.Format("Block{0}", ++blockCount + 1);

                DocumentTarget targetStart = new DocumentTarget("BlockStart_" + name);
                DocumentTarget targetEnd = new DocumentTarget("BlockEnd_" + name);
                MergeBlock block = new MergeBlock(name, targetStart, targetEnd);

                // The caret is moved to each edge before adding a target, because a target is
                // added at the input position.
                this.tx.InputPosition = new InputPosition(start);
                this.tx.DocumentTargets.Add(targetStart);

                this.tx.InputPosition = new InputPosition(end);
                this.tx.DocumentTargets.Add(targetEnd);

                this.SelectedBlock = block;
            }
        }

        /// <summary>
        /// Fetch current MergeBlock list from TXTextControl
        /// </summary>
        public void UpateMergeBlocks()
        {
            // Walks the targets in collection order, remembering the latest "BlockStart_" target.
            // A later target named "BlockEnd_" plus the same suffix, compared case-insensitively,
            // completes the block. A second start before an end replaces the first one, and end
            // targets with no matching start are skipped. For example, "BlockStart_Block1"
            // followed by "BlockEnd_Block1" yields the block "Block1".
            _lstMergeBlocks.Clear();
            DocumentTarget targetStart = null;
            foreach (DocumentTarget target in this.tx.DocumentTargets)
            {
                StringComparison comparison = (System.StringComparison.CurrentCultureIgnoreCase);
                if (target.TargetName.StartsWith("BlockStart_", comparison))
                {
                    targetStart = target;
                }
                else if (targetStart != null && target.TargetName.Equals("BlockEnd_" + this.getBlockName(targetStart.TargetName), comparison))
                {
                    // A start target with ID 0 is given its hash code as its ID before the block
                    // is built.
                    if (targetStart.ID == 0)
                    {
                        targetStart.ID = targetStart.GetHashCode();
                    }
                    MergeBlock block = new MergeBlock(this.getBlockName(targetStart.TargetName), targetStart, target);
                    _lstMergeBlocks.Add(block);

                    targetStart = null;
                }
            }
        }

        private string getBlockName(string pName)
        {
            // Returns the text after the first '_', so "BlockStart_Block2" gives "Block2". With no
            // '_', IndexOf returns -1 and the whole name comes back.
            return pName.Substring(pName.IndexOf('_') + 1);
        }

        private MergeBlock getMergeBlock(string pName)
        {
            // Linear search returning the first block whose name matches exactly, with a
            // case-sensitive comparison, or null if none does.
            foreach (MergeBlock block in MergeBlocks)
            {
                if (block.Name == pName)
                {
                    return block;
                }
            }
            return null;
        }

        /// <summary>
        /// Enter a mergeblock and make it the selected-block
        /// </summary>
        public void EnterBlock(MergeBlock pBlock)
        {
            // Places the caret one position before the end target, which IsInsideBlock counts as
            // inside the block. The block field is set directly, so unlike the SelectedBlock
            // setter this does not clear a selected field.
            tx.InputPosition = new InputPosition(pBlock.End.Start - 1);
            this.ScrollToInput();
            this._selectedBlock = pBlock;
            TemplateDesigner.Instance.AdaptGuiState("EnterBlock");
        }

        /// <summary>
        /// Deselects the current block
        /// </summary>
        public void DeselectBlock()
        {
            // Clears only the block. Editors are hidden only when the block editor is the one
            // showing.
            this._selectedBlock = null;

            if (this._blockEditor.Visible)
            {
                this.HideMiniEditor();
            }
        }

        /// <summary>
        /// Deletes the provided mergeblock and its targets
        /// </summary>
        public void DeleteBlock(MergeBlock block)
        {
            // Removes only the two targets, so the text between them stays in the document. Errors
            // are reported, not rethrown.
            this.DeselectBlock();
            //Try to delete the targets of the provided block
            try
            {
                tx.DocumentTargets.Remove(block.Start);
                tx.DocumentTargets.Remove(block.End);
            }
            catch (Exception e)
            {
                TemplateDesigner.Instance.ErrorMessage(e);
            }
        }

        #endregion

        #region Ribbon handler
        /// <summary>
        /// Each toolbar handler hands its action to a command object. Undo and Redo go through the
        /// shared CommandHistory instance, whose CanUndo and CanRedo drive these buttons in
        /// AdaptGuiState.
        /// </summary>
        private void tbbUndo_Click(object sender, EventArgs e)
        {
            CommandHistory.Instance.Undo();
        }

        private void tbbRedo_Click(object sender, EventArgs e)
        {
            CommandHistory.Instance.Redo();
        }
        private void tbbFind_Click(object sender, EventArgs e)
        {
            new OpenFindDialog().Invoke();
        }
        private void tbbCut_Click(object sender, EventArgs e)
        {
            new CutSelection().Invoke();
        }

        private void tbbCopy_Click(object sender, EventArgs e)
        {
            new CopySelection().Invoke();
        }

        private void tbbPaste_Click(object sender, EventArgs e)
        {
            new PasteClipboard().Invoke();
        }

        private void tbbInsertTable_Click(object sender, EventArgs e)
        {
            new InsertTable().Invoke();
        }
        private void tbbRemoveTable_Click(object sender, EventArgs e)
        {
            new DeleteTable().Invoke();
        }
        private void tbbTableProperties_Click(object sender, EventArgs e)
        {
            new ShowTableProps().Invoke();
        }

        private void tbbInsertRowBelow_Click(object sender, EventArgs e)
        {
            new InsertTableRowBelow().Invoke();
        }
        private void tbbInsertRowAbove_Click(object sender, EventArgs e)
        {
            new InsertTableRowAbove().Invoke();
        }
        private void tbbInsertColumnRight_Click(object sender, EventArgs e)
        {
            new InsertTableColumnRight().Invoke();
        }
        private void tbbInsertColumnLeft_Click(object sender, EventArgs e)
        {
            new InsertTableColumnLeft().Invoke();
        }
        private void tbbDeleteRows_Click(object sender, EventArgs e)
        {
            new DeleteTableRow().Invoke();
        }
        private void tbbDeleteColumns_Click(object sender, EventArgs e)
        {
            new DeleteTableColumn().Invoke();
        }

        private void tbbInsertImage_Click(object sender, EventArgs e)
        {
            new InsertImage().Invoke();
        }
        private void tbbInsertTextFrame_Click(object sender, EventArgs e)
        {
            new InsertTextFrame().Invoke();
        }

        #endregion

        #region Context-menu events

        /// <summary>
        /// Right-clicking an image or a text frame shows the context menu at the mouse position,
        /// converted from screen coordinates to this control's coordinates.
        /// </summary>
        private void tx_ImageRightClicked(object sender, ImageEventArgs e)
        {
            cmTemplateEditor.Show(this, this.PointToClient(Cursor.Position));
        }

        private void tx_TextFrameRightClicked(object sender, TextFrameEventArgs e)
        {
            cmTemplateEditor.Show(this, this.PointToClient(Cursor.Position));
        }

        /// <summary>
        /// Every opening of the menu recomputes which of its items are enabled and visible, and
        /// refreshes the toolbars as well.
        /// </summary>
        private void cmTemplateEditor_Opening(object sender, CancelEventArgs e)
        {
            this.AdaptGuiState("cmTemplateEditor");
        }
        private void cmiCut_Click(object sender, EventArgs e)
        {
            new CutSelection().Invoke();
        }

        private void cmiCopy_Click(object sender, EventArgs e)
        {
            new CopySelection().Invoke();
        }

        private void cmiPaste_Click(object sender, EventArgs e)
        {
            new PasteClipboard().Invoke();
        }

        private void cmiFormatField_Click(object sender, EventArgs e)
        {
            new ShowFieldProps().Invoke();
        }

        private void cmiFormatTable_Click(object sender, EventArgs e)
        {
            new ShowTableProps().Invoke();
        }

        private void cmiFormatTextFrame_Click(object sender, EventArgs e)
        {
            new FormatTextFrame().Invoke();
        }

        private void cmiFormatImage_Click(object sender, EventArgs e)
        {
            new FormatImage().Invoke();
        }
        #endregion

        #region Component Designer generated code

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // Disposes the component container that owns the context menu, then lets the base
            // class dispose the child controls.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component initialization

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.tx = new TXTextControl.TextControl();
            this.cmTemplateEditor = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.cmiCut = new System.Windows.Forms.ToolStripMenuItem();
            this.cmiCopy = new System.Windows.Forms.ToolStripMenuItem();
            this.cmiPaste = new System.Windows.Forms.ToolStripMenuItem();
            this.cmiSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.cmiFormatField = new System.Windows.Forms.ToolStripMenuItem();
            this.cmiFormatTable = new System.Windows.Forms.ToolStripMenuItem();
            this.cmiFormatTextFrame = new System.Windows.Forms.ToolStripMenuItem();
            this.cmiFormatImage = new System.Windows.Forms.ToolStripMenuItem();
            this.txButtonBar = new TXTextControl.ButtonBar();
            this.txRulerBarX = new TXTextControl.RulerBar();
            this.txStatusBar = new TXTextControl.StatusBar();
            this.txRulerBarY = new TXTextControl.RulerBar();
            this.dlgSaveFile = new System.Windows.Forms.SaveFileDialog();
            this.tbrMain = new System.Windows.Forms.ToolStrip();
            this.tbbUndo = new System.Windows.Forms.ToolStripButton();
            this.tbbRedo = new System.Windows.Forms.ToolStripButton();
            this.tbbFind = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.tbbCut = new System.Windows.Forms.ToolStripButton();
            this.tbbCopy = new System.Windows.Forms.ToolStripButton();
            this.tbbPaste = new System.Windows.Forms.ToolStripButton();
            this.tbrAux = new System.Windows.Forms.ToolStrip();
            this.tbbInsertTable = new System.Windows.Forms.ToolStripButton();
            this.tbbRemoveTable = new System.Windows.Forms.ToolStripButton();
            this.tbbTableProperties = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.tbbInsertRowBelow = new System.Windows.Forms.ToolStripButton();
            this.tbbInsertRowAbove = new System.Windows.Forms.ToolStripButton();
            this.tbbInsertColumnRight = new System.Windows.Forms.ToolStripButton();
            this.tbbInsertColumnLeft = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator3 = new System.Windows.Forms.ToolStripSeparator();
            this.tbbDeleteRows = new System.Windows.Forms.ToolStripButton();
            this.tbbDeleteColumns = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator4 = new System.Windows.Forms.ToolStripSeparator();
            this.tbbInsertImage = new System.Windows.Forms.ToolStripButton();
            this.tbbInsertTextFrame = new System.Windows.Forms.ToolStripButton();
            this.cmTemplateEditor.SuspendLayout();
            this.tbrMain.SuspendLayout();
            this.tbrAux.SuspendLayout();
            this.SuspendLayout();
            // 
            // tx
            // 
            this.tx.ContextMenuStrip = this.cmTemplateEditor;
            this.tx.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tx.DocumentTargetMarkers = true;
            this.tx.Font = new System.Drawing.Font("Arial", 10F);
            this.tx.HideSelection = false;
            this.tx.Location = new System.Drawing.Point(25, 103);
            this.tx.Name = "tx";
            this.tx.PageMargins.Bottom = 79;
            this.tx.PageMargins.Left = 79;
            this.tx.PageMargins.Right = 79;
            this.tx.PageMargins.Top = 79;
            this.tx.Size = new System.Drawing.Size(644, 235);
            this.tx.TabIndex = 0;
            this.tx.ViewMode = TXTextControl.ViewMode.Normal;
            this.tx.HeaderFooterDeactivated += new TXTextControl.HeaderFooterEventHandler(this.tx_HeaderFooterDeactivated);
            this.tx.HeaderFooterActivated += new TXTextControl.HeaderFooterEventHandler(this.tx_HeaderFooterActivated);
            this.tx.TextFrameRightClicked += new TXTextControl.TextFrameEventHandler(this.tx_TextFrameRightClicked);
            this.tx.TextFieldClicked += new TXTextControl.TextFieldEventHandler(this.tx_TextFieldClicked);
            this.tx.Changed += new System.EventHandler(this.tx_Changed);
            this.tx.MouseDown += new System.Windows.Forms.MouseEventHandler(this.tx_MouseDown);
            this.tx.KeyDown += new System.Windows.Forms.KeyEventHandler(this.tx_KeyDown);
            this.tx.TextFieldLeft += new TXTextControl.TextFieldEventHandler(this.tx_TextFieldLeft);
            this.tx.ImageRightClicked += new TXTextControl.ImageEventHandler(this.tx_ImageRightClicked);
            this.tx.KeyUp += new System.Windows.Forms.KeyEventHandler(this.tx_KeyUp);
            this.tx.TextFrameDeactivated += new TXTextControl.TextFrameEventHandler(this.tx_TextFrameDeactivated);
            this.tx.MouseUp += new System.Windows.Forms.MouseEventHandler(this.tx_MouseUp);
            this.tx.Click += new System.EventHandler(this.tx_Click);
            this.tx.TextFieldCreated += new TXTextControl.TextFieldEventHandler(this.tx_TextFieldCreated);
            this.tx.TextFieldDeleted += new TXTextControl.TextFieldEventHandler(this.tx_TextFieldDeleted);
            this.tx.TextFrameActivated += new TXTextControl.TextFrameEventHandler(this.tx_TextFrameActivated);
            this.tx.TextFieldEntered += new TXTextControl.TextFieldEventHandler(this.tx_TextFieldEntered);
            // 
            // cmTemplateEditor
            // 
            this.cmTemplateEditor.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.cmiCut,
            this.cmiCopy,
            this.cmiPaste,
            this.cmiSeparator1,
            this.cmiFormatField,
            this.cmiFormatTable,
            this.cmiFormatTextFrame,
            this.cmiFormatImage});
            this.cmTemplateEditor.Name = "contextMenuStrip1";
            this.cmTemplateEditor.Size = new System.Drawing.Size(179, 164);
            this.cmTemplateEditor.Opening += new System.ComponentModel.CancelEventHandler(this.cmTemplateEditor_Opening);
            // 
            // cmiCut
            // 
            this.cmiCut.Image = global::TXTemplateDesigner.Properties.Resources.cut;
            this.cmiCut.Name = "cmiCut";
            this.cmiCut.Size = new System.Drawing.Size(178, 22);
            this.cmiCut.Text = "Cut";
            this.cmiCut.Click += new System.EventHandler(this.cmiCut_Click);
            // 
            // cmiCopy
            // 
            this.cmiCopy.Image = global::TXTemplateDesigner.Properties.Resources.page_white_copy;
            this.cmiCopy.Name = "cmiCopy";
            this.cmiCopy.Size = new System.Drawing.Size(178, 22);
            this.cmiCopy.Text = "Copy";
            this.cmiCopy.Click += new System.EventHandler(this.cmiCopy_Click);
            // 
            // cmiPaste
            // 
            this.cmiPaste.Image = global::TXTemplateDesigner.Properties.Resources.page_white_paste;
            this.cmiPaste.Name = "cmiPaste";
            this.cmiPaste.Size = new System.Drawing.Size(178, 22);
            this.cmiPaste.Text = "Paste";
            this.cmiPaste.Click += new System.EventHandler(this.cmiPaste_Click);
            // 
            // cmiSeparator1
            // 
            this.cmiSeparator1.Name = "cmiSeparator1";
            this.cmiSeparator1.Size = new System.Drawing.Size(175, 6);
            // 
            // cmiFormatField
            // 
            this.cmiFormatField.Image = global::TXTemplateDesigner.Properties.Resources.textfield;
            this.cmiFormatField.Name = "cmiFormatField";
            this.cmiFormatField.Size = new System.Drawing.Size(178, 22);
            this.cmiFormatField.Text = "Format Field...";
            this.cmiFormatField.Click += new System.EventHandler(this.cmiFormatField_Click);
            // 
            // cmiFormatTable
            // 
            this.cmiFormatTable.Image = global::TXTemplateDesigner.Properties.Resources.table;
            this.cmiFormatTable.Name = "cmiFormatTable";
            this.cmiFormatTable.Size = new System.Drawing.Size(178, 22);
            this.cmiFormatTable.Text = "Format Table...";
            this.cmiFormatTable.Click += new System.EventHandler(this.cmiFormatTable_Click);
            // 
            // cmiFormatTextFrame
            // 
            this.cmiFormatTextFrame.Image = global::TXTemplateDesigner.Properties.Resources.textframe;
            this.cmiFormatTextFrame.Name = "cmiFormatTextFrame";
            this.cmiFormatTextFrame.Size = new System.Drawing.Size(178, 22);
            this.cmiFormatTextFrame.Text = "Format Text Frame...";
            this.cmiFormatTextFrame.Click += new System.EventHandler(this.cmiFormatTextFrame_Click);
            // 
            // cmiFormatImage
            // 
            this.cmiFormatImage.Image = global::TXTemplateDesigner.Properties.Resources.image;
            this.cmiFormatImage.Name = "cmiFormatImage";
            this.cmiFormatImage.Size = new System.Drawing.Size(178, 22);
            this.cmiFormatImage.Text = "Format Image...";
            this.cmiFormatImage.Click += new System.EventHandler(this.cmiFormatImage_Click);
            // 
            // txButtonBar
            // 
            this.txButtonBar.Dock = System.Windows.Forms.DockStyle.Top;
            this.txButtonBar.Font = new System.Drawing.Font("Microsoft Sans Serif", 9F);
            this.txButtonBar.Location = new System.Drawing.Point(0, 50);
            this.txButtonBar.Name = "txButtonBar";
            this.txButtonBar.Size = new System.Drawing.Size(669, 28);
            this.txButtonBar.TabIndex = 1;
            this.txButtonBar.Text = "txButtonBar";
            // 
            // txRulerBarX
            // 
            this.txRulerBarX.Dock = System.Windows.Forms.DockStyle.Top;
            this.txRulerBarX.Location = new System.Drawing.Point(0, 78);
            this.txRulerBarX.Name = "txRulerBarX";
            this.txRulerBarX.Size = new System.Drawing.Size(669, 25);
            this.txRulerBarX.TabIndex = 2;
            this.txRulerBarX.Text = "txRulerBarX";
            // 
            // txStatusBar
            // 
            this.txStatusBar.ColumnText = "Column ";
            this.txStatusBar.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.txStatusBar.Font = new System.Drawing.Font("Microsoft Sans Serif", 9F);
            this.txStatusBar.LineText = "Line ";
            this.txStatusBar.Location = new System.Drawing.Point(0, 338);
            this.txStatusBar.Name = "txStatusBar";
            this.txStatusBar.PageText = "Page ";
            this.txStatusBar.SectionText = "Section ";
            this.txStatusBar.Size = new System.Drawing.Size(669, 21);
            this.txStatusBar.TabIndex = 4;
            // 
            // txRulerBarY
            // 
            this.txRulerBarY.Alignment = TXTextControl.RulerBarAlignment.Vertical;
            this.txRulerBarY.Dock = System.Windows.Forms.DockStyle.Left;
            this.txRulerBarY.Location = new System.Drawing.Point(0, 103);
            this.txRulerBarY.Name = "txRulerBarY";
            this.txRulerBarY.Size = new System.Drawing.Size(25, 235);
            this.txRulerBarY.TabIndex = 5;
            this.txRulerBarY.Text = "txRulerBarY";
            // 
            // tbrMain
            // 
            this.tbrMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
            this.tbrMain.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tbbUndo,
            this.tbbRedo,
            this.tbbFind,
            this.toolStripSeparator2,
            this.tbbCut,
            this.tbbCopy,
            this.tbbPaste});
            this.tbrMain.Location = new System.Drawing.Point(0, 0);
            this.tbrMain.Name = "tbrMain";
            this.tbrMain.Size = new System.Drawing.Size(669, 25);
            this.tbrMain.TabIndex = 26;
            this.tbrMain.Text = "toolStrip2";
            // 
            // tbbUndo
            // 
            this.tbbUndo.Image = global::TXTemplateDesigner.Properties.Resources.arrow_undo;
            this.tbbUndo.Name = "tbbUndo";
            this.tbbUndo.Size = new System.Drawing.Size(52, 22);
            this.tbbUndo.Text = "Undo";
            this.tbbUndo.Click += new System.EventHandler(this.tbbUndo_Click);
            // 
            // tbbRedo
            // 
            this.tbbRedo.Image = global::TXTemplateDesigner.Properties.Resources.arrow_redo;
            this.tbbRedo.Name = "tbbRedo";
            this.tbbRedo.Size = new System.Drawing.Size(52, 22);
            this.tbbRedo.Text = "Redo";
            this.tbbRedo.Click += new System.EventHandler(this.tbbRedo_Click);
            // 
            // tbbFind
            // 
            this.tbbFind.Image = global::TXTemplateDesigner.Properties.Resources.find;
            this.tbbFind.Name = "tbbFind";
            this.tbbFind.Size = new System.Drawing.Size(47, 22);
            this.tbbFind.Text = "Find";
            this.tbbFind.Click += new System.EventHandler(this.tbbFind_Click);
            // 
            // toolStripSeparator2
            // 
            this.toolStripSeparator2.Name = "toolStripSeparator2";
            this.toolStripSeparator2.Size = new System.Drawing.Size(6, 25);
            // 
            // tbbCut
            // 
            this.tbbCut.Image = global::TXTemplateDesigner.Properties.Resources.cut;
            this.tbbCut.Name = "tbbCut";
            this.tbbCut.Size = new System.Drawing.Size(44, 22);
            this.tbbCut.Text = "Cut";
            this.tbbCut.Click += new System.EventHandler(this.tbbCut_Click);
            // 
            // tbbCopy
            // 
            this.tbbCopy.Image = global::TXTemplateDesigner.Properties.Resources.page_white_copy;
            this.tbbCopy.Name = "tbbCopy";
            this.tbbCopy.Size = new System.Drawing.Size(52, 22);
            this.tbbCopy.Text = "Copy";
            this.tbbCopy.Click += new System.EventHandler(this.tbbCopy_Click);
            // 
            // tbbPaste
            // 
            this.tbbPaste.Image = global::TXTemplateDesigner.Properties.Resources.page_white_paste;
            this.tbbPaste.Name = "tbbPaste";
            this.tbbPaste.Size = new System.Drawing.Size(54, 22);
            this.tbbPaste.Text = "Paste";
            this.tbbPaste.Click += new System.EventHandler(this.tbbPaste_Click);
            // 
            // tbrAux
            // 
            this.tbrAux.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
            this.tbrAux.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tbbInsertTable,
            this.tbbRemoveTable,
            this.tbbTableProperties,
            this.toolStripSeparator1,
            this.tbbInsertRowBelow,
            this.tbbInsertRowAbove,
            this.tbbInsertColumnRight,
            this.tbbInsertColumnLeft,
            this.toolStripSeparator3,
            this.tbbDeleteRows,
            this.tbbDeleteColumns,
            this.toolStripSeparator4,
            this.tbbInsertImage,
            this.tbbInsertTextFrame});
            this.tbrAux.Location = new System.Drawing.Point(0, 25);
            this.tbrAux.Name = "tbrAux";
            this.tbrAux.Size = new System.Drawing.Size(669, 25);
            this.tbrAux.TabIndex = 27;
            this.tbrAux.Text = "toolStrip1";
            // 
            // tbbInsertTable
            // 
            this.tbbInsertTable.Image = global::TXTemplateDesigner.Properties.Resources.table_add;
            this.tbbInsertTable.Name = "tbbInsertTable";
            this.tbbInsertTable.Size = new System.Drawing.Size(85, 22);
            this.tbbInsertTable.Text = "Insert Table";
            this.tbbInsertTable.Click += new System.EventHandler(this.tbbInsertTable_Click);
            // 
            // tbbRemoveTable
            // 
            this.tbbRemoveTable.Image = global::TXTemplateDesigner.Properties.Resources.table_delete;
            this.tbbRemoveTable.Name = "tbbRemoveTable";
            this.tbbRemoveTable.Size = new System.Drawing.Size(95, 22);
            this.tbbRemoveTable.Text = "Remove Table";
            this.tbbRemoveTable.Click += new System.EventHandler(this.tbbRemoveTable_Click);
            // 
            // tbbTableProperties
            // 
            this.tbbTableProperties.Image = global::TXTemplateDesigner.Properties.Resources.table;
            this.tbbTableProperties.Name = "tbbTableProperties";
            this.tbbTableProperties.Size = new System.Drawing.Size(105, 22);
            this.tbbTableProperties.Text = "Table Properties";
            this.tbbTableProperties.Click += new System.EventHandler(this.tbbTableProperties_Click);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(6, 25);
            // 
            // tbbInsertRowBelow
            // 
            this.tbbInsertRowBelow.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tbbInsertRowBelow.Image = global::TXTemplateDesigner.Properties.Resources.table_row_insert_below;
            this.tbbInsertRowBelow.Name = "tbbInsertRowBelow";
            this.tbbInsertRowBelow.Size = new System.Drawing.Size(23, 22);
            this.tbbInsertRowBelow.Text = "Insert Row Below";
            this.tbbInsertRowBelow.Click += new System.EventHandler(this.tbbInsertRowBelow_Click);
            // 
            // tbbInsertRowAbove
            // 
            this.tbbInsertRowAbove.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tbbInsertRowAbove.Image = global::TXTemplateDesigner.Properties.Resources.table_row_insert_above;
            this.tbbInsertRowAbove.Name = "tbbInsertRowAbove";
            this.tbbInsertRowAbove.Size = new System.Drawing.Size(23, 22);
            this.tbbInsertRowAbove.Text = "Insert Row Above";
            this.tbbInsertRowAbove.Click += new System.EventHandler(this.tbbInsertRowAbove_Click);
            // 
            // tbbInsertColumnRight
            // 
            this.tbbInsertColumnRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tbbInsertColumnRight.Image = global::TXTemplateDesigner.Properties.Resources.table_col_insert_right;
            this.tbbInsertColumnRight.Name = "tbbInsertColumnRight";
            this.tbbInsertColumnRight.Size = new System.Drawing.Size(23, 22);
            this.tbbInsertColumnRight.Text = "Insert Column to the Right";
            this.tbbInsertColumnRight.Click += new System.EventHandler(this.tbbInsertColumnRight_Click);
            // 
            // tbbInsertColumnLeft
            // 
            this.tbbInsertColumnLeft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tbbInsertColumnLeft.Image = global::TXTemplateDesigner.Properties.Resources.table_col_insert_left;
            this.tbbInsertColumnLeft.Name = "tbbInsertColumnLeft";
            this.tbbInsertColumnLeft.Size = new System.Drawing.Size(23, 22);
            this.tbbInsertColumnLeft.Text = "Insert Column to the Left";
            this.tbbInsertColumnLeft.Click += new System.EventHandler(this.tbbInsertColumnLeft_Click);
            // 
            // toolStripSeparator3
            // 
            this.toolStripSeparator3.Name = "toolStripSeparator3";
            this.toolStripSeparator3.Size = new System.Drawing.Size(6, 25);
            // 
            // tbbDeleteRows
            // 
            this.tbbDeleteRows.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tbbDeleteRows.Image = global::TXTemplateDesigner.Properties.Resources.table_row_delete;
            this.tbbDeleteRows.Name = "tbbDeleteRows";
            this.tbbDeleteRows.Size = new System.Drawing.Size(23, 22);
            this.tbbDeleteRows.Text = "Delete Rows";
            this.tbbDeleteRows.Click += new System.EventHandler(this.tbbDeleteRows_Click);
            // 
            // tbbDeleteColumns
            // 
            this.tbbDeleteColumns.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tbbDeleteColumns.Image = global::TXTemplateDesigner.Properties.Resources.table_col_delete;
            this.tbbDeleteColumns.Name = "tbbDeleteColumns";
            this.tbbDeleteColumns.Size = new System.Drawing.Size(23, 22);
            this.tbbDeleteColumns.Text = "Delete Columns";
            this.tbbDeleteColumns.Click += new System.EventHandler(this.tbbDeleteColumns_Click);
            // 
            // toolStripSeparator4
            // 
            this.toolStripSeparator4.Name = "toolStripSeparator4";
            this.toolStripSeparator4.Size = new System.Drawing.Size(6, 25);
            // 
            // tbbInsertImage
            // 
            this.tbbInsertImage.Image = global::TXTemplateDesigner.Properties.Resources.image_add;
            this.tbbInsertImage.Name = "tbbInsertImage";
            this.tbbInsertImage.Size = new System.Drawing.Size(89, 22);
            this.tbbInsertImage.Text = "Insert Image";
            this.tbbInsertImage.Click += new System.EventHandler(this.tbbInsertImage_Click);
            // 
            // tbbInsertTextFrame
            // 
            this.tbbInsertTextFrame.Image = global::TXTemplateDesigner.Properties.Resources.textframe_add;
            this.tbbInsertTextFrame.Name = "tbbInsertTextFrame";
            this.tbbInsertTextFrame.Size = new System.Drawing.Size(114, 22);
            this.tbbInsertTextFrame.Text = "Insert Text Frame";
            this.tbbInsertTextFrame.Click += new System.EventHandler(this.tbbInsertTextFrame_Click);
            // 
            // TemplateEditor
            // 
            this.AllowDrop = true;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tx);
            this.Controls.Add(this.txRulerBarY);
            this.Controls.Add(this.txStatusBar);
            this.Controls.Add(this.txRulerBarX);
            this.Controls.Add(this.txButtonBar);
            this.Controls.Add(this.tbrAux);
            this.Controls.Add(this.tbrMain);
            this.Name = "TemplateEditor";
            this.Size = new System.Drawing.Size(669, 359);
            this.Load += new System.EventHandler(this.TemplateEditor_Load);
            this.DragDrop += new System.Windows.Forms.DragEventHandler(this.TemplateEditor_DragDrop);
            this.DragEnter += new System.Windows.Forms.DragEventHandler(this.TemplateEditor_DragEnter);
            this.cmTemplateEditor.ResumeLayout(false);
            this.tbrMain.ResumeLayout(false);
            this.tbrMain.PerformLayout();
            this.tbrAux.ResumeLayout(false);
            this.tbrAux.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        #endregion
    }
}
