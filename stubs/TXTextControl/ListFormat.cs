// Stand-in for the outside word-processing control's list formats (namespace TXTextControl): the
// list attributes of a run of paragraphs are kept as a range of the text that moves with the
// edits. Bulleted lists show bullets; numbers are not drawn (no layout engine).
using System;
using System.ComponentModel;

namespace TXTextControl
{
    internal class ListRange : TextField
    {
        internal override bool Reported
        {
            get { return false; }
        }

        internal ListType Type;
        internal NumberFormat NumberFormat;
        internal int Level = 1;
        internal int LeftIndent;
        internal int HangingIndent;
    }

    /// <summary>The list format of the paragraphs of the selection; indents in twips.</summary>
    public class ListFormat
    {
        private readonly TextControl tx;
        private readonly FieldHost host;

        internal ListFormat(TextControl tx, FieldHost host)
        {
            this.tx = tx;
            this.host = host;
        }

        private ListRange Current
        {
            get
            {
                int at = tx.SelectionStart;
                return (ListRange)host.Fields.Find(f => f is ListRange && f.From <= at && at <= f.To);
            }
        }

        public ListType Type
        {
            get { return Current == null ? ListType.None : Current.Type; }
            set { Apply(l => l.Type = value); }
        }

        public NumberFormat NumberFormat
        {
            get { return Current == null ? NumberFormat.ArabicNumbers : Current.NumberFormat; }
            set { Apply(l => l.NumberFormat = value); }
        }

        public int Level
        {
            get { return Current == null ? 1 : Current.Level; }
            set { Apply(l => l.Level = Math.Max(1, Math.Min(10, value))); }
        }

        public int LeftIndent
        {
            get { return Current == null ? 0 : Current.LeftIndent; }
            set { Apply(l => l.LeftIndent = Math.Max(0, value)); }
        }

        public int HangingIndent
        {
            get { return Current == null ? 360 : Current.HangingIndent; }
            set { Apply(l => l.HangingIndent = value); }
        }

        /// <summary>Changes the list of the selected paragraphs, which become one list.</summary>
        private void Apply(Action<ListRange> change)
        {
            int start = tx.SelectionStart, length = tx.SelectedText.Length;
            int from = start == 0 ? 0 : tx.Text.LastIndexOf('\n', start - 1) + 1;
            int to = tx.Text.IndexOf('\n', start + length);
            if (to < 0) to = tx.TextLength;
            ListRange current = Current;
            ListRange list = new ListRange { Type = ListType.Bulleted, HangingIndent = 360, LeftIndent = 360 };
            if (current != null)
            {
                list.Type = current.Type;
                list.NumberFormat = current.NumberFormat;
                list.Level = current.Level;
                list.LeftIndent = current.LeftIndent;
                list.HangingIndent = current.HangingIndent;
            }
            host.Fields.RemoveAll(f => f is ListRange && f.From <= to && f.To >= from);
            change(list);
            tx.Select(from, to - from);
            tx.SelectionBullet = list.Type == ListType.Bulleted;
            tx.SelectionIndent = list.Type == ListType.None ? 0 : list.LeftIndent / TextFrame.TwipsPerPixel;
            tx.SelectionHangingIndent = list.Type == ListType.None ? 0 : list.HangingIndent / TextFrame.TwipsPerPixel;
            if (list.Type != ListType.None)
            {
                list.Host = host;
                list.From = from;
                list.To = to;
                host.Insert(list);
            }
            tx.Select(start, length);
            tx.OnChanged();
        }
    }
}
