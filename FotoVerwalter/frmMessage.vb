''' <summary>
''' Shows a text that closes itself after a given number of seconds, counted down by a one-second
''' timer started once the form is shown.
''' </summary>
Public Class frmMessage
    Private intRestsekunden As Integer = 0
    Private _txt As String
    Private _time As Integer

    Public Sub New(txt As String, time As Integer)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _txt = txt
        _time = time
    End Sub

    Private Sub frmMessage_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Timer1.Interval = 1000
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        intRestsekunden -= 1
        ' With a time of 3, the ticks leave 2, 1 and then 0, so the form closes after about three
        ' seconds.
        If intRestsekunden = 0 Then
            Me.Close()
        End If
    End Sub

    Private Sub frmMessage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        intRestsekunden = _time
        Label1.Text = _txt

    End Sub
End Class
