namespace TXTemplateDesigner.Commands
{
	/// <summary>
	/// Closes the template.
	/// </summary>
	internal class CloseTemplate : Command
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="CloseTemplate"/> class.
		/// </summary>
		public CloseTemplate()
		{
		}
		
		/// <summary>
		/// Invokes the command.
		/// </summary>
		public override void Invoke()
		{
			// All closing work, including the no-template case, is left to the designer.
			TemplateDesigner.Instance.CloseTemplate();
		}
		
		/// <summary>
		/// Reverses the command.
		/// </summary>
		public override void Reverse() {}
	}
}
