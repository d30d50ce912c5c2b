Imports System.Math
Imports TalroRix
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
        '
        'BarMeter10
        '
        BarMeter10.BarColor = System.Drawing.Color.Red
        BarMeter10.Border = TalroRix.VI.Border.Sunken
        BarMeter10.CancelBlock = False
        BarMeter10.Caption = New TalroRix.VI.Caption(False, TalroRix.VI.CaptionPlacement.Left, "1.Kanal", New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Black, TalroRix.VI.TextDisplayStyle.Engineering)
        BarMeter10.ControlIn = True
        BarMeter10.ControlName = "BarMeter10"
        BarMeter10.ControlSurface = TalroRix.VI.ControlSurface.Analog
        BarMeter10.DisplayValue = New TalroRix.VI.ReadOnlyDisplay(False, New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Red, TalroRix.VI.TextDisplayStyle.Engineering, 0)
        BarMeter10.FormName = "Form1"
        BarMeter10.HighAlarmColor = System.Drawing.Color.Red
        BarMeter10.HighAlarmEnable = False
        BarMeter10.HighAlarmValue = New Decimal(New Integer() {75, 0, 0, 65536})
        BarMeter10.LabelFont = New System.Drawing.Font("Arial", 8.0!)
        BarMeter10.LabelPrecision = 0
        BarMeter10.Location = New System.Drawing.Point(520, 672)
        BarMeter10.LowAlarmColor = System.Drawing.Color.Lime
        BarMeter10.LowAlarmEnable = False
        BarMeter10.LowAlarmValue = New Decimal(New Integer() {25, 0, 0, 65536})
        BarMeter10.MajorTickColor = System.Drawing.Color.Red
        BarMeter10.MajorTickCount = 4
        BarMeter10.MaxValue = CType(500.0!, Decimal)
        BarMeter10.MinorTickColor = System.Drawing.Color.Black
        BarMeter10.MinorTickCount = 3
        BarMeter10.MinValue = CType(0.0!, Decimal)
        BarMeter10.Name = "BarMeter10"
        BarMeter10.Namespace = Nothing
        BarMeter10.Size = New System.Drawing.Size(232, 56)
        BarMeter10.TalroRix_Tag = Nothing
        BarMeter10.TabIndex = 16
        BarMeter10.TickLabelColor = System.Drawing.Color.Black
        BarMeter10.Value = CType(0.0!, Decimal)
        '
        'NumericText2
        '
        NumericText2.AllowDateTime = False
        NumericText2.AllowFormattedNumeric = False
        NumericText2.AllowHex = False
        NumericText2.AllowThrowExceptions = False
        NumericText2.BackColor = System.Drawing.Color.FromArgb(CType(192, Byte), CType(255, Byte), CType(192, Byte))
        NumericText2.BadInputBackColor = System.Drawing.Color.Yellow
        NumericText2.CancelBlock = False
        NumericText2.ControlIn = True
        NumericText2.ControlName = "NumericText2"
        NumericText2.FormName = "Form1"
        NumericText2.InputText = "0"
        NumericText2.Location = New System.Drawing.Point(424, 52)
        NumericText2.Name = "NumericText2"
        NumericText2.Namespace = Nothing
        NumericText2.OutputOnLostFocus = False
        NumericText2.SelectAllOnFocus = False
        NumericText2.Size = New System.Drawing.Size(40, 20)
        NumericText2.TalroRix_Tag = Nothing
        NumericText2.TabIndex = 17
        NumericText2.TabOnEnter = False
        NumericText2.Text = "0"
        NumericText2.Value = 0
        '
        'Wire8
        '
        Wire8.AllowThrowExceptions = False
        Wire8.Beep = False
        Wire8.CancelBlock = False
        Wire8.ControlName = "Wire8"
        Wire8.Enable = True
        Wire8.FormName = "Form1"
        Wire8.Namespace = ""
        Wire8.OneShotEnable = False
        Wire8.Sink = "Form1.BarMeter2"
        Wire8.SinkProperty = "Value"
        Wire8.Source = "Form1.NumericText2"
        Wire8.SourceGroup = 1
        Wire8.SourceProperty = "Value"
        Wire8.TriggerEvent = "DataReady"
        Wire8.Value = Nothing
        '
        'NumericText3
        '
        NumericText3.AllowDateTime = False
        NumericText3.AllowFormattedNumeric = False
        NumericText3.AllowHex = False
        NumericText3.AllowThrowExceptions = False
        NumericText3.BackColor = System.Drawing.Color.FromArgb(CType(192, Byte), CType(255, Byte), CType(192, Byte))
        NumericText3.BadInputBackColor = System.Drawing.Color.Yellow
        NumericText3.CancelBlock = False
        NumericText3.ControlIn = True
        NumericText3.ControlName = "NumericText3"
        NumericText3.FormName = "Form1"
        NumericText3.InputText = "0"
        NumericText3.Location = New System.Drawing.Point(680, 52)
        NumericText3.Name = "NumericText3"
        NumericText3.Namespace = Nothing
        NumericText3.OutputOnLostFocus = False
        NumericText3.SelectAllOnFocus = False
        NumericText3.Size = New System.Drawing.Size(40, 20)
        NumericText3.TalroRix_Tag = Nothing
        NumericText3.TabIndex = 18
        NumericText3.TabOnEnter = False
        NumericText3.Text = "0"
        NumericText3.Value = 0
        '
        'Wire9
        '
        Wire9.AllowThrowExceptions = False
        Wire9.Beep = False
        Wire9.CancelBlock = False
        Wire9.ControlName = "Wire9"
        Wire9.Enable = True
        Wire9.FormName = "Form1"
        Wire9.Namespace = ""
        Wire9.OneShotEnable = False
        Wire9.Sink = "Form1.BarMeter3"
        Wire9.SinkProperty = "Value"
        Wire9.Source = "Form1.NumericText3"
        Wire9.SourceGroup = 1
        Wire9.SourceProperty = "Value"
        Wire9.TriggerEvent = "DataReady"
        Wire9.Value = Nothing
        '
        'NumericText4
        '
        NumericText4.AllowDateTime = False
        NumericText4.AllowFormattedNumeric = False
        NumericText4.AllowHex = False
        NumericText4.AllowThrowExceptions = False
        NumericText4.BackColor = System.Drawing.Color.FromArgb(CType(192, Byte), CType(255, Byte), CType(192, Byte))
        NumericText4.BadInputBackColor = System.Drawing.Color.Yellow
        NumericText4.CancelBlock = False
        NumericText4.ControlIn = True
        NumericText4.ControlName = "NumericText4"
        NumericText4.FormName = "Form1"
        NumericText4.InputText = "0"
        NumericText4.Location = New System.Drawing.Point(936, 52)
        NumericText4.Name = "NumericText4"
        NumericText4.Namespace = Nothing
        NumericText4.OutputOnLostFocus = False
        NumericText4.SelectAllOnFocus = False
        NumericText4.Size = New System.Drawing.Size(40, 20)
        NumericText4.TalroRix_Tag = Nothing
        NumericText4.TabIndex = 19
        NumericText4.TabOnEnter = False
        NumericText4.Text = "0"
        NumericText4.Value = 0
        '
        'Wire10
        '
        Wire10.AllowThrowExceptions = False
        Wire10.Beep = False
        Wire10.CancelBlock = False
        Wire10.ControlName = "Wire10"
        Wire10.Enable = True
        Wire10.FormName = "Form1"
        Wire10.Namespace = ""
        Wire10.OneShotEnable = False
        Wire10.Sink = "Form1.BarMeter4"
        Wire10.SinkProperty = "Value"
        Wire10.Source = "Form1.NumericText4"
        Wire10.SourceGroup = 1
        Wire10.SourceProperty = "Value"
        Wire10.TriggerEvent = "DataReady"
        Wire10.Value = Nothing
        '
        'NumericText5
        '
        NumericText5.AllowDateTime = False
        NumericText5.AllowFormattedNumeric = False
        NumericText5.AllowHex = False
        NumericText5.AllowThrowExceptions = False
        NumericText5.BackColor = System.Drawing.Color.FromArgb(CType(192, Byte), CType(255, Byte), CType(192, Byte))
        NumericText5.BadInputBackColor = System.Drawing.Color.Yellow
        NumericText5.CancelBlock = False
        NumericText5.ControlIn = True
        NumericText5.ControlName = "NumericText5"
        NumericText5.FormName = "Form1"
        NumericText5.InputText = "0"
        NumericText5.Location = New System.Drawing.Point(168, 284)
        NumericText5.Name = "NumericText5"
        NumericText5.Namespace = Nothing
        NumericText5.OutputOnLostFocus = False
        NumericText5.SelectAllOnFocus = False
        NumericText5.Size = New System.Drawing.Size(40, 20)
        NumericText5.TalroRix_Tag = Nothing
        NumericText5.TabIndex = 20
        NumericText5.TabOnEnter = False
        NumericText5.Text = "0"
        NumericText5.Value = 0
        '
        'Wire11
        '
        Wire11.AllowThrowExceptions = False
        Wire11.Beep = False
        Wire11.CancelBlock = False
        Wire11.ControlName = "Wire11"
        Wire11.Enable = True
        Wire11.FormName = "Form1"
        Wire11.Namespace = ""
        Wire11.OneShotEnable = False
        Wire11.Sink = "Form1.BarMeter5"
        Wire11.SinkProperty = "Value"
        Wire11.Source = "Form1.NumericText5"
        Wire11.SourceGroup = 1
        Wire11.SourceProperty = "Value"
        Wire11.TriggerEvent = "DataReady"
        Wire11.Value = Nothing
        '
        'NumericText6
        '
        NumericText6.AllowDateTime = False
        NumericText6.AllowFormattedNumeric = False
        NumericText6.AllowHex = False
        NumericText6.AllowThrowExceptions = False
        NumericText6.BackColor = System.Drawing.Color.FromArgb(CType(192, Byte), CType(255, Byte), CType(192, Byte))
        NumericText6.BadInputBackColor = System.Drawing.Color.Yellow
        NumericText6.CancelBlock = False
        NumericText6.ControlIn = True
        NumericText6.ControlName = "NumericText6"
        NumericText6.FormName = "Form1"
        NumericText6.InputText = "0"
        NumericText6.Location = New System.Drawing.Point(424, 284)
        NumericText6.Name = "NumericText6"
        NumericText6.Namespace = Nothing
        NumericText6.OutputOnLostFocus = False
        NumericText6.SelectAllOnFocus = False
        NumericText6.Size = New System.Drawing.Size(40, 20)
        NumericText6.TalroRix_Tag = Nothing
        NumericText6.TabIndex = 21
        NumericText6.TabOnEnter = False
        NumericText6.Text = "0"
        NumericText6.Value = 0
        '
        'Wire12
        '
        Wire12.AllowThrowExceptions = False
        Wire12.Beep = False
        Wire12.CancelBlock = False
        Wire12.ControlName = "Wire12"
        Wire12.Enable = True
        Wire12.FormName = "Form1"
        Wire12.Namespace = ""
        Wire12.OneShotEnable = False
        Wire12.Sink = "Form1.BarMeter6"
        Wire12.SinkProperty = "Value"
        Wire12.Source = "Form1.NumericText6"
        Wire12.SourceGroup = 1
        Wire12.SourceProperty = "Value"
        Wire12.TriggerEvent = "DataReady"
        Wire12.Value = Nothing
        '
        'NumericText7
        '
        NumericText7.AllowDateTime = False
        NumericText7.AllowFormattedNumeric = False
        NumericText7.AllowHex = False
        NumericText7.AllowThrowExceptions = False
        NumericText7.BackColor = System.Drawing.Color.FromArgb(CType(192, Byte), CType(255, Byte), CType(192, Byte))
        NumericText7.BadInputBackColor = System.Drawing.Color.Yellow
        NumericText7.CancelBlock = False
        NumericText7.ControlIn = True
        NumericText7.ControlName = "NumericText7"
        NumericText7.FormName = "Form1"
        NumericText7.InputText = "0"
        NumericText7.Location = New System.Drawing.Point(680, 284)
        NumericText7.Name = "NumericText7"
        NumericText7.Namespace = Nothing
        NumericText7.OutputOnLostFocus = False
        NumericText7.SelectAllOnFocus = False
        NumericText7.Size = New System.Drawing.Size(40, 20)
        NumericText7.TalroRix_Tag = Nothing
        NumericText7.TabIndex = 22
        NumericText7.TabOnEnter = False
        NumericText7.Text = "0"
        NumericText7.Value = 0
        '
        'Wire13
        '
        Wire13.AllowThrowExceptions = False
        Wire13.Beep = False
        Wire13.CancelBlock = False
        Wire13.ControlName = "Wire13"
        Wire13.Enable = True
        Wire13.FormName = "Form1"
        Wire13.Namespace = ""
        Wire13.OneShotEnable = False
        Wire13.Sink = "Form1.BarMeter7"
        Wire13.SinkProperty = "Value"
        Wire13.Source = "Form1.NumericText7"
        Wire13.SourceGroup = 1
        Wire13.SourceProperty = "Value"
        Wire13.TriggerEvent = "DataReady"
        Wire13.Value = Nothing
        '
        'NumericText8
        '
        NumericText8.AllowDateTime = False
        NumericText8.AllowFormattedNumeric = False
        NumericText8.AllowHex = False
        NumericText8.AllowThrowExceptions = False
        NumericText8.BackColor = System.Drawing.Color.FromArgb(CType(192, Byte), CType(255, Byte), CType(192, Byte))
        NumericText8.BadInputBackColor = System.Drawing.Color.Yellow
        NumericText8.CancelBlock = False
        NumericText8.ControlIn = True
        NumericText8.ControlName = "NumericText8"
        NumericText8.FormName = "Form1"
        NumericText8.InputText = "0"
        NumericText8.Location = New System.Drawing.Point(936, 284)
        NumericText8.Name = "NumericText8"
        NumericText8.Namespace = Nothing
        NumericText8.OutputOnLostFocus = False
        NumericText8.SelectAllOnFocus = False
        NumericText8.Size = New System.Drawing.Size(40, 20)
        NumericText8.TalroRix_Tag = Nothing
        NumericText8.TabIndex = 23
        NumericText8.TabOnEnter = False
        NumericText8.Text = "0"
        NumericText8.Value = 0
        '
        'Wire14
        '
        Wire14.AllowThrowExceptions = False
        Wire14.Beep = False
        Wire14.CancelBlock = False
        Wire14.ControlName = "Wire14"
        Wire14.Enable = True
        Wire14.FormName = "Form1"
        Wire14.Namespace = ""
        Wire14.OneShotEnable = False
        Wire14.Sink = "Form1.BarMeter8"
        Wire14.SinkProperty = "Value"
        Wire14.Source = "Form1.NumericText8"
        Wire14.SourceGroup = 1
        Wire14.SourceProperty = "Value"
        Wire14.TriggerEvent = "DataReady"
        Wire14.Value = Nothing
        '
        'NumericText9
        '
        NumericText9.AllowDateTime = False
        NumericText9.AllowFormattedNumeric = False
        NumericText9.AllowHex = False
        NumericText9.AllowThrowExceptions = False
        NumericText9.BackColor = System.Drawing.Color.FromArgb(CType(192, Byte), CType(255, Byte), CType(192, Byte))
        NumericText9.BadInputBackColor = System.Drawing.Color.Yellow
        NumericText9.CancelBlock = False
        NumericText9.ControlIn = True
        NumericText9.ControlName = "NumericText9"
        NumericText9.FormName = "Form1"
        NumericText9.InputText = "0"
        NumericText9.Location = New System.Drawing.Point(424, 516)
        NumericText9.Name = "NumericText9"
        NumericText9.Namespace = Nothing
        NumericText9.OutputOnLostFocus = False
        NumericText9.SelectAllOnFocus = False
        NumericText9.Size = New System.Drawing.Size(40, 20)
        NumericText9.TalroRix_Tag = Nothing
        NumericText9.TabIndex = 24
        NumericText9.TabOnEnter = False
        NumericText9.Text = "0"
        NumericText9.Value = 0
        '
        'Wire15
        '
        Wire15.AllowThrowExceptions = False
        Wire15.Beep = False
        Wire15.CancelBlock = False
        Wire15.ControlName = "Wire15"
        Wire15.Enable = True
        Wire15.FormName = "Form1"
        Wire15.Namespace = ""
        Wire15.OneShotEnable = False
        Wire15.Sink = "Form1.BarMeter9"
        Wire15.SinkProperty = "Value"
        Wire15.Source = "Form1.NumericText9"
        Wire15.SourceGroup = 1
        Wire15.SourceProperty = "Value"
        Wire15.TriggerEvent = "DataReady"
        Wire15.Value = Nothing
        '
        'NumericText10
        '
        NumericText10.AllowDateTime = False
        NumericText10.AllowFormattedNumeric = False
        NumericText10.AllowHex = False
        NumericText10.AllowThrowExceptions = False
        NumericText10.BackColor = System.Drawing.Color.FromArgb(CType(192, Byte), CType(255, Byte), CType(192, Byte))
        NumericText10.BadInputBackColor = System.Drawing.Color.Yellow
        NumericText10.CancelBlock = False
        NumericText10.ControlIn = True
        NumericText10.ControlName = "NumericText10"
        NumericText10.FormName = "Form1"
        NumericText10.InputText = "0"
        NumericText10.Location = New System.Drawing.Point(680, 516)
        NumericText10.Name = "NumericText10"
        NumericText10.Namespace = Nothing
        NumericText10.OutputOnLostFocus = False
        NumericText10.SelectAllOnFocus = False
        NumericText10.Size = New System.Drawing.Size(40, 20)
        NumericText10.TalroRix_Tag = Nothing
        NumericText10.TabIndex = 25
        NumericText10.TabOnEnter = False
        NumericText10.Text = "0"
        NumericText10.Value = 0
        '
        'Wire16
        '
        Wire16.AllowThrowExceptions = False
        Wire16.Beep = False
        Wire16.CancelBlock = False
        Wire16.ControlName = "Wire16"
        Wire16.Enable = True
        Wire16.FormName = "Form1"
        Wire16.Namespace = ""
        Wire16.OneShotEnable = False
        Wire16.Sink = "Form1.BarMeter10"
        Wire16.SinkProperty = "Value"
        Wire16.Source = "Form1.NumericText10"
        Wire16.SourceGroup = 1
        Wire16.SourceProperty = "Value"
        Wire16.TriggerEvent = "DataReady"
        Wire16.Value = Nothing
        '
        'StripChart1
        '
        StripChart1.AllowThrowExceptions = False
        StripChart1.AutoScale = TalroRix.VI.AutoScale.None
        StripChart1.BackColor = System.Drawing.SystemColors.Control
        StripChart1.Border = TalroRix.VI.Border.Sunken
        StripChart1.BufferSize = 100000
        StripChart1.CancelBlock = False
        StripChart1.Caption = "1.Kanal"
        StripChart1.ControlIn = True
        StripChart1.ControlName = "StripChart1"
        StripChart1.ControlSurface = TalroRix.VI.ControlSurface.Analog
        StripChart1.DateTimeFormat = TalroRix.VI.StripChart.DateLabelFormat.File
        StripChart1.DateTimeMode = False
        StripChart1.DisplaySize = 100
        StripChart1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        StripChart1.ForeColor = System.Drawing.SystemColors.ControlText
        StripChart1.FormName = "Form1"
        StripChart1.Location = New System.Drawing.Point(8, 48)
        StripChart1.MajorGrid = New TalroRix.VI.Grid(True, System.Drawing.Color.Gray, System.Drawing.Drawing2D.DashStyle.Solid)
        StripChart1.MinorGrid = New TalroRix.VI.Grid(True, System.Drawing.Color.Gray, System.Drawing.Drawing2D.DashStyle.Solid)
        StripChart1.Name = "StripChart1"
        StripChart1.Namespace = Nothing
        StripChart1.PlotBackgroundColor = System.Drawing.Color.Linen
        StripChart1.Plots = New TalroRix.VI.Plot() {New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Red, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.RoyalBlue, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Purple, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Turquoise, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Magenta, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Aqua, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.CadetBlue, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.LightSlateGray, True)}
        StripChart1.Size = New System.Drawing.Size(232, 168)
        StripChart1.TalroRix_Tag = Nothing
        StripChart1.StepSize = 1
        StripChart1.TabIndex = 26
        StripChart1.XAxis = New TalroRix.VI.ScrollableAxis(2, 3, System.Drawing.Color.Red, System.Drawing.Color.Black, System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!), 1, "", TalroRix.VI.AxisPlacement.Horizontal)
        StripChart1.YAxis = New TalroRix.VI.Axis(0, 100, 4, 3, System.Drawing.Color.Red, System.Drawing.Color.Black, System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!), 1, "", TalroRix.VI.AxisPlacement.Left)
        '
        'StripChart2
        '
        StripChart2.AllowThrowExceptions = False
        StripChart2.AutoScale = TalroRix.VI.AutoScale.None
        StripChart2.BackColor = System.Drawing.SystemColors.Control
        StripChart2.Border = TalroRix.VI.Border.Sunken
        StripChart2.BufferSize = 100000
        StripChart2.CancelBlock = False
        StripChart2.Caption = "2.Kanal"
        StripChart2.ControlIn = True
        StripChart2.ControlName = "StripChart2"
        StripChart2.ControlSurface = TalroRix.VI.ControlSurface.Analog
        StripChart2.DateTimeFormat = TalroRix.VI.StripChart.DateLabelFormat.File
        StripChart2.DateTimeMode = False
        StripChart2.DisplaySize = 100
        StripChart2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        StripChart2.ForeColor = System.Drawing.SystemColors.ControlText
        StripChart2.FormName = "Form1"
        StripChart2.Location = New System.Drawing.Point(264, 48)
        StripChart2.MajorGrid = New TalroRix.VI.Grid(True, System.Drawing.Color.Gray, System.Drawing.Drawing2D.DashStyle.Solid)
        StripChart2.MinorGrid = New TalroRix.VI.Grid(True, System.Drawing.Color.Gray, System.Drawing.Drawing2D.DashStyle.Solid)
        StripChart2.Name = "StripChart2"
        StripChart2.Namespace = Nothing
        StripChart2.PlotBackgroundColor = System.Drawing.Color.Linen
        StripChart2.Plots = New TalroRix.VI.Plot() {New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Red, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.RoyalBlue, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Purple, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Turquoise, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Magenta, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Aqua, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.CadetBlue, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.LightSlateGray, True)}
        StripChart2.Size = New System.Drawing.Size(232, 168)
        StripChart2.TalroRix_Tag = Nothing
        StripChart2.StepSize = 1
        StripChart2.TabIndex = 27
        StripChart2.XAxis = New TalroRix.VI.ScrollableAxis(2, 3, System.Drawing.Color.Red, System.Drawing.Color.Black, System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!), 1, "", TalroRix.VI.AxisPlacement.Horizontal)
        StripChart2.YAxis = New TalroRix.VI.Axis(0, 100, 4, 3, System.Drawing.Color.Red, System.Drawing.Color.Black, System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!), 1, "", TalroRix.VI.AxisPlacement.Left)
        '
        'StripChart3
        '
        StripChart3.AllowThrowExceptions = False
        StripChart3.AutoScale = TalroRix.VI.AutoScale.None
        StripChart3.BackColor = System.Drawing.SystemColors.Control
        StripChart3.Border = TalroRix.VI.Border.Sunken
        StripChart3.BufferSize = 100000
        StripChart3.CancelBlock = False
        StripChart3.Caption = "3.Kanal"
        StripChart3.ControlIn = True
        StripChart3.ControlName = "StripChart3"
        StripChart3.ControlSurface = TalroRix.VI.ControlSurface.Analog
        StripChart3.DateTimeFormat = TalroRix.VI.StripChart.DateLabelFormat.File
        StripChart3.DateTimeMode = False
        StripChart3.DisplaySize = 100
        StripChart3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        StripChart3.ForeColor = System.Drawing.SystemColors.ControlText
        StripChart3.FormName = "Form1"
        StripChart3.Location = New System.Drawing.Point(520, 48)
        StripChart3.MajorGrid = New TalroRix.VI.Grid(True, System.Drawing.Color.Gray, System.Drawing.Drawing2D.DashStyle.Solid)
        StripChart3.MinorGrid = New TalroRix.VI.Grid(True, System.Drawing.Color.Gray, System.Drawing.Drawing2D.DashStyle.Solid)
        StripChart3.Name = "StripChart3"
        StripChart3.Namespace = Nothing
        StripChart3.PlotBackgroundColor = System.Drawing.Color.Linen
        StripChart3.Plots = New TalroRix.VI.Plot() {New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Red, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.RoyalBlue, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Purple, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Turquoise, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Magenta, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Aqua, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.CadetBlue, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.LightSlateGray, True)}
        StripChart3.Size = New System.Drawing.Size(232, 168)
        StripChart3.TalroRix_Tag = Nothing
        StripChart3.StepSize = 1
        StripChart3.TabIndex = 28
        StripChart3.XAxis = New TalroRix.VI.ScrollableAxis(2, 3, System.Drawing.Color.Red, System.Drawing.Color.Black, System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!), 1, "", TalroRix.VI.AxisPlacement.Horizontal)
        StripChart3.YAxis = New TalroRix.VI.Axis(0, 100, 4, 3, System.Drawing.Color.Red, System.Drawing.Color.Black, System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!), 1, "", TalroRix.VI.AxisPlacement.Left)
        '
        'StripChart4
        '
        StripChart4.AllowThrowExceptions = False
        StripChart4.AutoScale = TalroRix.VI.AutoScale.None
        StripChart4.BackColor = System.Drawing.SystemColors.Control
        StripChart4.Border = TalroRix.VI.Border.Sunken
        StripChart4.BufferSize = 100000
        StripChart4.CancelBlock = False
        StripChart4.Caption = "4.Kanal"
        StripChart4.ControlIn = True
        StripChart4.ControlName = "StripChart4"
        StripChart4.ControlSurface = TalroRix.VI.ControlSurface.Analog
        StripChart4.DateTimeFormat = TalroRix.VI.StripChart.DateLabelFormat.File
        StripChart4.DateTimeMode = False
        StripChart4.DisplaySize = 100
        StripChart4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        StripChart4.ForeColor = System.Drawing.SystemColors.ControlText
        StripChart4.FormName = "Form1"
        StripChart4.Location = New System.Drawing.Point(776, 48)
        StripChart4.MajorGrid = New TalroRix.VI.Grid(True, System.Drawing.Color.Gray, System.Drawing.Drawing2D.DashStyle.Solid)
        StripChart4.MinorGrid = New TalroRix.VI.Grid(True, System.Drawing.Color.Gray, System.Drawing.Drawing2D.DashStyle.Solid)
        StripChart4.Name = "StripChart4"
        StripChart4.Namespace = Nothing
        StripChart4.PlotBackgroundColor = System.Drawing.Color.Linen
        StripChart4.Plots = New TalroRix.VI.Plot() {New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Red, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.RoyalBlue, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Purple, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Turquoise, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Magenta, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Aqua, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.CadetBlue, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.LightSlateGray, True)}
        StripChart4.Size = New System.Drawing.Size(232, 168)
        StripChart4.TalroRix_Tag = Nothing
        StripChart4.StepSize = 1
        StripChart4.TabIndex = 29
        StripChart4.XAxis = New TalroRix.VI.ScrollableAxis(2, 3, System.Drawing.Color.Red, System.Drawing.Color.Black, System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!), 1, "", TalroRix.VI.AxisPlacement.Horizontal)
        StripChart4.YAxis = New TalroRix.VI.Axis(0, 100, 4, 3, System.Drawing.Color.Red, System.Drawing.Color.Black, System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!), 1, "", TalroRix.VI.AxisPlacement.Left)
        '
        'StripChart5
        '
        StripChart5.AllowThrowExceptions = False
        StripChart5.AutoScale = TalroRix.VI.AutoScale.None
        StripChart5.BackColor = System.Drawing.SystemColors.Control
        StripChart5.Border = TalroRix.VI.Border.Sunken
        StripChart5.BufferSize = 100000
        StripChart5.CancelBlock = False
        StripChart5.Caption = "5.Kanal"
        StripChart5.ControlIn = True
        StripChart5.ControlName = "StripChart5"
        StripChart5.ControlSurface = TalroRix.VI.ControlSurface.Analog
        StripChart5.DateTimeFormat = TalroRix.VI.StripChart.DateLabelFormat.File
        StripChart5.DateTimeMode = False
        StripChart5.DisplaySize = 100
        StripChart5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        StripChart5.ForeColor = System.Drawing.SystemColors.ControlText
        StripChart5.FormName = "Form1"
        StripChart5.Location = New System.Drawing.Point(8, 280)
        StripChart5.MajorGrid = New TalroRix.VI.Grid(True, System.Drawing.Color.Gray, System.Drawing.Drawing2D.DashStyle.Solid)
        StripChart5.MinorGrid = New TalroRix.VI.Grid(True, System.Drawing.Color.Gray, System.Drawing.Drawing2D.DashStyle.Solid)
        StripChart5.Name = "StripChart5"
        StripChart5.Namespace = Nothing
        StripChart5.PlotBackgroundColor = System.Drawing.Color.Linen
        StripChart5.Plots = New TalroRix.VI.Plot() {New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Red, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.RoyalBlue, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Purple, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Turquoise, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Magenta, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Aqua, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.CadetBlue, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.LightSlateGray, True)}
        StripChart5.Size = New System.Drawing.Size(232, 168)
        StripChart5.TalroRix_Tag = Nothing
        StripChart5.StepSize = 1
        StripChart5.TabIndex = 30
        StripChart5.XAxis = New TalroRix.VI.ScrollableAxis(2, 3, System.Drawing.Color.Red, System.Drawing.Color.Black, System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!), 1, "", TalroRix.VI.AxisPlacement.Horizontal)
        StripChart5.YAxis = New TalroRix.VI.Axis(0, 100, 4, 3, System.Drawing.Color.Red, System.Drawing.Color.Black, System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!), 1, "", TalroRix.VI.AxisPlacement.Left)
        '
        'StripChart6
        '
        StripChart6.AllowThrowExceptions = False
        StripChart6.AutoScale = TalroRix.VI.AutoScale.None
        StripChart6.BackColor = System.Drawing.SystemColors.Control
        StripChart6.Border = TalroRix.VI.Border.Sunken
        StripChart6.BufferSize = 100000
        StripChart6.CancelBlock = False
        StripChart6.Caption = "6.Kanal"
        StripChart6.ControlIn = True
        StripChart6.ControlName = "StripChart6"
        StripChart6.ControlSurface = TalroRix.VI.ControlSurface.Analog
        StripChart6.DateTimeFormat = TalroRix.VI.StripChart.DateLabelFormat.File
        StripChart6.DateTimeMode = False
        StripChart6.DisplaySize = 100
        StripChart6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        StripChart6.ForeColor = System.Drawing.SystemColors.ControlText
        StripChart6.FormName = "Form1"
        StripChart6.Location = New System.Drawing.Point(264, 280)
        StripChart6.MajorGrid = New TalroRix.VI.Grid(True, System.Drawing.Color.Gray, System.Drawing.Drawing2D.DashStyle.Solid)
        StripChart6.MinorGrid = New TalroRix.VI.Grid(True, System.Drawing.Color.Gray, System.Drawing.Drawing2D.DashStyle.Solid)
        StripChart6.Name = "StripChart6"
        StripChart6.Namespace = Nothing
        StripChart6.PlotBackgroundColor = System.Drawing.Color.Linen
        StripChart6.Plots = New TalroRix.VI.Plot() {New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Red, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.RoyalBlue, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Purple, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Turquoise, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Magenta, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Aqua, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.CadetBlue, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.LightSlateGray, True)}
        StripChart6.Size = New System.Drawing.Size(232, 168)
        StripChart6.TalroRix_Tag = Nothing
        StripChart6.StepSize = 1
        StripChart6.TabIndex = 31
        StripChart6.XAxis = New TalroRix.VI.ScrollableAxis(2, 3, System.Drawing.Color.Red, System.Drawing.Color.Black, System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!), 1, "", TalroRix.VI.AxisPlacement.Horizontal)
        StripChart6.YAxis = New TalroRix.VI.Axis(0, 100, 4, 3, System.Drawing.Color.Red, System.Drawing.Color.Black, System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!), 1, "", TalroRix.VI.AxisPlacement.Left)
        '
        'StripChart7
        '
        StripChart7.AllowThrowExceptions = False
        StripChart7.AutoScale = TalroRix.VI.AutoScale.None
        StripChart7.BackColor = System.Drawing.SystemColors.Control
        StripChart7.Border = TalroRix.VI.Border.Sunken
        StripChart7.BufferSize = 100000
        StripChart7.CancelBlock = False
        StripChart7.Caption = "7.Kanal"
        StripChart7.ControlIn = True
        StripChart7.ControlName = "StripChart7"
        StripChart7.ControlSurface = TalroRix.VI.ControlSurface.Analog
        StripChart7.DateTimeFormat = TalroRix.VI.StripChart.DateLabelFormat.File
        StripChart7.DateTimeMode = False
        StripChart7.DisplaySize = 100
        StripChart7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        StripChart7.ForeColor = System.Drawing.SystemColors.ControlText
        StripChart7.FormName = "Form1"
        StripChart7.Location = New System.Drawing.Point(520, 280)
        StripChart7.MajorGrid = New TalroRix.VI.Grid(True, System.Drawing.Color.Gray, System.Drawing.Drawing2D.DashStyle.Solid)
        StripChart7.MinorGrid = New TalroRix.VI.Grid(True, System.Drawing.Color.Gray, System.Drawing.Drawing2D.DashStyle.Solid)
        StripChart7.Name = "StripChart7"
        StripChart7.Namespace = Nothing
        StripChart7.PlotBackgroundColor = System.Drawing.Color.Linen
        StripChart7.Plots = New TalroRix.VI.Plot() {New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Red, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.RoyalBlue, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Purple, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Turquoise, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Magenta, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Aqua, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.CadetBlue, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.LightSlateGray, True)}
        StripChart7.Size = New System.Drawing.Size(232, 168)
        StripChart7.TalroRix_Tag = Nothing
        StripChart7.StepSize = 1
        StripChart7.TabIndex = 32
        StripChart7.XAxis = New TalroRix.VI.ScrollableAxis(2, 3, System.Drawing.Color.Red, System.Drawing.Color.Black, System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!), 1, "", TalroRix.VI.AxisPlacement.Horizontal)
        StripChart7.YAxis = New TalroRix.VI.Axis(0, 100, 4, 3, System.Drawing.Color.Red, System.Drawing.Color.Black, System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!), 1, "", TalroRix.VI.AxisPlacement.Left)
        '
        'StripChart8
        '
        StripChart8.AllowThrowExceptions = False
        StripChart8.AutoScale = TalroRix.VI.AutoScale.None
        StripChart8.BackColor = System.Drawing.SystemColors.Control
        StripChart8.Border = TalroRix.VI.Border.Sunken
        StripChart8.BufferSize = 100000
        StripChart8.CancelBlock = False
        StripChart8.Caption = "8.Kanal"
        StripChart8.ControlIn = True
        StripChart8.ControlName = "StripChart8"
        StripChart8.ControlSurface = TalroRix.VI.ControlSurface.Analog
        StripChart8.DateTimeFormat = TalroRix.VI.StripChart.DateLabelFormat.File
        StripChart8.DateTimeMode = False
        StripChart8.DisplaySize = 100
        StripChart8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        StripChart8.ForeColor = System.Drawing.SystemColors.ControlText
        StripChart8.FormName = "Form1"
        StripChart8.Location = New System.Drawing.Point(776, 280)
        StripChart8.MajorGrid = New TalroRix.VI.Grid(True, System.Drawing.Color.Gray, System.Drawing.Drawing2D.DashStyle.Solid)
        StripChart8.MinorGrid = New TalroRix.VI.Grid(True, System.Drawing.Color.Gray, System.Drawing.Drawing2D.DashStyle.Solid)
        StripChart8.Name = "StripChart8"
        StripChart8.Namespace = Nothing
        StripChart8.PlotBackgroundColor = System.Drawing.Color.Linen
        StripChart8.Plots = New TalroRix.VI.Plot() {New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Red, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.RoyalBlue, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Purple, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Turquoise, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Magenta, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Aqua, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.CadetBlue, True), New TalroRix.VI.Plot(1, System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.LightSlateGray, True)}
        StripChart8.Size = New System.Drawing.Size(232, 168)
        StripChart8.TalroRix_Tag = Nothing
        StripChart8.StepSize = 1
        StripChart8.TabIndex = 33
        StripChart8.XAxis = New TalroRix.VI.ScrollableAxis(2, 3, System.Drawing.Color.Red, System.Drawing.Color.Black, System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!), 1, "", TalroRix.VI.AxisPlacement.Horizontal)
        StripChart8.YAxis = New TalroRix.VI.Axis(0, 500, 4, 3, System.Drawing.Color.Red, System.Drawing.Color.Black, System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!), 1, "", TalroRix.VI.AxisPlacement.Left)
        '
        'Wire18
        '
        Wire18.AllowThrowExceptions = False
        Wire18.Beep = False
        Wire18.CancelBlock = False
        Wire18.ControlName = "Wire18"
        Wire18.Enable = True
        Wire18.FormName = "Form1"
        Wire18.Namespace = ""
        Wire18.OneShotEnable = False
        Wire18.Sink = "Form1.StripChart2"
        Wire18.SinkProperty = "Value"
        Wire18.Source = "Form1.NumericText2"
        Wire18.SourceGroup = 1
        Wire18.SourceProperty = "Value"
        Wire18.TriggerEvent = "DataReady"
        Wire18.Value = Nothing
        '
        'Wire19
        '
        Wire19.AllowThrowExceptions = False
        Wire19.Beep = False
        Wire19.CancelBlock = False
        Wire19.ControlName = "Wire19"
        Wire19.Enable = True
        Wire19.FormName = "Form1"
        Wire19.Namespace = ""
        Wire19.OneShotEnable = False
        Wire19.Sink = "Form1.StripChart3"
        Wire19.SinkProperty = "Value"
        Wire19.Source = "Form1.NumericText3"
        Wire19.SourceGroup = 1
        Wire19.SourceProperty = "Value"
        Wire19.TriggerEvent = "DataReady"
        Wire19.Value = Nothing
        '
        'Wire20
        '
        Wire20.AllowThrowExceptions = False
        Wire20.Beep = False
        Wire20.CancelBlock = False
        Wire20.ControlName = "Wire20"
        Wire20.Enable = True
        Wire20.FormName = "Form1"
        Wire20.Namespace = ""
        Wire20.OneShotEnable = False
        Wire20.Sink = "Form1.StripChart4"
        Wire20.SinkProperty = "Value"
        Wire20.Source = "Form1.NumericText4"
        Wire20.SourceGroup = 1
        Wire20.SourceProperty = "Value"
        Wire20.TriggerEvent = "DataReady"
        Wire20.Value = Nothing
        '
        'Wire21
        '
        Wire21.AllowThrowExceptions = False
        Wire21.Beep = False
        Wire21.CancelBlock = False
        Wire21.ControlName = "Wire21"
        Wire21.Enable = True
        Wire21.FormName = "Form1"
        Wire21.Namespace = ""
        Wire21.OneShotEnable = False
        Wire21.Sink = "Form1.StripChart5"
        Wire21.SinkProperty = "Value"
        Wire21.Source = "Form1.NumericText5"
        Wire21.SourceGroup = 1
        Wire21.SourceProperty = "Value"
        Wire21.TriggerEvent = "DataReady"
        Wire21.Value = Nothing
        '
        'Wire22
        '
        Wire22.AllowThrowExceptions = False
        Wire22.Beep = False
        Wire22.CancelBlock = False
        Wire22.ControlName = "Wire22"
        Wire22.Enable = True
        Wire22.FormName = "Form1"
        Wire22.Namespace = ""
        Wire22.OneShotEnable = False
        Wire22.Sink = "Form1.StripChart6"
        Wire22.SinkProperty = "Value"
        Wire22.Source = "Form1.NumericText6"
        Wire22.SourceGroup = 1
        Wire22.SourceProperty = "Value"
        Wire22.TriggerEvent = "DataReady"
        Wire22.Value = Nothing
        '
        'Wire23
        '
        Wire23.AllowThrowExceptions = False
        Wire23.Beep = False
        Wire23.CancelBlock = False
        Wire23.ControlName = "Wire23"
        Wire23.Enable = True
        Wire23.FormName = "Form1"
        Wire23.Namespace = ""
        Wire23.OneShotEnable = False
        Wire23.Sink = "Form1.StripChart7"
        Wire23.SinkProperty = "Value"
        Wire23.Source = "Form1.NumericText7"
        Wire23.SourceGroup = 1
        Wire23.SourceProperty = "Value"
        Wire23.TriggerEvent = "DataReady"
        Wire23.Value = Nothing
        '
        'Wire24
        '
        Wire24.AllowThrowExceptions = False
        Wire24.Beep = False
        Wire24.CancelBlock = False
        Wire24.ControlName = "Wire24"
        Wire24.Enable = True
        Wire24.FormName = "Form1"
        Wire24.Namespace = ""
        Wire24.OneShotEnable = False
        Wire24.Sink = "Form1.StripChart8"
        Wire24.SinkProperty = "Value"
        Wire24.Source = "Form1.NumericText8"
        Wire24.SourceGroup = 1
        Wire24.SourceProperty = "Value"
        Wire24.TriggerEvent = "DataReady"

    End Sub

#End Region
End Class
