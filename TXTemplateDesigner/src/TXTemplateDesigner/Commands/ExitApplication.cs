namespace TXTemplateDesigner.Commands
{
	using System.Windows.Forms;

	/// <summary>
	/// Exits the application.
	/// </summary>
	internal class ExitApplication : Command
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="ExitApplication"/> class.
		/// </summary>
		public ExitApplication()
		{
		}
		
		/// <summary>
		/// Invokes the command.
		/// </summary>
		public override void Invoke()
		{
			// The mini editor is hidden before exit, and exit still proceeds when no template is
			// open.
			TemplateEditor editor = TemplateDesigner.Instance.TemplateEditor;
			if( editor != null )
			{
				editor.HideMiniEditor();
			}
			
			Application.Exit();
		}
		
		/// <summary>
		/// Reverses the command.
		/// </summary>
		public override void Reverse() {}
	}
}
