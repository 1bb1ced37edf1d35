namespace TXTemplateDesigner.Commands
{
	using System;

	using TXTextControl;
	
	/// <summary>
	/// Inserts a text frame.
	/// </summary>
	internal class InsertTextFrame : Command
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="InsertTextFrame"/> class.
		/// </summary>
		public InsertTextFrame()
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
			
			try
			{
				// Frame size is given in twips by the library, so 2000 by 1000 gives a frame about
				// 1.4 by 0.7 inches.
				System.Drawing.Size shape = new System.Drawing.Size( 2000, 1000 );
				
				TextFrame frame = new TextFrame( shape );
				
				// A position of -1 places the frame at the current input position; library
				// failures are reported to the user, not thrown.
				tx.TextFrames.Add( frame, HorizontalAlignment.Left, -1, TextFrameInsertionMode.AboveTheText );
			}
			catch( Exception ex )
			{
				TemplateDesigner.Instance.ErrorMessage( ex );
			}
		}
		
		/// <summary>
		/// Reverses the command.
		/// </summary>
		public override void Reverse() {}
	}
}
