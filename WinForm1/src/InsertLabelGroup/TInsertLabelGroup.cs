/*
 * Takes a label grid layout: eight numeric inputs are built from parallel caption and default
 * arrays, capped on load by the page size converted to millimetres, and copied into public fields
 * when OK is clicked. The caller must set PageWidth and PageHeight before showing the form,
 * because Load reads them.
 */
using System;

namespace InsertLabelGroup
{
    /// <summary>
    /// Asks for a grid of labels on the page: rows, columns, label size, spacing and the page
    /// margins, all in whole millimetres. The page size (hundredths of an inch) is set by the
    /// caller and bounds the inputs. Until OK is pressed every value stays 0.
    /// </summary>
    public class TInsertLabelGroup : System.Windows.Forms.Form
    {
        public int PageWidth;
        public int PageHeight;
        public int NoOfRows;
        public int NoOfColumns;
        public int LabelWidth;
        public int LabelHeight;
        public int SpaceHorizontal;
        public int SpaceVertical;
        public int PageMarginLeft;
        public int PageMarginTop;

        System.Windows.Forms.Label lblPage;
        System.Windows.Forms.NumericUpDown[] Inputs;
        System.Windows.Forms.Button btnOK;
        System.Windows.Forms.Button btnCancel;

        public TInsertLabelGroup()
            : base()
        {
            InitializeComponent();
        }

        #region Designer generated code
        /// <summary>
        /// Inputs keeps the Captions order, and Load and btnOK_Click both rely on those index
        /// positions.
        /// </summary>
        void InitializeComponent()
        {
            string[] Captions = { "Rows:", "Columns:", "Label width (mm):", "Label height (mm):", "Horizontal space (mm):", "Vertical space (mm):", "Left margin (mm):", "Top margin (mm):" };
            decimal[] Defaults = { 5, 2, 80, 45, 5, 5, 15, 15 };
            this.lblPage = new System.Windows.Forms.Label();
            this.Inputs = new System.Windows.Forms.NumericUpDown[Captions.Length];
            this.btnOK = new System.Windows.Forms.Button();
            this.btnCancel = new System.Windows.Forms.Button();
            this.SuspendLayout();
            this.lblPage.Location = new System.Drawing.Point(12, 12);
            this.lblPage.Size = new System.Drawing.Size(260, 20);
            this.Controls.Add(this.lblPage);
            for (int i = 0; i < Captions.Length; i++)
            {
                System.Windows.Forms.Label Caption = new System.Windows.Forms.Label();
                Caption.Text = Captions[i];
                Caption.Location = new System.Drawing.Point(12, 42 + i * 28);
                Caption.Size = new System.Drawing.Size(150, 20);
                this.Inputs[i] = new System.Windows.Forms.NumericUpDown();
                this.Inputs[i].Name = "Input" + i;
                this.Inputs[i].Location = new System.Drawing.Point(170, 40 + i * 28);
                this.Inputs[i].Size = new System.Drawing.Size(100, 20);
                this.Inputs[i].Maximum = 1000;
                this.Inputs[i].Value = Defaults[i];
                this.Controls.Add(Caption);
                this.Controls.Add(this.Inputs[i]);
            }
            this.btnOK.Text = "OK";
            this.btnOK.Location = new System.Drawing.Point(114, 272);
            this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            this.btnCancel.Text = "Cancel";
            this.btnCancel.Location = new System.Drawing.Point(196, 272);
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.btnCancel);
            this.AcceptButton = this.btnOK;
            this.CancelButton = this.btnCancel;
            this.ClientSize = new System.Drawing.Size(284, 308);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Name = "TInsertLabelGroup";
            this.Text = "Insert Label Group";
            this.Load += new System.EventHandler(this.TInsertLabelGroup_Load);
            this.ResumeLayout(false);
        }
        #endregion

        /// <summary>
        /// For example, PageWidth 850 gives 215.9, rounded to 216 mm, and PageHeight 1100 gives 279
        /// mm.
        /// </summary>
        private void TInsertLabelGroup_Load(object sender, System.EventArgs e)
        {
            // Hundredths of an inch to millimetres: one hundredth is 0.254 mm.
            int WidthMm = Convert.ToInt32(PageWidth * 0.254);
            int HeightMm = Convert.ToInt32(PageHeight * 0.254);
            this.lblPage.Text = "Page: " + WidthMm.ToString() + " x " + HeightMm.ToString() + " mm";
            // Entry i bounds Inputs[i] and follows the Captions order, replacing the initial
            // maximum of 1000.
            int[] Bounds = { HeightMm, WidthMm, WidthMm, HeightMm, WidthMm, HeightMm, WidthMm, HeightMm };
            for (int i = 0; i < Bounds.Length; i++)
            {
                // A page size of 0 would give a maximum of 0; this keeps it at least 1.
                this.Inputs[i].Maximum = Math.Max(Bounds[i], 1);
            }
        }

        /// <summary>
        /// Cancel skips this, so the fields keep their earlier values, which are 0 the first time.
        /// </summary>
        private void btnOK_Click(object sender, System.EventArgs e)
        {
            NoOfRows = (int)this.Inputs[0].Value;
            NoOfColumns = (int)this.Inputs[1].Value;
            LabelWidth = (int)this.Inputs[2].Value;
            LabelHeight = (int)this.Inputs[3].Value;
            SpaceHorizontal = (int)this.Inputs[4].Value;
            SpaceVertical = (int)this.Inputs[5].Value;
            PageMarginLeft = (int)this.Inputs[6].Value;
            PageMarginTop = (int)this.Inputs[7].Value;
        }
    }
}
