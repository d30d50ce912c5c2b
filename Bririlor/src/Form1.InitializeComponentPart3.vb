Option Strict Off
Option Explicit On
Imports TalroRix.Sys
Imports TalroRix.Arrays
Imports TalroRix.Comm
Imports TalroRix.Files
Imports TalroRix.Strings
Imports TalroRix.UI
Imports TalroRix.VI
Imports TalroRix.Analysis
Imports TalroRix.RTEs
Imports TalroRix
Imports System.Data.OleDb

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Wire24.Value = Nothing
        '
        'StripChart9
        '
        StripChart9.AllowThrowExceptions = False
        StripChart9.AutoScale = TalroRix.VI.AutoScale.None
        StripChart9.BackColor = System.Drawing.SystemColors.Control
        StripChart9.Border = TalroRix.VI.Border.Lowered
        StripChart9.BufferSize = 100000
        StripChart9.CancelBlock = False
        StripChart9.Caption = "9.Kanal"
        StripChart9.ControlIn = True
        StripChart9.ControlName = "StripChart9"
        StripChart9.ControlSurface = TalroRix.VI.ControlSurface.Enabled
        StripChart9.DateTimeFormat = TalroRix.VI.StripChart.DateLabelFormat.None
        StripChart9.DateTimeMode = False
        StripChart9.DisplaySize = 100
        StripChart9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        StripChart9.ForeColor = System.Drawing.SystemColors.ControlText
        StripChart9.FormName = "Form1"
        StripChart9.Location = New System.Drawing.Point(264, 512)
        StripChart9.MajorGrid = New TalroRix.VI.Grid(True, System.Drawing.Color.Gray, System.Drawing.Drawing2D.DashStyle.Solid)
        StripChart9.MinorGrid = New TalroRix.VI.Grid(True, System.Drawing.Color.Gray, System.Drawing.Drawing2D.DashStyle.Solid)
        StripChart9.Name = "StripChart9"
        StripChart9.Namespace = Nothing
        StripChart9.PlotBackgroundColor = System.Drawing.Color.Linen
        StripChart9.Plots = New TalroRix.VI.Plot() {New TalroRix.VI.Plot(CType(1.0!, Single), System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Red, True), New TalroRix.VI.Plot(CType(1.0!, Single), System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.RoyalBlue, True), New TalroRix.VI.Plot(CType(1.0!, Single), System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Purple, True), New TalroRix.VI.Plot(CType(1.0!, Single), System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Turquoise, True), New TalroRix.VI.Plot(CType(1.0!, Single), System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Magenta, True), New TalroRix.VI.Plot(CType(1.0!, Single), System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Aqua, True), New TalroRix.VI.Plot(CType(1.0!, Single), System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.CadetBlue, True), New TalroRix.VI.Plot(CType(1.0!, Single), System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.LightSlateGray, True)}
        StripChart9.Size = New System.Drawing.Size(232, 168)
        StripChart9.TalroRix_Tag = Nothing
        StripChart9.StepSize = 1
        StripChart9.TabIndex = 34
        StripChart9.XAxis = New TalroRix.VI.ScrollableAxis(2, 3, System.Drawing.Color.Red, System.Drawing.Color.Black, System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!), 1, "", TalroRix.VI.AxisPlacement.Auto)
        StripChart9.YAxis = New TalroRix.VI.Axis(0, 500, 4, 3, System.Drawing.Color.Red, System.Drawing.Color.Black, System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!), 1, "", TalroRix.VI.AxisPlacement.Manual)
        '
        'StripChart10
        '
        StripChart10.AllowThrowExceptions = False
        StripChart10.AutoScale = TalroRix.VI.AutoScale.None
        StripChart10.BackColor = System.Drawing.SystemColors.Control
        StripChart10.Border = TalroRix.VI.Border.Lowered
        StripChart10.BufferSize = 100000
        StripChart10.CancelBlock = False
        StripChart10.Caption = "10.Kanal"
        StripChart10.ControlIn = True
        StripChart10.ControlName = "StripChart10"
        StripChart10.ControlSurface = TalroRix.VI.ControlSurface.Enabled
        StripChart10.DateTimeFormat = TalroRix.VI.StripChart.DateLabelFormat.None
        StripChart10.DateTimeMode = False
        StripChart10.DisplaySize = 100
        StripChart10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        StripChart10.ForeColor = System.Drawing.SystemColors.ControlText
        StripChart10.FormName = "Form1"
        StripChart10.Location = New System.Drawing.Point(520, 512)
        StripChart10.MajorGrid = New TalroRix.VI.Grid(True, System.Drawing.Color.Gray, System.Drawing.Drawing2D.DashStyle.Solid)
        StripChart10.MinorGrid = New TalroRix.VI.Grid(True, System.Drawing.Color.Gray, System.Drawing.Drawing2D.DashStyle.Solid)
        StripChart10.Name = "StripChart10"
        StripChart10.Namespace = Nothing
        StripChart10.PlotBackgroundColor = System.Drawing.Color.Linen
        StripChart10.Plots = New TalroRix.VI.Plot() {New TalroRix.VI.Plot(CType(1.0!, Single), System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Red, True), New TalroRix.VI.Plot(CType(1.0!, Single), System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.RoyalBlue, True), New TalroRix.VI.Plot(CType(1.0!, Single), System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Purple, True), New TalroRix.VI.Plot(CType(1.0!, Single), System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Turquoise, True), New TalroRix.VI.Plot(CType(1.0!, Single), System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Magenta, True), New TalroRix.VI.Plot(CType(1.0!, Single), System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.Aqua, True), New TalroRix.VI.Plot(CType(1.0!, Single), System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.CadetBlue, True), New TalroRix.VI.Plot(CType(1.0!, Single), System.Drawing.Drawing2D.DashStyle.Solid, System.Drawing.Color.LightSlateGray, True)}
        StripChart10.Size = New System.Drawing.Size(232, 168)
        StripChart10.TalroRix_Tag = Nothing
        StripChart10.StepSize = 1
        StripChart10.TabIndex = 35
        StripChart10.XAxis = New TalroRix.VI.ScrollableAxis(2, 3, System.Drawing.Color.Red, System.Drawing.Color.Black, System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!), 1, "", TalroRix.VI.AxisPlacement.Auto)
        StripChart10.YAxis = New TalroRix.VI.Axis(0, 500, 4, 3, System.Drawing.Color.Red, System.Drawing.Color.Black, System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!), 1, "", TalroRix.VI.AxisPlacement.Manual)
        '
        'Wire25
        '
        Wire25.AllowThrowExceptions = False
        Wire25.Beep = False
        Wire25.CancelBlock = False
        Wire25.ControlName = "Wire25"
        Wire25.Enable = True
        Wire25.FormName = "Form1"
        Wire25.Namespace = ""
        Wire25.OneShotEnable = False
        Wire25.Sink = "Form1.StripChart9"
        Wire25.SinkProperty = "Value"
        Wire25.Source = "Form1.NumericText9"
        Wire25.SourceGroup = 1
        Wire25.SourceProperty = "Value"
        Wire25.TriggerEvent = "DataReady"
        Wire25.Value = Nothing
        '
        'Wire26
        '
        Wire26.AllowThrowExceptions = False
        Wire26.Beep = False
        Wire26.CancelBlock = False
        Wire26.ControlName = "Wire26"
        Wire26.Enable = True
        Wire26.FormName = "Form1"
        Wire26.Namespace = ""
        Wire26.OneShotEnable = False
        Wire26.Sink = "Form1.StripChart10"
        Wire26.SinkProperty = "Value"
        Wire26.Source = "Form1.NumericText10"
        Wire26.SourceGroup = 1
        Wire26.SourceProperty = "Value"
        Wire26.TriggerEvent = "DataReady"
        Wire26.Value = Nothing
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(214, 51)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(22, 22)
        Me.PictureBox1.TabIndex = 36
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(726, 515)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(22, 22)
        Me.PictureBox2.TabIndex = 37
        Me.PictureBox2.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(470, 515)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(22, 22)
        Me.PictureBox3.TabIndex = 38
        Me.PictureBox3.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(982, 283)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(22, 22)
        Me.PictureBox4.TabIndex = 39
        Me.PictureBox4.TabStop = False
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(726, 283)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(22, 22)
        Me.PictureBox5.TabIndex = 40
        Me.PictureBox5.TabStop = False
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(470, 283)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(22, 22)
        Me.PictureBox6.TabIndex = 41
        Me.PictureBox6.TabStop = False
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(214, 283)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(22, 22)
        Me.PictureBox7.TabIndex = 42
        Me.PictureBox7.TabStop = False
        '
        'PictureBox8
        '
        Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.PictureBox8.Location = New System.Drawing.Point(982, 51)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(22, 22)
        Me.PictureBox8.TabIndex = 43
        Me.PictureBox8.TabStop = False
        '
        'PictureBox9
        '
        Me.PictureBox9.Image = CType(resources.GetObject("PictureBox9.Image"), System.Drawing.Image)
        Me.PictureBox9.Location = New System.Drawing.Point(470, 51)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(22, 22)
        Me.PictureBox9.TabIndex = 44
        Me.PictureBox9.TabStop = False
        '
        'PictureBox10
        '
        Me.PictureBox10.Image = CType(resources.GetObject("PictureBox10.Image"), System.Drawing.Image)
        Me.PictureBox10.Location = New System.Drawing.Point(726, 51)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(22, 22)
        Me.PictureBox10.TabIndex = 45
        Me.PictureBox10.TabStop = False
        '
        'Button2
        '
        Button2.AllowThrowExceptions = False
        Button2.CancelBlock = False
        Button2.ControlIn = True
        Button2.ControlName = "Button2"
        Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Button2.FormName = "Form1"
        Button2.Location = New System.Drawing.Point(693, 10)
        Button2.Name = "Button2"
        Button2.Namespace = Nothing
        Button2.Size = New System.Drawing.Size(61, 33)
        Button2.TalroRix_Tag = Nothing
        Button2.TabIndex = 46
        Button2.Text = "Grafikleri Temizle"
        Button2.Value = True
        '
        'Wire28
        '
        Wire28.AllowThrowExceptions = False
        Wire28.Beep = False
        Wire28.CancelBlock = False
        Wire28.ControlName = "Wire28"
        Wire28.Enable = True
        Wire28.FormName = "Form1"
        Wire28.Namespace = ""
        Wire28.OneShotEnable = False
        Wire28.Sink = "Form1.StripChart1"
        Wire28.SinkProperty = "Reset"
        Wire28.Source = "Form1.Button2"
        Wire28.SourceGroup = 1
        Wire28.SourceProperty = "Value"
        Wire28.TriggerEvent = "DataReady"
        Wire28.Value = Nothing
        '
        'Wire29
        '
        Wire29.AllowThrowExceptions = False
        Wire29.Beep = False
        Wire29.CancelBlock = False
        Wire29.ControlName = "Wire29"
        Wire29.Enable = True
        Wire29.FormName = "Form1"
        Wire29.Namespace = ""
        Wire29.OneShotEnable = False
        Wire29.Sink = "Form1.StripChart3"
        Wire29.SinkProperty = "Reset"
        Wire29.Source = "Form1.Button2"
        Wire29.SourceGroup = 1
        Wire29.SourceProperty = "Value"
        Wire29.TriggerEvent = "DataReady"
        Wire29.Value = Nothing
        '
        'Wire30
        '
        Wire30.AllowThrowExceptions = False
        Wire30.Beep = False
        Wire30.CancelBlock = False
        Wire30.ControlName = "Wire30"
        Wire30.Enable = True
        Wire30.FormName = "Form1"
        Wire30.Namespace = ""
        Wire30.OneShotEnable = False
        Wire30.Sink = "Form1.StripChart2"
        Wire30.SinkProperty = "Reset"
        Wire30.Source = "Form1.Button2"
        Wire30.SourceGroup = 1
        Wire30.SourceProperty = "Value"
        Wire30.TriggerEvent = "DataReady"
        Wire30.Value = Nothing
        '
        'Wire31
        '
        Wire31.AllowThrowExceptions = False
        Wire31.Beep = False
        Wire31.CancelBlock = False
        Wire31.ControlName = "Wire31"
        Wire31.Enable = True
        Wire31.FormName = "Form1"
        Wire31.Namespace = ""
        Wire31.OneShotEnable = False
        Wire31.Sink = "Form1.StripChart5"
        Wire31.SinkProperty = "Reset"
        Wire31.Source = "Form1.Button2"
        Wire31.SourceGroup = 1
        Wire31.SourceProperty = "Value"
        Wire31.TriggerEvent = "DataReady"
        Wire31.Value = Nothing
        '
        'Wire32
        '
        Wire32.AllowThrowExceptions = False
        Wire32.Beep = False
        Wire32.CancelBlock = False
        Wire32.ControlName = "Wire32"
        Wire32.Enable = True
        Wire32.FormName = "Form1"
        Wire32.Namespace = ""
        Wire32.OneShotEnable = False
        Wire32.Sink = "Form1.StripChart4"
        Wire32.SinkProperty = "Reset"
        Wire32.Source = "Form1.Button2"
        Wire32.SourceGroup = 1
        Wire32.SourceProperty = "Value"
        Wire32.TriggerEvent = "DataReady"
        Wire32.Value = Nothing
        '
        'Wire33
        '
        Wire33.AllowThrowExceptions = False
        Wire33.Beep = False
        Wire33.CancelBlock = False
        Wire33.ControlName = "Wire33"
        Wire33.Enable = True
        Wire33.FormName = "Form1"
        Wire33.Namespace = ""
        Wire33.OneShotEnable = False
        Wire33.Sink = "Form1.StripChart6"
        Wire33.SinkProperty = "Reset"
        Wire33.Source = "Form1.Button2"
        Wire33.SourceGroup = 1
        Wire33.SourceProperty = "Value"
        Wire33.TriggerEvent = "DataReady"
        Wire33.Value = Nothing
        '
        'Wire34
        '
        Wire34.AllowThrowExceptions = False
        Wire34.Beep = False
        Wire34.CancelBlock = False
        Wire34.ControlName = "Wire34"
        Wire34.Enable = True
        Wire34.FormName = "Form1"
        Wire34.Namespace = ""
        Wire34.OneShotEnable = False
        Wire34.Sink = "Form1.StripChart7"
        Wire34.SinkProperty = "Reset"
        Wire34.Source = "Form1.Button2"
        Wire34.SourceGroup = 1
        Wire34.SourceProperty = "Value"
        Wire34.TriggerEvent = "DataReady"
        Wire34.Value = Nothing
        '
        'Wire35
        '
        Wire35.AllowThrowExceptions = False
        Wire35.Beep = False
        Wire35.CancelBlock = False
        Wire35.ControlName = "Wire35"
        Wire35.Enable = True
        Wire35.FormName = "Form1"
        Wire35.Namespace = ""
        Wire35.OneShotEnable = False
        Wire35.Sink = "Form1.StripChart8"
        Wire35.SinkProperty = "Reset"
        Wire35.Source = "Form1.Button2"
        Wire35.SourceGroup = 1
        Wire35.SourceProperty = "Value"
        Wire35.TriggerEvent = "DataReady"
        Wire35.Value = Nothing
        '
        'Wire36
        '
        Wire36.AllowThrowExceptions = False
        Wire36.Beep = False
        Wire36.CancelBlock = False
        Wire36.ControlName = "Wire36"
        Wire36.Enable = True
        Wire36.FormName = "Form1"
        Wire36.Namespace = ""
        Wire36.OneShotEnable = False
        Wire36.Sink = "Form1.StripChart9"
        Wire36.SinkProperty = "Reset"
        Wire36.Source = "Form1.Button2"
        Wire36.SourceGroup = 1
        Wire36.SourceProperty = "Value"
        Wire36.TriggerEvent = "DataReady"
        Wire36.Value = Nothing
        '
        'Wire37
        '
        Wire37.AllowThrowExceptions = False
        Wire37.Beep = False
        Wire37.CancelBlock = False
        Wire37.ControlName = "Wire37"
        Wire37.Enable = True
        Wire37.FormName = "Form1"
        Wire37.Namespace = ""
        Wire37.OneShotEnable = False
        Wire37.Sink = "Form1.StripChart10"
        Wire37.SinkProperty = "Reset"
        Wire37.Source = "Form1.Button2"
        Wire37.SourceGroup = 1
        Wire37.SourceProperty = "Value"
        Wire37.TriggerEvent = "DataReady"
        Wire37.Value = Nothing
        '
        'HScrollBar1
        '
        HScrollBar1.AllowThrowExceptions = False
        HScrollBar1.CancelBlock = False
        HScrollBar1.ControlIn = True
        HScrollBar1.ControlName = ""
        HScrollBar1.FormName = ""
        HScrollBar1.InputValue = 0
        HScrollBar1.Location = New System.Drawing.Point(0, 0)
        HScrollBar1.Name = "HScrollBar1"
        HScrollBar1.Namespace = Nothing
        HScrollBar1.OutputOnDrag = False
        HScrollBar1.TalroRix_Tag = Nothing
        HScrollBar1.TabIndex = 0
        '
        'AppendArray1
        '
        AppendArray1.AllowThrowExceptions = False
        AppendArray1.CancelBlock = False
        AppendArray1.ClearOnOutput = True
        AppendArray1.ControlIn = True
        AppendArray1.ControlName = "AppendArray1"
        AppendArray1.FillValue = Nothing
        AppendArray1.FormName = "Form1"
        AppendArray1.Namespace = Nothing
        AppendArray1.TalroRix_Tag = Nothing
        '
        'WriteFile1
        '
        WriteFile1.AllowThrowExceptions = False
        WriteFile1.CancelBlock = False
        WriteFile1.ControlIn = True
        WriteFile1.ControlName = "WriteFile1"
        WriteFile1.Delimiter = ""
        WriteFile1.FileName = "c:\kanal_1.txt"
        WriteFile1.FormName = "Form1"
        WriteFile1.Header = ""
        WriteFile1.MaxLinesPerFile = 0
        WriteFile1.Namespace = Nothing
        WriteFile1.Precision = 3
        WriteFile1.ReplaceExisting = TalroRix.Sys.REPLACE_OPTIONS.NoReplace
        WriteFile1.TalroRix_Tag = Nothing
        WriteFile1.Value = Nothing
        WriteFile1.WarnOnOverwrite = False
        '
        'Button4
        '
        Button4.AllowThrowExceptions = False
        Button4.CancelBlock = False
        Button4.ControlIn = True
        Button4.ControlName = "Button4"
        Button4.Enabled = False
        Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Button4.FormName = "Form1"
        Button4.Location = New System.Drawing.Point(513, 10)
        Button4.Name = "Button4"
        Button4.Namespace = Nothing
        Button4.Size = New System.Drawing.Size(51, 33)
        Button4.TalroRix_Tag = Nothing
        Button4.TabIndex = 51
        Button4.Text = "Kaydet"
        Button4.Value = True
        '
        'Wire38
        '
        Wire38.AllowThrowExceptions = False
        Wire38.Beep = False
        Wire38.CancelBlock = False
        Wire38.ControlName = "Wire38"
        Wire38.Enable = True
        Wire38.FormName = "Form1"
        Wire38.Namespace = ""
        Wire38.OneShotEnable = False
        Wire38.Sink = "Form1.WriteFile1"
        Wire38.SinkProperty = "Value"
        Wire38.Source = "Form1.AppendArray1"
        Wire38.SourceGroup = 1
        Wire38.SourceProperty = "OutputArray"
        Wire38.TriggerEvent = "StatusReady"
        Wire38.Value = Nothing
        '
        'Wire40
        '
        Wire40.AllowThrowExceptions = False
        Wire40.Beep = False
        Wire40.CancelBlock = False
        Wire40.ControlName = "Wire40"
        Wire40.Enable = True
        Wire40.FormName = "Form1"
        Wire40.Namespace = ""
        Wire40.OneShotEnable = False
        Wire40.Sink = "Form1.AppendArray1"
        Wire40.SinkProperty = "ControlIn"
        Wire40.Source = "Form1.Button4"
        Wire40.SourceGroup = 1
        Wire40.SourceProperty = "Value"
        Wire40.TriggerEvent = "DataReady"
        Wire40.Value = Nothing
        '
        'Wire41
        '
        Wire41.AllowThrowExceptions = False
        Wire41.Beep = False
        Wire41.CancelBlock = False
        Wire41.ControlName = "Wire41"
        Wire41.Enable = True
        Wire41.FormName = "Form1"
        Wire41.Namespace = ""
        Wire41.OneShotEnable = False
        Wire41.Sink = "Form1.WriteFile1"
        Wire41.SinkProperty = "ControlIn"
        Wire41.Source = "Form1.AppendArray1"
        Wire41.SourceGroup = 999
        Wire41.SourceProperty = ""
        Wire41.TriggerEvent = "ControlOut"
        Wire41.Value = Nothing
        '
        'WriteFile2
        '
        WriteFile2.AllowThrowExceptions = False
        WriteFile2.CancelBlock = False
        WriteFile2.ControlIn = True
        WriteFile2.ControlName = "WriteFile2"
        WriteFile2.Delimiter = ""
        WriteFile2.FileName = "c:\kanal_2.txt"
        WriteFile2.FormName = "Form1"
        WriteFile2.Header = ""
        WriteFile2.MaxLinesPerFile = 0
        WriteFile2.Namespace = Nothing
        WriteFile2.Precision = 3
        WriteFile2.ReplaceExisting = TalroRix.Sys.REPLACE_OPTIONS.NoReplace
        WriteFile2.TalroRix_Tag = Nothing
        WriteFile2.Value = Nothing
        WriteFile2.WarnOnOverwrite = False
        '
        'AppendArray3
        '
        AppendArray3.AllowThrowExceptions = False
        AppendArray3.CancelBlock = False
        AppendArray3.ClearOnOutput = True
        AppendArray3.ControlIn = True
        AppendArray3.ControlName = "AppendArray3"
        AppendArray3.FillValue = Nothing
        AppendArray3.FormName = "Form1"
        AppendArray3.Namespace = Nothing
        AppendArray3.TalroRix_Tag = Nothing
        '
        'Wire42
        '
        Wire42.AllowThrowExceptions = False
        Wire42.Beep = False
        Wire42.CancelBlock = False
        Wire42.ControlName = "Wire42"
        Wire42.Enable = True
        Wire42.FormName = "Form1"
        Wire42.Namespace = ""
        Wire42.OneShotEnable = False
        Wire42.Sink = "Form1.WriteFile2"
        Wire42.SinkProperty = "Value"
        Wire42.Source = "Form1.AppendArray3"
        Wire42.SourceGroup = 1
        Wire42.SourceProperty = "OutputArray"
        Wire42.TriggerEvent = "StatusReady"
        Wire42.Value = Nothing
        '
        'Wire43
        '
        Wire43.AllowThrowExceptions = False
        Wire43.Beep = False
        Wire43.CancelBlock = False
        Wire43.ControlName = "Wire43"
        Wire43.Enable = True
        Wire43.FormName = "Form1"
        Wire43.Namespace = ""
        Wire43.OneShotEnable = False
        Wire43.Sink = "Form1.WriteFile2"
        Wire43.SinkProperty = "ControlIn"
        Wire43.Source = "Form1.AppendArray3"
        Wire43.SourceGroup = 999
        Wire43.SourceProperty = ""
        Wire43.TriggerEvent = "ControlOut"
        Wire43.Value = Nothing
        '
        'WriteFile3
        '
        WriteFile3.AllowThrowExceptions = False
        WriteFile3.CancelBlock = False
        WriteFile3.ControlIn = True
        WriteFile3.ControlName = "WriteFile3"
        WriteFile3.Delimiter = ""
        WriteFile3.FileName = "c:\kanal_3.txt"
        WriteFile3.FormName = "Form1"
        WriteFile3.Header = ""
        WriteFile3.MaxLinesPerFile = 0
        WriteFile3.Namespace = Nothing
        WriteFile3.Precision = 3
        WriteFile3.ReplaceExisting = TalroRix.Sys.REPLACE_OPTIONS.NoReplace
        WriteFile3.TalroRix_Tag = Nothing
        WriteFile3.Value = Nothing
        WriteFile3.WarnOnOverwrite = False
        '
        'AppendArray4
        '
        AppendArray4.AllowThrowExceptions = False
        AppendArray4.CancelBlock = False
        AppendArray4.ClearOnOutput = True
        AppendArray4.ControlIn = True
        AppendArray4.ControlName = "AppendArray4"
        AppendArray4.FillValue = Nothing
        AppendArray4.FormName = "Form1"
        AppendArray4.Namespace = Nothing
        AppendArray4.TalroRix_Tag = Nothing
        '
        'Wire44
        '
        Wire44.AllowThrowExceptions = False
        Wire44.Beep = False
        Wire44.CancelBlock = False
        Wire44.ControlName = "Wire44"
        Wire44.Enable = True
        Wire44.FormName = "Form1"
        Wire44.Namespace = ""
        Wire44.OneShotEnable = False
        Wire44.Sink = "Form1.WriteFile3"
        Wire44.SinkProperty = "ControlIn"
        Wire44.Source = "Form1.AppendArray4"
        Wire44.SourceGroup = 999
        Wire44.SourceProperty = ""
        Wire44.TriggerEvent = "ControlOut"
        Wire44.Value = Nothing
        '
        'WriteFile4
        '
        WriteFile4.AllowThrowExceptions = False
        WriteFile4.CancelBlock = False
        WriteFile4.ControlIn = True
        WriteFile4.ControlName = "WriteFile4"
        WriteFile4.Delimiter = ""
        WriteFile4.FileName = "c:\kanal_4.txt"
        WriteFile4.FormName = "Form1"
        WriteFile4.Header = ""
        WriteFile4.MaxLinesPerFile = 0
        WriteFile4.Namespace = Nothing
        WriteFile4.Precision = 3
        WriteFile4.ReplaceExisting = TalroRix.Sys.REPLACE_OPTIONS.NoReplace
        WriteFile4.TalroRix_Tag = Nothing
        WriteFile4.Value = Nothing
        WriteFile4.WarnOnOverwrite = False
        '
        'AppendArray5
        '
        AppendArray5.AllowThrowExceptions = False
        AppendArray5.CancelBlock = False
        AppendArray5.ClearOnOutput = True
        AppendArray5.ControlIn = True
        AppendArray5.ControlName = "AppendArray5"
        AppendArray5.FillValue = Nothing
        AppendArray5.FormName = "Form1"
        AppendArray5.Namespace = Nothing
        AppendArray5.TalroRix_Tag = Nothing
        '
        'Wire45
        '
        Wire45.AllowThrowExceptions = False
        Wire45.Beep = False
        Wire45.CancelBlock = False
        Wire45.ControlName = "Wire45"
        Wire45.Enable = True
        Wire45.FormName = "Form1"
        Wire45.Namespace = ""
        Wire45.OneShotEnable = False
        Wire45.Sink = "Form1.WriteFile4"
        Wire45.SinkProperty = "ControlIn"
        Wire45.Source = "Form1.AppendArray5"
        Wire45.SourceGroup = 999
        Wire45.SourceProperty = ""
        Wire45.TriggerEvent = "ControlOut"
        Wire45.Value = Nothing
        '
        'WriteFile5
        '
        WriteFile5.AllowThrowExceptions = False
        WriteFile5.CancelBlock = False
        WriteFile5.ControlIn = True
        WriteFile5.ControlName = "WriteFile5"
        WriteFile5.Delimiter = ""
        WriteFile5.FileName = "c:\kanal_5.txt"
        WriteFile5.FormName = "Form1"
        WriteFile5.Header = ""
        WriteFile5.MaxLinesPerFile = 0
        WriteFile5.Namespace = Nothing
        WriteFile5.Precision = 3
        WriteFile5.ReplaceExisting = TalroRix.Sys.REPLACE_OPTIONS.NoReplace
        WriteFile5.TalroRix_Tag = Nothing
        WriteFile5.Value = Nothing
        WriteFile5.WarnOnOverwrite = False
        '
        'AppendArray6
        '
        AppendArray6.AllowThrowExceptions = False
        AppendArray6.CancelBlock = False
        AppendArray6.ClearOnOutput = True
        AppendArray6.ControlIn = True
        AppendArray6.ControlName = "AppendArray6"
        AppendArray6.FillValue = Nothing
        AppendArray6.FormName = "Form1"
        AppendArray6.Namespace = Nothing
        AppendArray6.TalroRix_Tag = Nothing
        '
        'Wire46
        '
        Wire46.AllowThrowExceptions = False
        Wire46.Beep = False
        Wire46.CancelBlock = False
        Wire46.ControlName = "Wire46"
        Wire46.Enable = True
        Wire46.FormName = "Form1"
        Wire46.Namespace = ""
        Wire46.OneShotEnable = False
        Wire46.Sink = "Form1.WriteFile5"
        Wire46.SinkProperty = "ControlIn"
        Wire46.Source = "Form1.AppendArray6"
        Wire46.SourceGroup = 999
        Wire46.SourceProperty = ""
        Wire46.TriggerEvent = "ControlOut"
        Wire46.Value = Nothing
        '
        'WriteFile6
        '
        WriteFile6.AllowThrowExceptions = False
        WriteFile6.CancelBlock = False
        WriteFile6.ControlIn = True
        WriteFile6.ControlName = "WriteFile6"
        WriteFile6.Delimiter = ""
        WriteFile6.FileName = "c:\kanal_6.txt"
        WriteFile6.FormName = "Form1"
        WriteFile6.Header = ""
        WriteFile6.MaxLinesPerFile = 0
        WriteFile6.Namespace = Nothing
        WriteFile6.Precision = 3
        WriteFile6.ReplaceExisting = TalroRix.Sys.REPLACE_OPTIONS.NoReplace
        WriteFile6.TalroRix_Tag = Nothing
        WriteFile6.Value = Nothing
        WriteFile6.WarnOnOverwrite = False
        '
        'AppendArray7
        '
        AppendArray7.AllowThrowExceptions = False
        AppendArray7.CancelBlock = False
        AppendArray7.ClearOnOutput = True
        AppendArray7.ControlIn = True
        AppendArray7.ControlName = "AppendArray7"
        AppendArray7.FillValue = Nothing
        AppendArray7.FormName = "Form1"
        AppendArray7.Namespace = Nothing
        AppendArray7.TalroRix_Tag = Nothing
        '
        'Wire47
        '
        Wire47.AllowThrowExceptions = False
        Wire47.Beep = False
        Wire47.CancelBlock = False
        Wire47.ControlName = "Wire47"
        Wire47.Enable = True
        Wire47.FormName = "Form1"
        Wire47.Namespace = ""
        Wire47.OneShotEnable = False
        Wire47.Sink = "Form1.WriteFile6"
        Wire47.SinkProperty = "ControlIn"
        Wire47.Source = "Form1.AppendArray7"
        Wire47.SourceGroup = 999
        Wire47.SourceProperty = ""
        Wire47.TriggerEvent = "ControlOut"
        Wire47.Value = Nothing
        '
        'WriteFile7
        '
        WriteFile7.AllowThrowExceptions = False
        WriteFile7.CancelBlock = False
        WriteFile7.ControlIn = True
        WriteFile7.ControlName = "WriteFile7"
        WriteFile7.Delimiter = ""
        WriteFile7.FileName = "c:\kanal_7.txt"
        WriteFile7.FormName = "Form1"
        WriteFile7.Header = ""
        WriteFile7.MaxLinesPerFile = 0
        WriteFile7.Namespace = Nothing
        WriteFile7.Precision = 3
        WriteFile7.ReplaceExisting = TalroRix.Sys.REPLACE_OPTIONS.NoReplace
        WriteFile7.TalroRix_Tag = Nothing
        WriteFile7.Value = Nothing
        WriteFile7.WarnOnOverwrite = False
        '
        'AppendArray8
        '
        AppendArray8.AllowThrowExceptions = False
        AppendArray8.CancelBlock = False
        AppendArray8.ClearOnOutput = True
        AppendArray8.ControlIn = True
        AppendArray8.ControlName = "AppendArray8"
        AppendArray8.FillValue = Nothing
        AppendArray8.FormName = "Form1"
        AppendArray8.Namespace = Nothing
        AppendArray8.TalroRix_Tag = Nothing
        '
        'Wire48
        '
        Wire48.AllowThrowExceptions = False
        Wire48.Beep = False
        Wire48.CancelBlock = False
        Wire48.ControlName = "Wire48"
        Wire48.Enable = True
        Wire48.FormName = "Form1"
        Wire48.Namespace = ""
        Wire48.OneShotEnable = False
        Wire48.Sink = "Form1.WriteFile7"
        Wire48.SinkProperty = "ControlIn"
        Wire48.Source = "Form1.AppendArray8"
        Wire48.SourceGroup = 999
        Wire48.SourceProperty = ""
        Wire48.TriggerEvent = "ControlOut"
        Wire48.Value = Nothing
        '
        'WriteFile8
        '
        WriteFile8.AllowThrowExceptions = False
        WriteFile8.CancelBlock = False
        WriteFile8.ControlIn = True
        WriteFile8.ControlName = "WriteFile8"
        WriteFile8.Delimiter = ""
        WriteFile8.FileName = "c:\kanal_8.txt"
        WriteFile8.FormName = "Form1"
        WriteFile8.Header = ""
        WriteFile8.MaxLinesPerFile = 0
        WriteFile8.Namespace = Nothing
        WriteFile8.Precision = 3
        WriteFile8.ReplaceExisting = TalroRix.Sys.REPLACE_OPTIONS.NoReplace
        WriteFile8.TalroRix_Tag = Nothing
        WriteFile8.Value = Nothing
        WriteFile8.WarnOnOverwrite = False
        '
        'AppendArray9
        '
        AppendArray9.AllowThrowExceptions = False
        AppendArray9.CancelBlock = False
        AppendArray9.ClearOnOutput = True
        AppendArray9.ControlIn = True
        AppendArray9.ControlName = "AppendArray9"
        AppendArray9.FillValue = Nothing
        AppendArray9.FormName = "Form1"
        AppendArray9.Namespace = Nothing
        AppendArray9.TalroRix_Tag = Nothing
        '
        'Wire49
        '
        Wire49.AllowThrowExceptions = False
        Wire49.Beep = False
        Wire49.CancelBlock = False
        Wire49.ControlName = "Wire49"
        Wire49.Enable = True
        Wire49.FormName = "Form1"
        Wire49.Namespace = ""
        Wire49.OneShotEnable = False
        Wire49.Sink = "Form1.WriteFile8"
        Wire49.SinkProperty = "ControlIn"
        Wire49.Source = "Form1.AppendArray9"
        Wire49.SourceGroup = 999
        Wire49.SourceProperty = ""
        Wire49.TriggerEvent = "ControlOut"
        Wire49.Value = Nothing
        '
        'WriteFile9
        '
        WriteFile9.AllowThrowExceptions = False
        WriteFile9.CancelBlock = False
        WriteFile9.ControlIn = True
        WriteFile9.ControlName = "WriteFile9"
        WriteFile9.Delimiter = ""
        WriteFile9.FileName = "c:\kanal_9.txt"
        WriteFile9.FormName = "Form1"
        WriteFile9.Header = ""
        WriteFile9.MaxLinesPerFile = 0
        WriteFile9.Namespace = Nothing
        WriteFile9.Precision = 3
        WriteFile9.ReplaceExisting = TalroRix.Sys.REPLACE_OPTIONS.NoReplace
        WriteFile9.TalroRix_Tag = Nothing
        WriteFile9.Value = Nothing
        WriteFile9.WarnOnOverwrite = False
        '
        'AppendArray10
        '
        AppendArray10.AllowThrowExceptions = False
        AppendArray10.CancelBlock = False
        AppendArray10.ClearOnOutput = True
        AppendArray10.ControlIn = True
        AppendArray10.ControlName = "AppendArray10"
        AppendArray10.FillValue = Nothing
        AppendArray10.FormName = "Form1"
        AppendArray10.Namespace = Nothing
        AppendArray10.TalroRix_Tag = Nothing
        '
        'Wire50
        '
        Wire50.AllowThrowExceptions = False
        Wire50.Beep = False
        Wire50.CancelBlock = False
        Wire50.ControlName = "Wire50"
        Wire50.Enable = True
        Wire50.FormName = "Form1"
        Wire50.Namespace = ""
        Wire50.OneShotEnable = False
        Wire50.Sink = "Form1.WriteFile9"
        Wire50.SinkProperty = "ControlIn"
        Wire50.Source = "Form1.AppendArray10"
        Wire50.SourceGroup = 999
        Wire50.SourceProperty = ""
        Wire50.TriggerEvent = "ControlOut"
        Wire50.Value = Nothing
        '
        'WriteFile10
        '
        WriteFile10.AllowThrowExceptions = False
        WriteFile10.CancelBlock = False
        WriteFile10.ControlIn = True
        WriteFile10.ControlName = "WriteFile10"
        WriteFile10.Delimiter = ""
        WriteFile10.FileName = "c:\kanal_10.txt"
        WriteFile10.FormName = "Form1"
        WriteFile10.Header = ""
        WriteFile10.MaxLinesPerFile = 0
        WriteFile10.Namespace = Nothing
        WriteFile10.Precision = 3
        WriteFile10.ReplaceExisting = TalroRix.Sys.REPLACE_OPTIONS.NoReplace
        WriteFile10.TalroRix_Tag = Nothing
        WriteFile10.Value = Nothing
        WriteFile10.WarnOnOverwrite = False
        '
        'AppendArray11
        '
        AppendArray11.AllowThrowExceptions = False
        AppendArray11.CancelBlock = False
        AppendArray11.ClearOnOutput = True
        AppendArray11.ControlIn = True
        AppendArray11.ControlName = "AppendArray11"
        AppendArray11.FillValue = Nothing
        AppendArray11.FormName = "Form1"
        AppendArray11.Namespace = Nothing
        AppendArray11.TalroRix_Tag = Nothing
        '
        'Wire55
        '
        Wire55.AllowThrowExceptions = False
        Wire55.Beep = False
        Wire55.CancelBlock = False
        Wire55.ControlName = "Wire55"
        Wire55.Enable = True
        Wire55.FormName = "Form1"
        Wire55.Namespace = ""
        Wire55.OneShotEnable = False
        Wire55.Sink = "Form1.WriteFile10"
        Wire55.SinkProperty = "ControlIn"
        Wire55.Source = "Form1.AppendArray11"
        Wire55.SourceGroup = 999
        Wire55.SourceProperty = ""
        Wire55.TriggerEvent = "ControlOut"
        Wire55.Value = Nothing
        '
        'Wire56
        '
        Wire56.AllowThrowExceptions = False
        Wire56.Beep = False
        Wire56.CancelBlock = False
        Wire56.ControlName = "Wire56"
        Wire56.Enable = True
        Wire56.FormName = "Form1"
        Wire56.Namespace = ""
        Wire56.OneShotEnable = False
        Wire56.Sink = "Form1.AppendArray3"
        Wire56.SinkProperty = "ControlIn"
        Wire56.Source = "Form1.Button4"
        Wire56.SourceGroup = 1
        Wire56.SourceProperty = "Value"
        Wire56.TriggerEvent = "DataReady"
        Wire56.Value = Nothing
        '
        'Wire57
        '
        Wire57.AllowThrowExceptions = False
        Wire57.Beep = False
        Wire57.CancelBlock = False
        Wire57.ControlName = "Wire57"
        Wire57.Enable = True
        Wire57.FormName = "Form1"
        Wire57.Namespace = ""
        Wire57.OneShotEnable = False
        Wire57.Sink = "Form1.AppendArray4"
        Wire57.SinkProperty = "ControlIn"
        Wire57.Source = "Form1.Button4"
        Wire57.SourceGroup = 1
        Wire57.SourceProperty = "Value"
        Wire57.TriggerEvent = "DataReady"
        Wire57.Value = Nothing
        '
        'Wire58
        '
        Wire58.AllowThrowExceptions = False
        Wire58.Beep = False
        Wire58.CancelBlock = False
        Wire58.ControlName = "Wire58"
        Wire58.Enable = True
        Wire58.FormName = "Form1"
        Wire58.Namespace = ""
        Wire58.OneShotEnable = False
        Wire58.Sink = "Form1.AppendArray5"
        Wire58.SinkProperty = "ControlIn"
        Wire58.Source = "Form1.Button4"
        Wire58.SourceGroup = 1
        Wire58.SourceProperty = "Value"
        Wire58.TriggerEvent = "DataReady"
        Wire58.Value = Nothing
        '
        'Wire59
        '
        Wire59.AllowThrowExceptions = False
        Wire59.Beep = False
        Wire59.CancelBlock = False
        Wire59.ControlName = "Wire59"
        Wire59.Enable = True
        Wire59.FormName = "Form1"
        Wire59.Namespace = ""
        Wire59.OneShotEnable = False
        Wire59.Sink = "Form1.AppendArray6"
        Wire59.SinkProperty = "ControlIn"
        Wire59.Source = "Form1.Button4"
        Wire59.SourceGroup = 1
        Wire59.SourceProperty = "Value"
        Wire59.TriggerEvent = "DataReady"
        Wire59.Value = Nothing
        '
        'Wire60
        '
        Wire60.AllowThrowExceptions = False
        Wire60.Beep = False
        Wire60.CancelBlock = False
        Wire60.ControlName = "Wire60"
        Wire60.Enable = True
        Wire60.FormName = "Form1"
        Wire60.Namespace = ""
        Wire60.OneShotEnable = False
        Wire60.Sink = "Form1.AppendArray7"
        Wire60.SinkProperty = "ControlIn"
        Wire60.Source = "Form1.Button4"
        Wire60.SourceGroup = 1
        Wire60.SourceProperty = "Value"
        Wire60.TriggerEvent = "DataReady"
        Wire60.Value = Nothing
        '
        'Wire61
        '
        Wire61.AllowThrowExceptions = False
        Wire61.Beep = False
        Wire61.CancelBlock = False
        Wire61.ControlName = "Wire61"
        Wire61.Enable = True
        Wire61.FormName = "Form1"
        Wire61.Namespace = ""
        Wire61.OneShotEnable = False
        Wire61.Sink = "Form1.AppendArray8"
        Wire61.SinkProperty = "ControlIn"
        Wire61.Source = "Form1.Button4"
        Wire61.SourceGroup = 1
        Wire61.SourceProperty = "Value"
        Wire61.TriggerEvent = "DataReady"
        Wire61.Value = Nothing
        '
        'Wire62
        '
        Wire62.AllowThrowExceptions = False
        Wire62.Beep = False
        Wire62.CancelBlock = False
        Wire62.ControlName = "Wire62"
        Wire62.Enable = True
        Wire62.FormName = "Form1"
        Wire62.Namespace = ""
        Wire62.OneShotEnable = False
        Wire62.Sink = "Form1.AppendArray9"
        Wire62.SinkProperty = "ControlIn"
        Wire62.Source = "Form1.Button4"
        Wire62.SourceGroup = 1
        Wire62.SourceProperty = "Value"
        Wire62.TriggerEvent = "DataReady"
        Wire62.Value = Nothing
        '
        'Wire63
        '
        Wire63.AllowThrowExceptions = False
        Wire63.Beep = False
        Wire63.CancelBlock = False
        Wire63.ControlName = "Wire63"
        Wire63.Enable = True
        Wire63.FormName = "Form1"
        Wire63.Namespace = ""
        Wire63.OneShotEnable = False
        Wire63.Sink = "Form1.AppendArray10"
        Wire63.SinkProperty = "ControlIn"
        Wire63.Source = "Form1.Button4"
        Wire63.SourceGroup = 1
        Wire63.SourceProperty = "Value"
        Wire63.TriggerEvent = "DataReady"
        Wire63.Value = Nothing
        '
        'Wire64
        '
        Wire64.AllowThrowExceptions = False
        Wire64.Beep = False
        Wire64.CancelBlock = False
        Wire64.ControlName = "Wire64"
        Wire64.Enable = True
        Wire64.FormName = "Form1"
        Wire64.Namespace = ""
        Wire64.OneShotEnable = False
        Wire64.Sink = "Form1.AppendArray11"
        Wire64.SinkProperty = "ControlIn"
        Wire64.Source = "Form1.Button4"
        Wire64.SourceGroup = 1
        Wire64.SourceProperty = "Value"
        Wire64.TriggerEvent = "DataReady"
        Wire64.Value = Nothing
        '
        'Wire74
        '
        Wire74.AllowThrowExceptions = False
        Wire74.Beep = False
        Wire74.CancelBlock = False
        Wire74.ControlName = "Wire74"
        Wire74.Enable = True
        Wire74.FormName = "Form1"
        Wire74.Namespace = ""
        Wire74.OneShotEnable = False
        Wire74.Sink = "Form1.WriteFile3"
        Wire74.SinkProperty = "Value"
        Wire74.Source = "Form1.AppendArray4"
        Wire74.SourceGroup = 1
        Wire74.SourceProperty = "OutputArray"
        Wire74.TriggerEvent = "StatusReady"
        Wire74.Value = Nothing
        '
        'Wire75
        '
        Wire75.AllowThrowExceptions = False
        Wire75.Beep = False
        Wire75.CancelBlock = False
        Wire75.ControlName = "Wire75"
        Wire75.Enable = True
        Wire75.FormName = "Form1"
        Wire75.Namespace = ""
        Wire75.OneShotEnable = False
        Wire75.Sink = "Form1.WriteFile4"
        Wire75.SinkProperty = "Value"
        Wire75.Source = "Form1.AppendArray5"
        Wire75.SourceGroup = 1
        Wire75.SourceProperty = "OutputArray"
        Wire75.TriggerEvent = "StatusReady"
        Wire75.Value = Nothing
        '
        'Wire76
        '
        Wire76.AllowThrowExceptions = False
        Wire76.Beep = False
        Wire76.CancelBlock = False
        Wire76.ControlName = "Wire76"
        Wire76.Enable = True
        Wire76.FormName = "Form1"
        Wire76.Namespace = ""
        Wire76.OneShotEnable = False
        Wire76.Sink = "Form1.WriteFile5"
        Wire76.SinkProperty = "Value"
        Wire76.Source = "Form1.AppendArray6"
        Wire76.SourceGroup = 1
        Wire76.SourceProperty = "OutputArray"
        Wire76.TriggerEvent = "StatusReady"
        Wire76.Value = Nothing
        '
        'Wire77
        '
        Wire77.AllowThrowExceptions = False
        Wire77.Beep = False
        Wire77.CancelBlock = False
        Wire77.ControlName = "Wire77"
        Wire77.Enable = True
        Wire77.FormName = "Form1"
        Wire77.Namespace = ""
        Wire77.OneShotEnable = False
        Wire77.Sink = "Form1.WriteFile6"
        Wire77.SinkProperty = "Value"
        Wire77.Source = "Form1.AppendArray7"
        Wire77.SourceGroup = 1
        Wire77.SourceProperty = "OutputArray"
        Wire77.TriggerEvent = "StatusReady"
        Wire77.Value = Nothing
        '
        'Wire78
        '
        Wire78.AllowThrowExceptions = False
        Wire78.Beep = False
        Wire78.CancelBlock = False
        Wire78.ControlName = "Wire78"
        Wire78.Enable = True
        Wire78.FormName = "Form1"
        Wire78.Namespace = ""
        Wire78.OneShotEnable = False
        Wire78.Sink = "Form1.WriteFile7"
        Wire78.SinkProperty = "Value"
        Wire78.Source = "Form1.AppendArray8"
        Wire78.SourceGroup = 1
        Wire78.SourceProperty = "OutputArray"
        Wire78.TriggerEvent = "StatusReady"
        Wire78.Value = Nothing
        '
        'Wire79
        '
        Wire79.AllowThrowExceptions = False
        Wire79.Beep = False
        Wire79.CancelBlock = False
        Wire79.ControlName = "Wire79"
        Wire79.Enable = True
        Wire79.FormName = "Form1"
        Wire79.Namespace = ""
        Wire79.OneShotEnable = False
        Wire79.Sink = "Form1.WriteFile8"
        Wire79.SinkProperty = "Value"
        Wire79.Source = "Form1.AppendArray9"
        Wire79.SourceGroup = 1
        Wire79.SourceProperty = "OutputArray"
        Wire79.TriggerEvent = "StatusReady"
        Wire79.Value = Nothing
        '
        'Wire80
        '
        Wire80.AllowThrowExceptions = False
        Wire80.Beep = False
        Wire80.CancelBlock = False
        Wire80.ControlName = "Wire80"
        Wire80.Enable = True
        Wire80.FormName = "Form1"
        Wire80.Namespace = ""
        Wire80.OneShotEnable = False
        Wire80.Sink = "Form1.WriteFile9"
        Wire80.SinkProperty = "Value"
        Wire80.Source = "Form1.AppendArray10"
        Wire80.SourceGroup = 1
        Wire80.SourceProperty = "OutputArray"
        Wire80.TriggerEvent = "StatusReady"
        Wire80.Value = Nothing
        '
        'Wire81
        '
        Wire81.AllowThrowExceptions = False
        Wire81.Beep = False
        Wire81.CancelBlock = False
        Wire81.ControlName = "Wire81"
        Wire81.Enable = True
        Wire81.FormName = "Form1"
        Wire81.Namespace = ""
        Wire81.OneShotEnable = False
        Wire81.Sink = "Form1.WriteFile10"
        Wire81.SinkProperty = "Value"
        Wire81.Source = "Form1.AppendArray11"
        Wire81.SourceGroup = 1
        Wire81.SourceProperty = "OutputArray"
        Wire81.TriggerEvent = "StatusReady"
        Wire81.Value = Nothing
        '
        'PictureBox11
        '
        Me.PictureBox11.Image = CType(resources.GetObject("PictureBox11.Image"), System.Drawing.Image)
        Me.PictureBox11.Location = New System.Drawing.Point(768, 528)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(241, 192)
        Me.PictureBox11.TabIndex = 64
        Me.PictureBox11.TabStop = False
        '
        'Button6
        '
        Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Button6.Location = New System.Drawing.Point(130, 10)
        Button6.Name = "Button6"
    End Sub

#End Region

End Class
