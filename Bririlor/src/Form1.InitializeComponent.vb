Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ErrorCatcher1 = New TalroRix.ErrorCatcher
        Me.TextBox1 = New TalroRix.UI.TextBox
        Me.SerialOut1 = New TalreTor.SerialOut
        Me.SerialIn1 = New TalreTor.SerialIn
        Me.Button1 = New TalroRix.UI.Button
        Me.TextBox2 = New TalroRix.UI.TextBox
        Me.Wire1 = New TalroRix.Wire
        Me.SerialOpen1 = New TalreTor.SerialOpen
        Me.Wire2 = New TalroRix.Wire
        Me.Wire4 = New TalroRix.Wire
        Me.Wire3 = New TalroRix.Wire
        Me.Wire5 = New TalroRix.Wire
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SerialClose1 = New TalreTor.SerialClose
        Me.Wire6 = New TalroRix.Wire
        Me.BarMeter1 = New TalroRix.VI.BarMeter
        Me.ToggleSwitch1 = New TalroRix.VI.ToggleSwitch
        Me.NumericText1 = New TalroRix.UI.NumericText
        Me.Wire7 = New TalroRix.Wire
        Me.BarMeter2 = New TalroRix.VI.BarMeter
        Me.BarMeter3 = New TalroRix.VI.BarMeter
        Me.BarMeter4 = New TalroRix.VI.BarMeter
        Me.BarMeter5 = New TalroRix.VI.BarMeter
        Me.BarMeter6 = New TalroRix.VI.BarMeter
        Me.BarMeter7 = New TalroRix.VI.BarMeter
        Me.BarMeter8 = New TalroRix.VI.BarMeter
        Me.BarMeter9 = New TalroRix.VI.BarMeter
        Me.BarMeter10 = New TalroRix.VI.BarMeter
        Me.NumericText2 = New TalroRix.UI.NumericText
        Me.Wire8 = New TalroRix.Wire
        Me.NumericText3 = New TalroRix.UI.NumericText
        Me.Wire9 = New TalroRix.Wire
        Me.NumericText4 = New TalroRix.UI.NumericText
        Me.Wire10 = New TalroRix.Wire
        Me.NumericText5 = New TalroRix.UI.NumericText
        Me.Wire11 = New TalroRix.Wire
        Me.NumericText6 = New TalroRix.UI.NumericText
        Me.Wire12 = New TalroRix.Wire
        Me.NumericText7 = New TalroRix.UI.NumericText
        Me.Wire13 = New TalroRix.Wire
        Me.NumericText8 = New TalroRix.UI.NumericText
        Me.Wire14 = New TalroRix.Wire
        Me.NumericText9 = New TalroRix.UI.NumericText
        Me.Wire15 = New TalroRix.Wire
        Me.NumericText10 = New TalroRix.UI.NumericText
        Me.Wire16 = New TalroRix.Wire
        Me.StripChart1 = New TalroRix.VI.StripChart
        Me.StripChart2 = New TalroRix.VI.StripChart
        Me.StripChart3 = New TalroRix.VI.StripChart
        Me.StripChart4 = New TalroRix.VI.StripChart
        Me.StripChart5 = New TalroRix.VI.StripChart
        Me.StripChart6 = New TalroRix.VI.StripChart
        Me.StripChart7 = New TalroRix.VI.StripChart
        Me.StripChart8 = New TalroRix.VI.StripChart
        Me.Wire18 = New TalroRix.Wire
        Me.Wire19 = New TalroRix.Wire
        Me.Wire20 = New TalroRix.Wire
        Me.Wire21 = New TalroRix.Wire
        Me.Wire22 = New TalroRix.Wire
        Me.Wire23 = New TalroRix.Wire
        Me.Wire24 = New TalroRix.Wire
        Me.StripChart9 = New TalroRix.VI.StripChart
        Me.StripChart10 = New TalroRix.VI.StripChart
        Me.Wire25 = New TalroRix.Wire
        Me.Wire26 = New TalroRix.Wire
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.PictureBox7 = New System.Windows.Forms.PictureBox
        Me.PictureBox8 = New System.Windows.Forms.PictureBox
        Me.PictureBox9 = New System.Windows.Forms.PictureBox
        Me.PictureBox10 = New System.Windows.Forms.PictureBox
        Me.Button2 = New TalroRix.UI.Button
        Me.Wire28 = New TalroRix.Wire
        Me.Wire29 = New TalroRix.Wire
        Me.Wire30 = New TalroRix.Wire
        Me.Wire31 = New TalroRix.Wire
        Me.Wire32 = New TalroRix.Wire
        Me.Wire33 = New TalroRix.Wire
        Me.Wire34 = New TalroRix.Wire
        Me.Wire35 = New TalroRix.Wire
        Me.Wire36 = New TalroRix.Wire
        Me.Wire37 = New TalroRix.Wire
        Me.HScrollBar1 = New TalroRix.UI.HScrollBar
        Me.AppendArray1 = New TalroRix.Arrays.AppendArray
        Me.WriteFile1 = New TalroRix.Sys.WriteFile
        Me.Button4 = New TalroRix.UI.Button
        Me.Wire38 = New TalroRix.Wire
        Me.Wire40 = New TalroRix.Wire
        Me.Wire41 = New TalroRix.Wire
        Me.WriteFile2 = New TalroRix.Sys.WriteFile
        Me.AppendArray3 = New TalroRix.Arrays.AppendArray
        Me.Wire42 = New TalroRix.Wire
        Me.Wire43 = New TalroRix.Wire
        Me.WriteFile3 = New TalroRix.Sys.WriteFile
        Me.AppendArray4 = New TalroRix.Arrays.AppendArray
        Me.Wire44 = New TalroRix.Wire
        Me.WriteFile4 = New TalroRix.Sys.WriteFile
        Me.AppendArray5 = New TalroRix.Arrays.AppendArray
        Me.Wire45 = New TalroRix.Wire
        Me.WriteFile5 = New TalroRix.Sys.WriteFile
        Me.AppendArray6 = New TalroRix.Arrays.AppendArray
        Me.Wire46 = New TalroRix.Wire
        Me.WriteFile6 = New TalroRix.Sys.WriteFile
        Me.AppendArray7 = New TalroRix.Arrays.AppendArray
        Me.Wire47 = New TalroRix.Wire
        Me.WriteFile7 = New TalroRix.Sys.WriteFile
        Me.AppendArray8 = New TalroRix.Arrays.AppendArray
        Me.Wire48 = New TalroRix.Wire
        Me.WriteFile8 = New TalroRix.Sys.WriteFile
        Me.AppendArray9 = New TalroRix.Arrays.AppendArray
        Me.Wire49 = New TalroRix.Wire
        Me.WriteFile9 = New TalroRix.Sys.WriteFile
        Me.AppendArray10 = New TalroRix.Arrays.AppendArray
        Me.Wire50 = New TalroRix.Wire
        Me.WriteFile10 = New TalroRix.Sys.WriteFile
        Me.AppendArray11 = New TalroRix.Arrays.AppendArray
        Me.Wire55 = New TalroRix.Wire
        Me.Wire56 = New TalroRix.Wire
        Me.Wire57 = New TalroRix.Wire
        Me.Wire58 = New TalroRix.Wire
        Me.Wire59 = New TalroRix.Wire
        Me.Wire60 = New TalroRix.Wire
        Me.Wire61 = New TalroRix.Wire
        Me.Wire62 = New TalroRix.Wire
        Me.Wire63 = New TalroRix.Wire
        Me.Wire64 = New TalroRix.Wire
        Me.Wire74 = New TalroRix.Wire
        Me.Wire75 = New TalroRix.Wire
        Me.Wire76 = New TalroRix.Wire
        Me.Wire77 = New TalroRix.Wire
        Me.Wire78 = New TalroRix.Wire
        Me.Wire79 = New TalroRix.Wire
        Me.Wire80 = New TalroRix.Wire
        Me.Wire81 = New TalroRix.Wire
        Me.PictureBox11 = New System.Windows.Forms.PictureBox
        Me.Button6 = New System.Windows.Forms.Button
        Me.Knob1 = New TalroRix.VI.Knob
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.Wire17 = New TalroRix.Wire
        Me.Wire52 = New TalroRix.Wire
        Me.Wire53 = New TalroRix.Wire
        Me.Wire82 = New TalroRix.Wire
        Me.Wire83 = New TalroRix.Wire
        Me.Wire84 = New TalroRix.Wire
        Me.Wire85 = New TalroRix.Wire
        Me.Wire86 = New TalroRix.Wire
        Me.Wire87 = New TalroRix.Wire
        Me.Wire88 = New TalroRix.Wire
        Me.Wire89 = New TalroRix.Wire
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Button10 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.AxMSFlexGrid1 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Label7 = New System.Windows.Forms.Label
        Me.ToggleSwitch2 = New TalroRix.VI.ToggleSwitch
        Me.NumericText12 = New TalroRix.UI.NumericText
        Me.Wire39 = New TalroRix.Wire
        Me.NumericText13 = New TalroRix.UI.NumericText
        Me.NumericText14 = New TalroRix.UI.NumericText
        Me.NumericText15 = New TalroRix.UI.NumericText
        Me.NumericText16 = New TalroRix.UI.NumericText
        Me.NumericText17 = New TalroRix.UI.NumericText
        Me.NumericText18 = New TalroRix.UI.NumericText
        Me.NumericText19 = New TalroRix.UI.NumericText
        Me.NumericText20 = New TalroRix.UI.NumericText
        Me.NumericText21 = New TalroRix.UI.NumericText
        Me.Wire65 = New TalroRix.Wire
        Me.Wire66 = New TalroRix.Wire
        Me.Wire67 = New TalroRix.Wire
        Me.Wire68 = New TalroRix.Wire
        Me.Wire69 = New TalroRix.Wire
        Me.Wire70 = New TalroRix.Wire
        Me.Wire71 = New TalroRix.Wire
        Me.Wire72 = New TalroRix.Wire
        Me.Wire73 = New TalroRix.Wire
        Me.ToggleSwitch3 = New TalroRix.VI.ToggleSwitch
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.ToggleSwitch4 = New TalroRix.VI.ToggleSwitch
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.AxMSFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ErrorCatcher1
        '
        Me.ErrorCatcher1.AllowThrowExceptions = False
        Me.ErrorCatcher1.CancelBlock = False
        Me.ErrorCatcher1.ControlIn = True
        Me.ErrorCatcher1.ControlName = "ErrorCatcher1"
        Me.ErrorCatcher1.DisplayFormat = TalroRix.DisplayFormat.NumberBoth
        Me.ErrorCatcher1.FileName = ""
        Me.ErrorCatcher1.FormName = "Form1"
        Me.ErrorCatcher1.Location = New System.Drawing.Point(20000, 20000)
        Me.ErrorCatcher1.LogToFile = False
        Me.ErrorCatcher1.Name = "ErrorCatcher1"
        Me.ErrorCatcher1.Namespace = Nothing
        Me.ErrorCatcher1.Size = New System.Drawing.Size(25, 25)
        Me.ErrorCatcher1.TalroRix_Tag = Nothing
        Me.ErrorCatcher1.TabIndex = 0
        Me.ErrorCatcher1.TabStop = False
        '
        'TextBox1
        '
        Me.TextBox1.AllowThrowExceptions = False
        Me.TextBox1.CancelBlock = False
        Me.TextBox1.ControlIn = True
        Me.TextBox1.ControlName = "TextBox1"
        Me.TextBox1.FormName = "Form1"
        Me.TextBox1.InputText = "TextBox1"
        Me.TextBox1.Location = New System.Drawing.Point(16, 56)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Namespace = Nothing
        Me.TextBox1.OutputOnLostFocus = False
        Me.TextBox1.SelectAllOnFocus = False
        Me.TextBox1.Size = New System.Drawing.Size(200, 20)
        Me.TextBox1.TalroRix_Tag = Nothing
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.TabOnEnter = False
        Me.TextBox1.Text = "TextBox1"
        '
        'SerialOut1
        '
        Me.SerialOut1.AllowThrowExceptions = False
        Me.SerialOut1.AmountRead = 0
        Me.SerialOut1.AmountWritten = 0
        Me.SerialOut1.BaudRate = TalreTor.BaudValues.Baud9600
        Me.SerialOut1.CancelBlock = False
        Me.SerialOut1.CloseAfterWrite = False
        Me.SerialOut1.CommPort = 1
        Me.SerialOut1.ControlIn = True
        Me.SerialOut1.ControlName = "SerialOut1"
        Me.SerialOut1.DataBits = TalreTor.DataBitsValues.Databit8
        Me.SerialOut1.FlowControl = TalreTor.FlowControlValues.Hardware
        Me.SerialOut1.FormName = "Form1"
        Me.SerialOut1.Namespace = Nothing
        Me.SerialOut1.OutputString = ""
        Me.SerialOut1.Parity = TalreTor.ParityValues.Odd
        Me.SerialOut1.ReadTimeOut = 250
        Me.SerialOut1.ResponseExpected = False
        Me.SerialOut1.ResponseFormat = TalreTor.ResponseFormatValues.Strings
        Me.SerialOut1.ResponseLength = 2
        Me.SerialOut1.TalroRix_Tag = Nothing
        Me.SerialOut1.StopBits = TalreTor.StopBitsValues.OneStopBit
        Me.SerialOut1.StringRead = ""
        Me.SerialOut1.TerminatorType = TalreTor.TerminatorTypeValues.ETX
        Me.SerialOut1.WriteTimeOut = 250
        '
        'SerialIn1
        '
        Me.SerialIn1.AllowThrowExceptions = False
        Me.SerialIn1.AmountRead = 0
        Me.SerialIn1.BaudRate = TalreTor.BaudValues.Baud9600
        Me.SerialIn1.CancelBlock = False
        Me.SerialIn1.CloseOnRead = False
        Me.SerialIn1.CommPort = 1
        Me.SerialIn1.ControlIn = True
        Me.SerialIn1.ControlName = "SerialIn1"
        Me.SerialIn1.DataBits = TalreTor.DataBitsValues.Databit8
        Me.SerialIn1.FlowControl = TalreTor.FlowControlValues.Hardware
        Me.SerialIn1.FormName = "Form1"
        Me.SerialIn1.Namespace = Nothing
        Me.SerialIn1.Parity = TalreTor.ParityValues.Odd
        Me.SerialIn1.ReadTimeOut = 500
        Me.SerialIn1.Response = ""
        Me.SerialIn1.ResponseFormat = TalreTor.ResponseFormatValues.Strings
        Me.SerialIn1.ResponseLength = 50
        Me.SerialIn1.TalroRix_Tag = Nothing
        Me.SerialIn1.StopBits = TalreTor.StopBitsValues.OneStopBit
        Me.SerialIn1.TerminatorType = TalreTor.TerminatorTypeValues.ETX
        '
        'Button1
        '
        Me.Button1.AllowThrowExceptions = False
        Me.Button1.CancelBlock = False
        Me.Button1.ControlIn = True
        Me.Button1.ControlName = "Button1"
        Me.Button1.FormName = "Form1"
        Me.Button1.Location = New System.Drawing.Point(280, 96)
        Me.Button1.Name = "Button1"
        Me.Button1.Namespace = Nothing
        Me.Button1.TalroRix_Tag = Nothing
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Button1"
        Me.Button1.Value = True
        '
        'TextBox2
        '
        Me.TextBox2.AllowThrowExceptions = False
        Me.TextBox2.CancelBlock = False
        Me.TextBox2.ControlIn = True
        Me.TextBox2.ControlName = "TextBox2"
        Me.TextBox2.FormName = "Form1"
        Me.TextBox2.InputText = "A2"
        Me.TextBox2.Location = New System.Drawing.Point(24, 88)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Namespace = Nothing
        Me.TextBox2.OutputOnLostFocus = False
        Me.TextBox2.SelectAllOnFocus = False
        Me.TextBox2.Size = New System.Drawing.Size(192, 20)
        Me.TextBox2.TalroRix_Tag = Nothing
        Me.TextBox2.TabIndex = 3
        Me.TextBox2.TabOnEnter = False
        Me.TextBox2.Text = "A2"
        '
        'Wire1
        '
        Me.Wire1.AllowThrowExceptions = False
        Me.Wire1.Beep = False
        Me.Wire1.CancelBlock = False
        Me.Wire1.ControlName = "Wire1"
        Me.Wire1.Enable = True
        Me.Wire1.FormName = "Form1"
        Me.Wire1.Namespace = ""
        Me.Wire1.OneShotEnable = False
        Me.Wire1.Sink = "Form1.SerialOut1"
        Me.Wire1.SinkProperty = "OutputString"
        Me.Wire1.Source = "Form1.TextBox2"
        Me.Wire1.SourceGroup = 1
        Me.Wire1.SourceProperty = "Text"
        Me.Wire1.TriggerEvent = "DataReady"
        Me.Wire1.Value = Nothing
        '
        'SerialOpen1
        '
        Me.SerialOpen1.AllowThrowExceptions = False
        Me.SerialOpen1.BaudRate = TalreTor.BaudValues.Baud9600
        Me.SerialOpen1.CancelBlock = False
        Me.SerialOpen1.CommPort = 1
        Me.SerialOpen1.ControlIn = True
        Me.SerialOpen1.ControlName = "SerialOpen1"
        Me.SerialOpen1.DataBits = TalreTor.DataBitsValues.Databit8
        Me.SerialOpen1.FlowControl = TalreTor.FlowControlValues.Hardware
        Me.SerialOpen1.FormName = "Form1"
        Me.SerialOpen1.Namespace = Nothing
        Me.SerialOpen1.Parity = TalreTor.ParityValues.Odd
        Me.SerialOpen1.ReadTimeOut = 500
        Me.SerialOpen1.TalroRix_Tag = Nothing
        Me.SerialOpen1.StopBits = TalreTor.StopBitsValues.OneStopBit
        Me.SerialOpen1.WriteTimeOut = 500
        '
        'Wire2
        '
        Me.Wire2.AllowThrowExceptions = False
        Me.Wire2.Beep = False
        Me.Wire2.CancelBlock = False
        Me.Wire2.ControlName = "Wire2"
        Me.Wire2.Enable = True
        Me.Wire2.FormName = "Form1"
        Me.Wire2.Namespace = ""
        Me.Wire2.OneShotEnable = False
        Me.Wire2.Sink = "Form1.SerialOpen1"
        Me.Wire2.SinkProperty = "ControlIn"
        Me.Wire2.Source = "Form1.Button1"
        Me.Wire2.SourceGroup = 1
        Me.Wire2.SourceProperty = "Value"
        Me.Wire2.TriggerEvent = "DataReady"
        Me.Wire2.Value = Nothing
        '
        'Wire4
        '
        Me.Wire4.AllowThrowExceptions = False
        Me.Wire4.Beep = False
        Me.Wire4.CancelBlock = False
        Me.Wire4.ControlName = "Wire4"
        Me.Wire4.Enable = True
        Me.Wire4.FormName = "Form1"
        Me.Wire4.Namespace = ""
        Me.Wire4.OneShotEnable = False
        Me.Wire4.Sink = "Form1.SerialOut1"
        Me.Wire4.SinkProperty = "ControlIn"
        Me.Wire4.Source = "Form1.SerialOpen1"
        Me.Wire4.SourceGroup = 999
        Me.Wire4.SourceProperty = ""
        Me.Wire4.TriggerEvent = "ControlOut"
        Me.Wire4.Value = Nothing
        '
        'Wire3
        '
        Me.Wire3.AllowThrowExceptions = False
        Me.Wire3.Beep = False
        Me.Wire3.CancelBlock = False
        Me.Wire3.ControlName = "Wire3"
        Me.Wire3.Enable = True
        Me.Wire3.FormName = "Form1"
        Me.Wire3.Namespace = ""
        Me.Wire3.OneShotEnable = False
        Me.Wire3.Sink = "Form1.TextBox1"
        Me.Wire3.SinkProperty = "InputText"
        Me.Wire3.Source = "Form1.SerialIn1"
        Me.Wire3.SourceGroup = 1
        Me.Wire3.SourceProperty = "Response"
        Me.Wire3.TriggerEvent = "DataReady"
        Me.Wire3.Value = Nothing
        '
        'Wire5
        '
        Me.Wire5.AllowThrowExceptions = False
        Me.Wire5.Beep = False
        Me.Wire5.CancelBlock = False
        Me.Wire5.ControlName = "Wire5"
        Me.Wire5.Enable = True
        Me.Wire5.FormName = "Form1"
        Me.Wire5.Namespace = ""
        Me.Wire5.OneShotEnable = False
        Me.Wire5.Sink = "Form1.SerialIn1"
        Me.Wire5.SinkProperty = "ControlIn"
        Me.Wire5.Source = "Form1.SerialOut1"
        Me.Wire5.SourceGroup = 16
        Me.Wire5.SourceProperty = ""
        Me.Wire5.TriggerEvent = "ControlOut"
        Me.Wire5.Value = Nothing
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 500
        '
        'SerialClose1
        '
        Me.SerialClose1.AllowThrowExceptions = False
        Me.SerialClose1.CancelBlock = False
        Me.SerialClose1.CommPort = 1
        Me.SerialClose1.ControlIn = True
        Me.SerialClose1.ControlName = "SerialClose1"
        Me.SerialClose1.FormName = "Form1"
        Me.SerialClose1.Namespace = Nothing
        Me.SerialClose1.TalroRix_Tag = Nothing
        '
        'Wire6
        '
        Me.Wire6.AllowThrowExceptions = False
        Me.Wire6.Beep = False
        Me.Wire6.CancelBlock = False
        Me.Wire6.ControlName = "Wire6"
        Me.Wire6.Enable = True
        Me.Wire6.FormName = "Form1"
        Me.Wire6.Namespace = ""
        Me.Wire6.OneShotEnable = False
        Me.Wire6.Sink = "Form1.SerialClose1"
        Me.Wire6.SinkProperty = "ControlIn"
        Me.Wire6.Source = "Form1.SerialIn1"
        Me.Wire6.SourceGroup = 16
        Me.Wire6.SourceProperty = ""
        Me.Wire6.TriggerEvent = "ControlOut"
        Me.Wire6.Value = Nothing
        '
        'BarMeter1
        '
        Me.BarMeter1.AllowThrowExceptions = False
        Me.BarMeter1.BackColor = System.Drawing.SystemColors.Control
        Me.BarMeter1.BarColor = System.Drawing.Color.Red
        Me.BarMeter1.Border = TalroRix.VI.Border.Rectangle3d
        Me.BarMeter1.CancelBlock = False
        Me.BarMeter1.Caption = New TalroRix.VI.Caption(False, TalroRix.VI.CaptionPlacement.Center, "1.Kanal", New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Black, TalroRix.VI.TextDisplayStyle.Text)
        Me.BarMeter1.ControlIn = True
        Me.BarMeter1.ControlName = "BarMeter1"
        Me.BarMeter1.ControlSurface = TalroRix.VI.ControlSurface.Writeable
        Me.BarMeter1.DisplayValue = New TalroRix.VI.ReadOnlyDisplay(False, New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Blue, TalroRix.VI.TextDisplayStyle.Text, 0)
        Me.BarMeter1.FormName = "Form1"
        Me.BarMeter1.HighAlarmColor = System.Drawing.Color.Red
        Me.BarMeter1.HighAlarmEnable = False
        Me.BarMeter1.HighAlarmValue = CType(501, Decimal)
        Me.BarMeter1.LabelFont = New System.Drawing.Font("Arial", 8.0!)
        Me.BarMeter1.LabelPrecision = 0
        Me.BarMeter1.Location = New System.Drawing.Point(8, 216)
        Me.BarMeter1.LowAlarmColor = System.Drawing.Color.Lime
        Me.BarMeter1.LowAlarmEnable = False
        Me.BarMeter1.LowAlarmValue = CType(0, Decimal)
        Me.BarMeter1.MajorTickColor = System.Drawing.Color.Red
        Me.BarMeter1.MajorTickCount = 4
        Me.BarMeter1.MaxValue = CType(100, Decimal)
        Me.BarMeter1.MinorTickColor = System.Drawing.Color.Black
        Me.BarMeter1.MinorTickCount = 5
        Me.BarMeter1.MinValue = CType(0, Decimal)
        Me.BarMeter1.Name = "BarMeter1"
        Me.BarMeter1.Namespace = Nothing
        Me.BarMeter1.Size = New System.Drawing.Size(232, 56)
        Me.BarMeter1.TalroRix_Tag = Nothing
        Me.BarMeter1.TabIndex = 4
        Me.BarMeter1.TickLabelColor = System.Drawing.Color.Black
        Me.BarMeter1.Value = CType(0, Decimal)
        '
        'ToggleSwitch1
        '
        Me.ToggleSwitch1.AllowThrowExceptions = False
        Me.ToggleSwitch1.BackColor = System.Drawing.SystemColors.Control
        Me.ToggleSwitch1.Border = TalroRix.VI.Border.Rectangle3d
        Me.ToggleSwitch1.CancelBlock = False
        Me.ToggleSwitch1.Caption = New TalroRix.VI.Caption(True, TalroRix.VI.CaptionPlacement.Center, "Port aç / kp", New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Blue, TalroRix.VI.TextDisplayStyle.Text)
        Me.ToggleSwitch1.ControlIn = True
        Me.ToggleSwitch1.ControlName = "ToggleSwitch1"
        Me.ToggleSwitch1.ControlSurface = TalroRix.VI.ControlSurface.Writeable
        Me.ToggleSwitch1.Enabled = False
        Me.ToggleSwitch1.FormName = "Form1"
        Me.ToggleSwitch1.InputValue = False
        Me.ToggleSwitch1.Location = New System.Drawing.Point(936, 0)
        Me.ToggleSwitch1.Name = "ToggleSwitch1"
        Me.ToggleSwitch1.Namespace = Nothing
        Me.ToggleSwitch1.OffText = New TalroRix.VI.TextDisplay(True, "OFF", New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Red, TalroRix.VI.TextDisplayStyle.Text)
        Me.ToggleSwitch1.OnText = New TalroRix.VI.TextDisplay(True, "ON", New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Lime, TalroRix.VI.TextDisplayStyle.Text)
        Me.ToggleSwitch1.Size = New System.Drawing.Size(72, 48)
        Me.ToggleSwitch1.TalroRix_Tag = Nothing
        Me.ToggleSwitch1.SwitchColor = System.Drawing.Color.Gray
        Me.ToggleSwitch1.TabIndex = 5
        '
        'NumericText1
        '
        Me.NumericText1.AllowDateTime = False
        Me.NumericText1.AllowFormattedNumeric = False
        Me.NumericText1.AllowHex = False
        Me.NumericText1.AllowThrowExceptions = False
        Me.NumericText1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.NumericText1.BadInputBackColor = System.Drawing.Color.Yellow
        Me.NumericText1.CancelBlock = False
        Me.NumericText1.ControlIn = True
        Me.NumericText1.ControlName = "NumericText1"
        Me.NumericText1.FormName = "Form1"
        Me.NumericText1.InputText = "0"
        Me.NumericText1.Location = New System.Drawing.Point(168, 52)
        Me.NumericText1.Name = "NumericText1"
        Me.NumericText1.Namespace = Nothing
        Me.NumericText1.OutputOnLostFocus = False
        Me.NumericText1.SelectAllOnFocus = False
        Me.NumericText1.Size = New System.Drawing.Size(40, 20)
        Me.NumericText1.TalroRix_Tag = Nothing
        Me.NumericText1.TabIndex = 7
        Me.NumericText1.TabOnEnter = False
        Me.NumericText1.Text = "0"
        Me.NumericText1.Value = 0
        '
        'Wire7
        '
        Me.Wire7.AllowThrowExceptions = False
        Me.Wire7.Beep = False
        Me.Wire7.CancelBlock = False
        Me.Wire7.ControlName = "Wire7"
        Me.Wire7.Enable = True
        Me.Wire7.FormName = "Form1"
        Me.Wire7.Namespace = ""
        Me.Wire7.OneShotEnable = False
        Me.Wire7.Sink = "Form1.BarMeter1"
        Me.Wire7.SinkProperty = "Value"
        Me.Wire7.Source = "Form1.NumericText1"
        Me.Wire7.SourceGroup = 1
        Me.Wire7.SourceProperty = "Value"
        Me.Wire7.TriggerEvent = "DataReady"
        Me.Wire7.Value = Nothing
        '
        'BarMeter2
        '
        Me.BarMeter2.AllowThrowExceptions = False
        Me.BarMeter2.BackColor = System.Drawing.SystemColors.Control
        Me.BarMeter2.BarColor = System.Drawing.Color.Red
        Me.BarMeter2.Border = TalroRix.VI.Border.Rectangle3d
        Me.BarMeter2.CancelBlock = False
        Me.BarMeter2.Caption = New TalroRix.VI.Caption(False, TalroRix.VI.CaptionPlacement.Center, "1.Kanal", New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Black, TalroRix.VI.TextDisplayStyle.Text)
        Me.BarMeter2.ControlIn = True
        Me.BarMeter2.ControlName = "BarMeter2"
        Me.BarMeter2.ControlSurface = TalroRix.VI.ControlSurface.Writeable
        Me.BarMeter2.DisplayValue = New TalroRix.VI.ReadOnlyDisplay(False, New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Red, TalroRix.VI.TextDisplayStyle.Text, 0)
        Me.BarMeter2.FormName = "Form1"
        Me.BarMeter2.HighAlarmColor = System.Drawing.Color.Red
        Me.BarMeter2.HighAlarmEnable = False
        Me.BarMeter2.HighAlarmValue = New Decimal(New Integer() {75, 0, 0, 65536})
        Me.BarMeter2.LabelFont = New System.Drawing.Font("Arial", 8.0!)
        Me.BarMeter2.LabelPrecision = 0
        Me.BarMeter2.Location = New System.Drawing.Point(264, 208)
        Me.BarMeter2.LowAlarmColor = System.Drawing.Color.Lime
        Me.BarMeter2.LowAlarmEnable = False
        Me.BarMeter2.LowAlarmValue = New Decimal(New Integer() {25, 0, 0, 65536})
        Me.BarMeter2.MajorTickColor = System.Drawing.Color.Red
        Me.BarMeter2.MajorTickCount = 4
        Me.BarMeter2.MaxValue = CType(100, Decimal)
        Me.BarMeter2.MinorTickColor = System.Drawing.Color.Black
        Me.BarMeter2.MinorTickCount = 3
        Me.BarMeter2.MinValue = CType(0, Decimal)
        Me.BarMeter2.Name = "BarMeter2"
        Me.BarMeter2.Namespace = Nothing
        Me.BarMeter2.Size = New System.Drawing.Size(232, 56)
        Me.BarMeter2.TalroRix_Tag = Nothing
        Me.BarMeter2.TabIndex = 8
        Me.BarMeter2.TickLabelColor = System.Drawing.Color.Black
        Me.BarMeter2.Value = CType(0, Decimal)
        '
        'BarMeter3
        '
        Me.BarMeter3.AllowThrowExceptions = False
        Me.BarMeter3.BackColor = System.Drawing.SystemColors.Control
        Me.BarMeter3.BarColor = System.Drawing.Color.Red
        Me.BarMeter3.Border = TalroRix.VI.Border.Rectangle3d
        Me.BarMeter3.CancelBlock = False
        Me.BarMeter3.Caption = New TalroRix.VI.Caption(False, TalroRix.VI.CaptionPlacement.Center, "1.Kanal", New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Black, TalroRix.VI.TextDisplayStyle.Text)
        Me.BarMeter3.ControlIn = True
        Me.BarMeter3.ControlName = "BarMeter3"
        Me.BarMeter3.ControlSurface = TalroRix.VI.ControlSurface.Writeable
        Me.BarMeter3.DisplayValue = New TalroRix.VI.ReadOnlyDisplay(False, New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Red, TalroRix.VI.TextDisplayStyle.Text, 0)
        Me.BarMeter3.FormName = "Form1"
        Me.BarMeter3.HighAlarmColor = System.Drawing.Color.Red
        Me.BarMeter3.HighAlarmEnable = False
        Me.BarMeter3.HighAlarmValue = New Decimal(New Integer() {75, 0, 0, 65536})
        Me.BarMeter3.LabelFont = New System.Drawing.Font("Arial", 8.0!)
        Me.BarMeter3.LabelPrecision = 0
        Me.BarMeter3.Location = New System.Drawing.Point(520, 208)
        Me.BarMeter3.LowAlarmColor = System.Drawing.Color.Lime
        Me.BarMeter3.LowAlarmEnable = False
        Me.BarMeter3.LowAlarmValue = New Decimal(New Integer() {25, 0, 0, 65536})
        Me.BarMeter3.MajorTickColor = System.Drawing.Color.Red
        Me.BarMeter3.MajorTickCount = 4
        Me.BarMeter3.MaxValue = CType(100, Decimal)
        Me.BarMeter3.MinorTickColor = System.Drawing.Color.Black
        Me.BarMeter3.MinorTickCount = 3
        Me.BarMeter3.MinValue = CType(0, Decimal)
        Me.BarMeter3.Name = "BarMeter3"
        Me.BarMeter3.Namespace = Nothing
        Me.BarMeter3.Size = New System.Drawing.Size(232, 56)
        Me.BarMeter3.TalroRix_Tag = Nothing
        Me.BarMeter3.TabIndex = 9
        Me.BarMeter3.TickLabelColor = System.Drawing.Color.Black
        Me.BarMeter3.Value = CType(0, Decimal)
        '
        'BarMeter4
        '
        Me.BarMeter4.AllowThrowExceptions = False
        Me.BarMeter4.BackColor = System.Drawing.SystemColors.Control
        Me.BarMeter4.BarColor = System.Drawing.Color.Red
        Me.BarMeter4.Border = TalroRix.VI.Border.Rectangle3d
        Me.BarMeter4.CancelBlock = False
        Me.BarMeter4.Caption = New TalroRix.VI.Caption(False, TalroRix.VI.CaptionPlacement.Center, "1.Kanal", New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Black, TalroRix.VI.TextDisplayStyle.Text)
        Me.BarMeter4.ControlIn = True
        Me.BarMeter4.ControlName = "BarMeter4"
        Me.BarMeter4.ControlSurface = TalroRix.VI.ControlSurface.Writeable
        Me.BarMeter4.DisplayValue = New TalroRix.VI.ReadOnlyDisplay(False, New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Red, TalroRix.VI.TextDisplayStyle.Text, 0)
        Me.BarMeter4.FormName = "Form1"
        Me.BarMeter4.HighAlarmColor = System.Drawing.Color.Red
        Me.BarMeter4.HighAlarmEnable = False
        Me.BarMeter4.HighAlarmValue = New Decimal(New Integer() {75, 0, 0, 65536})
        Me.BarMeter4.LabelFont = New System.Drawing.Font("Arial", 8.0!)
        Me.BarMeter4.LabelPrecision = 0
        Me.BarMeter4.Location = New System.Drawing.Point(776, 208)
        Me.BarMeter4.LowAlarmColor = System.Drawing.Color.Lime
        Me.BarMeter4.LowAlarmEnable = False
        Me.BarMeter4.LowAlarmValue = New Decimal(New Integer() {25, 0, 0, 65536})
        Me.BarMeter4.MajorTickColor = System.Drawing.Color.Red
        Me.BarMeter4.MajorTickCount = 4
        Me.BarMeter4.MaxValue = CType(100, Decimal)
        Me.BarMeter4.MinorTickColor = System.Drawing.Color.Black
        Me.BarMeter4.MinorTickCount = 3
        Me.BarMeter4.MinValue = CType(0, Decimal)
        Me.BarMeter4.Name = "BarMeter4"
        Me.BarMeter4.Namespace = Nothing
        Me.BarMeter4.Size = New System.Drawing.Size(232, 56)
        Me.BarMeter4.TalroRix_Tag = Nothing
        Me.BarMeter4.TabIndex = 10
        Me.BarMeter4.TickLabelColor = System.Drawing.Color.Black
        Me.BarMeter4.Value = CType(0, Decimal)
        '
        'BarMeter5
        '
        Me.BarMeter5.AllowThrowExceptions = False
        Me.BarMeter5.BackColor = System.Drawing.SystemColors.Control
        Me.BarMeter5.BarColor = System.Drawing.Color.Red
        Me.BarMeter5.Border = TalroRix.VI.Border.Rectangle3d
        Me.BarMeter5.CancelBlock = False
        Me.BarMeter5.Caption = New TalroRix.VI.Caption(False, TalroRix.VI.CaptionPlacement.Center, "1.Kanal", New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Black, TalroRix.VI.TextDisplayStyle.Text)
        Me.BarMeter5.ControlIn = True
        Me.BarMeter5.ControlName = "BarMeter5"
        Me.BarMeter5.ControlSurface = TalroRix.VI.ControlSurface.Writeable
        Me.BarMeter5.DisplayValue = New TalroRix.VI.ReadOnlyDisplay(False, New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Red, TalroRix.VI.TextDisplayStyle.Text, 0)
        Me.BarMeter5.FormName = "Form1"
        Me.BarMeter5.HighAlarmColor = System.Drawing.Color.Red
        Me.BarMeter5.HighAlarmEnable = False
        Me.BarMeter5.HighAlarmValue = New Decimal(New Integer() {75, 0, 0, 65536})
        Me.BarMeter5.LabelFont = New System.Drawing.Font("Arial", 8.0!)
        Me.BarMeter5.LabelPrecision = 0
        Me.BarMeter5.Location = New System.Drawing.Point(8, 440)
        Me.BarMeter5.LowAlarmColor = System.Drawing.Color.Lime
        Me.BarMeter5.LowAlarmEnable = False
        Me.BarMeter5.LowAlarmValue = New Decimal(New Integer() {25, 0, 0, 65536})
        Me.BarMeter5.MajorTickColor = System.Drawing.Color.Red
        Me.BarMeter5.MajorTickCount = 4
        Me.BarMeter5.MaxValue = CType(100, Decimal)
        Me.BarMeter5.MinorTickColor = System.Drawing.Color.Black
        Me.BarMeter5.MinorTickCount = 3
        Me.BarMeter5.MinValue = CType(0, Decimal)
        Me.BarMeter5.Name = "BarMeter5"
        Me.BarMeter5.Namespace = Nothing
        Me.BarMeter5.Size = New System.Drawing.Size(232, 56)
        Me.BarMeter5.TalroRix_Tag = Nothing
        Me.BarMeter5.TabIndex = 11
        Me.BarMeter5.TickLabelColor = System.Drawing.Color.Black
        Me.BarMeter5.Value = CType(0, Decimal)
        '
        'BarMeter6
        '
        Me.BarMeter6.AllowThrowExceptions = False
        Me.BarMeter6.BackColor = System.Drawing.SystemColors.Control
        Me.BarMeter6.BarColor = System.Drawing.Color.Red
        Me.BarMeter6.Border = TalroRix.VI.Border.Rectangle3d
        Me.BarMeter6.CancelBlock = False
        Me.BarMeter6.Caption = New TalroRix.VI.Caption(False, TalroRix.VI.CaptionPlacement.Center, "1.Kanal", New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Black, TalroRix.VI.TextDisplayStyle.Text)
        Me.BarMeter6.ControlIn = True
        Me.BarMeter6.ControlName = "BarMeter6"
        Me.BarMeter6.ControlSurface = TalroRix.VI.ControlSurface.Writeable
        Me.BarMeter6.DisplayValue = New TalroRix.VI.ReadOnlyDisplay(False, New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Red, TalroRix.VI.TextDisplayStyle.Text, 0)
        Me.BarMeter6.FormName = "Form1"
        Me.BarMeter6.HighAlarmColor = System.Drawing.Color.Red
        Me.BarMeter6.HighAlarmEnable = False
        Me.BarMeter6.HighAlarmValue = New Decimal(New Integer() {75, 0, 0, 65536})
        Me.BarMeter6.LabelFont = New System.Drawing.Font("Arial", 8.0!)
        Me.BarMeter6.LabelPrecision = 0
        Me.BarMeter6.Location = New System.Drawing.Point(264, 440)
        Me.BarMeter6.LowAlarmColor = System.Drawing.Color.Lime
        Me.BarMeter6.LowAlarmEnable = False
        Me.BarMeter6.LowAlarmValue = New Decimal(New Integer() {25, 0, 0, 65536})
        Me.BarMeter6.MajorTickColor = System.Drawing.Color.Red
        Me.BarMeter6.MajorTickCount = 4
        Me.BarMeter6.MaxValue = CType(100, Decimal)
        Me.BarMeter6.MinorTickColor = System.Drawing.Color.Black
        Me.BarMeter6.MinorTickCount = 3
        Me.BarMeter6.MinValue = CType(0, Decimal)
        Me.BarMeter6.Name = "BarMeter6"
        Me.BarMeter6.Namespace = Nothing
        Me.BarMeter6.Size = New System.Drawing.Size(232, 56)
        Me.BarMeter6.TalroRix_Tag = Nothing
        Me.BarMeter6.TabIndex = 12
        Me.BarMeter6.TickLabelColor = System.Drawing.Color.Black
        Me.BarMeter6.Value = CType(0, Decimal)
        '
        'BarMeter7
        '
        Me.BarMeter7.AllowThrowExceptions = False
        Me.BarMeter7.BackColor = System.Drawing.SystemColors.Control
        Me.BarMeter7.BarColor = System.Drawing.Color.Red
        Me.BarMeter7.Border = TalroRix.VI.Border.Rectangle3d
        Me.BarMeter7.CancelBlock = False
        Me.BarMeter7.Caption = New TalroRix.VI.Caption(False, TalroRix.VI.CaptionPlacement.Center, "1.Kanal", New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Black, TalroRix.VI.TextDisplayStyle.Text)
        Me.BarMeter7.ControlIn = True
        Me.BarMeter7.ControlName = "BarMeter7"
        Me.BarMeter7.ControlSurface = TalroRix.VI.ControlSurface.Writeable
        Me.BarMeter7.DisplayValue = New TalroRix.VI.ReadOnlyDisplay(False, New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Red, TalroRix.VI.TextDisplayStyle.Text, 0)
        Me.BarMeter7.FormName = "Form1"
        Me.BarMeter7.HighAlarmColor = System.Drawing.Color.Red
        Me.BarMeter7.HighAlarmEnable = False
        Me.BarMeter7.HighAlarmValue = New Decimal(New Integer() {75, 0, 0, 65536})
        Me.BarMeter7.LabelFont = New System.Drawing.Font("Arial", 8.0!)
        Me.BarMeter7.LabelPrecision = 0
        Me.BarMeter7.Location = New System.Drawing.Point(520, 440)
        Me.BarMeter7.LowAlarmColor = System.Drawing.Color.Lime
        Me.BarMeter7.LowAlarmEnable = False
        Me.BarMeter7.LowAlarmValue = New Decimal(New Integer() {25, 0, 0, 65536})
        Me.BarMeter7.MajorTickColor = System.Drawing.Color.Red
        Me.BarMeter7.MajorTickCount = 4
        Me.BarMeter7.MaxValue = CType(100, Decimal)
        Me.BarMeter7.MinorTickColor = System.Drawing.Color.Black
        Me.BarMeter7.MinorTickCount = 3
        Me.BarMeter7.MinValue = CType(0, Decimal)
        Me.BarMeter7.Name = "BarMeter7"
        Me.BarMeter7.Namespace = Nothing
        Me.BarMeter7.Size = New System.Drawing.Size(232, 56)
        Me.BarMeter7.TalroRix_Tag = Nothing
        Me.BarMeter7.TabIndex = 13
        Me.BarMeter7.TickLabelColor = System.Drawing.Color.Black
        Me.BarMeter7.Value = CType(0, Decimal)
        '
        'BarMeter8
        '
        Me.BarMeter8.AllowThrowExceptions = False
        Me.BarMeter8.BackColor = System.Drawing.SystemColors.Control
        Me.BarMeter8.BarColor = System.Drawing.Color.Red
        Me.BarMeter8.Border = TalroRix.VI.Border.Rectangle3d
        Me.BarMeter8.CancelBlock = False
        Me.BarMeter8.Caption = New TalroRix.VI.Caption(False, TalroRix.VI.CaptionPlacement.Center, "1.Kanal", New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Black, TalroRix.VI.TextDisplayStyle.Text)
        Me.BarMeter8.ControlIn = True
        Me.BarMeter8.ControlName = "BarMeter8"
        Me.BarMeter8.ControlSurface = TalroRix.VI.ControlSurface.Writeable
        Me.BarMeter8.DisplayValue = New TalroRix.VI.ReadOnlyDisplay(False, New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Red, TalroRix.VI.TextDisplayStyle.Text, 0)
        Me.BarMeter8.FormName = "Form1"
        Me.BarMeter8.HighAlarmColor = System.Drawing.Color.Red
        Me.BarMeter8.HighAlarmEnable = False
        Me.BarMeter8.HighAlarmValue = New Decimal(New Integer() {75, 0, 0, 65536})
        Me.BarMeter8.LabelFont = New System.Drawing.Font("Arial", 8.0!)
        Me.BarMeter8.LabelPrecision = 0
        Me.BarMeter8.Location = New System.Drawing.Point(776, 440)
        Me.BarMeter8.LowAlarmColor = System.Drawing.Color.Lime
        Me.BarMeter8.LowAlarmEnable = False
        Me.BarMeter8.LowAlarmValue = New Decimal(New Integer() {25, 0, 0, 65536})
        Me.BarMeter8.MajorTickColor = System.Drawing.Color.Red
        Me.BarMeter8.MajorTickCount = 4
        Me.BarMeter8.MaxValue = CType(500, Decimal)
        Me.BarMeter8.MinorTickColor = System.Drawing.Color.Black
        Me.BarMeter8.MinorTickCount = 3
        Me.BarMeter8.MinValue = CType(0, Decimal)
        Me.BarMeter8.Name = "BarMeter8"
        Me.BarMeter8.Namespace = Nothing
        Me.BarMeter8.Size = New System.Drawing.Size(232, 56)
        Me.BarMeter8.TalroRix_Tag = Nothing
        Me.BarMeter8.TabIndex = 14
        Me.BarMeter8.TickLabelColor = System.Drawing.Color.Black
        Me.BarMeter8.Value = CType(0, Decimal)
        '
        'BarMeter9
        '
        Me.BarMeter9.AllowThrowExceptions = False
        Me.BarMeter9.BackColor = System.Drawing.SystemColors.Control
        Me.BarMeter9.BarColor = System.Drawing.Color.Red
        Me.BarMeter9.Border = TalroRix.VI.Border.Rectangle3d
        Me.BarMeter9.CancelBlock = False
        Me.BarMeter9.Caption = New TalroRix.VI.Caption(False, TalroRix.VI.CaptionPlacement.Center, "1.Kanal", New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Black, TalroRix.VI.TextDisplayStyle.Text)
        Me.BarMeter9.ControlIn = True
        Me.BarMeter9.ControlName = "BarMeter9"
        Me.BarMeter9.ControlSurface = TalroRix.VI.ControlSurface.Writeable
        Me.BarMeter9.DisplayValue = New TalroRix.VI.ReadOnlyDisplay(False, New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Red, TalroRix.VI.TextDisplayStyle.Text, 0)
        Me.BarMeter9.FormName = "Form1"
        Me.BarMeter9.HighAlarmColor = System.Drawing.Color.Red
        Me.BarMeter9.HighAlarmEnable = False
        Me.BarMeter9.HighAlarmValue = New Decimal(New Integer() {75, 0, 0, 65536})
        Me.BarMeter9.LabelFont = New System.Drawing.Font("Arial", 8.0!)
        Me.BarMeter9.LabelPrecision = 0
        Me.BarMeter9.Location = New System.Drawing.Point(264, 672)
        Me.BarMeter9.LowAlarmColor = System.Drawing.Color.Lime
        Me.BarMeter9.LowAlarmEnable = False
        Me.BarMeter9.LowAlarmValue = New Decimal(New Integer() {25, 0, 0, 65536})
        Me.BarMeter9.MajorTickColor = System.Drawing.Color.Red
        Me.BarMeter9.MajorTickCount = 4
        Me.BarMeter9.MaxValue = CType(500, Decimal)
        Me.BarMeter9.MinorTickColor = System.Drawing.Color.Black
        Me.BarMeter9.MinorTickCount = 3
        Me.BarMeter9.MinValue = CType(0, Decimal)
        Me.BarMeter9.Name = "BarMeter9"
        Me.BarMeter9.Namespace = Nothing
        Me.BarMeter9.Size = New System.Drawing.Size(232, 56)
        Me.BarMeter9.TalroRix_Tag = Nothing
        Me.BarMeter9.TabIndex = 15
        Me.BarMeter9.TickLabelColor = System.Drawing.Color.Black
        Me.BarMeter9.Value = CType(0, Decimal)
        '
        'BarMeter10
        '
        Me.BarMeter10.AllowThrowExceptions = False
        Me.BarMeter10.BackColor = System.Drawing.SystemColors.Control
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub

End Class
