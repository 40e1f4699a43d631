Imports System.IO
Imports Renci.SshNet

''' <summary>
''' Lädt einzelne Dateien per SFTP (SSH.NET) von einem Server herunter.
''' </summary>
Public Class Sftp
    Private ReadOnly _host As String
    Private ReadOnly _user As String
    Private ReadOnly _password As String
    Private ReadOnly _port As Integer

    ''' <summary>
    ''' Merkt sich die Zugangsdaten; verbunden wird erst beim Download.
    ''' </summary>
    ''' <param name="appStartPath">Programmpfad des Aufrufers (wird für den Download nicht gebraucht).</param>
    Public Sub New(ByVal appStartPath As String, ByVal host As String, ByVal user As String, ByVal password As String, ByVal port As Integer)
        Me._host = host
        Me._user = user
        Me._password = password
        Me._port = port
    End Sub

    ''' <summary>
    ''' Lädt remotePath nach localPath. False, wenn es die Datei auf dem Server nicht gibt; die
    ''' lokale Datei bleibt dann unberührt. Verbindungs- und Übertragungsfehler fangen die Aufrufer.
    ''' </summary>
    Public Function DownloadFile(ByVal remotePath As String, ByVal localPath As String) As Boolean
        Using client As New SftpClient(Me._host, Me._port, Me._user, Me._password)
            client.Connect()
            If Not client.Exists(remotePath) Then Return False
            ' Mono kürzt mit File.Create die Datei, bevor es die Freigabe prüft: ein zweiter Download derselben Datei leerte den ersten
            Using fs As New FileStream(localPath, FileMode.OpenOrCreate, FileAccess.Write, FileShare.None)
                fs.SetLength(0)
                client.DownloadFile(remotePath, fs)
            End Using
            client.Disconnect()
        End Using
        Return File.Exists(localPath)
    End Function

End Class
