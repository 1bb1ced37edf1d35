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
        PlainText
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

    /// <summary>How a file is loaded.</summary>
    public class LoadSettings
    {
        public ApplicationFieldFormat ApplicationFieldFormat { get; set; }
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
