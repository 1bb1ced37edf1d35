// Stand-in for the outside word-processing control's text frames (namespace TXTextControl): a
// frame is a child text box of the TextControl, placed at its position (twips, 15 to a pixel).
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace TXTextControl
{
    public enum TextFrameInsertionMode
    {
        Relative,
        AboveTheText
    }

    public class TextFrame
    {
        internal const int TwipsPerPixel = 15;
        internal readonly RichTextBox Box = new RichTextBox();
        private Size size;
        private int borderWidth = 20;

        public TextFrame(Size size)
        {
            Selection = new Selection(Box);
            Size = size;
        }

        /// <summary>The frame's size in twips.</summary>
        public Size Size
        {
            get { return size; }
            set
            {
                size = value;
                Box.Size = new Size(value.Width / TwipsPerPixel, value.Height / TwipsPerPixel);
            }
        }

        /// <summary>The frame's place on its page in twips.</summary>
        public Point Location { get; internal set; }

        [Browsable(false)]
        public int Page { get; internal set; }

        /// <summary>The border's width in twips; 0 draws none.</summary>
        public int BorderWidth
        {
            get { return borderWidth; }
            set
            {
                borderWidth = value;
                Box.BorderStyle = value > 0 ? System.Windows.Forms.BorderStyle.FixedSingle : System.Windows.Forms.BorderStyle.None;
            }
        }

        public Color BackColor
        {
            get { return Box.BackColor; }
            set { Box.BackColor = value; }
        }

        [Browsable(false)]
        public Selection Selection { get; private set; }

        [Browsable(false)]
        public ApplicationFieldCollection ApplicationFields { get; private set; }

        [Browsable(false)]
        public TextFieldCollection TextFields { get; private set; }

        /// <summary>Moves the input into the frame.</summary>
        public void Activate()
        {
            Box.Focus();
        }

        internal void Attach(TextControl owner)
        {
            if (ApplicationFields != null) return;
            FieldHost host = new FieldHost(owner, Box);
            ApplicationFields = new ApplicationFieldCollection(host);
            TextFields = new TextFieldCollection(host);
            Box.Enter += delegate { owner.RaiseTextFrame(0, this); };
            Box.Leave += delegate { owner.RaiseTextFrame(1, this); };
            Box.MouseUp += delegate(object sender, MouseEventArgs e) { if (e.Button == MouseButtons.Right) owner.RaiseTextFrame(2, this); };
        }
    }

    public class TextFrameCollection : IEnumerable
    {
        private readonly TextControl owner;
        internal readonly List<TextFrame> Frames = new List<TextFrame>();

        internal TextFrameCollection(TextControl owner)
        {
            this.owner = owner;
        }

        public int Count
        {
            get { return Frames.Count; }
        }

        /// <summary>Places the frame on the page at location (twips).</summary>
        public bool Add(TextFrame frame, int page, Point location, TextFrameInsertionMode mode)
        {
            frame.Attach(owner);
            frame.Page = page;
            frame.Location = location;
            frame.Box.Location = new Point(location.X / TextFrame.TwipsPerPixel, location.Y / TextFrame.TwipsPerPixel);
            Frames.Add(frame);
            owner.Controls.Add(frame.Box);
            frame.Box.BringToFront();
            owner.OnChanged();
            return true;
        }

        /// <summary>Places the frame at the input position (textPosition -1) or at the text position.</summary>
        public bool Add(TextFrame frame, HorizontalAlignment alignment, int textPosition, TextFrameInsertionMode mode)
        {
            Point at = owner.GetPositionFromCharIndex(textPosition < 0 ? owner.SelectionStart : textPosition);
            return Add(frame, 1, new Point(at.X * TextFrame.TwipsPerPixel, at.Y * TextFrame.TwipsPerPixel), mode);
        }

        /// <summary>The frame that holds the input position, or null.</summary>
        public TextFrame GetItem()
        {
            return Frames.Find(f => f.Box.Focused);
        }

        internal void Clear()
        {
            foreach (TextFrame frame in Frames)
            {
                owner.Controls.Remove(frame.Box);
            }
            Frames.Clear();
        }

        public IEnumerator GetEnumerator()
        {
            return Frames.GetEnumerator();
        }
    }

    /// <summary>The selected text of the control, a header or footer, or a text frame.</summary>
    public class Selection
    {
        private readonly RichTextBox box;

        internal Selection(RichTextBox box)
        {
            this.box = box;
        }

        public string Text
        {
            get { return box.SelectedText; }
            set { box.SelectedText = value; }
        }

        /// <summary>The first selected character, counted from 0.</summary>
        public int Start
        {
            get { return box.SelectionStart; }
            set { box.Select(value, 0); }
        }

        /// <summary>The number of selected characters (Mono's own count takes a line break as two).</summary>
        public int Length
        {
            get { return box.SelectedText.Length; }
            set { box.Select(box.SelectionStart, value); }
        }

        public Color ForeColor
        {
            get { return box.SelectionColor; }
            set
            {
                box.SelectionColor = value;
                Changed();
            }
        }

        public Color TextBackColor
        {
            get { return box.SelectionBackColor; }
            set
            {
                box.SelectionBackColor = value;
                Changed();
            }
        }

        /// <summary>A format set in the main text is a change of the document.</summary>
        private void Changed()
        {
            if (box is TextControl) ((TextControl)box).OnChanged();
        }

        /// <summary>The list format of the selected paragraphs (of the main text).</summary>
        public ListFormat ListFormat { get; internal set; }
    }

    /// <summary>A text position (from 0) and where it is on the screen.</summary>
    public class InputPosition
    {
        public InputPosition(int textPosition)
        {
            TextPosition = textPosition;
        }

        public InputPosition(int textPosition, TextFieldPosition textFieldPosition)
            : this(textPosition)
        {
        }

        internal InputPosition(int textPosition, Point location)
            : this(textPosition)
        {
            Location = location;
        }

        public int TextPosition { get; private set; }

        public Point Location { get; private set; }
    }
}
