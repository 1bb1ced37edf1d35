// Stand-in for the outside word-processing control's smaller types (namespace TXTextControl).
using System;

namespace TXTextControl
{
    /// <summary>File formats; the stand-in writes one container format for all but PlainText.</summary>
    public enum StreamType
    {
        InternalFormat,
        InternalUnicodeFormat,
        RichTextFormat,
        MSWord,
        WordprocessingML,
        HTMLFormat,
        PlainText
    }

    public enum EditMode
    {
        Edit,
        ReadAndSelect,
        ReadOnly
    }

    public enum BorderStyle
    {
        None,
        FixedSingle,
        Fixed3D
    }

    [Flags]
    public enum StatusBarBorderStyle
    {
        None = 0
    }

    [Flags]
    public enum RulerBarBorderStyle
    {
        None = 0
    }

    [Flags]
    public enum ButtonBarBorderStyle
    {
        None = 0
    }

    [Flags]
    public enum ButtonStyle
    {
        Standard = 0
    }

    public enum ListType
    {
        None,
        Bulleted,
        Numbered
    }

    public enum NumberFormat
    {
        ArabicNumbers,
        CapitalLetters,
        Letters,
        CapitalRomanNumbers,
        RomanNumbers
    }

    public enum HorizontalAlignment
    {
        Left,
        Center,
        Right
    }

    [Flags]
    public enum HeaderFooterActivationStyle
    {
        ActivateClick = 1,
        ActivateDblClk = 2
    }

    public enum HeaderFooterFrameStyle
    {
        HideAll,
        ShowAll
    }

    public enum RulerBarAlignment
    {
        Top,
        Vertical
    }

    public enum SectionBreakKind
    {
        BeginAtNewLine,
        BeginAtNewPage
    }

    /// <summary>How a file is loaded, and the format it was loaded in.</summary>
    public class LoadSettings
    {
        public ApplicationFieldFormat ApplicationFieldFormat { get; set; }
        public StreamType LoadedStreamType { get; internal set; }
    }

    /// <summary>What is saved with a file, and where and how it was saved.</summary>
    public class SaveSettings
    {
        public PageMargins PageMargins { get; set; }
        public System.Drawing.Size PageSize { get; set; }
        public string SavedFile { get; internal set; }
        public StreamType SavedStreamType { get; internal set; }
    }

    /// <summary>The sections of the document; a break between two is a line of its own.</summary>
    public class SectionCollection
    {
        private readonly TextControl owner;

        internal SectionCollection(TextControl owner)
        {
            this.owner = owner;
        }

        public bool Add(SectionBreakKind kind)
        {
            owner.SelectedText = kind == SectionBreakKind.BeginAtNewPage ? "\f" : "\v";
            return true;
        }
    }

    /// <summary>Walks a fixed list of items; the collections' enumerators derive from it.</summary>
    public class ItemEnumerator : System.Collections.IEnumerator
    {
        private readonly System.Collections.IList items;
        private int index = -1;

        internal ItemEnumerator(System.Collections.IList items)
        {
            this.items = items;
        }

        public object Current
        {
            get { return items[index]; }
        }

        public bool MoveNext()
        {
            return ++index < items.Count;
        }

        public void Reset()
        {
            index = -1;
        }
    }

    public class TextFrameEventArgs : EventArgs
    {
        internal TextFrameEventArgs(TextFrame frame)
        {
            TextFrame = frame;
        }

        public TextFrame TextFrame { get; private set; }
    }

    public delegate void TextFrameEventHandler(object sender, TextFrameEventArgs e);

    public class ImageEventArgs : EventArgs
    {
        internal ImageEventArgs(Image image)
        {
            Image = image;
        }

        public Image Image { get; private set; }
    }

    public delegate void ImageEventHandler(object sender, ImageEventArgs e);
}
