/*
 * Drives the label printer's main form end to end through its menu commands, using a fresh form
 * that is shown for each test and disposed afterwards. Each modal dialog is answered by a callback
 * queued with Ui.Answer before the menu item that opens it, so the answer must be set up before
 * the menu is invoked. Label groups are entered in millimetres and checked in twips on the text
 * control (56.7 per millimetre) and in points in the printed PDF. Other tests cover page setup,
 * clipboard editing, formatting, saving and reopening, and exit.
 */
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using TXTextControl;
using WinForm1;
using Xunit;

/// <summary>The label printer: TWinForm1 and its menus as the program joins them.</summary>
public class LabelPrinterTests : IDisposable
{
    /// <summary>
    /// xUnit builds a new instance for each test, so every test starts with its own empty form.
    /// </summary>
    readonly TWinForm1 form = new TWinForm1();
    readonly TextControl tx;

    public LabelPrinterTests()
    {
        // The form is shown and its messages pumped before the text control is looked up, so the
        // work the form does when it is first shown has already run.
        form.Show();
        Ui.Pump();
        tx = Ui.Get<TextControl>(form, "TextControl1");
    }

    /// <summary>
    /// Runs after each test and disposes the form created for that test.
    /// </summary>
    public void Dispose()
    {
        form.Dispose();
    }

    /// <summary>Label › Insert Group, answered with rows, columns, sizes, spaces and margins.</summary>
    void InsertGroup(params int[] values)
    {
        Ui.Answer(f =>
        {
            // Fills the numeric boxes Input0, Input1 and so on in order, so the arguments follow
            // the summary's order: rows, columns, width, height, horizontal space, vertical space,
            // left margin, top margin.
            for (int i = 0; i < values.Length; i++) Ui.Find<NumericUpDown>(f, "Input" + i).Value = values[i];
            Ui.Accept(f);
        });
        // The answer is queued first because this menu command opens the dialog that the answer
        // fills in.
        Ui.Menu(form, "mnuLabel_InsertGroup");
    }

    [Fact]
    public void Start_attaches_the_bars()
    {
        Assert.Same(Ui.Get<TXTextControl.StatusBar>(form, "StatusBar1"), tx.StatusBar);
        Assert.Same(Ui.Get<ButtonBar>(form, "ButtonBar1"), tx.ButtonBar);
        Assert.Same(Ui.Get<RulerBar>(form, "RulerBar1"), tx.RulerBar);
        Assert.Equal(ViewMode.PageView, tx.ViewMode);
    }

    [Fact]
    public void Insert_group_places_rows_times_columns_frames_in_twips()
    {
        // These values ask for 2 rows of 3 labels, each 60 by 30 mm, with 5 mm and 4 mm between
        // labels and margins of 10 and 12 mm.
        InsertGroup(2, 3, 60, 30, 5, 4, 10, 12);
        var frames = tx.TextFrames.Cast<TextFrame>().ToList();
        // 2 rows times 3 columns gives six frames, stored row by row, so index 5 is row 2, column
        // 3.
        Assert.Equal(6, frames.Count);
        // Row 2, column 3: x = 10 + 2 * (60 + 5) = 140 mm, y = 12 + (30 + 4) = 46 mm.
        Assert.Equal(new Point(7938, 2608), frames[5].Location);
        // 60 mm times 56.7 is 3402 twips and 30 mm is 1701 twips; the frames are drawn with no
        // border.
        Assert.Equal(new Size(3402, 1701), frames[5].Size);
        Assert.All(frames, f => Assert.Equal(0, f.BorderWidth));
    }

    [Fact]
    public void Insert_group_cancelled_inserts_nothing()
    {
        Ui.Answer(f => f.CancelButton.PerformClick());
        Ui.Menu(form, "mnuLabel_InsertGroup");
        Assert.Equal(0, tx.TextFrames.Count);
    }

    [Fact]
    public void Label_menu_enables_properties_while_a_frame_holds_the_input()
    {
        // Before any frame exists, both Properties and Fill In are disabled.
        Ui.Popup(form, "mnuLabel");
        Assert.False(Ui.Get<MenuItem>(form, "mnuLabel_Properties").Enabled);
        Assert.False(Ui.Get<MenuItem>(form, "mnuLabel_FillIn").Enabled);

        InsertGroup(1, 2, 40, 20, 5, 5, 10, 10);
        tx.Focus();
        Ui.Popup(form, "mnuLabel");
        // Once frames exist, Fill In becomes enabled, but Properties stays off while the input is
        // in the main text.
        Assert.False(Ui.Get<MenuItem>(form, "mnuLabel_Properties").Enabled);
        Assert.True(Ui.Get<MenuItem>(form, "mnuLabel_FillIn").Enabled);

        TextFrame second = tx.TextFrames.Cast<TextFrame>().Last();
        Ui.Get<RichTextBox>(second, "Box").Focus();
        Ui.Pump();
        // GetItem returns the frame whose box holds the focus, and only then does Properties
        // become enabled.
        Assert.Same(second, tx.TextFrames.GetItem());
        Ui.Popup(form, "mnuLabel");
        Assert.True(Ui.Get<MenuItem>(form, "mnuLabel_Properties").Enabled);

        // Properties shows that frame's attributes.
        object shown = null;
        Ui.Answer(f => { shown = Ui.All<PropertyGrid>(f).First().SelectedObject; Ui.Accept(f); });
        Ui.Menu(form, "mnuLabel_Properties");
        Assert.Same(second, shown);
    }

    [Fact]
    public void Fill_in_numbers_the_frames()
    {
        InsertGroup(1, 3, 40, 20, 5, 5, 10, 10);
        Ui.Menu(form, "mnuLabel_FillIn");
        // Frames are numbered from 0 in collection order.
        Assert.Equal(new[] { "Text Frame #0", "Text Frame #1", "Text Frame #2" },
            tx.TextFrames.Cast<TextFrame>().Select(f => Ui.Get<RichTextBox>(f, "Box").Text));
    }

    [Fact]
    public void Save_as_new_and_open_round_trip_text_and_frames()
    {
        // A random file name in the temp folder keeps separate runs from sharing a file.
        string file = Path.Combine(Path.GetTempPath(), "labels-" + Guid.NewGuid().ToString("N") + ".tx");
        tx.Text = "Address list";
        InsertGroup(1, 2, 40, 20, 5, 5, 10, 10);
        Ui.Menu(form, "mnuLabel_FillIn");
        Ui.Answer(Ui.FileName(file));
        Ui.Menu(form, "mnuFile_SaveAs");
        Assert.True(File.Exists(file));

        Ui.Menu(form, "mnuFile_New");
        // New empties the text and removes every frame.
        Assert.Equal("", tx.Text);
        Assert.Equal(0, tx.TextFrames.Count);

        Ui.Answer(Ui.FileName(file));
        Ui.Menu(form, "mnuFile_Open");
        Assert.Equal("Address list", tx.Text);
        Assert.Equal(2, tx.TextFrames.Count);
        TextFrame last = tx.TextFrames.Cast<TextFrame>().Last();
        // With 1 row of 40 mm labels, a 5 mm gap and a 10 mm margin, the second frame sits at x =
        // 10 + 40 + 5 = 55 mm and y = 10 mm, converted to twips.
        Assert.Equal(new Point(Convert.ToInt32(55 * 56.7), Convert.ToInt32(10 * 56.7)), last.Location);
        Assert.Equal("Text Frame #1", Ui.Get<RichTextBox>(last, "Box").Text);
        File.Delete(file);
    }

    [Fact]
    public void Print_after_page_setup_puts_the_text_and_each_label_in_its_rectangle()
    {
        tx.Text = "Printed label";
        // Asks for 3 rows of 2 labels, 90 by 70 mm, so one column step is 95 mm and one row step
        // is 74 mm.
        InsertGroup(3, 2, 90, 70, 5, 4, 10, 12);
        Ui.Menu(form, "mnuLabel_FillIn");
        Ui.Answer(Ui.Accept);
        Ui.Menu(form, "mnuFile_PageSetup");
        // The print command runs inside PrintedPdf, which gives back the printed output as a PDF
        // for checking the text and the word positions.
        string pdf = Ui.PrintedPdf(() => Ui.Menu(form, "mnuFile_Print"));
        Assert.Contains("Printed label", Ui.PdfText(pdf));

        var words = Ui.PdfWords(pdf);
        for (int n = 0; n < 6; n++)
        {
            // Label n: row n / 2 and column n % 2, in millimetres from the page's corner.
            double left = (10 + n % 2 * 95) * 72 / 25.4, top = (12 + n / 2 * 74) * 72 / 25.4;
            int at = words.FindIndex(w => w.Text == "#" + n);
            // Each label's words appear in the order Text, Frame, #n, so the two words before "#n"
            // must be "Text" and "Frame".
            Assert.True(at > 1 && words[at - 2].Text == "Text" && words[at - 1].Text == "Frame", "Text Frame #" + n + " is printed");
            // The label's text starts at its rectangle's top left corner and ends inside it.
            Assert.InRange(words[at - 2].Box[0], left, left + 3);
            Assert.InRange(words[at - 2].Box[1], top, top + 3);
            Assert.InRange(words[at].Box[2], left, left + 90 * 72 / 25.4);
        }
    }

    [Fact]
    public void Page_setup_writes_size_landscape_swapped_and_margins()
    {
        // The page is 850 by 1100 in the text control's units, with a different value for each
        // margin so that a swapped margin would show.
        tx.PageSize = new Size(850, 1100);
        tx.PageMargins = new PageMargins(50, 100, 150, 200);
        Ui.Answer(f =>
        {
            Ui.All<RadioButton>(f).First(r => r.Text.Replace("&", "") == "Landscape").Checked = true;
            Ui.Accept(f);
        });
        Ui.Menu(form, "mnuFile_PageSetup");
        // Choosing Landscape swaps width and height.
        Assert.Equal(new Size(1100, 850), tx.PageSize);
        // The dialog shows whole millimetres, so each margin comes back within a hundredth or two.
        Assert.InRange(tx.PageMargins.Left, 48, 52);
        Assert.InRange(tx.PageMargins.Top, 98, 102);
        Assert.InRange(tx.PageMargins.Right, 148, 152);
        Assert.InRange(tx.PageMargins.Bottom, 198, 202);
    }

    [Fact]
    public void Edit_cut_copy_paste()
    {
        tx.Text = "one two";
        tx.Select(0, 4);
        Ui.Menu(form, "mnuEdit_Copy");
        // Copy leaves the selection in place and puts "one " on the clipboard.
        Assert.Equal("one ", Clipboard.GetText());
        tx.Select(4, 3);
        // Opening the Edit menu itself cuts nothing.
        Ui.Menu(form, "mnuEdit");
        Assert.Equal("one two", tx.Text);
        Ui.Menu(form, "mnuEdit_Cut");
        Assert.Equal("one ", tx.Text);
        Assert.Equal("two", Clipboard.GetText());
        tx.Select(0, 0);
        Ui.Menu(form, "mnuEdit_Paste");
        // Pasting "two" at position 0 in front of the remaining "one " gives "twoone ".
        Assert.Equal("twoone ", tx.Text);
    }

    [Fact]
    public void Format_character_paragraph_and_style_change_the_selection()
    {
        tx.Text = "Heading";
        tx.SelectAll();
        Ui.Answer(f =>
        {
            Ui.All<CheckBox>(f).First(c => c.Text.StartsWith("Underline")).Checked = true;
            Ui.Accept(f);
        });
        Ui.Menu(form, "mnuFormat_Character");
        Assert.True(tx.SelectionFont.Underline);

        Ui.Answer(f =>
        {
            ((TXTextControl.ParagraphFormat)Ui.All<PropertyGrid>(f).First().SelectedObject).Alignment = System.Windows.Forms.HorizontalAlignment.Center;
            Ui.Accept(f);
        });
        Ui.Menu(form, "mnuFormat_Paragraph");
        Assert.Equal(System.Windows.Forms.HorizontalAlignment.Center, tx.SelectionAlignment);

        Ui.Answer(f =>
        {
            // Chooses the second entry in the style list; the assertions below expect that style
            // to be bold at 16 points.
            Ui.All<ListBox>(f).First().SelectedIndex = 1;
            Ui.Accept(f);
        });
        Ui.Menu(form, "mnuFormat_Style");
        Assert.True(tx.SelectionFont.Bold);
        Assert.Equal(16F, tx.SelectionFont.Size);
    }

    [Fact]
    public void Exit_closes_the_window()
    {
        Ui.Menu(form, "mnuFile_Exit");
        // Either outcome counts as closing, because the command may dispose the form or only hide
        // it.
        Assert.True(form.IsDisposed || !form.Visible);
    }
}
