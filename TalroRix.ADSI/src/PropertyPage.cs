/*
 * Shows a fixed-size dialog for editing a list of PropertyStruct entries. Assigning PropertyArray
 * adds a label and text box for each entry whose ShowInPropertyPage is true, then sizes the form
 * and moves the buttons below them. Reading PropertyArray afterwards copies each box's text back
 * into the matching entry and returns the same list object.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace TalroRix.ADSI
{
	#region PropertyPage
	/// <summary>
	/// Summary description for PropertyPage.
	/// </summary>
	public class PropertyPage : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Button btnOK;
		private System.Windows.Forms.Button btnCancel;
		/// <summary>
		/// Holds the reference passed to the setter rather than a copy, so edits made through the
		/// getter reach the caller's list.
		/// </summary>
		private System.Collections.ArrayList m_PropertyArray;
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;
		/// <summary>
		/// When at least one property is shown, label i and text box i in these arrays belong to
		/// the same property; otherwise only a notice label exists and m_TextBoxes is not created.
		/// </summary>
		private System.Windows.Forms.Label[] m_Labels = null;
		private System.Windows.Forms.TextBox[] m_TextBoxes = null;
		public PropertyPage()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();	
		}

		/// <summary>
		/// InitializeComponent must run first because the PropertyArray setter repositions btnOK
		/// and btnCancel.
		/// </summary>
		public PropertyPage(System.Collections.ArrayList Properties)
		{
			InitializeComponent();
			this.PropertyArray = Properties;
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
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
			this.btnOK = new System.Windows.Forms.Button();
			this.btnCancel = new System.Windows.Forms.Button();
			this.SuspendLayout();
			// 
			// btnOK
			// 
			this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.btnOK.Location = new System.Drawing.Point(49, 100);
			this.btnOK.Name = "btnOK";
			this.btnOK.TabIndex = 0;
			this.btnOK.Text = "OK";
			// 
			// btnCancel
			// 
			this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.btnCancel.Location = new System.Drawing.Point(174, 100);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.TabIndex = 1;
			this.btnCancel.Text = "Cancel";
			// 
			// ParameterPage
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(292, 131);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		  this.btnCancel,
																		  this.btnOK});
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.Name = "ParameterPage";
			this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Properties";
			this.ResumeLayout(false);

		}
		#endregion

		public System.Collections.ArrayList PropertyArray
		{
			get
			{
				// An unset list becomes an empty one, so the getter never returns null.
				if(m_PropertyArray == null)
				{
					m_PropertyArray = new System.Collections.ArrayList();
				}
				if(m_TextBoxes != null)
				{
					// Text boxes exist only for properties flagged ShowInPropertyPage, so text box
					// i maps to property nParamIndexArray[i] and not to property i.
					int nTextBoxes = m_TextBoxes.GetLength(0);
					int nParams = m_PropertyArray.Count;
					int j=0;
					int[] nParamIndexArray = new int[nParams];
					for(int i=0;i<nParams;i++)
					{
						if(((PropertyStruct)m_PropertyArray[i]).ShowInPropertyPage == true)
						{
							nParamIndexArray[j] = i;
							j++;
						}
					}
					for(int i=0;i<nTextBoxes;i++)
					{
						// If the list holds fewer entries than there are boxes, a new entry is
						// built from the label text and box text and appended; otherwise the box
						// text goes to the entry found through the index map.
						if(m_PropertyArray.Count < i+1)
						{
							PropertyStruct objP = new PropertyStruct(m_Labels[i].Text,m_TextBoxes[i].Text);
							m_PropertyArray.Add(objP);
						}
						else
						{
							((PropertyStruct)m_PropertyArray[nParamIndexArray[i]]).Value = m_TextBoxes[i].Text;
						}
					}
				}
				return m_PropertyArray;
			}
			set
			{
				this.m_PropertyArray = value;
				this.SuspendLayout();
				int nParams = this.m_PropertyArray.Count;
				int nI=0;
				int[] nParamIndexArray = new int[nParams];
			
				for(int i=0;i<nParams;i++)
				{
					if(((PropertyStruct)m_PropertyArray[i]).ShowInPropertyPage == true)
					{
						nParamIndexArray[nI] = i;
						nI++;
					}
				}
				if(nI>0) /*There are datasource properties to load*/
				{
					this.m_Labels = new System.Windows.Forms.Label[nI];
					this.m_TextBoxes = new System.Windows.Forms.TextBox[nI];
					int w=0; //stores the maximum width of the labe
					// Labels are created in a first pass so the widest auto-sized width w is known
					// before any text box is placed at x = w + 16.
					for(int i=0;i<nI;i++)
					{
						this.m_Labels[i] = new System.Windows.Forms.Label();
						this.m_Labels[i].Text =  ((PropertyStruct)this.m_PropertyArray[nParamIndexArray[i]]).Name;
						this.m_Labels[i].AutoSize = true;
						this.m_Labels[i].Location = new Point(8,32*(i+1));
						this.Controls.AddRange(new Control[] {this.m_Labels[i]});
						if(this.m_Labels[i].Width >  w)
						{
							w = this.m_Labels[i].Width;
						}
					}
					object objVal = null;
					for(int i=0;i<nI;i++)
					{
						this.m_TextBoxes[i] = new System.Windows.Forms.TextBox();
						this.m_TextBoxes[i].Location = new Point(w+16,32*(i+1));
						this.m_TextBoxes[i].Size = new System.Drawing.Size(140,20);
						this.m_TextBoxes[i].TabIndex = i;
						objVal = ((PropertyStruct)this.m_PropertyArray[nParamIndexArray[i]]).Value;
						// A null Value leaves the box empty instead of calling ToString on null.
						if(objVal != null)
						{
							this.m_TextBoxes[i].Text = objVal.ToString();
						}
						this.Controls.AddRange(new Control[] {this.m_TextBoxes[i]});
					}

					// With 3 shown properties and w = 60, the width is max(232, 298) = 298 and the
					// height is max(224, 156) = 224. OK sits at (49, 160) and Cancel at (174,
					// 160).
					this.Width = Math.Max(w+172,298);
					this.Height = Math.Max((nI+4)*32,156); 
					this.btnOK.Location = new Point(this.Width/2 - 100, (nI+2)*32);
					this.btnCancel.Location = new Point(this.Width/2 + 25, (nI+2)*32);
					// The tab order runs through the text boxes, then OK, then Cancel.
					this.btnOK.TabIndex = nI;
					this.btnCancel.TabIndex = nI+1;
				}
				else
				{
					// No text boxes are made here, so the getter returns the list without copying
					// any text.
					this.m_Labels = new System.Windows.Forms.Label[1];
					this.m_Labels[0] = new System.Windows.Forms.Label();
					this.m_Labels[0].Text = "There are no properties for this method\nYou do not need to make any entries.";
					this.m_Labels[0].TextAlign = System.Drawing.ContentAlignment.TopRight;
					this.m_Labels[0].AutoSize = false;
					this.m_Labels[0].Size = new System.Drawing.Size(280,40);
					this.m_Labels[0].Location = new Point(8,32);
					this.Controls.AddRange(new Control[] {this.m_Labels[0]});
					this.Width = 298;
					this.Height = 156; 
				}
				this.ResumeLayout();
			}

		}

	}
	#endregion




}
