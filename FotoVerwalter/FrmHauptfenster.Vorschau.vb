' Shows the photo for a grid row, loaded from the FOTO table of the Firebird database, and keeps
' the form's preview controls in step with the grid. Hovering over a row loads that photo into
' Pbx0. A selection change loads it into Pbx0 or into the floating pbxNeu, depending on whether
' Panel1 is collapsed. The last image loaded this way is kept in LetztesAusgewähltesFoto, which
' Thumpnail_generieren later scales into a new PbxVollbild inside Panel2. The handlers share the
' fields intBildID, sql, Fbcmd and imgOriginalbild, so each load overwrites what the previous one
' left there. When the form is shown, it compares the start program's file version with a stored
' setting and may download that program on a background thread.
Imports System.Threading
Imports System.IO
Imports System.Drawing.Imaging
Imports FirebirdSql.Data.FirebirdClient

Partial Public Class FrmHauptfenster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every mouse move over a cell, so each move over a data row queries the database
    ''' again. Header cells report RowIndex -1, which only resets the cursor.
    ''' </summary>
    Private Sub DGV_CellMouseMove(sender As Object, e As DataGridViewCellMouseEventArgs) Handles Dgv.CellMouseMove
        If e.RowIndex > -1 Then
            Me.Cursor = Cursors.Hand

            'die BildID eruieren
            Try
                ' If the grid has no "ID" column or the value cannot be converted, the handler
                ' leaves before the current picture is cleared.
                intBildID = Dgv.Rows(e.RowIndex).Cells("ID").Value
            Catch ex As Exception
                Exit Sub
            End Try

            Try
                ' Both images are cleared first so a failed load does not leave the previous row's
                ' picture. The previous picture is released unless it is the last selected photo.
                Dim imgAlt As Image = Pbx0.BackgroundImage
                Pbx0.Image = Nothing
                Pbx0.BackgroundImage = Nothing
                If imgAlt IsNot Nothing AndAlso imgAlt IsNot LetztesAusgewähltesFoto Then imgAlt.Dispose()

                sql = "SELECT IMG_DATA FROM FOTO WHERE ID = @ID"
                Dim ba As Array = Nothing

                ' The parameterised command replaces the shared Fbcmd field on each call.
                Fbcmd = New FbCommand(sql, FbCn)
                Fbcmd.Parameters.AddWithValue("@ID", intBildID)
                Try
                    ' ExecuteScalar gives the first column of the first row. With no row or a
                    ' failed query, ba stays Nothing and is still passed to GetBmp. Any exception
                    ' after that falls to the outer Catch and leaves Pbx0 empty.
                    ba = Fbcmd.ExecuteScalar
                Catch ex As Exception
                End Try
                imgOriginalbild = GetBmp(ba)
                ' What is shown is the BildGedreht result of clsBilddrehen. imgOriginalbild keeps
                ' the bitmap exactly as GetBmp returned it.
                Dim objDrehen As New clsBilddrehen(imgOriginalbild)
                Dim img As Image = objDrehen.BildGedreht
                With Pbx0
                    .BackgroundImage = img
                    .BackgroundImageLayout = ImageLayout.Stretch
                    ' Keeps the image's aspect ratio at the current box width. For example, width
                    ' 300 and a 1200x800 image give a height of 300/1200*800 = 200.
                    .Size = New Size(Pbx0.Width, (Pbx0.Width / img.Width) * img.Height)
                    .Show()
                    .Refresh()
                End With
            Catch ex As Exception
            End Try
        Else
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Also handles CellMouseClick, so clicking reloads the photo even when the selection does not
    ''' change. The row comes from the field intRowindex, not from SelectedRows.
    ''' </summary>
    Private Sub Dgv_SelectionChanged(sender As Object, e As EventArgs) Handles Dgv.SelectionChanged, Dgv.CellMouseClick
        'die BildID eruieren
        Try
            intBildID = Dgv.Rows(intRowindex).Cells("ID").Value
        Catch ex As Exception
            Exit Sub
        End Try

        Dim img As Image = Nothing

        ' This check comes after the ID lookup, so a failed lookup exits before the preview and
        ' the arrow shapes are hidden.
        If Dgv.SelectedRows.Count = 0 Then
            Pbx0.BackgroundImage = Nothing
            Pbx0.Hide()
            OvalShapeHoch.Hide()
            OvalShapeRunter.Hide()
            intID = -1
            Exit Sub
        End If
        ' The blPbx0Aktualisieren flag suppresses reloading, but the reset for an empty selection
        ' above still happens.
        If blPbx0Aktualisieren = False Then Exit Sub

        ' With Panel1 visible, the photo goes into Pbx0, and only when exactly one row is
        ' selected. With Panel1 collapsed, the floating pbxNeu is placed beside the current row
        ' instead.
        If Not SplitContainer1.Panel1Collapsed Then
            'Vollbild bereits abgespielt
            If Dgv.SelectedRows.Count = 1 Then
                Try
                    Pbx0.Image = Nothing
                    Pbx0.BackgroundImage = Nothing

                    sql = "SELECT IMG_DATA FROM FOTO WHERE ID = @ID"
                    Dim ba As Array = Nothing
                    Fbcmd = New FbCommand(sql, FbCn)
                    Fbcmd.Parameters.AddWithValue("@ID", intBildID)
                    Try
                        ba = Fbcmd.ExecuteScalar
                    Catch ex As Exception
                    End Try
                    imgOriginalbild = GetBmp(ba)
                    Dim objDrehen As New clsBilddrehen(imgOriginalbild)
                    img = objDrehen.BildGedreht
                    With Pbx0
                        .BackgroundImage = img
                        .BackgroundImageLayout = ImageLayout.Stretch
                        .Size = New Size(Pbx0.Width, (Pbx0.Width / img.Width) * img.Height)
                        .Show()
                        .Refresh()
                    End With
                Catch ex As Exception
                End Try
            End If
        Else
            'Den gewählten Thumpnail neu generieren
            pbxNeu.BackgroundImage = Nothing
            pbxNeu.Hide()

            With pbxNeu
                ' The size is reset to 150x150 before AutoSize is turned on, so the width used for
                ' centring below starts from this value.
                .Size = New Size(150, 150)
                .AutoSize = True
            End With

            'Zu zentrieren versuchen
            Dim intX As Integer = Me.Width / 2 - pbxNeu.Width / 2

            Dim intY As Integer
            Try
                ' Uses the top of column 3 in the current row. If CurrentCell is Nothing, the
                ' exception exits and pbxNeu stays hidden.
                intY = Dgv.GetCellDisplayRectangle(3, Dgv.CurrentCell.RowIndex, False).Top
            Catch ex As Exception
                Exit Sub
            End Try

            With pbxNeu
                .Location = New Point(intX, intY)
            End With

            sql = "SELECT IMG_DATA FROM FOTO WHERE ID = @ID"
            Dim ba As Array = Nothing
            Fbcmd = New FbCommand(sql, FbCn)
            Fbcmd.Parameters.AddWithValue("@ID", intBildID)
            Try
                ba = Fbcmd.ExecuteScalar
            Catch ex As Exception
            End Try
            imgOriginalbild = GetBmp(ba)
            Dim objDrehen As New clsBilddrehen(imgOriginalbild)
            img = objDrehen.BildGedreht()
            With pbxNeu
                .BackgroundImage = img
                .BackgroundImageLayout = ImageLayout.Stretch
                .Show()
                ' BringToFront lets the box float above the grid.
                .BringToFront()
                .Refresh()
            End With
        End If

        'Das letzte angezeigte Foto, das im Panel1 angezeigt wird, in einer Variabeln sichern
        ' (bei mehreren gewählten Zeilen wird keines geladen, das bisherige bleibt)
        If img IsNot Nothing Then LetztesAusgewähltesFoto = img
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only where it is attached at run time or called.
    ''' </summary>
    Private Sub Auswahl_aufheben(sender As Object, e As EventArgs)
        Dgv.ClearSelection()
    End Sub

    Private Sub Dropdown_MouseEnter(sender As Object, e As EventArgs)
        Try
            ' This is a late-bound call on an Object. It works for any sender that has
            ' ShowDropDown; other senders throw, and the exception is swallowed.
            sender.ShowDropDown()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub AktualisierenToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dgv_initialize()
    End Sub

    Private Sub FrmStart_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        'Cursor auf Default
        Cursor = Cursors.Default

        Prozess_beenden("FotoVerwalter Startform")

        ' A pending database restart shows the message and then calls Application.Restart.
        If blNeustartDB Then
            Dim strMeldung As String = "Das Programm wird gleich wegen einer Datenbank-Aktualisierung neu gestartet"
            Dim frmMeldung As New frmMessage(strMeldung, 5)
            frmMeldung.ShowDialog()
            Application.Restart()
        End If

        'die Versionsnummer des FotoVerwalter-Startform prüfen
        Dim myversioninfoZiel As FileVersionInfo = FileVersionInfo.GetVersionInfo(Path.Combine(strStartPath, "FotoVerwalter Startform.exe"))
        Dim myversioninfoStart As FileVersionInfo = FileVersionInfo.GetVersionInfo(strStartPath & "\FotoVerwalter Startform.exe")

        'What is my version?
        Dim strVersion As String = myversioninfoStart.FileVersion

        'Vergleich mit der letzten möglichen Version
        If strVersion.Trim.Equals(My.Settings.StartformVersion) = False Then
            'Startform-Download
            If blNetzwerkverbindung = True Then
                ' The download runs on its own thread so the Shown handler returns without waiting
                ' for the network. It is skipped without a network connection.
                loopThreadStartform = New Thread(AddressOf Startform_Download)
                loopThreadStartform.Start()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs on loopThreadStartform. It expects the Php_get_ftp result to hold a user and a password
    ''' separated by "|".
    ''' </summary>
    Private Sub Startform_Download()
        'hier wird das Download-Verzeichnis aus der Steuerdatei gelesen
        Dim strDownloadverzeichnis As String = strStartPath

        Dim strDlString As String
        strDlString = Php_get_ftp("ftp_caudex")

        Dim arr() As String
        If strDlString = Nothing Or strDlString = "" Then Exit Sub

        Try
            'Die Zugangsdaten lesen
            arr = strDlString.Split(New String() {"|"}, StringSplitOptions.RemoveEmptyEntries)

            'Ftp-Username
            strFtpUser = arr(0).Trim
            'Ftp-Passwort
            strFtpPassword = arr(1).Trim
        Catch ex As Exception
            Exit Sub
        End Try

        'alle Files downloaden
        Dim strFtpPath As String = "/resources/FotoVerwalterUpdate/"
        Dim strFile As String = "FotoVerwalter Startform.exe"

        ' The credentials are kept in the shared fields strFtpUser and strFtpPassword, and the
        ' connection uses port 22.
        Dim sftpStart As New Sftp(strStartPath, "files.example", strFtpUser, strFtpPassword, 22)
        Try
            sftpStart.DownloadFile(strFtpPath & strFile, strDownloadverzeichnis & strFile)
        Catch ex As Exception
        End Try

        loopThreadStartform.Abort()
    End Sub

    ''' <summary>
    ''' Controls_einblenden undoes this, except that it does not restore the Pbx0 image.
    ''' </summary>
    Private Sub Controls_ausblenden()
        Dgv.Hide()
        Pbx0.BackgroundImage = Nothing
        GbxFilter.Hide()
    End Sub

    Private Sub Controls_einblenden()
        Try
            Dgv.Show()
        Catch ex As Exception
        End Try
        GbxFilter.Show()
    End Sub

    ''' <summary>
    ''' GetThumbnailImage requires this callback. Returning False means thumbnail creation is never
    ''' aborted.
    ''' </summary>
    Public Function ThumbnailCallback() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Rebuilds the large picture from LetztesAusgewähltesFoto. The old PictureBox is removed from
    ''' both possible parents and disposed first. Errors there are ignored, because no box may exist
    ''' yet.
    ''' </summary>
    Private Sub Thumpnail_generieren()
        'das vorhandens PictureBox unsichtbar machen und löschen
        Try
            SplitContainer1.Panel2.Controls.Remove(PbxVollbild)
            Me.Controls.Remove(PbxVollbild)
            PbxVollbild.Dispose()
        Catch ex As Exception
        End Try

        ' imgOriginalbild now refers to the same object as LetztesAusgewähltesFoto until the
        ' resize below replaces it.
        imgOriginalbild = LetztesAusgewähltesFoto
        Try
            'Ein neues PictureBox generieren und das Bild einfügen
            PbxVollbild = New PictureBox
            SplitContainer1.Panel2.Controls.Add(PbxVollbild)

            'Anpassen der Orginalbildgrösse
            Try
                ' If resizing fails, the unscaled image is used for the thumbnail.
                imgOriginalbild = PicResizeByHeight(imgOriginalbild, SplitContainer1.Panel2.Height)
            Catch ex As Exception
            End Try
            With PbxVollbild
                .Height = SplitContainer1.Panel2.Height + 5
                ' The width follows Pbx0's aspect ratio, not the image's. For example, a panel
                ' height of 600 gives a height of 605; with Pbx0 at 300x200, the width is
                ' 605/200*300 = 907.5, which VB rounds to 908.
                .Width = (PbxVollbild.Height / Pbx0.Height) * Pbx0.Width
                Dim myCallback As New Image.GetThumbnailImageAbort(AddressOf ThumbnailCallback)
                ' The thumbnail is 25 px smaller on each axis. The box is then resized to exactly
                ' the thumbnail's size.
                Dim img As Image = imgOriginalbild.GetThumbnailImage(PbxVollbild.Width - 25, PbxVollbild.Height - 25, myCallback, IntPtr.Zero)
                .Image = img
                ' The metadata group is pinned to Panel2's right edge first, because the picture's
                ' position is computed from its Left, with a 10 px gap.
                GbxMetadaten.Location = New Point(SplitContainer1.Panel2.Width - (GbxMetadaten.Width + 10), 0)
                .Location = New Point(GbxMetadaten.Left - (PbxVollbild.Width + 10), 5)
                .Size = New Size(img.Width, img.Height)
                .BorderStyle = BorderStyle.Fixed3D
                .BringToFront()
                ' Hiding the grid starts the running pictures (Dgv_VisibleChanged), so it comes first.
                Dgv.Hide()
                TmrLaufbilder.Stop()
                PbxLaufbilder.Hide()
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing for Nothing; otherwise the result comes from LaufBildGedreht.
    ''' </summary>
    Private Function LaufBild_bei_Bedarf_drehen(ByVal img As Image) As Image
        If img Is Nothing Then Return Nothing

        Dim objDrehen As New clsBilddrehen(img)
        Return objDrehen.LaufBildGedreht(img)
    End Function

    Private Sub Bild_bei_Bedarf_drehen(ByVal img As Image)
        If img Is Nothing Then Exit Sub

        Dim objDrehen As New clsBilddrehen(img)
        Dim newImg As Image = objDrehen.BildGedreht()
        Dim myCallback As New Image.GetThumbnailImageAbort(AddressOf ThumbnailCallback)
        ' The width is Pbx0's aspect ratio applied to the panel height. For example, a panel 600
        ' high and Pbx0 at 300x200 give 900x600. PbxVollbild must already exist, since
        ' Thumpnail_generieren creates it.
        Dim thumbImg As Image = newImg.GetThumbnailImage((SplitContainer1.Panel2.Height / Pbx0.Height) * Pbx0.Width, SplitContainer1.Panel2.Height, myCallback, IntPtr.Zero)
        PbxVollbild.Image = thumbImg
    End Sub

    ''' <summary>
    ''' Splits the EXIF_Metadaten text into CRLF lines and reads fixed element positions. Each
    ''' element is split at ":" and the second piece is shown after the German label. If there are
    ''' too few lines, the exception stops the loop, and later labels keep the previous photo's
    ''' text.
    ''' </summary>
    Private Sub Metadaten_lesen_und_ausgeben(ByVal img As Bitmap)
        'Die Metadaten des LaufBildES lesen
        Dim cmdMeta As New EXIF_Metadaten(img)
        Try
            'in Array umwandeln
            Dim arr() As String = cmdMeta.ToString.Trim.Split(New String() {vbCrLf}, StringSplitOptions.None)

            'Ausgabe
            Dim w() As String = arr(1).Split(New String() {":"}, StringSplitOptions.RemoveEmptyEntries)
            ' An element like "Label:" leaves one piece after removing empty entries, so only the
            ' label is shown. "Label: 1/125" shows "1/125".
            If w.Length = 1 Then
                LblF1.Text = "Bildgröße:"
            Else
                LblF1.Text = "Bildgröße: " & w(1).Trim
            End If
            w = arr(2).Split(New String() {":"}, StringSplitOptions.RemoveEmptyEntries)
            If w.Length = 1 Then
                LblF2.Text = "Auflösung:"
            Else
                LblF2.Text = "Auflösung: " & w(1).Trim
            End If
            w = arr(3).Split(New String() {":"}, StringSplitOptions.RemoveEmptyEntries)
            If w.Length = 1 Then
                LblF3.Text = "Orientierung:"
            Else
                LblF3.Text = "Orientierung: " & w(1).Trim
            End If
            w = arr(4).Split(New String() {":"}, StringSplitOptions.RemoveEmptyEntries)
            If w.Length = 1 Then
                LblF4.Text = "Titel:"
            Else
                LblF4.Text = "Titel: " & w(1).Trim
            End If
            w = arr(6).Split(New String() {":"}, StringSplitOptions.RemoveEmptyEntries)
            If w.Length = 1 Then
                LblF5.Text = "Copyright:"
            Else
                LblF5.Text = "Copyright: " & w(1).Trim
            End If
            w = arr(5).Split(New String() {":"}, StringSplitOptions.RemoveEmptyEntries)
            If w.Length = 1 Then
                LblF6.Text = "Beschreibung:"
            Else
                LblF6.Text = "Beschreibung: " & w(1).Trim
            End If
            w = arr(9).Split(New String() {":"}, StringSplitOptions.RemoveEmptyEntries)
            If w.Length = 1 Then
                LblAus1.Text = "Hersteller:"
            Else
                LblAus1.Text = "Hersteller: " & w(1).Trim
            End If
            w = arr(10).Split(New String() {":"}, StringSplitOptions.RemoveEmptyEntries)
            If w.Length = 1 Then
                LblAus2.Text = "Gerät:"
            Else
                LblAus2.Text = "Gerät: " & w(1).Trim
            End If
            w = arr(11).Split(New String() {":"}, StringSplitOptions.RemoveEmptyEntries)
            If w.Length = 1 Then
                LblAus3.Text = "Software:"
            Else
                LblAus3.Text = "Software: " & w(1).Trim
            End If
            w = arr(14).Split(New String() {":"}, StringSplitOptions.RemoveEmptyEntries)
            ' Time values contain colons and would be cut by the split, so the known prefix is
            ' removed from the whole trimmed element instead.
            LblDT1.Text = "Letzte Änderung: " & arr(14).Trim.Replace("General:", "").Trim
            w = arr(15).Split(New String() {":"}, StringSplitOptions.RemoveEmptyEntries)
            LblDT2.Text = "Original: " & arr(15).Trim.Replace("Original:", "").Trim
            w = arr(16).Split(New String() {":"}, StringSplitOptions.RemoveEmptyEntries)
            LblDT3.Text = "Digitalisiert: " & arr(16).Trim.Replace("Digitized:", "").Trim
            w = arr(19).Split(New String() {":"}, StringSplitOptions.RemoveEmptyEntries)
            If w.Length = 1 Then
                LblAuf1.Text = "Belichtungszeit:"
            Else
                LblAuf1.Text = "Belichtungszeit: " & w(1).Trim
            End If
            w = arr(20).Split(New String() {":"}, StringSplitOptions.RemoveEmptyEntries)
            If w.Length = 1 Then
                LblAuf2.Text = "Belichtungsprogramm:"
            Else
                LblAuf2.Text = "Belichtungsprogramm: " & w(1).Trim
            End If
            w = arr(21).Split(New String() {":"}, StringSplitOptions.RemoveEmptyEntries)
            If w.Length = 1 Then
                LblAuf3.Text = "Belichtungsmodus:"
            Else
                LblAuf3.Text = "Belichtungsmodus: " & w(1).Trim
            End If
            w = arr(22).Split(New String() {":"}, StringSplitOptions.RemoveEmptyEntries)
            If w.Length = 1 Then
                LblAuf4.Text = "Blende:"
            Else
                LblAuf4.Text = "Blende: " & w(1).Trim
            End If
            w = arr(23).Split(New String() {":"}, StringSplitOptions.RemoveEmptyEntries)
            If w.Length = 1 Then
                LblAuf5.Text = "ISO Empfindlichkeit:"
            Else
                LblAuf5.Text = "ISO Empfindlichkeit: " & w(1).Trim
            End If
            w = arr(24).Split(New String() {":"}, StringSplitOptions.RemoveEmptyEntries)
            If w.Length = 1 Then
                LblAuf6.Text = "Subjektabstand:"
            Else
                LblAuf6.Text = "Subjektabstand: " & w(1).Trim
            End If
            w = arr(25).Split(New String() {":"}, StringSplitOptions.RemoveEmptyEntries)
            If w.Length = 1 Then
                LblAuf7.Text = "Brennweite:"
            Else
                LblAuf7.Text = "Brennweite: " & w(1).Trim
            End If
            w = arr(26).Split(New String() {":"}, StringSplitOptions.RemoveEmptyEntries)
            If w.Length = 1 Then
                LblAuf8.Text = "Blitz:"
            Else
                LblAuf8.Text = "Blitz: " & w(1).Trim
            End If
            w = arr(27).Split(New String() {":"}, StringSplitOptions.RemoveEmptyEntries)
            If w.Length = 1 Then
                LblAuf9.Text = "Lichtquelle:"
            Else
                LblAuf9.Text = "Lichtquelle: " & w(1).Trim
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Pbx0_MouseClick(sender As Object, e As MouseEventArgs) Handles Pbx0.MouseClick
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
            Case Windows.Forms.MouseButtons.Middle
            Case Windows.Forms.MouseButtons.Right
                ' Only the right button acts, opening the context menu at the screen position of
                ' the mouse.
                KontextMenüThumpnails.Show(MousePosition)
        End Select
    End Sub

    Private Sub Pbx0_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles Pbx0.MouseDoubleClick
        'Das Thumbnail-Foto im Panel anzeigen, sofern 1 Tabelleneintrag existiert
        If Me.Controls.Contains(PbxVollbild) Then
            'Das vorhandens PictureBox unsichtbar machen und löschen
            Me.Controls.Remove(PbxVollbild)
            Call Thumpnail_generieren()
        Else
            Call Thumpnail_generieren_Vollbild()
        End If
    End Sub

End Class
