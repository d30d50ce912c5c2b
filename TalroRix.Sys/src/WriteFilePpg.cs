/*
 * A modal form that edits the settings for writing a file: the target file, a header line, the
 * delimiter, decimal places, a line limit per file, when to replace an existing file and whether
 * to ask first. Each public property reads or writes one control directly, converting between
 * control values and plain types, so the form holds no separate copy of the settings. Numbers are
 * clamped into the up-down ranges, and ReplaceExisting maps the combo index to REPLACE_OPTIONS.
 * Delimiter maps list items through a shared table, with free text as the fallback. Browse fills
 * the file name from a save dialog.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace TalroRix.Sys
{
	/// <summary>
	/// Property page for the WriteFile block. SystemEditor copies the block's settings in and reads
	/// them back only when the page closes with OK.
	/// </summary>
	public class WriteFilePpg : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.Label label5;
		private System.Windows.Forms.Label label6;
		private System.Windows.Forms.TextBox txtFileName;
		private System.Windows.Forms.Button btnBrowse;
		private System.Windows.Forms.TextBox txtHeader;
		private System.Windows.Forms.ComboBox cmbDelimiter;
		private System.Windows.Forms.NumericUpDown numPrecision;
		/// <summary>
		/// Maximum equals int.MaxValue, so the (int) cast in MaxLinesPerFile never overflows and
		/// its setter needs no upper clamp.
		/// </summary>
		private System.Windows.Forms.NumericUpDown numMaxLinesPerFile;
		/// <summary>
		/// Set to DropDownList below, so nothing can be typed; SelectedIndex is either -1 or an
		/// item index.
		/// </summary>
		private System.Windows.Forms.ComboBox cmbReplaceExisting;
		private System.Windows.Forms.CheckBox chkWarnOnOverwrite;
		private System.Windows.Forms.Button btnOK;
		private System.Windows.Forms.Button btnCancel;
		private System.Windows.Forms.SaveFileDialog saveFileDialog1;
		private System.ComponentModel.Container components = null;

		public WriteFilePpg()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
			// Mono's NumericUpDown drops the first edit typed over a Value that never changed, so each changes once.
			numPrecision.Value++;
			// Both controls start at their Minimum of 0, so the increment has to come first.
			numPrecision.Value--;
			numMaxLinesPerFile.Value++;
			numMaxLinesPerFile.Value--;
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if ( components != null )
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
			this.saveFileDialog1 = new System.Windows.Forms.SaveFileDialog();
			this.label1 = new System.Windows.Forms.Label();
			this.label2 = new System.Windows.Forms.Label();
			this.label3 = new System.Windows.Forms.Label();
			this.label4 = new System.Windows.Forms.Label();
			this.label5 = new System.Windows.Forms.Label();
			this.label6 = new System.Windows.Forms.Label();
			this.txtFileName = new System.Windows.Forms.TextBox();
			this.btnBrowse = new System.Windows.Forms.Button();
			this.txtHeader = new System.Windows.Forms.TextBox();
			this.cmbDelimiter = new System.Windows.Forms.ComboBox();
			this.numPrecision = new System.Windows.Forms.NumericUpDown();
			this.numMaxLinesPerFile = new System.Windows.Forms.NumericUpDown();
			this.cmbReplaceExisting = new System.Windows.Forms.ComboBox();
			this.chkWarnOnOverwrite = new System.Windows.Forms.CheckBox();
			this.btnOK = new System.Windows.Forms.Button();
			this.btnCancel = new System.Windows.Forms.Button();
			((System.ComponentModel.ISupportInitialize)(this.numPrecision)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.numMaxLinesPerFile)).BeginInit();
			this.SuspendLayout();
			// 
			// saveFileDialog1
			// 
			this.saveFileDialog1.AddExtension = false;
			this.saveFileDialog1.CheckPathExists = false;
			this.saveFileDialog1.OverwritePrompt = false;
			this.saveFileDialog1.Filter = "Text files (*.csv, *.txt)|*.csv;*.txt|All files (*.*)|*.*";
			// 
			// label1
			// 
			this.label1.AutoSize = true;
			this.label1.Location = new System.Drawing.Point(12, 20);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(59, 13);
			this.label1.TabIndex = 0;
			this.label1.Text = "File Name:";
			// 
			// txtFileName
			// 
			this.txtFileName.Location = new System.Drawing.Point(12, 40);
			this.txtFileName.Name = "txtFileName";
			this.txtFileName.Size = new System.Drawing.Size(340, 20);
			this.txtFileName.TabIndex = 1;
			this.txtFileName.Text = "";
			// 
			// btnBrowse
			// 
			this.btnBrowse.Location = new System.Drawing.Point(360, 40);
			this.btnBrowse.Name = "btnBrowse";
			this.btnBrowse.Size = new System.Drawing.Size(64, 23);
			this.btnBrowse.TabIndex = 2;
			this.btnBrowse.Text = "Browse...";
			this.btnBrowse.Click += new System.EventHandler(this.btnBrowse_Click);
			// 
			// label2
			// 
			this.label2.AutoSize = true;
			this.label2.Location = new System.Drawing.Point(12, 76);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(230, 13);
			this.label2.TabIndex = 3;
			this.label2.Text = "Header line written at the start of each new file";
			// 
			// txtHeader
			// 
			this.txtHeader.Location = new System.Drawing.Point(12, 96);
			this.txtHeader.Name = "txtHeader";
			this.txtHeader.Size = new System.Drawing.Size(412, 20);
			this.txtHeader.TabIndex = 4;
			this.txtHeader.Text = "";
			// 
			// label3
			// 
			this.label3.AutoSize = true;
			this.label3.Location = new System.Drawing.Point(12, 136);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(271, 13);
			this.label3.TabIndex = 5;
			this.label3.Text = "Delimiter that separates values within a line of the file";
			// 
			// cmbDelimiter
			// 
			this.cmbDelimiter.DropDownWidth = 140;
			this.cmbDelimiter.Items.AddRange(new object[] {
															  "None",
															  "Tab",
															  "Space",
															  "Comma",
															  "Semicolon",
															  "Colon",
															  "Foreslash",
															  "Backslash"});
			this.cmbDelimiter.Location = new System.Drawing.Point(284, 132);
			this.cmbDelimiter.Name = "cmbDelimiter";
			this.cmbDelimiter.Size = new System.Drawing.Size(140, 21);
			this.cmbDelimiter.TabIndex = 6;
			// 
			// label4
			// 
			this.label4.AutoSize = true;
			this.label4.Location = new System.Drawing.Point(12, 172);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(220, 13);
			this.label4.TabIndex = 7;
			this.label4.Text = "Number of decimal places for numeric values";
			// 
			// numPrecision
			// 
			this.numPrecision.Location = new System.Drawing.Point(328, 168);
			this.numPrecision.Maximum = new System.Decimal(new int[] {
																		 99,
																		 0,
																		 0,
																		 0});
			this.numPrecision.Name = "numPrecision";
			this.numPrecision.Size = new System.Drawing.Size(96, 20);
			this.numPrecision.TabIndex = 8;
			// 
			// label5
			// 
			this.label5.AutoSize = true;
			this.label5.Location = new System.Drawing.Point(12, 208);
			this.label5.Name = "label5";
			this.label5.Size = new System.Drawing.Size(250, 13);
			this.label5.TabIndex = 9;
			this.label5.Text = "Maximum lines per file (enter 0 for no limit)";
			// 
			// numMaxLinesPerFile
			// 
			this.numMaxLinesPerFile.Location = new System.Drawing.Point(328, 204);
			this.numMaxLinesPerFile.Maximum = new System.Decimal(new int[] {
																			   2147483647,
																			   0,
																			   0,
																			   0});
			this.numMaxLinesPerFile.Name = "numMaxLinesPerFile";
			this.numMaxLinesPerFile.Size = new System.Drawing.Size(96, 20);
			this.numMaxLinesPerFile.TabIndex = 10;
			// 
			// label6
			// 
			this.label6.AutoSize = true;
			this.label6.Location = new System.Drawing.Point(12, 244);
			this.label6.Name = "label6";
			this.label6.Size = new System.Drawing.Size(120, 13);
			this.label6.TabIndex = 11;
			this.label6.Text = "Replace an existing file";
			// 
			// cmbReplaceExisting
			// 
			this.cmbReplaceExisting.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cmbReplaceExisting.DropDownWidth = 140;
			this.cmbReplaceExisting.Items.AddRange(new object[] {
																	"No (append)",
																	"On start",
																	"On every write"});
			this.cmbReplaceExisting.Location = new System.Drawing.Point(284, 240);
			this.cmbReplaceExisting.Name = "cmbReplaceExisting";
			this.cmbReplaceExisting.Size = new System.Drawing.Size(140, 21);
			this.cmbReplaceExisting.TabIndex = 12;
			// 
			// chkWarnOnOverwrite
			// 
			this.chkWarnOnOverwrite.Location = new System.Drawing.Point(12, 276);
			this.chkWarnOnOverwrite.Name = "chkWarnOnOverwrite";
			this.chkWarnOnOverwrite.Size = new System.Drawing.Size(300, 20);
			this.chkWarnOnOverwrite.TabIndex = 13;
			this.chkWarnOnOverwrite.Text = "Ask before an existing file is overwritten";
			// 
			// btnOK
			// 
			this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.btnOK.Location = new System.Drawing.Point(101, 316);
			this.btnOK.Name = "btnOK";
			this.btnOK.TabIndex = 14;
			this.btnOK.Text = "OK";
			// 
			// btnCancel
			// 
			this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.btnCancel.Location = new System.Drawing.Point(265, 316);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.TabIndex = 15;
			this.btnCancel.Text = "Cancel";
			// 
			// WriteFilePpg
			// 
			this.AcceptButton = this.btnOK;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.CancelButton = this.btnCancel;
			this.ClientSize = new System.Drawing.Size(440, 349);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		  this.btnCancel,
																		  this.btnOK,
																		  this.chkWarnOnOverwrite,
																		  this.cmbReplaceExisting,
																		  this.numMaxLinesPerFile,
																		  this.numPrecision,
																		  this.cmbDelimiter,
																		  this.txtHeader,
																		  this.btnBrowse,
																		  this.txtFileName,
																		  this.label6,
																		  this.label5,
																		  this.label4,
																		  this.label3,
																		  this.label2,
																		  this.label1});
			this.Name = "WriteFilePpg";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "WriteFile Properties";
			((System.ComponentModel.ISupportInitialize)(this.numPrecision)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.numMaxLinesPerFile)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion
		/// <summary>
		/// The save dialog's OverwritePrompt is off, so picking an existing file raises no question
		/// here; the warning choice lives only in chkWarnOnOverwrite.
		/// </summary>
		private void btnBrowse_Click(object sender, System.EventArgs e)
		{
			saveFileDialog1.FileName = txtFileName.Text;
			try 
			{
				// GetDirectoryName throws on malformed paths; the dialog still opens with its
				// default directory.
				saveFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName(txtFileName.Text);
			}
			catch (System.Exception)
			{
			}
			// Cancel leaves the typed name untouched.
			if (DialogResult.OK == saveFileDialog1.ShowDialog())
			{
				txtFileName.Text = saveFileDialog1.FileName;
			}
		}
		#region Misc Functions

		public string FileName
		{
			get {return txtFileName.Text;}
			set {txtFileName.Text = value;}
		}

		/// <summary>
		/// The header as text; the block builds its header line from it.
		/// </summary>
		public string Header
		{
			get {return txtHeader.Text;}
			set {txtHeader.Text = value;}
		}

		/// <summary>
		/// Clamped to 0..99 (the places a "f" format accepts), since NumericUpDown throws outside
		/// its range.
		/// </summary>
		public int Precision
		{
			get {return (int)numPrecision.Value;}
			set
			{
				int temp = Math.Max(value, (int) numPrecision.Minimum);
				temp = Math.Min(temp, (int) numPrecision.Maximum);
				numPrecision.Value = temp;
			}
		}

		/// <summary>
		/// 0 means no rollover; a negative value is shown as 0.
		/// </summary>
		public int MaxLinesPerFile
		{
			get {return (int)numMaxLinesPerFile.Value;}
			// For example, -3 is shown as 0, while 500 passes through.
			set {numMaxLinesPerFile.Value = Math.Max(value, 0);}
		}

		/// <summary>
		/// The combo items are in REPLACE_OPTIONS order, so the index is the enum value.
		/// </summary>
		public REPLACE_OPTIONS ReplaceExisting
		{
			// With nothing selected the index is -1, which Math.Max turns into 0, NoReplace.
			get {return (REPLACE_OPTIONS)Math.Max(cmbReplaceExisting.SelectedIndex, 0);}
			// Values outside 0 to 2 are not clamped; the combo throws on an index past its three
			// items.
			set {cmbReplaceExisting.SelectedIndex = (int)value;}
		}

		public bool WarnOnOverwrite
		{
			get {return chkWarnOnOverwrite.Checked;}
			set {chkWarnOnOverwrite.Checked = value;}
		}

		/// <summary>
		/// The delimiters of cmbDelimiter's items, in their order, as in ReadFilePpg.
		/// </summary>
		private static readonly string[] s_delimiters = new string[]{"", "\t", " ", ",", ";", ":", "/", "\\"};

		public string Delimiter
		{
			// s_delimiters and the combo list both have eight entries in the same order, so any
			// valid SelectedIndex is a valid array index.
			get
			{
				// A delimiter typed into the combo box is returned as typed.
				return cmbDelimiter.SelectedIndex >= 0 ? s_delimiters[cmbDelimiter.SelectedIndex] : cmbDelimiter.Text;
			}
			set 
			{
				// Array.IndexOf compares strings by value, so ";" finds index 4 and selects
				// Semicolon, while a string not in the table returns -1.
				int index = Array.IndexOf(s_delimiters, value);
				if (index >= 0)
					cmbDelimiter.SelectedIndex = index;
				else
					// Any delimiter not in the list is shown as free text.
					cmbDelimiter.Text = value;
			}
		}
		#endregion

	}
}
