Imports FirebirdSql.Data.FirebirdClient

Partial Public Class FrmHauptfenster
    Inherits System.Windows.Forms.Form

    'Variable x und Y legen die Startposition der Laufbilder fest. Ich habe die zwei Bilder einfach mal recht nah 
    'zueinander plaziert, draum die leichte Versätzung beim Kopieren!

    'Form wird beim Laden aller Controls voreingestellt
    Private Sub Add_eventhandler()

        AddHandler SplitContainer2.Panel1.MouseClick, AddressOf Auswahl_aufheben
        AddHandler SplitContainer2.Panel2.MouseClick, AddressOf Auswahl_aufheben
        AddHandler Me.MouseClick, AddressOf Auswahl_aufheben
        AddHandler GbxFilter.MouseClick, AddressOf Auswahl_aufheben

        For Each mnuItem In TS1.Items

            If TypeOf mnuItem Is ToolStripButton Then

                ' Handlers run in the order added, so Dropdown_MouseEnter runs before the colour
                ' change.
                AddHandler CType(mnuItem, ToolStripButton).MouseEnter, AddressOf Dropdown_MouseEnter
                AddHandler CType(mnuItem, ToolStripButton).MouseEnter, AddressOf Menuitems_MouseEnter
                AddHandler CType(mnuItem, ToolStripButton).MouseLeave, AddressOf Menuitems_MouseLeave

            End If

            If TypeOf mnuItem Is ToolStripDropDownButton Then

                AddHandler CType(mnuItem, ToolStripDropDownButton).MouseEnter, AddressOf Dropdown_MouseEnter
                AddHandler CType(mnuItem, ToolStripDropDownButton).MouseEnter, AddressOf Menuitems_MouseEnter
                AddHandler CType(mnuItem, ToolStripDropDownButton).MouseLeave, AddressOf Menuitems_MouseLeave

            End If

        Next

        AddHandler DtpAufnahmetag.ValueChanged, AddressOf Filter_umstellen
        AddHandler DtpSpeichertag.ValueChanged, AddressOf Filter_umstellen

        For Each ctrl As Control In GbxFilter.Controls

            If TypeOf ctrl Is RadioButton Then

                AddHandler CType(ctrl, RadioButton).CheckedChanged, AddressOf Datumsfilter_wechseln

            End If

        Next

    End Sub

    'Wechsel zwischen den im Filter befindlichen Datumswerten (Aufnahme- oder Archivierungsdatum)

    Private Sub Datumsfilter_wechseln(sender As Object, e As EventArgs)

        For Each ctrl As Control In GbxFilter.Controls

            If TypeOf ctrl Is RadioButton Then

                ' CheckedChanged fires for the button being unchecked as well as the one being
                ' checked. Only the sender that is now checked builds the filter.
                Dim ctrlTyped As RadioButton = CType(sender, RadioButton)

                If ctrlTyped.Checked = True Then

                    Select Case True

                        Case RdbtnAufnahmetag.Checked

                            Dim StartDatum = DtpAufnahmetag.Text.Trim
                            ' The end bound is the following day, so "> day AND < next day" keeps
                            ' the rows of the chosen day. The strict ">" compares against the
                            ' picker text as a string bound.
                            Dim EndDatum = CDate(DtpAufnahmetag.Text).AddDays(+1).ToString.Trim

                            'Den Filtertext für den DataGridView zusammenbauen
                            strFilter = Dgv.Columns("AUFN_DATUM").Name & " > '" & StartDatum & "' AND " & Dgv.Columns("AUFN_DATUM").Name & " < '" & EndDatum & "'"

                        Case RdbtnSpeichertag.Checked

                            Dim StartDatum = DtpSpeichertag.Text.Trim
                            ' Here too the end bound is one day after the chosen save day.
                            Dim EndDatum = Format(CDate(DtpSpeichertag.Text).AddDays(+1).ToString.Trim, "short date")

                            'Den Filtertext für den DataGridView zusammenbauen
                            strFilter = Dgv.Columns("SPEICHER_DATUM").Name & " > '" & StartDatum & "' AND " & Dgv.Columns("SPEICHER_DATUM").Name & " < '" & EndDatum & "'"

                    End Select

                End If

            End If

        Next

        'Versuchen, den Filter zuzuweisen. Da dies eine Systemsache ist, die nicht unter meiner Kontrolle steht, weiss man nie genau was passiert,
        'wenn die DBs mal etwas anders ablaufen als ich das gerade voraussetze. In jedem in Erfahrung gebrachten Fall konnte dies immer auf den Prozeß "Zeilen einfärben" zurückgeführt werden.
        'Siehe daher auch die Notiz dort

        Try

            'Datumsfilter einschalten
            dv.RowFilter = strFilter

        Catch ex As Exception

            ' If RowFilter rejects the built string, the view falls back to no filter and all
            ' active rows are shown.
            dv.RowFilter = ""

        End Try

        Dgv.Show()

    End Sub

    'Sorgt nur für einen farblichen Effekt (Irgendwie schön) und Knofdruckvorführung
    Private Sub Menuitems_MouseEnter(sender As Object, e As EventArgs)
        ' Late binding sets ForeColor on whichever item raised the event.
        sender.forecolor = Color.Red
    End Sub

    Private Sub Menuitems_MouseLeave(sender As Object, e As EventArgs)
        sender.forecolor = Color.Black
    End Sub

    Private Sub TmrLaufbilder_Tick(sender As Object, e As EventArgs) Handles TmrLaufbilder.Tick

        ' With the runner switched off, every tick only hides the picture.
        If blLaufbild = False Then

            PbxLaufbilder.Hide()
            Exit Sub

        End If

        ' Any failure in a tick is swallowed. The picture stays where it was and the next tick
        ' tries again.
        Try

            'Vorbereitung, falls die Anwendung als Fotobuch genutzt wird. Dann sind die Dateien in einer
            'Liste "gespiegelt" und man hat keine Datenbankzugriffe bei jedem Tick.

            If Not lst Is Nothing Then

                ' An index equal to the list size means the list is used up. It is also true on
                ' the first tick with an empty list, so the list fills on first use. An empty
                ' folder makes the later Item(0) throw into the outer Catch, and nothing is shown.
                If idx = lst.Count Then

                    ' The used-up images are released (also their files), except one still shown.
                    For Each imgAlt As Image In lst
                        If imgAlt IsNot PbxLaufbilder.Image Then imgAlt.Dispose()
                    Next
                    lst = New List(Of Image)
                    Dim fileOriginals() As String = Nothing
                    fileOriginals = IO.Directory.GetFiles(strStartPath & "Laufbilder")

                    'Das/Die Bilder per Funktion aus dem Verzeichnis kopieren
                    For Each fi As String In fileOriginals

                        ' Image.FromFile keeps each file open while its image lives.
                        lst.Add(Image.FromFile(fi))

                    Next

                    idx = 0

                End If

                ' When the picture has passed the right edge, it restarts just off the left edge
                ' with the next image. For example, with a width of 200 the new x is -200.
                If x >= Me.Width Then

                    'x auf den Startwert zurücksetzen
                    x = 0 - PbxLaufbilder.Width
                    Dim img As Image = Nothing
                    img = lst.Item(idx)

                    'Links starten und das Bild aufbauen
                    img = LaufBild_bei_Bedarf_drehen(img)

                    Try
                        ' The picture is scaled to two thirds of the panel height. For example, a
                        ' panel of 600 gives 400.
                        img = PicResizeByHeight(img, SplitContainer1.Panel2.Height / 3 * 2)

                    Catch ex As Exception
                        'Enhält kein Bild, kann so bleiben
                    End Try

                    PbxLaufbilder.Image = img
                    idx += 1

                    ' Each new picture starts 15 lower than the last and wraps to 10 once it would
                    ' pass the panel bottom.
                    If y > SplitContainer1.Panel2.Height - PbxLaufbilder.Height Then

                        y = 10

                    Else

                        y += 15

                    End If

                    PbxLaufbilder.Show()

                End If

                With PbxLaufbilder

                    .Left = x
                    .Top = y

                End With

                ' Each tick moves the picture 2 pixels right.
                x += 2

            Else

                Dim img As Image = Nothing
                PbxLaufbilder.SizeMode = PictureBoxSizeMode.AutoSize


                ' ImageList mode wraps the index before use, so the ImageList must hold at least
                ' one image.
                If idx = ImageList1.Images.Count Then idx = 0

                If x > Me.Width Then

                    'x auf den Startwert zurücksetzen
                    x = 0 - PbxLaufbilder.Width
                    img = ImageList1.Images.Item(idx)

                    'Links starten und das Bild aufbauen
                    img = LaufBild_bei_Bedarf_drehen(img)

                    Try
                        img = PicResizeByHeight(img, SplitContainer1.Panel2.Height / 3 * 2)

                    Catch ex As Exception
                        'Enhält kein Bild, kann so bleiben
                    End Try

                    PbxLaufbilder.Image = img
                    idx += 1

                    If y > SplitContainer1.Panel2.Height - PbxLaufbilder.Height Then

                        y = 10

                    Else

                        y += 15

                    End If

                    PbxLaufbilder.Show()

                End If

                With PbxLaufbilder

                    .Left = x
                    .Top = y

                End With

                x += 2

            End If

        Catch ex As Exception

        End Try

    End Sub

    'Endlich Daten anzeigen und Startparamter für das Grid aufbauen!
    Private Sub Dgv_initialize()

        Me.Cursor = Cursors.WaitCursor
        Controls_ausblenden()
        Dim dtmBeginn = New DateTime

        'Zeit messen... und zwar dh.
        dtmBeginn = Now

        tblFotos = Nothing
        tblFotos = New DataTable
        ' Only active photos (AK_TIV = 1) are loaded. They are sorted by category, group, taking
        ' date and ID. Column order matters: index 0 is ID, 5 is AUFN_DATUM, 6 is SPEICHER_DATUM,
        ' and 8 is DOPPELTE.
        sql = "SELECT ID, GRUPPE_1, GRUPPE_2, FOTO_NAME, JAHR, AUFN_DATUM, SPEICHER_DATUM, SCHLAGWOERTER, DOPPELTE FROM FOTO WHERE AK_TIV = 1 ORDER BY GRUPPE_1 ASC, GRUPPE_2 ASC, AUFN_DATUM ASC, ID ASC"

        FbDa = New FirebirdSql.Data.FirebirdClient.FbDataAdapter(sql, FbCn)

        Try

            ' A failed fill is reported and leaves the table empty, so it ends in the exit below.
            FbDa.Fill(tblFotos)

        Catch ex As Exception
            MsgBox("Die Fotos konnten nicht geladen werden" & vbNewLine & vbNewLine & ex.Message)
        End Try

        'Fehlerabfangen oder doch gleich was angenehmeres tun, zB. in die Tonne treten...
        If tblFotos.Rows.Count = 0 Then

            ' Without rows the grid is emptied, and the controls hidden at the start are shown again.
            Dgv.DataSource = Nothing
            Controls_einblenden()
            Me.Cursor = Cursors.Default
            Exit Sub

        End If

        ' This makes RowFilter string comparisons ignore case.
        tblFotos.CaseSensitive = False


        dv = New DataView(tblFotos)

        Try

            'Datumsfilter einschalten
            dv.RowFilter = strFilter

        Catch ex As Exception

        End Try

        ' Clearing the source first makes the grid rebuild its columns from the new view.
        Dgv.DataSource = Nothing

        'Vereinfachter Durchlauf ohne jeglich mögliche Filter ohne Radiobuttons und ohne Alles!
        Dim dgvCellStyle = New DataGridViewCellStyle

        With dgvCellStyle

            .BackColor = Color.Beige
            .Font = New Font("Tahoma", 8, FontStyle.Bold)

        End With

        'Dgv einstellen

        With Dgv

            Try

                .DataSource = dv

            Catch ex As Exception

                Exit Sub

            End Try

            .ColumnHeadersDefaultCellStyle = dgvCellStyle
            .BorderStyle = BorderStyle.Fixed3D
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .RowsDefaultCellStyle.BackColor = Color.Bisque
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .ReadOnly = True
            .RowsDefaultCellStyle.SelectionBackColor = Color.Red
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = True
            .RowHeadersVisible = False
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells

            Try
                ' Setting the first row throws when no row is displayable, so the error is
                ' ignored.
                .FirstDisplayedScrollingRowIndex = 0

            Catch ex As Exception

            End Try
        End With

        ' Unter Mono baut das erste Anzeigen des Grids die Spalten neu auf; erst danach werden sie eingestellt.
        Dgv.Show()

        'Dgv anpassen
        Try

            With Dgv

                ' Column 0 is ID. It is hidden but still read through Cells(0) elsewhere.
                .Columns(0).Visible = False
                .Columns("DOPPELTE").Visible = False
                .Columns("GRUPPE_1").HeaderText = "Kategorie"
                .Columns("GRUPPE_1").DisplayIndex = 1

                .Columns("GRUPPE_2").HeaderText = "Gruppe"
                .Columns("GRUPPE_2").DisplayIndex = 2

                .Columns("FOTO_NAME").HeaderText = "Fotoname"
                .Columns("FOTO_NAME").DisplayIndex = 3

                .Columns("JAHR").HeaderText = "Jahr"
                .Columns("JAHR").FillWeight = 15
                .Columns("JAHR").DisplayIndex = 4

                .Columns("AUFN_DATUM").HeaderText = "Aufnahmedatum"
                .Columns("AUFN_DATUM").FillWeight = 50
                .Columns("AUFN_DATUM").DisplayIndex = 6

                .Columns("SPEICHER_DATUM").HeaderText = "Speicherdatum"
                .Columns("SPEICHER_DATUM").FillWeight = 50
                .Columns("SPEICHER_DATUM").DisplayIndex = 7

                .Columns("SCHLAGWOERTER").HeaderText = "Beschreibung"
                .Columns("SCHLAGWOERTER").DisplayIndex = 5

                'Datumsformat, wie gewünscht
                .Columns("AUFN_DATUM").DefaultCellStyle.Format = "dd.MM.yyyy HH:mm:ss"

            End With

        Catch ex As Exception

        End Try

        For Each column In Dgv.Columns

            If TypeOf column Is DataGridViewImageColumn Then

                Try

                    column.ImageLayout = DataGridViewImageCellLayout.Zoom
                    column.Description = "Stretched image layout"

                Catch ex As Exception

                End Try

            End If

        Next

        Try

            Controls_einblenden()

        Catch ex As Exception

        End Try

        'Zeit messen... und zwar dh.
        If Not dtmBeginn = Nothing Then

            ' The elapsed milliseconds are converted to Integer when stored.
            intLadezeit = DateTime.Now.Subtract(dtmBeginn).TotalMilliseconds

        End If

        ' The loop runs the window's messages, among them the colouring the thread hands over,
        ' until the colouring thread has ended, so the wait cursor stays until every duplicate
        ' row is coloured.
        Dim thr As New Threading.Thread(AddressOf Zeilen_einfärben)
        thr.Start()
        Do Until thr.IsAlive = False
            Application.DoEvents()
        Loop

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub Zeilen_einfärben()

        ' Started as a thread, the work goes to the window's thread, which owns the grid.
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf Zeilen_einfärben))
            Exit Sub
        End If

        ' This counts duplicates over the whole table, not only active rows. If there are none the
        ' row loop is skipped. If the query fails, the error is swallowed and every row is still
        ' checked.
        sql = "SELECT COUNT(ID) FROM FOTO WHERE DOPPELTE = 1"
        Fbcmd = New FirebirdSql.Data.FirebirdClient.FbCommand(sql, FbCn)

        Try

            Dim shrDoppelte As Short = Fbcmd.ExecuteScalar

            'Gab es gar keine Doppelten, kann man sich den zBed. Call auch sparen.
            If shrDoppelte = 0 Then Exit Sub

        Catch ex As Exception

        End Try

        For Each row As DataGridViewRow In Dgv.Rows

            Try

                Dim blDoppelte As Object = Dgv.Rows.Item(row.Index).Cells("DOPPELTE").Value

                ' Rows are marked only where DOPPELTE equals 1. A value that cannot be compared to
                ' 1 is caught and that row keeps its normal colours.
                If blDoppelte = 1 Then

                    row.DefaultCellStyle.ForeColor = Color.White
                    row.DefaultCellStyle.BackColor = Color.Black

                End If

            Catch ex As Exception

            End Try

        Next

    End Sub

    Private Sub Dgv_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles Dgv.ColumnHeaderMouseClick

        ' Colours are reapplied after every header click, and the wait ends before the selection
        ' is cleared.
        Dim thr As New Threading.Thread(AddressOf Zeilen_einfärben)
        thr.Start()

        Do Until thr.IsAlive = False
            Application.DoEvents()
        Loop

        'Bei der Reinfolge etwas auswählen, so daß keine Zeile mehr markiert angezeigt wird
        Dgv.ClearSelection()

    End Sub

    Private Sub Dgv_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles Dgv.CellMouseDown

        Dim intColSpeicherung = e.ColumnIndex
        intRowindex = e.RowIndex


        If e.RowIndex >= 0 Then
            ' On the first row only the down marker shows, and on the last row only the up marker.
            ' A single row counts as the first row.
            Select Case e.RowIndex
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
        End If

        'Folgenden Zeilen sind für die einzelnen Zellen selbst vorgesehen. Daher erst einmal 
        'ausblenden, den Rest noch ganz durchziehen und immer prüfen, ob auch eine Zelle angeklickt wurde!
        'Dann wird gleich geprüft, ob nur eine Zelle im DGV ausgewählt wurde.
        If Not e.Clicks = 0 Then

            If e.Button = MouseButtons.Right And intRowindex >= 0 Then

                ' Cells(0) and Cells("ID") are the same column, so both fields get the photo ID.
                intID = Dgv.Rows(e.RowIndex).Cells(0).Value

                'In der Variablen "intBildID" bekommt das Bild seine ID, das dann aktuell in der PBX angezeigt wird
                intBildID = Dgv.Rows(e.RowIndex).Cells("ID").Value
                Dgv.Rows.Item(intRowindex).Selected = True

                If Not SplitContainer1.Panel1Collapsed Then

                    Select Case intColSpeicherung

                        ' These are Columns indexes from the SELECT, not display positions. 5 and
                        ' 6 are the two date columns handled below.
                        Case 1, 2, 3, 4, 7, 8

                            Dgv.Rows(e.RowIndex).Selected = True

                            ' With MultiSelect on, a right click can add to an existing selection.
                            ' Several selected rows open the regrouping menu instead.
                            If Dgv.SelectedRows.Count = 1 Then

                                KontextMenüDgv.Show(MousePosition)

                            Else
                                KontextMenüNeugruppierung.Show(MousePosition)

                            End If

                        Case 5

                            If Dgv.Rows.Item(intRowindex).Cells(intColSpeicherung).Value Is DBNull.Value = True Then

                                Exit Select

                            End If

                            'Der Filterinhalt als Referenz...
                            If strFilter = "" Then

                                Try

                                    ' Adding midnight sets the picker to the start of the clicked
                                    ' day. If the value cannot be converted, the picker is left
                                    ' unchanged.
                                    DtpAufnahmetag.Value = Format(Dgv.Rows.Item(intRowindex).Cells(intColSpeicherung).Value, "short date") & " 00:00:00"

                                Catch ex As Exception

                                End Try

                                dv.RowFilter = strFilter
                                strDatumFilter = strFilter
                                ' The picker is set before the button is clicked, so the click
                                ' sees the clicked day.
                                BtnFilter.PerformClick()
                                Dgv.ClearSelection()

                            Else

                                strFilter = ""
                                dv.RowFilter = ""
                                BtnFilter.ForeColor = Color.Black
                                BtnFilter.Text = "Filter setzen"
                                Dgv.ClearSelection()

                            End If


                        Case 6

                            If Dgv.Rows.Item(intRowindex).Cells(intColSpeicherung).Value Is DBNull.Value = True Then Exit Select

                            'Der Filterinhalt als Referenz...
                            If strFilter = "" Then

                                Try

                                    DtpSpeichertag.Value = Format(Dgv.Rows.Item(intRowindex).Cells(intColSpeicherung).Value, "short date")

                                Catch ex As Exception

                                End Try

                                dv.RowFilter = strFilter
                                strDatumFilter = strFilter
                                BtnFilter.PerformClick()
                                Dgv.ClearSelection()

                            Else

                                strFilter = ""
                                dv.RowFilter = ""
                                BtnFilter.ForeColor = Color.Black
                                BtnFilter.Text = "Filter setzen"
                                Dgv.ClearSelection()

                            End If

                    End Select

                Else

                    ' With the list panel collapsed, the export menu opens only if rows are
                    ' selected.
                    If Dgv.SelectedRows.Count > 0 Then

                        KontextMenüExport.Show(MousePosition)

                    End If

                End If

            End If

            'Wählen wir nur aus der Datenansicht
            If e.Button = MouseButtons.Left And intRowindex >= 0 Then

                If blFotobuch = False Then

                    Pbx0.Hide()
                    ' The row's fields are remembered for the picture display. Pbx0 is hidden on
                    ' mouse down and shown again on mouse up.
                    strGruppe = Convert.ToString(Dgv.Rows(e.RowIndex).Cells("GRUPPE_1").Value)
                    strUnterGruppe = Convert.ToString(Dgv.Rows(e.RowIndex).Cells("GRUPPE_2").Value)
                    strBildname = Convert.ToString(Dgv.Rows(e.RowIndex).Cells("FOTO_NAME").Value)
                    strBildBeschreibung = Convert.ToString(Dgv.Rows(e.RowIndex).Cells("SCHLAGWOERTER").Value)
                    intBildID = Dgv.Rows(e.RowIndex).Cells("ID").Value
                    Dgv.RowsDefaultCellStyle.SelectionBackColor = Color.Red

                Else

                    ' In photo book mode, the row's LightGreen background decides which selection
                    ' colour is used.
                    If Dgv.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.LightGreen Then

                        'With blFotobuch = True....
                        Dgv.RowsDefaultCellStyle.SelectionBackColor = Color.Red
                        Dgv.Rows(e.RowIndex).DefaultCellStyle.ForeColor = Color.Black

                    Else

                        Dgv.RowsDefaultCellStyle.SelectionBackColor = Color.LightGreen
                        Dgv.Rows(e.RowIndex).DefaultCellStyle.ForeColor = Color.Black
                        pbxNeu.Hide()

                    End If

                End If

            End If


        End If

    End Sub

    Private Sub Dgv_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles Dgv.CellMouseUp

        If e.Button = MouseButtons.Left And e.RowIndex >= 0 Then Pbx0.Show()

    End Sub

    Private Sub Dgv_KeyDown(sender As Object, e As KeyEventArgs) Handles Dgv.KeyDown

        'Rauf- oder Runtertasten stören, wenn eine Datei quasi nur im Mittelpunkt zu sehen ist.
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then Pbx0.Hide()

    End Sub

    Private Sub Dgv_KeyUp(sender As Object, e As KeyEventArgs) Handles Dgv.KeyUp

        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then

            Pbx0.Hide()

            Dim intPOS_X, intPOS_Y, intID As Integer

            If SplitContainer1.Panel1Collapsed = True Then

                pbxNeu.BackgroundImage = Nothing
                pbxNeu.Hide()

                With pbxNeu

                    .Size = New Size(150, 150)
                    .AutoSize = True

                End With

                ' This centres the picture on the form. For example, a form 1000 wide and a
                ' picture 150 wide give x = 425.
                intPOS_X = Me.Width / 2 - pbxNeu.Width / 2
                ' The top edge lines up with the current row's cell in column 3.
                intPOS_Y = Dgv.GetCellDisplayRectangle(3, Dgv.CurrentCell.RowIndex, False).Top

                With pbxNeu

                    .Location = New Point(intPOS_X, intPOS_Y)

                End With


                'Das Originalbild aus der Tabelle holen...
                intID = Dgv.CurrentRow.Cells(0).Value
                sql = "SELECT IMG_DATA FROM FOTO WHERE ID = @ID"
                Dim bytes As Array = Nothing
                Fbcmd = New FirebirdSql.Data.FirebirdClient.FbCommand(sql, FbCn)
                ' The ID goes in as a parameter, not as text in the SQL.
                Fbcmd.Parameters.AddWithValue("@ID", intID)

                Try

                    bytes = Fbcmd.ExecuteScalar

                Catch ex As Exception

                End Try


                imgOriginalbild = GetBmp(bytes)

                'Das Bild ggf. drehen, und zwar pro Schritt um 90°!

                Dim bmpOriginal As Bitmap = imgOriginalbild
                Dim objBildDrehen = New clsBilddrehen(bmpOriginal)
                imgOriginalbild = bmpOriginal

                Dim imgLoadingPicture = objBildDrehen.BildGedreht()

                With pbxNeu

                    .BackgroundImage = imgLoadingPicture
                    .BackgroundImageLayout = ImageLayout.Stretch
                    .Show()
                    .BringToFront()
                    .Refresh()

                End With

            Else

                Try

                    Pbx0.Image = Nothing
                    Pbx0.BackgroundImage = Nothing
                    'Das Originalbild aus der Tabelle holen...
                    Dim intAktID As Integer = Dgv.CurrentRow.Cells(0).Value
                    sql = "SELECT IMG_DATA FROM FOTO WHERE ID = @ID"
                    Dim bytes As Array = Nothing
                    Fbcmd = New FirebirdSql.Data.FirebirdClient.FbCommand(sql, FbCn)
                    Fbcmd.Parameters.AddWithValue("@ID", intAktID)

                    Try

                        bytes = Fbcmd.ExecuteScalar

                    Catch ex As Exception

                    End Try

                    imgOriginalbild = GetBmp(bytes)

                    'Das Bild ggf. drehen, und zwar pro Schritt um 90°!

                    Dim bmpOriginal As Bitmap = imgOriginalbild
                    Dim objBildDrehen = New clsBilddrehen(bmpOriginal)
                    imgOriginalbild = bmpOriginal

                    Dim imgLoadingPicture = objBildDrehen.BildGedreht()

                    With Pbx0

                        .BackgroundImage = imgLoadingPicture
                        .BackgroundImageLayout = ImageLayout.Stretch
                        ' The height keeps the image's aspect ratio at the box width. For example,
                        ' a box 300 wide and a 1200×900 image give a height of 225.
                        .Size = New Size(Pbx0.Width, CInt(Pbx0.Width / imgLoadingPicture.Width * imgLoadingPicture.Height))
                        .Show()
                        .Refresh()

                    End With

                Catch ex As Exception

                End Try

            End If

        End If

    End Sub

    'Zum Schluß noch dafür sorgen, daß keine Datei im Mittelpunkt ist, wenn der Cursor über das Grid gleitet.
    Private Sub Dgv_MouseEnter(sender As Object, e As EventArgs) Handles Dgv.MouseEnter

        ' When no row is selected, the centred picture is hidden as the pointer enters the grid.
        If Dgv.SelectedRows.Count = 0 Then Pbx0.Hide()

    End Sub

End Class
