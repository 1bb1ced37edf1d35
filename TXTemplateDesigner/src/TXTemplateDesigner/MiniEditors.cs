/*
 * Floating bars that the text control shows for the selected merge field or block. The abstract
 * base adds a name label, moves itself under the caret each time it becomes visible, refreshes the
 * label when the text changes, and turns Esc into the HideMiniEditor command. Subclasses supply
 * the shown name and can add buttons, each of which runs its own command instance when clicked.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using TXTemplateDesigner.Commands;

namespace TXTemplateDesigner
{
    /// <summary>
    /// A small bar shown inside the text control below the input position, for the selected field
    /// or block. Esc hides it.
    /// </summary>
    abstract class MiniEditor : UserControl
    {
        /// <summary>
        /// The editor whose TX control and selection the bar reads; it is set once in the
        /// constructor.
        /// </summary>
        protected readonly TemplateEditor _editor;
        protected readonly Label lblName = new Label();

        protected MiniEditor(TemplateEditor editor)
        {
            _editor = editor;
            lblName.AutoSize = false;
            lblName.TextAlign = ContentAlignment.MiddleLeft;
            lblName.Location = new Point(2, 2);
            lblName.Size = new Size(120, 20);
            Controls.Add(lblName);
            BorderStyle = BorderStyle.FixedSingle;
            BackColor = SystemColors.Info;
            Height = 26;
            // A renamed field or block shows its new name.
            editor.TX.Changed += delegate { if (Visible) lblName.Text = ShownName; };
        }

        /// <summary>
        /// Read on each show and on each text change while visible. Both subclasses here return an
        /// empty string when nothing is selected.
        /// </summary>
        protected abstract string ShownName { get; }

        protected override void OnVisibleChanged(EventArgs e)
        {
            base.OnVisibleChanged(e);
            if (!Visible) return;
            lblName.Text = ShownName;
            TXTextControl.TextControl tx = _editor.TX;
            // Converts the selection start into a client point of the text control, so the bar
            // follows the caret.
            Point caret = tx.GetPositionFromCharIndex(tx.SelectionStart);
            // The bar is clamped to the control's client width and placed one font height plus 2
            // px below the caret. For example, a caret at x 400 in a 500 px wide control with a
            // 216 px bar gives x 284.
            Location = new Point(Math.Max(0, Math.Min(caret.X, tx.ClientSize.Width - Width)), caret.Y + tx.Font.Height + 2);
            BringToFront();
        }

        protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
        {
            // Returning true marks Esc as processed, so it is not passed on to the focused button
            // or the text control.
            if (keyData == Keys.Escape)
            {
                new HideMiniEditor().Invoke();
                return true;
            }
            return base.ProcessCmdKey(ref msg, keyData);
        }

        /// <summary>
        /// Buttons are 28 by 22 px at y 1. The caller chooses x, and MiniFieldEditor spaces its
        /// buttons 30 px apart.
        /// </summary>
        protected Button AddButton(string text, int x, Command command)
        {
            Button button = new Button { Text = text, Location = new Point(x, 1), Size = new Size(28, 22), FlatStyle = FlatStyle.Flat };
            button.Click += delegate { command.Invoke(); };
            Controls.Add(button);
            return button;
        }
    }

    /// <summary>The mini editor of the selected merge field: its name, Previous, Next and Properties.</summary>
    class MiniFieldEditor : MiniEditor
    {
        public MiniFieldEditor(TemplateEditor editor)
            : base(editor)
        {
            AddButton("<", 124, new SelectPrevField()).Name = "btnPrevious";
            AddButton(">", 154, new SelectNextField()).Name = "btnNext";
            AddButton("...", 184, new EditFieldProps()).Name = "btnProperties";
            // A width of 216 fits the label, which ends at x 122, and three buttons, the last of
            // which ends at x 212.
            Width = 216;
        }

        protected override string ShownName
        {
            get { return _editor.SelectedField == null ? "" : _editor.SelectedField.Name; }
        }
    }

    /// <summary>The mini editor of the selected merge block: its name.</summary>
    class MiniBlockEditor : MiniEditor
    {
        public MiniBlockEditor(TemplateEditor editor)
            : base(editor)
        {
            // A width of 126 fits only the label, which ends at x 122.
            Width = 126;
        }

        protected override string ShownName
        {
            get { return _editor.SelectedBlock == null ? "" : _editor.SelectedBlock.Name; }
        }
    }
}
