Namespace TXTemplateDesigner
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.TabControl1 = New Crownwood.Magic.Controls.TabControl
        Me.TabPage1 = New Crownwood.Magic.Controls.TabPage
        Me.TextControl1 = New TXTextControl.TextControl
        Me.StatusBar1 = New TXTextControl.StatusBar
        Me.RulerBar1 = New TXTextControl.RulerBar
        Me.ButtonBar1 = New TXTextControl.ButtonBar
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnu_file = New System.Windows.Forms.MenuItem
        Me.mnu_file_new = New System.Windows.Forms.MenuItem
        Me.mnu_file_open = New System.Windows.Forms.MenuItem
        Me.mnu_file_close = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mnu_file_save = New System.Windows.Forms.MenuItem
        Me.mnu_file_saveas = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.mnu_file_print = New System.Windows.Forms.MenuItem
        Me.mnu_file_page_setup = New System.Windows.Forms.MenuItem
        Me.mnu_file_print_preview = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.mnu_file_exit = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.mnu_edit = New System.Windows.Forms.MenuItem
        Me.mnu_edit_undo = New System.Windows.Forms.MenuItem
        Me.mnu_edit_redo = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.mnu_edit_cut = New System.Windows.Forms.MenuItem
        Me.mnu_edit_copy = New System.Windows.Forms.MenuItem
        Me.mnu_edit_delete = New System.Windows.Forms.MenuItem
        Me.mnu_edit_paste = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnu_edit_find = New System.Windows.Forms.MenuItem
        Me.mnu_edit_replace = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnu_edit_select = New System.Windows.Forms.MenuItem
        Me.mnu_insert = New System.Windows.Forms.MenuItem
        Me.mnu_insert_image = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.mnu_insert_hf = New System.Windows.Forms.MenuItem
        Me.mnu_insert_page = New System.Windows.Forms.MenuItem
        Me.mnu_format = New System.Windows.Forms.MenuItem
        Me.mnu_format_character = New System.Windows.Forms.MenuItem
        Me.mnu_format_paragraph = New System.Windows.Forms.MenuItem
        Me.mnu_format_tabs = New System.Windows.Forms.MenuItem
        Me.mnu_format_bullets = New System.Windows.Forms.MenuItem
        Me.mnu_format_bullets_attr = New System.Windows.Forms.MenuItem
        Me.mnu_format_styles = New System.Windows.Forms.MenuItem
        Me.mnu_format_hf = New System.Windows.Forms.MenuItem
        Me.MenuItem26 = New System.Windows.Forms.MenuItem
        Me.mnu_format_textcolor = New System.Windows.Forms.MenuItem
        Me.mnu_format_txbackcolor = New System.Windows.Forms.MenuItem
        Me.mnu_format_image = New System.Windows.Forms.MenuItem
        Me.mnu_table = New System.Windows.Forms.MenuItem
        Me.mnu_table_insert = New System.Windows.Forms.MenuItem
        Me.mnu_table_insert_table = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.mnu_table_insert_column_left = New System.Windows.Forms.MenuItem
        Me.mnu_table_insert_column_right = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.mnu_table_insert_row_above = New System.Windows.Forms.MenuItem
        Me.mnu_table_insert_row_below = New System.Windows.Forms.MenuItem
        Me.mnu_table_delete = New System.Windows.Forms.MenuItem
        Me.mnu_table_delete_table = New System.Windows.Forms.MenuItem
        Me.mnu_table_delete_column = New System.Windows.Forms.MenuItem
        Me.mnu_table_delete_rows = New System.Windows.Forms.MenuItem
        Me.mnu_table_split = New System.Windows.Forms.MenuItem
        Me.mnu_table_split_above = New System.Windows.Forms.MenuItem
        Me.mnu_table_split_below = New System.Windows.Forms.MenuItem
        Me.mnu_table_select = New System.Windows.Forms.MenuItem
        Me.mnu_table_select_table = New System.Windows.Forms.MenuItem
        Me.mnu_table_select_row = New System.Windows.Forms.MenuItem
        Me.mnu_table_select_cell = New System.Windows.Forms.MenuItem
        Me.mnu_table_grid = New System.Windows.Forms.MenuItem
        Me.mnu_table_prop = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.tbMain = New System.Windows.Forms.ToolBar
        Me.tbb_new = New System.Windows.Forms.ToolBarButton
        Me.tbb_open = New System.Windows.Forms.ToolBarButton
        Me.tbb_save = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton
        Me.tbb_page_setup = New System.Windows.Forms.ToolBarButton
        Me.tbb_print = New System.Windows.Forms.ToolBarButton
        Me.tbb_print_preview = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton8 = New System.Windows.Forms.ToolBarButton
        Me.tbb_open_database = New System.Windows.Forms.ToolBarButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TabControl3 = New Crownwood.Magic.Controls.TabControl
        Me.TabPage5 = New Crownwood.Magic.Controls.TabPage
        Me.Button1 = New System.Windows.Forms.Button
        Me.ImageList3 = New System.Windows.Forms.ImageList(Me.components)
        Me.pgFields = New System.Windows.Forms.PropertyGrid
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.TabControl2 = New Crownwood.Magic.Controls.TabControl
        Me.TabPage4 = New Crownwood.Magic.Controls.TabPage
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.DatabaseTables = New System.Windows.Forms.ListBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.ListDatabaseFields = New System.Windows.Forms.ListBox
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.tbb_cut = New System.Windows.Forms.ToolBarButton
        Me.tbb_copy = New System.Windows.Forms.ToolBarButton
        Me.tbb_delete = New System.Windows.Forms.ToolBarButton
        Me.tbb_paste = New System.Windows.Forms.ToolBarButton
        Me.ttb_find = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton23 = New System.Windows.Forms.ToolBarButton
        Me.tbb_undo = New System.Windows.Forms.ToolBarButton
        Me.tbb_redo = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton26 = New System.Windows.Forms.ToolBarButton
        Me.tbb_table_insert = New System.Windows.Forms.ToolBarButton
        Me.tbb_table_properties = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.tbb_table_insert_row_below = New System.Windows.Forms.ToolBarButton
        Me.tbb_table_insert_row_above = New System.Windows.Forms.ToolBarButton
        Me.tbb_table_insert_col_left = New System.Windows.Forms.ToolBarButton
        Me.tbb_table_insert_col_right = New System.Windows.Forms.ToolBarButton
        Me.tbb_table_delete_row = New System.Windows.Forms.ToolBarButton
        Me.tbb_table_delete_col = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.tbb_hf_prop = New System.Windows.Forms.ToolBarButton
        Me.tbb_hf_switch = New System.Windows.Forms.ToolBarButton
        Me.tbb_hf_default = New System.Windows.Forms.ToolBarButton
        Me.tbb_hf_firstpage = New System.Windows.Forms.ToolBarButton
        Me.tbSub = New System.Windows.Forms.ToolBar
        Me.tvFields = New System.Windows.Forms.TreeView
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabControl3.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Appearance = Crownwood.Magic.Controls.TabControl.VisualAppearance.MultiDocument
        Me.TabControl1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.IDEPixelArea = True
        Me.TabControl1.IDEPixelBorder = False
        Me.TabControl1.Location = New System.Drawing.Point(291, 58)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.SelectedTab = Me.TabPage1
        Me.TabControl1.ShowClose = False
        Me.TabControl1.Size = New System.Drawing.Size(501, 647)
        Me.TabControl1.TabIndex = 0
        Me.TabControl1.TabPages.AddRange(New Crownwood.Magic.Controls.TabPage() {Me.TabPage1})
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TextControl1)
        Me.TabPage1.Controls.Add(Me.StatusBar1)
        Me.TabPage1.Controls.Add(Me.RulerBar1)
        Me.TabPage1.Controls.Add(Me.ButtonBar1)
        Me.TabPage1.Controls.Add(Me.tbSub)
        Me.TabPage1.Icon = CType(resources.GetObject("TabPage1.Icon"), System.Drawing.Icon)
        Me.TabPage1.Location = New System.Drawing.Point(0, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(501, 622)
        Me.TabPage1.TabIndex = 3
        Me.TabPage1.Title = "Designer"
        '
        'TextControl1
        '
        Me.TextControl1.ControlChars = True
        Me.TextControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextControl1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TextControl1.HideSelection = False
        Me.TextControl1.Location = New System.Drawing.Point(0, 79)
        Me.TextControl1.Name = "TextControl1"
        Me.TextControl1.Size = New System.Drawing.Size(501, 524)
        Me.TextControl1.TabIndex = 9
        '
        'StatusBar1
        '
        Me.StatusBar1.BorderStyle = CType(516, TXTextControl.StatusBarBorderStyle)
        Me.StatusBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusBar1.Location = New System.Drawing.Point(0, 603)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(501, 19)
        Me.StatusBar1.TabIndex = 12
        '
        'RulerBar1
        '
        Me.RulerBar1.BorderStyle = CType(288, TXTextControl.RulerBarBorderStyle)
        Me.RulerBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RulerBar1.Location = New System.Drawing.Point(0, 54)
        Me.RulerBar1.Name = "RulerBar1"
        Me.RulerBar1.Size = New System.Drawing.Size(501, 25)
        Me.RulerBar1.TabIndex = 11
        Me.RulerBar1.Text = "RulerBar2"
        '
        'ButtonBar1
        '
        Me.ButtonBar1.BorderStyle = CType(130, TXTextControl.ButtonBarBorderStyle)
        Me.ButtonBar1.ButtonStyle = CType(256, TXTextControl.ButtonStyle)
        Me.ButtonBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonBar1.Location = New System.Drawing.Point(0, 26)
        Me.ButtonBar1.Name = "ButtonBar1"
        Me.ButtonBar1.Size = New System.Drawing.Size(501, 28)
        Me.ButtonBar1.TabIndex = 10
        Me.ButtonBar1.Text = "ButtonBar2"
        '
        'ImageList2
        '
        Me.ImageList2.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList2.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_file, Me.mnu_edit, Me.mnu_insert, Me.mnu_format, Me.mnu_table, Me.MenuItem3, Me.MenuItem12})
        '
        'mnu_file
        '
        Me.mnu_file.Index = 0
        Me.mnu_file.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_file_new, Me.mnu_file_open, Me.mnu_file_close, Me.MenuItem5, Me.mnu_file_save, Me.mnu_file_saveas, Me.MenuItem8, Me.mnu_file_print, Me.mnu_file_page_setup, Me.mnu_file_print_preview, Me.MenuItem11, Me.mnu_file_exit, Me.MenuItem9})
        Me.mnu_file.Text = "File"
        '
        'mnu_file_new
        '
        Me.mnu_file_new.Index = 0
        Me.mnu_file_new.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Me.mnu_file_new.Text = "New"
        '
        'mnu_file_open
        '
        Me.mnu_file_open.Index = 1
        Me.mnu_file_open.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.mnu_file_open.Text = "Open"
        '
        'mnu_file_close
        '
        Me.mnu_file_close.Index = 2
        Me.mnu_file_close.Shortcut = System.Windows.Forms.Shortcut.CtrlW
        Me.mnu_file_close.Text = "Close"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 3
        Me.MenuItem5.Text = "-"
        '
        'mnu_file_save
        '
        Me.mnu_file_save.Index = 4
        Me.mnu_file_save.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.mnu_file_save.Text = "Save"
        '
        'mnu_file_saveas
        '
        Me.mnu_file_saveas.Index = 5
        Me.mnu_file_saveas.Text = "Save As..."
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 6
        Me.MenuItem8.Text = "-"
        '
        'mnu_file_print
        '
        Me.mnu_file_print.Index = 7
        Me.mnu_file_print.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        Me.mnu_file_print.Text = "Print..."
        '
        'mnu_file_page_setup
        '
        Me.mnu_file_page_setup.Index = 8
        Me.mnu_file_page_setup.Text = "Page Setup"
        '
        'mnu_file_print_preview
        '
        Me.mnu_file_print_preview.Index = 9
        Me.mnu_file_print_preview.Text = "Print Preview"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 10
        Me.MenuItem11.Text = "-"
        '
        'mnu_file_exit
        '
        Me.mnu_file_exit.Index = 11
        Me.mnu_file_exit.Shortcut = System.Windows.Forms.Shortcut.AltF4
        Me.mnu_file_exit.Text = "Exit"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 12
        Me.MenuItem9.Text = "-"
        '
        'mnu_edit
        '
        Me.mnu_edit.Index = 1
        Me.mnu_edit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_edit_undo, Me.mnu_edit_redo, Me.MenuItem14, Me.mnu_edit_cut, Me.mnu_edit_copy, Me.mnu_edit_delete, Me.mnu_edit_paste, Me.MenuItem1, Me.mnu_edit_find, Me.mnu_edit_replace, Me.MenuItem2, Me.mnu_edit_select})
        Me.mnu_edit.Text = "Edit"
        '
        'mnu_edit_undo
        '
        Me.mnu_edit_undo.Index = 0
        Me.mnu_edit_undo.Shortcut = System.Windows.Forms.Shortcut.CtrlZ
        Me.mnu_edit_undo.Text = "Undo"
        '
        'mnu_edit_redo
        '
        Me.mnu_edit_redo.Index = 1
        Me.mnu_edit_redo.Shortcut = System.Windows.Forms.Shortcut.CtrlY
        Me.mnu_edit_redo.Text = "Redo"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 2
        Me.MenuItem14.Text = "-"
        '
        'mnu_edit_cut
        '
        Me.mnu_edit_cut.Index = 3
        Me.mnu_edit_cut.Shortcut = System.Windows.Forms.Shortcut.CtrlX
        Me.mnu_edit_cut.Text = "Cut"
        '
        'mnu_edit_copy
        '
        Me.mnu_edit_copy.Index = 4
        Me.mnu_edit_copy.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        Me.mnu_edit_copy.Text = "Copy"
        '
        'mnu_edit_delete
        '
        Me.mnu_edit_delete.Index = 5
        Me.mnu_edit_delete.Shortcut = System.Windows.Forms.Shortcut.CtrlD
        Me.mnu_edit_delete.Text = "Delete"
        '
        'mnu_edit_paste
        '
        Me.mnu_edit_paste.Index = 6
        Me.mnu_edit_paste.Shortcut = System.Windows.Forms.Shortcut.CtrlV
        Me.mnu_edit_paste.Text = "Paste"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 7
        Me.MenuItem1.Text = "-"
        '
        'mnu_edit_find
        '
        Me.mnu_edit_find.Index = 8
        Me.mnu_edit_find.Shortcut = System.Windows.Forms.Shortcut.CtrlF
        Me.mnu_edit_find.Text = "Find"
        '
        'mnu_edit_replace
        '
        Me.mnu_edit_replace.Index = 9
        Me.mnu_edit_replace.Shortcut = System.Windows.Forms.Shortcut.CtrlR
        Me.mnu_edit_replace.Text = "Find and Replace"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 10
        Me.MenuItem2.Text = "-"
        '
        'mnu_edit_select
        '
        Me.mnu_edit_select.Index = 11
        Me.mnu_edit_select.Shortcut = System.Windows.Forms.Shortcut.CtrlA
        Me.mnu_edit_select.Text = "Select All"
        '
        'mnu_insert
        '
        Me.mnu_insert.Index = 2
        Me.mnu_insert.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_insert_image, Me.MenuItem7, Me.mnu_insert_hf, Me.mnu_insert_page})
        Me.mnu_insert.Text = "Insert"
        '
        'mnu_insert_image
        '
        Me.mnu_insert_image.Index = 0
        Me.mnu_insert_image.Text = "Image..."
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 1
        Me.MenuItem7.Text = "-"
        '
        'mnu_insert_hf
        '
        Me.mnu_insert_hf.Index = 2
        Me.mnu_insert_hf.Text = "Headers and Footers"
        '
        'mnu_insert_page
        '
        Me.mnu_insert_page.Index = 3
        Me.mnu_insert_page.Text = "Page Break"
        '
        'mnu_format
        '
        Me.mnu_format.Index = 3
        Me.mnu_format.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_format_character, Me.mnu_format_paragraph, Me.mnu_format_tabs, Me.mnu_format_bullets, Me.mnu_format_styles, Me.mnu_format_hf, Me.MenuItem26, Me.mnu_format_textcolor, Me.mnu_format_txbackcolor, Me.mnu_format_image})
        Me.mnu_format.Text = "For&mat"
        '
        'mnu_format_character
        '
        Me.mnu_format_character.Index = 0
        Me.mnu_format_character.Text = "&Character..."
        '
        'mnu_format_paragraph
        '
        Me.mnu_format_paragraph.Index = 1
        Me.mnu_format_paragraph.Text = "&Paragraph..."
        '
        'mnu_format_tabs
        '
        Me.mnu_format_tabs.Index = 2
        Me.mnu_format_tabs.Text = "&Tabs..."
        '
        'mnu_format_bullets
        '
        Me.mnu_format_bullets.Index = 3
        Me.mnu_format_bullets.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_format_bullets_attr})
        Me.mnu_format_bullets.Text = "Bullets and &Numbering"
        '
        'mnu_format_bullets_attr
        '
        Me.mnu_format_bullets_attr.Index = 0
        Me.mnu_format_bullets_attr.Text = "&Attributes..."
        '
        'mnu_format_styles
        '
        Me.mnu_format_styles.Index = 4
        Me.mnu_format_styles.Text = "&Styles..."
        '
        'mnu_format_hf
        '
        Me.mnu_format_hf.Index = 5
        Me.mnu_format_hf.Text = "&Headers and Footers..."
        '
        'MenuItem26
        '
        Me.MenuItem26.Index = 6
        Me.MenuItem26.Text = "-"
        '
        'mnu_format_textcolor
        '
        Me.mnu_format_textcolor.Index = 7
        Me.mnu_format_textcolor.Text = "T&ext Color..."
        '
        'mnu_format_txbackcolor
        '
        Me.mnu_format_txbackcolor.Index = 8
        Me.mnu_format_txbackcolor.Text = "Text B&ackground Color..."
        '
        'mnu_format_image
        '
        Me.mnu_format_image.Index = 9
        Me.mnu_format_image.Text = "&Image..."
        '
        'mnu_table
        '
        Me.mnu_table.Index = 4
        Me.mnu_table.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_table_insert, Me.mnu_table_delete, Me.mnu_table_split, Me.mnu_table_select, Me.mnu_table_grid, Me.mnu_table_prop})
        Me.mnu_table.Text = "&Table"
        '
        'mnu_table_insert
        '
        Me.mnu_table_insert.Index = 0
        Me.mnu_table_insert.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_table_insert_table, Me.MenuItem10, Me.mnu_table_insert_column_left, Me.mnu_table_insert_column_right, Me.MenuItem15, Me.mnu_table_insert_row_above, Me.mnu_table_insert_row_below})
        Me.mnu_table_insert.Text = "&Insert"
        '
        'mnu_table_insert_table
        '
        Me.mnu_table_insert_table.Index = 0
        Me.mnu_table_insert_table.Text = "&Table..."
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 1
        Me.MenuItem10.Text = "-"
        '
        'mnu_table_insert_column_left
        '
        Me.mnu_table_insert_column_left.Index = 2
        Me.mnu_table_insert_column_left.Text = "Column to the &Left"
        '
        'mnu_table_insert_column_right
        '
        Me.mnu_table_insert_column_right.Index = 3
        Me.mnu_table_insert_column_right.Text = "Column to the &Right"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 4
        Me.MenuItem15.Text = "-"
        '
        'mnu_table_insert_row_above
        '
        Me.mnu_table_insert_row_above.Index = 5
        Me.mnu_table_insert_row_above.Text = "Row &Above"
        '
        'mnu_table_insert_row_below
        '
        Me.mnu_table_insert_row_below.Index = 6
        Me.mnu_table_insert_row_below.Text = "Row &Below"
        '
        'mnu_table_delete
        '
        Me.mnu_table_delete.Index = 1
        Me.mnu_table_delete.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_table_delete_table, Me.mnu_table_delete_column, Me.mnu_table_delete_rows})
        Me.mnu_table_delete.Text = "&Delete"
        '
        'mnu_table_delete_table
        '
        Me.mnu_table_delete_table.Index = 0
        Me.mnu_table_delete_table.Text = "Table"
        '
        'mnu_table_delete_column
        '
        Me.mnu_table_delete_column.Index = 1
        Me.mnu_table_delete_column.Text = "&Column"
        '
        'mnu_table_delete_rows
        '
        Me.mnu_table_delete_rows.Index = 2
        Me.mnu_table_delete_rows.Text = "&Rows"
        '
        'mnu_table_split
        '
        Me.mnu_table_split.Index = 2
        Me.mnu_table_split.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_table_split_above, Me.mnu_table_split_below})
        Me.mnu_table_split.Text = "&Split"
        '
        'mnu_table_split_above
        '
        Me.mnu_table_split_above.Index = 0
        Me.mnu_table_split_above.Text = "&Above"
        '
        'mnu_table_split_below
        '
        Me.mnu_table_split_below.Index = 1
        Me.mnu_table_split_below.Text = "&Below"
        '
        'mnu_table_select
        '
        Me.mnu_table_select.Index = 3
        Me.mnu_table_select.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_table_select_table, Me.mnu_table_select_row, Me.mnu_table_select_cell})
        Me.mnu_table_select.Text = "Select"
        '
        'mnu_table_select_table
        '
        Me.mnu_table_select_table.Index = 0
        Me.mnu_table_select_table.Text = "&Table"
        '
        'mnu_table_select_row
        '
        Me.mnu_table_select_row.Index = 1
        Me.mnu_table_select_row.Text = "&Row"
        '
        'mnu_table_select_cell
        '
        Me.mnu_table_select_cell.Index = 2
        Me.mnu_table_select_cell.Text = "&Cell"
        '
        'mnu_table_grid
        '
        Me.mnu_table_grid.Index = 4
        Me.mnu_table_grid.Text = "&Grid Lines"
        '
        'mnu_table_prop
        '
        Me.mnu_table_prop.Index = 5
        Me.mnu_table_prop.Text = "&Properties..."
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 5
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem4})
        Me.MenuItem3.Text = "Options"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 0
        Me.MenuItem4.Text = "Template Suffix..."
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 6
        Me.MenuItem12.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem13})
        Me.MenuItem12.Text = "Help"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 0
        Me.MenuItem13.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.MenuItem13.Text = "About..."
        '
        'tbMain
        '
        Me.tbMain.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tbMain.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbb_new, Me.tbb_open, Me.tbb_save, Me.ToolBarButton4, Me.tbb_page_setup, Me.tbb_print, Me.tbb_print_preview, Me.ToolBarButton8, Me.tbb_open_database})
        Me.tbMain.DropDownArrows = True
        Me.tbMain.ImageList = Me.ImageList1
        Me.tbMain.Location = New System.Drawing.Point(0, 0)
        Me.tbMain.Name = "tbMain"
        Me.tbMain.ShowToolTips = True
        Me.tbMain.Size = New System.Drawing.Size(792, 58)
        Me.tbMain.TabIndex = 1
        '
        'tbb_new
        '
        Me.tbb_new.ImageIndex = 0
        Me.tbb_new.Text = "New Template"
        Me.tbb_new.ToolTipText = "Create a new template"
        '
        'tbb_open
        '
        Me.tbb_open.ImageIndex = 1
        Me.tbb_open.Text = "Open"
        Me.tbb_open.ToolTipText = "Open document"
        '
        'tbb_save
        '
        Me.tbb_save.ImageIndex = 2
        Me.tbb_save.Text = "Save"
        Me.tbb_save.ToolTipText = "Save template"
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbb_page_setup
        '
        Me.tbb_page_setup.ImageIndex = 3
        Me.tbb_page_setup.Text = "Page Setup"
        Me.tbb_page_setup.ToolTipText = "Open page setup dialog"
        '
        'tbb_print
        '
        Me.tbb_print.ImageIndex = 5
        Me.tbb_print.Text = "Print"
        Me.tbb_print.ToolTipText = "Print document"
        '
        'tbb_print_preview
        '
        Me.tbb_print_preview.ImageIndex = 4
        Me.tbb_print_preview.Text = "Print Preview"
        Me.tbb_print_preview.ToolTipText = "Print preview"
        '
        'ToolBarButton8
        '
        Me.ToolBarButton8.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbb_open_database
        '
        Me.tbb_open_database.ImageIndex = 6
        Me.tbb_open_database.Text = "Open Database"
        Me.tbb_open_database.ToolTipText = "Open database"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TabControl3)
        Me.Panel1.Controls.Add(Me.Splitter2)
        Me.Panel1.Controls.Add(Me.TabControl2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 58)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(288, 647)
        Me.Panel1.TabIndex = 2
        '
        'TabControl3
        '
        Me.TabControl3.Appearance = Crownwood.Magic.Controls.TabControl.VisualAppearance.MultiDocument
        Me.TabControl3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TabControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl3.IDEPixelArea = True
        Me.TabControl3.IDEPixelBorder = False
        Me.TabControl3.Location = New System.Drawing.Point(0, 259)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.SelectedTab = Me.TabPage5
        Me.TabControl3.ShowArrows = False
        Me.TabControl3.ShowClose = False
        Me.TabControl3.Size = New System.Drawing.Size(288, 388)
        Me.TabControl3.TabIndex = 2
        Me.TabControl3.TabPages.AddRange(New Crownwood.Magic.Controls.TabPage() {Me.TabPage5})
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Button1)
        Me.TabPage5.Controls.Add(Me.tvFields)
        Me.TabPage5.Controls.Add(Me.pgFields)
        Me.TabPage5.Location = New System.Drawing.Point(0, 25)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(288, 363)
        Me.TabPage5.TabIndex = 3
        Me.TabPage5.Title = "Fields"
        '
        'Button1
        '
        Me.Button1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Enabled = False
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.ImageIndex = 8
        Me.Button1.ImageList = Me.ImageList1
        Me.Button1.Location = New System.Drawing.Point(8, 88)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(272, 24)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Delete Field"
        '
        'ImageList3
        '
        Me.ImageList3.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList3.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList3.ImageStream = CType(resources.GetObject("ImageList3.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList3.TransparentColor = System.Drawing.Color.Transparent
        '
        'pgFields
        '
        Me.pgFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pgFields.CommandsVisibleIfAvailable = True
        Me.pgFields.HelpForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pgFields.LargeButtons = False
        Me.pgFields.LineColor = System.Drawing.SystemColors.ScrollBar
        Me.pgFields.Location = New System.Drawing.Point(8, 120)
        Me.pgFields.Name = "pgFields"
        Me.pgFields.Size = New System.Drawing.Size(272, 232)
        Me.pgFields.TabIndex = 1
        Me.pgFields.Text = "PropertyGrid1"
        Me.pgFields.ViewBackColor = System.Drawing.SystemColors.Window
        Me.pgFields.ViewForeColor = System.Drawing.SystemColors.WindowText
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Location = New System.Drawing.Point(0, 256)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(288, 3)
        Me.Splitter2.TabIndex = 1
        Me.Splitter2.TabStop = False
        '
        'TabControl2
        '
        Me.TabControl2.Appearance = Crownwood.Magic.Controls.TabControl.VisualAppearance.MultiDocument
        Me.TabControl2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabControl2.IDEPixelArea = True
        Me.TabControl2.IDEPixelBorder = False
        Me.TabControl2.Location = New System.Drawing.Point(0, 0)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.SelectedTab = Me.TabPage4
        Me.TabControl2.ShowArrows = False
        Me.TabControl2.ShowClose = False
        Me.TabControl2.Size = New System.Drawing.Size(288, 256)
        Me.TabControl2.TabIndex = 0
        Me.TabControl2.TabPages.AddRange(New Crownwood.Magic.Controls.TabPage() {Me.TabPage4})
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage4.Controls.Add(Me.Label3)
        Me.TabPage4.Controls.Add(Me.Label2)
        Me.TabPage4.Controls.Add(Me.DatabaseTables)
        Me.TabPage4.Controls.Add(Me.Button3)
        Me.TabPage4.Controls.Add(Me.ComboBox1)
        Me.TabPage4.Controls.Add(Me.Label1)
        Me.TabPage4.Controls.Add(Me.Button2)
        Me.TabPage4.Controls.Add(Me.ListDatabaseFields)
        Me.TabPage4.Icon = CType(resources.GetObject("TabPage4.Icon"), System.Drawing.Icon)
        Me.TabPage4.Location = New System.Drawing.Point(0, 25)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(288, 231)
        Me.TabPage4.TabIndex = 4
        Me.TabPage4.Title = "Database"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(120, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Fields:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Tables:"
        '
        'DatabaseTables
        '
        Me.DatabaseTables.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DatabaseTables.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.DatabaseTables.ItemHeight = 14
        Me.DatabaseTables.Location = New System.Drawing.Point(8, 64)
        Me.DatabaseTables.Name = "DatabaseTables"
        Me.DatabaseTables.Size = New System.Drawing.Size(104, 130)
        Me.DatabaseTables.TabIndex = 6
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button3.ImageList = Me.ImageList1
        Me.Button3.Location = New System.Drawing.Point(216, 24)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(64, 21)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "Open..."
        '
        'ComboBox1
        '
        Me.ComboBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox1.Location = New System.Drawing.Point(8, 24)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(200, 21)
        Me.ComboBox1.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Databases:"
        '
        'Button2
        '
        Me.Button2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.ImageIndex = 7
        Me.Button2.ImageList = Me.ImageList1
        Me.Button2.Location = New System.Drawing.Point(8, 200)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(272, 24)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "Insert Field"
        '
        'ListDatabaseFields
        '
        Me.ListDatabaseFields.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListDatabaseFields.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ListDatabaseFields.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.ListDatabaseFields.ItemHeight = 14
        Me.ListDatabaseFields.Items.AddRange(New Object() {"BLANK FIELD"})
        Me.ListDatabaseFields.Location = New System.Drawing.Point(120, 64)
        Me.ListDatabaseFields.Name = "ListDatabaseFields"
        Me.ListDatabaseFields.Size = New System.Drawing.Size(160, 130)
        Me.ListDatabaseFields.TabIndex = 1
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.SystemColors.Control
        Me.Splitter1.Location = New System.Drawing.Point(288, 58)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 647)
        Me.Splitter1.TabIndex = 5
        Me.Splitter1.TabStop = False
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem6})
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 0
        Me.MenuItem6.Text = "Image Properties..."
        '
        'tbb_cut
        '
        Me.tbb_cut.ImageIndex = 1
        Me.tbb_cut.ToolTipText = "Cut selected text"
        '
        'tbb_copy
        '
        Me.tbb_copy.ImageIndex = 0
        Me.tbb_copy.ToolTipText = "Copy selected text"
        '
        'tbb_delete
        '
        Me.tbb_delete.ImageIndex = 2
        Me.tbb_delete.ToolTipText = "Delete selected text"
        '
        'tbb_paste
        '
        Me.tbb_paste.ImageIndex = 4
        Me.tbb_paste.ToolTipText = "Paste text from clipboard"
        '
        'ttb_find
        '
        Me.ttb_find.ImageIndex = 3
        Me.ttb_find.ToolTipText = "Find text"
        '
        'ToolBarButton23
        '
        Me.ToolBarButton23.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbb_undo
        '
        Me.tbb_undo.ImageIndex = 5
        Me.tbb_undo.ToolTipText = "Undo"
        '
        'tbb_redo
        '
        Me.tbb_redo.ImageIndex = 6
        Me.tbb_redo.ToolTipText = "Redo"
        '
        'ToolBarButton26
        '
        Me.ToolBarButton26.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbb_table_insert
        '
        Me.tbb_table_insert.ImageIndex = 7
        Me.tbb_table_insert.ToolTipText = "Insert table"
        '
        'tbb_table_properties
        '
        Me.tbb_table_properties.ImageIndex = 14
        Me.tbb_table_properties.ToolTipText = "Table properties"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbb_table_insert_row_below
        '
        Me.tbb_table_insert_row_below.ImageIndex = 11
        Me.tbb_table_insert_row_below.ToolTipText = "Insert row below"
        '
        'tbb_table_insert_row_above
        '
        Me.tbb_table_insert_row_above.ImageIndex = 12
        Me.tbb_table_insert_row_above.ToolTipText = "Insert row above"
        '
        'tbb_table_insert_col_left
        '
        Me.tbb_table_insert_col_left.ImageIndex = 9
        Me.tbb_table_insert_col_left.ToolTipText = "Insert column to the left"
        '
        'tbb_table_insert_col_right
        '
        Me.tbb_table_insert_col_right.ImageIndex = 8
        Me.tbb_table_insert_col_right.ToolTipText = "Insert column to the right"
        '
        'tbb_table_delete_row
        '
        Me.tbb_table_delete_row.ImageIndex = 13
        Me.tbb_table_delete_row.ToolTipText = "Delete row"
        '
        'tbb_table_delete_col
        '
        Me.tbb_table_delete_col.ImageIndex = 10
        Me.tbb_table_delete_col.ToolTipText = "Delete column"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbb_hf_prop
        '
        Me.tbb_hf_prop.Enabled = False
        Me.tbb_hf_prop.ImageIndex = 18
        Me.tbb_hf_prop.ToolTipText = "Header / Footer properties"
        '
        'tbb_hf_switch
        '
        Me.tbb_hf_switch.Enabled = False
        Me.tbb_hf_switch.ImageIndex = 15
        Me.tbb_hf_switch.ToolTipText = "Switch to header / footer"
        '
        'tbb_hf_default
        '
        Me.tbb_hf_default.Enabled = False
        Me.tbb_hf_default.ImageIndex = 16
        Me.tbb_hf_default.ToolTipText = "Goto default page header"
        '
        'tbb_hf_firstpage
        '
        Me.tbb_hf_firstpage.Enabled = False
        Me.tbb_hf_firstpage.ImageIndex = 17
        Me.tbb_hf_firstpage.ToolTipText = "Goto first page header"
        '
        'tbSub
        '
        Me.tbSub.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tbSub.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbb_cut, Me.tbb_copy, Me.tbb_delete, Me.tbb_paste, Me.ttb_find, Me.ToolBarButton23, Me.tbb_undo, Me.tbb_redo, Me.ToolBarButton26, Me.tbb_table_insert, Me.tbb_table_properties, Me.ToolBarButton2, Me.tbb_table_insert_row_below, Me.tbb_table_insert_row_above, Me.tbb_table_insert_col_left, Me.tbb_table_insert_col_right, Me.tbb_table_delete_row, Me.tbb_table_delete_col, Me.ToolBarButton1, Me.tbb_hf_prop, Me.tbb_hf_switch, Me.tbb_hf_default, Me.tbb_hf_firstpage})
        Me.tbSub.ButtonSize = New System.Drawing.Size(20, 20)
        Me.tbSub.Divider = False
        Me.tbSub.DropDownArrows = True
        Me.tbSub.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.tbSub.ImageList = Me.ImageList2
        Me.tbSub.Location = New System.Drawing.Point(0, 0)
        Me.tbSub.Name = "tbSub"
        Me.tbSub.ShowToolTips = True
        Me.tbSub.Size = New System.Drawing.Size(501, 26)
        Me.tbSub.TabIndex = 8
        '
        'tvFields
        '
        Me.tvFields.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvFields.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.tvFields.HideSelection = False
        Me.tvFields.ImageList = Me.ImageList3
        Me.tvFields.ItemHeight = 16
        Me.tvFields.Location = New System.Drawing.Point(8, 8)
        Me.tvFields.Name = "tvFields"
        Me.tvFields.SelectedImageIndex = 3
        Me.tvFields.Size = New System.Drawing.Size(272, 72)
        Me.tvFields.TabIndex = 2
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(792, 705)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.tbMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "Form1"
        Me.Text = "TX Template Designer"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.TabControl3.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
End Namespace
