/*
 * Builds an OLE DB connection string for either a SQL Server instance or an Access .mdb file from
 * the form's controls, and tests it by opening and closing one shared OleDbConnection. The data
 * source combo's index (0 or 1) decides which fields are enabled and which provider goes into the
 * string. The test button, the catalog list and the OK button all go through GetConnectionString;
 * only OK adds the initial catalog. When OK succeeds, the dialog returns DialogResult.OK and
 * leaves the connection string in the public field for the caller to read after ShowDialog.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Data.OleDb;
using System.Windows.Forms;

internal partial class DatabaseConnectionDialog : Form
{
    /// <summary>
    /// Each handler overwrites ConnectionString before it opens the connection, so the field keeps
    /// whichever string was tried last.
    /// </summary>
    internal OleDbConnection oleDbConnection = new OleDbConnection();
    internal DatabaseConnectionDialog()
    {
        InitializeComponent();
    }

    private void NewDatabaseConnectionDialog_Load(object sender, EventArgs e)
    {
        // Setting index 0 raises SelectedIndexChanged, which puts the controls into the SQL Server
        // layout when the dialog is first shown.
        cbDataSource.SelectedIndex = 0;
    }

    private void cbDataSource_SelectedIndexChanged(object sender, EventArgs e)
    {
        int selected_index = cbDataSource.SelectedIndex;

        if (selected_index == 0)
        {
            // sql server
            lblName.Text = "Server &name:";
            
            cbDatabaseName.Enabled = true;
            btnOpen.Enabled = false;
            groupBox1.Enabled = true;
        }
        else
        {
            // access
            lblName.Text = "Database file &name:";
            
            // Access files have no catalog list, so the database name is disabled and the Open
            // button fills the file path into cbServerName instead.
            cbDatabaseName.Enabled = false;
            btnOpen.Enabled = true;
        }
    }

    private void btnTest_Click(object sender, EventArgs e)
    {
        oleDbConnection.ConnectionString = GetConnectionString(false);
        try
        {
            this.Cursor = Cursors.WaitCursor;
            oleDbConnection.Open();

            this.Cursor = Cursors.Default;

            oleDbConnection.Close();

            MessageBox.Show("Test connection succeeded.", "Database connection",
                MessageBoxButtons.OK, MessageBoxIcon.Information);
        }
        catch
        {
            this.Cursor = Cursors.Default;
            MessageBox.Show("Connection failed. Please check all settings again.",
                "Database connection", MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }
    }

    /// <summary>
    /// Example: SQL Server, server "PC\SQLEXPRESS", Windows auth checked, initial_catalog true and
    /// database "Sales" give "Data Source=PC\SQLEXPRESS;Provider=SQLNCLI.1;Initial
    /// Catalog=Sales;Integrated Security=SSPI". The initial catalog is added only for index 0.
    /// </summary>
    private string GetConnectionString(bool initial_catalog)
    {
        string connection_string = "Data Source=" + cbServerName.Text + ";";

        
        // set provider
        if (cbDataSource.SelectedIndex == 0)
        {
            connection_string = connection_string + "Provider=SQLNCLI.1;";
        }
        else if (cbDataSource.SelectedIndex == 1)
        {
            connection_string = connection_string + "Provider=Microsoft.Jet.OLEDB.4.0;";
        }

        // set initial catalog
        if (initial_catalog == true && cbDataSource.SelectedIndex == 0)
        {
            connection_string = connection_string +
                "Initial Catalog=" + cbDatabaseName.Text + ";";
        }

        // set user information
        if (cbDataSource.SelectedIndex == 0 || cbDataSource.SelectedIndex == 1)
        {
            // set integrated security
            if (chkbWindowsAuth.Checked == true)
            {
                connection_string = connection_string +
                    "Integrated Security=SSPI";
            }
            else
            {
                // The credentials are appended last, so the string ends without a trailing
                // semicolon.
                connection_string = connection_string +
                    "Password=" + tbPassword.Text + ";" +
                    "User ID=" + tbUserName.Text;
            }
        }
        return connection_string;
    }

    private void chkbWindowsAuth_CheckedChanged(object sender, EventArgs e)
    {
        tbUserName.Enabled = !chkbWindowsAuth.Checked;
        tbPassword.Enabled = !chkbWindowsAuth.Checked;
    }

    private void cbDatabaseName_DropDown(object sender, EventArgs e)
    {
        // The string has no catalog here, because the catalogs are the thing being listed.
        oleDbConnection.ConnectionString = GetConnectionString(false);
        try
        {
            this.Cursor = Cursors.WaitCursor;
            oleDbConnection.Open();

            this.Cursor = Cursors.Default;

            DataTable cat_table;
            // Each row's first column is read as the catalog name.
            cat_table = oleDbConnection.GetOleDbSchemaTable(OleDbSchemaGuid.Catalogs, null);

            cbDatabaseName.Items.Clear();

            // show catalogs/databases
            foreach (DataRow r in cat_table.Rows)
                cbDatabaseName.Items.Add(r[0].ToString());

            // Preselects the first catalog; this throws when the server returns no rows, and the
            // catch then closes the connection and shows the failure message.
            cbDatabaseName.SelectedIndex = 0;

            oleDbConnection.Close();
        }
        catch
        {
            oleDbConnection.Close();
            cbDatabaseName.Items.Clear();
            this.Cursor = Cursors.Default;
            MessageBox.Show("Connection failed. Please check all settings again.",
                "Database connection", MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }
    }

    private void btnOk_Click(object sender, EventArgs e)
    {
        // check if a catalog is selected for a SQL Server data source
        if (cbDataSource.SelectedIndex == 0 && cbDatabaseName.Text == "")
        {
            MessageBox.Show("Please select a database name.", "Database connection", 
				MessageBoxButtons.OK, MessageBoxIcon.Warning);
            return;
        }

        // Passing true adds the chosen catalog, so the open below also checks that the database
        // exists and can be reached.
        oleDbConnection.ConnectionString = GetConnectionString(true);
        try
        {
            this.Cursor = Cursors.WaitCursor;
            oleDbConnection.Open();

            this.Cursor = Cursors.Default;

            oleDbConnection.Close();

            // close dialog with DialogResult = DialogResult.OK
            this.DialogResult = DialogResult.OK;
            // Close follows DialogResult.OK, so the caller sees OK and can use the settings it has
            // just tested.
            this.Close();
        }
        catch
        {
            this.Cursor = Cursors.Default;
            MessageBox.Show("Connection failed. Please check all settings again.",
                "Database connection", MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }
    }

    private void btnOpen_Click(object sender, EventArgs e)
    {
        // The chosen path goes into cbServerName, which GetConnectionString writes as the Data
        // Source.
        openFileDialog1.Filter = "Microsoft Access Database File |*.mdb";
        if (openFileDialog1.ShowDialog() == DialogResult.OK)
        {
            cbServerName.Text = openFileDialog1.FileName;
        }
    }
}
