Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms against the driver stand-in: writes the modules file it reads, reads
''' the trace of its calls, pumps the message loop and closes every form after each test.
''' </summary>
Public MustInherit Class Harness
    Implements IDisposable

    Protected Shared ReadOnly WorkDir As String = Path.Combine(Path.GetTempPath(), "k02ad-tests-" & Process.GetCurrentProcess().Id)
    Private Shared ReadOnly ModulesFile As String = Path.Combine(WorkDir, "modules.txt")
    Private Shared ReadOnly TraceFile As String = Path.Combine(WorkDir, "trace.txt")
    Private Const DefaultInputs As String = "ch1=1.25 0.5" & vbLf & "ch2=-0.5"

    Shared Sub New()
        Directory.CreateDirectory(WorkDir)
        Environment.SetEnvironmentVariable("K02AD_MODULES", ModulesFile)
        Environment.SetEnvironmentVariable("K02AD_TRACE", TraceFile)
    End Sub

    Protected Shared Sub SetModules(ids As String, Optional inputs As String = DefaultInputs)
        File.WriteAllText(ModulesFile, "ids=" & ids & vbLf & inputs & vbLf)
    End Sub

    Protected Shared Function Traced() As String()
        Return If(File.Exists(TraceFile), File.ReadAllLines(TraceFile), New String() {})
    End Function

    ''' <summary>Shows the main window as the program starts it, with a fresh trace.</summary>
    Protected Shared Function StartProgram(ids As String, Optional inputs As String = DefaultInputs) As Form1
        SetModules(ids, inputs)
        File.Delete(TraceFile)
        Dim main As New Form1()
        main.Show()
        Return main
    End Function

    ''' <summary>The shown panel of module Id, once the main window has opened it.</summary>
    Protected Shared Function Panel(id As Short) As DevForm
        Dim found As DevForm = Nothing
        WaitFor(Function()
                    found = Application.OpenForms.OfType(Of DevForm)().FirstOrDefault(Function(f) f.Visible AndAlso f.DevId = id)
                    Return found IsNot Nothing
                End Function)
        Return found
    End Function

    Protected Shared Function WaitFor(condition As Func(Of Boolean), Optional seconds As Double = 5) As Boolean
        Dim deadline = DateTime.Now.AddSeconds(seconds)
        Do
            Application.DoEvents()
            If condition() Then Return True
            Threading.Thread.Sleep(10)
        Loop While DateTime.Now < deadline
        Return False
    End Function

    Protected Shared Sub Pump(seconds As Double)
        WaitFor(Function() False, seconds)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
            f.Close()
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Answers the modal boxes that a click opens, from a timer of the same message loop: each
    ''' message box is read and closed with OK, and a Save As dialog is given SaveAs.
    ''' </summary>
    Protected Class Modals
        Implements IDisposable

        Public ReadOnly Messages As New List(Of String)
        Public SaveAs As String
        Private WithEvents Answerer As New Timer With {.Interval = 50, .Enabled = True}

        Private Sub Answer(sender As Object, e As EventArgs) Handles Answerer.Tick
            For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible).ToList()
                If f.GetType().Name = "MessageBoxForm" Then
                    Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                    Find(Of Button)(f).First(Function(b) b.Text = "OK").PerformClick()
                ElseIf f.Text = "Save As" Then
                    Find(Of ComboBox)(f).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = SaveAs
                    Find(Of Button)(f).First(Function(b) b.Text = "Save").PerformClick()
                End If
            Next
        End Sub

        Private Shared Function Find(Of T As Control)(parent As Control) As IEnumerable(Of T)
            Return parent.Controls.OfType(Of T)().Concat(parent.Controls.Cast(Of Control)().SelectMany(Function(c) Find(Of T)(c)))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Answerer.Dispose()
        End Sub
    End Class
End Class
