using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Mono.Data.Sqlite;
using TXTextControl;
using Xunit;

/// <summary>
/// The C# designer's database explorer: PanelDatabaseExplorer, the connection dialog and the
/// commands as the program joins them, on SQLite files that the tests make.
/// </summary>
public class DatabaseExplorerTests : DesignerTestBase
{
    readonly string server = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "server-" + Guid.NewGuid().ToString("N"))).FullName;

    public DatabaseExplorerTests()
    {
        Make("Shop.db", "CREATE TABLE Customers (ID INTEGER, [First Name] TEXT, City TEXT); CREATE TABLE Orders (Number INTEGER)");
        Make("Empty.db", "CREATE TABLE Notes (Body TEXT)");
    }

    public override void Dispose()
    {
        base.Dispose();
        while (Ui.Get<TreeView>(Panel, "trvDatabaseExplorer").Nodes.Count > 0 && Ui.Get<TreeView>(Panel, "trvDatabaseExplorer").Nodes[0].Nodes.Count > 0)
        {
            Ui.Get<TreeView>(Panel, "trvDatabaseExplorer").SelectedNode = Ui.Get<TreeView>(Panel, "trvDatabaseExplorer").Nodes[0].Nodes[0];
            Ui.Call(Panel, "removeDbConnection");
        }
        Directory.Delete(server, true);
    }

    string Make(string name, string sql)
    {
        string file = Path.Combine(server, name);
        using (var c = new SqliteConnection("Data Source=" + file))
        {
            c.Open();
            using (var cmd = new SqliteCommand(sql, c)) cmd.ExecuteNonQuery();
        }
        return file;
    }

    Control Panel { get { return Ui.Get<Control>(designer, "pnlDatabaseExplorer"); } }
    TreeView Tree { get { return Ui.Get<TreeView>(Panel, "trvDatabaseExplorer"); } }

    /// <summary>Fills the connection dialog: source 0 SQL Server (a folder), 1 Access (a file).</summary>
    static void Fill(Form f, int source, string dataSource)
    {
        Ui.Find<ComboBox>(f, "cbDataSource").SelectedIndex = source;
        Ui.Find<ComboBox>(f, "cbServerName").Text = dataSource;
    }

    void AddConnection(int source, string dataSource, string catalog)
    {
        Ui.Answer(f =>
        {
            Fill(f, source, dataSource);
            if (catalog != null) Ui.Find<ComboBox>(f, "cbDatabaseName").Text = catalog;
            Ui.Find<Button>(f, "btnOk").PerformClick();
        });
        Ui.Get<ToolStripButton>(Panel, "tbbAddDbConnection").PerformClick();
        Ui.Pump();
    }

    [Fact]
    public void Dialog_lists_catalogs_tests_and_only_accepts_a_connection_that_opens()
    {
        string[] catalogs = null;
        string[] messages = new string[2];
        DialogResult result = DialogResult.None;
        var dialog = (Form)Activator.CreateInstance(DesignerType.Assembly.GetType("DatabaseConnectionDialog"), true);
        Ui.Answer(f =>
        {
            Fill(f, 0, server);
            Ui.Call(f, "cbDatabaseName_DropDown", f, EventArgs.Empty);
            catalogs = Ui.Find<ComboBox>(f, "cbDatabaseName").Items.Cast<string>().ToArray();
            Ui.Answer(m => { messages[0] = Ui.Get<string>(m, "msgbox_text"); m.DialogResult = DialogResult.OK; },
                      m => { messages[1] = Ui.Get<string>(m, "msgbox_text"); m.DialogResult = DialogResult.OK; },
                      m => m.DialogResult = DialogResult.OK);
            Ui.Find<Button>(f, "btnTest").PerformClick();
            Ui.Find<ComboBox>(f, "cbServerName").Text = server + "-missing";
            Ui.Find<Button>(f, "btnTest").PerformClick();
            Ui.Find<Button>(f, "btnOk").PerformClick();
            Assert.True(f.Visible);
            Ui.Find<ComboBox>(f, "cbServerName").Text = server;
            Ui.Find<ComboBox>(f, "cbDatabaseName").Text = "Shop";
            Ui.Find<Button>(f, "btnOk").PerformClick();
        });
        result = dialog.ShowDialog();
        Assert.Equal(new[] { "Empty", "Shop" }, catalogs);
        Assert.Equal("Test connection succeeded.", messages[0]);
        Assert.StartsWith("Connection failed.", messages[1]);
        Assert.Equal(DialogResult.OK, result);
        Assert.Equal("Shop", Ui.Get<string>(Ui.Get<object>(dialog, "oleDbConnection"), "Database"));

        // A server without catalogs fails the list, and the connection can still be tested.
        var again = (Form)Activator.CreateInstance(DesignerType.Assembly.GetType("DatabaseConnectionDialog"), true);
        Fill(again, 0, Directory.CreateDirectory(Path.Combine(server, "none")).FullName);
        Ui.Answer(m => { messages[0] = Ui.Get<string>(m, "msgbox_text"); m.DialogResult = DialogResult.OK; },
                  m => { messages[1] = Ui.Get<string>(m, "msgbox_text"); m.DialogResult = DialogResult.OK; });
        Ui.Call(again, "cbDatabaseName_DropDown", again, EventArgs.Empty);
        Ui.Call(again, "btnTest_Click", again, EventArgs.Empty);
        Assert.StartsWith("Connection failed.", messages[0]);
        Assert.Equal("Test connection succeeded.", messages[1]);
    }

    [Fact]
    public void Connections_list_their_tables_and_a_table_its_columns()
    {
        AddConnection(0, server, "Shop");
        string access = Make("Old.mdb", "CREATE TABLE Contacts (Name TEXT)");
        AddConnection(1, access, null);
        TreeNode root = Tree.Nodes[0];
        Assert.Equal(2, root.Nodes.Count);
        Assert.Equal(new[] { "Customers", "Orders" }, root.Nodes[0].Nodes.Cast<TreeNode>().Select(n => n.Text));
        // A long data source is shortened to its first and last 20 characters.
        Assert.Equal(server.Substring(0, 20) + "..." + server.Substring(server.Length - 20) + ": Shop", root.Nodes[0].Text);
        Assert.Equal(new[] { "Contacts" }, root.Nodes[1].Nodes.Cast<TreeNode>().Select(n => n.Text));

        Tree.SelectedNode = root.Nodes[0].Nodes[0];
        var fields = Ui.Get<ListView>(Panel, "lvMergeFields");
        Assert.Equal(new[] { "ID", "First Name", "City" }, fields.Items.Cast<ListViewItem>().Select(i => i.Text));
    }

    [Fact]
    public void Insert_puts_a_merge_field_named_after_the_column_at_the_caret()
    {
        AddConnection(0, server, "Shop");
        Tree.SelectedNode = Tree.Nodes[0].Nodes[0].Nodes[0];
        var fields = Ui.Get<ListView>(Panel, "lvMergeFields");
        fields.Items[1].Selected = true;
        Ui.Get<ToolStripButton>(Panel, "tbbInsertField").PerformClick();
        var field = TX.ApplicationFields.Cast<TXTextControl.ApplicationField>().Single();
        Assert.Equal("\"First Name\"", field.Parameters[0]);

        // The document's fields are listed as existing fields; double-click inserts again.
        Tree.SelectedNode = Tree.Nodes[0].Nodes[0];
        Tree.SelectedNode = Tree.Nodes[0].Nodes[0].Nodes[0];
        fields.Items[2].Selected = true;
        Ui.Call(Panel, "lvMergeFields_DoubleClick", fields, EventArgs.Empty);
        Assert.Equal(2, TX.ApplicationFields.Count);

        // Existing Fields lists the names without the quotes, and inserts them so.
        var existing = Ui.Get<ListView>(Panel, "lvExistingFields");
        Ui.Get<TabControl>(Panel, "tabctrlAppFields").SelectedIndex = 1;
        existing.Items.Cast<ListViewItem>().Single(i => i.Text == "First Name").Selected = true;
        TX.Select(0, 0);
        Ui.Call(Panel, "lvExistingFields_DoubleClick", existing, EventArgs.Empty);
        Assert.StartsWith("«First Name»", TX.Text);
    }

    [Fact]
    public void Connections_are_kept_removed_and_failing_ones_dropped()
    {
        AddConnection(0, server, "Shop");
        var panelType = Panel.GetType();
        var settings = (System.Configuration.ApplicationSettingsBase)DesignerType.Assembly.GetType("TXTemplateDesigner.Properties.Settings").GetProperty("Default").GetValue(null);
        var kept = (System.Collections.Specialized.StringCollection)settings["RecentDbConnections"];
        Assert.Contains(kept.Cast<string>(), c => c.Contains("Initial Catalog=Shop"));

        // A new panel opens the kept connections again; one that fails to open is left out.
        kept.Add("Data Source=" + server + "-gone;Provider=SQLNCLI.1;Initial Catalog=Shop;Integrated Security=SSPI");
        var next = (Control)Activator.CreateInstance(panelType);
        Assert.Single(Ui.Get<TreeView>(next, "trvDatabaseExplorer").Nodes[0].Nodes.Cast<TreeNode>());
        kept.RemoveAt(kept.Count - 1);

        Tree.SelectedNode = Tree.Nodes[0].Nodes[0];
        Ui.Call(Panel, "trvDatabaseExplorer_KeyDown", Tree, new KeyEventArgs(Keys.Delete));
        Assert.Empty(Tree.Nodes.Cast<TreeNode>());
        Assert.DoesNotContain(kept.Cast<string>(), c => c.Contains(server));
    }

    [Fact]
    public void An_added_connection_is_written_to_the_user_settings()
    {
        // A new user: no user.config yet, every setting at its default.
        foreach (string config in Directory.GetFiles(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "user.config", SearchOption.AllDirectories))
            if (config.Contains("Programs.Tests")) File.Delete(config);
        var settingsType = DesignerType.Assembly.GetType("TXTemplateDesigner.Properties.Settings");
        var settings = (System.Configuration.ApplicationSettingsBase)settingsType.GetProperty("Default").GetValue(null);
        settings.Reload();
        AddConnection(0, server, "Shop");
        settings.Save();
        var read = (System.Configuration.ApplicationSettingsBase)Activator.CreateInstance(settingsType);
        Assert.Contains(((System.Collections.Specialized.StringCollection)read["RecentDbConnections"]).Cast<string>(), c => c.Contains(server));
    }
}
