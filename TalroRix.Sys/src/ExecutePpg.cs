/*
 * Provides a Windows Forms dialog for editing an Execute block's command line, parameters, wait
 * time and asynchronous flag. Its properties read and write the controls directly, so values set
 * before the form is shown are what it displays, and reading them after it closes gives the edited
 * values. Both Browse buttons share one OpenFileDialog and copy the chosen path into their text
 * box. The wait-time controls are enabled only while the wait box is checked, and Load applies
 * that state at start.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;


namespace TalroRix.Sys
{
	public class ExecutePpg : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.TextBox txtCommandLine;
		private System.Windows.Forms.Button btnBrowse;
		private System.Windows.Forms.CheckBox chkNotAsynchronous;
		private System.Windows.Forms.NumericUpDown numWaitTime;
		private System.Windows.Forms.OpenFileDialog openFileDialog1;
		private System.Windows.Forms.Label lblWaitTime;
		private System.Windows.Forms.Button btnCancel;
		private System.Windows.Forms.Button btnOK;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.TextBox txtParameters;
		private System.Windows.Forms.Button btnBrowse1;

		private System.ComponentModel.Container components = null;

		public ExecutePpg()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
			// Mono's NumericUpDown drops the first edit typed over a Value that never changed, so each changes once.
			numWaitTime.Value++;
			numWaitTime.Value--;
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Managed components are freed only on an explicit Dispose; on the finalizer path only
			// the base class runs.
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
			this.numWaitTime = new System.Windows.Forms.NumericUpDown();
			this.chkNotAsynchronous = new System.Windows.Forms.CheckBox();
			this.btnCancel = new System.Windows.Forms.Button();
			this.lblWaitTime = new System.Windows.Forms.Label();
			this.btnOK = new System.Windows.Forms.Button();
			this.label1 = new System.Windows.Forms.Label();
			this.btnBrowse = new System.Windows.Forms.Button();
			this.txtCommandLine = new System.Windows.Forms.TextBox();
			this.txtParameters = new System.Windows.Forms.TextBox();
			this.label2 = new System.Windows.Forms.Label();
			this.btnBrowse1 = new System.Windows.Forms.Button();
			((System.ComponentModel.ISupportInitialize)(this.numWaitTime)).BeginInit();
			this.SuspendLayout();
			// 
			// openFileDialog1
			// 
			this.openFileDialog1.CheckFileExists = false;
			this.openFileDialog1.CheckPathExists = false;
			this.openFileDialog1.Filter = "Executables files (*.exe)|*.exe|All files (*.*)|*.*";
			// 
			// numWaitTime
			// 
			this.numWaitTime.Location = new System.Drawing.Point(216, 144);
			this.numWaitTime.Maximum = new System.Decimal(new int[] {
																		65536,
																		0,
																		0,
																		0});
			this.numWaitTime.Name = "numWaitTime";
			this.numWaitTime.Size = new System.Drawing.Size(60, 20);
			this.numWaitTime.TabIndex = 6;
			// 
			// chkNotAsynchronous
			// 
			this.chkNotAsynchronous.Location = new System.Drawing.Point(16, 96);
			this.chkNotAsynchronous.Name = "chkNotAsynchronous";
			this.chkNotAsynchronous.Size = new System.Drawing.Size(168, 24);
			this.chkNotAsynchronous.TabIndex = 4;
			this.chkNotAsynchronous.Text = "Wait for command to finish";
			this.chkNotAsynchronous.CheckedChanged += new System.EventHandler(this.chkNotAsynchronous_CheckedChanged);
			// 
			// btnCancel
			// 
			this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.btnCancel.Location = new System.Drawing.Point(273, 208);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.TabIndex = 8;
			this.btnCancel.Text = "Cancel";
			// 
			// lblWaitTime
			// 
			this.lblWaitTime.AutoSize = true;
			this.lblWaitTime.Location = new System.Drawing.Point(16, 148);
			this.lblWaitTime.Name = "lblWaitTime";
			this.lblWaitTime.Size = new System.Drawing.Size(197, 13);
			this.lblWaitTime.TabIndex = 5;
			this.lblWaitTime.Text = "Time to wait in seconds  (0 for forever)";
			// 
			// btnOK
			// 
			this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.btnOK.Location = new System.Drawing.Point(105, 208);
			this.btnOK.Name = "btnOK";
			this.btnOK.TabIndex = 7;
			this.btnOK.Text = "OK";
			// 
			// label1
			// 
			this.label1.AutoSize = true;
			this.label1.Location = new System.Drawing.Point(16, 8);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(77, 13);
			this.label1.TabIndex = 0;
			this.label1.Text = "Command line";
			// 
			// btnBrowse
			// 
			this.btnBrowse.Location = new System.Drawing.Point(360, 24);
			this.btnBrowse.Name = "btnBrowse";
			this.btnBrowse.TabIndex = 2;
			this.btnBrowse.Text = "Browse...";
			this.btnBrowse.Click += new System.EventHandler(this.btnBrowse_Click);
			// 
			// txtCommandLine
			// 
			this.txtCommandLine.Location = new System.Drawing.Point(16, 24);
			this.txtCommandLine.Name = "txtCommandLine";
			this.txtCommandLine.Size = new System.Drawing.Size(332, 20);
			this.txtCommandLine.TabIndex = 1;
			this.txtCommandLine.Text = "";
			// 
			// txtParameters
			// 
			this.txtParameters.Location = new System.Drawing.Point(16, 72);
			this.txtParameters.Name = "txtParameters";
			this.txtParameters.Size = new System.Drawing.Size(332, 20);
			this.txtParameters.TabIndex = 3;
			this.txtParameters.Text = "";
			// 
			// label2
			// 
			this.label2.AutoSize = true;
			this.label2.Location = new System.Drawing.Point(16, 56);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(63, 13);
			this.label2.TabIndex = 9;
			this.label2.Text = "Parameters";
			// 
			// btnBrowse1
			// 
			this.btnBrowse1.Location = new System.Drawing.Point(360, 72);
			this.btnBrowse1.Name = "btnBrowse1";
			this.btnBrowse1.TabIndex = 10;
			this.btnBrowse1.Text = "Browse...";
			this.btnBrowse1.Click += new System.EventHandler(this.btnBrowse1_Click);
			// 
			// ExecutePpg
			// 
			this.AcceptButton = this.btnOK;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.CancelButton = this.btnCancel;
			this.ClientSize = new System.Drawing.Size(452, 241);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		  this.btnBrowse1,
																		  this.label2,
																		  this.txtParameters,
																		  this.btnCancel,
																		  this.btnOK,
																		  this.numWaitTime,
																		  this.lblWaitTime,
																		  this.label1,
																		  this.chkNotAsynchronous,
																		  this.btnBrowse,
																		  this.txtCommandLine});
			this.Name = "ExecutePpg";
			this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "Execute Properties";
			this.Load += new System.EventHandler(this.ExecutePpg_Load);
			((System.ComponentModel.ISupportInitialize)(this.numWaitTime)).EndInit();
			this.ResumeLayout(false);
		}
		#endregion

		private void btnBrowse_Click(object sender, System.EventArgs e)
		{
			// Seeding FileName with the current text makes the dialog open on the path already
			// entered.
			openFileDialog1.FileName = txtCommandLine.Text;
			// The dialog is shared with btnBrowse1, which changes the filter, so the filter is set
			// again here.
			openFileDialog1.Filter = "Executables files (*.exe)|*.exe|All files (*.*)|*.*";
			try
			{
				// Paths that GetDirectoryName rejects are ignored, which keeps the previous
				// InitialDirectory and still opens the dialog.
				openFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName (txtCommandLine.Text);
			}
			catch(Exception)
			{
			}
		
		
			// The text box changes only on OK, so Cancel keeps the previous command line.
			if(DialogResult.OK == openFileDialog1.ShowDialog())
				txtCommandLine.Text = openFileDialog1.FileName;
		}

		private void chkNotAsynchronous_CheckedChanged(object sender, System.EventArgs e)
		{
			// A checked box means wait for the command, so the wait time is only editable then;
			// with Asynchronous true both controls are greyed out.
			lblWaitTime.Enabled = chkNotAsynchronous.Checked;
			numWaitTime.Enabled = chkNotAsynchronous.Checked;
		}

		private void ExecutePpg_Load(object sender, System.EventArgs e)
		{
			// Syncs the wait-time controls at load. If Asynchronous was set without changing
			// Checked, CheckedChanged never fired.
			chkNotAsynchronous_CheckedChanged(sender, e);	
		}
		
		private void btnBrowse1_Click(object sender, System.EventArgs e)
		{
			openFileDialog1.FileName = txtParameters.Text;
			openFileDialog1.Filter = "All files (*.*)|*.*";
			try
			{
				// Starts in the command line's folder, not the folder of the parameters.
				openFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName (txtCommandLine.Text);
			}
			catch(Exception)
			{
			}
		
		
			if(DialogResult.OK == openFileDialog1.ShowDialog())
				txtParameters.Text = openFileDialog1.FileName;
		}

		//Properties
		public string CommandLine
		{
			set
			{txtCommandLine.Text = value;}
			get
			{return txtCommandLine.Text;}
		}

		public string Parameters
		{
			set
			{txtParameters.Text = value;}
			get
			{return txtParameters.Text;}
		}
		/// <summary>
		/// This is the inverse of the "Wait for command to finish" box.
		/// </summary>
		public bool Asynchronous
		{
			// Setting false checks the box, and if Checked really changes, CheckedChanged enables
			// the wait-time controls.
			set {chkNotAsynchronous.Checked = !value;}
			get {return !chkNotAsynchronous.Checked;}
		}
		
		public int WaitTime
		{
			set 
			{
				// NumericUpDown throws on values outside Minimum..Maximum (0..65536 here), so the
				// value is clamped first: -3 gives 0 and 100000 gives 65536.
				int val = System.Math.Max(value, (int)numWaitTime.Minimum);
				val = System.Math.Min(val, (int)numWaitTime.Maximum);
				numWaitTime.Value = val;
			}
			// Returns whole seconds, and Execute treats 0 as waiting without limit.
			get {return (int)numWaitTime.Value;}
		}



	}
}
