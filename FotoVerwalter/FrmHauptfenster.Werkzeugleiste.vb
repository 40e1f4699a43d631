Imports FirebirdSql.Data.FirebirdClient
Partial Public Class FrmHauptfenster
    Inherits System.Windows.Forms.Form

    Private Sub TSBLaden_Click(sender As Object, e As EventArgs) Handles TSBLaden.Click
        Me.Cursor = Cursors.WaitCursor
        sql = "SELECT COUNT (ID) FROM FOTO"
        Fbcmd = New FbCommand(sql, FbCn)
        ' DB auslesen
        Dim Anzahl As Integer = 0
        Try
            ' CInt turns the count into an Integer. A failing query shows its message, restores
            ' the cursor and leaves the grid and filters untouched.
            Anzahl = CInt(Fbcmd.ExecuteScalar)
        Catch ex As Exception
            MsgBox("Die Fotos konnten nicht geladen werden" & vbNewLine & vbNewLine & ex.Message)
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try


        ' An empty FOTO table unbinds the grid, so rows from an earlier load disappear.
        If Anzahl = 0 Then
            Dgv.DataSource = Nothing
            MsgBox("Die Datenbank enthält noch keine Fotos")
            Me.Cursor = Cursors.Default

        Else


            ' Combobox_Items_laden
            Combobox_Items_laden("GRUPPE_1", CbxGruppe1)
            Combobox_Items_laden("GRUPPE_2", CbxGruppe2)
            Combobox_Items_laden("FOTO_NAME", CbxName)

            ' Combobox JAHR Items 
            Dim dt As New DataTable
            ' Each year appears once. If Fill fails, the error is swallowed and CbxJahr is bound
            ' to an empty table.
            FbDa = New FbDataAdapter("SELECT DISTINCT JAHR FROM FOTO", FbCn)
            Try
                FbDa.Fill(dt)
            Catch ex As Exception
            End Try
            Dim bs As New BindingSource
            bs.DataSource = dt

            ' Binding to a non-empty list selects its first item. Setting SelectedIndex to -1 and
            ' clearing Text afterwards leaves the year filter blank instead of preselected.
            With CbxJahr
                .DataSource = bs
                .DisplayMember = "JAHR"
                .SelectedIndex = -1
                .Text = ""
            End With

            ' Daten in Tabelle anzeigen
            blPbx0Aktualisieren = False
            ' blPbx0Aktualisieren is False from just above this line until after ClearSelection.
            ' During that time Dgv_SelectionChanged loads no preview for selected rows, but an
            ' empty selection still hides Pbx0 and resets intID to -1.
            Call Dgv_initialize()
            Dgv.ClearSelection()

            ' From here on, selection changes load previews again.
            blPbx0Aktualisieren = True

            ' Labels unten 
            TSLAnzahlGruppe1.Text = CbxGruppe1.Items.Count.ToString & " Gruppen"
            TSLAnzahlGruppe2.Text = CbxGruppe2.Items.Count.ToString & " Unter-Gruppen"
            TSLAnzahlFotos.Text = Dgv.Rows.Count.ToString & " Fotos"
            TSLLadezeit.Text = "Ladezeit: " & intLadezeit.ToString & " mS"
            SplitContainer5.Panel2Collapsed = False

            ' PbxVollbild is Nothing until Thumpnail_generieren first creates it, so Hide can
            ' throw here; the error is swallowed.
            Try
                PbxVollbild.Hide()
            Catch ex As Exception

            End Try


            ' The grid can be empty although the count was above zero, and then the bottom
            ' toolstrip is hidden.
            If Dgv.Rows.Count = 0 Then
                TSUnten.Hide()
                Me.Cursor = Cursors.Default

            Else
                CbxSuchfeld.Enabled = True

                TSBTabelleAnzeigen.Visible = True
                ' This caption must match the text tested in ToolStripButton4_Click, mnemonic
                ' ampersand included, or the first toggle shows the grid instead of hiding it.
                TSBTabelleAnzeigen.Text = "&Tabelle verbergen"
                TSSTabelleAnzeigen.Visible = True


                ' Only direct children of GbxFilter are visited, so radio buttons inside a nested
                ' container keep their state.
                For Each cntrl As Control In GbxFilter.Controls
                    If TypeOf (cntrl) Is RadioButton Then
                        Dim rb As RadioButton = CType(cntrl, RadioButton)
                        rb.Checked = False
                    End If
                Next
                Me.Cursor = Cursors.Default
            End If

        End If
    End Sub
    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        ' The text returned by Backup is shown as the message.
        MsgBox(Backup(strStartPath & "Resources\Datensicherung", False))
    End Sub

    Private Sub InAnderemVerzeichnisToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles InAnderemVerzeichnisToolStripMenuItem1.Click
        Dim fb As New FolderBrowserDialog

        fb.Description = "Bitte Speicherpfad für die Datensicherung wählen..."
        fb.ShowNewFolderButton = True
        fb.SelectedPath = strStartPath
        ' On OK, a backup is first made into the default folder and its result is dropped. Then a
        ' second backup goes into the chosen folder, and only that result is shown.
        If fb.ShowDialog = DialogResult.OK Then
            Backup(strStartPath & "Resources\Datensicherung", False)
            MsgBox(Backup(fb.SelectedPath, True))
            fb.Dispose()
        End If


    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        frmWinExplore.ShowDialog()
    End Sub

    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles TSBTabelleAnzeigen.Click
        ' sender is late-bound and its Text is compared with the exact caption. Any other text,
        ' including the initial one, counts as hidden, so the first click sets "verbergen" and
        ' shows the grid.
        If sender.text = "&Tabelle verbergen" Then
            sender.text = "&Tabelle zeigen"
            Dgv.Hide()
        Else
            sender.text = "&Tabelle verbergen"
            Dgv.Show()
        End If
    End Sub

    Private Sub AnToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnToolStripMenuItem.Click
        ' The menu caption holds the on/off state. Switching on resets idx to 0, x to the form's
        ' current width and y to 10 before the timer starts.
        If sender.text = "&aus" Then
            blLaufbild = False
            sender.text = "&an"
            PbxLaufbilder.Hide()
            TmrLaufbilder.Stop()
            PbxLaufbilder.Hide()
        Else
            idx = 0
            x = Width
            y = 10
            blLaufbild = True
            sender.text = "&aus"
            TmrLaufbilder.Start()

        End If
    End Sub

    Private Sub InfoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles InfoToolStripMenuItem1.Click
        MsgBox("Die laufenden Bilder können gegen andere Fotos ausgetauscht werden" & vbNewLine & "Dazu ersetze oder ergänze die Fotos im Ordner" & vbNewLine &
               "[" & strStartPath & "Laufbilder]" & vbNewLine & "enthaltenen Dateien")
    End Sub

    Private Sub ToolStripButton5_Click(sender As Object, e As EventArgs) Handles ToolStripButton5.Click
        frmDevKennwortDialog1.ShowDialog()

        ' The trimmed entry is compared with a fixed text, and a match opens frmDevDevelopper
        ' without blocking. A mismatch reports a wrong password unless the entry is "Abbruch" or
        ' empty.
        If Not frmDevKennwortDialog1._kennwort.ToString.Trim.Equals("<DEVELOPER_PASSWORD>") Then
            If frmDevKennwortDialog1._kennwort.ToString.Trim <> "Abbruch" And frmDevKennwortDialog1._kennwort.ToString.Trim.Equals(String.Empty) = False Then
                MsgBox("Das Kennwort ist falsch")
            End If
        Else
            frmDevDevelopper.Show()
        End If
    End Sub

    Private Sub SpeichernToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SpeichernToolStripMenuItem.Click
        Me.Hide()
        ' One import form is kept in _frmSpeichern and reused on later clicks, so its state from
        ' earlier use remains.
        If _frmSpeichern IsNot Nothing Then
            _frmSpeichern.Show()
        Else
            _frmSpeichern = New frmImport
            _frmSpeichern.Show()
        End If
    End Sub

    Private Sub UmbenennenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UmbenennenToolStripMenuItem.Click

        ' Both picture lists are reset before the rename form is shown or reused.
        lstAlleBilder = Nothing
        lstIndexAusgewählteBilder = Nothing
        Me.Hide()
        If _frmUmbenennen IsNot Nothing Then
            _frmUmbenennen.Show()
        Else
            _frmUmbenennen = New frmUmbenennen
            _frmUmbenennen.Show()
        End If
    End Sub

    Private Sub DruckvorschauToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles DruckvorschauToolStripMenuItem.Click
        Try
            With PrintPreviewDialog1
                .Document = PrintImage
                ' Die Vorschau lässt unter Mono ihren PrintController am Dokument; danach druckt es wieder mit seinem eigenen
                Dim steuerung As Printing.PrintController = PrintImage.PrintController
                .ShowDialog()
                ' The controller is put back only if ShowDialog returns normally. An exception
                ' skips this line and is swallowed.
                PrintImage.PrintController = steuerung
            End With
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DruckenToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles DruckenToolStripMenuItem.Click
        Try
            With PrintImage
                .DocumentName = "Print Picture"
                Try
                    ' Print errors are swallowed, so a failed print shows no message.
                    .Print()
                Catch ex As Exception

                End Try

            End With
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ToolStripButton6_Click(sender As Object, e As EventArgs) Handles ToolStripButton6.Click
        frmProgInfo.ShowDialog()
    End Sub

    Private Sub BearbeitenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BearbeitenToolStripMenuItem.Click

        ' The three lists copy the current combobox entries as text for the edit dialog to offer
        ' as choices.
        Dim lstGruppen1 As New List(Of String)
        If CbxGruppe1.Items.Count > 0 Then
            For i = 0 To CbxGruppe1.Items.Count - 1
                lstGruppen1.Add(CbxGruppe1.Items(i).ToString)
            Next
        End If
        Dim lstGruppen2 As New List(Of String)
        If CbxGruppe2.Items.Count > 0 Then
            For i = 0 To CbxGruppe2.Items.Count - 1
                lstGruppen2.Add(CbxGruppe2.Items(i).ToString)
            Next
        End If
        Dim lstName As New List(Of String)
        If CbxName.Items.Count > 0 Then
            For i = 0 To CbxName.Items.Count - 1
                lstName.Add(CbxName.Items(i).ToString)
            Next
        End If

        ' The ID for the WHERE clause comes from column 0. A DBNull there, or an intRowindex
        ' outside the rows, throws before the dialog opens, and nothing here catches it.
        Dim intID As Integer = CInt(Dgv.Rows(intRowindex).Cells(0).Value)
        ' Die gespeicherten Werte der Zeile, falls die Datenbank die Änderung nicht annimmt
        Dim drZeile As DataRow = CType(Dgv.Rows(intRowindex).DataBoundItem, DataRowView).Row
        Dim objGespeichert() As Object = drZeile.ItemArray

        Using frm As New frmBearbeitung(lstGruppen1, lstGruppen2, lstName,
                                        Dgv.Rows(intRowindex).Cells("GRUPPE_1").Value.ToString,
                                        Dgv.Rows(intRowindex).Cells("GRUPPE_2").Value.ToString,
                                        Dgv.Rows(intRowindex).Cells("FOTO_NAME").Value.ToString,
                                        Dgv.Rows(intRowindex).Cells("SCHLAGWOERTER").Value.ToString,
                                        Dgv.Rows(intRowindex).Cells("AUFN_DATUM").Value.ToString)
            ' AUFN_DATUM is passed in for display, but neither the grid nor the UPDATE writes it
            ' back.
            frm.ShowDialog()
            ' Cancelling leaves the grid and the database untouched.
            If frm._abbrechen = False Then
                ' Grid aktualisieren
                Try
                    ' The grid shows the new values before the database has accepted them. The
                    ' Catch at the save restores them if the UPDATE fails.
                    Dgv.Rows(intRowindex).Cells("GRUPPE_1").Value = frm._strGruppe
                    Dgv.Rows(intRowindex).Cells("GRUPPE_2").Value = frm._strUnterGruppe
                    Dgv.Rows(intRowindex).Cells("FOTO_NAME").Value = frm._strBildname
                    Dgv.Rows(intRowindex).Cells("SCHLAGWOERTER").Value = frm._strBildBeschreibung
                Catch ex As Exception

                End Try

            Else
                Exit Sub
            End If


            ' Datenbank aktualisieren
            Dim objBildname As Object = DBNull.Value
            Dim objBeschreibung As Object = DBNull.Value
            ' A name or description that is empty after Trim is stored as NULL; for example, "  "
            ' gives DBNull. The two group values are written as the dialog returns them,
            ' untrimmed.
            If frm._strBildname.Trim.Length > 0 Then objBildname = frm._strBildname.Trim
            If frm._strBildBeschreibung.Trim.Length > 0 Then objBeschreibung = frm._strBildBeschreibung.Trim

            sql = "UPDATE FOTO SET GRUPPE_1 = @GRUPPE_1" &
                  ",GRUPPE_2 = @GRUPPE_2" &
                  ",FOTO_NAME = @FOTO_NAME" &
                  ",SCHLAGWOERTER = @SCHLAGWOERTER" &
                  " WHERE ID = @ID"
            Fbcmd = New FbCommand(sql, FbCn)
            Fbcmd.Parameters.AddWithValue("@GRUPPE_1", frm._strGruppe)
            Fbcmd.Parameters.AddWithValue("@GRUPPE_2", frm._strUnterGruppe)
            Fbcmd.Parameters.AddWithValue("@FOTO_NAME", objBildname)
            Fbcmd.Parameters.AddWithValue("@SCHLAGWOERTER", objBeschreibung)
            Fbcmd.Parameters.AddWithValue("@ID", intID)
            Try
                Fbcmd.ExecuteNonQuery()
            Catch ex As Exception
                ' Nicht gespeichert: das Grid zeigt wieder die gespeicherten Werte
                drZeile.ItemArray = objGespeichert
                MsgBox("Die Änderungen konnten nicht gespeichert werden" & vbNewLine & vbNewLine & ex.Message)
            End Try

            ' Comboxboxen aktualisieren (nach der Datenbank, aus der sie geladen werden)
            Call Combobox_Items_laden("GRUPPE_1", CbxGruppe1)
            Call Combobox_Items_laden("GRUPPE_2", CbxGruppe2)
            Call Combobox_Items_laden("FOTO_NAME", CbxName)
        End Using
    End Sub

    Private Sub CbxSuchfeld_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbxSuchfeld.SelectedIndexChanged
        ' An empty search field disables the search text box. Otherwise an existing search text is
        ' searched at once, and focus moves to the text box.
        If sender.text.ToString.Trim.Length = 0 Then
            TbxSuchtext.Enabled = False
        Else
            TbxSuchtext.Enabled = True
            If TbxSuchtext.Text.Trim.Length > 0 Then
                Call Suchen()
            End If
            TbxSuchtext.Select()
            TbxSuchtext.Focus()

        End If

    End Sub

    Private Sub ToolStripButton7_Click(sender As Object, e As EventArgs) Handles ToolStripButton7.Click
        ' The path is plain concatenation, so strStartPath must end with a directory separator.
        Dim Ergebnis As Boolean = My.Computer.FileSystem.FileExists(strStartPath & strTeamviewerVersion)

        Select Case Ergebnis
            Case True

                Try
                    MsgBox("Wichtiger Hinweis: Es reicht aus, wenn Sie das Programm 'TeamViewer' starten, ohne es zu installieren")
                    Process.Start(strStartPath & strTeamviewerVersion)
                Catch ex As Exception
                    MsgBox("Die Datei [" & strTeamviewerVersion & "] konnte nicht gestartet werden." & vbNewLine & vbNewLine & ex.Message)
                End Try

            Case Else
                ' Datei existiert auch nicht als Installer
                Select Case blNetzwerkverbindung
                    Case True
                        ' Internetverbindung ist vorhanden
                        Select Case MessageBox.Show("Die benötigte Datei [" & strTeamviewerVersion & "] ist im Stammverzeichnis von FotoVerwalter nicht vorhanden" & vbNewLine & vbNewLine &
                                     "Soll ich die Datei vom NORSANIA Server herunterladen?", "Dateidownload ist notwendig",
                                                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)
                            ' Only Yes downloads. No ends the handler at once, before the cursor
                            ' was changed.
                            Case DialogResult.Yes
                                Me.Cursor = Cursors.WaitCursor
                                ' The wait cursor stays during the download, which runs on the UI
                                ' thread and blocks the form.
                                Dim blEgebnis As Boolean = TeamViewer_downloaden(strTeamviewerVersion)
                                If blEgebnis = False Then
                                    MsgBox("Die benötigte Datei [" & strTeamviewerVersion & "] konnte nicht heruntergeladen werden." & vbNewLine & vbNewLine &
                                         "Der Vorgang wird abgebrochen")
                                    Me.Cursor = Cursors.Default
                                Else

                                    Try
                                        ' A start failure after a successful download is swallowed
                                        ' and gives no message.
                                        Process.Start(strStartPath & strTeamviewerVersion)
                                    Catch ex As Exception

                                    End Try
                                End If
                            Case Else
                                Exit Sub
                        End Select
                    Case Else
                        MsgBox("Die benötigte Datei [" & strTeamviewerVersion & "] ist im Stammverzeichnis von FotoVerwalter nicht vorhanden und kann auch nicht heruntergeleden werden," & vbNewLine &
                                "da zur Zeit keine Internetverbindung besteht")
                End Select
        End Select



        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns True only when DownloadFile reports success, and False on every error. It overwrites
    ''' the shared fields strFtpUser and strFtpPassword on the way.
    ''' </summary>
    Private Function TeamViewer_downloaden(InstallerName As String) As Boolean
        Dim strRemoteInstallerPfad As String = "/resources/TeamviewerInstaller/"
        Dim strLocalePath As String = strStartPath & InstallerName

        Dim strPassword As String
        Try
            ' If Php_get_ftp returns Nothing, CStr keeps Nothing and the Split below throws, which
            ' also returns False.
            strPassword = CStr(Php_get_ftp("ftp_caudex"))
        Catch ex As Exception
            Return False
        End Try
        Try
            ' The reply is read as user and password separated by '|'. Empty parts are dropped, so
            ' fewer than two non-empty parts throw on index 1 and return False.
            Dim strSplitArray = strPassword.Split(New String() {"|"}, StringSplitOptions.RemoveEmptyEntries)
            strFtpUser = strSplitArray(0).Trim
            strFtpPassword = strSplitArray(1).Trim
        Catch ex As Exception
            Return False
        End Try

        Dim SftpProgrammDownload As New Sftp(strStartPath, "downloads.fotoserver.example", strFtpUser, strFtpPassword, 22)

        Try
            If SftpProgrammDownload.DownloadFile(strRemoteInstallerPfad & InstallerName, strLocalePath) = True Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub DoppeltelöschenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DoppeltelöschenTSMI.Click

        ' Only No cancels. With the DefaultDesktopOnly option the box appears on the active
        ' desktop, not owned by this form.
        If MessageBox.Show("Sollen die Duplikate unwiderruflich entfernt werden?", "Foto wird nicht mehr angezeigt!",
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False) = DialogResult.No Then
            Exit Sub
        End If

        Dupletten_löschen()
        ' PerformClick reruns TSBLaden_Click, so the grid, filters and counters reload after the
        ' deletion. The menu item is then hidden.
        TSBLaden.PerformClick()
        DoppeltelöschenTSMI.Visible = False
    End Sub

End Class
