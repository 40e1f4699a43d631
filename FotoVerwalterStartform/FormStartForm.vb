''' <summary>
''' On load, reads an install folder from the current user's registry, moves any files waiting in
''' its Release subfolder up into that folder, then starts FotoVerwalter.exe from it. A timer
''' meanwhile cycles the progress bar. The folder is read once into startpath and reused for the
''' move and the launch, so both paths rely on it ending with a backslash. If the launch fails, the
''' form reports the error and closes itself.
''' </summary>
Public Class FormStartForm
    Private startpath As String = ""
    Dim BasisKey As Microsoft.Win32.RegistryKey
    Dim KeyName As String ' Der Pfad zum Schlüssel

    Dim colorCtlBackground5 As Color = Color.FromArgb(47, 47, 50)

    Private Sub FormStartForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = colorCtlBackground5
        Me.Timer1.Enabled = True

        ' An empty result makes both the Release folder and the program path relative to the
        ' current working directory.
        startpath = Get_Str_Value("Software\" & My.Application.Info.CompanyName & "\" _
                                  & "FotoVerwalter", "StartPath")
        Dim ReleaseFolder As String = startpath & "Release\"

        Try
            If My.Computer.FileSystem.DirectoryExists(ReleaseFolder) Then
                Dim ReleaseVerzeichnis As New IO.DirectoryInfo(ReleaseFolder)
                If ReleaseVerzeichnis.GetFiles().Length > 0 Then
                    For Each f As IO.FileInfo In ReleaseVerzeichnis.GetFiles
                        Try
                            ' Overwrites a file of the same name in startpath; a file that fails
                            ' to move is skipped and the loop goes on.
                            My.Computer.FileSystem.MoveFile(f.FullName, startpath & f.Name, True)
                            IO.File.Delete(f.FullName)
                        Catch ex As Exception
                        End Try

                    Next
                End If
            End If
        Catch ex As Exception
        End Try

        Dim myProgram As New ProcessStartInfo()
        Try
            With myProgram
                .FileName = startpath & "FotoVerwalter.exe"
            End With
        Catch ex As Exception

        End Try
        Try
            Process.Start(myProgram)
        Catch ex As Exception
            ' Ohne gestartetes Programm beendet niemand die Startform: melden und schließen.
            MsgBox("FotoVerwalter konnte nicht gestartet werden:" & vbCrLf & myProgram.FileName & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Me.Close()
        End Try

    End Sub

    Private Function Get_Str_Value(subkey As String, key As String)

        Try
            ' Einen Schlüssel öffnen
            BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(subkey)
            ' A missing subkey makes OpenSubKey return Nothing, so this line throws and the Catch
            ' returns "".
            KeyName = BasisKey.Name
            ' Einlesen des Strings
            Dim Str_Value As String = CStr(My.Computer.Registry.GetValue(KeyName, key, ""))
            ' Freigeben des Schlüssels
            BasisKey.Close()

            ' Rückgabe
            Return Str_Value
        Catch ex As Exception
            Return ""
        End Try


    End Function

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Each tick adds one, and reaching Maximum resets to 0, so the bar loops endlessly.
        Me.PgBarScan.Value += 1
        If Me.PgBarScan.Value >= Me.PgBarScan.Maximum Then
            Me.PgBarScan.Value = 0
        End If
    End Sub
End Class
