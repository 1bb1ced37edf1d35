// Stand-in for the outside word-processing control's text fields (namespace TXTextControl): a
// field is a range of the text of the control, a header or footer, or a text frame. The ranges
// move with the edits before them; an edit that removes a whole field deletes it. Start is 1-based
// as in the real control; a DocumentTarget is a point.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Xml;

namespace TXTextControl
{
    public enum ApplicationFieldFormat
    {
        None,
        MSWord,
        All
    }

    public enum TextFieldPosition
    {
        InsideTextField,
        OutsideTextField
    }

    public class TextField
    {
        internal FieldHost Host;
        internal int From;
        internal int To;
        private string text = "";

        public TextField()
        {
            Editable = true;
            Deleteable = true;
        }

        public TextField(string text)
            : this()
        {
            this.text = text ?? "";
        }

        /// <summary>Whether the control raises the text field events for it.</summary>
        internal virtual bool Reported
        {
            get { return true; }
        }

        public int ID { get; set; }
        public string Name { get; set; }
        public bool Editable { get; set; }
        public bool Deleteable { get; set; }
        public bool DoubledInputPosition { get; set; }
        public bool ShowActivated { get; set; }

        /// <summary>The first character's position, counted from 1.</summary>
        public int Start
        {
            get { return From + 1; }
        }

        public int Length
        {
            get { return To - From; }
        }

        /// <summary>The field's text in the document; setting it replaces that range.</summary>
        public string Text
        {
            get { return Host == null ? text : Host.Box.Text.Substring(From, To - From); }
            set
            {
                text = value ?? "";
                if (Host != null) Host.Replace(this, text);
            }
        }
    }

    public class ApplicationField : TextField
    {
        public ApplicationField(ApplicationFieldFormat format, string typeName, string text, string[] parameters)
            : base(text)
        {
            TypeName = typeName;
            Parameters = parameters;
        }

        public string TypeName { get; private set; }
        public string[] Parameters { get; set; }
    }

    public class DocumentTarget : TextField
    {
        public DocumentTarget(string targetName)
        {
            TargetName = targetName;
        }

        private string targetName;

        public string TargetName
        {
            get { return targetName; }
            set
            {
                targetName = value;
                if (Host != null) Host.Owner.OnChanged();
            }
        }
    }

    public class TextFieldEventArgs : EventArgs
    {
        internal TextFieldEventArgs(TextField field)
        {
            TextField = field;
        }

        public TextField TextField { get; private set; }
    }

    public delegate void TextFieldEventHandler(object sender, TextFieldEventArgs e);

    internal enum FieldEvent
    {
        Created,
        Deleted,
        Entered,
        Left,
        Clicked,
        Changed
    }

    /// <summary>The fields of one text box, kept in document order as its text changes.</summary>
    internal class FieldHost
    {
        internal readonly RichTextBox Box;
        internal readonly TextControl Owner;
        internal readonly List<TextField> Fields = new List<TextField>();
        private string last;
        private TextField current;
        private bool quiet;
        private bool pressed;

        internal FieldHost(TextControl owner, RichTextBox box)
        {
            Owner = owner;
            Box = box;
            last = box.Text;
            // A change of any text part is a change of the document, once the ranges follow it.
            box.TextChanged += delegate
            {
                Edited();
                owner.OnChanged();
            };
            box.SelectionChanged += delegate { InputMoved(); };
            if (box == owner) return;
            // A selection in a header, footer or frame is reported as the control's own.
            box.SelectionChanged += delegate { owner.OnPartSelectionChanged(); };
            box.MouseDown += delegate { Pressed(); };
            box.MouseUp += delegate { Released(); };
        }

        /// <summary>While a mouse button is down, entering and leaving fields waits for its release.</summary>
        internal void Pressed()
        {
            pressed = true;
        }

        internal void Released()
        {
            pressed = false;
            InputMoved();
            if (current != null) Owner.RaiseTextField(FieldEvent.Clicked, current);
        }

        /// <summary>Puts the field's text at the input position and keeps its range.</summary>
        internal void Add(TextField field)
        {
            Owner.Change(delegate
            {
                int at = Box.SelectionStart;
                string text = field.Text;
                Box.SelectionLength = 0;
                Box.SelectedText = text;
                field.Host = this;
                field.From = at;
                field.To = at + text.Length;
                if (field.ID == 0) field.ID = Owner.NextFieldID();
                Insert(field);
            });
            if (field.Reported) Owner.RaiseTextField(FieldEvent.Created, field);
        }

        internal void Insert(TextField field)
        {
            Fields.Add(field);
            Fields.Sort((a, b) => a.From != b.From ? a.From.CompareTo(b.From) : (a is DocumentTarget ? 0 : 1) - (b is DocumentTarget ? 0 : 1));
        }

        /// <summary>Forgets every field, as emptying the document does.</summary>
        internal void Reset()
        {
            Fields.Clear();
            current = null;
            last = Box.Text;
        }

        /// <summary>Takes the field out of the document, leaving its text.</summary>
        internal void Remove(TextField field)
        {
            if (!Fields.Remove(field)) return;
            field.Host = null;
            if (current == field) current = null;
            Owner.OnChanged();
            if (field.Reported) Owner.RaiseTextField(FieldEvent.Deleted, field);
        }

        /// <summary>Replaces the field's text; the input stays where it was, in or out of the field.</summary>
        internal void Replace(TextField field, string text)
        {
            int from = field.From, to = field.To;
            int start = Box.SelectionStart, length = Box.SelectedText.Length;
            quiet = true;
            try
            {
                Owner.Change(delegate
                {
                    Fields.Remove(field);
                    Box.Select(from, to - from);
                    Box.SelectedText = text;
                    field.From = from;
                    field.To = from + text.Length;
                    Insert(field);
                    if (start >= to) start += text.Length - (to - from);
                    else if (start > from) start = Math.Min(start, field.To);
                    Box.Select(start, length);
                });
            }
            finally
            {
                quiet = false;
            }
            if (field.Reported) Owner.RaiseTextField(FieldEvent.Changed, field);
        }

        /// <summary>Moves the ranges by the edit that turned the last text into the new one.</summary>
        private void Edited()
        {
            string now = Box.Text;
            int p = 0;
            while (p < last.Length && p < now.Length && last[p] == now[p]) p++;
            int s = 0;
            while (s < last.Length - p && s < now.Length - p && last[last.Length - 1 - s] == now[now.Length - 1 - s]) s++;
            int removed = last.Length - p - s, inserted = now.Length - p - s;
            last = now;
            if (removed == 0 && inserted == 0) return;
            foreach (TextField f in Fields.ToArray())
            {
                // Tables and lists take in text typed at their first or last character.
                bool edge = !f.Reported && f.Length > 0 && removed == 0;
                if (f.To < p || (f.To == p && f.Length > 0 && !edge)) continue;
                if (f.From >= p + removed && !(edge && f.From == p))
                {
                    f.From += inserted - removed;
                    f.To += inserted - removed;
                }
                else if (f.Length > 0 && f.From >= p && f.To <= p + removed)
                {
                    Remove(f);
                }
                else
                {
                    f.From = Math.Min(f.From, p + inserted);
                    f.To = f.To <= p + removed ? p + inserted : f.To + inserted - removed;
                    if (f.Reported) Owner.RaiseTextField(FieldEvent.Changed, f);
                }
            }
        }

        /// <summary>Raises Left and Entered as the input moves out of and into fields.</summary>
        internal void InputMoved()
        {
            if (quiet || pressed) return;
            int at = Box.SelectionStart;
            TextField now = Fields.Find(f => f.Reported && f.From < at && at < f.To);
            if (now == current) return;
            TextField old = current;
            current = now;
            if (old != null) Owner.RaiseTextField(FieldEvent.Left, old);
            if (now != null) Owner.RaiseTextField(FieldEvent.Entered, now);
        }

        /// <summary>Writes the fields' ranges and attributes as field elements of parent.</summary>
        internal void Save(XmlElement parent)
        {
            foreach (TextField f in Fields)
            {
                XmlElement e = (XmlElement)parent.AppendChild(parent.OwnerDocument.CreateElement("field"));
                e.SetAttribute("kind", f.GetType().Name);
                e.SetAttribute("range", f.From + " " + f.To + " " + f.ID);
                e.SetAttribute("flags", string.Join(" ", new[] { f.Editable, f.Deleteable, f.DoubledInputPosition, f.ShowActivated }));
                if (f.Name != null) e.SetAttribute("name", f.Name);
                ApplicationField app = f as ApplicationField;
                if (app != null)
                {
                    e.SetAttribute("type", app.TypeName);
                    foreach (string parameter in app.Parameters ?? new string[0])
                        e.AppendChild(parent.OwnerDocument.CreateElement("param")).InnerText = parameter;
                }
                if (f is DocumentTarget) e.SetAttribute("target", ((DocumentTarget)f).TargetName);
                ListRange list = f as ListRange;
                if (list != null) e.SetAttribute("list", string.Join(" ", new object[] { (int)list.Type, (int)list.NumberFormat, list.Level, list.LeftIndent, list.HangingIndent }));
            }
        }

        /// <summary>Reads back what Save wrote, after the text.</summary>
        internal void Load(XmlElement parent)
        {
            // Mono's Rtf setter raises no TextChanged: the next edit is read against this text.
            last = Box.Text;
            foreach (XmlElement e in parent.SelectNodes("field"))
            {
                TextField f;
                switch (e.GetAttribute("kind"))
                {
                    case "ApplicationField":
                        List<string> parameters = new List<string>();
                        foreach (XmlElement p in e.SelectNodes("param")) parameters.Add(p.InnerText);
                        f = new ApplicationField(ApplicationFieldFormat.MSWord, e.GetAttribute("type"), "", parameters.ToArray());
                        break;
                    case "DocumentTarget":
                        f = new DocumentTarget(e.GetAttribute("target"));
                        break;
                    case "Table":
                        f = new Table { Owner = Owner };
                        break;
                    case "ListRange":
                        int[] l = Array.ConvertAll(e.GetAttribute("list").Split(' '), int.Parse);
                        f = new ListRange { Type = (ListType)l[0], NumberFormat = (NumberFormat)l[1], Level = l[2], LeftIndent = l[3], HangingIndent = l[4] };
                        break;
                    default:
                        f = new TextField();
                        break;
                }
                int[] range = Array.ConvertAll(e.GetAttribute("range").Split(' '), int.Parse);
                bool[] flags = Array.ConvertAll(e.GetAttribute("flags").Split(' '), bool.Parse);
                f.From = range[0];
                f.To = range[1];
                f.ID = range[2];
                f.Editable = flags[0];
                f.Deleteable = flags[1];
                f.DoubledInputPosition = flags[2];
                f.ShowActivated = flags[3];
                if (e.HasAttribute("name")) f.Name = e.GetAttribute("name");
                f.Host = this;
                Insert(f);
                Owner.SeenFieldID(f.ID);
            }
        }

        /// <summary>The field that holds the input, or null.</summary>
        internal TextField Current
        {
            get { return current; }
        }
    }

    /// <summary>The fields of one kind in a text part, in document order.</summary>
    public class TextFieldCollectionBase : IEnumerable
    {
        internal readonly FieldHost Host;

        internal TextFieldCollectionBase(FieldHost host)
        {
            Host = host;
        }

        /// <summary>Whether this collection holds the field.</summary>
        internal virtual bool Holds(TextField field)
        {
            return true;
        }

        public int Count
        {
            get { return Host.Fields.FindAll(Holds).Count; }
        }

        public bool CanAdd
        {
            get { return Host.Box.Enabled && !Host.Box.ReadOnly; }
        }

        public TextFieldEnumerator GetEnumerator()
        {
            return new TextFieldEnumerator(Host.Fields.FindAll(Holds));
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }

        public class TextFieldEnumerator : ItemEnumerator
        {
            internal TextFieldEnumerator(List<TextField> fields)
                : base(fields)
            {
            }
        }
    }

    /// <summary>The typed members of a field collection.</summary>
    public class TextFieldCollectionBase<T> : TextFieldCollectionBase where T : TextField
    {
        internal TextFieldCollectionBase(FieldHost host)
            : base(host)
        {
        }

        internal override bool Holds(TextField field)
        {
            return field is T;
        }

        public bool Add(T field)
        {
            Host.Add(field);
            return true;
        }

        public void Remove(T field)
        {
            Host.Remove(field);
        }

        /// <summary>The field that holds the input position, or null.</summary>
        public T GetItem()
        {
            return Host.Current as T;
        }

        public T GetItem(int id)
        {
            return (T)Host.Fields.Find(f => Holds(f) && f.ID == id);
        }
    }

    public class TextFieldCollection : TextFieldCollectionBase<TextField>
    {
        internal TextFieldCollection(FieldHost host) : base(host) { }

        /// <summary>Plain text fields only, not application fields or targets.</summary>
        internal override bool Holds(TextField field)
        {
            return field.GetType() == typeof(TextField);
        }
    }

    public class ApplicationFieldCollection : TextFieldCollectionBase<ApplicationField>
    {
        internal ApplicationFieldCollection(FieldHost host) : base(host) { }
    }

    public class DocumentTargetCollection : TextFieldCollectionBase<DocumentTarget>
    {
        internal DocumentTargetCollection(FieldHost host) : base(host) { }
    }
}
