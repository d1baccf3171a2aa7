''' <summary>
''' A module's panel as the main window opens it. Each test takes a module id of its own,
''' since the stand-in keeps a module's pins and inputs for the whole run.
''' </summary>
Public Class PanelTests
    Inherits Harness

    <Fact>
    Public Sub DigitalIOStartsFromTheModuleAndSetsModes()
        ' The driver calls that follow run before the main window exists, so the panel must read
        ' the module's existing pin settings rather than impose its own: pin 1 was left an input
        ' and pin 2 was driven high.
        SetModules("4")
        TUSBK02AD_Load()
        TUSBK02AD_DIO_Out(4, 1, 1)
        TUSBK02AD_DIO_Dir(4, 1, 1)
        ' With din=0 the input pin reads Low, while pin 2 reads back the High it is driving.
        StartProgram("4", "din=0")
        Dim p = Panel(4)
        Assert.Equal("INPUT", p.IOSEL1.Text)
        Assert.Equal("HIGH", p.IOSEL2.Text)
        Assert.True(WaitFor(Function() p.D0State.Text = "Low" AndAlso p.D1State.Text = "High"))

        ' Choosing index 2 turns pin 1 into a high output, and index 0 makes it an input again,
        ' which reads din=0 as Low.
        p.IOSEL1.SelectedIndex = 2
        Assert.True(WaitFor(Function() p.D0State.Text = "High"))
        p.IOSEL1.SelectedIndex = 0
        Assert.True(WaitFor(Function() p.D0State.Text = "Low"))
        ' Only the modules file changes here, with no click, so the panel must be re-reading its
        ' inputs on its own.
        SetModules("4", "din=1")
        Assert.True(WaitFor(Function() p.D0State.Text = "High"))
    End Sub

    <Fact>
    Public Sub ClockOutputShowsTheActualPeriodAndRefusesBadRequests()
        StartProgram("5")
        Dim p = Panel(5)
        p.ExtClock.Text = "1010"
        ' The display shows the period the module can actually produce rather than the one typed:
        ' 1010 becomes 1,016.
        Assert.Equal("1,016", p.ExtClockDisp.Text)
        p.ClockOut.PerformClick()
        Assert.Equal("CLOCK", p.IOSEL2.Text)
        ' After a pause, the mode must still read CLOCK, so periodic updates must not overwrite
        ' it.
        Pump(0.3)
        Assert.Equal("CLOCK", p.IOSEL2.Text)

        Using answers As New Modals()
            ' A non-numeric request and one just above 500000000 must each give its own message.
            For Each request In {"abc", "500000001"}
                p.ExtClock.Text = request
                p.ClockOut.PerformClick()
            Next
            Assert.Equal({"An input value is invalid.", "Cycle is outside the range."}, answers.Messages)
        End Using
        ' Only the valid request reaches the driver; refused requests never call it.
        Assert.Single(Traced().Where(Function(l) l.StartsWith("TUSBK02AD_ExtTimer_Set")))
    End Sub

    <Fact>
    Public Sub ConvertShowsEachChannelInVolts()
        StartProgram("6")
        Dim p = Panel(6)
        ' Channel 1 takes its listed values in turn, 1.25 and then 0.5, while channel 2's single
        ' value repeats.
        p.SingleSample.PerformClick()
        Assert.Equal({"1.250", "-0.500"}, {p.AD_DATA_1.Text, p.AD_DATA_2.Text})
        p.SingleSample.PerformClick()
        Assert.Equal({"0.500", "-0.500"}, {p.AD_DATA_1.Text, p.AD_DATA_2.Text})
    End Sub

    <Fact>
    Public Sub SoftTriggeredRecordingWritesOneLinePerSampleOfTheSelectedChannel()
        StartProgram("7")
        Dim p = Panel(7)
        p.SEL2.Checked = False
        Dim dat = StartRecording(p, "soft.dat")
        Pump(0.3)
        ' Before the trigger, status 1 shows nothing recorded yet.
        Assert.Equal("Status = 1   TotalLeng = 0", p.SamplingStatusDisp.Text)

        p.SoftTrigger.PerformClick()
        Assert.True(Sampling(p))
        p.RecStop.PerformClick()

        Dim lines = File.ReadAllLines(dat)
        Assert.Equal("TotalLeng = " & lines.Length, p.SamplingStatusDisp.Text)
        ' The counts alternate with channel 1's two voltages, 1.25 and 0.5.
        Assert.Equal(Enumerable.Range(0, lines.Length).Select(Function(i) If(i Mod 2 = 0, "3072,0", "2458,0")), lines)
        Assert.True(p.RecStart.Enabled)

        dat = StartRecording(p, "closed.dat")
        p.SoftTrigger.PerformClick()
        Assert.True(Sampling(p))
        ' Closing the panel during a recording must still release the file with its data. The
        ' module is still attached, so a visible panel for id 7 must be found afterwards.
        p.Close()
        AssertClosedWithData(dat)
        Assert.NotNull(Panel(7))
    End Sub

    <Fact>
    Public Sub LevelTriggerSendsItsCountsAndRecordsBothChannels()
        StartProgram("9", "ch1=1" & vbLf & "ch2=2.5")
        Dim p = Panel(9)
        p.TriggerType.SelectedIndex = 4
        p.TriggerLevel.Text = "1.0"
        p.HysLevel.Text = "10"
        Dim dat = StartRecording(p, "level.dat")
        ' The level 1.0 and the hysteresis 10 reach the driver as counts, 2867 and 8.
        Assert.Contains("TUSBK02AD_Trigger_Set(9, 4, 2867, 8, 0) = 0", Traced())
        Assert.True(Sampling(p))
        p.RecStop.PerformClick()

        Dim lines = File.ReadAllLines(dat)
        Assert.NotEmpty(lines)
        ' Both channels are recorded. Channel 1, at 1 V, matches the trigger count 2867.
        Assert.All(lines, Sub(l) Assert.Equal("2867,4095", l))
        Assert.Equal("TotalLeng = " & lines.Length, p.SamplingStatusDisp.Text)
    End Sub

    <Fact>
    Public Sub RecordingRefusesBadSettings()
        StartProgram("10")
        Dim p = Panel(10)
        p.TriggerType.SelectedIndex = 4
        Dim cases = {
            (Box:=p.IntClock, Text:="abc", Message:="An clock input value is invalid."),
            (Box:=p.IntClock, Text:="49999", Message:="Cycle is outside the range."),
            (Box:=p.TriggerLevel, Text:="x", Message:="Trigger Level is invalid."),
            (Box:=p.TriggerLevel, Text:="2.6", Message:="Trigger Level is outside the range."),
            (Box:=p.HysLevel, Text:="y", Message:="Hysterisys Level is invalid."),
            (Box:=p.HysLevel, Text:="51", Message:="Hysterisys Level is outside the range."),
            (Box:=p.PreTriggerLen, Text:="z", Message:="Pre Trigger Len. is invalid"),
            (Box:=p.PreTriggerLen, Text:="1048577", Message:="Pre Trigger Len. is outside the range.")}
        Dim dat = Path.Combine(WorkDir, "refused.dat")
        For Each c In cases
            ' Each case restores the good text afterwards, so the next case fails only on its own
            ' box.
            Dim good = c.Box.Text
            c.Box.Text = c.Text
            Using answers As New Modals With {.SaveAs = dat}
                p.RecStart.PerformClick()
                Assert.Equal({c.Message}, answers.Messages)
            End Using
            c.Box.Text = good
        Next
        ' A refused setting must neither create the file nor set a trigger.
        Assert.False(File.Exists(dat))
        Assert.DoesNotContain(Traced(), Function(l) l.StartsWith("TUSBK02AD_Trigger_Set"))
    End Sub

    <Fact>
    Public Sub DetachedModuleDuringRecordingShowsTheDriverMessageAndClosesTheFile()
        StartProgram("8")
        Dim p = Panel(8)
        p.TriggerType.SelectedIndex = 4
        Dim dat = StartRecording(p, "detached.dat")
        Assert.True(Sampling(p))
        Using answers As New Modals()
            ' An empty id list detaches module 8 in the middle of the recording.
            SetModules("")
            Assert.True(WaitFor(Function() answers.Messages.Count > 0 AndAlso Not p.Timer2.Enabled))
            ' The driver's own message is shown unchanged.
            Assert.Equal("デバイスが見つかりませんでした", answers.Messages.First())
        End Using
        AssertClosedWithData(dat)
        ' Once the module is attached again, its panel accepts a new recording.
        SetModules("8")
        Assert.True(Panel(8).RecStart.Enabled)
    End Sub

    ''' <summary>Starts a recording of a sample a millisecond into a new .dat file, and returns its path.</summary>
    Private Shared Function StartRecording(p As DevForm, name As String) As String
        Dim dat = Path.Combine(WorkDir, name)
        p.IntClock.Text = "1000000"
        ' The click blocks in the Save As dialog. The Modals timer ticks inside that modal loop
        ' and supplies the path, so the recording has started when the click returns.
        Using answers As New Modals With {.SaveAs = dat}
            p.RecStart.PerformClick()
        End Using
        Return dat
    End Function

    ''' <summary>Asserts that no one holds the recording's file open and that it holds data.</summary>
    Private Shared Sub AssertClosedWithData(dat As String)
        ' FileShare.None makes this open throw while the program still holds the file.
        Using closed As New FileStream(dat, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            Assert.True(closed.Length > 0)
        End Using
    End Sub

    ''' <summary>Waits until the status line shows samples taken after the trigger.</summary>
    Private Shared Function Sampling(p As DevForm) As Boolean
        ' Status 2 with a count whose first digit is not 0 means samples have been taken.
        Return WaitFor(Function() p.SamplingStatusDisp.Text Like "Status = 2   TotalLeng = [1-9]*")
    End Function
End Class
