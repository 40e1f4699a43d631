Imports System.Net.NetworkInformation

''' <summary>
''' Prüft beim Programmstart, ob eine Internetverbindung besteht.
''' </summary>
Public Class clsNetworkConnections

    ''' <summary>
    ''' True, wenn strPingURLCynetor auf einen Ping antwortet. Jeder Fehler (Name nicht auflösbar,
    ''' kein Netz, Zeitüberschreitung) gilt als keine Verbindung; keine Exception verlässt die Funktion.
    ''' </summary>
    Public Shared Function CheckInternetConnectionIsAvailable() As Boolean
        ' Ausdrücklich vorbelegt, denn ein nicht zugewiesener Status wäre Connected (0).
        Dim state As InternetConnectionState = InternetConnectionState.Disconnected
        Try
            Using myPing As New Ping
                If myPing.Send(strPingURLCynetor, 3000).Status = IPStatus.Success Then
                    state = InternetConnectionState.Connected
                End If
            End Using
        Catch ex As Exception
            state = InternetConnectionState.Disconnected
        End Try
        Return state = InternetConnectionState.Connected
    End Function

End Class
