' Stand-in for Windows' service control (System.ServiceProcess.ServiceController), whose Status
' throws NotImplementedException under Mono. It answers for the Firebird server of this machine,
' Debian's firebird3.0 service: Running while something accepts connections on localhost:3050,
' else Stopped; Start() starts that service.
Imports System.Net.Sockets
Imports System.ServiceProcess

Public Class ServiceController
    Private ReadOnly _name As String

    Public Sub New(name As String)
        _name = name
    End Sub

    Public ReadOnly Property Status As ServiceControllerStatus
        Get
            Try
                Using client As New TcpClient()
                    If client.ConnectAsync("127.0.0.1", 3050).Wait(2000) Then Return ServiceControllerStatus.Running
                End Using
            Catch ex As Exception
            End Try
            Return ServiceControllerStatus.Stopped
        End Get
    End Property

    Public Sub Start()
        Using p As Process = Process.Start("service", "firebird3.0 start")
            p.WaitForExit(60000)
        End Using
        For i As Integer = 1 To 20
            If Status = ServiceControllerStatus.Running Then Exit Sub
            Threading.Thread.Sleep(500)
        Next
    End Sub
End Class
