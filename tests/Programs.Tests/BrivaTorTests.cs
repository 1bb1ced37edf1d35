using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using BrivaTor;
using Xunit;

/// <summary>
/// The samples browser, started in this folder (Application.StartupPath is the runner's folder),
/// with sample trees that each test lays out beside it and removes again.
/// </summary>
public class BrivaTorTests : IDisposable
{
    readonly string root = Application.StartupPath;

    string Make(string relative, params string[] files)
    {
        string dir = Path.Combine(root, relative);
        Directory.CreateDirectory(dir);
        foreach (string f in files) File.WriteAllText(Path.Combine(dir, f), f == "txhelp.desc" ? "A sample description" : "");
        return dir;
    }

    public void Dispose()
    {
        foreach (string d in new[] { "WinForms", "WPF", "ASP.NET", "XBAP" })
            if (Directory.Exists(Path.Combine(root, d))) Directory.Delete(Path.Combine(root, d), true);
    }

    frmMain Start()
    {
        var form = new frmMain();
        form.Show();
        Ui.Pump();
        return form;
    }

    [Fact]
    public void Start_without_sample_folders_warns_and_closes()
    {
        var answered = Ui.Answer(Ui.With(DialogResult.OK));
        var form = new frmMain();
        form.Show();
        Ui.Pump(300);
        Assert.Single(answered);
        Assert.True(form.IsDisposed);
    }

    [Fact]
    public void Start_without_sample_folders_ends_its_load_after_the_warning()
    {
        Ui.Answer(Ui.With(DialogResult.OK));
        var form = new frmMain();
        Ui.Call(form, "frmMain_Load", form, EventArgs.Empty);
        Assert.True(form.IsDisposed);
    }

    [Fact]
    public void With_only_wpf_samples_the_first_tab_shows_its_tree_at_start()
    {
        Make("WPF/Viewer", "Viewer.sln");
        var form = Start();
        var tabs = Ui.Find<TabControl>(form, "tbSampleCategories");
        Assert.Equal("WPF", tabs.SelectedTab.Text);
        Assert.True(tabs.SelectedTab.Visible);
        Assert.True(Ui.Find<TreeView>(form, "treeView2").Visible);
        form.Close();
    }

    [Fact]
    public void Title_and_tabs_follow_the_folders_that_exist()
    {
        Make("WinForms/Editor", "Editor.csproj");
        var form = Start();
        var tabs = Ui.Find<TabControl>(form, "tbSampleCategories");
        Assert.Equal(new[] { "WinForms", "ASP.NET", "Online Samples" }, tabs.TabPages.Cast<TabPage>().Select(t => t.Text));
        Assert.Equal("TX ObteZo .NET for Windows Forms 16.0 Help and Support Center", form.Text);
        form.Close();

        Dispose();
        Make("WinForms/Editor", "Editor.csproj");
        Make("WPF/Viewer", "Viewer.sln");
        form = Start();
        tabs = Ui.Find<TabControl>(form, "tbSampleCategories");
        Assert.Equal(new[] { "WinForms", "WPF", "XBAP", "ASP.NET", "Online Samples" }, tabs.TabPages.Cast<TabPage>().Select(t => t.Text));
        Assert.Equal("TX ObteZo .NET16.0 Help and Support Center", form.Text);
        form.Close();
    }

    [System.Runtime.InteropServices.DllImport("libc")]
    static extern int capget(int[] header, int[] data);

    [System.Runtime.InteropServices.DllImport("libc")]
    static extern int capset(int[] header, int[] data);

    [Fact]
    public void Sample_tree_lists_folders_and_projects_and_follows_the_tab()
    {
        Make("WinForms/Basics/Editor", "Editor.csproj");
        Make("WinForms/Basics/Legacy", "Legacy.vbp", "readme.txt");
        Make("WinForms/Empty");
        Make("WPF/Viewer", "Viewer.SLN");
        // A folder the user may not read. Root reads every folder, so while the program starts
        // this thread gives up the capabilities to override and search (bits 1 and 2).
        Make("WinForms/Locked/Inner");
        System.Diagnostics.Process.Start("chmod", "000 '" + Path.Combine(root, "WinForms/Locked") + "'").WaitForExit();
        int[] header = { 0x20080522, 0 }, caps = new int[6];
        capget(header, caps);
        int[] reduced = (int[])caps.Clone();
        reduced[0] &= ~6;
        capset(header, reduced);
        frmMain form;
        try { form = Start(); } finally { capset(header, caps); }
        TreeNode top = Ui.Find<TreeView>(form, "treeView1").Nodes[0];
        Assert.Empty(top.Nodes.Cast<TreeNode>().Single(n => n.Text == "Locked").Nodes);
        Assert.Equal("WinForms", top.Text);
        Assert.True(top.IsExpanded);
        TreeNode basics = top.Nodes.Cast<TreeNode>().Single(n => n.Text == "Basics");
        Assert.Equal(0, basics.ImageIndex);
        Assert.All(basics.Nodes.Cast<TreeNode>(), n => Assert.Equal(1, n.ImageIndex));
        Assert.Equal(new[] { "Editor", "Legacy" }, basics.Nodes.Cast<TreeNode>().Select(n => n.Text).OrderBy(s => s));
        Assert.Equal(0, top.Nodes.Cast<TreeNode>().Single(n => n.Text == "Empty").ImageIndex);

        Ui.Find<TabControl>(form, "tbSampleCategories").SelectedIndex = 1;
        TreeNode wpf = Ui.Find<TreeView>(form, "treeView2").Nodes[0];
        Assert.Equal("WPF", wpf.Text);
        // The extension test is case-sensitive: Viewer.SLN does not make a project.
        Assert.Equal(0, wpf.Nodes[0].ImageIndex);
        form.Close();
    }

    [Fact]
    public void Selecting_a_node_sets_Open_and_the_painted_texts()
    {
        Make("WinForms/Editor", "Editor.csproj", "txhelp.desc");
        Make("WinForms/Plain", "Plain.csproj");
        var form = Start();
        var tree = Ui.Find<TreeView>(form, "treeView1");
        var open = Ui.Find<Button>(form, "btnOpenSample");

        tree.SelectedNode = tree.Nodes[0].Nodes.Cast<TreeNode>().Single(n => n.Text == "Editor");
        Assert.True(open.Enabled);
        Assert.Equal("A sample description", Ui.Get<string>(form, "sHelpText"));
        Assert.StartsWith("Project location: " + tree.SelectedNode.Name.Substring(0, 15) + "[...]", Ui.Get<string>(form, "sLocationText"));

        tree.SelectedNode = tree.Nodes[0].Nodes.Cast<TreeNode>().Single(n => n.Text == "Plain");
        Assert.Equal("Click 'Open' to load this sample application.", Ui.Get<string>(form, "sHelpText"));

        tree.SelectedNode = tree.Nodes[0];
        Assert.False(open.Enabled);
        Assert.Equal("", Ui.Get<string>(form, "sLocationText"));
        Assert.Equal("Opens the selected samples locally in Visual Studio .NET.", Ui.Get<string>(form, "sHelpText"));
        form.Close();
    }

    /// <summary>A project file that, started through the shell, writes down that it ran.</summary>
    string Project(string dir, string name)
    {
        string log = Path.Combine(root, dir, "ran.log");
        File.WriteAllText(Path.Combine(root, dir, name), "#!/bin/sh\necho " + name + " >> '" + log + "'\n");
        System.Diagnostics.Process.Start("chmod", "+x '" + Path.Combine(root, dir, name) + "'").WaitForExit();
        return log;
    }

    static string Ran(string log)
    {
        for (int i = 0; i < 50 && !File.Exists(log); i++) Ui.Pump(100);
        return File.Exists(log) ? File.ReadAllText(log).Trim() : null;
    }

    [Fact]
    public void Open_and_double_click_start_the_project_file_through_the_shell()
    {
        Make("WinForms/Editor");
        Make("WinForms/Legacy");
        string editorLog = Project("WinForms/Editor", "Editor.csproj");
        Project("WinForms/Editor", "Editor.sln");
        string legacyLog = Project("WinForms/Legacy", "Legacy.vbp");
        var form = Start();
        var tree = Ui.Find<TreeView>(form, "treeView1");
        tree.SelectedNode = tree.Nodes[0].Nodes.Cast<TreeNode>().Single(n => n.Text == "Editor");
        Ui.Find<Button>(form, "btnOpenSample").PerformClick();
        // The solution wins over the project file.
        Assert.Equal("Editor.sln", Ran(editorLog));

        tree.SelectedNode = tree.Nodes[0].Nodes.Cast<TreeNode>().Single(n => n.Text == "Legacy");
        Ui.Click(form, "treeView1_DoubleClick");
        Assert.Equal("Legacy.vbp", Ran(legacyLog));

        // A project file that cannot be started: the code's own catch sets its text.
        File.Delete(Path.Combine(tree.SelectedNode.Name, "Legacy.vbp"));
        File.WriteAllText(Path.Combine(tree.SelectedNode.Name, "Legacy.vbp"), "");
        // Its text shows at once: the help text as the program paints it.
        string painted = null;
        Ui.Find<PictureBox>(form, "pbTitleVersion").Paint += delegate { painted = Ui.Get<string>(form, "sHelpText"); };
        Ui.Click(form, "btnOpenSample_Click");
        Ui.Pump();
        Assert.Equal("Sample could not be loaded.\nProject file or IDE is not available.", painted);
        form.Close();
    }

    [Fact]
    public void Search_pictures_and_balloon()
    {
        Make("WinForms/Editor", "Editor.csproj");
        var form = Start();
        var search = Ui.Find<TextBox>(form, "tbSearch");
        search.Text = "mail merge & more";
        // This machine has no web browser: each page the code opens lands in its own catch.
        Ui.Call(form, "tbSearch_KeyPress", search, new KeyPressEventArgs('a'));
        Assert.Null(Ui.Get<string>(form, "sHelpText"));
        Ui.Call(form, "tbSearch_KeyPress", search, new KeyPressEventArgs('\r'));
        Assert.Equal("Currently not possible.", Ui.Get<string>(form, "sHelpText"));
        Ui.Click(form, "pbGetUpdates_Click");
        Assert.Equal("Currently not possible. Please try again later.", Ui.Get<string>(form, "sHelpText"));

        var docs = Ui.Find<PictureBox>(form, "pbDocumentation");
        var before = docs.Image;
        Ui.Click(form, "pbDocumentation_MouseEnter");
        Assert.NotSame(before, docs.Image);
        Ui.Click(form, "pbDocumentation_MouseLeave");

        // No Help folder with a .chm next to the installation: the documentation is not available.
        Ui.Click(form, "pbDocumentation_Click");
        Assert.Equal("Documentation is not available.", Ui.Get<string>(form, "sHelpText"));

        Ui.Call(form, "pbGettingStarted_MouseMove", form, new MouseEventArgs(MouseButtons.None, 0, 5, 5, 0));
        Assert.True(Ui.Get<bool>(form, "bStartUpHelp"));
        form.Close();
    }
}
