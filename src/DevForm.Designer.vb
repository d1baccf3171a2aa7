Partial Public Class DevForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents SamplingStatusDisp As System.Windows.Forms.Label
    Friend WithEvents SingleSample As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents SoftTrigger As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RecStop As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents D0State As System.Windows.Forms.Label
    Friend WithEvents IOSEL1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RecStart As System.Windows.Forms.Button
    Friend WithEvents D1State As System.Windows.Forms.Label
    Friend WithEvents IOSEL2 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents ClockOut As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ExtClock As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ExtClockDisp As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents IntClockDisp As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents AD_DATA_1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents AD_DATA_2 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents IntClock As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TriggerType As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents SelIntClk As System.Windows.Forms.RadioButton
    Friend WithEvents TriggerCh As System.Windows.Forms.ComboBox
    Friend WithEvents TriggerLevel As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents SelExtClock As System.Windows.Forms.RadioButton
    Friend WithEvents HysLevel As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents PreTriggerLen As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents SEL1 As System.Windows.Forms.CheckBox
    Friend WithEvents SEL2 As System.Windows.Forms.CheckBox
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更してください。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.IOSEL2 = New System.Windows.Forms.ComboBox
        Me.D1State = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.IOSEL1 = New System.Windows.Forms.ComboBox
        Me.D0State = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.ExtClockDisp = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.ExtClock = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ClockOut = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.AD_DATA_2 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.AD_DATA_1 = New System.Windows.Forms.Label
        Me.SingleSample = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.SamplingStatusDisp = New System.Windows.Forms.Label
        Me.SoftTrigger = New System.Windows.Forms.Button
        Me.RecStop = New System.Windows.Forms.Button
        Me.RecStart = New System.Windows.Forms.Button
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.IntClockDisp = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.IntClock = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.SelIntClk = New System.Windows.Forms.RadioButton
        Me.SelExtClock = New System.Windows.Forms.RadioButton
        Me.Label20 = New System.Windows.Forms.Label
        Me.SEL2 = New System.Windows.Forms.CheckBox
        Me.SEL1 = New System.Windows.Forms.CheckBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.PreTriggerLen = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.HysLevel = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.TriggerLevel = New System.Windows.Forms.TextBox
        Me.TriggerCh = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.TriggerType = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.IOSEL2, Me.D1State, Me.Label3, Me.IOSEL1, Me.D0State, Me.Label1})
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(408, 56)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "DIO"
        '
        'IOSEL2
        '
        Me.IOSEL2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.IOSEL2.Items.AddRange(New Object() {"INPUT", "LOW", "HIGH", "CLOCK"})
        Me.IOSEL2.Location = New System.Drawing.Point(288, 24)
        Me.IOSEL2.Name = "IOSEL2"
        Me.IOSEL2.Size = New System.Drawing.Size(56, 20)
        Me.IOSEL2.TabIndex = 5
        '
        'D1State
        '
        Me.D1State.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.D1State.Location = New System.Drawing.Point(224, 24)
        Me.D1State.Name = "D1State"
        Me.D1State.Size = New System.Drawing.Size(48, 16)
        Me.D1State.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(192, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "D1"
        '
        'IOSEL1
        '
        Me.IOSEL1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.IOSEL1.Items.AddRange(New Object() {"INPUT", "LOW", "HIGH"})
        Me.IOSEL1.Location = New System.Drawing.Point(112, 24)
        Me.IOSEL1.Name = "IOSEL1"
        Me.IOSEL1.Size = New System.Drawing.Size(56, 20)
        Me.IOSEL1.TabIndex = 2
        '
        'D0State
        '
        Me.D0State.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.D0State.Location = New System.Drawing.Point(48, 24)
        Me.D0State.Name = "D0State"
        Me.D0State.Size = New System.Drawing.Size(48, 16)
        Me.D0State.TabIndex = 1
        Me.D0State.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "D0"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label7, Me.ExtClockDisp, Me.Label5, Me.ExtClock, Me.Label4, Me.Label2, Me.ClockOut})
        Me.GroupBox2.Location = New System.Drawing.Point(8, 64)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(408, 64)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Clock Output"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(304, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(24, 16)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "nS"
        '
        'ExtClockDisp
        '
        Me.ExtClockDisp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ExtClockDisp.Location = New System.Drawing.Point(176, 40)
        Me.ExtClockDisp.Name = "ExtClockDisp"
        Me.ExtClockDisp.Size = New System.Drawing.Size(120, 16)
        Me.ExtClockDisp.TabIndex = 5
        Me.ExtClockDisp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(304, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(24, 16)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "nS"
        '
        'ExtClock
        '
        Me.ExtClock.Location = New System.Drawing.Point(176, 16)
        Me.ExtClock.Name = "ExtClock"
        Me.ExtClock.Size = New System.Drawing.Size(120, 19)
        Me.ExtClock.TabIndex = 3
        Me.ExtClock.Text = "1000"
        Me.ExtClock.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(120, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 16)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Actual"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(120, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Request"
        '
        'ClockOut
        '
        Me.ClockOut.Location = New System.Drawing.Point(24, 24)
        Me.ClockOut.Name = "ClockOut"
        Me.ClockOut.Size = New System.Drawing.Size(80, 24)
        Me.ClockOut.TabIndex = 0
        Me.ClockOut.Text = "Clock Out"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label10, Me.Label9, Me.AD_DATA_2, Me.Label8, Me.Label6, Me.AD_DATA_1, Me.SingleSample})
        Me.GroupBox3.Location = New System.Drawing.Point(8, 128)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(408, 72)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "AD Sample"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(328, 40)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(24, 16)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "[V]"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(256, 15)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(32, 17)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "CH2"
        '
        'AD_DATA_2
        '
        Me.AD_DATA_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.AD_DATA_2.Location = New System.Drawing.Point(256, 32)
        Me.AD_DATA_2.Name = "AD_DATA_2"
        Me.AD_DATA_2.Size = New System.Drawing.Size(64, 24)
        Me.AD_DATA_2.TabIndex = 4
        Me.AD_DATA_2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(208, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(24, 16)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "[V]"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(136, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 16)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "CH1"
        '
        'AD_DATA_1
        '
        Me.AD_DATA_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.AD_DATA_1.Location = New System.Drawing.Point(136, 32)
        Me.AD_DATA_1.Name = "AD_DATA_1"
        Me.AD_DATA_1.Size = New System.Drawing.Size(64, 24)
        Me.AD_DATA_1.TabIndex = 1
        Me.AD_DATA_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SingleSample
        '
        Me.SingleSample.Location = New System.Drawing.Point(24, 32)
        Me.SingleSample.Name = "SingleSample"
        Me.SingleSample.Size = New System.Drawing.Size(80, 24)
        Me.SingleSample.TabIndex = 0
        Me.SingleSample.Text = "Convert"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.AddRange(New System.Windows.Forms.Control() {Me.SamplingStatusDisp, Me.SoftTrigger, Me.RecStop, Me.RecStart, Me.Label25, Me.Label24, Me.IntClockDisp, Me.Label22, Me.IntClock, Me.Label21, Me.SelIntClk, Me.SelExtClock, Me.Label20, Me.SEL2, Me.SEL1, Me.Label19, Me.Label18, Me.PreTriggerLen, Me.Label17, Me.HysLevel, Me.Label16, Me.Label15, Me.TriggerLevel, Me.TriggerCh, Me.Label14, Me.TriggerType, Me.Label13, Me.Label12, Me.Label11})
        Me.GroupBox4.Location = New System.Drawing.Point(8, 200)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(408, 256)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Recording"
        '
        'SamplingStatusDisp
        '
        Me.SamplingStatusDisp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SamplingStatusDisp.Location = New System.Drawing.Point(8, 200)
        Me.SamplingStatusDisp.Name = "SamplingStatusDisp"
        Me.SamplingStatusDisp.Size = New System.Drawing.Size(392, 16)
        Me.SamplingStatusDisp.TabIndex = 28
        '
        'SoftTrigger
        '
        Me.SoftTrigger.Location = New System.Drawing.Point(296, 224)
        Me.SoftTrigger.Name = "SoftTrigger"
        Me.SoftTrigger.Size = New System.Drawing.Size(104, 24)
        Me.SoftTrigger.TabIndex = 27
        Me.SoftTrigger.Text = "Soft Triogger"
        '
        'RecStop
        '
        Me.RecStop.Location = New System.Drawing.Point(152, 224)
        Me.RecStop.Name = "RecStop"
        Me.RecStop.Size = New System.Drawing.Size(104, 24)
        Me.RecStop.TabIndex = 26
        Me.RecStop.Text = "Stop"
        '
        'RecStart
        '
        Me.RecStart.Location = New System.Drawing.Point(8, 224)
        Me.RecStart.Name = "RecStart"
        Me.RecStart.Size = New System.Drawing.Size(104, 24)
        Me.RecStart.TabIndex = 25
        Me.RecStart.Text = "Start"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(376, 176)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(24, 16)
        Me.Label25.TabIndex = 24
        Me.Label25.Text = "nS"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(376, 152)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(24, 16)
        Me.Label24.TabIndex = 23
        Me.Label24.Text = "nS"
        '
        'IntClockDisp
        '
        Me.IntClockDisp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.IntClockDisp.Location = New System.Drawing.Point(240, 176)
        Me.IntClockDisp.Name = "IntClockDisp"
        Me.IntClockDisp.Size = New System.Drawing.Size(128, 16)
        Me.IntClockDisp.TabIndex = 22
        Me.IntClockDisp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(192, 176)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(48, 16)
        Me.Label22.TabIndex = 21
        Me.Label22.Text = "Actual"
        '
        'IntClock
        '
        Me.IntClock.Location = New System.Drawing.Point(240, 152)
        Me.IntClock.Name = "IntClock"
        Me.IntClock.Size = New System.Drawing.Size(128, 19)
        Me.IntClock.TabIndex = 20
        Me.IntClock.Text = "100000"
        Me.IntClock.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(192, 152)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(48, 16)
        Me.Label21.TabIndex = 19
        Me.Label21.Text = "Request"
        '
        'SelIntClk
        '
        Me.SelIntClk.Location = New System.Drawing.Point(128, 152)
        Me.SelIntClk.Name = "SelIntClk"
        Me.SelIntClk.Size = New System.Drawing.Size(64, 16)
        Me.SelIntClk.TabIndex = 18
        Me.SelIntClk.Text = "Internal"
        '
        'SelExtClock
        '
        Me.SelExtClock.Location = New System.Drawing.Point(56, 152)
        Me.SelExtClock.Name = "SelExtClock"
        Me.SelExtClock.Size = New System.Drawing.Size(72, 16)
        Me.SelExtClock.TabIndex = 17
        Me.SelExtClock.Text = "External"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(16, 152)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(40, 16)
        Me.Label20.TabIndex = 16
        Me.Label20.Text = "Clock"
        '
        'SEL2
        '
        Me.SEL2.Location = New System.Drawing.Point(152, 128)
        Me.SEL2.Name = "SEL2"
        Me.SEL2.Size = New System.Drawing.Size(48, 16)
        Me.SEL2.TabIndex = 15
        Me.SEL2.Text = "Ch2"
        '
        'SEL1
        '
        Me.SEL1.Location = New System.Drawing.Point(96, 128)
        Me.SEL1.Name = "SEL1"
        Me.SEL1.Size = New System.Drawing.Size(48, 16)
        Me.SEL1.TabIndex = 14
        Me.SEL1.Text = "Ch1"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(16, 128)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(72, 16)
        Me.Label19.TabIndex = 13
        Me.Label19.Text = "Ch. Select"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(256, 96)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(104, 16)
        Me.Label18.TabIndex = 12
        Me.Label18.Text = "max(1,048,576)"
        '
        'PreTriggerLen
        '
        Me.PreTriggerLen.Location = New System.Drawing.Point(96, 88)
        Me.PreTriggerLen.Name = "PreTriggerLen"
        Me.PreTriggerLen.Size = New System.Drawing.Size(144, 19)
        Me.PreTriggerLen.TabIndex = 11
        Me.PreTriggerLen.Text = "0"
        Me.PreTriggerLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(336, 64)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(32, 16)
        Me.Label17.TabIndex = 10
        Me.Label17.Text = "[mV]"
        '
        'HysLevel
        '
        Me.HysLevel.Location = New System.Drawing.Point(280, 56)
        Me.HysLevel.Name = "HysLevel"
        Me.HysLevel.Size = New System.Drawing.Size(48, 19)
        Me.HysLevel.TabIndex = 9
        Me.HysLevel.Text = "0"
        Me.HysLevel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(208, 56)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(64, 16)
        Me.Label16.TabIndex = 8
        Me.Label16.Text = "Hysterisys"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(152, 64)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(24, 16)
        Me.Label15.TabIndex = 7
        Me.Label15.Text = "[V]"
        '
        'TriggerLevel
        '
        Me.TriggerLevel.Location = New System.Drawing.Point(96, 56)
        Me.TriggerLevel.Name = "TriggerLevel"
        Me.TriggerLevel.Size = New System.Drawing.Size(48, 19)
        Me.TriggerLevel.TabIndex = 6
        Me.TriggerLevel.Text = "0"
        Me.TriggerLevel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TriggerCh
        '
        Me.TriggerCh.Items.AddRange(New Object() {"Ch1", "Ch2"})
        Me.TriggerCh.Location = New System.Drawing.Point(280, 24)
        Me.TriggerCh.Name = "TriggerCh"
        Me.TriggerCh.Size = New System.Drawing.Size(48, 20)
        Me.TriggerCh.TabIndex = 5
        Me.TriggerCh.Text = "ComboBox2"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(208, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(64, 16)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Trigger Ch"
        '
        'TriggerType
        '
        Me.TriggerType.Items.AddRange(New Object() {"Soft", "Ext UpEdge", "Ext DownEdge", "Ext Edge", "Signal Up", "Signal Down", "Signal Upper", "Signal Downer", "Signal Inside", "Signal Outside"})
        Me.TriggerType.Location = New System.Drawing.Point(96, 24)
        Me.TriggerType.Name = "TriggerType"
        Me.TriggerType.Size = New System.Drawing.Size(104, 20)
        Me.TriggerType.TabIndex = 3
        Me.TriggerType.Text = "ComboBox1"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(16, 88)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 16)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "PreTriggerLen"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(16, 56)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 16)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Trigger Level"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(16, 24)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 16)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Trigger Type"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.FileName = "doc1"
        '
        'DevForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(424, 470)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox4, Me.GroupBox3, Me.GroupBox2, Me.GroupBox1})
        Me.Name = "DevForm"
        Me.Text = "DevForm"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
