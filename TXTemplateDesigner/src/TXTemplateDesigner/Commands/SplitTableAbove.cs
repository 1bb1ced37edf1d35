namespace TXTemplateDesigner.Commands
{
	using System;

	using TXTextControl;
	
	/// <summary>
	/// Splits the table above.
	/// </summary>
	internal class SplitTableAbove : Command
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="SplitTableAbove"/> class.
		/// </summary>
		public SplitTableAbove()
		{
		}
		
		/// <summary>
		/// Invokes the command.
		/// </summary>
		public override void Invoke()
		{
			// With no template open there is no text control to act on, so the command does
			// nothing.
			TemplateEditor editor = TemplateDesigner.Instance.TemplateEditor;
			if( editor == null )
			{
				return;
			}
			TextControl tx = editor.TX;			
			
			Table table = tx.Tables.GetItem();
			
			// GetItem returns null when the cursor is outside a table; CanSplit guards against
			// splitting where the library refuses.
			if( table != null && table.CanSplit == true )
			{
				table.Split( TableAddPosition.Before );
			}
		}

		/// <summary>
		/// Reverses the command.
		/// </summary>
		public override void Reverse() {}
	}
}
