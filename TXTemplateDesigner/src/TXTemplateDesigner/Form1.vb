Option Strict Off
Option Explicit On

Imports System
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports TXTextControl.DB
Imports System.Drawing.Printing
Imports Crownwood.Magic.Menus
Imports System.ComponentModel
Imports Crownwood.Magic.Common
Imports System.Drawing.Drawing2D
Imports TXTextControl
Imports txTemplateDesigner.FieldProducer
Imports ScrollBars = TXTextControl.ScrollBars

Namespace TXTemplateDesigner
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Declarations "
    ''' <summary>
    ''' Declared WithEvents so that Handles clauses are attached and detached automatically each
    ''' time the field is assigned. These fields are Nothing until InitializeComponent runs.
    ''' </summary>
    Friend WithEvents ImageList3 As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Friend makes these controls reachable from any type in the same assembly, not only from
    ''' Form1. With Option Strict Off at the top of the file, code that reads or assigns these
    ''' fields through Object converts implicitly, so a wrong type shows up only at run time as an
    ''' InvalidCastException.
    ''' </summary>
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A ContextMenu is shown only when it is assigned to a control's ContextMenu property. Its
    ''' Popup event fires just before the menu appears, which is the last point where item states
    ''' such as Enabled or Checked can still be changed.
    ''' </summary>
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_table_delete_rows As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' RulerBar, ButtonBar and StatusBar from TX Text Control act on a TextControl only once they
    ''' are linked to it through the TextControl property of the same name.
    ''' </summary>
    Friend WithEvents RulerBar1 As TXTextControl.RulerBar
    Friend WithEvents ButtonBar1 As TXTextControl.ButtonBar
    Friend WithEvents StatusBar1 As TXTextControl.StatusBar
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_table_split As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' ToolBarButton has no Click event of its own. A press is reported by the owning ToolBar's
    ''' ButtonClick event, with the pressed button in e.Button, so WithEvents on a button field can
    ''' only serve component events such as Disposed.
    ''' </summary>
    Friend WithEvents tbb_cut As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbb_copy As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbb_delete As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbb_paste As System.Windows.Forms.ToolBarButton
    Friend WithEvents ttb_find As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnu_table_delete_column As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBarButton23 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbb_undo As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbb_redo As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton26 As System.Windows.Forms.ToolBarButton
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_table_split_above As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Each TreeView node can carry any object in its Tag. SelectedNode is Nothing when no node is
    ''' selected, and AfterSelect fires after the selection changes, whether it changes by mouse, by
    ''' keyboard or from code.
    ''' </summary>
    Friend WithEvents tvFields As System.Windows.Forms.TreeView
    ''' <summary>
    ''' Each ToolBar raises ButtonClick only for its own buttons, so a handler attached to tbSub
    ''' never sees presses on tbMain's buttons, and the other way round.
    ''' </summary>
    Friend WithEvents tbSub As System.Windows.Forms.ToolBar
    Friend WithEvents tbb_hf_firstpage As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbb_hf_default As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbb_hf_switch As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbb_table_insert As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnu_table_delete_table As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' ShowDialog returns DialogResult.OK only when the user confirms. On Cancel, FileName keeps
    ''' its previous value, so callers have to test the result rather than the name.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents tbb_hf_prop As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbb_table_delete_col As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnu_insert_hf As System.Windows.Forms.MenuItem
    Friend WithEvents TabControl1 As Crownwood.Magic.Controls.TabControl
    Friend WithEvents mnu_table_split_below As System.Windows.Forms.MenuItem
    Friend WithEvents TabPage1 As Crownwood.Magic.Controls.TabPage
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_table_delete As System.Windows.Forms.MenuItem
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbb_table_properties As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbMain As System.Windows.Forms.ToolBar
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents mnu_table_insert_row_below As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_table_insert_row_above As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Toolbar buttons choose their icon from the ToolBar's ImageList by ImageIndex, which is a
    ''' position. Inserting or removing an image therefore shifts the icon of every button whose
    ''' index comes after it.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_table_insert_column_right As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_table_insert_column_left As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_table_insert_table As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_table_insert As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_table As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' ColorDialog keeps the last chosen colour in its Color property between calls, so it opens on
    ''' the previous choice unless Color is set before ShowDialog.
    ''' </summary>
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents mnu_format_image As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_format_txbackcolor As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_format_textcolor As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_format_hf As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_format_styles As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_format_bullets_attr As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_format_bullets As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_format_tabs As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_format_paragraph As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_format_character As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_format As System.Windows.Forms.MenuItem
    Friend WithEvents tbb_table_delete_row As System.Windows.Forms.ToolBarButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_table_grid As System.Windows.Forms.MenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents mnu_table_select_cell As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_edit_select As System.Windows.Forms.MenuItem
    Friend WithEvents TextControl1 As TXTextControl.TextControl
    ''' <summary>
    ''' A Splitter resizes the control docked on the same edge just before it in docking order.
    ''' Changing the z-order or the Dock value of neighbouring controls changes which panel it
    ''' drags.
    ''' </summary>
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents TabControl2 As Crownwood.Magic.Controls.TabControl
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents TabPage4 As Crownwood.Magic.Controls.TabPage
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents mnu_insert_page As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_insert_image As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnu_insert As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_edit As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_file As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents tbb_table_insert_col_right As System.Windows.Forms.ToolBarButton
    Friend WithEvents TabControl3 As Crownwood.Magic.Controls.TabControl
    Friend WithEvents mnu_edit_replace As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_table_select_row As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents TabPage5 As Crownwood.Magic.Controls.TabPage
    Friend WithEvents mnu_edit_redo As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_table_prop As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' ListBox items are stored as Object and displayed through ToString unless DisplayMember is
    ''' set. When nothing is selected, SelectedIndex is -1 and SelectedItem is Nothing, and every
    ''' reader has to handle that case.
    ''' </summary>
    Friend WithEvents ListDatabaseFields As System.Windows.Forms.ListBox
    Friend WithEvents mnu_edit_undo As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_edit_find As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_edit_paste As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_edit_delete As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_edit_copy As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_edit_cut As System.Windows.Forms.MenuItem
    Friend WithEvents Button2 As System.Windows.Forms.Button
    ''' <summary>
    ''' PropertyGrid edits the object assigned to SelectedObject by reflection and writes changes
    ''' straight into that object. System.ComponentModel attributes on its properties, such as
    ''' Browsable, Category and ReadOnly, decide what appears and what can be edited.
    ''' </summary>
    Friend WithEvents pgFields As System.Windows.Forms.PropertyGrid
    ''' <summary>
    ''' Like the list boxes, SelectedIndex is -1 while no item is chosen, so code that reads the
    ''' selection has to allow for that value.
    ''' </summary>
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents tbb_open_database As System.Windows.Forms.ToolBarButton
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents tbb_print_preview As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbb_print As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbb_table_insert_col_left As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbb_page_setup As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbb_save As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbb_open As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbb_new As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnu_table_select_table As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_file_print As System.Windows.Forms.MenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents mnu_file_exit As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_file_saveas As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' PageSetupDialog.ShowDialog throws an ArgumentException unless Document, PageSettings or
    ''' PrinterSettings is assigned first. The user's choices are written into those objects rather
    ''' than returned.
    ''' </summary>
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents mnu_file_save As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_file_close As System.Windows.Forms.MenuItem
    Friend WithEvents tbb_table_insert_row_below As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnu_file_new As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_file_open As System.Windows.Forms.MenuItem
    Friend WithEvents tbb_table_insert_row_above As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' DatabaseTables and ListDatabaseFields are separate lists, so filling or clearing one has no
    ''' effect on the other's items or selection.
    ''' </summary>
    Friend WithEvents DatabaseTables As System.Windows.Forms.ListBox
    Friend WithEvents mnu_file_page_setup As System.Windows.Forms.MenuItem
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents mnu_table_select As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBarButton8 As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnu_file_print_preview As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' Holds the components created against this container, for example an ImageList constructed
    ''' with the container as its argument. Disposing the container disposes each of them, while
    ''' child controls are owned through the form's Controls collection instead.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Untyped ArrayList, so items come back as Object and need a cast when read.
    ''' </summary>
    Private alDatabases As New System.Collections.ArrayList
    ''' <summary>
    ''' myField, myFile and myToolbarHandler each hold one instance created with the form. Every
    ''' member that reads these fields shares that instance, so state one call leaves in it is seen
    ''' by the next call unless the field is reassigned.
    ''' </summary>
    Private myField As New tmpField
    ''' <summary>
    ''' Defaults to 0 until set.
    ''' </summary>
    Private curField As Integer
    Private myFile As New FileHandler
    Private myToolbarHandler As New ToolbarHandler
    ''' <summary>
    ''' Nothing until assigned, so any code that reads it has to allow for Nothing.
    ''' </summary>
    Private m_ActiveHeaderFooter As TXTextControl.HeaderFooter
    ''' <summary>
    ''' Defaults to False until set.
    ''' </summary>
    Private lockedDatabase As Boolean
    ''' <summary>
    ''' Defaults to 0 until set.
    ''' </summary>
    Private fieldClickedPos As Integer
#End Region

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment. The clipboard, drag-and-drop and the common
    ''' dialogs declared above, such as OpenFileDialog and SaveFileDialog, rely on COM and fail with
    ''' a ThreadStateException on an MTA thread.
    ''' </summary>
    <STAThread()> _
    Shared Sub Main()
        ' Application.Run blocks and pumps messages on this thread until the form closes, so the
        ' process ends when this form is closed.
        Application.Run(New Form1)
    End Sub

    ''' <summary>
    ''' The VB field initializers below (alDatabases, myField, myFile, myToolbarHandler) run right
    ''' after MyBase.New. That means they already exist before InitializeComponent creates the
    ''' controls and any event can fire.
    ''' </summary>
    Public Sub New()
        ' A VB constructor must call the base constructor as its first statement. Writing the call
        ' out keeps InitializeComponent running only after System.Windows.Forms.Form has finished
        ' its own setup.
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Standard dispose pattern. When disposing is False the call comes from the finalizer, and
    ''' other managed objects may already be finalized, so they are touched only when it is True.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer adds no component that needs a container, so
        ' it is checked before use.
        If disposing AndAlso components IsNot Nothing Then
            ' Disposing the container disposes each component registered in it, such as ImageLists
            ' that hold image handles. The form's child controls are disposed through
            ' MyBase.Dispose, not here.
            components.Dispose()
        End If
        ' The base call comes last so the form and its child controls are released after the
        ' components they may still reference.
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
