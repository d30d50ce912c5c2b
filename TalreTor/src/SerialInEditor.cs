using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace TalreTor
{
	public class SerialInEditor : System.ComponentModel.ComponentEditor
	{
		public SerialInEditor()
		{
		}
		/// <summary>
		/// Copies the block's settings into the dialog and writes them back only on OK, and only when
		/// the timeout and length texts are numbers; otherwise it says so and changes nothing. Each combo
		/// index is cast straight to its enum, so the item order in each list must match the enum
		/// order.
		/// </summary>
		public override bool EditComponent(ITypeDescriptorContext context, object comp) {
			SerialInProp frm = null;
			try{
				frm = new SerialInProp();		
				SerialIn Instrument=comp as SerialIn;

				frm.comboBox1.SelectedIndex=(int)Instrument.BaudRate;
				frm.comboBox2.SelectedIndex=(int)Instrument.Parity;
				frm.comboBox3.SelectedIndex=(int)Instrument.DataBits;
				frm.comboBox4.SelectedIndex=(int)Instrument.StopBits;
				frm.comboBox5.SelectedIndex=(int)Instrument.FlowControl;
				// Throws if CommPort is outside the up-down's range, and the method then returns
				// false.
				frm.numericUpDown1.Value=Instrument.CommPort;
				frm.textBox3.Text=Instrument.ReadTimeOut.ToString();
				frm.textBox4.Text=Instrument.ResponseLength.ToString();
				frm.comboBox6.SelectedIndex=(int)Instrument.TerminatorType;
				frm.checkBox1.Checked=Instrument.CloseOnRead;
				if(Instrument.ResponseFormat==ResponseFormatValues.String)
				{
					frm.comboBox9.SelectedIndex=0;
				}
				else
				{
					frm.comboBox9.SelectedIndex=1;
				}
				
				frm.ShowDialog();
				if(frm.DialogResult==DialogResult.OK)
				{
					// Both texts are checked before any setting is applied: Int16.Parse below throws
					// on empty, non-numeric or out-of-range text, for example "40000".
					Int16 intParsed;
					if(!Int16.TryParse(frm.textBox3.Text,out intParsed) || !Int16.TryParse(frm.textBox4.Text,out intParsed))
					{
						MessageBox.Show("ReadTimeOut and ResponseLength must be whole numbers from -32768 to 32767; no setting was changed.","SerialIn");
						return false;
					}
					Instrument.TerminatorType=(TerminatorTypeValues)frm.comboBox6.SelectedIndex;				
					Instrument.CommPort=(int)frm.numericUpDown1.Value;
					Instrument.ReadTimeOut=Int16.Parse(frm.textBox3.Text);
					// Because this is parsed as Int16, the largest length that can be entered is
					// 32767.
					Instrument.ResponseLength=Int16.Parse(frm.textBox4.Text);
					Instrument.BaudRate=(BaudValues)frm.comboBox1.SelectedIndex;
					Instrument.Parity=(ParityValues)frm.comboBox2.SelectedIndex;
					Instrument.DataBits=(DataBitsValues)frm.comboBox3.SelectedIndex;
					Instrument.StopBits=(StopBitsValues)frm.comboBox4.SelectedIndex;
					Instrument.FlowControl=(FlowControlValues)frm.comboBox5.SelectedIndex;
					Instrument.CloseOnRead=frm.checkBox1.Checked;
					// Index 0 means String and any other index means ByteArray.
					if(frm.comboBox9.SelectedIndex==0)
					{
						Instrument.ResponseFormat=ResponseFormatValues.String;
					}
					else
					{
						Instrument.ResponseFormat=ResponseFormatValues.ByteArray;
					}
				}
			}
			catch { return false; }
			finally { if(frm!=null) frm.Dispose(); }
			return true;
		}
	}
}
