/*
 * A modal form that edits the settings for reading a file: which file, the line to start at, how
 * many lines to read and the delimiter between values. It keeps no state of its own. Each public
 * property reads from or writes to one control, converting on the way, so a value set before the
 * form is shown is what the user sees. The numeric properties clamp into the up-down range,
 * Delimiter translates between a combo item and its character, and Browse fills the name from an
 * open-file dialog. OK and Cancel close the form with their DialogResult through AcceptButton and
 * CancelButton.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.IO;
using TalroRix;

namespace TalroRix.Sys
{
	public class ReadFilePpg : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.TextBox txtFileName;
		private System.Windows.Forms.Button btnBrowse;
		private System.Windows.Forms.NumericUpDown numLineCount;
		private System.Windows.Forms.NumericUpDown numLinesToRead;
		private System.Windows.Forms.ComboBox cmbDelimiter;
		private System.Windows.Forms.Button btnOK;
		private System.Windows.Forms.Button btnCancel;
		private System.Windows.Forms.OpenFileDialog openFileDialog1;
		private System.ComponentModel.Container components = null;
		
		public ReadFilePpg()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
			// Mono's NumericUpDown drops the first edit typed over a Value that never changed, so each changes once.
			numLineCount.Value++;
			// Value starts at its Minimum of 0, so the increment must come before the decrement;
			// the other order would step below range and throw.
			numLineCount.Value--;
			numLinesToRead.Value++;
			numLinesToRead.Value--;
		}

		/// <summary>
		/// Disposes the designer container only on an explicit dispose, then lets the base form
		/// release its controls.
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
			this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
			this.btnOK = new System.Windows.Forms.Button();
			this.numLinesToRead = new System.Windows.Forms.NumericUpDown();
			this.numLineCount = new System.Windows.Forms.NumericUpDown();
			this.label1 = new System.Windows.Forms.Label();
			this.label2 = new System.Windows.Forms.Label();
			this.label3 = new System.Windows.Forms.Label();
			this.label4 = new System.Windows.Forms.Label();
			this.cmbDelimiter = new System.Windows.Forms.ComboBox();
			this.btnCancel = new System.Windows.Forms.Button();
			this.btnBrowse = new System.Windows.Forms.Button();
			this.txtFileName = new System.Windows.Forms.TextBox();
			((System.ComponentModel.ISupportInitialize)(this.numLinesToRead)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.numLineCount)).BeginInit();
			this.SuspendLayout();
			// 
			// openFileDialog1
			// 
			this.openFileDialog1.AddExtension = false;
			this.openFileDialog1.CheckFileExists = false;
			this.openFileDialog1.CheckPathExists = false;
			this.openFileDialog1.Filter = "Text files (*.csv, *.txt)|*.csv;*.txt|All files (*.*)|*.*";
			// 
			// btnOK
			// 
			this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.btnOK.Location = new System.Drawing.Point(101, 196);
			this.btnOK.Name = "btnOK";
			this.btnOK.TabIndex = 9;
			this.btnOK.Text = "OK";
			// 
			// numLinesToRead
			// 
			this.numLinesToRead.Location = new System.Drawing.Point(328, 116);
			this.numLinesToRead.Maximum = new System.Decimal(new int[] {
																		   65536,
																		   0,
																		   0,
																		   0});
			this.numLinesToRead.Name = "numLinesToRead";
			this.numLinesToRead.Size = new System.Drawing.Size(96, 20);
			this.numLinesToRead.TabIndex = 7;
			// 
			// numLineCount
			// 
			this.numLineCount.Location = new System.Drawing.Point(224, 76);
			this.numLineCount.Maximum = new System.Decimal(new int[] {
																		 65536,
																		 0,
																		 0,
																		 0});
			this.numLineCount.Name = "numLineCount";
			this.numLineCount.Size = new System.Drawing.Size(84, 20);
			this.numLineCount.TabIndex = 6;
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
			// label2
			// 
			this.label2.AutoSize = true;
			this.label2.Location = new System.Drawing.Point(12, 80);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(204, 13);
			this.label2.TabIndex = 1;
			this.label2.Text = "Line number to be read (0 is start of file)";
			// 
			// label3
			// 
			this.label3.AutoSize = true;
			this.label3.Location = new System.Drawing.Point(12, 120);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(316, 13);
			this.label3.TabIndex = 2;
			this.label3.Text = "Number of lines to be read (enter 0 to read until the end of file)";
			// 
			// label4
			// 
			this.label4.AutoSize = true;
			this.label4.Location = new System.Drawing.Point(12, 160);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(271, 13);
			this.label4.TabIndex = 3;
			this.label4.Text = "Delimiter that separates values within a line of the file";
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
			this.cmbDelimiter.Location = new System.Drawing.Point(284, 156);
			this.cmbDelimiter.Name = "cmbDelimiter";
			this.cmbDelimiter.Size = new System.Drawing.Size(140, 21);
			this.cmbDelimiter.TabIndex = 8;
			// 
			// btnCancel
			// 
			this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.btnCancel.Location = new System.Drawing.Point(265, 196);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.TabIndex = 10;
			this.btnCancel.Text = "Cancel";
			// 
			// btnBrowse
			// 
			this.btnBrowse.Location = new System.Drawing.Point(360, 40);
			this.btnBrowse.Name = "btnBrowse";
			this.btnBrowse.Size = new System.Drawing.Size(64, 23);
			this.btnBrowse.TabIndex = 5;
			this.btnBrowse.Text = "Browse...";
			this.btnBrowse.Click += new System.EventHandler(this.btnBrowse_Click);
			// 
			// txtFileName
			// 
			this.txtFileName.Location = new System.Drawing.Point(12, 40);
			this.txtFileName.Name = "txtFileName";
			this.txtFileName.Size = new System.Drawing.Size(340, 20);
			this.txtFileName.TabIndex = 4;
			this.txtFileName.Text = "";
			// 
			// ReadFilePpg
			// 
			this.AcceptButton = this.btnOK;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.CancelButton = this.btnCancel;
			this.ClientSize = new System.Drawing.Size(440, 229);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		  this.btnCancel,
																		  this.btnOK,
																		  this.cmbDelimiter,
																		  this.numLinesToRead,
																		  this.numLineCount,
																		  this.btnBrowse,
																		  this.txtFileName,
																		  this.label4,
																		  this.label3,
																		  this.label2,
																		  this.label1});
			this.Name = "ReadFilePpg";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "ReadFile Properties";
			((System.ComponentModel.ISupportInitialize)(this.numLinesToRead)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.numLineCount)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion
		/// <summary>
		/// Seeding FileName makes the dialog open on the name already typed.
		/// </summary>
		private void btnBrowse_Click(object sender, System.EventArgs e)
		{
            // set initial directory
            openFileDialog1.FileName = txtFileName.Text;
            try 
            {
                // GetDirectoryName throws on malformed paths; the dialog still opens with its
                // default directory.
                openFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName(txtFileName.Text);
            }
            catch (System.Exception)
            {
                // eat exceptions when setting the initial directory
            }
            // Only OK writes back, so Cancel leaves the typed name as it was; with CheckFileExists
            // off, a name that does not exist yet can be returned.
            if (DialogResult.OK == openFileDialog1.ShowDialog())
            {
                txtFileName.Text = openFileDialog1.FileName;
            }
		}
		#region Misc Functions

		public string FileName
		{
			get
			{
				return txtFileName.Text;
			}
			set 
			{
				txtFileName.Text = value;
			}
		}

		public int LineCount
		{
			get 
			{
				// The cast cannot overflow, as the control never holds more than 65536.
				return (int)numLineCount.Value;
			}
			set 
			{
				// Clamped to the control's range 0 to 65536, since NumericUpDown throws on values
				// outside it.
				int temp = Math.Max(value, (int) numLineCount.Minimum);
				temp = Math.Min(temp, (int) numLineCount.Maximum);
				numLineCount.Value = temp;
			}
		}

		/// <summary>
		/// Same clamping as LineCount: -5 becomes 0 and 70000 becomes 65536.
		/// </summary>
		public int LinesToRead
		{
			get 
			{
				return (int) numLinesToRead.Value;
			}
			set 
			{
				int temp = Math.Max(value, (int) numLinesToRead.Minimum);
				temp = Math.Min(temp, (int) numLinesToRead.Maximum);
				numLinesToRead.Value = temp;
			}
		}

		public string Delimiter
		{
			get
			{
				// The indices follow the order of items in cmbDelimiter; changing that list needs
				// matching changes here and in the setter.
				switch(cmbDelimiter.SelectedIndex)
				{
					// Item 0, None, yields an empty string, meaning no delimiter.
					case 0:
						return "";
					case 1:
						return "\t";
					case 2:
						return " ";
					case 3:
						return ",";
					case 4:
						return ";";
					case 5:
						return ":";
					case 6:
						return "/";
					case 7:
						return "\\";
					// A delimiter typed into the combo box rather than picked from the list is
					// returned as typed.
					default:
						return cmbDelimiter.Text;
				}
			}
			set 
			{
				switch(value)
				{
					// Each listed delimiter selects its item and returns at once, so the free-text
					// line below runs only for other values; "," selects Comma at index 3, while
					// "|" is written as text.
					case "":
						cmbDelimiter.SelectedIndex = 0;
						return;
					case "\t":
						cmbDelimiter.SelectedIndex = 1;
						return;
					case " ":
						cmbDelimiter.SelectedIndex = 2;
						return;
					case ",":
						cmbDelimiter.SelectedIndex = 3;
						return;
					case ";":
						cmbDelimiter.SelectedIndex = 4;
						return;
					case ":":
						cmbDelimiter.SelectedIndex = 5;
						return;
					case "/":
						cmbDelimiter.SelectedIndex = 6;
						return;
					case "\\":
						cmbDelimiter.SelectedIndex = 7;
						return;
				}
				// Any delimiter not in the list is shown as free text.
				cmbDelimiter.Text = value;
			}
		}
		#endregion

	}
}
