using System.Windows.Forms;
using System.Data.OleDb;
using System.Data;

namespace TXTemplateDesigner.Commands
{
    /// <summary>
    /// Displays the merge fields represented by the currently selected database table.
    /// </summary>
    class UpdateDbMergeFields : Command
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        public UpdateDbMergeFields() 
            : base()
        { 
        }

        /// <summary>
        /// Displays the merge fields represented by the currently selected database table.
        /// </summary>
        public override void Invoke()
        {
			// check for null editor, throws exception when closing the program if no
			// editor is open
			TemplateEditor doc = TemplateDesigner.Instance.TemplateEditor;
			// With no editor, for example while the program closes, the panel is left untouched.
			if (doc == null)
				return;
			PanelDatabaseExplorer palette = TemplateDesigner.Instance.DatabaseExplorer;
            // The palette is cleared first, so a connection node or an empty selection leaves it
            // empty.
            TreeNode node = palette.SelectedNode;
           
            // clear palette
            palette.ResetMergeFields();

            // DB table names are always a child of a db connection node
            if (node != null && node.Level > 1)
            {
                // Level above 1 means a table node whose parent holds the open OleDb connection in
                // its Tag.
                OleDbConnection myConnection = (OleDbConnection)node.Parent.Tag;

                // quote the table name as identifier
                string tableName;
                // Quoting asks the provider for its quote characters, which needs an open
                // connection; a closed one is opened only for this and closed again afterwards.
                bool wasClosed = myConnection.State == ConnectionState.Closed;
                if (wasClosed)
                    myConnection.Open();
                try
                {
                    tableName = new OleDbCommandBuilder().QuoteIdentifier(node.Text, myConnection);
                }
                finally
                {
                    if (wasClosed)
                        myConnection.Close();
                }

                // Fill opens and closes a closed connection itself, and every row is read just to
                // learn the columns.
                OleDbDataAdapter myCommand = new OleDbDataAdapter(
                    "SELECT * FROM " + tableName, myConnection);
            
                DataSet myDataSet = new DataSet();
                myCommand.Fill(myDataSet);
            
                foreach (DataColumn c in myDataSet.Tables[0].Columns)
                {
                    // Caption equals the column name unless it was set otherwise.
                    palette.AddMergeField(c.Caption);
                }
            }
        }

        public override void Reverse()
        {
        }
    }
}
