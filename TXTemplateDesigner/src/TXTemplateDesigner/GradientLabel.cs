/*
 * A label that paints its own horizontal gradient background and draws its text near the left
 * edge. A GradientButton is docked at its right side.
 */
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace TXTemplateDesigner
{
    class GradientLabel : Label
    {
        private Color m_color1;
        private Color m_color2;
        private LinearGradientMode m_mode;

        public GradientLabel() :base() {
            this.Paint += new PaintEventHandler(GradientLabel_Paint);
            m_mode = LinearGradientMode.Horizontal;
            m_color1 = Color.FromKnownColor(KnownColor.ActiveCaption);
            m_color2 = Color.FromKnownColor(KnownColor.InactiveCaption);

            GradientButton button = new GradientButton();
            // Docking right keeps the button against the label's right edge when the label is
            // resized.
            button.Dock = DockStyle.Right;
            this.Controls.Add(button);
        }

        private void GradientLabel_Paint(object sender, PaintEventArgs e) {
            Rectangle r = this.ClientRectangle;
            // The gradient fills the whole client area and starts from the system ActiveCaption
            // colour.
            Brush bi = new LinearGradientBrush(r, Color.FromKnownColor(KnownColor.ActiveCaption), m_color2, m_mode);
            Brush bf = new SolidBrush(this.ForeColor);

            e.Graphics.FillRectangle(bi, r);
            // The text's vertical offset is Height/2 using integer division, minus the font size,
            // plus 1; for a height of 20 and a font size of 8 this gives 10 - 8 + 1 = 3.
            e.Graphics.DrawString(this.Text, this.Font, bf,new PointF(3, this.Height / 2 - this.Font.Size + 1));
            // Both brushes are created on every paint, so they are disposed here after drawing to
            // release their GDI handles.
            bi.Dispose();
            bf.Dispose();
        }
    }
}
