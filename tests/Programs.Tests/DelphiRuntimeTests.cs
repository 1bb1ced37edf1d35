using System.Windows.Forms;
using Borland.Delphi;
using PageSetup;
using Xunit;

/// <summary>The class methods that every Delphi class has, through the page setup's own.</summary>
public class DelphiRuntimeTests
{
    public class Handler : Form
    {
        public string Got;

        [MessageMethod(7)]
        protected void OnSeven(object message) { Got = "seven"; }

        public void DefaultHandler(object message) { Got = "default"; }
    }

    public class Message
    {
        public int Msg;
    }

    [Fact]
    public void Class_methods_answer_from_the_metaclass()
    {
        var meta = TPageSetup.PageSetupMetaclass.Prototype;
        Assert.Equal("TPageSetup", TPageSetup.ClassName(meta));
        Assert.True(TPageSetup.ClassNameIs(meta, "tpagesetup"));
        Assert.Equal(typeof(TPageSetup), TPageSetup.ClassInfo(meta));
        Assert.Equal(typeof(object), TObjectHelper.ClassParent(meta).InstanceType);
        Assert.True(TPageSetup.InheritsFrom(meta, new _TClass(typeof(object))));
        Assert.False(TPageSetup.InheritsFrom(meta, new _TClass(typeof(Form))));
        var show = TPageSetup.MethodAddress(meta, "showdialog");
        Assert.Equal("ShowDialog", TPageSetup.MethodName(meta, show));
        Assert.Equal(typeof(TPageSetup), new TPageSetup().ClassType().InstanceType);
    }

    [Fact]
    public void Dispatch_calls_the_message_method_or_the_default_handler()
    {
        var handler = new Handler();
        object message = new Message { Msg = 7 };
        TObjectHelper.Dispatch(handler, ref message);
        Assert.Equal("seven", handler.Got);
        message = new Message { Msg = 8 };
        TObjectHelper.Dispatch(handler, ref message);
        Assert.Equal("default", handler.Got);
    }
}
