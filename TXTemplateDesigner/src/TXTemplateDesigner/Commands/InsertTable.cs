namespace TXTemplateDesigner.Commands
{
	using System.Windows.Forms;

	using TXTextControl;
	
	/// <summary>
	/// Inserts a table.
	/// </summary>
	internal class InsertTable : Command
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="InsertTable"/> class.
		/// </summary>
		public InsertTable()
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
			TextControl tx = editor.TX;
			
			// The table is only added when the user confirms the dialog; cancelling leaves the
			// document unchanged.
			using( dlg_tableInsert dlg = new dlg_tableInsert() )
			if( dlg.ShowDialog() == DialogResult.OK )
			{
				tx.Tables.Add( dlg.Rows, dlg.Columns );
			}
		}
		
		/// <summary>
		/// Reverses the command.
		/// </summary>
		public override void Reverse() {}
	}
}
