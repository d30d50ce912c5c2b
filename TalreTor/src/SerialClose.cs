/*
 * Closes a serial port as a diagram block. RunBlock looks up the port object for the configured
 * port number and closes it, and treats a port that is not open as an error. The port number comes
 * from the CommPort input pin or from the dialog that SerialCloseEditor opens.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using TalroRix;
using System.Windows.Forms;
namespace TalreTor{
	[ToolboxBitmapAttribute(typeof(SerialClose))]
	[EditorAttribute(typeof(SerialCloseEditor), typeof(System.ComponentModel.ComponentEditor))]
	[LicenseProvider(typeof(TalroRixLicenseProvider))]
	public class SerialClose : TalroRix.Component {
		int m_CommPort=1;
		CommMgr Comm=null; 
		public SerialClose(){
			CheckLicense();	
			m_strHelpUrl="Controls\\COM\\Serial_Close_component.htm";
			// instantiate pins
			AddPin("CommPort", PinType.Input, PinGroup.None);

			Comm=new CommMgr();
		}
		[TypeConverter(typeof(TalroRix.SimpleObjectConverter))]
		[DescriptionAttribute("Input to the Control")]
		public int CommPort{
			get{return m_CommPort;}
			set{
				m_CommPort=value;
				PropertySet("CommPort");
			}
		}

		protected override void RunBlock(){
			m_status ="No Errors";
			
			try{
				Win32Comm p=Comm.GetWin32Comm(m_CommPort); 
				// A port that is not open counts as a failure, so the catch below puts the message
				// in the status text and reports it.
				if(p.Opened){
					p.Close();
				}else{
					throw new ApplicationException("The Comm Port Can Not Be Closed");
				}
			}catch(Exception e){
				m_status=e.Message;
				ReportError(e);
			}
		
		}
		protected override bool ShowPropertyPages(){
			m_status ="No Errors";
			
			try{
				SerialCloseEditor Editor=new SerialCloseEditor();
				// The editor catches its own errors, so this catch sees only failures from
				// creating the editor.
				Editor.EditComponent(null,this);
			}
			catch(Exception e){
				m_status=e.Message;
				ReportError(e);
				return false;
			}
			return true;
		}
	}
}
