' Builds and drives the full-screen photo view, the hover preview with metadata, printing, and the
' search filter of the photo grid. Thumpnail_generieren_Vollbild builds a fresh PictureBox over
' the form with navigation shapes and slideshow controls. It also sets blFotoFixieren, so
' Pbx0_MouseLeave leaves the view open until Dgv_VisibleChanged clears the flag again. The row
' filter lives in the shared strFilter and is pushed to dv.RowFilter after each change: the hover
' handlers save and restore it, Suchen builds it from the search box, and the reset paths empty it
' or fall back to strDatumFilter. The running-pictures timer follows the text of the on/off menu
' item, which AusToolStripMenuItem_Click toggles and Dgv_VisibleChanged reads.
Imports System.Drawing.Printing
Imports FirebirdSql.Data.FirebirdClient
Partial Public Class FrmHauptfenster
    Inherits System.Windows.Forms.Form

#Region "Vorschau Vollbild"

    Private Sub Thumpnail_generieren_Vollbild()

        ' Set first, so the preview is pinned even if building the view fails below;
        ' Pbx0_MouseLeave then hides nothing until Dgv_VisibleChanged resets the flag.
        blFotoFixieren = True

        Try
            ' The old box is removed from both possible parents and disposed, with a full view's
            ' thumbnail, so repeated calls do not stack boxes. On the first call there is no box
            ' yet, and the exception is swallowed.
            SplitContainer1.Panel2.Controls.Remove(PbxVollbild)

            Me.Controls.Remove(PbxVollbild)
            PbxVollbild.Dispose()
            If PbxVollbild.BackgroundImage IsNot Nothing Then PbxVollbild.BackgroundImage.Dispose()
        Catch ex As Exception

        End Try

        Try
            ' Every call creates a new box and new child controls, so the handlers added below
            ' attach to fresh instances instead of piling up on one.
            PbxVollbild = New PictureBox
            Me.Controls.Add(PbxVollbild)


            Try
                ' imgOriginalbild itself is replaced by the scaled copy, scaled to the full
                ' working-area height. A failure is swallowed here and the old image value stays
                ' in place.
                imgOriginalbild = PicResizeByHeight(imgOriginalbild, My.Computer.Screen.WorkingArea.Height)
            Catch ex As Exception

            End Try
            With PbxVollbild
                ' The box is 25 pixels shorter than the image, and the image is centered. With a
                ' working area of 1040, the box is 1015 high and about 12 pixels are cut at the
                ' top and at the bottom.
                .Height = My.Computer.Screen.WorkingArea.Height - 25
                .Width = My.Computer.Screen.WorkingArea.Width


                Dim myCallBack As New System.Drawing.Image.GetThumbnailImageAbort(AddressOf ThumbnailCallback)
                ' The thumbnail is requested at the image's own size, so it is a copy at full
                ' scale that becomes the box's background.
                Dim myThumbnail As Image = imgOriginalbild.GetThumbnailImage(imgOriginalbild.Width, imgOriginalbild.Height, myCallBack, IntPtr.Zero)

                .Location = New Point(0, 0)
                .BorderStyle = BorderStyle.Fixed3D
                .BackgroundImage = myThumbnail
                .BackgroundImageLayout = ImageLayout.Center
                ' Brings the box in front of the form's other controls, which it covers from the
                ' top-left corner.
                .BringToFront()
                .Show()


                OSLinks = New Microsoft.VisualBasic.PowerPacks.OvalShape() With {.Anchor = AnchorStyles.Top, .BackgroundImage = My.Resources.arrow_Links, .BackgroundImageLayout = ImageLayout.Center, .Location = New Point(3, 6), .Name = "OSLinks", .Size = New Size(48, 48), .Visible = True}
                OSRechts = New Microsoft.VisualBasic.PowerPacks.OvalShape() With {.Anchor = AnchorStyles.Top, .BackgroundImage = My.Resources.arrow_Rechts, .BackgroundImageLayout = ImageLayout.Center, .Location = New Point(51, 6), .Name = "OSRechts", .Size = New Size(48, 48), .Visible = True}
                OSDelete = New Microsoft.VisualBasic.PowerPacks.OvalShape() With {.Anchor = AnchorStyles.Top, .BackgroundImage = My.Resources.delete_16x, .BackgroundImageLayout = ImageLayout.Stretch, .Location = New Point(27, 60), .Name = "OSDelete", .Size = New Size(48, 48), .Visible = True}

                ' The container holds the two arrows side by side and the delete shape below them.
                ShapeCont = New Microsoft.VisualBasic.PowerPacks.ShapeContainer() With {.Location = New Point(0, 0), .Margin = New System.Windows.Forms.Padding(0), .Name = "ShapeCont"}
                ShapeCont.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {OSLinks, OSRechts, OSDelete})
                ShapeCont.Size = New Size(103, 120)
                ShapeCont.TabIndex = 0
                ShapeCont.TabStop = False
                .Controls.Add(ShapeCont)


                ' All three shapes go to one shared handler, OvalShapeVollbild_Click.
                AddHandler OSLinks.Click, AddressOf OvalShapeVollbild_Click
                AddHandler OSRechts.Click, AddressOf OvalShapeVollbild_Click
                AddHandler OSDelete.Click, AddressOf OvalShapeVollbild_Click

                ' A click on the picture itself, outside the child controls, goes to
                ' PbxVollbild_schliessen.
                AddHandler .MouseClick, AddressOf PbxVollbild_schliessen

                BtnSlideshowStart = New Button
                BtnSlideshowStop = New Button
                BtnDrehen = New Button
                ' The slideshow interval in seconds, at least 1, as the timer takes no interval of 0.
                ' The decimal built from {4, 0, 0, 0} has the value 4, so the default is 4 seconds.
                NumericUpDown1 = New NumericUpDown With {.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold, GraphicsUnit.Point, 0), .Location = New Point(2, 2), .Name = "NumericUpDown1", .ReadOnly = False, .AutoSize = False, .Size = New Size(40, 40), .TabIndex = 3, .Minimum = 1, .Value = New Decimal(New Integer() {4, 0, 0, 0})}
                ' Layout from left to right: the up-down spans x 2 to 42, Start and Stop share x
                ' 47 to 137, and the turn button starts at 142.
                BtnSlideshowStart.Location = New Point(NumericUpDown1.Right + 5, 2)
                BtnSlideshowStart.Name = "BtnSlideshowStart"
                BtnSlideshowStart.Size = New Size(90, 25)
                BtnSlideshowStart.TabIndex = 2
                BtnSlideshowStart.Text = "Slideshow-Start"
                BtnSlideshowStart.ForeColor = Color.DarkGreen
                BtnSlideshowStart.UseVisualStyleBackColor = True
                BtnSlideshowStop.Location = New Point(NumericUpDown1.Right + 5, 2)
                BtnSlideshowStop.Name = "BtnSlideshowStop"
                BtnSlideshowStop.Size = New Size(90, 25)
                BtnSlideshowStop.TabIndex = 3
                BtnSlideshowStop.Text = "Slideshow-Stop"
                BtnSlideshowStop.ForeColor = Color.Red
                BtnSlideshowStop.UseVisualStyleBackColor = True
                ' Start and Stop sit on the same spot. Slideshow_start and Slideshow_stop swap
                ' their visibility, so only one of them shows at a time.
                BtnSlideshowStop.Visible = False

                BtnDrehen.BackgroundImage = My.Resources.retweet
                BtnDrehen.BackgroundImageLayout = ImageLayout.Stretch
                BtnDrehen.Location = New Point(BtnSlideshowStop.Right + 5, 2)
                BtnDrehen.Name = "BtnDrehen"
                BtnDrehen.Size = New Size(25, 25)
                BtnDrehen.TabIndex = 2
                BtnDrehen.UseVisualStyleBackColor = True


                .Controls.Add(BtnSlideshowStop)
                .Controls.Add(BtnSlideshowStart)
                .Controls.Add(NumericUpDown1)
                .Controls.Add(BtnDrehen)

                AddHandler BtnSlideshowStart.Click, AddressOf Slideshow_start

                AddHandler BtnSlideshowStop.Click, AddressOf Slideshow_stop
                AddHandler BtnDrehen.Click, AddressOf BtnDrehen_Click

            End With
        Catch ex As Exception

        End Try


    End Sub

    Private Sub Slideshow_start(sender As Object, e As EventArgs)
        BtnSlideshowStart.Hide()
        BtnSlideshowStop.Show()
        ' Deleting is hidden while the slideshow runs and comes back in Slideshow_stop.
        OSDelete.Hide()

        ' Seconds to milliseconds, e.g. 4 gives 4000. The up-down's minimum of 1 keeps the
        ' interval above 0, which Timer.Interval rejects.
        TmrSlideshow.Interval = CInt(NumericUpDown1.Text.Trim) * 1000
        TmrSlideshow.Enabled = True
    End Sub

    Private Sub Slideshow_stop(sender As Object, e As EventArgs)
        BtnSlideshowStart.Show()
        BtnSlideshowStop.Hide()
        OSDelete.Show()

        TmrSlideshow.Enabled = False
    End Sub

#End Region


    ''' <summary>
    ''' Anzeige der Metadaten bei Mouse-Enter im Gbxfilter, solange nicht TmrLaufbilder.enabled 
    ''' </summary>

    Private Sub OvalShape_MouseEnter(sender As Object, e As EventArgs) Handles OvalShapeHoch.MouseEnter, OvalShapeRunter.MouseEnter
        ' Anzeigen, solange nicht TmrLaufbilder aktiv ist
        'Speichern des Filters
        Dim strFilterScp As String = strFilter
        ' Leaves when the running pictures are active, when there is no preview image, or when a
        ' full view exists and is visible.
        If TmrLaufbilder.Enabled Then : Exit Sub
        ElseIf Pbx0.BackgroundImage Is Nothing Then : Exit Sub
        ElseIf Not PbxVollbild Is Nothing Then : If PbxVollbild.Visible = True Then : Exit Sub
            End If
        End If

        ' The filter saved above is put back afterwards and dv.RowFilter is reapplied. The grid
        ' then shows the same rows as before the hover.
        Thumpnail_generieren()
        GbxMetadaten.Show()
        Metadaten_lesen_und_ausgeben(Pbx0.BackgroundImage)

        strFilter = strFilterScp
        dv.RowFilter = strFilter
    End Sub


    Private Sub Pbx0_MouseEnter(sender As Object, e As EventArgs) Handles Pbx0.MouseEnter
        ' Anzeigen, solange nicht TmrLaufbilder aktiv ist
        'Speichern des Filters
        Dim strFilterScp As String = strFilter
        If TmrLaufbilder.Enabled Then : Exit Sub
        Else
            ' The menu caption is updated before the other exit checks. It offers to release a
            ' pinned photo or to pin a free one.
            If blFotoFixieren Then
                FixierenToolStripMenuItem.Text = "&Lösen"
            Else
                FixierenToolStripMenuItem.Text = "&Fixieren"
            End If
        End If

        If Pbx0.BackgroundImage Is Nothing Then : Exit Sub
        ElseIf Not PbxVollbild Is Nothing Then : If PbxVollbild.Visible = True Then : Exit Sub
            End If
        End If

        Thumpnail_generieren()
        GbxMetadaten.Show()
        ' The metadata come from LetztesAusgewähltesFoto, and that photo then replaces the
        ' preview's background.
        Metadaten_lesen_und_ausgeben(LetztesAusgewähltesFoto)
        Pbx0.BackgroundImage = LetztesAusgewähltesFoto

        strFilter = strFilterScp
        dv.RowFilter = strFilter

    End Sub


    Private Sub Pbx0_MouseLeave(sender As Object, e As EventArgs) Handles Pbx0.MouseLeave
        ' A pinned photo, such as an open full view, stays on screen when the mouse leaves the
        ' preview.
        If blFotoFixieren Then : Exit Sub

        Else
            Try
                ' Before the first full view, PbxVollbild is Nothing. The call then throws, and
                ' the Catch skips hiding the metadata and resetting the filter.
                PbxVollbild.Hide()
                GbxMetadaten.Hide()

                ' Falls back to the date filter if one is set, otherwise to no filter. Either way
                ' strFilter ends up equal to strDatumFilter or empty.
                If strDatumFilter.Length > 0 Then
                    If Not strFilter.Trim.Equals(strDatumFilter) Then : strFilter = strDatumFilter
                    End If
                Else : strFilter = ""
                End If
                dv.RowFilter = strFilter

                Dgv.Show()


            Catch ex As Exception

            End Try
        End If
    End Sub


    Public Function PicResizeByWidth(ByVal SourceImage As Image, ByVal NewWidth As Integer) As Image
        If SourceImage Is Nothing Then
            Return Nothing
        Else
            ' The integer division yields a Double that is converted to Decimal. For 4000×3000 to
            ' width 2000 the scale is 0.5 and the height is 1500.
            Dim decScale As Decimal = NewWidth / SourceImage.Width
            ' The Decimal product is converted to Integer with rounding. A height of 466.67
            ' becomes 467.
            Dim iHeight As Integer = Decimal.Multiply(decScale, SourceImage.Height)

            ' The result is a new bitmap owned by the caller. PrintImage_PrintPage disposes it
            ' after drawing.
            Dim imaResult As New Bitmap(NewWidth, iHeight)
            Using gr As Graphics = Graphics.FromImage(imaResult)
                gr.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                gr.DrawImage(SourceImage, New Rectangle(0, 0, NewWidth, iHeight))
            End Using

            Return imaResult
        End If
    End Function

    Public Function PicResizeByHeight(ByVal SourceImage As Image, ByVal NewHeigth As Integer) As Image
        ' When SourceImage is Nothing, the inner Try leaves decQuellhöhe at 0. Decimal.Divide then
        ' throws DivideByZeroException, and the outer Catch returns Nothing.
        Dim decScale, decHeigth, decQuellhöhe As Decimal

        Try
            Try
                decHeigth = New Decimal(NewHeigth)
            Catch ex As Exception

            End Try
            Try
                decQuellhöhe = New Decimal(SourceImage.Height)
            Catch ex As Exception

            End Try

            ' Scale is target height over source height; decQuellhöhe holds the source height.
            ' Example: 4000×3000 to height 1080 gives 0.36 and width 1440. Any failure returns
            ' Nothing.
            decScale = Decimal.Divide(decHeigth, decQuellhöhe)

            Dim iWidth As Integer = Decimal.Multiply(decScale, SourceImage.Width)

            ' A width that rounds to 0 makes the Bitmap constructor throw, which also ends in
            ' Nothing.
            Dim imaResult As New Bitmap(iWidth, NewHeigth)
            Using gr As Graphics = Graphics.FromImage(imaResult)
                gr.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                gr.DrawImage(SourceImage, New Rectangle(0, 0, iWidth, NewHeigth))
            End Using

            Return imaResult
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Sub PrintImage_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintImage.PrintPage
        ' Draw the image centered and near the top of the page
        Dim g As System.Drawing.Graphics = e.Graphics

        Dim marginLeft As Double = e.MarginBounds.Left
        Dim marginRight As Double = e.MarginBounds.Right
        Dim marginTop As Double = e.MarginBounds.Top

        Dim img As Image

        ' Only an open full view is printed. Before the first one PbxVollbild is Nothing, and a
        ' closed one keeps its old photo; then the small preview is printed.
        If PbxVollbild IsNot Nothing AndAlso PbxVollbild.Visible AndAlso PbxVollbild.BackgroundImage IsNot Nothing Then
            ' The image is fitted to the printable width minus 50, which leaves 25 on each side
            ' once centered.
            img = PicResizeByWidth(PbxVollbild.BackgroundImage, e.MarginBounds.Width - 50)
        Else
            img = PicResizeByWidth(Pbx0.BackgroundImage, e.MarginBounds.Width - 50)
        End If

        ' Centers horizontally between the margins. With left 100, right 750 and an image width of
        ' 600, x = 375 + 50 − 300 = 125.
        Dim picSizePoint As New Point((marginRight / 2) + (marginLeft / 2) - (img.Width / 2), marginTop)
        Dim picRectangle As New Rectangle(picSizePoint.X, picSizePoint.Y, img.Width, img.Height)

        g.DrawImage(img, picRectangle)
        img.Dispose()

        'Druckt einen Rahmen um den Bildbereich
        picRectangle = New Rectangle(picRectangle.X - 1, picRectangle.Y - 1, picRectangle.Width + 1, picRectangle.Height + 1)
        g.DrawRectangle(Pens.Transparent, picRectangle)

    End Sub

    Private Sub Dgv_VisibleChanged(sender As Object, e As EventArgs) Handles Dgv.VisibleChanged
        '*******************************
        'Individuellen Code beachten
        '******************************

        If Not frmgeladen Then : Return
        End If

        ' sender is late bound. Its visible and rows members are resolved at run time on the grid.
        If sender.visible = True Then
            PbxLaufbilder.Hide()

            ' Anhalten der Laufbilder, wenn nicht visible
            If AnToolStripMenuItem.Text.Trim.EndsWith("aus") Then
                TmrLaufbilder.[Stop]()
                PbxLaufbilder.Hide()
            End If

            ' Showing the grid releases a pinned photo, so Pbx0_MouseLeave can hide the preview
            ' again.
            blFotoFixieren = False
            ' Exporting and the photo book are offered only when the grid has rows, and never
            ' while it is hidden.
            If sender.rows.count > 0 Then
                ExportierenTSMI.Enabled = True
                FotobuchTSMI.Enabled = True
            Else
                ExportierenTSMI.Enabled = False
                FotobuchTSMI.Enabled = False
            End If

        Else
            ' Aktivieren der Laufbilder, wenn visible
            If AnToolStripMenuItem.Text.Trim.EndsWith("aus") Then
                TmrLaufbilder.Start()
            End If
            ExportierenTSMI.Enabled = False
            FotobuchTSMI.Enabled = False
        End If

    End Sub

    Private Sub DruckvorschauToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' The main window is hidden, and a single frmImport instance kept in _frmSpeichern is
        ' shown, created on first use.
        Me.Hide()
        If _frmSpeichern IsNot Nothing Then
            _frmSpeichern.Show()
        Else
            _frmSpeichern = New frmImport
            _frmSpeichern.Show()
        End If


    End Sub

    Private Sub DruckenToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' Both lists are cleared before the renaming form opens.
        lstAlleBilder = Nothing
        lstIndexAusgewählteBilder = Nothing

        Me.Hide()
        ' _frmUmbenennen is reused when it exists and is created on first use.
        If _frmUmbenennen IsNot Nothing Then
            _frmUmbenennen.Show()
        Else
            _frmUmbenennen = New frmUmbenennen
            _frmUmbenennen.Show()
        End If


    End Sub

    Private Sub FotoLöschenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FotoLöschenToolStripMenuItem.Click
        ' Choosing No stops here. Yes removes the photo with ID intID, reloads through the load
        ' button, clears the selection and recolors the rows. Any error in those steps is
        ' swallowed.
        If MessageBox.Show("Soll das ausgewählte Foto unwiderruflich aus der Anzeige entfernt werden?", "Foto wird nicht mehr angezeigt!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False) = Windows.Forms.DialogResult.No Then : Exit Sub
        End If
        Try
            Bild_löschen(intID)
            TSBLaden.PerformClick()
            Dgv.ClearSelection()
            Zeilen_einfärben()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub AusToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' The caption names the action of the next click, and blLaufbild keeps the current state.
        ' "&aus" means the pictures are running, and that is the text Dgv_VisibleChanged checks.
        If sender.text = "&aus" Then
            blLaufbild = False
            sender.text = "&an"
            PbxLaufbilder.Hide()
            TmrLaufbilder.[Stop]()
            PbxLaufbilder.Hide()

        Else
            blLaufbild = True
            sender.text = "&aus"
            TmrLaufbilder.Start()

        End If

    End Sub

    Private Sub InfoToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' The folder shown is strStartPath with "Laufbilder" appended directly.
        MsgBox("Die laufenden Bilder können gegen andere Fotos ausgetauscht werden" & vbCrLf &
               "Dazu ersetze oder ergänze die im Ordner" & vbCrLf &
               "[" & strStartPath & "Laufbilder]" & vbCrLf &
               "enthaltenen Dateien")

    End Sub

#Region "Metadaten anpassen"

    Private Sub RdbtnAufnahmezeit_CheckedChanged(sender As Object, e As EventArgs) Handles RdbtnAufnahmetag.CheckedChanged
        ' CheckedChanged also fires when the button is unchecked. Only checking clears the other
        ' inputs and opens the recording-date picker.
        If sender.checked = True Then
            Eingaben_deaktivieren()

            With DtpAufnahmetag
                .Enabled = True
                .BackColor = Color.LightGreen
                .Focus()

            End With

        End If

    End Sub

    Private Sub RdbtnSpeichertag_CheckedChanged(sender As Object, e As EventArgs) Handles RdbtnSpeichertag.CheckedChanged
        ' Same pattern for the save-date picker. Eingaben_deaktivieren disables both pickers
        ' first, so only the chosen one ends up enabled.
        If sender.checked = True Then
            Eingaben_deaktivieren()

            With DtpSpeichertag
                .Enabled = True
                .BackColor = Color.LightGreen
                .Focus()

            End With
        End If


    End Sub

    Private Sub Eingaben_deaktivieren()
        Try
            ' An index of -1 leaves each combo box with no selection. An error here is swallowed,
            ' so the date pickers are still reset.
            CbxGruppe1.SelectedIndex = -1
            CbxGruppe2.SelectedIndex = -1
            CbxName.SelectedIndex = -1
            CbxJahr.SelectedIndex = -1
        Catch ex As Exception

        End Try

        DtpAufnahmetag.Enabled = False
        DtpAufnahmetag.Text = ""
        DtpSpeichertag.Enabled = False
        DtpSpeichertag.Text = ""
        GbxSuche.Enabled = True
        GbxSuche.Visible = True

    End Sub

#End Region

    Private Sub GbxFilter_VisibleChanged(sender As Object, e As EventArgs) Handles GbxFilter.VisibleChanged
        ' The search group box follows the visibility of the filter box.
        If sender.visible = True Then
            GbxSuche.Visible = True
        Else
            GbxSuche.Visible = False
        End If

    End Sub

    Private Sub TbxSuchtext_TextChanged(sender As Object, e As EventArgs) Handles TbxSuchtext.TextChanged
        ' Empty search text resets the whole search: inputs, radio buttons, caption, field choice
        ' and filter, so every row shows again.
        If sender.text.length = 0 Then
            BtnFilter.Text = "Filter setzen"
            BtnFilter.ForeColor = Color.Black

            Eingaben_deaktivieren()

            GbxMetadaten.Hide()
            Dgv.ClearSelection()
            For Each ctr As Control In GbxFilter.Controls
                If TypeOf ctr Is RadioButton Then
                    Dim cmd As RadioButton
                    cmd = CType(ctr, RadioButton)
                    ' Unchecking fires CheckedChanged on each button, but those handlers act only
                    ' on checking, so nothing else changes.
                    cmd.Checked = False
                End If
            Next
            ExportierenTSMI.Enabled = True
            FotobuchTSMI.Enabled = True
            GbxFilter.Enabled = True
            TbxSuchtext.Text = ""
            CbxSuchfeld.SelectedIndex = -1

            strFilter = ""
            dv.RowFilter = strFilter
            Dgv.ClearSelection()

        Else
            For Each ctr As Control In GbxFilter.Controls
                If TypeOf ctr Is RadioButton Then
                    Dim cmd As RadioButton
                    cmd = CType(ctr, RadioButton)
                    cmd.Checked = False
                End If
            Next
            BtnFilter.Text = "Filter aufheben"
            BtnFilter.ForeColor = Color.Red
            ' Runs on every keystroke, so the grid narrows while typing.
            Suchen()

            sender.focus()

            Dgv.ClearSelection()

        End If

    End Sub

    Private Sub Suchen()

        Dim strSuchbegriff As String = LikeWert_maskieren(TbxSuchtext.Text.Trim)
        Dim strFeldname As String
        ' Index 0 searches four text columns joined with OR. Index -1, nothing chosen, matches no
        ' case, so the old strFilter is reapplied unchanged.
        Select Case CbxSuchfeld.SelectedIndex
            Case 0
                ' Each column lookup returns the name that was passed in, but it fails if the grid
                ' has no such column.
                strFilter = Dgv.Columns.Item("GRUPPE_1").Name & " LIKE '%" & strSuchbegriff & "%' OR " &
                 Dgv.Columns.Item("GRUPPE_2").Name & " LIKE '%" & strSuchbegriff & "%' OR " &
                Dgv.Columns.Item("FOTO_NAME").Name & " LIKE '%" & strSuchbegriff & "%' OR " &
                Dgv.Columns.Item("SCHLAGWOERTER").Name & " LIKE '%" & strSuchbegriff & "%'"
            Case 1
                strFeldname = "GRUPPE_1"
                strFilter = Dgv.Columns.Item(strFeldname).Name & " LIKE '%" & strSuchbegriff & "%'"
            Case 2
                strFeldname = "GRUPPE_2"
                strFilter = Dgv.Columns.Item(strFeldname).Name & " LIKE '%" & strSuchbegriff & "%'"
            Case 3
                strFeldname = "FOTO_NAME"
                strFilter = Dgv.Columns.Item(strFeldname).Name & " LIKE '%" & strSuchbegriff & "%'"
            Case 4
                ' The year is compared as a string. An input of "2019" gives JAHR = '2019'.
                If Not IsNumeric(strSuchbegriff) Then
                    MsgBox("Die Jahresangabe hat ein falsches Format")
                    Exit Sub
                Else
                    strFeldname = "JAHR"
                    strFilter = Dgv.Columns.Item(strFeldname).Name & " = '" & CStr(CInt(strSuchbegriff)) & "'"
                End If
            Case 5
                strFeldname = "SCHLAGWOERTER"
                strFilter = Dgv.Columns.Item(strFeldname).Name & " LIKE '%" & strSuchbegriff & "%'"
        End Select
        dv.RowFilter = strFilter

    End Sub

    Private Function LikeWert_maskieren(ByVal strWert As String) As String
        Dim sb As New System.Text.StringBuilder
        ' Escapes the input for a LIKE value in dv.RowFilter. The wildcards and brackets are
        ' wrapped in brackets, and a quote is doubled to stay inside the string literal. For
        ' example, "50%" becomes "50[%]" and "Ur'laub" becomes "Ur''laub".
        For Each ch As Char In strWert
            Select Case ch
                Case "*"c, "%"c, "["c, "]"c
                    sb.Append("[").Append(ch).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(ch)
            End Select
        Next
        Return sb.ToString
    End Function


    Private Sub BtnSucheBeenden_Click(sender As Object, e As EventArgs)
        ' Applies the same reset as emptying the search box.
        Eingaben_deaktivieren()

        strFilter = ""
        GbxMetadaten.Hide()
        dv.RowFilter = strFilter
        Dgv.ClearSelection()
        For Each ctr As Control In GbxFilter.Controls
            If TypeOf ctr Is RadioButton Then
                Dim cmd As RadioButton
                cmd = CType(ctr, RadioButton)
                cmd.Checked = False
            End If
        Next
        ExportierenTSMI.Enabled = True
        FotobuchTSMI.Enabled = True

        Dgv.ClearSelection()


        GbxFilter.Enabled = True
        ' If the box held text, clearing it raises TbxSuchtext_TextChanged with empty text, and
        ' that handler runs the reset path once more.
        TbxSuchtext.Text = ""
        CbxSuchfeld.SelectedIndex = -1

    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles TSBtnEnde.Click
        ' Closing the main form from the end button.
        Me.Close()
    End Sub


End Class
