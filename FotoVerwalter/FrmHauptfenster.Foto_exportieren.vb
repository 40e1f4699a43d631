Imports FirebirdSql.Data.FirebirdClient

Partial Public Class FrmHauptfenster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Exportiert alle ausgewählten Zeilen. Im Exportmodus (TSMI1 - TSMI6) in einen gewählten Ordner
    ''' und im Format intFormat; im Fotobuchmodus (ExportTSMI) in den Ordner des Fotobuchs, der nur
    ''' einmal je Buch erfragt wird, und im Format frmFotobuch._intFormat.
    ''' </summary>
    Private Sub Foto_exportieren()
        Dim blBrowserÖffnen As Boolean = Not blFotobuch

        If blFotobuch And blAbbruchFotobuchName Then
            frmFotobuch.ShowDialog()
            If frmFotobuch._abbruch Then Exit Sub
            blBrowserÖffnen = frmFotobuch._BrowserÖffnen
            ' Den Ordner strStartPath & Buchname hat frmFotobuch angelegt.
            If Not blBrowserÖffnen Then strPfadname = strStartPath & frmFotobuch._BuchName & "\"
        End If

        If blBrowserÖffnen Then
            Dim myDialog As New FolderBrowserDialog With {.Description = "Bitte Speicherpfad wählen...",
                    .ShowNewFolderButton = True}
            If strLetzterBrowserPfad = "" Then
                myDialog.SelectedPath = strStartPath
            Else
                myDialog.SelectedPath = strLetzterBrowserPfad
            End If
            If Not myDialog.ShowDialog = Windows.Forms.DialogResult.OK Then Exit Sub
            strLetzterBrowserPfad = myDialog.SelectedPath & "\"
            strPfadname = strLetzterBrowserPfad
            myDialog.Dispose()
        End If

        If blFotobuch Then
            ' Weitere Exporte in dieses Buch fragen nicht mehr nach dem Ordner.
            blAbbruchFotobuchName = False
            AnsehenTSMI.Visible = True
        End If

        Dim intAnzahl As Integer = 0
        For Each row As DataGridViewRow In Dgv.SelectedRows
            Try
                sql = "SELECT IMG_DATA FROM FOTO WHERE ID = @ID"
                Fbcmd = New FbCommand(sql, FbCn)
                Fbcmd.Parameters.AddWithValue("@ID", row.Cells("ID").Value)
                Dim bmpFoto As Bitmap = GetBmp(Fbcmd.ExecuteScalar)
                Dim strDateiname As String = strPfadname & row.Cells("FOTO_NAME").Value.ToString & "." & Dateierweiterung_auslesen(bmpFoto)

                ' So gedreht, wie es angezeigt wird
                Foto_Reproduzieren(strDateiname, New clsBilddrehen(bmpFoto).BildGedreht, False)
                If Not My.Computer.FileSystem.FileExists(strDateiname) Then Continue For

                If blFotobuch Then
                    ' Die Zwischendatei löscht das Beenden des Fotobuchs (lstKonvertierteFotosLöschen).
                    Foto_konvertieren_export(strDateiname)
                    row.DefaultCellStyle.BackColor = Color.LightGreen
                Else
                    ' Wie beim Export eines einzelnen Fotos: hat Foto_konvertieren umgewandelt (und die
                    ' Zwischendatei vermerkt), wird die Zwischendatei gleich gelöscht.
                    Dim intVermerkt As Integer = lstKonvertierteFotosLöschen.Count
                    Foto_konvertieren(strDateiname)
                    If lstKonvertierteFotosLöschen.Count > intVermerkt Then
                        My.Computer.FileSystem.DeleteFile(strDateiname)
                    End If
                End If
                intAnzahl += 1
            Catch ex As Exception
            End Try
        Next

        MsgBox(intAnzahl & " Fotos wurden exportiert nach" & vbCrLf & "[" & strPfadname & "]")
    End Sub

End Class
