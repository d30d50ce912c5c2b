Option Strict Off
Option Explicit On 
Imports System.IO
Imports System.IO.File
Partial Public Class Form1
	Inherits System.Windows.Forms.Form
    
    ''' <summary>
    ''' WithEvents lets methods attach through Handles clauses, and assigning a new object to one of
    ''' these fields moves those handlers onto the new object.
    ''' </summary>
    Friend WithEvents ToggleSwitch2 As TalroRix.VI.ToggleSwitch
    ''' <summary>
    ''' Wire90 is declared ahead of Wire1, and field order in a class has no effect at run time, so
    ''' the numbering here is not a sequence that must be kept when fields are added or removed.
    ''' </summary>
    Friend WithEvents Wire90 As TalroRix.Wire
    Friend WithEvents NumericText11 As TalroRix.UI.NumericText
    ''' <summary>
    ''' Button10, Button9 and Button7 are the standard Windows Forms Button, unlike Button1, Button2
    ''' and Button4 further down, which are TalroRix.UI.Button; the shared simple name does not make
    ''' members or handlers written for one type fit the other.
    ''' </summary>
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    ''' <summary>
    ''' This is an ActiveX wrapper, so the underlying COM grid control must be registered on the
    ''' machine for the form to load.
    ''' </summary>
    Friend WithEvents AxMSFlexGrid1 As AxMSFlexGridLib.AxMSFlexGrid
    ''' <summary>
    ''' A Panel is a container: controls in its Controls collection move, hide and are disposed
    ''' along with it, so removing a control from the Panel also takes it out of that lifetime.
    ''' </summary>
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    ''' <summary>
    ''' Items can hold any objects and shows each one's ToString text; SelectedIndex is -1 when
    ''' nothing is selected, so code that indexes Items with it must check for -1 first.
    ''' </summary>
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' With the default DropDown style the user can type text that matches no item, so Text and
    ''' SelectedItem can disagree, and SelectedIndex is then -1.
    ''' </summary>
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    ''' <summary>
    ''' TextBox3 and TextBox4 are System.Windows.Forms.TextBox, while TextBox1 and TextBox2 are
    ''' TalroRix.UI.TextBox; the full type names keep the two kinds apart, because only System.IO
    ''' and System.IO.File are imported at the top of the file.
    ''' </summary>
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Setting SelectedIndex or SelectedItem from code raises SelectedIndexChanged just as a user's
    ''' choice does, so any handler on this event also runs when values are filled in
    ''' programmatically.
    ''' </summary>
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread, the same as Timer1 and Timer3, so handlers
    ''' can touch controls directly but a slow handler freezes the form.
    ''' </summary>
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Wire89 As TalroRix.Wire
    Friend WithEvents Wire88 As TalroRix.Wire
    Friend WithEvents Wire87 As TalroRix.Wire
    Friend WithEvents Wire86 As TalroRix.Wire
    Friend WithEvents Wire85 As TalroRix.Wire
    Friend WithEvents Wire84 As TalroRix.Wire
    Friend WithEvents Wire83 As TalroRix.Wire
    Friend WithEvents Wire82 As TalroRix.Wire
    Friend WithEvents Wire53 As TalroRix.Wire
    Friend WithEvents Wire39 As TalroRix.Wire
    Friend WithEvents NumericText13 As TalroRix.UI.NumericText
    Friend WithEvents NumericText14 As TalroRix.UI.NumericText
    Friend WithEvents Wire52 As TalroRix.Wire
    Friend WithEvents NumericText15 As TalroRix.UI.NumericText
    Friend WithEvents Wire51 As TalroRix.Wire
    Friend WithEvents NumericText16 As TalroRix.UI.NumericText
    Friend WithEvents NumericText17 As TalroRix.UI.NumericText
    Friend WithEvents NumericText18 As TalroRix.UI.NumericText
    Friend WithEvents NumericText19 As TalroRix.UI.NumericText
    Friend WithEvents NumericText20 As TalroRix.UI.NumericText
    Friend WithEvents NumericText21 As TalroRix.UI.NumericText
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents ToggleSwitch3 As TalroRix.VI.ToggleSwitch
    ''' <summary>
    ''' A Windows Forms Timer raises Tick only while Enabled is True, at roughly every Interval
    ''' milliseconds; setting Enabled to False or calling Stop halts further ticks, and ticks do not
    ''' pile up while the UI thread is busy.
    ''' </summary>
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents Wire17 As TalroRix.Wire
    Friend WithEvents ToggleSwitch4 As TalroRix.VI.ToggleSwitch
    Friend WithEvents ErrorCatcher1 As TalroRix.ErrorCatcher
    Friend WithEvents TextBox1 As TalroRix.UI.TextBox
    ''' <summary>
    ''' SerialOut1, SerialIn1, SerialOpen1 and SerialClose1 sit under the TalreTor namespace rather
    ''' than TalroRix, and neither root is imported here, which is why each declaration names its
    ''' type in full.
    ''' </summary>
    Friend WithEvents SerialOut1 As TalreTor.SerialOut
    Friend WithEvents SerialIn1 As TalreTor.SerialIn
    Friend WithEvents Button1 As TalroRix.UI.Button
    Friend WithEvents TextBox2 As TalroRix.UI.TextBox
    Friend WithEvents Wire1 As TalroRix.Wire
    Friend WithEvents SerialOpen1 As TalreTor.SerialOpen
    Friend WithEvents Wire2 As TalroRix.Wire
    Friend WithEvents Wire4 As TalroRix.Wire
    Friend WithEvents Wire3 As TalroRix.Wire
    Friend WithEvents AppendArray2 As TalroRix.Arrays.AppendArray
    Friend WithEvents Wire5 As TalroRix.Wire
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents SerialClose1 As TalreTor.SerialClose
    Friend WithEvents Wire6 As TalroRix.Wire
    Friend WithEvents BarMeter1 As TalroRix.VI.BarMeter
    Friend WithEvents ToggleSwitch1 As TalroRix.VI.ToggleSwitch
    Friend WithEvents NumericText1 As TalroRix.UI.NumericText
    Friend WithEvents Wire7 As TalroRix.Wire
    Friend WithEvents BarMeter2 As TalroRix.VI.BarMeter
    Friend WithEvents BarMeter3 As TalroRix.VI.BarMeter
    Friend WithEvents BarMeter4 As TalroRix.VI.BarMeter
    Friend WithEvents BarMeter5 As TalroRix.VI.BarMeter
    ''' <summary>
    ''' RadioButtons whose AutoCheck is on uncheck one another only when they share the same parent
    ''' container, so the GroupBox or Panel a RadioButton is placed in decides which buttons form a
    ''' single choice.
    ''' </summary>
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents BarMeter6 As TalroRix.VI.BarMeter
    Friend WithEvents BarMeter7 As TalroRix.VI.BarMeter
    Friend WithEvents BarMeter8 As TalroRix.VI.BarMeter
    Friend WithEvents BarMeter9 As TalroRix.VI.BarMeter
    Friend WithEvents BarMeter10 As TalroRix.VI.BarMeter
    Friend WithEvents NumericText2 As TalroRix.UI.NumericText
    Friend WithEvents Wire8 As TalroRix.Wire
    Friend WithEvents NumericText3 As TalroRix.UI.NumericText
    Friend WithEvents Wire9 As TalroRix.Wire
    Friend WithEvents NumericText4 As TalroRix.UI.NumericText
    Friend WithEvents Wire10 As TalroRix.Wire
    Friend WithEvents NumericText5 As TalroRix.UI.NumericText
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents Wire11 As TalroRix.Wire
    Friend WithEvents NumericText6 As TalroRix.UI.NumericText
    Friend WithEvents Wire12 As TalroRix.Wire
    Friend WithEvents NumericText7 As TalroRix.UI.NumericText
    Friend WithEvents Wire13 As TalroRix.Wire
    Friend WithEvents NumericText8 As TalroRix.UI.NumericText
    Friend WithEvents Wire14 As TalroRix.Wire
    Friend WithEvents NumericText9 As TalroRix.UI.NumericText
    Friend WithEvents Wire15 As TalroRix.Wire
    Friend WithEvents NumericText10 As TalroRix.UI.NumericText
    Friend WithEvents Wire16 As TalroRix.Wire
    Friend WithEvents StripChart1 As TalroRix.VI.StripChart
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents StripChart2 As TalroRix.VI.StripChart
    Friend WithEvents StripChart3 As TalroRix.VI.StripChart
    Friend WithEvents StripChart4 As TalroRix.VI.StripChart
    Friend WithEvents StripChart5 As TalroRix.VI.StripChart
    Friend WithEvents StripChart6 As TalroRix.VI.StripChart
    Friend WithEvents StripChart7 As TalroRix.VI.StripChart
    Friend WithEvents StripChart8 As TalroRix.VI.StripChart
    Friend WithEvents Wire18 As TalroRix.Wire
    Friend WithEvents Wire19 As TalroRix.Wire
    Friend WithEvents Wire20 As TalroRix.Wire
    Friend WithEvents Wire21 As TalroRix.Wire
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Wire22 As TalroRix.Wire
    Friend WithEvents Wire23 As TalroRix.Wire
    Friend WithEvents Wire24 As TalroRix.Wire
    Friend WithEvents StripChart9 As TalroRix.VI.StripChart
    Friend WithEvents StripChart10 As TalroRix.VI.StripChart
    Friend WithEvents Wire25 As TalroRix.Wire
    Friend WithEvents Wire26 As TalroRix.Wire
    Friend WithEvents Wire27 As TalroRix.Wire
    ''' <summary>
    ''' Assigning a new Image to a PictureBox does not dispose the one it replaces, so an image
    ''' swapped out here stays in memory until it is disposed or collected.
    ''' </summary>
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    Friend WithEvents Button2 As TalroRix.UI.Button
    Friend WithEvents Wire28 As TalroRix.Wire
    Friend WithEvents Wire29 As TalroRix.Wire
    Friend WithEvents Wire30 As TalroRix.Wire
    Friend WithEvents Wire31 As TalroRix.Wire
    Friend WithEvents Wire32 As TalroRix.Wire
    ''' <summary>
    ''' A GroupBox draws a captioned frame and owns its child controls the same way a Panel does;
    ''' setting its Enabled to False also disables every control inside it.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Wire33 As TalroRix.Wire
    Friend WithEvents Wire34 As TalroRix.Wire
    Friend WithEvents Wire35 As TalroRix.Wire
    Friend WithEvents Wire36 As TalroRix.Wire
    Friend WithEvents Wire37 As TalroRix.Wire
    Friend WithEvents HScrollBar1 As TalroRix.UI.HScrollBar
    Friend WithEvents AppendArray1 As TalroRix.Arrays.AppendArray
    Friend WithEvents WriteFile1 As TalroRix.Sys.WriteFile
    Friend WithEvents Button4 As TalroRix.UI.Button
    Friend WithEvents Wire38 As TalroRix.Wire
    Friend WithEvents Wire40 As TalroRix.Wire
    Friend WithEvents Wire41 As TalroRix.Wire
    Friend WithEvents Knob1 As TalroRix.VI.Knob
    Friend WithEvents Wire54 As TalroRix.Wire
    Friend WithEvents WriteFile2 As TalroRix.Sys.WriteFile
    Friend WithEvents AppendArray3 As TalroRix.Arrays.AppendArray
    Friend WithEvents Wire42 As TalroRix.Wire
    Friend WithEvents Wire43 As TalroRix.Wire
    Friend WithEvents WriteFile3 As TalroRix.Sys.WriteFile
    Friend WithEvents AppendArray4 As TalroRix.Arrays.AppendArray
    Friend WithEvents Wire44 As TalroRix.Wire
    Friend WithEvents WriteFile4 As TalroRix.Sys.WriteFile
    Friend WithEvents AppendArray5 As TalroRix.Arrays.AppendArray
    Friend WithEvents Wire45 As TalroRix.Wire
    Friend WithEvents WriteFile5 As TalroRix.Sys.WriteFile
    ''' <summary>
    ''' A Button raises Click for a mouse click, for Space or Enter while it has focus, and for
    ''' Enter anywhere on the form when it is set as the form's AcceptButton, so a Click handler
    ''' cannot assume the mouse was used.
    ''' </summary>
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents AppendArray6 As TalroRix.Arrays.AppendArray
    Friend WithEvents Wire46 As TalroRix.Wire
    Friend WithEvents WriteFile6 As TalroRix.Sys.WriteFile
    Friend WithEvents AppendArray7 As TalroRix.Arrays.AppendArray
    Friend WithEvents Wire47 As TalroRix.Wire
    Friend WithEvents WriteFile7 As TalroRix.Sys.WriteFile
    Friend WithEvents AppendArray8 As TalroRix.Arrays.AppendArray
    Friend WithEvents Wire48 As TalroRix.Wire
    Friend WithEvents WriteFile8 As TalroRix.Sys.WriteFile
    Friend WithEvents AppendArray9 As TalroRix.Arrays.AppendArray
    Friend WithEvents Wire49 As TalroRix.Wire
    Friend WithEvents WriteFile9 As TalroRix.Sys.WriteFile
    Friend WithEvents PictureBox11 As System.Windows.Forms.PictureBox
    Friend WithEvents AppendArray10 As TalroRix.Arrays.AppendArray
    Friend WithEvents Wire50 As TalroRix.Wire
    Friend WithEvents WriteFile10 As TalroRix.Sys.WriteFile
    Friend WithEvents NumericText12 As TalroRix.UI.NumericText
    Friend WithEvents AppendArray11 As TalroRix.Arrays.AppendArray
    Friend WithEvents Wire55 As TalroRix.Wire
    Friend WithEvents Wire56 As TalroRix.Wire
    Friend WithEvents Wire57 As TalroRix.Wire
    Friend WithEvents Wire58 As TalroRix.Wire
    Friend WithEvents Wire59 As TalroRix.Wire
    Friend WithEvents Wire60 As TalroRix.Wire
    Friend WithEvents Wire61 As TalroRix.Wire
    Friend WithEvents Wire81 As TalroRix.Wire
    Friend WithEvents Wire62 As TalroRix.Wire
    Friend WithEvents Wire63 As TalroRix.Wire
    Friend WithEvents Wire64 As TalroRix.Wire
    Friend WithEvents Wire65 As TalroRix.Wire
    Friend WithEvents Wire66 As TalroRix.Wire
    Friend WithEvents Wire67 As TalroRix.Wire
    Friend WithEvents Wire68 As TalroRix.Wire
    Friend WithEvents Wire69 As TalroRix.Wire
    Friend WithEvents Wire70 As TalroRix.Wire
    Friend WithEvents Wire71 As TalroRix.Wire
    Friend WithEvents Wire72 As TalroRix.Wire
    Friend WithEvents Wire73 As TalroRix.Wire
    Friend WithEvents Wire80 As TalroRix.Wire
    Friend WithEvents Wire74 As TalroRix.Wire
    Friend WithEvents Wire75 As TalroRix.Wire
    Friend WithEvents Wire76 As TalroRix.Wire
    Friend WithEvents Wire77 As TalroRix.Wire
    Friend WithEvents Wire78 As TalroRix.Wire
    ''' <summary>
    ''' In Visual Basic a WithEvents field is a property over a hidden backing field; each of these
    ''' reads as Nothing until an object is assigned, and a Handles clause that names the field
    ''' receives nothing until that assignment happens.
    ''' </summary>
    Friend WithEvents Wire79 As TalroRix.Wire
	''' <summary>
	''' Stays Nothing until assigned, so code that draws with it must run after it is set.
	''' </summary>
	Dim printFont As System.Drawing.Font
	''' <summary>
	''' A StreamReader held in a field keeps its file open for as long as the form lives, until it
	''' is closed or disposed, so each place that opens one must also close it.
	''' </summary>
	Dim streamToPrint As StreamReader
#Region "Windows Form Designer generated code "
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
#End Region
	
	''' <summary>
	''' Both arrays stay Nothing until assigned or ReDim'd, so indexing them or taking UBound before
	''' that throws.
	''' </summary>
	Dim noktalar() As String
	''' <summary>
	''' A class-level Dim is Private, so this array can be reached from every part of the partial
	''' Form1 but not from other classes; ReDim without Preserve replaces the array and drops all
	''' earlier entries, while ReDim Preserve keeps them but can only resize the last dimension.
	''' </summary>
	Dim dosya_isimleri() As String
	''' <summary>
	''' Integer fields here start at zero when the form is created.
	''' </summary>
	Private yazmi As Integer
	''' <summary>
	''' These strings start as Nothing, not an empty string, until something assigns them.
	''' </summary>
	Dim testbasla As String
	''' <summary>
	''' Like every Dim field here, this one is shared by all methods of Form1 across its partial
	''' files, so whatever one handler stores is exactly what the next handler reads, and nothing
	''' resets it between calls.
	''' </summary>
	Dim testbit As String
	'Sayfalamay? takip etmek i?in kullanaca??m?z de?i?ken
	Dim sayfa As Integer
	''' <summary>
	''' Long gives a 64-bit range, so this count keeps going past the roughly 2.1 billion where an
	''' Integer would overflow.
	''' </summary>
	Dim sayici As Long
	''' <summary>
	''' With Option Strict Off, assigning a Double or String to this Integer compiles and converts
	''' at run time: a Double rounds half to even, so 2.5 becomes 2 and 3.5 becomes 4, and a string
	''' that is not a number throws InvalidCastException.
	''' </summary>
	Private demo As Integer
End Class
