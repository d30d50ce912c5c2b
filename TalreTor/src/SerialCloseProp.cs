/*
 * Modal dialog with one port-number spinner limited to 1 through 32, plus OK and Cancel buttons
 * whose DialogResult values close it. Callers set and read the spinner directly and check the
 * form's DialogResult after ShowDialog returns.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace TalreTor
{
	public class SerialCloseProp : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Label label1;
		public System.Windows.Forms.NumericUpDown numericUpDown1;
		private System.Windows.Forms.Button button2;
		/// <summary>
		/// Tells whether OK was clicked. Only button1_Click sets it and nothing resets it, so it
		/// stays true for the life of the form.
		/// </summary>
		public bool AcceptChanges(){
			return acceptFlag;
		}
		private bool acceptFlag=false;

		private System.Windows.Forms.Button button1;

		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		public SerialCloseProp()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Only the designer container is disposed here; the base form releases its child
			// controls.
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
			this.label1 = new System.Windows.Forms.Label();
			this.button2 = new System.Windows.Forms.Button();
			this.button1 = new System.Windows.Forms.Button();
			this.numericUpDown1 = new System.Windows.Forms.NumericUpDown();
			((System.ComponentModel.ISupportInitialize)(this.numericUpDown1)).BeginInit();
			this.SuspendLayout();
			// 
			// label1
			// 
			this.label1.Location = new System.Drawing.Point(80, 28);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(64, 16);
			this.label1.TabIndex = 4;
			this.label1.Text = "CommPort";
			// 
			// button2
			// 
			this.button2.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.button2.Location = new System.Drawing.Point(144, 72);
			this.button2.Name = "button2";
			this.button2.TabIndex = 10;
			this.button2.Text = "Cancel";
			// 
			// button1
			// 
			this.button1.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.button1.Location = new System.Drawing.Point(48, 72);
			this.button1.Name = "button1";
			this.button1.TabIndex = 9;
			this.button1.Text = "OK";
			this.button1.Click += new System.EventHandler(this.button1_Click);
			// 
			// numericUpDown1
			// 
			this.numericUpDown1.Location = new System.Drawing.Point(144, 24);
			this.numericUpDown1.Maximum = new System.Decimal(new int[] {
																		   32,
			                                                           0,
			                                                           0,
			                                                           0});
			this.numericUpDown1.Minimum = new System.Decimal(new int[] {
																		   1,
			                                                           0,
			                                                           0,
			                                                           0});
			this.numericUpDown1.Name = "numericUpDown1";
			this.numericUpDown1.Size = new System.Drawing.Size(46, 20);
			this.numericUpDown1.TabIndex = 11;
			this.numericUpDown1.Value = new System.Decimal(new int[] {
																		 1,
			                                                         0,
			                                                         0,
			                                                         0});
			// 
			// SerialCloseProp
			// 
			this.AcceptButton = this.button1;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.CancelButton = this.button2;
			this.ClientSize = new System.Drawing.Size(264, 108);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		  this.numericUpDown1,
																		  this.button2,
																		  this.button1,
																		  this.label1});
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D;
			this.MaximumSize = new System.Drawing.Size(272, 136);
			this.MinimumSize = new System.Drawing.Size(272, 136);
			this.Name = "SerialCloseProp";
			this.Text = "SerialCloseProp";
			((System.ComponentModel.ISupportInitialize)(this.numericUpDown1)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion
		private void textBox1_TextChanged(object sender, System.EventArgs e)
		{

		}
		private void button1_Click(object sender, System.EventArgs e)
		{
			acceptFlag=true;
		}
	}
}
