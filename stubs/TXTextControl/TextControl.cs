// Stand-in for the outside word-processing control (namespace TXTextControl). It is a RichTextBox,
// so typing, selection, clipboard, undo and redo are real; beside the text it keeps a small
// document model (page settings, text fields and targets, tables, lists, text frames, images,
// headers and footers), saves all of it in one container file (XML holding the RTF of each text
// and the model) and prints through System.Drawing.Printing. No layout engine.
using System;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Windows.Forms;
using System.Xml;

namespace TXTextControl
{
    public class TextControl : RichTextBox
    {
        private StatusBar statusBar;

        public TextControl()
        {
            PageSize = new Size(850, 1100);
            PageMargins = new PageMargins(100, 100, 100, 100);
            TextFrames = new TextFrameCollection(this);
            Styles = new FormattingStyleCollection();
            HeadersAndFooters = new HeaderFooterCollection(this);
            FieldHost main = new FieldHost(this, this);
            TextFields = new TextFieldCollection(main);
            ApplicationFields = new ApplicationFieldCollection(main);
            DocumentTargets = new DocumentTargetCollection(main);
            Selection = new Selection(this);
            ParagraphFormat = new ParagraphFormat(this);
            Images = new ImageCollection(this);
            Tables = new TableCollection(this, main);
            ListFormat = new ListFormat(this, main);
            Selection.ListFormat = ListFormat;
            Sections = new SectionCollection(this);
            HideSelection = false;
        }

        /// <summary>The page size in hundredths of an inch.</summary>
        public Size PageSize { get; set; }

        /// <summary>The page margins in hundredths of an inch.</summary>
        public PageMargins PageMargins { get; set; }

        public ViewMode ViewMode { get; set; }

        public ButtonBar ButtonBar { get; set; }

        public RulerBar RulerBar { get; set; }

        public StatusBar StatusBar
        {
            get { return statusBar; }
            set
            {
                statusBar = value;
                if (value != null) value.Show(this);
            }
        }

        public TextFrameCollection TextFrames { get; private set; }

        public FormattingStyleCollection Styles { get; private set; }

        public HeaderFooterCollection HeadersAndFooters { get; private set; }

        public TextFieldCollection TextFields { get; private set; }

        public ApplicationFieldCollection ApplicationFields { get; private set; }

        public DocumentTargetCollection DocumentTargets { get; private set; }

        public Selection Selection { get; private set; }

        public ImageCollection Images { get; private set; }

        /// <summary>The format of the selected paragraphs.</summary>
        public ParagraphFormat ParagraphFormat { get; private set; }

        /// <summary>Whether control characters are shown; the stand-in shows none.</summary>
        public bool ControlChars { get; set; }

        public EditMode EditMode
        {
            get { return ReadOnly ? EditMode.ReadOnly : EditMode.Edit; }
            set { ReadOnly = value != EditMode.Edit; }
        }

        public new BorderStyle BorderStyle
        {
            get { return (BorderStyle)(int)base.BorderStyle; }
            set { base.BorderStyle = (System.Windows.Forms.BorderStyle)(int)value; }
        }

        public TableCollection Tables { get; private set; }

        public ListFormat ListFormat { get; private set; }

        public SectionCollection Sections { get; private set; }

        /// <summary>Raised when the document changes: its text, formats, fields, frames or images.</summary>
        public event EventHandler Changed;

        private int changing;

        /// <summary>Makes a change of the document and raises Changed once, after the model holds it.</summary>
        internal void Change(Action change)
        {
            Quietly(change);
            OnChanged();
        }

        /// <summary>Changes the document without raising Changed, as emptying and loading it do.</summary>
        internal void Quietly(Action change)
        {
            changing++;
            try
            {
                change();
            }
            finally
            {
                changing--;
            }
        }

        internal void OnChanged()
        {
            if (changing == 0 && Changed != null) Changed(this, EventArgs.Empty);
        }

        /// <summary>Raises Changed when the dialog was answered with OK.</summary>
        private DialogResult Changes(DialogResult result)
        {
            if (result == DialogResult.OK) OnChanged();
            return result;
        }

        public event TextFrameEventHandler TextFrameActivated;
        public event TextFrameEventHandler TextFrameDeactivated;
        public event TextFrameEventHandler TextFrameRightClicked;

        internal void RaiseTextFrame(int which, TextFrame frame)
        {
            TextFrameEventHandler handler = new[] { TextFrameActivated, TextFrameDeactivated, TextFrameRightClicked }[which];
            if (handler != null) handler(this, new TextFrameEventArgs(frame));
        }

        public RulerBar VerticalRulerBar { get; set; }

        internal int[] TabPositions = new int[0];

        /// <summary>Whether the places of document targets are marked; the stand-in marks none.</summary>
        public bool DocumentTargetMarkers { get; set; }

        public HeaderFooterActivationStyle HeaderFooterActivationStyle { get; set; }

        public HeaderFooterFrameStyle HeaderFooterFrameStyle { get; set; }

        /// <summary>The scroll position; setting it scrolls the input position into view.</summary>
        public Point ScrollLocation
        {
            get { return new Point(-GetPositionFromCharIndex(0).X, -GetPositionFromCharIndex(0).Y); }
            set { ScrollToCaret(); }
        }

        /// <summary>The zoom in percent.</summary>
        public new int ZoomFactor
        {
            get { return (int)Math.Round(base.ZoomFactor * 100); }
            set { base.ZoomFactor = value / 100f; }
        }

        public event ImageEventHandler ImageRightClicked;

        internal void OnImageRightClicked(ImageEventArgs e)
        {
            if (ImageRightClicked != null) ImageRightClicked(this, e);
        }

        public event TextFieldEventHandler TextFieldCreated;
        public event TextFieldEventHandler TextFieldDeleted;
        public event TextFieldEventHandler TextFieldEntered;
        public event TextFieldEventHandler TextFieldLeft;
        public event TextFieldEventHandler TextFieldClicked;
        public event TextFieldEventHandler TextFieldChanged;

        /// <summary>Raised when the input position moves.</summary>
        public event EventHandler InputPositionChanged;

        internal void RaiseTextField(FieldEvent which, TextField field)
        {
            TextFieldEventHandler handler = new[] { TextFieldCreated, TextFieldDeleted, TextFieldEntered, TextFieldLeft, TextFieldClicked, TextFieldChanged }[(int)which];
            if (handler != null) handler(this, new TextFieldEventArgs(field));
        }

        private int lastFieldID;

        internal int NextFieldID()
        {
            return ++lastFieldID;
        }

        internal void SeenFieldID(int id)
        {
            lastFieldID = Math.Max(lastFieldID, id);
        }

        /// <summary>The input position: its text position (from 0) and its place on the screen.</summary>
        public InputPosition InputPosition
        {
            get { return new InputPosition(SelectionStart, GetPositionFromCharIndex(SelectionStart)); }
            set { Select(value.TextPosition, 0); }
        }

        internal HeaderFooter ActiveHeaderFooter { get; set; }

        public event HeaderFooterEventHandler HeaderFooterActivated;

        public event HeaderFooterEventHandler HeaderFooterDeactivated;

        internal void OnHeaderFooterActivated(HeaderFooterEventArgs e)
        {
            if (HeaderFooterActivated != null) HeaderFooterActivated(this, e);
        }

        internal void OnHeaderFooterDeactivated(HeaderFooterEventArgs e)
        {
            if (HeaderFooterDeactivated != null) HeaderFooterDeactivated(this, e);
        }

        private bool focused;

        /// <summary>
        /// Input back in the main text leaves the active header or footer; the input position is
        /// reported when the control first takes the input.
        /// </summary>
        protected override void OnGotFocus(EventArgs e)
        {
            base.OnGotFocus(e);
            if (ActiveHeaderFooter != null) ActiveHeaderFooter.Deactivate();
            if (!focused && InputPositionChanged != null) InputPositionChanged(this, EventArgs.Empty);
            focused = true;
        }

        /// <summary>Entering and leaving fields with the mouse is reported once the button is released.</summary>
        protected override void OnMouseDown(MouseEventArgs e)
        {
            TextFields.Host.Pressed();
            base.OnMouseDown(e);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            TextFields.Host.Released();
        }

        /// <summary>The text that holds the input: the active header or footer, a frame, or the main text.</summary>
        internal RichTextBox InputBox
        {
            get
            {
                TextFrame frame = TextFrames.GetItem();
                return ActiveHeaderFooter != null ? ActiveHeaderFooter.Box : frame != null ? frame.Box : (RichTextBox)this;
            }
        }

        public bool CanCopy
        {
            get { return InputBox.SelectedText.Length > 0; }
        }

        public new bool CanUndo
        {
            get { return InputBox.CanUndo; }
        }

        public new bool CanRedo
        {
            get { return InputBox.CanRedo; }
        }

        public new void Cut()
        {
            InputBox.Cut();
        }

        public new void Copy()
        {
            InputBox.Copy();
        }

        /// <summary>
        /// Undoes the last edit of the text that holds the input, and reports the input position.
        /// Mono's RichTextBox takes an inserted string back together with the character after it,
        /// while its Redo puts back the string alone: for this Undo, each insert it takes back is
        /// one character shorter.
        /// </summary>
        public new void Undo()
        {
            System.Collections.Generic.Dictionary<object, string> inserts = new System.Collections.Generic.Dictionary<object, string>();
            foreach (object action in MonoField(MonoField(MonoField(InputBox, "document"), "undo"), "undo_actions") as System.Collections.IEnumerable ?? new object[0])
            {
                string type = MonoField(action, "type").ToString();
                if (type == "InsertString") inserts[action] = (string)MonoField(action, "data");
                if (type == "Typing" || type == "UserActionBegin") break;
            }
            foreach (var insert in inserts) MonoField(insert.Key, "data", insert.Value.Substring(1));
            InputBox.Undo();
            foreach (var insert in inserts) MonoField(insert.Key, "data", insert.Value);
            Undone();
        }

        /// <summary>Reads, or with a value sets, a field of Mono's text box internals; null where there is none.</summary>
        private static object MonoField(object owner, string name, object value = null)
        {
            System.Reflection.FieldInfo field = owner == null ? null : owner.GetType().GetField(name,
                System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic);
            if (field != null && value != null) field.SetValue(owner, value);
            return field == null ? null : field.GetValue(owner);
        }

        public new void Redo()
        {
            InputBox.Redo();
            Undone();
        }

        /// <summary>Mono's RichTextBox neither reports the selection nor repaints after Undo and Redo.</summary>
        private void Undone()
        {
            InputBox.Invalidate();
            OnSelectionChanged(EventArgs.Empty);
        }

        internal void OnPartSelectionChanged()
        {
            OnSelectionChanged(EventArgs.Empty);
        }

        public bool CanPaste
        {
            get { return Clipboard.ContainsText(); }
        }

        /// <summary>A move of the input leaves the selected image.</summary>
        protected override void OnSelectionChanged(EventArgs e)
        {
            if (Images != null) Images.Selected = null;
            base.OnSelectionChanged(e);
            if (statusBar != null) statusBar.Show(this);
            if (InputPositionChanged != null) InputPositionChanged(this, EventArgs.Empty);
        }

        /// <summary>Selects text and raises SelectionChanged, as a selection by the user does.</summary>
        public new void Select(int start, int length)
        {
            base.Select(start, length);
            OnSelectionChanged(EventArgs.Empty);
        }

        /// <summary>Empties the document: its text and its frames.</summary>
        public void ResetContents()
        {
            Quietly(delegate
            {
                TextFrames.Clear();
                Images.Clear();
                Clear();
                TextFields.Host.Reset();
                ClearUndo();
            });
        }

        /// <summary>Asks for a file and loads it.</summary>
        public void Load()
        {
            using (OpenFileDialog dialog = new OpenFileDialog())
            {
                dialog.Filter = "Documents (*.tx;*.rtf)|*.tx;*.rtf|All files (*.*)|*.*";
                if (dialog.ShowDialog() != DialogResult.OK) return;
                try
                {
                    Load(dialog.FileName);
                }
                catch (Exception e)
                {
                    MessageBox.Show(e.Message, "Load", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
        }

        /// <summary>Asks for a file name and saves the document there.</summary>
        public void Save()
        {
            using (SaveFileDialog dialog = new SaveFileDialog())
            {
                dialog.Filter = "Documents (*.tx)|*.tx|All files (*.*)|*.*";
                if (dialog.ShowDialog() == DialogResult.OK) Save(dialog.FileName);
            }
        }

        /// <summary>Loads a container file, or an RTF file; any other file fails.</summary>
        public void Load(string path)
        {
            string content = File.ReadAllText(path);
            XmlElement root = null;
            if (!content.StartsWith(@"{\rtf"))
            {
                XmlDocument doc = new XmlDocument();
                try
                {
                    doc.LoadXml(content);
                }
                catch (XmlException e)
                {
                    throw new FormatException("The file " + path + " has an unknown format.", e);
                }
                root = doc.DocumentElement;
                if (root.Name != "txdocument") throw new FormatException("The file " + path + " has an unknown format.");
            }
            Quietly(delegate
            {
                ResetContents();
                if (root == null)
                {
                    Rtf = content;
                    TextFields.Host.Reset();
                }
                else Load(root);
                ClearUndo();
            });
        }

        private void Load(XmlElement root)
        {
            PageSize = new Size(Int(root, "width"), Int(root, "height"));
            PageMargins = new PageMargins(Int(root, "left"), Int(root, "top"), Int(root, "right"), Int(root, "bottom"));
            SetRtf(this, root["text"]);
            TextFields.Host.Load(root);
            HeadersAndFooters.Remove((HeaderFooterType)15);
            foreach (XmlElement e in root.SelectNodes("headerfooter"))
            {
                HeaderFooterType type = (HeaderFooterType)Int(e, "type");
                HeadersAndFooters.Add(type);
                SetRtf(HeadersAndFooters.GetItem(type).Box, e);
                HeadersAndFooters.GetItem(type).TextFields.Host.Load(e);
            }
            foreach (XmlElement e in root.SelectNodes("frame"))
            {
                TextFrame frame = new TextFrame(new Size(Int(e, "width"), Int(e, "height")));
                frame.BorderWidth = Int(e, "border");
                SetRtf(frame.Box, e);
                TextFrames.Add(frame, Int(e, "page"), new Point(Int(e, "x"), Int(e, "y")), TextFrameInsertionMode.Relative);
                frame.TextFields.Host.Load(e);
            }
            foreach (XmlElement e in root.SelectNodes("image"))
            {
                Image image = new Image(System.Drawing.Image.FromStream(new MemoryStream(Convert.FromBase64String(e.InnerText))));
                image.Location = new Point(Int(e, "x"), Int(e, "y"));
                image.Size = new Size(Int(e, "width"), Int(e, "height"));
                Images.Add(image);
            }
        }

        /// <summary>Saves the document as a container file.</summary>
        public void Save(string path)
        {
            XmlDocument doc = new XmlDocument();
            XmlElement root = doc.CreateElement("txdocument");
            doc.AppendChild(root);
            Attr(root, "width", PageSize.Width);
            Attr(root, "height", PageSize.Height);
            Attr(root, "left", PageMargins.Left);
            Attr(root, "top", PageMargins.Top);
            Attr(root, "right", PageMargins.Right);
            Attr(root, "bottom", PageMargins.Bottom);
            root.AppendChild(RtfElement(doc, "text", this));
            TextFields.Host.Save(root);
            foreach (HeaderFooter headerFooter in HeadersAndFooters)
            {
                XmlElement e = (XmlElement)root.AppendChild(RtfElement(doc, "headerfooter", headerFooter.Box));
                Attr(e, "type", (int)headerFooter.Type);
                headerFooter.TextFields.Host.Save(e);
            }
            foreach (TextFrame frame in TextFrames)
            {
                XmlElement e = RtfElement(doc, "frame", frame.Box);
                Attr(e, "page", frame.Page);
                Attr(e, "x", frame.Location.X);
                Attr(e, "y", frame.Location.Y);
                Attr(e, "width", frame.Size.Width);
                Attr(e, "height", frame.Size.Height);
                Attr(e, "border", frame.BorderWidth);
                frame.TextFields.Host.Save(e);
                root.AppendChild(e);
            }
            foreach (Image image in Images)
            {
                XmlElement e = (XmlElement)root.AppendChild(doc.CreateElement("image"));
                Attr(e, "x", image.Location.X);
                Attr(e, "y", image.Location.Y);
                Attr(e, "width", image.Size.Width);
                Attr(e, "height", image.Size.Height);
                using (MemoryStream png = new MemoryStream())
                {
                    image.Box.Image.Save(png, System.Drawing.Imaging.ImageFormat.Png);
                    e.InnerText = Convert.ToBase64String(png.ToArray());
                }
            }
            doc.Save(path);
        }

        /// <summary>An element holding the box's RTF and the length of its text.</summary>
        private static XmlElement RtfElement(XmlDocument doc, string name, RichTextBox box)
        {
            XmlElement e = doc.CreateElement(name);
            e.InnerText = box.Rtf;
            Attr(e, "length", box.TextLength);
            return e;
        }

        /// <summary>
        /// Sets the box's RTF; the paragraph end that Mono's RTF reader adds after the last
        /// paragraph is taken off again.
        /// </summary>
        private static void SetRtf(RichTextBox box, XmlElement e)
        {
            box.Rtf = e.FirstChild.Value;
            int length = Int(e, "length");
            if (box.TextLength > length)
            {
                box.Select(length, box.TextLength - length);
                box.SelectedText = "";
            }
        }

        /// <summary>Pastes the clipboard's text at the selection of the text that holds the input.</summary>
        public new void Paste()
        {
            InputBox.Paste(DataFormats.GetFormat(DataFormats.Text));
        }

        private static int Int(XmlElement e, string name)
        {
            return int.Parse(e.GetAttribute(name));
        }

        private static void Attr(XmlElement e, string name, int value)
        {
            e.SetAttribute(name, value.ToString());
        }

        /// <summary>Asks for the printer and prints the document.</summary>
        public void Print(string docName)
        {
            using (PrintDocument document = CreatePrintDocument(docName))
            using (PrintDialog dialog = new PrintDialog())
            {
                dialog.Document = document;
                dialog.UseEXDialog = true;
                if (dialog.ShowDialog() == DialogResult.OK) document.Print();
            }
        }

        /// <summary>Saves in the given format: plain text for PlainText, else the container file.</summary>
        public void Save(string path, StreamType type)
        {
            if (type == StreamType.PlainText) File.WriteAllText(path, Text);
            else Save(path);
        }

        /// <summary>Saves in the given format and tells where and how in the settings.</summary>
        public void Save(string path, StreamType type, SaveSettings settings)
        {
            Save(path, type);
            settings.SavedFile = path;
            settings.SavedStreamType = type;
        }

        public void Load(string path, StreamType type)
        {
            Load(path, type, new LoadSettings());
        }

        /// <summary>Loads a file of the given format and tells the format in the settings.</summary>
        public void Load(string path, StreamType type, LoadSettings settings)
        {
            if (type == StreamType.PlainText)
            {
                string text = File.ReadAllText(path);
                Quietly(delegate
                {
                    ResetContents();
                    Text = text;
                });
            }
            else Load(path);
            settings.LoadedStreamType = type == StreamType.PlainText ? type
                : File.ReadAllText(path).StartsWith(@"{\rtf") ? StreamType.RichTextFormat : StreamType.InternalFormat;
        }

        /// <summary>Shows the document's pages in a preview window.</summary>
        public void PrintPreview(string docName)
        {
            using (PrintDocument document = CreatePrintDocument(docName))
            using (PrintPreviewDialog dialog = new PrintPreviewDialog())
            {
                dialog.Document = document;
                dialog.ShowDialog();
            }
        }

        /// <summary>
        /// The document's pages: the text line by line inside the margins (a form feed starts a new
        /// page), each frame with its text on its page and the images on the first page, placed from
        /// the text's corner as on screen, and the header and footer text in the top and bottom margins.
        /// </summary>
        internal PrintDocument CreatePrintDocument(string docName)
        {
            PrintDocument document = new PrintDocument();
            document.DocumentName = docName;
            document.DefaultPageSettings.PaperSize = new PaperSize("Document", PageSize.Width, PageSize.Height);
            document.DefaultPageSettings.Margins = new Margins(PageMargins.Left, PageMargins.Right, PageMargins.Top, PageMargins.Bottom);
            string[] lines = null;
            int line = 0, page = 0;
            document.BeginPrint += delegate { lines = Text.Replace("\f", "\n\f").Split('\n'); line = 0; page = 0; };
            document.PrintPage += delegate(object sender, PrintPageEventArgs e)
            {
                page++;
                Graphics g = e.Graphics;
                // A unit of Mono's printer Graphics is a point for text and a hundredth of an inch
                // for lines and images; of its preview, a hundredth of an inch for both.
                float unit = document.PrintController.IsPreview ? 1f : 0.72f;
                StringFormat format = new StringFormat(StringFormatFlags.NoClip);
                RectangleF margins = new RectangleF(PageMargins.Left * unit, PageMargins.Top * unit,
                    (PageSize.Width - PageMargins.Left - PageMargins.Right) * unit, (PageSize.Height - PageMargins.Top - PageMargins.Bottom) * unit);
                foreach (bool header in new[] { true, false })
                {
                    HeaderFooter part = HeadersAndFooters.GetItem(header ? HeaderFooterType.HeaderFirstPage : HeaderFooterType.FooterFirstPage);
                    if (page > 1 || part == null) part = HeadersAndFooters.GetItem(header ? HeaderFooterType.HeaderBlank : HeaderFooterType.Footer);
                    if (part == null) continue;
                    float height = g.MeasureString(part.Box.Text + " ", part.Box.Font, (int)margins.Width).Height;
                    float top = header ? (margins.Top - height) / 2 : margins.Bottom + (PageMargins.Bottom * unit - height) / 2;
                    g.DrawString(part.Box.Text, part.Box.Font, Brushes.Black, new RectangleF(margins.Left, Math.Max(0, top), margins.Width, height), format);
                }
                foreach (TextFrame frame in TextFrames)
                {
                    if (frame.Page != page) continue;
                    RectangleF box = new RectangleF(PageMargins.Left + frame.Location.X / 14.4f, PageMargins.Top + frame.Location.Y / 14.4f, frame.Size.Width / 14.4f, frame.Size.Height / 14.4f);
                    if (frame.BorderWidth > 0) g.DrawRectangle(Pens.Black, box.X, box.Y, box.Width, box.Height);
                    g.DrawString(frame.Box.Text, frame.Box.Font, Brushes.Black, new RectangleF(box.X * unit, box.Y * unit, box.Width * unit, box.Height * unit), format);
                }
                foreach (Image image in Images)
                {
                    // A pixel is 15 twips; 1440 twips make an inch.
                    float pixel = TextFrame.TwipsPerPixel / 14.4f;
                    if (page == 1) g.DrawImage(image.Box.Image, new RectangleF(PageMargins.Left + image.Location.X * pixel, PageMargins.Top + image.Location.Y * pixel, image.Size.Width * pixel, image.Size.Height * pixel));
                }
                float y = margins.Top;
                while (line < lines.Length)
                {
                    string text = lines[line];
                    if (text.StartsWith("\f"))
                    {
                        if (y > margins.Top) break;
                        text = text.Substring(1);
                    }
                    float height = g.MeasureString(text + " ", Font, (int)margins.Width).Height;
                    if (y + height > margins.Bottom && y > margins.Top) break;
                    g.DrawString(text, Font, Brushes.Black, new RectangleF(margins.Left, y, margins.Width, height), format);
                    y += height;
                    line++;
                }
                e.HasMorePages = line < lines.Length || TextFrames.Frames.Exists(f => f.Page > page);
            };
            return document;
        }

        /// <summary>The character format dialog for the selection.</summary>
        public DialogResult FontDialog()
        {
            using (System.Windows.Forms.FontDialog dialog = new System.Windows.Forms.FontDialog())
            {
                dialog.ShowColor = true;
                dialog.Font = SelectionFont ?? Font;
                dialog.Color = SelectionColor;
                DialogResult result = dialog.ShowDialog();
                if (result == DialogResult.OK)
                {
                    SelectionFont = dialog.Font;
                    SelectionColor = dialog.Color;
                }
                return Changes(result);
            }
        }

        /// <summary>The paragraph format dialog for the selected paragraphs.</summary>
        public DialogResult ParagraphFormatDialog()
        {
            return Changes(AttributeDialog.Show("Paragraph", new ParagraphFormat(this)));
        }

        /// <summary>The attributes of the frame that holds the input position.</summary>
        public DialogResult TextFrameAttributesDialog()
        {
            TextFrame frame = TextFrames.GetItem();
            return frame == null ? DialogResult.None : Changes(AttributeDialog.Show("Text Frame", frame));
        }

        /// <summary>The search dialog: each Find Next selects the next match, from the top again at the end.</summary>
        public void Find()
        {
            FindDialog.Show(this, false);
        }

        /// <summary>The search and replace dialog.</summary>
        public void Replace()
        {
            FindDialog.Show(this, true);
        }

        /// <summary>The tab positions (twips) of the selected paragraphs.</summary>
        public DialogResult TabDialog()
        {
            return Changes(AttributeDialog.Show("Tabs", new TabFormat(this)));
        }

        public DialogResult ListFormatDialog()
        {
            return Changes(AttributeDialog.Show("Lists", ListFormat));
        }

        /// <summary>The selected image's size, when an image is selected.</summary>
        public DialogResult ImageAttributesDialog()
        {
            Image image = Images.GetItem();
            return image == null ? DialogResult.None : Changes(AttributeDialog.Show("Image", image));
        }

        /// <summary>The table of the input position: its ID and the grid lines of all tables.</summary>
        public DialogResult TableFormatDialog()
        {
            Table table = Tables.GetItem();
            return table == null ? DialogResult.None : Changes(AttributeDialog.Show("Table", new TableFormat(Tables, table)));
        }

        /// <summary>
        /// The section's page format (0) or its headers and footers (1): which of the four exist.
        /// </summary>
        public DialogResult SectionFormatDialog(int tab)
        {
            if (tab != 1) return Changes(AttributeDialog.Show("Page", new PageFormat(this)));
            HeaderFooterFormat format = new HeaderFooterFormat(HeadersAndFooters);
            DialogResult result = AttributeDialog.Show("Headers and Footers", format);
            if (result == DialogResult.OK) format.Apply();
            return Changes(result);
        }

        /// <summary>Chooses a formatting style, edits it, and applies it to the selection.</summary>
        public DialogResult FormattingStylesDialog()
        {
            return Changes(StylesDialog.Show(this));
        }
    }
}
