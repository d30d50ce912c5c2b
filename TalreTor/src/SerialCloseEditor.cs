/*
 * Edits a SerialClose block's port number in the SerialCloseProp dialog and stores the new number
 * only when the dialog closes with OK.
 */
using System.ComponentModel;
using System.Windows.Forms;


namespace TalreTor
{
	public class SerialCloseEditor : System.ComponentModel.ComponentEditor
	{
		public SerialCloseEditor()
		{
		}
		public override bool EditComponent(ITypeDescriptorContext context, object comp) {
			SerialCloseProp frm = null;
			try{
                frm = new SerialCloseProp();		
				SerialClose Instrument=comp as SerialClose;
				// A CommPort outside the spinner's range of 1 to 32 throws here, so the catch
				// returns false and the dialog never appears.
				frm.numericUpDown1.Value=Instrument.CommPort;
				frm.ShowDialog();
				if(frm.DialogResult==DialogResult.OK)
				{
					Instrument.CommPort=(int)frm.numericUpDown1.Value;
				}
			}
			catch{ return false; }
			finally{ if(frm!=null) frm.Dispose(); }
			return true;
		}
	}
}
