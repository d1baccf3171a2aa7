''' <summary>The main window's start, its panels and its end.</summary>
Public Class ProgramTests
    Inherits Harness

    <Fact>
    Public Sub StartLoadsTheDriverAndPollsEveryModuleId()
        Dim main = StartProgram("0")

        Assert.True(main.Visible)
        Assert.Equal("TUSB-K02ADサンプルプログラム", main.Text)
        Assert.Equal("終了", main.EndBtn.Text)
        ' Waiting for id 15 confirms the poll covers every id up to 15. The absent id 15 answers
        ' 6, while the attached id 0 answers 0.
        Assert.True(WaitFor(Function() Traced().Contains("TUSBK02AD_Chk(15) = 6")))
        ' Loading is the first driver call.
        Assert.Equal("TUSBK02AD_Load() = 0", Traced().First())
        Assert.Contains("TUSBK02AD_Chk(0) = 0", Traced())
    End Sub

    <Fact>
    Public Sub PanelsFollowTheAttachedModules()
        StartProgram("0 3")

        Assert.Equal("ID = 0  Panel", Panel(0).Text)
        Dim three = Panel(3)
        Assert.Equal("ID = 3  Panel", three.Text)

        ' Detaching module 3 hides its panel but leaves module 0's.
        SetModules("0")
        Assert.True(WaitFor(Function() Not three.Visible))
        Assert.NotNull(Panel(0))

        SetModules("0 3")
        ' Re-attaching shows the same form object again.
        Assert.Same(three, Panel(3))
    End Sub

    <Fact>
    Public Sub EndButtonStopsPollingUnloadsTheDriverAndEndsTheProgram()
        SetModules("0")
        Dim main As New Form1()
        ' Application.Run blocks, so this timer clicks the End button from inside its loop.
        Dim clicker As New Timer With {.Interval = 700}
        AddHandler clicker.Tick, Sub()
                                     clicker.Stop()
                                     main.EndBtn.PerformClick()
                                 End Sub
        clicker.Start()

        Application.Run(main)

        Assert.True(main.IsDisposed)
        Assert.False(main.Timer1.Enabled)
        ' Unloading is the last driver call.
        Assert.Equal("TUSBK02AD_Unload() = 0", Traced().Last())
    End Sub
End Class
