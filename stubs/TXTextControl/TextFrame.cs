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
        Relative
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
                Box.BorderStyle = value > 0 ? BorderStyle.FixedSingle : BorderStyle.None;
            }
        }

        public Color BackColor
        {
            get { return Box.BackColor; }
            set { Box.BackColor = value; }
        }

        [Browsable(false)]
        public Selection Selection { get; private set; }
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
            frame.Page = page;
            frame.Location = location;
            frame.Box.Location = new Point(location.X / TextFrame.TwipsPerPixel, location.Y / TextFrame.TwipsPerPixel);
            Frames.Add(frame);
            owner.Controls.Add(frame.Box);
            frame.Box.BringToFront();
            return true;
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

    /// <summary>The selected text of the control or of a text frame.</summary>
    public class Selection
    {
        private readonly TextBoxBase box;

        internal Selection(TextBoxBase box)
        {
            this.box = box;
        }

        public string Text
        {
            get { return box.SelectedText; }
            set { box.SelectedText = value; }
        }
    }
}
