namespace TXTemplateDesigner.Commands
{
	using TXTemplateDesigner.MailMerge;
	
	/// <summary>
	/// Enters a selected field.
	/// </summary>
	internal class EnterField : Command
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="EnterField"/> class.
		/// </summary>
		public EnterField()
		{
		}
		
		/// <summary>
		/// Invokes the command.
		/// </summary>
		public override void Invoke()
		{
			TemplateEditor editor = TemplateDesigner.Instance.TemplateEditor;
			if( editor == null )
			{
				return;
			}
			
			PanelMailMerge panelMerge = TemplateDesigner.Instance.MailMerge;
			
			ApplicationField field = panelMerge.SelectedField;
			
			// Any block selection is cleared before the field is placed, even when no field is
			// then entered.
			new DeselectBlock().Invoke();
			
			// Nothing is entered when no field is chosen or the chosen field is already the
			// editor's selected one.
			if( field != null && !object.ReferenceEquals( field, editor.SelectedField ) )
			{
				editor.EnterField( field.TxApplicationField );
			}
		}

		/// <summary>
		/// Reverses the command.
		/// </summary>
		public override void Reverse() {}
	}
}
