/*
 * Builds a fixed-size dialog of labelled fields for a serial read: port number, baud rate, parity,
 * data bits, stop bits, flow control, read timeout, response length, terminator, response format
 * and a close-after-read option. Every field is laid out in InitializeComponent, and the dialog
 * closes through the OK or Cancel button's DialogResult.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace TalreTor
{
	/// <summary>
	/// Dialog for the read block's settings. SerialInEditor fills the public controls and reads
	/// them back on OK; each combo list is in the order of its enum in CommEnums.cs, since the
	/// editor casts SelectedIndex straight to the enum.
	/// </summary>
	public class SerialInProp : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.Label label5;
		private System.Windows.Forms.Label label6;
		private System.Windows.Forms.Label label7;
		private System.Windows.Forms.Label label8;
		private System.Windows.Forms.Label label9;
		private System.Windows.Forms.Label label10;
		/// <summary>
		/// The port number is limited to the range 1 to 32 and starts at 1.
		/// </summary>
		public System.Windows.Forms.NumericUpDown numericUpDown1;
		/// <summary>
		/// Each combo box is a DropDownList, so SelectedIndex is always one of its listed items, or
		/// -1 before anything is chosen.
		/// </summary>
		public System.Windows.Forms.ComboBox comboBox1;
		public System.Windows.Forms.ComboBox comboBox2;
		public System.Windows.Forms.ComboBox comboBox3;
		public System.Windows.Forms.ComboBox comboBox4;
		public System.Windows.Forms.ComboBox comboBox5;
		/// <summary>
		/// Both text boxes start empty and take any text, here the read timeout and the response
		/// length.
		/// </summary>
		public System.Windows.Forms.TextBox textBox3;
		public System.Windows.Forms.TextBox textBox4;
		public System.Windows.Forms.ComboBox comboBox6;
		public System.Windows.Forms.ComboBox comboBox9;
		public System.Windows.Forms.CheckBox checkBox1;
		/// <summary>
		/// Because these buttons set DialogResult and are the form's AcceptButton and CancelButton,
		/// they close the dialog, and Enter and Esc press them.
		/// </summary>
		private System.Windows.Forms.Button button1;
		private System.Windows.Forms.Button button2;

		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		public SerialInProp()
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
			// Owned components are disposed only on the explicit Dispose path, not when the
			// finalizer runs.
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
			this.label2 = new System.Windows.Forms.Label();
			this.label3 = new System.Windows.Forms.Label();
			this.label4 = new System.Windows.Forms.Label();
			this.label5 = new System.Windows.Forms.Label();
			this.label6 = new System.Windows.Forms.Label();
			this.label7 = new System.Windows.Forms.Label();
			this.label8 = new System.Windows.Forms.Label();
			this.label9 = new System.Windows.Forms.Label();
			this.label10 = new System.Windows.Forms.Label();
			this.numericUpDown1 = new System.Windows.Forms.NumericUpDown();
			this.comboBox1 = new System.Windows.Forms.ComboBox();
			this.comboBox2 = new System.Windows.Forms.ComboBox();
			this.comboBox3 = new System.Windows.Forms.ComboBox();
			this.comboBox4 = new System.Windows.Forms.ComboBox();
			this.comboBox5 = new System.Windows.Forms.ComboBox();
			this.textBox3 = new System.Windows.Forms.TextBox();
			this.textBox4 = new System.Windows.Forms.TextBox();
			this.comboBox6 = new System.Windows.Forms.ComboBox();
			this.comboBox9 = new System.Windows.Forms.ComboBox();
			this.checkBox1 = new System.Windows.Forms.CheckBox();
			this.button1 = new System.Windows.Forms.Button();
			this.button2 = new System.Windows.Forms.Button();
			((System.ComponentModel.ISupportInitialize)(this.numericUpDown1)).BeginInit();
			this.SuspendLayout();
			// 
			// label1
			// 
			this.label1.Location = new System.Drawing.Point(24, 28);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(112, 16);
			this.label1.TabIndex = 0;
			this.label1.Text = "CommPort";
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
			this.numericUpDown1.TabIndex = 1;
			this.numericUpDown1.Value = new System.Decimal(new int[] {
																		 1,
			                                                         0,
			                                                         0,
			                                                         0});
			// 
			// label2
			// 
			this.label2.Location = new System.Drawing.Point(24, 60);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(112, 16);
			this.label2.TabIndex = 2;
			this.label2.Text = "BaudRate";
			// 
			// comboBox1
			// 
			this.comboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBox1.Items.AddRange(new object[] {
														   "Baud9600",
														   "Baud1200",
														   "Baud2400",
														   "Baud4800",
														   "Baud19200",
														   "Baud38400",
														   "Baud57600",
														   "Baud115200"});
			this.comboBox1.Location = new System.Drawing.Point(144, 56);
			this.comboBox1.Name = "comboBox1";
			this.comboBox1.Size = new System.Drawing.Size(96, 21);
			this.comboBox1.TabIndex = 3;
			// 
			// label3
			// 
			this.label3.Location = new System.Drawing.Point(24, 92);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(112, 16);
			this.label3.TabIndex = 4;
			this.label3.Text = "Parity";
			// 
			// comboBox2
			// 
			this.comboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBox2.Items.AddRange(new object[] {
														   "None",
														   "Odd",
														   "Even",
														   "Mask",
														   "Space"});
			this.comboBox2.Location = new System.Drawing.Point(144, 88);
			this.comboBox2.Name = "comboBox2";
			this.comboBox2.Size = new System.Drawing.Size(96, 21);
			this.comboBox2.TabIndex = 5;
			// 
			// label4
			// 
			this.label4.Location = new System.Drawing.Point(24, 124);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(112, 16);
			this.label4.TabIndex = 6;
			this.label4.Text = "DataBits";
			// 
			// comboBox3
			// 
			this.comboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBox3.Items.AddRange(new object[] {
														   "Eight",
														   "Four",
														   "Five",
														   "Six",
														   "Seven"});
			this.comboBox3.Location = new System.Drawing.Point(144, 120);
			this.comboBox3.Name = "comboBox3";
			this.comboBox3.Size = new System.Drawing.Size(96, 21);
			this.comboBox3.TabIndex = 7;
			// 
			// label5
			// 
			this.label5.Location = new System.Drawing.Point(24, 156);
			this.label5.Name = "label5";
			this.label5.Size = new System.Drawing.Size(112, 16);
			this.label5.TabIndex = 8;
			this.label5.Text = "StopBits";
			// 
			// comboBox4
			// 
			this.comboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBox4.Items.AddRange(new object[] {
														   "One",
														   "OneAndAHalf",
														   "Two"});
			this.comboBox4.Location = new System.Drawing.Point(144, 152);
			this.comboBox4.Name = "comboBox4";
			this.comboBox4.Size = new System.Drawing.Size(96, 21);
			this.comboBox4.TabIndex = 9;
			// 
			// label6
			// 
			this.label6.Location = new System.Drawing.Point(24, 188);
			this.label6.Name = "label6";
			this.label6.Size = new System.Drawing.Size(112, 16);
			this.label6.TabIndex = 10;
			this.label6.Text = "FlowControl";
			// 
			// comboBox5
			// 
			this.comboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBox5.Items.AddRange(new object[] {
														   "None",
														   "HARDWARE",
														   "XONXOFF"});
			this.comboBox5.Location = new System.Drawing.Point(144, 184);
			this.comboBox5.Name = "comboBox5";
			this.comboBox5.Size = new System.Drawing.Size(96, 21);
			this.comboBox5.TabIndex = 11;
			// 
			// label7
			// 
			this.label7.Location = new System.Drawing.Point(24, 220);
			this.label7.Name = "label7";
			this.label7.Size = new System.Drawing.Size(112, 16);
			this.label7.TabIndex = 12;
			this.label7.Text = "ReadTimeOut (ms)";
			// 
			// textBox3
			// 
			this.textBox3.Location = new System.Drawing.Point(144, 216);
			this.textBox3.Name = "textBox3";
			this.textBox3.Size = new System.Drawing.Size(96, 20);
			this.textBox3.TabIndex = 13;
			this.textBox3.Text = "";
			// 
			// label8
			// 
			this.label8.Location = new System.Drawing.Point(24, 252);
			this.label8.Name = "label8";
			this.label8.Size = new System.Drawing.Size(112, 16);
			this.label8.TabIndex = 14;
			this.label8.Text = "ResponseLength";
			// 
			// textBox4
			// 
			this.textBox4.Location = new System.Drawing.Point(144, 248);
			this.textBox4.Name = "textBox4";
			this.textBox4.Size = new System.Drawing.Size(96, 20);
			this.textBox4.TabIndex = 15;
			this.textBox4.Text = "";
			// 
			// label9
			// 
			this.label9.Location = new System.Drawing.Point(24, 284);
			this.label9.Name = "label9";
			this.label9.Size = new System.Drawing.Size(112, 16);
			this.label9.TabIndex = 16;
			this.label9.Text = "TerminatorType";
			// 
			// comboBox6
			// 
			this.comboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBox6.Items.AddRange(new object[] {
														   "None",
														   "CR",
														   "LF",
														   "CRLF",
														   "NULL",
														   "FormFeed",
														   "ETX"});
			this.comboBox6.Location = new System.Drawing.Point(144, 280);
			this.comboBox6.Name = "comboBox6";
			this.comboBox6.Size = new System.Drawing.Size(96, 21);
			this.comboBox6.TabIndex = 17;
			// 
			// label10
			// 
			this.label10.Location = new System.Drawing.Point(24, 316);
			this.label10.Name = "label10";
			this.label10.Size = new System.Drawing.Size(112, 16);
			this.label10.TabIndex = 18;
			this.label10.Text = "ResponseFormat";
			// 
			// comboBox9
			// 
			this.comboBox9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBox9.Items.AddRange(new object[] {
														   "String",
														   "ByteArray"});
			this.comboBox9.Location = new System.Drawing.Point(144, 312);
			this.comboBox9.Name = "comboBox9";
			this.comboBox9.Size = new System.Drawing.Size(96, 21);
			this.comboBox9.TabIndex = 19;
			// 
			// checkBox1
			// 
			this.checkBox1.Location = new System.Drawing.Point(24, 344);
			this.checkBox1.Name = "checkBox1";
			this.checkBox1.Size = new System.Drawing.Size(216, 20);
			this.checkBox1.TabIndex = 20;
			this.checkBox1.Text = "Close the port after each read";
			// 
			// button1
			// 
			this.button1.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.button1.Location = new System.Drawing.Point(48, 380);
			this.button1.Name = "button1";
			this.button1.TabIndex = 21;
			this.button1.Text = "OK";
			// 
			// button2
			// 
			this.button2.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.button2.Location = new System.Drawing.Point(144, 380);
			this.button2.Name = "button2";
			this.button2.TabIndex = 22;
			this.button2.Text = "Cancel";
			// 
			// SerialInProp
			// 
			this.AcceptButton = this.button1;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.CancelButton = this.button2;
			this.ClientSize = new System.Drawing.Size(264, 416);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		  this.button2,
																		  this.button1,
																		  this.checkBox1,
																		  this.comboBox9,
																		  this.comboBox6,
																		  this.textBox4,
																		  this.textBox3,
																		  this.comboBox5,
																		  this.comboBox4,
																		  this.comboBox3,
																		  this.comboBox2,
																		  this.comboBox1,
																		  this.numericUpDown1,
																		  this.label10,
																		  this.label9,
																		  this.label8,
																		  this.label7,
																		  this.label6,
																		  this.label5,
																		  this.label4,
																		  this.label3,
																		  this.label2,
																		  this.label1});
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D;
			this.MaximizeBox = false;
			this.Name = "SerialInProp";
			this.Text = "SerialInProp";
			((System.ComponentModel.ISupportInitialize)(this.numericUpDown1)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion
	}
}
