/*
 * Builds a label editor window around one TX Text Control and turns each menu command into a call
 * on that control. InitializeComponent creates the menus and docked bars, and the Load handler
 * then attaches the bars to the text control. Page Setup hands the control to TPageSetup, which
 * reads and writes its page size and margins. Insert Group passes the page size to the label-group
 * dialog and adds one borderless text frame per row and column on page 1. Fill In and the Label
 * menu's Popup handler then work on whatever frames the control holds.
 */
using System;

namespace WinForm1
{
    /// <summary>
    /// Main window of the label editor. Editing, file handling, printing and label frames all run
    /// through TextControl1.
    /// </summary>
    public class TWinForm1 : System.Windows.Forms.Form
    {
        System.Windows.Forms.MainMenu mainMenu1;
        System.Windows.Forms.MenuItem mnuFile;
        System.Windows.Forms.MenuItem mnuFile_New;
        System.Windows.Forms.MenuItem mnuFile_Open;
        System.Windows.Forms.MenuItem menuItem1;
        System.Windows.Forms.MenuItem mnuFile_SaveAs;
        System.Windows.Forms.MenuItem menuItem2;
        System.Windows.Forms.MenuItem mnuFile_Print;
        System.Windows.Forms.MenuItem mnuFile_PageSetup;
        System.Windows.Forms.MenuItem menuItem3;
        System.Windows.Forms.MenuItem mnuFile_Exit;
        System.Windows.Forms.MenuItem mnuEdit;
        System.Windows.Forms.MenuItem mnuEdit_Cut;
        System.Windows.Forms.MenuItem mnuEdit_Copy;
        System.Windows.Forms.MenuItem mnuEdit_Paste;
        System.Windows.Forms.MenuItem mnuFormat;
        System.Windows.Forms.MenuItem mnuFormat_Character;
        System.Windows.Forms.MenuItem mnuFormat_Paragraph;
        System.Windows.Forms.MenuItem mnuFormat_Style;
        System.Windows.Forms.MenuItem mnuLabel;
        System.Windows.Forms.MenuItem mnuLabel_InsertGroup;
        System.Windows.Forms.MenuItem mnuLabel_Properties;
        System.Windows.Forms.MenuItem mnuLabel_FillIn;
        System.ComponentModel.Container Components;
        TXTextControl.ButtonBar ButtonBar1;
        TXTextControl.RulerBar RulerBar1;
        TXTextControl.StatusBar StatusBar1;
        /// <summary>
        /// Every menu handler, the docked bars and all inserted label frames act on this single
        /// control.
        /// </summary>
        TXTextControl.TextControl TextControl1;
        public TWinForm1()
            : base()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool Disposing)
        {
            // Components are disposed only on an explicit Dispose, not during finalization.
            if (Disposing)
            {
                if ((this.Components != null))
                    this.Components.Dispose();
            }
            base.Dispose(Disposing);
        }

        #region Designer generated code
        /// <summary>
        /// TextControl1 is added to Controls before the bars. Windows Forms docks controls in
        /// reverse z-order, so the Fill control is laid out last and takes the space that the Top
        /// and Bottom bars leave.
        /// </summary>
        void InitializeComponent()
        {
            this.mainMenu1 = new System.Windows.Forms.MainMenu();
            this.mnuFile = new System.Windows.Forms.MenuItem();
            this.mnuFile_New = new System.Windows.Forms.MenuItem();
            this.mnuFile_Open = new System.Windows.Forms.MenuItem();
            this.menuItem1 = new System.Windows.Forms.MenuItem();
            this.mnuFile_SaveAs = new System.Windows.Forms.MenuItem();
            this.menuItem2 = new System.Windows.Forms.MenuItem();
            this.mnuFile_Print = new System.Windows.Forms.MenuItem();
            this.mnuFile_PageSetup = new System.Windows.Forms.MenuItem();
            this.menuItem3 = new System.Windows.Forms.MenuItem();
            this.mnuFile_Exit = new System.Windows.Forms.MenuItem();
            this.mnuEdit = new System.Windows.Forms.MenuItem();
            this.mnuEdit_Cut = new System.Windows.Forms.MenuItem();
            this.mnuEdit_Copy = new System.Windows.Forms.MenuItem();
            this.mnuEdit_Paste = new System.Windows.Forms.MenuItem();
            this.mnuFormat = new System.Windows.Forms.MenuItem();
            this.mnuFormat_Character = new System.Windows.Forms.MenuItem();
            this.mnuFormat_Paragraph = new System.Windows.Forms.MenuItem();
            this.mnuFormat_Style = new System.Windows.Forms.MenuItem();
            this.mnuLabel = new System.Windows.Forms.MenuItem();
            this.mnuLabel_InsertGroup = new System.Windows.Forms.MenuItem();
            this.mnuLabel_Properties = new System.Windows.Forms.MenuItem();
            this.mnuLabel_FillIn = new System.Windows.Forms.MenuItem();
            this.ButtonBar1 = new TXTextControl.ButtonBar();
            this.RulerBar1 = new TXTextControl.RulerBar();
            this.StatusBar1 = new TXTextControl.StatusBar();
            this.TextControl1 = new TXTextControl.TextControl();
            this.SuspendLayout();
            // 
            // mainMenu1
            // 
            this.mainMenu1.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] { this.mnuFile, this.mnuEdit, this.mnuFormat, this.mnuLabel });
            // 
            // mnuFile
            // 
            this.mnuFile.Index = 0;
            this.mnuFile.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] { this.mnuFile_New, this.mnuFile_Open, this.menuItem1, this.mnuFile_SaveAs, this.menuItem2, this.mnuFile_Print, this.mnuFile_PageSetup, this.menuItem3, this.mnuFile_Exit });
            this.mnuFile.Text = "&File";
            // 
            // mnuFile_New
            // 
            this.mnuFile_New.Index = 0;
            this.mnuFile_New.Text = "&New";
            this.mnuFile_New.Click += new System.EventHandler(this.mnuFile_New_Click);
            // 
            // mnuFile_Open
            // 
            this.mnuFile_Open.Index = 1;
            this.mnuFile_Open.Text = "&Open...";
            this.mnuFile_Open.Click += new System.EventHandler(this.mnuFile_Open_Click);
            // 
            // menuItem1
            // 
            this.menuItem1.Index = 2;
            this.menuItem1.Text = "-";
            // 
            // mnuFile_SaveAs
            // 
            this.mnuFile_SaveAs.Index = 3;
            this.mnuFile_SaveAs.Text = "S&ave As...";
            this.mnuFile_SaveAs.Click += new System.EventHandler(this.mnuFile_SaveAs_Click);
            // 
            // menuItem2
            // 
            this.menuItem2.Index = 4;
            this.menuItem2.Text = "-";
            // 
            // mnuFile_Print
            // 
            this.mnuFile_Print.Index = 5;
            this.mnuFile_Print.Text = "&Print...";
            this.mnuFile_Print.Click += new System.EventHandler(this.mnuFile_Print_Click);
            // 
            // mnuFile_PageSetup
            // 
            this.mnuFile_PageSetup.Index = 6;
            this.mnuFile_PageSetup.Text = "Page &Setup";
            this.mnuFile_PageSetup.Click += new System.EventHandler(this.mnuFile_PageSetup_Click);
            // 
            // menuItem3
            // 
            this.menuItem3.Index = 7;
            this.menuItem3.Text = "-";
            // 
            // mnuFile_Exit
            // 
            this.mnuFile_Exit.Index = 8;
            this.mnuFile_Exit.Text = "E&xit";
            this.mnuFile_Exit.Click += new System.EventHandler(this.mnuFile_Exit_Click);
            // 
            // mnuEdit
            // 
            this.mnuEdit.Index = 1;
            this.mnuEdit.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] { this.mnuEdit_Cut, this.mnuEdit_Copy, this.mnuEdit_Paste });
            this.mnuEdit.Text = "&Edit";
            // 
            // mnuEdit_Cut
            // 
            this.mnuEdit_Cut.Index = 0;
            this.mnuEdit_Cut.Text = "Cu&t";
            this.mnuEdit_Cut.Click += new System.EventHandler(this.mnuEdit_Cut_Click);
            // 
            // mnuEdit_Copy
            // 
            this.mnuEdit_Copy.Index = 1;
            this.mnuEdit_Copy.Text = "&Copy";
            this.mnuEdit_Copy.Click += new System.EventHandler(this.mnuEdit_Copy_Click);
            // 
            // mnuEdit_Paste
            // 
            this.mnuEdit_Paste.Index = 2;
            this.mnuEdit_Paste.Text = "&Paste";
            this.mnuEdit_Paste.Click += new System.EventHandler(this.mnuEdit_Paste_Click);
            // 
            // mnuFormat
            // 
            this.mnuFormat.Index = 2;
            this.mnuFormat.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] { this.mnuFormat_Character, this.mnuFormat_Paragraph, this.mnuFormat_Style });
            this.mnuFormat.Text = "F&ormat";
            // 
            // mnuFormat_Character
            // 
            this.mnuFormat_Character.Index = 0;
            this.mnuFormat_Character.Text = "&Character...";
            this.mnuFormat_Character.Click += new System.EventHandler(this.mnuFormat_Character_Click);
            // 
            // mnuFormat_Paragraph
            // 
            this.mnuFormat_Paragraph.Index = 1;
            this.mnuFormat_Paragraph.Text = "&Paragraph...";
            this.mnuFormat_Paragraph.Click += new System.EventHandler(this.mnuFormat_Paragraph_Click);
            // 
            // mnuFormat_Style
            // 
            this.mnuFormat_Style.Index = 2;
            this.mnuFormat_Style.Text = "&Style...";
            this.mnuFormat_Style.Click += new System.EventHandler(this.mnuFormat_Style_Click);
            // 
            // mnuLabel
            // 
            this.mnuLabel.Index = 3;
            this.mnuLabel.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] { this.mnuLabel_InsertGroup, this.mnuLabel_Properties, this.mnuLabel_FillIn });
            this.mnuLabel.Text = "&Label";
            this.mnuLabel.Popup += new System.EventHandler(this.mnuLabel_Popup);
            // 
            // mnuLabel_InsertGroup
            // 
            this.mnuLabel_InsertGroup.Index = 0;
            this.mnuLabel_InsertGroup.Text = "&Insert Group...";
            this.mnuLabel_InsertGroup.Click += new System.EventHandler(this.mnuLabel_InsertGroup_Click);
            // 
            // mnuLabel_Properties
            // 
            this.mnuLabel_Properties.Index = 1;
            this.mnuLabel_Properties.Text = "&Properties...";
            this.mnuLabel_Properties.Click += new System.EventHandler(this.mnuLabel_Properties_Click);
            // 
            // mnuLabel_FillIn
            // 
            this.mnuLabel_FillIn.Index = 2;
            this.mnuLabel_FillIn.Text = "&Fill In";
            this.mnuLabel_FillIn.Click += new System.EventHandler(this.mnuLabel_FillIn_Click);
            // 
            // ButtonBar1
            // 
            this.ButtonBar1.Dock = System.Windows.Forms.DockStyle.Top;
            this.ButtonBar1.Location = new System.Drawing.Point(0, 0);
            this.ButtonBar1.Name = "ButtonBar1";
            this.ButtonBar1.Size = new System.Drawing.Size(608, 28);
            this.ButtonBar1.TabIndex = 0;
            this.ButtonBar1.TabStop = false;
            this.ButtonBar1.Text = "ButtonBar1";
            // 
            // RulerBar1
            // 
            this.RulerBar1.Dock = System.Windows.Forms.DockStyle.Top;
            this.RulerBar1.Location = new System.Drawing.Point(0, 28);
            this.RulerBar1.Name = "RulerBar1";
            this.RulerBar1.Size = new System.Drawing.Size(608, 25);
            this.RulerBar1.TabIndex = 1;
            this.RulerBar1.TabStop = false;
            this.RulerBar1.Text = "RulerBar1";
            // 
            // StatusBar1
            // 
            this.StatusBar1.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.StatusBar1.Location = new System.Drawing.Point(0, 383);
            this.StatusBar1.Name = "StatusBar1";
            this.StatusBar1.Size = new System.Drawing.Size(608, 19);
            this.StatusBar1.TabIndex = 2;
            this.StatusBar1.TabStop = false;
            // 
            // TextControl1
            // 
            this.TextControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TextControl1.Font = new System.Drawing.Font("Arial", 10F);
            this.TextControl1.Location = new System.Drawing.Point(0, 53);
            this.TextControl1.Name = "TextControl1";
            this.TextControl1.PageMargins.Bottom = 0;
            this.TextControl1.PageMargins.Left = 0;
            this.TextControl1.PageMargins.Right = 0;
            this.TextControl1.PageMargins.Top = 0;
            this.TextControl1.Size = new System.Drawing.Size(608, 330);
            this.TextControl1.TabIndex = 3;
            this.TextControl1.ViewMode = TXTextControl.ViewMode.PageView;
            // 
            // TWinForm1
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.ClientSize = new System.Drawing.Size(608, 402);
            this.Controls.Add(this.TextControl1);
            this.Controls.Add(this.StatusBar1);
            this.Controls.Add(this.RulerBar1);
            this.Controls.Add(this.ButtonBar1);
            this.Menu = this.mainMenu1;
            this.Name = "TWinForm1";
            this.Text = "TX Text Control - Label Printer";
            this.Load += new System.EventHandler(TWinForm1_Load);
            this.ResumeLayout(false);
        }
        #endregion

        private void TWinForm1_Load(object sender, System.EventArgs e)
        {
            // The bars are attached here, after InitializeComponent has created both the bars and
            // the text control.
            this.TextControl1.ButtonBar = this.ButtonBar1;
            this.TextControl1.RulerBar = this.RulerBar1;
            this.TextControl1.StatusBar = this.StatusBar1;
        }

        private void mnuFile_New_Click(object sender, System.EventArgs e)
        {
            TextControl1.ResetContents();
        }

        private void mnuFile_Open_Click(object sender, System.EventArgs e)
        {
            TextControl1.Load();
        }

        private void mnuFile_SaveAs_Click(object sender, System.EventArgs e)
        {
            TextControl1.Save();
        }

        private void mnuFile_Print_Click(object sender, System.EventArgs e)
        {
            TextControl1.Print("Label Printer");
        }

        private void mnuFile_PageSetup_Click(object sender, System.EventArgs e)
        {
            // The page setup dialog is shown for TextControl1 and works on that control's page
            // settings.
            PageSetup.TPageSetup dlgPageSetup = new PageSetup.TPageSetup();
            // TPageSetup keeps no fields, so a fresh instance per click carries nothing over from
            // earlier uses.
            dlgPageSetup.ShowDialog(TextControl1);
        }

        private void mnuFile_Exit_Click(object sender, System.EventArgs e)
        {
            this.Close();
        }

        private void mnuEdit_Cut_Click(object sender, System.EventArgs e)
        {
            TextControl1.Cut();
        }

        private void mnuEdit_Copy_Click(object sender, System.EventArgs e)
        {
            TextControl1.Copy();
        }

        private void mnuEdit_Paste_Click(object sender, System.EventArgs e)
        {
            TextControl1.Paste();
        }

        private void mnuFormat_Character_Click(object sender, System.EventArgs e)
        {
            TextControl1.FontDialog();
        }

        private void mnuFormat_Paragraph_Click(object sender, System.EventArgs e)
        {
            TextControl1.ParagraphFormatDialog();
        }

        private void mnuFormat_Style_Click(object sender, System.EventArgs e)
        {
            TextControl1.FormattingStylesDialog();
        }

        private void mnuLabel_InsertGroup_Click(object sender, System.EventArgs e)
        {
            InsertLabelGroup.TInsertLabelGroup dlgInsertLabelGroup = new InsertLabelGroup.TInsertLabelGroup();
            // The page height and width are handed over as TextControl1 reports them, before the
            // dialog is shown.
            dlgInsertLabelGroup.PageHeight = TextControl1.PageSize.Height;
            dlgInsertLabelGroup.PageWidth = TextControl1.PageSize.Width;
            dlgInsertLabelGroup.ShowDialog();
            // Rows are the outer loop and columns the inner one, so frames are added row by row,
            // left to right. With 2 rows and 3 columns, six frames are added, and the first cell
            // gets zero offset because both indices start at 1.
            for (int i = 1; i <= dlgInsertLabelGroup.NoOfRows; i++)
            {
                
                for (int j = 1; j <= dlgInsertLabelGroup.NoOfColumns; j++)
                {
                    // Positions are in millimetres, cell (1,1) at the page margins. With margin
                    // 10, label width 60 and gap 5, column 3 starts at 10 + 2 * 65 = 140 mm.
                    int x = dlgInsertLabelGroup.PageMarginLeft + (j - 1) * (dlgInsertLabelGroup.LabelWidth + dlgInsertLabelGroup.SpaceHorizontal);
					
                    // Rows follow the same rule as columns, using the top margin and the vertical
                    // gap. With margin 10, label height 30 and gap 5, row 2 starts at 10 + 1 * 35
                    // = 45 mm.
                    int y = dlgInsertLabelGroup.PageMarginTop + (i - 1) * (dlgInsertLabelGroup.LabelHeight + dlgInsertLabelGroup.SpaceVertical);

                    // The millimetre sizes are converted to twips and rounded to whole twips by
                    // Convert.ToInt32.
                    System.Drawing.Size size = new System.Drawing.Size(Convert.ToInt32(dlgInsertLabelGroup.LabelWidth * PageLayoutConstants.TwipsInMm), Convert.ToInt32(dlgInsertLabelGroup.LabelHeight * PageLayoutConstants.TwipsInMm));

                    // The frame gets its twip size here, and its position is supplied only when it
                    // is added to the collection below.
                    TXTextControl.TextFrame oTextFrame = new TXTextControl.TextFrame(size);
                    // A zero border keeps the frame outline from being drawn around each label.
                    oTextFrame.BorderWidth = 0;
					// The position uses the same millimetre-to-twip factor as the size, so a frame
					// and its offset stay in one unit.
					System.Drawing.Point p = new System.Drawing.Point(Convert.ToInt32(x * PageLayoutConstants.TwipsInMm), Convert.ToInt32(y * PageLayoutConstants.TwipsInMm));
                    // Every frame goes onto page 1 at the computed point. Rows or columns set to
                    // zero add no frames.
                    TextControl1.TextFrames.Add(oTextFrame, 1, p, TXTextControl.TextFrameInsertionMode.Relative);
                }
            }
            // The dialog is disposed only after the loops, because they read its properties on
            // every pass.
            dlgInsertLabelGroup.Dispose();
        }

        private void mnuLabel_Properties_Click(object sender, System.EventArgs e)
        {
            // This item is reachable only while the Popup handler found a frame through GetItem().
            TextControl1.TextFrameAttributesDialog();
        }

        private void mnuLabel_FillIn_Click(object sender, System.EventArgs e)
        {
            int x = 0;
            // The counter is held outside the loop so that each frame gets the next number.
            foreach (TXTextControl.TextFrame oTextFrame in TextControl1.TextFrames)
            {
                // Numbering starts at 0 and follows the order in which the TextFrames collection
                // enumerates frames, not their position on the page.
                oTextFrame.Selection.Text = "Text Frame #" + x.ToString();
                x++;
            }

        }

        private void mnuLabel_Popup(object sender, System.EventArgs e)
        {
            // Properties is enabled only while GetItem() returns a frame, and Fill In only when at
            // least one frame exists.
            mnuLabel_Properties.Enabled = (TextControl1.TextFrames.GetItem() != null);
            mnuLabel_FillIn.Enabled = (TextControl1.TextFrames.Count > 0);
        }
    }
}
