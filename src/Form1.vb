' Watches device IDs 0 to 15 on a 500 ms timer and opens a DevForm panel for each one that the
' driver reports as connected. DevStatus and IdDevForm are parallel arrays indexed by ID. A True
' entry means that ID's panel was shown, and the timer clears it once the panel is no longer
' visible. The driver is loaded before the timer starts, and the timer is stopped before the
' driver is unloaded.
Option Strict On

Imports System.ComponentModel
Imports System.Windows.Forms

Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Indexed by device ID 0 to 15; a True entry keeps the timer from checking that ID again until
    ''' its panel is hidden.
    ''' </summary>
    Dim DevStatus(15) As Boolean        'デバイスの状態:表示中=True
    Dim IdDevForm(15) As DevForm

    'プログラムの開始
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        TUSBK02AD_Load()        'デバイスドライバーオープン

        For i = 0 To 15
            DevStatus(i) = False
            IdDevForm(i) = New DevForm()
        Next i

        Timer1.Interval = 500
        Timer1.Enabled = True
    End Sub

    'プログラムの終了
    Private Sub Form1_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Dim i As Integer

        ' Stopped first so that no tick can call the driver after it has been unloaded.
        Timer1.Enabled = False

        For i = 0 To 15
            IdDevForm(i) = Nothing
        Next i

        TUSBK02AD_Unload()      'デバイスドライバークローズ
    End Sub

    'パネルの表示
    Private Sub OpenPanel(ByVal Id As Short)
        ' A panel that was closed is disposed, so a new one takes its place.
        If IdDevForm(Id).IsDisposed Then
            IdDevForm(Id) = New DevForm()
        End If
        IdDevForm(Id).SetId(Id)
        IdDevForm(Id).Show()
        DevStatus(Id) = True
    End Sub

    'タイマー
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim i As Short

        For i = 0 To 15
            If DevStatus(i) = False Then
                ' A result of 0 counts as connected, which matches the success code in
                ' TUSBK02AD_ErrorDisp.
                If TUSBK02AD_Chk(i) = 0 Then 'デバイス接続チェック
                    OpenPanel(i)
                End If
            Else
                ' A closed panel is no longer visible, so the ID is polled again on the next tick
                ' and reopened if it is still connected.
                If IdDevForm(i).Visible = False Then
                    DevStatus(i) = False
                End If
            End If
        Next i

    End Sub

    'プログラムの終了
    Private Sub EndBtn_Click(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles EndBtn.Click
        Close()
    End Sub
End Class
