using System;
using System.Drawing;
using System.Windows.Forms;

internal partial class DatabaseConnectionDialog
{
    private System.ComponentModel.IContainer components = null;
    private ComboBox cbDataSource;
    private Label label1;
    private Label lblName;
    private ComboBox cbServerName;
    private GroupBox groupBox1;
    private Label label3;
    private TextBox tbPassword;
    private Label label4;
    private TextBox tbUserName;
    private Label label5;
    private ComboBox cbDatabaseName;
    private Button btnTest;
    private Button btnOk;
    private Button btnCancel;
    private Label label6;
    private CheckBox chkbWindowsAuth;
    private Button btnOpen;
    private OpenFileDialog openFileDialog1;

    protected override void Dispose(bool disposing)
    {
        if (disposing && (components != null))
        {
            components.Dispose();
        }
        base.Dispose(disposing);
    }

    private void InitializeComponent()
    {
        this.cbDataSource = new ComboBox();
        this.label1 = new Label();
        this.lblName = new Label();
        this.cbServerName = new ComboBox();
        this.groupBox1 = new GroupBox();
        this.chkbWindowsAuth = new CheckBox();
        this.tbPassword = new TextBox();
        this.label4 = new Label();
        this.tbUserName = new TextBox();
        this.label3 = new Label();
        this.label5 = new Label();
        this.cbDatabaseName = new ComboBox();
        this.btnTest = new Button();
        this.btnOk = new Button();
        this.btnCancel = new Button();
        this.label6 = new Label();
        this.btnOpen = new Button();
        this.openFileDialog1 = new OpenFileDialog();
        this.groupBox1.SuspendLayout();
        this.SuspendLayout();
        // 
        // cbDataSource
        // 
        this.cbDataSource.DropDownStyle = ComboBoxStyle.DropDownList;
        this.cbDataSource.FormattingEnabled = true;
        this.cbDataSource.Items.AddRange(new object[] {
            "Microsoft SQL Server",
            "Microsoft Access Database File"});
        this.cbDataSource.Location = new Point(12, 29);
        this.cbDataSource.Name = "cbDataSource";
        this.cbDataSource.Size = new Size(264, 21);
        this.cbDataSource.TabIndex = 1;
        this.cbDataSource.SelectedIndexChanged += new EventHandler(this.cbDataSource_SelectedIndexChanged);
        // 
        // label1
        // 
        this.label1.AutoSize = true;
        this.label1.Location = new Point(12, 13);
        this.label1.Name = "label1";
        this.label1.Size = new Size(68, 13);
        this.label1.TabIndex = 0;
        this.label1.Text = "Data &source:";
        // 
        // lblName
        // 
        this.lblName.AutoSize = true;
        this.lblName.Location = new Point(12, 57);
        this.lblName.Name = "lblName";
        this.lblName.Size = new Size(70, 13);
        this.lblName.TabIndex = 2;
        this.lblName.Text = "Server &name:";
        // 
        // cbServerName
        // 
        this.cbServerName.FormattingEnabled = true;
        this.cbServerName.Location = new Point(12, 74);
        this.cbServerName.Name = "cbServerName";
        this.cbServerName.Size = new Size(205, 21);
        this.cbServerName.TabIndex = 3;
        // 
        // groupBox1
        // 
        this.groupBox1.Controls.Add(this.chkbWindowsAuth);
        this.groupBox1.Controls.Add(this.tbPassword);
        this.groupBox1.Controls.Add(this.label4);
        this.groupBox1.Controls.Add(this.tbUserName);
        this.groupBox1.Controls.Add(this.label3);
        this.groupBox1.Location = new Point(12, 122);
        this.groupBox1.Name = "groupBox1";
        this.groupBox1.Size = new Size(264, 111);
        this.groupBox1.TabIndex = 4;
        this.groupBox1.TabStop = false;
        this.groupBox1.Text = "User credentials";
        // 
        // chkbWindowsAuth
        // 
        this.chkbWindowsAuth.AutoSize = true;
        this.chkbWindowsAuth.Checked = true;
        this.chkbWindowsAuth.CheckState = CheckState.Checked;
        this.chkbWindowsAuth.Location = new Point(10, 28);
        this.chkbWindowsAuth.Name = "chkbWindowsAuth";
        this.chkbWindowsAuth.Size = new Size(167, 17);
        this.chkbWindowsAuth.TabIndex = 5;
        this.chkbWindowsAuth.Text = "Use &Windows authentification";
        this.chkbWindowsAuth.UseVisualStyleBackColor = true;
        this.chkbWindowsAuth.CheckedChanged += new EventHandler(this.chkbWindowsAuth_CheckedChanged);
        // 
        // tbPassword
        // 
        this.tbPassword.AcceptsReturn = true;
        this.tbPassword.Enabled = false;
        this.tbPassword.Location = new Point(74, 81);
        this.tbPassword.Name = "tbPassword";
        this.tbPassword.Size = new Size(184, 20);
        this.tbPassword.TabIndex = 9;
        this.tbPassword.UseSystemPasswordChar = true;
        // 
        // label4
        // 
        this.label4.AutoSize = true;
        this.label4.Location = new Point(7, 84);
        this.label4.Name = "label4";
        this.label4.Size = new Size(56, 13);
        this.label4.TabIndex = 8;
        this.label4.Text = "&Password:";
        // 
        // tbUserName
        // 
        this.tbUserName.AcceptsReturn = true;
        this.tbUserName.Enabled = false;
        this.tbUserName.Location = new Point(74, 51);
        this.tbUserName.Name = "tbUserName";
        this.tbUserName.Size = new Size(184, 20);
        this.tbUserName.TabIndex = 7;
        // 
        // label3
        // 
        this.label3.AutoSize = true;
        this.label3.Location = new Point(7, 54);
        this.label3.Name = "label3";
        this.label3.Size = new Size(61, 13);
        this.label3.TabIndex = 6;
        this.label3.Text = "&User name:";
        // 
        // label5
        // 
        this.label5.AutoSize = true;
        this.label5.Location = new Point(9, 246);
        this.label5.Name = "label5";
        this.label5.Size = new Size(85, 13);
        this.label5.TabIndex = 10;
        this.label5.Text = "&Database name:";
        // 
        // cbDatabaseName
        // 
        this.cbDatabaseName.FormattingEnabled = true;
        this.cbDatabaseName.Location = new Point(12, 262);
        this.cbDatabaseName.Name = "cbDatabaseName";
        this.cbDatabaseName.Size = new Size(264, 21);
        this.cbDatabaseName.TabIndex = 11;
        this.cbDatabaseName.DropDown += new EventHandler(this.cbDatabaseName_DropDown);
        // 
        // btnTest
        // 
        this.btnTest.Location = new Point(12, 289);
        this.btnTest.Name = "btnTest";
        this.btnTest.Size = new Size(96, 23);
        this.btnTest.TabIndex = 12;
        this.btnTest.Text = "&Test Connection";
        this.btnTest.UseVisualStyleBackColor = true;
        this.btnTest.Click += new EventHandler(this.btnTest_Click);
        // 
        // btnOk
        // 
        this.btnOk.Location = new Point(124, 332);
        this.btnOk.Name = "btnOk";
        this.btnOk.Size = new Size(75, 23);
        this.btnOk.TabIndex = 13;
        this.btnOk.Text = "&OK";
        this.btnOk.UseVisualStyleBackColor = true;
        this.btnOk.Click += new EventHandler(this.btnOk_Click);
        // 
        // btnCancel
        // 
        this.btnCancel.DialogResult = DialogResult.Cancel;
        this.btnCancel.Location = new Point(201, 332);
        this.btnCancel.Name = "btnCancel";
        this.btnCancel.Size = new Size(75, 23);
        this.btnCancel.TabIndex = 15;
        this.btnCancel.Text = "&Cancel";
        this.btnCancel.UseVisualStyleBackColor = true;
        // 
        // label6
        // 
        this.label6.AutoSize = true;
        this.label6.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
        this.label6.ForeColor = Color.Gray;
        this.label6.Location = new Point(9, 98);
        this.label6.Name = "label6";
        this.label6.Size = new Size(190, 13);
        this.label6.TabIndex = 10;
        this.label6.Text = "Example: COMPUTER\\SQLEXPRESS";
        // 
        // btnOpen
        // 
        this.btnOpen.Location = new Point(223, 72);
        this.btnOpen.Name = "btnOpen";
        this.btnOpen.Size = new Size(53, 23);
        this.btnOpen.TabIndex = 4;
        this.btnOpen.Text = "Op&en";
        this.btnOpen.UseVisualStyleBackColor = true;
        this.btnOpen.Click += new EventHandler(this.btnOpen_Click);
        // 
        // DatabaseConnectionDialog
        // 
        this.AcceptButton = this.btnOk;
        this.AutoScaleDimensions = new SizeF(6F, 13F);
        this.AutoScaleMode = AutoScaleMode.Font;
        this.CancelButton = this.btnCancel;
        this.ClientSize = new Size(288, 365);
        this.Controls.Add(this.btnOpen);
        this.Controls.Add(this.label6);
        this.Controls.Add(this.btnCancel);
        this.Controls.Add(this.btnOk);
        this.Controls.Add(this.btnTest);
        this.Controls.Add(this.cbDatabaseName);
        this.Controls.Add(this.label5);
        this.Controls.Add(this.groupBox1);
        this.Controls.Add(this.cbServerName);
        this.Controls.Add(this.lblName);
        this.Controls.Add(this.label1);
        this.Controls.Add(this.cbDataSource);
        this.FormBorderStyle = FormBorderStyle.FixedDialog;
        this.MaximizeBox = false;
        this.MinimizeBox = false;
        this.Name = "dlg_addDatabaseConnection";
        this.StartPosition = FormStartPosition.CenterParent;
        this.Text = "Add Database Connection";
        this.Load += new EventHandler(this.NewDatabaseConnectionDialog_Load);
        this.groupBox1.ResumeLayout(false);
        this.groupBox1.PerformLayout();
        this.ResumeLayout(false);
        this.PerformLayout();
    }
}
