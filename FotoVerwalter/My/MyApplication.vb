Imports System.IO
Imports System.Reflection
Imports System.Security.AccessControl

Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Runs before the first form opens, and the order of its steps matters. First the start
        ''' path is settled, because every later file path is built by appending to it. Then come
        ''' the network flag, the registration, the Firebird setup and the server check, a restore,
        ''' the database connection and finally the column upgrades in Nachinstallation.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            ' Pfadvoreinstellung auslesen:
            Try
                ' OpenSubKey returns Nothing when the key is missing, so reading .Name throws and
                ' the empty Catch leaves strStartPath unset. A missing StartPath value also yields
                ' Nothing. Either case sends control into the next block.
                BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(strRegPfad)
                KeyName = BasisKey.Name
                key = "StartPath"
                strStartPath = CType(My.Computer.Registry.GetValue(KeyName, key, Nothing), String)
                BasisKey.Close()
            Catch ex As Exception

            End Try

            ' Start-Pfad eintragen, falls der Eintrag nicht vorhanden ist:
            Try
                If strStartPath Is Nothing Then
                    Try
                        ' Unter Windows "\"; der Firebird-Server liest den Datenbankpfad so, wie er übergeben wird
                        strStartPath = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & System.IO.Path.DirectorySeparatorChar
                        BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(strRegPfad)
                        KeyName = BasisKey.Name
                        key = "StartPath"
                        My.Computer.Registry.SetValue(KeyName, key, strStartPath)
                        BasisKey.Close()
                    Catch mex As Exception

                    End Try
                End If
            Catch ex As Exception

            End Try

            ' Feststellen, ob eine Netzwerkverbindung vorliegt:
            Try
                ' Any exception counts as no connection, so blNetzwerkverbindung is always
                ' assigned before the rest of start-up reads it.
                If clsNetworkConnections.CheckInternetConnectionIsAvailable Then
                    ' eine Verbindung besteht
                    blNetzwerkverbindung = True
                Else
                    blNetzwerkverbindung = False
                End If
            Catch ex As Exception
                blNetzwerkverbindung = False
            End Try

            ' Registrierung überprüfen:
            If Not File.Exists(strStartPath & "FV_Reg") Then
                ' ReadonlyAbbruch stays True unless FV_Reg was written successfully, so closing or
                ' cancelling the dialog ends the program here.
                frmProduktRegistrierung.ShowDialog()
                If frmProduktRegistrierung.ReadonlyAbbruch Then End
            Else
                Dim sReader As StreamReader = New StreamReader(strStartPath & "FV_Reg")
                Dim strName As String = ""
                Dim strLines() As String = Nothing
                Try
                    strName = sReader.ReadToEnd
                    ' FV_Reg holds GUID, date and the encrypted e-mail on separate CRLF lines.
                    ' With three lines the last one, index 2, is decrypted. A file with a single
                    ' line is accepted without decrypting anything.
                    strLines = strName.ToString.Trim.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                    If strLines.Length > 1 Then
                        strName = Decrypt(strLines(strLines.Length - 1).ToString)
                    End If
                    sReader.Close()
                Catch myex As Exception
                    ' A read or decrypt failure is treated like a missing file and asks for
                    ' registration again.
                    frmProduktRegistrierung.ShowDialog()
                    If frmProduktRegistrierung.ReadonlyAbbruch Then End
                End Try
            End If

            ' Firebirdpfade neu einrichten:
            Dim firebird As New clsFirebird(strStartPath)
            ' Needs the final strStartPath, so it must stay after the two registry blocks.
            firebird.Firebird_einrichten()

            ' prüfen, ob der Server läuft:
            If Not Ist_Server_als_Dienst_gestartet() Then
                ' Prozess_beenden and End stop here, before any database access is attempted.
                MsgBox("Der Firebird Server läuft nicht" & vbCrLf & vbCrLf & "Starte zuerst den Dienst [FirebirdServerDefaultInstance] und danach das Programm erneut")
                Prozess_beenden("FotoVerwalter Startform")
                End
            End If

            ' Backup-Dateien zurück schreiben, falls vorhanden:
            Restore()

            ' Verbindungsstring zur Datenbank
            Try
                ' If the key, the NETCn value or its decryption throws, the Catch creates FOTO.FDB
                ' and its table when the file is absent. Otherwise it only opens the first
                ' connection.
                BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(strRegPfad, True)
                KeyName = BasisKey.Name
                key = "NETCn"
                strVerbindungsstring = Decrypt(CType(My.Computer.Registry.GetValue(KeyName, key, ""), String))
                BasisKey.Close()
            Catch ex As Exception
                ' Die Datenbank ist nicht vorhanden  und muss erstellt werden
                If Not My.Computer.FileSystem.FileExists(strStartPath & "FOTO.FDB") Then
                    If Datenbank_FOTO_erstellt() Then
                        Fb_erste_Verbindung()
                        FbCreate_Table_FOTO()
                    Else
                        MsgBox("Es ist ein schwerwiegender Fehler aufgetreten. Die Datenbank konnte nicht erstellt werden")
                        End
                    End If
                Else
                    Fb_erste_Verbindung()
                End If
            End Try


            ' This check runs whether or not the registry read succeeded. Its exceptions are
            ' swallowed, so Verbindung_hergestellt below is the one test that decides whether
            ' start-up continues.
            Try
                ' Die Datenbank ist nicht vorhanden  und muss erstellt werden
                If Not My.Computer.FileSystem.FileExists(strStartPath & "FOTO.FDB") Then
                    If Datenbank_FOTO_erstellt() Then
                        Fb_erste_Verbindung()
                        FbCreate_Table_FOTO()
                    Else
                        MsgBox("Es ist ein schwerwiegender Fehler aufgetreten. Die Datenbank konnte nicht erstellt werden")
                        End
                    End If
                Else
                    Fb_erste_Verbindung()
                End If
            Catch ex As Exception

            End Try

            ' Nachinstallation runs commands on FbCn, so the program ends here rather than
            ' continue without a connection.
            If Not Verbindung_hergestellt() Then
                MsgBox("Die Verbindung zur Datenbank konnte nicht hergestellt werden")
                End
            End If

            ' Datenbank nachinstallieren
            Nachinstallation()

        End Sub

        ''' <summary>
        ''' Upgrades the FOTO table column by column. A SELECT of the column fails only when it does
        ''' not exist yet, and then ALTER TABLE adds it. iAnzahl counts the columns actually added:
        ''' 0 when both already exist, 2 on a database that has neither.
        ''' </summary>
        Private Sub Nachinstallation()
            Dim iAnzahl As Integer = 0

            ' Tabelle aktualisieren:
            sql = "SELECT DOPPELTE FROM FOTO"
            Fbcmd = New FirebirdSql.Data.FirebirdClient.FbCommand(sql, FbCn)
            Try
                Fbcmd.ExecuteNonQuery()
            Catch ex As Exception
                sql = "ALTER TABLE FOTO ADD DOPPELTE INTEGER"
                Fbcmd = New FirebirdSql.Data.FirebirdClient.FbCommand(sql, FbCn)
                Try
                    Fbcmd.ExecuteNonQuery()
                    iAnzahl += 1
                Catch mex As Exception

                End Try
            End Try
            sql = "SELECT FOTOBUCH FROM FOTO"
            Fbcmd = New FirebirdSql.Data.FirebirdClient.FbCommand(sql, FbCn)
            Try
                Fbcmd.ExecuteNonQuery()
            Catch ex As Exception
                sql = "ALTER TABLE FOTO ADD FOTOBUCH INTEGER DEFAULT 0"
                Fbcmd = New FirebirdSql.Data.FirebirdClient.FbCommand(sql, FbCn)
                Try
                    Fbcmd.ExecuteNonQuery()
                    iAnzahl += 1
                Catch mex As Exception

                End Try
            End Try
            ' A backup is taken only when the schema changed. Success is recognised by the leading
            ' text of the message that Backup returns.
            If iAnzahl > 0 Then
                ' Backup erstellen:
                If Backup(strStartPath & "Resources\Datensicherung", False).Trim.StartsWith("Die Datensicherung wurde erfolgreich ausgeführt") Then
                    ' Backupdatei kopieren
                    Dim dirinfo As DirectoryInfo
                    Dim strFileName As String = ""
                    Try
                        dirinfo = New DirectoryInfo(strStartPath & "Resources\Datensicherung\Backups")
                        For Each mdrFileinfo In dirinfo.GetFiles()
                            strFileName = mdrFileinfo.Name
                            If strFileName.Trim.StartsWith("FV_BACKUP_") Then
                                ' CopyFile without overwrite throws when the target already
                                ' exists. The surrounding Catch then ends the whole loop, leaving
                                ' the remaining FV_BACKUP_ files uncopied.
                                My.Computer.FileSystem.CopyFile(strStartPath & "Resources\Datensicherung\Backups\" & strFileName, strStartPath & "Resources\Datensicherung\RestoreSource\" & strFileName)
                                blNeustartDB = True
                            End If

                        Next
                    Catch ex As Exception

                    End Try
                End If
            End If

        End Sub
    End Class

End Namespace
