/*
 * A fixed-size dialog with four editable text fields and a read-only list of property name/value
 * pairs. Each string property reads and writes its text box directly, so values set before the
 * dialog opens appear in the fields and any edits are read back afterwards. PropertyArray keeps
 * the caller's list and rebuilds the list box each time it is set. OK and Cancel close the dialog
 * through their DialogResult values.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace TalroRix.ADSI
{
	#region CreateEntryPpg
	/// <summary>
	/// Property page for the CreateEntry block. ADSIEditor fills Path, EntryName, ClassName,
	/// PropertyArray and ButtonText and reads them back when the page closes with OK. The
	/// properties in PropertyArray are listed only; the page does not change them.
	/// </summary>
	public class CreateEntryPpg : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Label lblPath;
		private System.Windows.Forms.Label lblEntryName;
		private System.Windows.Forms.Label lblClassName;
		private System.Windows.Forms.Label lblButtonText;
		private System.Windows.Forms.Label lblProperties;
		private System.Windows.Forms.TextBox txtPath;
		private System.Windows.Forms.TextBox txtEntryName;
		private System.Windows.Forms.TextBox txtClassName;
		private System.Windows.Forms.TextBox txtButtonText;
		private System.Windows.Forms.ListBox lstProperties;
		private System.Windows.Forms.Button btnOK;
		private System.Windows.Forms.Button btnCancel;
		/// <summary>
		/// Holds the list passed to PropertyArray without copying it; the list box only reflects
		/// the list as it was when set, so later changes are not shown until it is set again.
		/// </summary>
		private System.Collections.ArrayList m_PropertyArray;
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		public CreateEntryPpg()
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
			if( disposing )
			{
				// InitializeComponent never assigns components, so it stays null unless other code
				// fills it.
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code

		private void InitializeComponent()
		{
			this.lblPath = new System.Windows.Forms.Label();
			this.lblEntryName = new System.Windows.Forms.Label();
			this.lblClassName = new System.Windows.Forms.Label();
			this.lblButtonText = new System.Windows.Forms.Label();
			this.lblProperties = new System.Windows.Forms.Label();
			this.txtPath = new System.Windows.Forms.TextBox();
			this.txtEntryName = new System.Windows.Forms.TextBox();
			this.txtClassName = new System.Windows.Forms.TextBox();
			this.txtButtonText = new System.Windows.Forms.TextBox();
			this.lstProperties = new System.Windows.Forms.ListBox();
			this.btnOK = new System.Windows.Forms.Button();
			this.btnCancel = new System.Windows.Forms.Button();
			this.SuspendLayout();
			// 
			// lblPath
			// 
			this.lblPath.AutoSize = true;
			this.lblPath.Location = new System.Drawing.Point(8, 32);
			this.lblPath.Name = "lblPath";
			this.lblPath.Text = "Path";
			// 
			// txtPath
			// 
			this.txtPath.Location = new System.Drawing.Point(88, 32);
			this.txtPath.Name = "txtPath";
			this.txtPath.Size = new System.Drawing.Size(196, 20);
			this.txtPath.TabIndex = 0;
			this.txtPath.Text = "";
			// 
			// lblEntryName
			// 
			this.lblEntryName.AutoSize = true;
			this.lblEntryName.Location = new System.Drawing.Point(8, 64);
			this.lblEntryName.Name = "lblEntryName";
			this.lblEntryName.Text = "EntryName";
			// 
			// txtEntryName
			// 
			this.txtEntryName.Location = new System.Drawing.Point(88, 64);
			this.txtEntryName.Name = "txtEntryName";
			this.txtEntryName.Size = new System.Drawing.Size(196, 20);
			this.txtEntryName.TabIndex = 1;
			this.txtEntryName.Text = "";
			// 
			// lblClassName
			// 
			this.lblClassName.AutoSize = true;
			this.lblClassName.Location = new System.Drawing.Point(8, 96);
			this.lblClassName.Name = "lblClassName";
			this.lblClassName.Text = "ClassName";
			// 
			// txtClassName
			// 
			this.txtClassName.Location = new System.Drawing.Point(88, 96);
			this.txtClassName.Name = "txtClassName";
			this.txtClassName.Size = new System.Drawing.Size(196, 20);
			this.txtClassName.TabIndex = 2;
			this.txtClassName.Text = "";
			// 
			// lblButtonText
			// 
			this.lblButtonText.AutoSize = true;
			this.lblButtonText.Location = new System.Drawing.Point(8, 128);
			this.lblButtonText.Name = "lblButtonText";
			this.lblButtonText.Text = "ButtonText";
			// 
			// txtButtonText
			// 
			this.txtButtonText.Location = new System.Drawing.Point(88, 128);
			this.txtButtonText.Name = "txtButtonText";
			this.txtButtonText.Size = new System.Drawing.Size(196, 20);
			this.txtButtonText.TabIndex = 3;
			this.txtButtonText.Text = "";
			// 
			// lblProperties
			// 
			this.lblProperties.AutoSize = true;
			this.lblProperties.Location = new System.Drawing.Point(8, 160);
			this.lblProperties.Name = "lblProperties";
			this.lblProperties.Text = "Properties";
			// 
			// lstProperties
			// 
			this.lstProperties.Location = new System.Drawing.Point(8, 180);
			this.lstProperties.Name = "lstProperties";
			this.lstProperties.Size = new System.Drawing.Size(276, 82);
			this.lstProperties.TabIndex = 4;
			// 
			// btnOK
			// 
			this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.btnOK.Location = new System.Drawing.Point(49, 276);
			this.btnOK.Name = "btnOK";
			this.btnOK.TabIndex = 5;
			this.btnOK.Text = "OK";
			// 
			// btnCancel
			// 
			this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.btnCancel.Location = new System.Drawing.Point(174, 276);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.TabIndex = 6;
			this.btnCancel.Text = "Cancel";
			// 
			// CreateEntryPpg
			// 
			this.AcceptButton = this.btnOK;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.CancelButton = this.btnCancel;
			this.ClientSize = new System.Drawing.Size(292, 311);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		  this.btnCancel,
																		  this.btnOK,
																		  this.lstProperties,
																		  this.lblProperties,
																		  this.txtButtonText,
																		  this.lblButtonText,
																		  this.txtClassName,
																		  this.lblClassName,
																		  this.txtEntryName,
																		  this.lblEntryName,
																		  this.txtPath,
																		  this.lblPath});
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "CreateEntryPpg";
			this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "CreateEntry Properties";
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// The path of the parent DirectoryEntry.
		/// </summary>
		public string Path
		{
			// The text box itself is the storage, so setting null reads back as an empty string.
			get {return txtPath.Text;}
			set {txtPath.Text = value;}
		}

		/// <summary>
		/// The name of the new DirectoryEntry.
		/// </summary>
		public string EntryName
		{
			get {return txtEntryName.Text;}
			set {txtEntryName.Text = value;}
		}

		/// <summary>
		/// The class of the new DirectoryEntry.
		/// </summary>
		public string ClassName
		{
			get {return txtClassName.Text;}
			set {txtClassName.Text = value;}
		}

		/// <summary>
		/// The text of the block's button.
		/// </summary>
		public string ButtonText
		{
			get {return txtButtonText.Text;}
			set {txtButtonText.Text = value;}
		}

		/// <summary>
		/// The block's list of PropertyStruct items, kept as the same object and shown one line
		/// per item as "Name = Value".
		/// </summary>
		public System.Collections.ArrayList PropertyArray
		{
			get {return m_PropertyArray;}
			set
			{
				m_PropertyArray = value;
				// Clearing first means assigning null leaves an empty list rather than the
				// previous entries.
				lstProperties.Items.Clear();
				if (m_PropertyArray != null)
				{
					// Every element must be a PropertyStruct; any other type makes the foreach
					// cast throw.
					foreach (PropertyStruct property in m_PropertyArray)
					{
						// Example: Name "cn" with Value "Test" shows "cn = Test"; a null Value
						// shows "cn = ".
						lstProperties.Items.Add(property.Name + " = " + property.Value);
					}
				}
			}
		}
	}
	#endregion
}
