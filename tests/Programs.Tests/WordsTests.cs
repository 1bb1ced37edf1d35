/*
 * Tests the Words MDI program through its toolbar. Each test gets a fresh parent form, shown and
 * pumped. Buttons are pressed by position through the toolbar's own OnButtonClick. Each test then
 * checks which buttons are enabled, plus the active child's TextControl, the clipboard, saved
 * files or the printed PDF. A dialog a press opens is modal, so its answer must be armed with
 * Ui.Answer before that Press. Header and footer state is read through non-public members: the
 * text control's ActiveHeaderFooter and each part's Box.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using TX_Text_Control_Words;
using TXTextControl;
using Xunit;

/// <summary>Words: frmMDIParent, its ToolbarHandler and frmMDIChild as the program joins them.</summary>
public class WordsTests : IDisposable
{
    /// <summary>
    /// xunit makes a new instance for each test, so every test starts from its own parent with no
    /// child open, and Dispose throws it away.
    /// </summary>
    readonly frmMDIParent parent = new frmMDIParent();
    readonly ToolBar toolbar;

    public WordsTests()
    {
        parent.Show();
        Ui.Pump();
        // Press and Enabled address this toolbar's Buttons by index, so moving or adding a button
        // shifts every expected array below.
        toolbar = Ui.Get<ToolBar>(parent, "toolBar1");
    }

    public void Dispose()
    {
        parent.Dispose();
    }

    /// <summary>Clicks the toolbar button at this position.</summary>
    void Press(int position)
    {
        // Raising OnButtonClick takes the same path a real click does into the toolbar's
        // ButtonClick handlers; the short pump lets posted messages settle before the test looks.
        Ui.Call(toolbar, "OnButtonClick", new ToolBarButtonClickEventArgs(toolbar.Buttons[position]));
        Ui.Pump(50);
    }

    int[] Enabled()
    {
        // Separators are skipped, so the result lists the indices of real buttons only; with no
        // document open it is { 0, 1 }.
        return Enumerable.Range(0, toolbar.Buttons.Count).Where(i => toolbar.Buttons[i].Style != ToolBarButtonStyle.Separator && toolbar.Buttons[i].Enabled).ToArray();
    }

    TextControl Document()
    {
        // The cast throws when no child is active, so each test presses button 0 for a new
        // document first.
        return ((frmMDIChild)parent.ActiveMdiChild).TextControl;
    }

    [Fact]
    public void Buttons_follow_the_document_the_selection_and_the_clipboard()
    {
        Assert.True(parent.IsMdiContainer);
        Assert.Equal(new[] { 0, 1 }, Enabled());

        Clipboard.Clear();
        Press(0);
        TextControl tx = Document();
        tx.Text = "some text";
        tx.Select(0, 0);
        // With text but an empty selection, save, preview, print and find (2, 4, 5, 13) join new
        // and open; cut and copy stay off.
        Assert.Equal(new[] { 0, 1, 2, 4, 5, 13 }, Enabled());

        tx.Select(0, 4);
        // Selecting 4 characters adds cut (7) and copy (8).
        Assert.Equal(new[] { 0, 1, 2, 4, 5, 7, 8, 13 }, Enabled());
        Press(8);
        tx.Select(9, 0);
        // Copy filled the clipboard, so paste (9) is on once the caret moves.
        Assert.True(toolbar.Buttons[9].Enabled);

        parent.ActiveMdiChild.Close();
        Ui.Pump();
        // Closing the only child drops back to new and open alone.
        Assert.Equal(new[] { 0, 1 }, Enabled());
    }

    [Fact]
    public void Cut_copy_paste_undo_redo()
    {
        Press(0);
        TextControl tx = Document();
        tx.Text = "alpha beta";
        tx.Select(0, 6);
        Press(8);
        // Traced: "alpha beta" with 0..6 selected copies "alpha ", cut leaves "beta", and pasting
        // at 4 gives "betaalpha ".
        Assert.Equal("alpha ", Clipboard.GetText());
        Press(7);
        Assert.Equal("beta", tx.Text);
        tx.Select(4, 0);
        Press(9);
        Assert.Equal("betaalpha ", tx.Text);
        // Undo (11) reverts only the paste, after which redo (12) is on and puts it back.
        Press(11);
        Assert.Equal("beta", tx.Text);
        Assert.True(toolbar.Buttons[12].Enabled);
        Press(12);
        Assert.Equal("betaalpha ", tx.Text);
    }

    [Fact]
    public void Save_then_open_in_a_new_window()
    {
        // A random name keeps runs from reading each other's files.
        string file = Path.Combine(Path.GetTempPath(), "words-" + Guid.NewGuid().ToString("N") + ".tx");
        Press(0);
        Document().Text = "Saved words";
        Document().HeadersAndFooters.GetItem(HeaderFooterType.Footer).Selection.Text = "page footer";
        // Armed before the press because the save dialog is modal and Press does not return until
        // it closes.
        Ui.Answer(Ui.FileName(file));
        Press(2);
        Assert.True(File.Exists(file));
        parent.ActiveMdiChild.Close();

        Ui.Answer(Ui.FileName(file));
        // Open goes through the same file dialog; the new child takes the file name as its title.
        Press(1);
        Assert.Equal(Path.GetFileName(file), parent.ActiveMdiChild.Text);
        Assert.Equal("Saved words", Document().Text);
        Assert.Equal("page footer", Ui.Get<RichTextBox>(Document().HeadersAndFooters.GetItem(HeaderFooterType.Footer), "Box").Text);

        // Save again goes to the same file without asking.
        Document().Text = "Changed";
        // No answer is armed, so a save dialog opening here would stay open.
        Press(2);
        Assert.Contains("Changed", File.ReadAllText(file));
        File.Delete(file);
    }

    [Fact]
    public void Print_preview_and_print()
    {
        Press(0);
        Document().Text = "To the printer";
        Form shown = null;
        // The preview is recorded and closed at once so Press(4) can return.
        Ui.Answer(f => { shown = f; f.Close(); });
        Press(4);
        Assert.IsType<PrintPreviewDialog>(shown);
        Assert.Equal(parent.ActiveMdiChild.Text, ((PrintPreviewDialog)shown).Document.DocumentName);

        // PrintedPdf answers the print dialog with its accept button and waits for the PDF, and
        // the text check shows the document reached the printer.
        Assert.Contains("To the printer", Ui.PdfText(Ui.PrintedPdf(() => Press(5))));
    }

    [Fact]
    public void Find_selects_the_next_match()
    {
        Press(0);
        TextControl tx = Document();
        tx.Text = "one two one two";
        tx.Select(0, 0);
        // Accepting twice from position 0 finds "two" at 4 and then at 12, so the selection ends
        // at 12 with length 3.
        Ui.Answer(f =>
        {
            Ui.Find<TextBox>(f, "FindWhat").Text = "two";
            Ui.Accept(f);
            Ui.Accept(f);
            f.CancelButton.PerformClick();
        });
        Press(13);
        Assert.Equal(12, tx.SelectionStart);
        Assert.Equal(3, tx.SelectionLength);
    }

    [Fact]
    public void Header_and_footer_buttons()
    {
        Press(0);
        TextControl tx = Document();
        // Baseline with no header or footer active.
        int[] noHeader = Enabled();
        Assert.DoesNotContain(15, noHeader);

        tx.HeadersAndFooters.GetItem(HeaderFooterType.HeaderBlank).Activate();
        // Activating a part switches on 15 through 18 and nothing else.
        Assert.Equal(new[] { 15, 16, 17, 18 }, Enabled().Except(noHeader));

        // Traced: 16 turns HeaderBlank into Footer, 17 turns Footer into FooterFirstPage, 16 turns
        // that into HeaderFirstPage, and 18 returns to HeaderBlank.
        Press(16);
        Assert.Equal(HeaderFooterType.Footer, ActiveType(tx));
        Press(17);
        Assert.Equal(HeaderFooterType.FooterFirstPage, ActiveType(tx));
        Press(16);
        Assert.Equal(HeaderFooterType.HeaderFirstPage, ActiveType(tx));
        Press(18);
        Assert.Equal(HeaderFooterType.HeaderBlank, ActiveType(tx));

        // The header and footer dialog: the first page footer is switched off.
        Ui.Answer(f =>
        {
            ((HeaderFooterFormat)Ui.All<PropertyGrid>(f).First().SelectedObject).FirstPageFooter = false;
            Ui.Accept(f);
        });
        Press(15);
        // Once the dialog is accepted, the first page footer no longer exists and three parts
        // remain.
        Assert.Null(tx.HeadersAndFooters.GetItem(HeaderFooterType.FooterFirstPage));
        Assert.Equal(3, tx.HeadersAndFooters.Count);

        tx.HeadersAndFooters.GetItem(HeaderFooterType.HeaderBlank).Deactivate();
        // Deactivating restores exactly the baseline set.
        Assert.Equal(noHeader, Enabled());
    }

    [Fact]
    public void Header_and_footer_strips_cover_no_line_of_the_text_and_activate_on_a_click()
    {
        Press(0);
        TextControl tx = Document();
        // Screen coordinates let rectangles of different controls be compared.
        System.Drawing.Rectangle text = tx.RectangleToScreen(tx.ClientRectangle);
        foreach (HeaderFooter part in tx.HeadersAndFooters)
        {
            RichTextBox strip = Ui.Get<RichTextBox>(part, "Box");
            Assert.True(strip.Visible);
            Assert.False(text.IntersectsWith(strip.RectangleToScreen(strip.ClientRectangle)), part.Type + " covers the text");
        }
        // Focus alone, without any button, must make the footer the active part.
        Ui.Get<RichTextBox>(tx.HeadersAndFooters.GetItem(HeaderFooterType.Footer), "Box").Focus();
        Assert.Equal(HeaderFooterType.Footer, ActiveType(tx));
    }

    [Fact]
    public void Copy_and_paste_act_on_the_header_that_holds_the_input()
    {
        Clipboard.Clear();
        Press(0);
        TextControl tx = Document();
        tx.Text = "main";
        HeaderFooter header = tx.HeadersAndFooters.GetItem(HeaderFooterType.HeaderBlank);
        header.Activate();
        RichTextBox box = Ui.Get<RichTextBox>(header, "Box");
        box.Text = "head";
        // A selection made by the user is reported; Mono reports none made by Select.
        box.Select(0, 4);
        Ui.Call(box, "OnSelectionChanged", EventArgs.Empty);
        // Copy follows the header's selection, not the body's.
        Assert.True(toolbar.Buttons[8].Enabled);
        Press(8);
        Assert.Equal("head", Clipboard.GetText());
        box.Select(4, 0);
        Press(9);
        Assert.Equal("headhead", box.Text);
        // Paste went into the header's box and left the body text untouched.
        Assert.Equal("main", tx.Text);
    }

    [Fact]
    public void Header_and_footer_dialog_cancelled_keeps_the_header_and_its_text()
    {
        Press(0);
        TextControl tx = Document();
        tx.HeadersAndFooters.GetItem(HeaderFooterType.HeaderBlank).Activate();
        tx.HeadersAndFooters.GetItem(HeaderFooterType.HeaderBlank).Selection.Text = "keep me";
        Ui.Answer(f =>
        {
            ((HeaderFooterFormat)Ui.All<PropertyGrid>(f).First().SelectedObject).Header = false;
            f.CancelButton.PerformClick();
        });
        Press(15);
        // Cancel discards the edited format, so the header stays with its text.
        Assert.Equal("keep me", Ui.Get<RichTextBox>(tx.HeadersAndFooters.GetItem(HeaderFooterType.HeaderBlank), "Box").Text);
    }

    [Fact]
    public void Buttons_follow_the_window_the_user_switches_to()
    {
        Press(0);
        var first = (frmMDIChild)parent.ActiveMdiChild;
        first.TextControl.Text = "first";
        first.TextControl.Select(0, 5);
        Press(0);
        Document().Select(0, 0);
        Assert.False(toolbar.Buttons[8].Enabled);
        // The user clicks the first window's title bar.
        System.Drawing.Point title = first.PointToScreen(new System.Drawing.Point(first.ClientSize.Width / 2, -8));
        System.Diagnostics.Process.Start("xdotool", "mousemove " + title.X + " " + title.Y + " click 1").WaitForExit();
        // The real click arrives through the window system, so the loop runs longer for activation
        // to reach the form.
        Ui.Pump(300);
        Assert.Same(first, parent.ActiveMdiChild);
        Assert.True(toolbar.Buttons[8].Enabled);
    }

    [Fact]
    public void Paste_switches_on_after_copy()
    {
        Clipboard.Clear();
        Press(0);
        Document().Text = "copied";
        Document().Select(0, 6);
        // The clipboard was cleared, so paste starts off.
        Assert.False(toolbar.Buttons[9].Enabled);
        Press(8);
        Assert.True(toolbar.Buttons[9].Enabled);
    }

    static HeaderFooterType? ActiveType(TextControl tx)
    {
        // Null when no header or footer is active, which ActiveType passes on as a null type.
        HeaderFooter active = Ui.Get<HeaderFooter>(tx, "ActiveHeaderFooter");
        return active == null ? (HeaderFooterType?)null : active.Type;
    }
}
