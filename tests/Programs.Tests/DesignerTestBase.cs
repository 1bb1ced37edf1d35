using System;
using System.Windows.Forms;
using TXTextControl;
using Xunit;

/// <summary>
/// The C# Template Designer as its tests drive it: its one TemplateDesigner (made anew when an
/// earlier test's Application.Exit closed it), its menus and the TemplateEditor of the selected tab.
/// </summary>
public abstract class DesignerTestBase : IDisposable
{
    protected static readonly Type DesignerType = typeof(TXTemplateDesigner.MergeBlock).Assembly.GetType("TXTemplateDesigner.TemplateDesigner");
    protected readonly Form designer;

    protected DesignerTestBase()
    {
        designer = (Form)DesignerType.GetProperty("Instance").GetValue(null);
        if (designer.IsDisposed)
        {
            DesignerType.GetField("_instance", System.Reflection.BindingFlags.Static | System.Reflection.BindingFlags.NonPublic).SetValue(null, null);
            designer = (Form)DesignerType.GetProperty("Instance").GetValue(null);
        }
        if (!designer.Visible)
        {
            designer.Show();
            Ui.Pump();
        }
        CloseAll();
        Menu("miFile", "miFileNew");
    }

    public virtual void Dispose()
    {
        CloseAll();
    }

    /// <summary>Closes every tab, answering No to each save prompt.</summary>
    protected void CloseAll()
    {
        while (Tabs.TabCount > 0)
        {
            if (Ui.Get<bool>(Editor, "HasChanged")) Ui.Answer(f => f.DialogResult = DialogResult.No);
            Ui.Call(designer, "CloseTemplate");
            Ui.Pump(20);
        }
    }

    /// <summary>Opens the menu (its state is set then) and clicks the item.</summary>
    protected void Menu(string menu, string item)
    {
        Ui.Call(Ui.Get<ToolStripMenuItem>(designer, menu), "OnDropDownShow", EventArgs.Empty);
        var mi = Ui.Get<ToolStripMenuItem>(designer, item);
        Assert.True(mi.Enabled, item + " is disabled");
        mi.PerformClick();
        Ui.Pump(20);
    }

    protected bool Enabled(string menu, string item)
    {
        Ui.Call(Ui.Get<ToolStripMenuItem>(designer, menu), "OnDropDownShow", EventArgs.Empty);
        return Ui.Get<ToolStripMenuItem>(designer, item).Enabled;
    }

    protected object Editor { get { return Ui.Get<object>(designer, "TemplateEditor"); } }
    protected TextControl TX { get { return Ui.Get<TextControl>(Editor, "TX"); } }
    protected TabControl Tabs { get { return Ui.Get<TabControl>(designer, "tabctrlTemplateEditor"); } }
}
