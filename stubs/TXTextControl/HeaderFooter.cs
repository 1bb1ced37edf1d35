// Stand-in for the outside word-processing control's headers and footers (namespace
// TXTextControl): each is an object with its own text, shown as a strip docked above (headers) or
// below (footers) the TextControl in its parent, so that no line of the text is covered. Clicking
// into one activates it; Activate and Deactivate raise HeaderFooterActivated and
// HeaderFooterDeactivated at once.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;

namespace TXTextControl
{
    [Flags]
    public enum HeaderFooterType
    {
        HeaderBlank = 1,
        Footer = 2,
        HeaderFirstPage = 4,
        FooterFirstPage = 8
    }

    public enum HeaderFooterStyles
    {
        Default,
        FirstPage,
        EvenOdd,
        FirstPageEvenOdd
    }

    public class HeaderFooterEventArgs : EventArgs
    {
        internal HeaderFooterEventArgs(HeaderFooter headerFooter)
        {
            HeaderFooter = headerFooter;
        }

        public HeaderFooter HeaderFooter { get; private set; }
    }

    public delegate void HeaderFooterEventHandler(object sender, HeaderFooterEventArgs e);

    public class HeaderFooter
    {
        private readonly TextControl owner;
        internal readonly RichTextBox Box = new RichTextBox();

        internal HeaderFooter(TextControl owner, HeaderFooterType type)
        {
            this.owner = owner;
            Type = type;
            Selection = new Selection(Box);
            Box.Height = 48;
            Box.Dock = (type & (HeaderFooterType.HeaderBlank | HeaderFooterType.HeaderFirstPage)) != 0 ? DockStyle.Top : DockStyle.Bottom;
            Box.Enter += delegate { if (owner.ActiveHeaderFooter != this) Activate(); };
            FieldHost host = new FieldHost(owner, Box);
            ApplicationFields = new ApplicationFieldCollection(host);
            TextFields = new TextFieldCollection(host);
        }

        public HeaderFooterType Type { get; private set; }

        public Selection Selection { get; private set; }

        public ApplicationFieldCollection ApplicationFields { get; private set; }

        public TextFieldCollection TextFields { get; private set; }

        /// <summary>Moves the input into this header or footer.</summary>
        public void Activate()
        {
            if (owner.ActiveHeaderFooter == this) return;
            if (owner.ActiveHeaderFooter != null) owner.ActiveHeaderFooter.Deactivate();
            owner.ActiveHeaderFooter = this;
            Box.Focus();
            owner.OnHeaderFooterActivated(new HeaderFooterEventArgs(this));
        }

        /// <summary>Moves the input back into the main text.</summary>
        public void Deactivate()
        {
            if (owner.ActiveHeaderFooter != this) return;
            owner.ActiveHeaderFooter = null;
            owner.OnHeaderFooterDeactivated(new HeaderFooterEventArgs(this));
            owner.Focus();
        }
    }

    public class HeaderFooterCollection : IEnumerable
    {
        private readonly TextControl owner;
        private readonly List<HeaderFooter> items = new List<HeaderFooter>();

        internal HeaderFooterCollection(TextControl owner)
        {
            this.owner = owner;
            owner.ParentChanged += delegate { items.ForEach(Show); };
        }

        /// <summary>Docks the strip in the control's parent, next to the control.</summary>
        private void Show(HeaderFooter item)
        {
            Control parent = owner.Parent;
            if (parent == null) return;
            parent.Controls.Add(item.Box);
            parent.Controls.SetChildIndex(item.Box, parent.Controls.GetChildIndex(owner) + 1);
        }

        public int Count
        {
            get { return items.Count; }
        }

        /// <summary>Which kinds of pages have headers and footers of their own; kept, not laid out.</summary>
        public HeaderFooterStyles Styles { get; set; }

        /// <summary>Adds a header or footer for each type in the flags that is not there yet.</summary>
        public bool Add(HeaderFooterType types)
        {
            foreach (HeaderFooterType type in Enum.GetValues(typeof(HeaderFooterType)))
            {
                if ((types & type) == 0 || GetItem(type) != null) continue;
                HeaderFooter item = new HeaderFooter(owner, type);
                items.Add(item);
                Show(item);
            }
            return true;
        }

        /// <summary>Removes the header or footer of each type in the flags.</summary>
        public void Remove(HeaderFooterType types)
        {
            foreach (HeaderFooter item in items.FindAll(i => (types & i.Type) != 0))
            {
                item.Deactivate();
                if (item.Box.Parent != null) item.Box.Parent.Controls.Remove(item.Box);
                items.Remove(item);
            }
        }

        public HeaderFooter GetItem(HeaderFooterType type)
        {
            return items.Find(i => i.Type == type);
        }

        public HeaderFooterEnumerator GetEnumerator()
        {
            return new HeaderFooterEnumerator(items.ToArray());
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }

        public class HeaderFooterEnumerator : ItemEnumerator
        {
            internal HeaderFooterEnumerator(HeaderFooter[] items)
                : base(items)
            {
            }
        }
    }
}
