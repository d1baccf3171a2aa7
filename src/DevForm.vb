' Provides a control panel for one data-acquisition device identified by DevId: two digital I/O
' pins, a clock output, single A/D readings and continuous two-channel recording to a file. SetId
' must be called first, because it stores the id, reads the pin modes into IOStatus and starts
' Timer1, which every 100 ms checks the device and shows the input levels. RecStart validates the
' settings, opens the file and starts sampling, after which Timer2 drains the device every 100 ms
' through dat1 and dat2 into the file. RecStop_Click stops sampling, writes what remains, closes
' the file and re-enables the setting controls.
Partial Public Class DevForm

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期化は InitializeComponent() 呼び出しの後で行ってください

    End Sub

    ''' <summary>
    ''' Device id passed to every TUSBK02AD call made by this form; it is zero until SetId assigns
    ''' it.
    ''' </summary>
    Public DevId As Int16                       'Device Id

    ''' <summary>
    ''' Mode of each digital pin, index 0 for pin 0 and index 1 for pin 1: 0 means direction 0, 1
    ''' means an output driven low, 2 means an output driven high, and 3 appears only for pin 1 when
    ''' it is set for clock output.
    ''' </summary>
    Dim IOStatus(1) As Byte

    ''' <summary>
    ''' Entry point after construction. If the status read fails, the form is hidden and neither
    ''' timer is started.
    ''' </summary>
    Public Sub SetId(ByVal Id As Int16)
        DevId = Id
        Me.Text = "ID = " & DevId & "  Panel"
        Dim Status As Int32

        ' Only the first element is passed, yet both IOStatus(0) and IOStatus(1) are read back on
        ' the next lines as the two pin modes.
        Status = TUSBK02AD_DIO_Status(DevId, IOStatus(0))
        If (Status <> 0) Then
            TUSBK02AD_ErrorDisp(Status)
            Me.Hide()
        Else
            ' When an index changes, assigning it raises the matching SelectedIndexChanged
            ' handler, which sends that mode back to the device.
            IOSEL1.SelectedIndex = IOStatus(0)
            IOSEL2.SelectedIndex = IOStatus(1)
            ' Setting these texts raises the TextChanged handlers, so the two clock displays are
            ' filled in straight away.
            ExtClock.Text = "1000"
            IntClock.Text = "100000"
            TriggerType.SelectedIndex = 0
            TriggerCh.SelectedIndex = 0
            SEL1.Checked = True
            SEL2.Checked = True
            SelIntClk.Checked = True
            Timer1.Interval = 100
            Timer1.Enabled = True
            RecStop.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' A recording is still running exactly when Timer2 is enabled; in that case the device is
    ''' stopped and the file closed so the handle is not left open. Data not yet fetched is not
    ''' written.
    ''' </summary>
    Private Sub DevForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If (Timer2.Enabled = True) Then
            Timer2.Enabled = False
            Call TUSBK02AD_Ad_Stop(DevId)
            FileClose(SaveFileNum)
        End If
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Shows the value TUSBK02AD_ExtTimer derives from the typed cycle, with thousands separators.
    ''' Non-numeric text, or text of 10 or more characters, leaves the display blank instead of
    ''' being converted.
    ''' </summary>
    Private Sub ExtClock_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExtClock.TextChanged
        If (IsNumeric(ExtClock.Text)) Then
            If (Len(ExtClock.Text) < 10) Then
                ExtClockDisp.Text = TUSBK02AD_ExtTimer(CLng(ExtClock.Text)).ToString("N0")
            Else
                ExtClockDisp.Text = ""
            End If
        Else
            ExtClockDisp.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same as the external-clock preview, but it allows up to 10 characters and uses
    ''' TUSBK02AD_IntClk.
    ''' </summary>
    Private Sub IntClock_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IntClock.TextChanged
        If (IsNumeric(IntClock.Text)) Then
            If (Len(IntClock.Text) < 11) Then
                IntClockDisp.Text = TUSBK02AD_IntClk(CLng(IntClock.Text)).ToString("N0")
            Else
                IntClockDisp.Text = ""
            End If
        Else
            IntClockDisp.Text = ""
        End If
    End Sub

    '             w2  w1  w0  d0
    'external      0   1   0  (0) 64MHz/(w2*2^w1*(w0+2) * (124*2+2+2)) 
    'direct        0   0   0   1   64MHz
    Private Sub ClockOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClockOut.Click


        If (IsNumeric(ExtClock.Text)) Then
            Dim ExtClockVal As Long = CLng(ExtClock.Text)

            ' Accepted range is 1000 to 500000000 inclusive; anything outside it stops before the
            ' device is touched.
            If ((ExtClockVal < 1000) Or (ExtClockVal > 500000000)) Then
                MsgBox("Cycle is outside the range.")
                Exit Sub
            End If
            Dim Status As Int16
            Status = TUSBK02AD_ExtTimer_Set(DevId, ExtClockVal)
            If (Status <> 0) Then
                Call TUSBK02AD_ErrorDisp(Status)
                Exit Sub
            End If
            ' After a successful set, pin 1 is shown in mode 3, which runs the IOSEL2 handler and
            ' confirms that mode against the device.
            IOSEL2.SelectedIndex = 3
        Else
            MsgBox("An input value is invalid.")
        End If
    End Sub

    ''' <summary>
    ''' Sends direction 1 for modes 1 and 2 and direction 0 for mode 0 of the given pin. Errors are
    ''' shown but not returned.
    ''' </summary>
    Private Sub SetDir(ByVal Pin As Byte)
        Dim Status As Int16
        Dim Dir As Byte

        If (IOStatus(Pin) > 0) Then
            Dir = 1
        Else
            Dir = 0
        End If
        Status = TUSBK02AD_DIO_Dir(DevId, Pin, Dir)
        If (Status <> 0) Then
            Call TUSBK02AD_ErrorDisp(Status)
        End If
    End Sub

    ''' <summary>
    ''' Drives the pin high only for mode 2; modes 0 and 1 send level 0.
    ''' </summary>
    Private Sub SetDio(ByVal Pin As Byte)
        Dim Status As Int16
        Dim Dout As Byte

        If (IOStatus(Pin) = 2) Then
            Dout = 1
        Else
            Dout = 0
        End If
        Status = TUSBK02AD_DIO_Out(DevId, Pin, Dout)
        If (Status <> 0) Then
            Call TUSBK02AD_ErrorDisp(Status)
        End If
    End Sub

    Private Sub IOSEL1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IOSEL1.SelectedIndexChanged
        Select Case IOSEL1.SelectedIndex
            Case 0
                IOStatus(0) = CByte(IOSEL1.SelectedIndex)
                SetDir(0)
            Case 1
                IOStatus(0) = CByte(IOSEL1.SelectedIndex)
                ' The output level is sent before the direction, so the pin already holds its
                ' chosen level when it is switched.
                SetDio(0)
                SetDir(0)
            Case 2
                IOStatus(0) = CByte(IOSEL1.SelectedIndex)
                SetDio(0)
                SetDir(0)
        End Select
    End Sub

    Private Sub IOSEL2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IOSEL2.SelectedIndexChanged
        Select Case IOSEL2.SelectedIndex
            Case 0
                IOStatus(1) = CByte(IOSEL2.SelectedIndex)
                SetDir(1)
            Case 1
                IOStatus(1) = CByte(IOSEL2.SelectedIndex)
                SetDio(1)
                SetDir(1)
            Case 2
                IOStatus(1) = CByte(IOSEL2.SelectedIndex)
                SetDio(1)
                SetDir(1)
            ' Mode 3 is not stored directly. The pin status is read back, and if the device does
            ' not report mode 3 for pin 1, the combo box is returned to the reported mode.
            Case 3
                Dim Status As Int16
                Status = TUSBK02AD_DIO_Status(DevId, IOStatus(0))
                If (Status <> 0) Then
                    Call TUSBK02AD_ErrorDisp(Status)
                    Me.Hide()
                Else
                    If (IOStatus(1) <> 3) Then
                        IOSEL2.SelectedIndex = IOStatus(1)
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Running count of sample pairs written in the current recording, shown in SamplingStatusDisp.
    ''' </summary>
    Dim TotalLeng As Int64
    ''' <summary>
    ''' Receive buffers for channel 1 and channel 2. They are sized in RecStart and shrunk back to
    ''' one element when recording ends.
    ''' </summary>
    Dim dat1() As Int16
    Dim dat2() As Int16
    ''' <summary>
    ''' File number from FreeFile for the open data file. It is valid only between RecStart and the
    ''' FileClose in RecStop_Click or in the Closed handler.
    ''' </summary>
    Dim SaveFileNum As Integer

    Private Sub RecStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecStart.Click
        'Efreq=64MHz/(EXTCLDIV2(w2)*2^EXTCLDIV1(w1)*(EXTCLDIV0(w0)+2)*(EXTCLKCONT(124)*2+2+2))
        Dim ChSel As Byte
        Dim Status As Int16
        Dim IntClockReq As Int64
        Dim PreTriggerLength As Int64
        Dim TriggerLevelVal As Int16
        Dim HysLevelVal As Int16

        'Interval Clock Check
        If (SelIntClk.Checked = True) Then
            If (IsNumeric(IntClock.Text) = False) Then
                MsgBox("An clock input value is invalid.")
                Exit Sub
            End If
            IntClockReq = CLng(IntClock.Text)
            ' Internal clock cycle must lie between 50000 and 1000000000 inclusive. With the
            ' external clock selected, 0 is passed to the device instead.
            If ((IntClockReq < 50000) Or (IntClockReq > 1000000000)) Then
                MsgBox("Cycle is outside the range.")
                Exit Sub
            End If
        Else
            IntClockReq = 0
        End If

        'TriggerLevel check
        If (TriggerType.SelectedIndex >= 4) Then
            'Level trigger only
            Dim Tmp As Double
            If (IsNumeric(TriggerLevel.Text)) Then
                Tmp = CDbl(TriggerLevel.Text)
                If ((Tmp < -2.5) Or (Tmp > 2.5)) Then
                    MsgBox("Trigger Level is outside the range.")
                    Exit Sub
                End If
                ' Maps the range -2.5 to +2.5 V onto 12-bit counts. For example, 1.0 V gives
                ' 3.5/5*4096 = 2867.2, stored as 2867. At +2.5 V the result is 4096, which the
                ' clamp below turns into 4095.
                TriggerLevelVal = (Tmp + 2.5) / 5.0 * 4096
                If (TriggerLevelVal < 0) Then
                    TriggerLevelVal = 0
                End If
                If (TriggerLevelVal > 4095) Then
                    TriggerLevelVal = 4095
                End If
            Else
                MsgBox("Trigger Level is invalid.")
                Exit Sub
            End If
        Else
            TriggerLevelVal = 0
        End If

        ' This check covers types 6 to 9 as well, even though their hysteresis box is disabled, so
        ' its text must still be a valid number from 0 to 50.
        If (TriggerType.SelectedIndex >= 4) Then
            'Level triger only
            Dim Tmp As Double
            If (IsNumeric(HysLevel.Text)) Then
                Tmp = CDbl(HysLevel.Text)
                If ((Tmp < 0) Or (Tmp > 50)) Then
                    MsgBox("Hysterisys Level is outside the range.")
                    Exit Sub
                End If
                ' The entry is scaled at 5000 units per 4096 counts, a thousandth of the
                ' trigger-level scale. So 50 gives 40.96, stored as 41, which is also the clamp
                ' limit, and 10 gives 8.
                HysLevelVal = Tmp / 5000.0 * 4096
                If (HysLevelVal < 0) Then
                    HysLevelVal = 0
                End If
                If (HysLevelVal > 41) Then
                    HysLevelVal = 41
                End If
            Else
                MsgBox("Hysterisys Level is invalid.")
                Exit Sub
            End If
        Else
            HysLevelVal = 0
        End If

        If (IsNumeric(PreTriggerLen.Text)) Then
            PreTriggerLength = CLng(PreTriggerLen.Text)
            ' Pre-trigger length is limited to 0 through 1048576 samples.
            If ((PreTriggerLength < 0) Or (PreTriggerLength > 1048576)) Then
                MsgBox("Pre Trigger Len. is outside the range.")
                Exit Sub
            End If
        Else
            MsgBox("Pre Trigger Len. is invalid")
            Exit Sub
        End If

        SaveFileDialog1.Filter = "Data File (*.dat)|*.dat"
        If (SaveFileDialog1.ShowDialog() = DialogResult.OK) Then
            'SaveFile open
            If (Len(Dir(SaveFileDialog1.FileName)) <> 0) Then
                Kill(SaveFileDialog1.FileName)
            End If
            SaveFileNum = FreeFile()
            FileOpen(SaveFileNum, SaveFileDialog1.FileName, OpenMode.Binary)

            ' Channel selection sent to the device: both boxes checked gives 2, only SEL1 gives 0,
            ' and SEL1 unchecked gives 1 whatever SEL2 is.
            If (SEL1.Checked = True) Then
                If (SEL2.Checked = True) Then
                    ChSel = 2
                Else
                    ChSel = 0
                End If
            Else
                ChSel = 1
            End If

            Status = TUSBK02AD_Trigger_Set(DevId, TriggerType.SelectedIndex, TriggerLevelVal, HysLevelVal, PreTriggerLength)
            If (Status <> 0) Then
                ' Each failure after the file is opened closes it again, so no handle is left
                ' behind.
                FileClose(SaveFileNum)
                Call TUSBK02AD_ErrorDisp(Status)
                Exit Sub
            End If

            Status = TUSBK02AD_Ad_Start(DevId, ChSel, TriggerCh.SelectedIndex, IntClockReq)
            If (Status <> 0) Then
                FileClose(SaveFileNum)
                Call TUSBK02AD_ErrorDisp(Status)
                Exit Sub
            End If

            TotalLeng = 0
            ' Because 2^21 is an upper bound, each buffer holds 2097153 elements. That covers the
            ' 2^21 pairs requested in RecStop_Click and the lengths fetched in Timer2_Tick.
            ReDim dat1(2 ^ 21)
            ReDim dat2(2 ^ 21)
            Timer2.Interval = 100
            Timer2.Enabled = True
            Call EnableDisableCont(1)
        End If
    End Sub

    ''' <summary>
    ''' A nonzero argument puts the form into the recording state, in which only RecStop and the
    ''' controls not listed here stay usable. Zero restores the settings controls.
    ''' </summary>
    Private Sub EnableDisableCont(ByVal StartStop As Byte)
        If (StartStop) Then
            RecStop.Enabled = True
            RecStart.Enabled = False
            SingleSample.Enabled = False
            TriggerType.Enabled = False
            SEL1.Enabled = False
            SEL2.Enabled = False
            SelExtClock.Enabled = False
            SelIntClk.Enabled = False
            PreTriggerLen.Enabled = False
            IntClock.Enabled = False
            TriggerCh.Enabled = False
            TriggerLevel.Enabled = False
            HysLevel.Enabled = False
        Else
            RecStop.Enabled = False
            RecStart.Enabled = True
            SingleSample.Enabled = True
            TriggerType.Enabled = True
            SEL1.Enabled = True
            SEL2.Enabled = True
            SelExtClock.Enabled = True
            SelIntClk.Enabled = True
            PreTriggerLen.Enabled = True
            ' The clock box is re-enabled only for the internal clock, since it takes no part with
            ' the external clock.
            If (SelIntClk.Checked = True) Then
                IntClock.Enabled = True
            End If
            'TriggerLevel/HysLevel/TriggerCh is Updated
            TriggerType_Click()
        End If
    End Sub

    Private Sub SingleSample_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SingleSample.Click
        Dim AD As Int16
        Dim Volt As Double
        Dim Status As Int16
        Status = TUSBK02AD_Ad_Single(DevId, 0, AD)
        If (Status <> 0) Then
            Call TUSBK02AD_ErrorDisp(Status)
            Exit Sub
        End If
        ' Converts a 12-bit count to volts centred on 2048. For example, 3072 gives 1024/2048*2.5
        ' = 1.25 V and 0 gives -2.5 V.
        Volt = (AD - 2048) / 2048 * 2.5
        AD_DATA_1.Text = Format(Volt, "0.000")
        Status = TUSBK02AD_Ad_Single(DevId, 1, AD)
        If (Status <> 0) Then
            Call TUSBK02AD_ErrorDisp(Status)
            Exit Sub
        End If
        Volt = (AD - 2048) / 2048 * 2.5
        AD_DATA_2.Text = Format(Volt, "0.000")
    End Sub

    ''' <summary>
    ''' Enables the controls each trigger type uses: none for types 0 to 3, channel, level and
    ''' hysteresis for 4 and 5, and channel and level without hysteresis for 6 to 9.
    ''' </summary>
    Private Sub TriggerType_Click()
        Select Case TriggerType.SelectedIndex
            Case 0, 1, 2, 3
                TriggerCh.Enabled = False
                TriggerLevel.Enabled = False
                HysLevel.Enabled = False
            Case 4, 5
                TriggerCh.Enabled = True
                TriggerLevel.Enabled = True
                HysLevel.Enabled = True
            Case 6, 7, 8, 9
                TriggerCh.Enabled = True
                TriggerLevel.Enabled = True
                HysLevel.Enabled = False
        End Select
    End Sub


    Private Sub TriggerType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TriggerType.SelectedIndexChanged
        Call TriggerType_Click()
    End Sub

    ''' <summary>
    ''' Stops sampling, fetches what is left and finishes the file. Every path, including the error
    ''' paths, closes the file, frees the buffers and restores the controls. It is also called from
    ''' Timer2_Tick when a device call fails there.
    ''' </summary>
    Private Sub RecStop_Click()
        Dim Status As Int32
        Dim Lengi, ReqLeng As Int64

        Timer2.Enabled = False
        Status = TUSBK02AD_Ad_Stop(DevId)
        If (Status <> 0) Then
            Call TUSBK02AD_ErrorDisp(Status)
            FileClose(SaveFileNum)
            ReDim dat1(0)
            ReDim dat2(0)
            Call EnableDisableCont(0)
            Exit Sub
        End If

        ' Asks for up to 2^21 pairs. The loop below writes as many entries as ReqLeng holds after
        ' the call.
        ReqLeng = 2 ^ 21
        Status = TUSBK02AD_Get_Data(DevId, dat1(0), dat2(0), ReqLeng)
        If (Status <> 0) Then
            Timer2.Enabled = False
            FileClose(SaveFileNum)
            ReDim dat1(0)
            ReDim dat2(0)
            Call TUSBK02AD_ErrorDisp(Status)
            Call EnableDisableCont(0)
            Exit Sub
        End If

        'Write to File
        For Lengi = 0 To ReqLeng - 1
            ' Each pair is written as text, channel 1 then channel 2 separated by a comma and
            ' ending with CRLF.
            FilePut(SaveFileNum, dat1(Lengi) & "," & dat2(Lengi) & vbCrLf)
        Next
        FileClose(SaveFileNum)
        ReDim dat1(0)
        ReDim dat2(0)

        TotalLeng = TotalLeng + ReqLeng
        SamplingStatusDisp.Text = "TotalLeng = " & TotalLeng

        Call EnableDisableCont(0)

    End Sub

    Private Sub RecStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecStop.Click
        Call RecStop_Click()

    End Sub

    Private Sub SelExtClock_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelExtClock.CheckedChanged
        IntClock.Enabled = False
    End Sub

    Private Sub SelIntClk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelIntClk.CheckedChanged
        IntClock.Enabled = True
    End Sub

    Private Sub SoftTrigger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SoftTrigger.Click
        Call TUSBK02AD_SoftTrigger(DevId)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' A nonzero device check hides the form and skips the pin read for this tick.
        If (TUSBK02AD_Chk(DevId) <> 0) Then
            Me.Hide()
            Exit Sub
        End If
        DIO_Check()
    End Sub

    Private Sub DIO_Check()
        Dim Data As Byte
        Dim Status As Int32

        Status = TUSBK02AD_DIO_In(DevId, Data)
        If (Status <> 0) Then
            Call TUSBK02AD_ErrorDisp(Status)
            Me.Hide()
            Exit Sub
        End If

        ' Bit 0 is pin 0 and bit 1 is pin 1. For example, Data = 2 shows D0 Low and D1 High.
        If (Data And 1) Then
            D0State.Text = "High"
        Else
            D0State.Text = "Low"
        End If

        If (Data And 2) Then
            D1State.Text = "High"
        Else
            D1State.Text = "Low"
        End If
    End Sub

    ''' <summary>
    ''' Runs every 100 ms while recording. It asks how many pairs are ready, fetches that many into
    ''' the buffers, appends them to the file and adds them to TotalLeng.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim SamplingState As Byte
        Dim Lengi, DataLeng As Int64
        Dim Status As Int32

        Status = TUSBK02AD_Get_Status(DevId, SamplingState, DataLeng)
        If (Status <> 0) Then
            ' The timer is stopped before RecStop_Click so no further tick runs while the
            ' recording is shut down and the file closed.
            Timer2.Enabled = False
            Call TUSBK02AD_ErrorDisp(Status)
            Call RecStop_Click()
            Exit Sub
        End If

        Status = TUSBK02AD_Get_Data(DevId, dat1(0), dat2(0), DataLeng)
        If (Status <> 0) Then
            Timer2.Enabled = False
            Call TUSBK02AD_ErrorDisp(Status)
            Call RecStop_Click()
            Exit Sub
        End If

        'Write to File
        For Lengi = 0 To DataLeng - 1
            FilePut(SaveFileNum, dat1(Lengi) & "," & dat2(Lengi) & vbCrLf)
        Next
        TotalLeng = TotalLeng + DataLeng

        SamplingStatusDisp.Text = "Status = " & SamplingState & "   TotalLeng = " & TotalLeng
    End Sub

    Private Sub DevForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub GroupBox4_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox4.Enter

    End Sub
End Class
