' Handles the main window's export-format menu, the row filter over the photo grid, grouping of
' selected rows, the full-window photo view with its left, right and delete shapes, and the
' slideshow timer. Filtering builds a DataView RowFilter expression in the shared field strFilter
' and assigns it to dv. The expression comes either from the combo boxes, via
' Filter_zusammenstellen, or from one of the date pickers. Navigation and the slideshow share
' intRowindex and blFotoFixieren with the grid's selection handling. They move the grid selection,
' read the picture from Pbx0, scale and rotate it, and show it in PbxVollbild. The export menu
' items store a format number in intFormat before calling Foto_exportieren.
Imports FotoVerwalter.Definitions
Imports FirebirdSql.Data.FirebirdClient
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Partial Public Class FrmHauptfenster
    Inherits System.Windows.Forms.Form


#Region "Foto exportieren und konvertieren"

    ''' <summary>
    ''' Converts the photo at strPfad to the format numbered in frmFotobuch._intFormat (1 bmp, 2
    ''' gif, 3 jpg, 4 png, 5 tif, 6 wmf), but only when the path does not already end with that
    ''' extension, and records each converted path in lstKonvertierteFotosLöschen. With format 3,
    ''' "Bild.PNG" is converted and listed, "bild.jpg" is skipped, and "x.jpeg" is converted because
    ''' it does not end in ".jpg". Any other number does nothing.
    ''' </summary>
    Private Sub Foto_konvertieren_export(strPfad As String)
        Try
            ' Only the extension test uses this lower-cased, trimmed copy, which makes the test
            ' case-insensitive; SavePictureAs and the list get the path unchanged.
            Dim strPfadClean As String = strPfad.ToLower.Trim
            Select Case frmFotobuch._intFormat
                Case 1  'bmp
                    If Not strPfadClean.EndsWith(".bmp") Then
                        ' If SavePictureAs throws, Add is not reached and the Catch below swallows
                        ' the error, so a failed conversion leaves no list entry.
                        SavePictureAs(strPfad, Imaging.ImageFormat.Bmp, "")
                        lstKonvertierteFotosLöschen.Add(strPfad)
                    End If
                Case 2  'gif
                    If Not strPfadClean.EndsWith(".gif") Then
                        SavePictureAs(strPfad, Imaging.ImageFormat.Gif, "")
                        lstKonvertierteFotosLöschen.Add(strPfad)
                    End If
                Case 3  'jpg
                    If Not strPfadClean.EndsWith(".jpg") Then
                        SavePictureAs(strPfad, Imaging.ImageFormat.Jpeg, "")
                        lstKonvertierteFotosLöschen.Add(strPfad)
                    End If
                Case 4  'png
                    If Not strPfadClean.EndsWith(".png") Then
                        SavePictureAs(strPfad, Imaging.ImageFormat.Png, "")
                        lstKonvertierteFotosLöschen.Add(strPfad)
                    End If
                Case 5  'tif
                    If Not strPfadClean.EndsWith(".tif") Then
                        SavePictureAs(strPfad, Imaging.ImageFormat.Tiff, "")
                        lstKonvertierteFotosLöschen.Add(strPfad)
                    End If
                Case 6  'wmf
                    If Not strPfadClean.EndsWith(".wmf") Then
                        SavePictureAs(strPfad, Imaging.ImageFormat.Wmf, "")
                        lstKonvertierteFotosLöschen.Add(strPfad)
                    End If
            End Select
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each of the six format items stores its number in intFormat, using the numbering above, and
    ''' then starts the export with that value in place.
    ''' </summary>
    Private Sub AlsbmpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TSMI1.Click
        intFormat = 1
        Foto_exportieren()
    End Sub

    Private Sub AlsgifToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TSMI2.Click
        intFormat = 2
        Foto_exportieren()
    End Sub

    Private Sub AlsjpgToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TSMI3.Click
        intFormat = 3
        Foto_exportieren()
    End Sub

    Private Sub AlspngToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TSMI4.Click
        intFormat = 4
        Foto_exportieren()
    End Sub

    Private Sub AlstifToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TSMI5.Click
        intFormat = 5
        Foto_exportieren()
    End Sub

    Private Sub AlswmfToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TSMI6.Click
        intFormat = 6
        Foto_exportieren()
    End Sub

    ''' <summary>
    ''' Exports only while blFotobuch is True and leaves intFormat as it was, so the format chosen
    ''' last is still set.
    ''' </summary>
    Private Sub ExportTSMI_Click(sender As Object, e As EventArgs) Handles ExportTSMI.Click
        If blFotobuch = True Then
            Foto_exportieren()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Hides the main window and shows the conversion form, creating it only when
    ''' _frmDateitypKonvertieren is Nothing, so later clicks show the same instance.
    ''' </summary>
    Private Sub KonvertierungToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KonvertierungToolStripMenuItem.Click
        Me.Hide()
        If _frmDateitypKonvertieren Is Nothing Then
            _frmDateitypKonvertieren = New frmDateitypKonvertieren
            _frmDateitypKonvertieren.Show()
        Else
            _frmDateitypKonvertieren.Show()
        End If
    End Sub

    ''' <summary>
    ''' The button's text holds the toggle state: "Filter aufheben" means a filter is active and
    ''' this click removes it, while any other text builds and applies a new one. sender is used
    ''' late-bound through With and is treated as the button.
    ''' </summary>
    Private Sub BtnFilter_Click(sender As Object, e As EventArgs) Handles BtnFilter.Click
        With sender
            If .Text = "Filter aufheben" Then
                Eingaben_deaktivieren()
                GbxMetadaten.Hide()
                .Text = "Filter setzen"
                .ForeColor = Color.Black
                ' Unchecks every radio button in GbxFilter and leaves all other control types
                ' there unchanged.
                For Each ctrl As Control In GbxFilter.Controls
                    If TypeOf ctrl Is RadioButton Then
                        Dim rd As RadioButton = ctrl
                        rd.Checked = False
                    End If
                Next
                ExportierenTSMI.Enabled = True
                FotobuchTSMI.Enabled = True
                TbxSuchtext.Text = ""
                strFilter = ""
                Try
                    PbxVollbild.Hide()
                Catch ex As Exception
                End Try
                blFotoFixieren = False
                strDatumFilter = ""
                ' An empty RowFilter makes dv show all rows again, and the date filter text is
                ' cleared with it.
                dv.RowFilter = ""
                Dgv.ClearSelection()
                Dgv.Show()

                'Alle rot markierten Fotos einfärben
                Dim intDoppelteID As Integer = 0
                ' ExecuteScalar returns the ID from the first result row, so this only tests
                ' whether any photo is flagged DOPPELTE = 1. With no row the result is Nothing,
                ' which converts to 0. A query error also leaves 0, so Zeilen_einfärben is skipped
                ' in both cases.
                sql = "SELECT ID FROM FOTO WHERE DOPPELTE = 1"
                Fbcmd = New FbCommand(sql, FbCn)
                Try
                    intDoppelteID = Fbcmd.ExecuteScalar
                Catch ex As Exception
                End Try

                If intDoppelteID > 0 Then
                    Zeilen_einfärben()      'alle rot markierten Fotos einfärben
                End If

            Else
                ' While a filter is active GbxSuche stays disabled; it is re-enabled below only
                ' when the combo boxes produce no expression.
                .Text = "Filter aufheben"
                .ForeColor = Color.Red
                GbxSuche.Enabled = False

                Try
                    Filter_zusammenstellen()
                    If strFilter = "" Then      'Fur den Fall das noch kein suchfeld gefullt wurde
                        dv.RowFilter = ""
                        Dgv.ClearSelection()
                        .Text = "Filter setzen"
                        .ForeColor = Color.Black
                        GbxSuche.Enabled = True
                    Else
                        ' If dv rejects the expression, the Catch shows all rows, but the button
                        ' keeps the text "Filter aufheben" and GbxSuche stays disabled.
                        dv.RowFilter = strFilter
                    End If
                Catch ex As Exception           'Bei ungültigem Filter alles anzeigen
                    dv.RowFilter = ""
                End Try
            End If
        End With
    End Sub

    ''' <summary>
    ''' Toggles blFotoFixieren. Releasing it also hides the metadata box, removes PbxVollbild from
    ''' Panel2, disposes it and shows the grid again. Errors in these steps are ignored, and the
    ''' flag is already reset before they run.
    ''' </summary>
    Private Sub FixierenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FixierenToolStripMenuItem.Click
        If blFotoFixieren = True Then
            blFotoFixieren = False
            Try
                GbxMetadaten.Hide()
                SplitContainer1.Panel2.Controls.Remove(PbxVollbild)
                PbxVollbild.Dispose()
                Dgv.Show()
            Catch ex As Exception
            End Try

        Else
            blFotoFixieren = True
        End If
    End Sub

    ''' <summary>
    ''' Limits dv to the single day shown in the picker: from the picker's date text (inclusive) up
    ''' to the following day (exclusive), both written as quoted strings. The result replaces
    ''' strFilter completely, so any combo-box filter is dropped. Errors, such as text that CDate
    ''' cannot parse, leave the previous RowFilter in place.
    ''' </summary>
    Private Sub DtpAufnahmetag_ValueChanged(sender As Object, e As EventArgs) Handles DtpAufnahmetag.ValueChanged
        Try
            Dim strInputdatum As String = DtpAufnahmetag.Text.Trim
            Dim strNextdatum As String = Format(CDate(DtpAufnahmetag.Text).AddDays(1).ToString.Trim, "short date")
            strFilter = Dgv.Columns("AUFN_DATUM").Name & " >= '" & strInputdatum & "' AND " & Dgv.Columns("AUFN_DATUM").Name & " < '" & strNextdatum & "'"
            dv.RowFilter = strFilter
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same day filter as the picker above, applied to SPEICHER_DATUM instead of AUFN_DATUM.
    ''' </summary>
    Private Sub DtpSpeichertag_ValueChanged(sender As Object, e As EventArgs) Handles DtpSpeichertag.ValueChanged
        Try
            Dim strInputdatum As String = DtpSpeichertag.Text.Trim
            Dim strNextdatum As String = Format(CDate(DtpSpeichertag.Text).AddDays(1).ToString.Trim, "short date")
            strFilter = Dgv.Columns("SPEICHER_DATUM").Name & " >= '" & strInputdatum & "' AND " & Dgv.Columns("SPEICHER_DATUM").Name & " < '" & strNextdatum & "'"
            dv.RowFilter = strFilter
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' This item and the five tutorial items below only show a message that the tutorial is not
    ''' available yet.
    ''' </summary>
    Private Sub DasBasisfensterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DasBasisfensterToolStripMenuItem.Click
        MsgBox("Dieses Tutorial steht noch nicht zur Verfügung")
    End Sub

    Private Sub ModulUmbenennungToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ModulUmbenennungToolStripMenuItem.Click
        MsgBox("Dieses Tutorial steht noch nicht zur Verfügung")
    End Sub

    Private Sub ModulImportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ModulImportToolStripMenuItem.Click
        MsgBox("Dieses Tutorial steht noch nicht zur Verfügung")
    End Sub

    Private Sub ModulKonvertierungToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ModulKonvertierungToolStripMenuItem.Click
        MsgBox("Dieses Tutorial steht noch nicht zur Verfügung")
    End Sub

    Private Sub ExportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportToolStripMenuItem.Click
        MsgBox("Dieses Tutorial steht noch nicht zur Verfügung")
    End Sub

    Private Sub ModulFotobuchPlanenToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ModulFotobuchPlanenToolStripMenuItem1.Click
        MsgBox("Dieses Tutorial steht noch nicht zur Verfügung")
    End Sub

#Region "Gruppierung und ihre Subs"
    ''' <summary>
    ''' Collects cell 0 of every selected row into lstIDNeueGruppe; the delete code below also reads
    ''' cell 0 as the photo ID. Unless the dialog reports abbruch, its NeuerName is written into the
    ''' GRUPPE_2 cell of the same rows, so the grid shows the name right away. An error partway
    ''' leaves the earlier rows already changed.
    ''' </summary>
    Private Sub NeueGruppierungTSMI_Click(sender As Object, e As EventArgs) Handles NeueGruppierungTSMI.Click
        lstIDNeueGruppe = New List(Of Integer)
        For i = 0 To Dgv.SelectedRows.Count - 1
            lstIDNeueGruppe.Add(Dgv.Rows(Dgv.SelectedRows(i).Index).Cells(0).Value)
        Next
        Using frm As New frmNeueGruppe(lstIDNeueGruppe)
            frm.ShowDialog()
            If Not frm.abbruch = True Then
                Try
                    For i = 0 To Dgv.SelectedRows.Count - 1
                        Dgv.Rows(Dgv.SelectedRows(i).Index).Cells("GRUPPE_2").Value = frm.NeuerName
                    Next
                Catch ex As Exception
                End Try
            End If
        End Using
    End Sub
#End Region

#Region "Fotoanzeige in voller Fenstergröße"

    ''' <summary>
    ''' Handles the three shapes on the full view. OSLinks and OSRechts stop the slideshow and move
    ''' the grid selection one row back or forward. OSDelete asks for confirmation, moves the
    ''' selection and deletes the photo that was shown. intRowindex and blFotoFixieren are saved
    ''' here and written back at the end, so whatever the selection change does to them is undone.
    ''' </summary>
    Private Sub OvalShapeVollbild_Click(sender As Object, e As EventArgs)
        Dim OS As OvalShape = sender
        Dim oldIndex As Integer = intRowindex
        Dim oldFixed As Boolean = blFotoFixieren

        ' Clearing first means at most one row is selected after the step below.
        Dgv.ClearSelection()

        Try
            With OS
                Select Case .Name
                    Case OSLinks.Name
                        TmrSlideshow.Stop()
                        BtnSlideshowStart.Show()
                        BtnSlideshowStop.Hide()
                        Try
                            ' Dgv_SelectionChanged loads the photo of row intRowindex, so the index is
                            ' set before the row is selected. At the first row Rows(-1) throws, oldIndex
                            ' stays put, and intRowindex is set back from it at the end.
                            intRowindex -= 1
                            Dgv.Rows(oldIndex - 1).Selected = True
                            oldIndex = intRowindex

                        Catch ex As Exception
                        End Try

                    Case OSRechts.Name
                        TmrSlideshow.Stop()
                        BtnSlideshowStart.Show()
                        BtnSlideshowStop.Hide()
                        Try
                            ' Mirrors the step back: past the last row the Rows call throws,
                            ' oldIndex keeps the last index, and intRowindex is reset from it at
                            ' the end.
                            intRowindex += 1
                            Dgv.Rows(oldIndex + 1).Selected = True
                            oldIndex = intRowindex

                        Catch ex As Exception
                        End Try
                    Case OSDelete.Name
                        If MessageBox.Show("Soll das Foto wirklich gelöscht werden?", "Unwiderruflich löschen?", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                            Exit Sub
                        End If

                        ' The shown photo is taken before the selection moves; at the first row the
                        ' two steps below end on the second row.
                        Dim intLöschID As Integer = Dgv.Rows(oldIndex).Cells(0).Value

                        'nächstletztes Foto 
                        Try
                            ' Here the index changes only after the selection succeeds, so a step
                            ' that fails at either end leaves both values unchanged. For oldIndex
                            ' 4, this step selects row 3 and sets the index to 3, and the next
                            ' step selects row 4 again and sets it back to 4.
                            Dgv.Rows(oldIndex - 1).Selected = True
                            intRowindex -= 1
                            oldIndex = intRowindex
                        Catch ex As Exception
                        End Try

                        'nächstes Foto 
                        Try
                            Dgv.Rows(oldIndex + 1).Selected = True
                            intRowindex += 1
                            oldIndex = intRowindex
                        Catch ex As Exception
                        End Try

                        'foto löschen
                        If Bild_löschen(intLöschID) = True Then
                            MsgBox("Das Foto wurde erfolgreich gelöscht und nach dem nächsten Laden nicht mehr angezeigt")
                            ' Nothing here removes the row from Dgv; after a successful deletion
                            ' oldIndex moves one past it, so 4 becomes 5, and that value is
                            ' written to intRowindex at the end.
                            oldIndex = (oldIndex + 1)
                        End If

                End Select
                ' Both arrows are shown again here; the Select Case at the end hides the one that
                ' would step past an end.
                OSLinks.Show()
                OSRechts.Show()
            End With
        Catch ex As Exception
        End Try

        Try                                                 'Bild einlesen
            imgOriginalbild = Pbx0.BackgroundImage          'Bild aus Pictureboxpanel mit allen Miniatur
            Try
                imgOriginalbild = PicResizeByHeight(imgOriginalbild, PbxVollbild.Height)    'Es wurde ein bld eingefügt, da nicht direkt das im Dgv markierte Foto gedreht wurde
            Catch ex As Exception                                              'sondern das erste Foto des Verzeichnis. Wenn nur ein Foto im Vrzeichnis liegt,
            End Try                                                            'wurde es nicht angezeigt
            ' If the scaling above threw, clsBilddrehen gets Pbx0's image at its original size.
            Dim bildClass As New clsBilddrehen(imgOriginalbild)
            Dim bmpBild As Image = bildClass.BildGedreht


            ' GetThumbnailImage at the image's own width and height returns a new Image of the
            ' same size, which becomes the full view's background. ThumbnailCallback is the abort
            ' callback that the method requires.
            Dim myCallback As New Image.GetThumbnailImageAbort(AddressOf ThumbnailCallback)
            Dim myThumbnail As Image = bmpBild.GetThumbnailImage(bmpBild.Width,
                    bmpBild.Height, myCallback, IntPtr.Zero)
            PbxVollbild.BackgroundImage = myThumbnail
        Catch ex As Exception
        End Try
        ' The saved values override whatever the selection change set. At index 0 only the right
        ' arrow is shown, and at the last row only the left one. With a single row both cases
        ' equal 0; the first one wins, so the left arrow is hidden and the right one stays
        ' visible.
        intRowindex = oldIndex
        blFotoFixieren = oldFixed
        Select Case oldIndex
            Case 0              'Wenn das erste Foto gewählt wurde unterdrücke weitere negative Indexierung
                OSLinks.Hide()
                OSRechts.Show()

            Case (Dgv.Rows.Count - 1)   'Wenn das letze Foto gewählt wurde unterdrücke weitere positive Indexierung
                OSLinks.Show()
                OSRechts.Hide()

        End Select
    End Sub


#Region "Slideshow"

    ''' <summary>
    ''' Each tick moves one row, forward while OSRechts is visible and backward otherwise. Going
    ''' forward at the last row stops the timer, swaps the start and stop buttons and hides
    ''' OSRechts. Going backward at row 0 returns without stopping the timer, so later ticks do
    ''' nothing more. In both cases the selection has already been cleared.
    ''' </summary>
    Private Sub TmrSlideshow_Tick(sender As Object, e As EventArgs) Handles TmrSlideshow.Tick
        Dim oldIndex As Integer = intRowindex
        Dim oldFixed As Boolean = blFotoFixieren

        Dgv.ClearSelection()

        If OSRechts.Visible = True Then    'Von links nach rechts
            Select Case oldIndex
                Case (Dgv.Rows.Count - 1)   'Wenn das letzte Foto gewählt wurde Slideshow beenden
                    TmrSlideshow.Stop()
                    BtnSlideshowStart.Show()
                    BtnSlideshowStop.Hide()
                    OSRechts.Hide()
                    Exit Sub
                Case Else
                    Try
                        intRowindex += 1
                        ' As with the arrows, a failed Rows call leaves oldIndex unchanged, and
                        ' intRowindex is reset from it at the end.
                        Dgv.Rows(oldIndex + 1).Selected = True
                        oldIndex = intRowindex
                    Catch ex As Exception
                    End Try
            End Select
        Else                            'Von rechts nach links
            Select Case oldIndex
                Case 0                  'nicht weiter ändern
                    Exit Sub
                Case Else
                    Try
                        intRowindex -= 1
                        Dgv.Rows(oldIndex - 1).Selected = True
                        oldIndex = intRowindex

                    Catch ex As Exception
                    End Try
            End Select
        End If

        Try                                                 'Bild einlesen
            imgOriginalbild = Pbx0.BackgroundImage          'Bild aus Pictureboxpanel mit allen Miniatur
            Try
                ' Same display path as the click handler, but scaled to the height of the screen's
                ' working area rather than to PbxVollbild.
                imgOriginalbild = PicResizeByHeight(imgOriginalbild, My.Computer.Screen.WorkingArea.Height)
            Catch ex As Exception
            End Try
            Dim bildClass As New clsBilddrehen(imgOriginalbild)
            Dim bmpBild As Image = bildClass.BildGedreht


            Dim myCallback As New Image.GetThumbnailImageAbort(AddressOf ThumbnailCallback)
            Dim myThumbnail As Image = bmpBild.GetThumbnailImage(bmpBild.Width,
                    bmpBild.Height, myCallback, IntPtr.Zero)

            ' The previous thumbnail belongs to the box alone and is released.
            Dim imgAlt As Image = PbxVollbild.BackgroundImage
            PbxVollbild.BackgroundImage = myThumbnail
            If imgAlt IsNot Nothing Then imgAlt.Dispose()
        Catch ex As Exception
        End Try

        ' The saved index and flag are written back as in the click handler; arrow visibility is
        ' not updated here, apart from OSRechts at the last row.
        intRowindex = oldIndex
        blFotoFixieren = oldFixed
    End Sub

    ''' <summary>
    ''' Rotates the full-view picture 90° clockwise in place; the cast requires the background image
    ''' to be a Bitmap. The same object is assigned back, and Refresh redraws the box with the
    ''' rotated pixels.
    ''' </summary>
    Private Sub BtnDrehen_Click(sender As Object, e As EventArgs)
        Dim img As Bitmap = PbxVollbild.BackgroundImage

        img.RotateFlip(RotateFlipType.Rotate90FlipNone)

        PbxVollbild.BackgroundImage = img

        PbxVollbild.Refresh()
    End Sub

#End Region

#End Region
    ''' <summary>
    ''' Applies a new interval only while the slideshow runs, reading the value as seconds from the
    ''' control's text, so 3 gives 3000 ms. Disabling and re-enabling the timer makes the change
    ''' take effect at once. While the timer is off, nothing is changed.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown1.ValueChanged
        If TmrSlideshow.Enabled = True Then
            TmrSlideshow.Enabled = False
            TmrSlideshow.Interval = CInt(NumericUpDown1.Text.Trim) * 1000
            TmrSlideshow.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Each time Pbx0 gets a new image, it moves back to the top edge of its container and keeps
    ''' its X position.
    ''' </summary>
    Private Sub Pbx0_BackgroundImageChanged(sender As Object, e As EventArgs) Handles Pbx0.BackgroundImageChanged
        Pbx0.Location = New Point(Pbx0.Location.X, 0)
    End Sub

    ''' <summary>
    ''' When the mouse leaves the grid, Pbx0 shows LetztesAusgewähltesFoto if any row is selected
    ''' and is hidden otherwise. Its height follows from its width and keeps the photo's aspect
    ''' ratio: a width of 200 with a 4000×3000 photo gives 200 / 4000 * 3000 = 150. Errors, such as
    ''' no stored photo, are swallowed.
    ''' </summary>
    Private Sub Dgv_MouseLeave(sender As Object, e As EventArgs) Handles Dgv.MouseLeave
        Try
            If Dgv.SelectedRows.Count = 0 Then
                Pbx0.Hide()
            Else
                With Pbx0
                    .BackgroundImage = LetztesAusgewähltesFoto
                    .BackgroundImageLayout = ImageLayout.Stretch
                    .Size = New Size(Pbx0.Width, Pbx0.Width / LetztesAusgewähltesFoto.Width * LetztesAusgewähltesFoto.Height)
                    .Show()
                    .Refresh()
                End With
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds strFilter from the four combo boxes, joining the non-empty ones with AND in the order
    ''' group 1, group 2, name, year; if all are empty the result is "". Text fields become LIKE
    ''' comparisons with single quotes doubled, so Rock'n'Roll becomes 'Rock''n''Roll'. Without * or
    ''' % the whole value must match. The emptiness test uses the untrimmed text, so a box holding
    ''' only spaces yields LIKE ''.
    ''' </summary>
    Private Sub Filter_zusammenstellen()
        strFilter = ""

        'gruppe 1
        If Not CbxGruppe1.Text = "" Then
            strFilter = Dgv.Columns("GRUPPE_1").Name & " LIKE '" & CbxGruppe1.Text.Trim.Replace("'", "''") & "'"
        Else
            strFilter = ""
        End If

        'gruppe 2
        If Not CbxGruppe2.Text = "" Then
            If strFilter = "" Then
                strFilter = Dgv.Columns("GRUPPE_2").Name & " LIKE '" & CbxGruppe2.Text.Trim.Replace("'", "''") & "'"
            Else
                strFilter = strFilter & " AND " & Dgv.Columns("GRUPPE_2").Name & " LIKE '" & CbxGruppe2.Text.Trim.Replace("'", "''") & "'"
            End If
        End If

        'Eigenname
        If Not CbxName.Text = "" Then
            If strFilter = "" Then
                strFilter = Dgv.Columns("FOTO_NAME").Name & " LIKE '" & CbxName.Text.Trim.Replace("'", "''") & "'"
            Else
                strFilter = strFilter & " AND " & Dgv.Columns("FOTO_NAME").Name & " LIKE '" & CbxName.Text.Trim.Replace("'", "''") & "'"
            End If
        End If

        'jahr
        If Not CbxJahr.Text = "" Then
            If strFilter = "" Then
                ' The year is inserted unquoted as a number; a non-numeric entry makes the
                ' expression invalid, and BtnFilter_Click catches that by showing all rows.
                strFilter = Dgv.Columns("JAHR").Name & " = " & CbxJahr.Text.Trim & ""
            Else
                strFilter = strFilter & " AND " & Dgv.Columns("JAHR").Name & " = " & CbxJahr.Text.Trim & ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Choosing a name clicks the filter button, which toggles: while a filter is active, this
    ''' click removes it instead of applying the name.
    ''' </summary>
    Private Sub CbxName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbxName.SelectedIndexChanged
        Me.BtnFilter.PerformClick()
    End Sub

    ''' <summary>
    ''' Uses cells 1 and 2 of the row at intRowindex as group 1 and group 2, clears name and year,
    ''' and applies the filter. This happens only when no filter is active; otherwise the values are
    ''' read but not used. A DBNull cell gives "" and therefore no condition for that group.
    ''' </summary>
    Private Sub FilterSetzenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FilterSetzenToolStripMenuItem.Click
        Dim strGruppe1 As String = Dgv.Rows(intRowindex).Cells(1).Value.ToString
        Dim strGruppe2 As String = Dgv.Rows(intRowindex).Cells(2).Value.ToString

        If BtnFilter.Text.Trim = "Filter setzen" Then
            CbxGruppe1.Text = strGruppe1
            CbxGruppe2.Text = strGruppe2
            CbxName.Text = ""
            CbxJahr.Text = ""
            BtnFilter.PerformClick()
        End If

    End Sub
End Class
