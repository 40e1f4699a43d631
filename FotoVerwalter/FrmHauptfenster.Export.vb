' Handles the main window's single-photo browsing, its date filters, and its export and photo-book
' modes. The two oval shapes move the grid selection up or down. Each move reloads the photo's
' bytes from the FOTO table using the ID in the row's first cell, shows the photo scaled in Pbx0,
' and refreshes the thumbnail and metadata; intRowindex carries the current row between handlers.
' The export and photo-book menu items toggle modes that each disable the other, keyed on whether
' SplitContainer1's first panel is collapsed, and leaving either mode deletes the paths queued in
' lstKonvertierteFotosLöschen. Each format menu item clones imgOriginalbild, writes it through
' Foto_Reproduzieren and sets intFormat; when the file's extension differs from the chosen format,
' it hands the path to Foto_konvertieren, which saves it through SavePictureAs and queues it for
' deletion.
Imports System.ComponentModel
Imports FirebirdSql.Data.FirebirdClient
Imports System.IO.File

Partial Public Class FrmHauptfenster
    Inherits System.Windows.Forms.Form

    'Fotobuch

    Private Sub OvalShape_Click(sender As Object, e As EventArgs) Handles OvalShapeRunter.Click, OvalShapeHoch.Click
        ' Moves the grid selection one row up or down, depending on which oval was clicked, then
        ' loads and shows that row's photo. It works on a local copy of intRowindex, so a failed
        ' selection leaves the row to display unchanged; the shared field is written after a
        ' successful selection and again near the end.
        Dim oval As PowerPacks.OvalShape = sender
        Dim rowindex As Integer = intRowindex

        ' blFotoFixieren is saved here and restored as the last step, so whatever the calls below
        ' do to it does not outlast the click.
        Dim blFotoFixierenAlt As Boolean = blFotoFixieren

        ' Dgv.MultiSelect is True in export and photo-book mode, so without clearing first, the
        ' neighbour row would be added to the old selection instead of replacing it.
        Dgv.ClearSelection()

        Try
            Select Case oval.Name
                Case OvalShapeHoch.Name
                    ' item oberes Ende?
                    If rowindex = 0 Then
                        ' At the first row there is nothing above, so the up oval is hidden, the
                        ' down oval is shown, and the sub returns without reloading the photo.
                        OvalShapeHoch.Hide()
                        OvalShapeRunter.Show()
                        Exit Sub     'Ende Sub
                    End If
                    Try
                        ' If the row above cannot be selected, the exception is swallowed and
                        ' rowindex keeps its old value, so the current photo is simply reloaded
                        ' below.
                        Dgv.Rows(rowindex - 1).Selected = True
                        intRowindex -= 1     'Für Bilddrehung
                        rowindex = intRowindex
                    Catch ex As Exception
                        Exit Try
                    End Try

                Case OvalShapeRunter.Name
                    ' item unteres Ende?
                    If rowindex = Dgv.Rows.Count - 1 Then
                        ' At the last row (index Rows.Count - 1) the mirror case applies: only the
                        ' up oval stays visible and nothing is reloaded.
                        OvalShapeHoch.Show()
                        OvalShapeRunter.Hide()
                        Exit Sub     'Ende Sub
                    End If
                    Try
                        Dgv.Rows(rowindex + 1).Selected = True
                        intRowindex += 1     'Für Bilddrehung
                        rowindex = intRowindex
                    Catch ex As Exception

                    End Try

            End Select
            ' Reached only when neither boundary exit was taken. OvalShape_MouseUp and
            ' Pbx0_VisibleChanged hide one oval again, based on intRowindex, when the row sits at
            ' an end.
            OvalShapeHoch.Show()
            OvalShapeRunter.Show()

        Catch ex As Exception

        End Try

        Try
            Pbx0.Image = Nothing
            Pbx0.BackgroundImage = Nothing

            ' The first grid column holds the FOTO ID used to fetch the full image. Any failure
            ' from here to the end of the display block is swallowed, and Pbx0 stays empty because
            ' both of its images were cleared just above.
            Dim Id As Integer = (Dgv.Rows(rowindex).Cells(0).Value)

            ' ExecuteScalar returns the IMG_DATA value of the matching row; if the query throws,
            ' buffer stays Nothing and that is what GetBmp receives.
            sql = "SELECT IMG_DATA FROM FOTO WHERE ID = " & Id & ""
            Dim buffer As Array = Nothing
            Fbcmd = New FbCommand(sql, FbCn)
            Try
                buffer = Fbcmd.ExecuteScalar ' made a complete image of buffer
            Catch ex As Exception

            End Try
            ' The command is disposed right after the read; the connection FbCn is left open as it
            ' was.
            Fbcmd.Dispose()

            ' imgOriginalbild keeps the image decoded from the database; the export handlers clone
            ' it and take the file extension from it.
            imgOriginalbild = GetBmp(buffer)

            Dim original As Bitmap = CType(imgOriginalbild, Bitmap)
            ' The image shown comes from clsBilddrehen's BildGedreht property, while
            ' imgOriginalbild is set back to the bitmap that was passed in.
            Dim bd As New clsBilddrehen(original)
            imgOriginalbild = original
            'Kopie des Original-Fotos (Thumpnail) drehen
            Dim imgBuffer As Image = bd.BildGedreht

            With Pbx0
                .BackgroundImage = imgBuffer
                .BackgroundImageLayout = ImageLayout.Stretch
                ' Keeps the aspect ratio at the current width: a 300-pixel-wide box and a 1200 ×
                ' 900 image give a height of 300 / 1200 × 900 = 225.
                .Size = New Size(Pbx0.Width, (Pbx0.Width / imgBuffer.Width) * imgBuffer.Height)
                ' Centres the box vertically in SplitContainer4 with a 2-pixel left margin. A
                ' 600-pixel container and a 225-pixel box give 300 - 112.5 = 187.5, which the
                ' implicit conversion to Integer rounds to the even value 188.
                .Location = New Drawing.Point(2, SplitContainer4.Height / 2 - Pbx0.Height / 2)
                .Show()
                .Refresh()
                ' LetztesAusgewähltesFoto refers to the same image object as the displayed
                ' background, not to a copy.
                LetztesAusgewähltesFoto = Pbx0.BackgroundImage
            End With

        Catch ex As Exception

        End Try

        ' Also reached after a failed load, so intRowindex matches the row the code last tried to
        ' show.
        intRowindex = rowindex

        ' The thumbnail, metadata group and metadata are refreshed even when loading failed; in
        ' that case the metadata are read from a Pbx0.BackgroundImage that may be Nothing.
        Thumpnail_generieren()
        GbxMetadaten.Show()
        Metadaten_lesen_und_ausgeben(Pbx0.BackgroundImage)
        blFotoFixieren = blFotoFixierenAlt

    End Sub

    ''' <summary>
    ''' Sets the ovals to match the current row whenever Pbx0 becomes visible, and hides both when
    ''' it is hidden. With a single row, both Case 0 and Count - 1 match; Case 0 is tested first, so
    ''' the up oval is hidden and the down oval shown.
    ''' </summary>
    Private Sub Pbx0_VisibleChanged(sender As Object, e As EventArgs) Handles Pbx0.VisibleChanged
        If sender.visible = True Then
            Select Case intRowindex
                Case 0
                    OvalShapeHoch.Hide()
                    OvalShapeRunter.Show()
                Case Dgv.Rows.Count - 1
                    OvalShapeHoch.Show()
                    OvalShapeRunter.Hide()
                Case Else
                    OvalShapeHoch.Show()
                    OvalShapeRunter.Show()
            End Select
            ' Re-centres the box with the same formula OvalShape_Click uses.
            Pbx0.Location = New Drawing.Point(2, SplitContainer4.Height / 2 - Pbx0.Height / 2)
        Else
            OvalShapeRunter.Hide()
            OvalShapeHoch.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Opens frmDuplikatsuche modally; this handler returns only after that form closes.
    ''' </summary>
    Private Sub ToolStripButton2_Click_1(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        frmDuplikatsuche.ShowDialog()
    End Sub

    ''' <summary>
    ''' When the pointer leaves either oval while blFotoFixieren is False, the full-size picture box
    ''' is removed from the panel and disposed, the grid is shown again and the metadata group is
    ''' hidden.
    ''' </summary>
    Private Sub OvalShapeHoch_MouseLeave(sender As Object, e As EventArgs) Handles OvalShapeRunter.MouseLeave, OvalShapeHoch.MouseLeave
        ' strFilter is saved first and restored at the end, both in the field and in dv.RowFilter.
        ' The grid therefore comes back with the filter that was active before, whatever the steps
        ' in between change.
        Dim fltCopy As String = strFilter
        Try
            If Not blFotoFixieren Then
                SplitContainer1.Panel2.Controls.Remove(PbxVollbild)
                PbxVollbild.Dispose()
                Dgv.Show()
                GbxMetadaten.Hide()
            End If

        Catch ex As Exception

        End Try
        strFilter = fltCopy
        dv.RowFilter = fltCopy
    End Sub

    ''' <summary>
    ''' Re-evaluates the ovals from intRowindex after a button release, using the same rule as
    ''' Pbx0_VisibleChanged: index 0 hides the up oval, the last index hides the down oval, and any
    ''' other index shows both.
    ''' </summary>
    Private Sub OvalShape_MouseUp(sender As Object, e As MouseEventArgs) Handles OvalShapeRunter.MouseUp, OvalShapeHoch.MouseUp
        ' item oberes Ende?
        Select Case intRowindex
            Case 0
                OvalShapeHoch.Hide()
                OvalShapeRunter.Show()
            Case Dgv.Rows.Count - 1
                OvalShapeHoch.Show()
                OvalShapeRunter.Hide()
            Case Else
                OvalShapeHoch.Show()
                OvalShapeRunter.Show()

        End Select

    End Sub

    ''' <summary>
    ''' Rebuilds the row filter from one of the two date pickers, then updates the filter button. It
    ''' returns at once until frmgeladen is True, and ignores a picker whose radio button is not
    ''' checked. A sender with any other name leaves strFilter unchanged but still reapplies it and
    ''' updates the button.
    ''' </summary>
    Private Sub Filter_umstellen(sender As Object, e As EventArgs)

        If frmgeladen = False Then Exit Sub
        Try
            Select Case sender.name.ToString
                Case "DtpAufnahmetag"
                    If Not RdbtnAufnahmetag.Checked Then Exit Sub
                    Dim von As String = DtpAufnahmetag.Text.Trim
                    ' The filter is a half-open day range: von is the picker's text and bis is the
                    ' following day. A picker showing day D yields AUFN_DATUM >= 'D' AND
                    ' AUFN_DATUM < 'D+1', which matches every time within day D.
                    Dim bis As String = Format(CDate(DtpAufnahmetag.Text).AddDays(1).ToString.Trim, "short date")
                    strFilter = Dgv.Columns("AUFN_DATUM").Name & " >= " & "'" & von & "' " & "AND " & Dgv.Columns("AUFN_DATUM").Name & " < " & "'" & bis & "'"

                Case "DtpSpeichertag"
                    If Not RdbtnSpeichertag.Checked Then Exit Sub
                    Dim von As String = DtpSpeichertag.Text.Trim
                    Dim bis As String = Format(CDate(DtpSpeichertag.Text).AddDays(1).ToString.Trim, "short date")
                    strFilter = Dgv.Columns("SPEICHER_DATUM").Name & " >= " & "'" & von & "' " & "AND " & Dgv.Columns("SPEICHER_DATUM").Name & " < " & "'" & bis & "'"

            End Select
            ' An exception in the branch above, such as text that CDate cannot parse, jumps
            ' straight to the catch, so neither RowFilter nor the button changes.
            dv.RowFilter = strFilter

            ' The loop stops at the first checked radio button, which sets the red "Filter
            ' aufheben" state; unchecked buttons before it set the "Filter setzen" state, only for
            ' it to be overwritten. Net effect: any checked button in GbxFilter disables GbxSuche,
            ' and none checked re-enables it and resets the button.
            For Each ctrl As Control In GbxFilter.Controls
                If TypeOf (ctrl) Is RadioButton Then
                    Dim ctrlDummy As RadioButton = CType(ctrl, RadioButton)

                    If ctrlDummy.Checked Then
                        With BtnFilter
                            GbxSuche.Enabled = False
                            .Text = "Filter aufheben"
                            .ForeColor = Color.Red
                            Dgv.ClearSelection()
                        End With
                        Exit For
                    Else

                        With BtnFilter
                            GbxSuche.Enabled = True
                            .Text = "Filter setzen"
                            .ForeColor = Color.Black
                        End With
                    End If
                End If
            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Toggles export mode; whether SplitContainer1.Panel1 is collapsed decides whether the mode is
    ''' entered or left. sender is used late-bound for its text, colour and check mark, so callers
    ''' must pass the ExportierenTSMI item itself, as ExportBeendenTSMI_Click does.
    ''' </summary>
    Private Sub ExportierenTSMI_Click(sender As Object, e As EventArgs) Handles ExportierenTSMI.Click
        If SplitContainer1.Panel1Collapsed = False Then
            FotobuchTSMI.Enabled = False
            sender.text = "Export &beenden"
            sender.ForeColor = Color.Red
            sender.Checked = True
            SplitContainer1.Panel1Collapsed = True
            Dgv.MultiSelect = True

            ' Entering export shows every item under ExportTSMI and leaving hides them, the
            ' reverse of what the photo-book mode does.
            For Each item As ToolStripItem In ExportTSMI.DropDownItems
                item.Visible = True
            Next
        Else
            ' Leaving also resets the photo-book item, because entering export disabled it.
            ExportierenTSMI.Enabled = True
            FotobuchTSMI.Enabled = True
            FotobuchTSMI.Text = "&Fotobuch planen"
            FotobuchTSMI.ForeColor = Color.Black
            FotobuchTSMI.Checked = False
            sender.text = "&Export"
            sender.ForeColor = Color.Black
            sender.Checked = False
            SplitContainer1.Panel1Collapsed = False
            Dgv.MultiSelect = False

            pbxNeu.BackgroundImage = Nothing
            pbxNeu.Hide()

            For Each item As ToolStripItem In ExportTSMI.DropDownItems
                item.Visible = False
            Next

            ' Each queued file is deleted; a file that is missing or locked is skipped silently.
            ' The list is then replaced, so no path is tried a second time.
            If lstKonvertierteFotosLöschen.Count > 0 Then
                For i As Integer = 0 To lstKonvertierteFotosLöschen.Count - 1
                    Try
                        My.Computer.FileSystem.DeleteFile(lstKonvertierteFotosLöschen.Item(i))
                    Catch ex As Exception

                    End Try
                Next
                lstKonvertierteFotosLöschen = New List(Of String)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Toggles photo-book mode the same way ExportierenTSMI_Click toggles export, with blFotobuch
    ''' recording the active mode for ExportBeendenTSMI_Click. Leaving re-initialises the grid
    ''' through Dgv_initialize, clears strPfadname, sets blAbbruchFotobuchName, hides AnsehenTSMI
    ''' and deletes the queued files.
    ''' </summary>
    Private Sub FotobuchTSMI_Click(sender As Object, e As EventArgs) Handles FotobuchTSMI.Click
        If SplitContainer1.Panel1Collapsed = False Then
            ExportierenTSMI.Enabled = False
            sender.text = "Fotobuch &beenden"
            sender.ForeColor = Color.Red
            sender.Checked = True
            SplitContainer1.Panel1Collapsed = True
            Dgv.MultiSelect = True

            ' Sichern der bei läufender Fotobucherstellung anfallenden temporären JPG-Fotos zur Löschung bei Abbruch oder Programmende
            blFotobuch = True
            ' Paths queued before this mode began are no longer in the list that is deleted when
            ' the mode ends.
            lstKonvertierteFotosLöschen = New List(Of String)

            For Each item As ToolStripItem In ExportTSMI.DropDownItems
                item.Visible = False
            Next

        Else
            ExportierenTSMI.Enabled = True
            sender.text = "&Fotobuch planen"
            sender.ForeColor = Color.Black
            sender.Checked = False
            SplitContainer1.Panel1Collapsed = False
            Dgv.MultiSelect = False
            blFotobuch = False

            pbxNeu.BackgroundImage = Nothing
            pbxNeu.Hide()
            Dgv_initialize()
            ' With strPfadname cleared, AnsehenTSMI would have nothing to open, and the item is
            ' hidden just below.
            strPfadname = ""
            blAbbruchFotobuchName = True

            AnsehenTSMI.Visible = False

            For Each item As ToolStripItem In ExportTSMI.DropDownItems
                item.Visible = True
            Next

            'Löschen der bei läufender Fotobucherstellung anfallenden temporären JPG-Fotos
            If lstKonvertierteFotosLöschen.Count > 0 Then
                For i As Integer = 0 To lstKonvertierteFotosLöschen.Count - 1
                    Try
                        My.Computer.FileSystem.DeleteFile(lstKonvertierteFotosLöschen.Item(i))
                    Catch ex As Exception

                    End Try
                Next
                lstKonvertierteFotosLöschen = New List(Of String)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Routes the end item to whichever mode is active, passing that mode's own menu item as sender
    ''' because both handlers relabel their sender.
    ''' </summary>
    Private Sub ExportBeendenTSMI_Click(sender As Object, e As EventArgs) Handles ExportBeendenTSMI.Click
        If blFotobuch Then FotobuchTSMI_Click(FotobuchTSMI, e) Else ExportierenTSMI_Click(ExportierenTSMI, e)
    End Sub

    Private Sub AnsehenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnsehenTSMI.Click
        ' Opens strPfadname with the program the system associates with it; under Linux xdg-open does
        ' that, Mono's Process.Start opens no folder there.
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            ' The backslashes used in paths built in this class become forward slashes for the
            ' Unix path.
            Process.Start("xdg-open", strPfadname.Replace("\", "/"))
        Else
            Process.Start(strPfadname)
        End If
    End Sub

    Private Sub TutorialErsteSchritteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TutorialErsteSchritteToolStripMenuItem.Click
        ' Monos Process.Start öffnet unter Linux keine Adresse; dort öffnet xdg-open sie mit dem Standardprogramm
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            Process.Start("xdg-open", "http://www.fototutorials.example/fotoverwalter-tutorials-1")
        Else
            Process.Start("http://www.fototutorials.example/fotoverwalter-tutorials-1")
        End If
    End Sub

    ''' <summary>
    ''' Exports the current grid row's photo as BMP. The folder dialog starts in the last chosen
    ''' folder, or in strStartPath the first time, and the chosen folder is remembered with a
    ''' trailing backslash. The other five format handlers follow the same steps and differ only in
    ''' intFormat and the extension they test.
    ''' </summary>
    Private Sub BmpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BmpToolStripMenuItem.Click

        Dim myDialog As New FolderBrowserDialog With {.Description = "Bitte Speicherpfad wählen...",
                .ShowNewFolderButton = True}

        If strLetzterBrowserPfad = "" Then
            myDialog.SelectedPath = strStartPath
        Else
            myDialog.SelectedPath = strLetzterBrowserPfad
        End If

        If myDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            strLetzterBrowserPfad = myDialog.SelectedPath & "\"
            ' A copy: Foto_Reproduzieren disposes the image it gets, and imgOriginalbild is still
            ' shown and exported again.
            Using bmpImage As Image = imgOriginalbild?.Clone

                Dim originalGröße As Boolean = True
                ' The target name is the chosen folder, the row's FOTO_NAME, a dot and the value
                ' of Dateierweiterung_auslesen; folder F, name Urlaub and a returned jpg give
                ' F\Urlaub.jpg.
                Dim strDateiname As String = myDialog.SelectedPath & "\" & Dgv.CurrentRow.Cells("FOTO_NAME").Value.ToString & "." & Dateierweiterung_auslesen(imgOriginalbild)
                Foto_Reproduzieren(strDateiname, bmpImage, originalGröße)
                ' intFormat must be set before Foto_konvertieren runs, because that method reads
                ' the target format through Int_Format; 1 selects BMP.
                intFormat = 1

                ' A written file that already ends in .bmp is kept as it is. Otherwise it goes to
                ' Foto_konvertieren, which also queues the path in lstKonvertierteFotosLöschen,
                ' and is then deleted here, with any failure ignored.
                Select Case strDateiname.ToLower.Trim.EndsWith(".bmp")
                    Case True

                    Case False
                        Foto_konvertieren(strDateiname)

                        ' Löschen des JPG-Fotos (temp)
                        Try
                            myDialog.Dispose()

                            My.Computer.FileSystem.DeleteFile(strDateiname)

                        Catch ex As Exception

                        End Try
                End Select
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Read-only view of intFormat used by Foto_konvertieren: 1 BMP, 2 GIF, 3 JPEG, 4 PNG, 5 TIFF,
    ''' 6 WMF, as set by the format handlers before they convert.
    ''' </summary>
    Private ReadOnly Property Int_Format() As Integer
        Get
            Return intFormat
        End Get
    End Property

    ''' <summary>
    ''' Same steps as the BMP export, with intFormat 2 and GIF as the target.
    ''' </summary>
    Private Sub GifToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GifToolStripMenuItem.Click

        Dim myDialog As New FolderBrowserDialog With {.Description = "Bitte Speicherpfad wählen...",
                .ShowNewFolderButton = True}

        If strLetzterBrowserPfad = "" Then
            myDialog.SelectedPath = strStartPath
        Else
            myDialog.SelectedPath = strLetzterBrowserPfad
        End If

        If myDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            strLetzterBrowserPfad = myDialog.SelectedPath & "\"
            Using bmpImage As Image = imgOriginalbild?.Clone

                Dim originalGröße As Boolean = True
                Dim strDateiname As String = myDialog.SelectedPath & "\" & Dgv.CurrentRow.Cells("FOTO_NAME").Value.ToString & "." & Dateierweiterung_auslesen(imgOriginalbild)
                Foto_Reproduzieren(strDateiname, bmpImage, originalGröße)

                intFormat = 2

                ' Only a name ending in .gif counts as already matching and is kept as written.
                Select Case strDateiname.ToLower.Trim.EndsWith(".gif")
                    Case True

                    Case False
                        Foto_konvertieren(strDateiname)

                        ' Löschen des JPG-Fotos (temp)
                        Try
                            myDialog.Dispose()

                            My.Computer.FileSystem.DeleteFile(strDateiname)

                        Catch ex As Exception

                        End Try
                End Select
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Same steps as the BMP export, with intFormat 3 and JPEG as the target.
    ''' </summary>
    Private Sub JpgToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles JpgToolStripMenuItem.Click

        Dim myDialog As New FolderBrowserDialog With {.Description = "Bitte Speicherpfad wählen...",
                .ShowNewFolderButton = True}

        If strLetzterBrowserPfad = "" Then
            myDialog.SelectedPath = strStartPath
        Else
            myDialog.SelectedPath = strLetzterBrowserPfad
        End If

        If myDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            strLetzterBrowserPfad = myDialog.SelectedPath & "\"
            Using bmpImage As Image = imgOriginalbild?.Clone

                Dim originalGröße As Boolean = True
                Dim strDateiname As String = myDialog.SelectedPath & "\" & Dgv.CurrentRow.Cells("FOTO_NAME").Value.ToString & "." & Dateierweiterung_auslesen(imgOriginalbild)
                Foto_Reproduzieren(strDateiname, bmpImage, originalGröße)

                intFormat = 3

                ' Only .jpg counts as matching, so a name ending in .jpeg still goes through
                ' Foto_konvertieren and is deleted afterwards.
                Select Case strDateiname.ToLower.Trim.EndsWith(".jpg")
                    Case True

                    Case False
                        Foto_konvertieren(strDateiname)

                        ' Löschen des JPG-Fotos (temp)
                        Try
                            myDialog.Dispose()

                            My.Computer.FileSystem.DeleteFile(strDateiname)

                        Catch ex As Exception

                        End Try
                End Select
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the BMP export, with intFormat 4 and PNG as the target.
    ''' </summary>
    Private Sub PngToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PngToolStripMenuItem.Click

        Dim myDialog As New FolderBrowserDialog With {.Description = "Bitte Speicherpfad wählen...",
                .ShowNewFolderButton = True}

        If strLetzterBrowserPfad = "" Then
            myDialog.SelectedPath = strStartPath
        Else
            myDialog.SelectedPath = strLetzterBrowserPfad
        End If

        If myDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            strLetzterBrowserPfad = myDialog.SelectedPath & "\"
            Using bmpImage As Image = imgOriginalbild?.Clone

                Dim originalGröße As Boolean = True

                Dim strDateiname As String = myDialog.SelectedPath & "\" & Dgv.CurrentRow.Cells("FOTO_NAME").Value.ToString & "." & Dateierweiterung_auslesen(imgOriginalbild)
                Foto_Reproduzieren(strDateiname, bmpImage, originalGröße)
                intFormat = 4

                Select Case strDateiname.ToLower.Trim.EndsWith(".png")
                    Case True

                    Case False
                        Foto_konvertieren(strDateiname)

                        ' Löschen des JPG-Fotos (temp)
                        Try
                            myDialog.Dispose()

                            My.Computer.FileSystem.DeleteFile(strDateiname)

                        Catch ex As Exception

                        End Try
                End Select
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the BMP export, with intFormat 5 and TIFF as the target.
    ''' </summary>
    Private Sub TiffToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TiffToolStripMenuItem.Click

        Dim myDialog As New FolderBrowserDialog With {.Description = "Bitte Speicherpfad wählen...",
                .ShowNewFolderButton = True}

        If strLetzterBrowserPfad = "" Then
            myDialog.SelectedPath = strStartPath
        Else
            myDialog.SelectedPath = strLetzterBrowserPfad
        End If

        If myDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            strLetzterBrowserPfad = myDialog.SelectedPath & "\"
            Using bmpImage As Image = imgOriginalbild?.Clone

                Dim originalGröße As Boolean = True

                Dim strDateiname As String = myDialog.SelectedPath & "\" & Dgv.CurrentRow.Cells("FOTO_NAME").Value.ToString & "." & Dateierweiterung_auslesen(imgOriginalbild)
                Foto_Reproduzieren(strDateiname, bmpImage, originalGröße)

                intFormat = 5

                ' Only .tif counts as matching, so a name ending in .tiff is converted and then
                ' deleted.
                Select Case strDateiname.ToLower.Trim.EndsWith(".tif")
                    Case True

                    Case False
                        Foto_konvertieren(strDateiname)

                        ' Löschen des JPG-Fotos (temp)
                        Try
                            myDialog.Dispose()

                            My.Computer.FileSystem.DeleteFile(strDateiname)

                        Catch ex As Exception

                        End Try
                End Select
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the BMP export, with intFormat 6 and WMF as the target.
    ''' </summary>
    Private Sub WmfToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WmfToolStripMenuItem.Click

        Dim myDialog As New FolderBrowserDialog With {.Description = "Bitte Speicherpfad wählen...",
                .ShowNewFolderButton = True}

        If strLetzterBrowserPfad = "" Then
            myDialog.SelectedPath = strStartPath
        Else
            myDialog.SelectedPath = strLetzterBrowserPfad
        End If

        If myDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            strLetzterBrowserPfad = myDialog.SelectedPath & "\"
            Using bmpImage As Image = imgOriginalbild?.Clone

                Dim originalGröße As Boolean = True

                Dim strDateiname As String = myDialog.SelectedPath & "\" & Dgv.CurrentRow.Cells("FOTO_NAME").Value.ToString & "." & Dateierweiterung_auslesen(imgOriginalbild)

                Foto_Reproduzieren(strDateiname, bmpImage, originalGröße)

                intFormat = 6

                Select Case strDateiname.ToLower.Trim.EndsWith(".wmf")
                    Case True

                    Case False
                        Foto_konvertieren(strDateiname)

                        ' Löschen des JPG-Fotos (temp)
                        Try
                            myDialog.Dispose()

                            My.Computer.FileSystem.DeleteFile(strDateiname)

                        Catch ex As Exception

                        End Try
                End Select
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Calls SavePictureAs for strPfad with the format selected by Int_Format, unless the extension
    ''' already matches that format. An Int_Format outside 1 to 6 does nothing.
    ''' </summary>
    Private Sub Foto_konvertieren(strPfad As String)

        Try
            ' The extension test runs on a lowercased, trimmed copy, so "BILD.JPG " counts as
            ' .jpg, while SavePictureAs and the queue receive the unchanged path.
            Dim strPfadDateiname As String = strPfad.ToLower.Trim
            Select Case Int_Format

                Case 1
                    If Not strPfadDateiname.EndsWith(".bmp") Then
                        SavePictureAs(strPfad, Drawing.Imaging.ImageFormat.Bmp, "")

                        ' The path is queued only after SavePictureAs returns; if it throws, the
                        ' catch skips the Add. Queued paths are deleted when export or photo-book
                        ' mode is left.
                        lstKonvertierteFotosLöschen.Add(strPfad)
                    End If
                Case 2
                    If Not strPfadDateiname.EndsWith(".gif") Then
                        SavePictureAs(strPfad, Drawing.Imaging.ImageFormat.Gif, "")

                        lstKonvertierteFotosLöschen.Add(strPfad)
                    End If
                Case 3
                    If Not strPfadDateiname.EndsWith(".jpg") Then
                        SavePictureAs(strPfad, Drawing.Imaging.ImageFormat.Jpeg, "")

                        lstKonvertierteFotosLöschen.Add(strPfad)
                    End If
                Case 4
                    If Not strPfadDateiname.EndsWith(".png") Then
                        SavePictureAs(strPfad, Drawing.Imaging.ImageFormat.Png, "")

                        lstKonvertierteFotosLöschen.Add(strPfad)
                    End If
                Case 5
                    If Not strPfadDateiname.EndsWith(".tif") Then
                        SavePictureAs(strPfad, Drawing.Imaging.ImageFormat.Tiff, "")

                        lstKonvertierteFotosLöschen.Add(strPfad)
                    End If
                Case 6
                    If Not strPfadDateiname.EndsWith(".wmf") Then
                        SavePictureAs(strPfad, Drawing.Imaging.ImageFormat.Wmf, "")

                        lstKonvertierteFotosLöschen.Add(strPfad)
                    End If
            End Select
            strPfadDateiname = Nothing

        Catch ex As Exception

        End Try

    End Sub
End Class
