// Stand-in for the outside tab controls of the VB Template Designer (namespace
// Crownwood.Magic.Controls): a TabControl and TabPage built on the Windows Forms ones, with the
// members the designer sets. A page selected before it is added is selected when it arrives. The
// tab strip itself takes no input: it goes to the controls of the page.
using System.Drawing;
using System.Windows.Forms;

namespace Crownwood.Magic.Controls
{
    public class TabControl : System.Windows.Forms.TabControl
    {
        public enum VisualAppearance
        {
            MultiDocument,
            MultiForm,
            MultiBox
        }

        private System.Windows.Forms.TabPage pending;

        public TabControl()
        {
            SetStyle(ControlStyles.Selectable, false);
        }

        public new VisualAppearance Appearance { get; set; }
        public BorderStyle BorderStyle { get; set; }
        public bool IDEPixelArea { get; set; }
        public bool IDEPixelBorder { get; set; }
        public bool ShowClose { get; set; }
        public bool ShowArrows { get; set; }

        public new System.Windows.Forms.TabPage SelectedTab
        {
            get { return base.SelectedTab; }
            set
            {
                if (TabPages.Contains(value)) base.SelectedTab = value;
                else pending = value;
            }
        }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            if (e.Control == pending)
            {
                pending = null;
                base.SelectedTab = (System.Windows.Forms.TabPage)e.Control;
            }
        }
    }

    public class TabPage : System.Windows.Forms.TabPage
    {
        public string Title
        {
            get { return Text; }
            set { Text = value; }
        }

        public Icon Icon { get; set; }
    }
}
