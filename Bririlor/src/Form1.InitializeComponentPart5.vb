Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        '
        'Wire68
        '
        Me.Wire68.SinkProperty = "InputArray"
        Me.Wire68.Source = "Form1.NumericText16"
        Me.Wire68.SourceGroup = 1
        Me.Wire68.SourceProperty = "Value"
        Me.Wire68.TriggerEvent = "DataReady"
        Me.Wire68.Value = Nothing
        '
        'Wire69
        '
        Me.Wire69.AllowThrowExceptions = False
        Me.Wire69.Beep = False
        Me.Wire69.CancelBlock = False
        Me.Wire69.ControlName = "Wire69"
        Me.Wire69.Enable = True
        Me.Wire69.FormName = "Form1"
        Me.Wire69.Namespace = ""
        Me.Wire69.OneShotEnable = False
        Me.Wire69.Sink = "Form1.AppendArray7"
        Me.Wire69.SinkProperty = "InputArray"
        Me.Wire69.Source = "Form1.NumericText17"
        Me.Wire69.SourceGroup = 1
        Me.Wire69.SourceProperty = "Value"
        Me.Wire69.TriggerEvent = "DataReady"
        Me.Wire69.Value = Nothing
        '
        'Wire70
        '
        Me.Wire70.AllowThrowExceptions = False
        Me.Wire70.Beep = False
        Me.Wire70.CancelBlock = False
        Me.Wire70.ControlName = "Wire70"
        Me.Wire70.Enable = True
        Me.Wire70.FormName = "Form1"
        Me.Wire70.Namespace = ""
        Me.Wire70.OneShotEnable = False
        Me.Wire70.Sink = "Form1.AppendArray8"
        Me.Wire70.SinkProperty = "InputArray"
        Me.Wire70.Source = "Form1.NumericText18"
        Me.Wire70.SourceGroup = 1
        Me.Wire70.SourceProperty = "Value"
        Me.Wire70.TriggerEvent = "DataReady"
        Me.Wire70.Value = Nothing
        '
        'Wire71
        '
        Me.Wire71.AllowThrowExceptions = False
        Me.Wire71.Beep = False
        Me.Wire71.CancelBlock = False
        Me.Wire71.ControlName = "Wire71"
        Me.Wire71.Enable = True
        Me.Wire71.FormName = "Form1"
        Me.Wire71.Namespace = ""
        Me.Wire71.OneShotEnable = False
        Me.Wire71.Sink = "Form1.AppendArray9"
        Me.Wire71.SinkProperty = "InputArray"
        Me.Wire71.Source = "Form1.NumericText19"
        Me.Wire71.SourceGroup = 1
        Me.Wire71.SourceProperty = "Value"
        Me.Wire71.TriggerEvent = "DataReady"
        Me.Wire71.Value = Nothing
        '
        'Wire72
        '
        Me.Wire72.AllowThrowExceptions = False
        Me.Wire72.Beep = False
        Me.Wire72.CancelBlock = False
        Me.Wire72.ControlName = "Wire72"
        Me.Wire72.Enable = True
        Me.Wire72.FormName = "Form1"
        Me.Wire72.Namespace = ""
        Me.Wire72.OneShotEnable = False
        Me.Wire72.Sink = "Form1.AppendArray10"
        Me.Wire72.SinkProperty = "InputArray"
        Me.Wire72.Source = "Form1.NumericText20"
        Me.Wire72.SourceGroup = 1
        Me.Wire72.SourceProperty = "Value"
        Me.Wire72.TriggerEvent = "DataReady"
        Me.Wire72.Value = Nothing
        '
        'Wire73
        '
        Me.Wire73.AllowThrowExceptions = False
        Me.Wire73.Beep = False
        Me.Wire73.CancelBlock = False
        Me.Wire73.ControlName = "Wire73"
        Me.Wire73.Enable = True
        Me.Wire73.FormName = "Form1"
        Me.Wire73.Namespace = ""
        Me.Wire73.OneShotEnable = False
        Me.Wire73.Sink = "Form1.AppendArray11"
        Me.Wire73.SinkProperty = "InputArray"
        Me.Wire73.Source = "Form1.NumericText21"
        Me.Wire73.SourceGroup = 1
        Me.Wire73.SourceProperty = "Value"
        Me.Wire73.TriggerEvent = "DataReady"
        Me.Wire73.Value = Nothing
        '
        'ToggleSwitch3
        '
        Me.ToggleSwitch3.AllowThrowExceptions = False
        Me.ToggleSwitch3.BackColor = System.Drawing.SystemColors.Control
        Me.ToggleSwitch3.Border = TalroRix.VI.Border.None
        Me.ToggleSwitch3.CancelBlock = False
        Me.ToggleSwitch3.Caption = New TalroRix.VI.Caption(True, TalroRix.VI.CaptionPlacement.Top, "Anlık", New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Blue, TalroRix.VI.TextDisplayStyle.Bold)
        Me.ToggleSwitch3.ControlIn = True
        Me.ToggleSwitch3.ControlName = "ToggleSwitch3"
        Me.ToggleSwitch3.ControlSurface = TalroRix.VI.ControlSurface.Panel
        Me.ToggleSwitch3.Enabled = False
        Me.ToggleSwitch3.FormName = "Form1"
        Me.ToggleSwitch3.InputValue = False
        Me.ToggleSwitch3.Location = New System.Drawing.Point(888, 0)
        Me.ToggleSwitch3.Name = "ToggleSwitch3"
        Me.ToggleSwitch3.Namespace = Nothing
        Me.ToggleSwitch3.OffText = New TalroRix.VI.TextDisplay(True, "OFF", New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Red, TalroRix.VI.TextDisplayStyle.Bold)
        Me.ToggleSwitch3.OnText = New TalroRix.VI.TextDisplay(True, "ON", New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Lime, TalroRix.VI.TextDisplayStyle.Bold)
        Me.ToggleSwitch3.Size = New System.Drawing.Size(48, 48)
        Me.ToggleSwitch3.TalroRix_Tag = Nothing
        Me.ToggleSwitch3.SwitchColor = System.Drawing.Color.Gray
        Me.ToggleSwitch3.TabIndex = 84
        '
        'Timer3
        '
        Me.Timer3.Enabled = True
        Me.Timer3.Interval = 1000
        '
        'ToggleSwitch4
        '
        Me.ToggleSwitch4.AllowThrowExceptions = False
        Me.ToggleSwitch4.BackColor = System.Drawing.SystemColors.Control
        Me.ToggleSwitch4.Border = TalroRix.VI.Border.None
        Me.ToggleSwitch4.CancelBlock = False
        Me.ToggleSwitch4.Caption = New TalroRix.VI.Caption(True, TalroRix.VI.CaptionPlacement.Top, "DEMO", New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Black, TalroRix.VI.TextDisplayStyle.Bold)
        Me.ToggleSwitch4.ControlIn = True
        Me.ToggleSwitch4.ControlName = "ToggleSwitch4"
        Me.ToggleSwitch4.ControlSurface = TalroRix.VI.ControlSurface.Panel
        Me.ToggleSwitch4.FormName = "Form1"
        Me.ToggleSwitch4.InputValue = False
        Me.ToggleSwitch4.Location = New System.Drawing.Point(0, 536)
        Me.ToggleSwitch4.Name = "ToggleSwitch4"
        Me.ToggleSwitch4.Namespace = Nothing
        Me.ToggleSwitch4.OffText = New TalroRix.VI.TextDisplay(True, "OFF", New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Black, TalroRix.VI.TextDisplayStyle.Bold)
        Me.ToggleSwitch4.OnText = New TalroRix.VI.TextDisplay(True, "ON", New System.Drawing.Font("Arial", 8.0!), System.Drawing.Color.Black, TalroRix.VI.TextDisplayStyle.Bold)
        Me.ToggleSwitch4.Size = New System.Drawing.Size(56, 152)
        Me.ToggleSwitch4.TalroRix_Tag = Nothing
        Me.ToggleSwitch4.SwitchColor = System.Drawing.Color.Gray
        Me.ToggleSwitch4.TabIndex = 85
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1016, 734)
        Me.Controls.Add(Me.ToggleSwitch4)
        Me.Controls.Add(Me.ToggleSwitch3)
        Me.Controls.Add(Me.ToggleSwitch2)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.PictureBox11)
        Me.Controls.Add(Me.PictureBox10)
        Me.Controls.Add(Me.PictureBox9)
        Me.Controls.Add(Me.PictureBox8)
        Me.Controls.Add(Me.PictureBox7)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.NumericText10)
        Me.Controls.Add(Me.NumericText9)
        Me.Controls.Add(Me.NumericText8)
        Me.Controls.Add(Me.NumericText7)
        Me.Controls.Add(Me.NumericText6)
        Me.Controls.Add(Me.NumericText5)
        Me.Controls.Add(Me.NumericText4)
        Me.Controls.Add(Me.NumericText3)
        Me.Controls.Add(Me.NumericText2)
        Me.Controls.Add(Me.NumericText1)
        Me.Controls.Add(Me.BarMeter10)
        Me.Controls.Add(Me.StripChart10)
        Me.Controls.Add(Me.BarMeter8)
        Me.Controls.Add(Me.BarMeter7)
        Me.Controls.Add(Me.BarMeter6)
        Me.Controls.Add(Me.BarMeter4)
        Me.Controls.Add(Me.BarMeter3)
        Me.Controls.Add(Me.BarMeter2)
        Me.Controls.Add(Me.BarMeter9)
        Me.Controls.Add(Me.BarMeter5)
        Me.Controls.Add(Me.BarMeter1)
        Me.Controls.Add(Me.StripChart9)
        Me.Controls.Add(Me.StripChart8)
        Me.Controls.Add(Me.StripChart7)
        Me.Controls.Add(Me.StripChart6)
        Me.Controls.Add(Me.StripChart5)
        Me.Controls.Add(Me.StripChart4)
        Me.Controls.Add(Me.StripChart3)
        Me.Controls.Add(Me.StripChart2)
        Me.Controls.Add(Me.StripChart1)
        Me.Controls.Add(Me.ToggleSwitch1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ErrorCatcher1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.NumericText19)
        Me.Controls.Add(Me.NumericText21)
        Me.Controls.Add(Me.NumericText12)
        Me.Controls.Add(Me.NumericText20)
        Me.Controls.Add(Me.NumericText13)
        Me.Controls.Add(Me.NumericText14)
        Me.Controls.Add(Me.NumericText15)
        Me.Controls.Add(Me.NumericText16)
        Me.Controls.Add(Me.NumericText17)
        Me.Controls.Add(Me.NumericText18)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TextBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "Bralario Kontrol Sistemleri"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.AxMSFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
