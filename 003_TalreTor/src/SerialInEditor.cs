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
		/// Copies the block's settings into the dialog and writes them back only on OK. Each combo
		/// index is cast straight to its enum, so the item order in each list must match the enum
		/// order.
		/// </summary>
		public override bool EditComponent(ITypeDescriptorContext context, object comp) {
			try{
				SerialInProp frm = new SerialInProp();		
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
					int TerminatorTypeIndex=frm.comboBox6.SelectedIndex;
					Instrument.TerminatorType=(TerminatorTypeValues)TerminatorTypeIndex;				
					Instrument.CommPort=(int)frm.numericUpDown1.Value;
					// Int16.Parse throws on empty, non-numeric or out-of-range text, for example
					// "40000". TerminatorType and CommPort are already applied by then, and the
					// later settings are not.
					Instrument.ReadTimeOut=Int16.Parse(frm.textBox3.Text);
					// Because this is parsed as Int16, the largest length that can be entered is
					// 32767.
					Instrument.ResponseLength=Int16.Parse(frm.textBox4.Text);
					int intBaudIndex=frm.comboBox1.SelectedIndex;
					Instrument.BaudRate=(BaudValues)intBaudIndex;
					int intParityIndex=frm.comboBox2.SelectedIndex;
					Instrument.Parity=(ParityValues)intParityIndex;
					int intDataBitsIndex=frm.comboBox3.SelectedIndex;
					Instrument.DataBits=(DataBitsValues)intDataBitsIndex;
					int intStopBitsIndex=frm.comboBox4.SelectedIndex;
					Instrument.StopBits=(StopBitsValues)intStopBitsIndex;
					int intFlowControlIndex=frm.comboBox5.SelectedIndex;
					Instrument.FlowControl=(FlowControlValues)intFlowControlIndex;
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
			return true;
		}
	}
}
