using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

/// <summary>
/// Drives the programs' forms the way a user would: private handlers and fields by name, and modal
/// dialogs answered by the test.
/// </summary>
static class Ui
{
    public static T Get<T>(object o, string name)
    {
        for (Type t = o.GetType(); t != null; t = t.BaseType)
        {
            FieldInfo f = t.GetField(name, BindingFlags.Instance | BindingFlags.Static | BindingFlags.NonPublic | BindingFlags.Public);
            if (f != null) return (T)f.GetValue(o);
            PropertyInfo p = t.GetProperty(name, BindingFlags.Instance | BindingFlags.Static | BindingFlags.NonPublic | BindingFlags.Public);
            if (p != null) return (T)p.GetValue(o);
        }
        throw new MissingMemberException(o.GetType().Name, name);
    }

    public static void Set(object o, string name, object value)
    {
        for (Type t = o.GetType(); t != null; t = t.BaseType)
        {
            FieldInfo f = t.GetField(name, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public);
            if (f != null) { f.SetValue(o, value); return; }
        }
        throw new MissingMemberException(o.GetType().Name, name);
    }

    /// <summary>Calls a handler or method by name, as the form's own wiring would.</summary>
    public static object Call(object o, string name, params object[] args)
    {
        for (Type t = o.GetType(); t != null; t = t.BaseType)
        {
            MethodInfo m = t.GetMethods(BindingFlags.Instance | BindingFlags.Static | BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.DeclaredOnly)
                .FirstOrDefault(x => x.Name == name && x.GetParameters().Length == args.Length);
            if (m != null)
            {
                try { return m.Invoke(m.IsStatic ? null : o, args); }
                catch (TargetInvocationException e) { throw e.InnerException; }
            }
        }
        throw new MissingMethodException(o.GetType().Name, name);
    }

    /// <summary>Calls an EventHandler-shaped handler.</summary>
    public static void Click(object o, string handler)
    {
        Call(o, handler, o, EventArgs.Empty);
    }

    /// <summary>
    /// Arms an answer for the next form that opens (a modal dialog or message box): once it is
    /// shown, answer gets it and must close it. Returns the list the answered forms are put in.
    /// </summary>
    public static List<Form> Answer(params Action<Form>[] answers)
    {
        if (armed != null) armed.Stop();
        var answered = new List<Form>();
        var known = new HashSet<Form>(Application.OpenForms.Cast<Form>());
        var queue = new Queue<Action<Form>>(answers);
        var timer = new Timer { Interval = 50 };
        armed = timer;
        timer.Tick += delegate
        {
            Form f = Application.OpenForms.Cast<Form>().FirstOrDefault(x => !known.Contains(x) && x.Modal && x.Visible);
            if (f == null) return;
            known.Add(f);
            answered.Add(f);
            Action<Form> answer = queue.Dequeue();
            if (queue.Count == 0) timer.Stop();
            answer(f);
        };
        timer.Start();
        return answered;
    }

    /// <summary>The answer waiting for its dialog; a new answer replaces it.</summary>
    static Timer armed;

    /// <summary>Closes a dialog with the given result.</summary>
    public static Action<Form> With(DialogResult result)
    {
        return f => f.DialogResult = result;
    }

    /// <summary>Presses the dialog's accept button (OK, Print, Save, ...).</summary>
    public static void Accept(Form f)
    {
        ((Button)f.AcceptButton).PerformClick();
    }

    /// <summary>Types a path into a file dialog and presses Open or Save.</summary>
    public static Action<Form> FileName(string path)
    {
        return f =>
        {
            All<ComboBox>(f).First(c => c.DropDownStyle == ComboBoxStyle.DropDown && c.GetType() == typeof(ComboBox)).Text = path;
            All<Button>(f).First(b => b.Text == "Open" || b.Text == "Save").PerformClick();
        };
    }

    /// <summary>Clicks a menu item, as the user does.</summary>
    public static void Menu(object form, string item)
    {
        Get<MenuItem>(form, item).PerformClick();
    }

    /// <summary>Raises a menu's Popup, as opening it does.</summary>
    public static void Popup(object form, string item)
    {
        Call(Get<MenuItem>(form, item), "OnPopup", EventArgs.Empty);
    }

    /// <summary>Finds a control of the form by its Name.</summary>
    public static T Find<T>(Control root, string name) where T : Control
    {
        return (T)root.Controls.Find(name, true).First();
    }

    /// <summary>All controls of a type below root, in tab order of the tree.</summary>
    public static IEnumerable<T> All<T>(Control root) where T : Control
    {
        foreach (Control c in root.Controls)
        {
            if (c is T) yield return (T)c;
            foreach (T d in All<T>(c)) yield return d;
        }
    }

    /// <summary>
    /// Runs print, answering the print dialog with its accept button, and returns the PDF that the
    /// cups-pdf printer puts in ~/PDF (null when none lands within half a minute).
    /// </summary>
    public static string PrintedPdf(Action print)
    {
        string pdfs = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "PDF");
        Directory.CreateDirectory(pdfs);
        var before = new HashSet<string>(Directory.GetFiles(pdfs));
        Answer(Accept);
        print();
        string pdf = null;
        for (int i = 0; i < 300 && pdf == null; i++)
        {
            Pump(100);
            pdf = Directory.GetFiles(pdfs).FirstOrDefault(f => !before.Contains(f));
        }
        // cups-pdf writes the file in steps: it is done when its size stays.
        for (long size = -1; pdf != null && size != new FileInfo(pdf).Length; Pump(500)) size = new FileInfo(pdf).Length;
        return pdf;
    }

    /// <summary>
    /// The text of a PDF, pages split by form feeds, through poppler's pdftotext (or what another
    /// of poppler's tools prints of it, given its output argument).
    /// </summary>
    public static string PdfText(string pdf, string options = "-layout", string tool = "pdftotext", string output = "-")
    {
        var run = System.Diagnostics.Process.Start(new System.Diagnostics.ProcessStartInfo(tool, options + " \"" + pdf + "\" " + output)
        {
            UseShellExecute = false,
            RedirectStandardOutput = true
        });
        string text = run.StandardOutput.ReadToEnd();
        run.WaitForExit();
        return text;
    }

    /// <summary>
    /// The words of a PDF in page order through pdftotext -bbox, each with its corners (xMin, yMin,
    /// xMax, yMax) in points from its page's top left corner.
    /// </summary>
    public static List<(string Text, double[] Box)> PdfWords(string pdf)
    {
        return System.Text.RegularExpressions.Regex.Matches(PdfText(pdf, "-bbox"), "xMin=\"([0-9.]+)\" yMin=\"([0-9.]+)\" xMax=\"([0-9.]+)\" yMax=\"([0-9.]+)\">([^<]*)<")
            .Cast<System.Text.RegularExpressions.Match>()
            .Select(m => (m.Groups[5].Value, Enumerable.Range(1, 4).Select(i => double.Parse(m.Groups[i].Value, System.Globalization.CultureInfo.InvariantCulture)).ToArray())).ToList();
    }

    /// <summary>Lets the message loop run for a moment.</summary>
    public static void Pump(int ms = 100)
    {
        DateTime end = DateTime.Now.AddMilliseconds(ms);
        while (DateTime.Now < end) { Application.DoEvents(); System.Threading.Thread.Sleep(10); }
    }
}
