/*
 * A flat, borderless 21 by 21 button that shows the text "X". It uses the system ActiveCaptionText
 * colour for its text and a transparent background.
 */
using System.Drawing;
using System.Windows.Forms;

namespace TXTemplateDesigner
{
    class GradientButton : Button
    {
        public GradientButton() {
            FlatStyle = FlatStyle.Flat;
            FlatAppearance.BorderSize = 0;
            Size = new Size(21, 21);
            Text = "X";
            ForeColor = Color.FromKnownColor(KnownColor.ActiveCaptionText);
            BackColor = Color.FromKnownColor(KnownColor.Transparent);
        }

        private void GradientButton_Paint(object sender, PaintEventArgs e) {
            Rectangle r = new Rectangle(this.Location, this.Size);
            Brush bi = new SolidBrush(Color.FromKnownColor(KnownColor.InactiveCaption));
            e.Graphics.FillRectangle(bi, r);
        }
    }
}
