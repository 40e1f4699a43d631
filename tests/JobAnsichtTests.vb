Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions

''' <summary>
''' Jobs F6 - F9, F23, F24, F28: das Hauptfenster zeigt, blättert, filtert und passt sich an.
''' Klicks und Mausereignisse werden über die geschützten On…-Methoden der echten Steuerelemente
''' ausgelöst, so wie Windows Forms sie bei einer Mausaktion aufruft.
''' </summary>
Public Class JobAnsichtTests
    Inherits MitDatenbank

    ''' <summary>
    ''' Set by Öffnen; each test opens its own form.
    ''' </summary>
    Private f As FrmHauptfenster

    ''' <summary>Öffnet das Hauptfenster wie der Programmstart und lädt auf Wunsch die Fotos (TSBLaden); liefert die Meldungen.</summary>
    Private Function Öffnen(Optional laden As Boolean = True) As List(Of String)
        ' FrmStart_Shown liest die Version der Startform im StartPath.
        File.Copy(Path.Combine(Path.GetDirectoryName(GetType(JobAnsichtTests).Assembly.Location), "FotoVerwalter Startform.exe"), Ordner & "FotoVerwalter Startform.exe")
        f = New FrmHauptfenster
        Return Mit_Meldungen(Sub()
                                 ' DoEvents lets the Load and Shown handlers finish before the
                                 ' load button is clicked.
                                 f.Show()
                                 Application.DoEvents()
                                 If laden Then f.TSBLaden.PerformClick()
                             End Sub)
    End Function

    ''' <summary>Speichert ein JPEG (mit den exiftool-Angaben exif) wie der Import in der Gruppe Reise/Rom.</summary>
    Private Sub Jpeg_speichern(name As String, farbe As Color, ParamArray exif() As String)
        ' Without EXIF arguments the image gets "-Software=Test", which F7 expects to see as
        ' "Software: Test".
        Dim datei = Testbild(Ordner & name & ".jpg", farbe, If(exif.Length = 0, {"-Software=Test"}, exif))
        ' Every JPEG gets the same capture date and the group Reise/Rom, so the photos differ only
        ' in name, colour and EXIF data.
        Assert.True(Bild_erstmalig_speichern_Aufnahmedatum(datei, "Reise", "Rom", name, 2019, "2019-07-15 10:00:00", Nothing, Nothing, Nothing))
    End Sub

    Private Shared Sub Auslösen(ziel As Control, methode As String, Optional e As EventArgs = Nothing)
        If e Is Nothing Then e = EventArgs.Empty
        ' The method is looked up by the exact argument type, so passing a MouseEventArgs selects,
        ' for example, OnMouseDown(MouseEventArgs) and not an overload taking EventArgs.
        ziel.GetType.GetMethod(methode, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType}, Nothing).Invoke(ziel, {e})
        ' DoEvents runs the work the handler posted before the test asserts.
        Application.DoEvents()
    End Sub

    ''' <summary>Maustaste über der Zelle Fotoname der Zeile: drücken, loslassen, klicken.</summary>
    Private Sub Zeile_klicken(zeile As Integer, Optional taste As MouseButtons = MouseButtons.Left)
        ' Column 3 is the photo-name cell. The click lands 5 pixels inside its top-left corner.
        Dim r = f.Dgv.GetCellDisplayRectangle(3, zeile, False)
        Dim m As New MouseEventArgs(taste, 1, r.X + 5, r.Y + 5, 0)
        Auslösen(f.Dgv, "OnMouseDown", m)
        Auslösen(f.Dgv, "OnMouseUp", m)
        Auslösen(f.Dgv, "OnMouseClick", m)
    End Sub

    Private Function Zeile(name As String) As Integer
        ' Single throws if the name is missing or occurs twice, which keeps the test data
        ' unambiguous.
        Return f.Dgv.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells("FOTO_NAME").Value.ToString = name).Index
    End Function

    Private Function Namen() As String()
        ' Sorting makes the assertions independent of the grid's row order.
        Return f.Dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("FOTO_NAME").Value.ToString).OrderBy(Function(n) n).ToArray
    End Function

    ''' <summary>Farbe in der Bildmitte, auf die reine Grundfarbe gerundet (JPEG verschiebt sie leicht).</summary>
    Private Shared Function Farbe(img As Image) As Integer
        Dim c = CType(img, Bitmap).GetPixel(img.Width \ 2, img.Height \ 2)
        ' Each channel is snapped to 0 or 255 at 127. For example, (250, 8, 3) becomes pure red,
        ' so JPEG drift does not matter.
        Return Color.FromArgb(If(c.R > 127, 255, 0), If(c.G > 127, 255, 0), If(c.B > 127, 255, 0)).ToArgb
    End Function

    Private Shared Sub Ungefähr(erwartet As Double, wert As Integer)
        ' Allows ±1 for rounding in the scaled sizes.
        Assert.InRange(wert, erwartet - 1, erwartet + 1)
    End Sub

    Private Function Aktiv(name As String) As Integer
        ' AK_TIV is the active flag; a photo deleted in full-screen view has it set to 0.
        Return CInt(New FirebirdSql.Data.FirebirdClient.FbCommand("SELECT AK_TIV FROM FOTO WHERE FOTO_NAME = " & Literal(name), FbCn).ExecuteScalar)
    End Function

    <Fact>
    Public Sub F6_Laden_zeigt_die_Fotos()
        Foto_speichern("Reise", "Rom", "A", #2019-07-15 10:00#, Color.Red)
        ' A and B share a colour, so B counts as a duplicate of A. D is set inactive below and
        ' must not be listed.
        Foto_speichern("Reise", "Rom", "B", #2019-07-16 10:00#, Color.Red)        ' Duplikat von A
        Foto_speichern("Reise", "Paris", "C", #2019-07-15 10:00#, Color.Blue)
        Foto_speichern("Familie", "Ulm", "D", #2019-07-15 10:00#, Color.Green)
        Call New FirebirdSql.Data.FirebirdClient.FbCommand("UPDATE FOTO SET AK_TIV = 0 WHERE FOTO_NAME = 'D'", FbCn).ExecuteNonQuery()

        Dim meldungen = Öffnen()

        ' Loading reports exactly one message, the duplicate notice.
        Assert.StartsWith("Die Datenbank enthält 1 Fotos, die als Duplikate erkannt wurden", Assert.Single(meldungen))
        Assert.True(f.DoppeltelöschenTSMI.Available)
        Assert.Equal(1, Anzahl("DOPPELTE = 1 AND FOTO_NAME = 'A'"))
        Assert.Equal({"A", "B", "C"}, Namen())
        Assert.True(f.Dgv.Visible)
        Assert.False(f.Dgv.Columns("ID").Visible)
        Assert.False(f.Dgv.Columns("DOPPELTE").Visible)
        Assert.Equal("Kategorie", f.Dgv.Columns("GRUPPE_1").HeaderText)
        Assert.Equal("Aufnahmedatum", f.Dgv.Columns("AUFN_DATUM").HeaderText)
        Dim a = f.Dgv.Rows(Zeile("A")).InheritedStyle, b = f.Dgv.Rows(Zeile("B")).InheritedStyle
        ' The flagged row A is shown black on white text; B's background differs.
        Assert.Equal({Color.Black, Color.White}, {a.BackColor, a.ForeColor})
        Assert.NotEqual(Color.Black, b.BackColor)
        ' Two groups (Reise, Familie) and three subgroups (Rom, Paris, Ulm) include the inactive
        ' D, while the photo count of 3 does not.
        Assert.Equal("2 Gruppen", f.TSLAnzahlGruppe1.Text)
        Assert.Equal("3 Unter-Gruppen", f.TSLAnzahlGruppe2.Text)
        Assert.Equal("3 Fotos", f.TSLAnzahlFotos.Text)
        Assert.Matches("^Ladezeit: \d+ mS$", f.TSLLadezeit.Text)

        ' Ohne aktive Fotos: leere Tabelle, Tabelle und Filter werden wieder gezeigt
        Call New FirebirdSql.Data.FirebirdClient.FbCommand("UPDATE FOTO SET AK_TIV = 0", FbCn).ExecuteNonQuery()
        ' Reloading with no active photos gives an empty table without any message, unlike a
        ' database with no photos at all.
        Assert.Empty(Mit_Meldungen(Sub() f.TSBLaden.PerformClick()))
        Assert.Equal(0, f.Dgv.Rows.Count)
        Assert.True(f.Dgv.Visible AndAlso f.GbxFilter.Visible)
    End Sub

    <Fact>
    Public Sub F7_Vorschau_gedreht_mit_Metadaten_blättern_und_fixieren()
        Jpeg_speichern("B", Color.Lime)
        ' Only A carries orientation 6 and a camera maker, so the rotation and the Hersteller
        ' label can be checked on A alone.
        Jpeg_speichern("A", Color.Red, "-Orientation#=6", "-Make=Testkamera")
        Jpeg_speichern("C", Color.Blue)
        Öffnen()

        ' Im Exportmodus steht das Vorschaubild auf der Höhe der gewählten Zeile
        f.ExportierenTSMI.PerformClick()
        Zeile_klicken(Zeile("C"))
        Dim neu = f.Controls.OfType(Of PictureBox).Single(Function(p) p.Name = "")
        Assert.Equal(f.Dgv.GetCellDisplayRectangle(3, Zeile("C"), False).Top, neu.Top)
        f.ExportierenTSMI.PerformClick()

        Zeile_klicken(Zeile("B"))
        Assert.True(f.Pbx0.Visible)
        Assert.Equal(Color.Lime.ToArgb, Farbe(f.Pbx0.BackgroundImage))
        Assert.True(f.OvalShapeRunter.Visible)

        ' Maus über der Vorschau: Großbild mit Metadaten, bis die Maus sie verlässt
        Auslösen(f.Pbx0, "OnMouseEnter")
        Assert.True(f.GbxMetadaten.Visible)
        Assert.Equal("Software: Test", f.LblAus3.Text)
        Assert.Equal("&Fixieren", f.FixierenToolStripMenuItem.Text)
        Auslösen(f.Pbx0, "OnMouseLeave")
        Assert.False(f.GbxMetadaten.Visible)

        ' Pfeil nach unten: A, um 90° gedreht (EXIF-Orientierung 6), mit Metadaten
        Auslösen(f.OvalShapeRunter, "OnClick")
        Assert.Equal(Zeile("A"), f.Dgv.SelectedRows(0).Index)
        Assert.Equal(Color.Red.ToArgb, Farbe(f.Pbx0.BackgroundImage))
        Assert.Equal(New Size(48, 64), f.Pbx0.BackgroundImage.Size)
        Assert.True(f.GbxMetadaten.Visible)
        ' Left ≥ 0 and Right within Panel2's width, so the box lies fully inside the panel.
        Assert.InRange(f.GbxMetadaten.Right, f.GbxMetadaten.Width, f.SplitContainer1.Panel2.Width)
        Assert.Equal("Bildgröße: 48 x 64", f.LblF1.Text)
        Assert.Equal("Orientierung: RightTop", f.LblF3.Text)
        Assert.Equal("Hersteller: Testkamera", f.LblAus1.Text)

        ' Fixiert bleibt das Feld beim Verlassen des Pfeils, gelöst schließt es
        f.FixierenToolStripMenuItem.PerformClick()
        Auslösen(f.OvalShapeRunter, "OnMouseLeave")
        Assert.True(f.GbxMetadaten.Visible)
        Auslösen(f.Pbx0, "OnMouseEnter")
        Assert.Equal("&Lösen", f.FixierenToolStripMenuItem.Text)
        f.FixierenToolStripMenuItem.PerformClick()
        Assert.False(f.GbxMetadaten.Visible)
        Assert.True(f.Dgv.Visible)

        Assert.True(f.OvalShapeHoch.Visible)
        Auslösen(f.OvalShapeHoch, "OnClick")
        Assert.Equal(Zeile("B"), f.Dgv.SelectedRows(0).Index)
        Assert.Equal(Color.Lime.ToArgb, Farbe(f.Pbx0.BackgroundImage))
        ' B has no maker, so the label shows only "Hersteller:" and A's value does not remain.
        Assert.Equal("Hersteller:", f.LblAus1.Text)

        ' Maus über einer Zeile zeigt deren Foto
        Dim r = f.Dgv.GetCellDisplayRectangle(3, Zeile("C"), False)
        ' Moving the mouse with no button pressed previews the row's photo without selecting it.
        Auslösen(f.Dgv, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, r.X + 5, r.Y + 5, 0))
        Assert.Equal(Color.Blue.ToArgb, Farbe(f.Pbx0.BackgroundImage))
    End Sub

    Private Function Vollbild_öffnen(zeile As String) As Control
        Zeile_klicken(Me.Zeile(zeile))
        ' A double click on the preview opens the full-screen picture as a direct child of the
        ' form.
        Auslösen(f.Pbx0, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0))
        Assert.Same(f, f.PbxVollbild.Parent)
        Return f.PbxVollbild
    End Function

    <Fact>
    Public Sub F8_Vollbild_blättern_Slideshow_drehen_löschen()
        Jpeg_speichern("B", Color.Lime)
        Jpeg_speichern("A", Color.Red, "-Orientation#=6")
        Jpeg_speichern("C", Color.Blue)
        Öffnen()
        Dim voll = Vollbild_öffnen("B")
        Assert.True(voll.Visible)
        ' Full-screen height is the primary screen's working area minus 25 pixels.
        Assert.Equal(Screen.PrimaryScreen.WorkingArea.Height - 25, voll.Height)
        Assert.Equal(Color.Lime.ToArgb, Farbe(voll.BackgroundImage))

        ' OSRechts moves to the next photo. A is rotated, so its image is taller than wide.
        Auslösen(voll.Controls("OSRechts"), "OnClick")
        Assert.Equal(Color.Red.ToArgb, Farbe(voll.BackgroundImage))
        Assert.True(voll.BackgroundImage.Height > voll.BackgroundImage.Width)      ' gedreht
        Auslösen(voll.Controls("OSLinks"), "OnClick")
        Assert.Equal(Color.Lime.ToArgb, Farbe(voll.BackgroundImage))

        Dim größe = voll.BackgroundImage.Size
        ' Rotating by 90° swaps width and height.
        f.BtnDrehen.PerformClick()
        Assert.Equal(New Size(größe.Height, größe.Width), voll.BackgroundImage.Size)

        f.NumericUpDown1.Value = 1
        ' The value stays at 1, so the slideshow timer runs every 1000 ms.
        f.NumericUpDown1.DownButton()       ' 0 Sekunden lässt das Feld nicht zu
        f.BtnSlideshowStart.PerformClick()
        Assert.Equal(1000, f.TmrSlideshow.Interval)
        Assert.True(f.BtnSlideshowStop.Visible)
        ' The delete button is hidden while the slideshow runs.
        Assert.False(voll.Controls("OSDelete").Visible)
        Dim uhr = Stopwatch.StartNew
        ' Waits up to 3 seconds while DoEvents lets the timer advance from B to A.
        While Farbe(voll.BackgroundImage) <> Color.Red.ToArgb AndAlso uhr.ElapsedMilliseconds < 3000
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Assert.Equal(Color.Red.ToArgb, Farbe(voll.BackgroundImage))
        f.BtnSlideshowStop.PerformClick()
        Assert.False(f.TmrSlideshow.Enabled)

        ' Yes answers the confirmation. The photo on screen at that moment is A, so only A becomes
        ' inactive.
        Dim meldungen = Mit_Meldungen(Sub() Auslösen(voll.Controls("OSDelete"), "OnClick"), DialogResult.Yes)
        Assert.Equal({"Soll das Foto wirklich gelöscht werden?", "Das Foto wurde erfolgreich gelöscht und nach dem nächsten Laden nicht mehr angezeigt"}, meldungen)
        Assert.Equal({1, 0, 1}, {Aktiv("B"), Aktiv("A"), Aktiv("C")})

        ' Linksklick auf das Bild führt zur Tabelle zurück
        Auslösen(voll, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 300, 300, 0))
        Assert.False(f.Controls.Contains(voll))
        Assert.True(f.Dgv.Visible)
    End Sub

    <Fact>
    Public Sub F9_Filter_nach_Tagen_Zeile_und_Namen()
        Foto_speichern("Reise", "Rom", "A", #2019-07-15 10:00#, Color.Red)
        Foto_speichern("Reise", "Rom", "B", #2019-07-16 10:00#, Color.Green)
        ' C at 23:00 tests that a day filter covers the whole day. B and D are given a save date
        ' of 2020-01-02.
        Foto_speichern("Reise", "Paris", "C", #2019-07-15 23:00#, Color.Blue)
        Foto_speichern("Familie", "Rom", "D", #2019-07-15 12:00#, Color.Yellow)
        Call New FirebirdSql.Data.FirebirdClient.FbCommand("UPDATE FOTO SET SPEICHER_DATUM = '2020-01-02 08:00:00' WHERE FOTO_NAME IN ('B', 'D')", FbCn).ExecuteNonQuery()
        Öffnen()

        ' Filter setzen ohne Angaben: kein Filter, die Suche bleibt bedienbar
        f.BtnFilter.PerformClick()
        ' Without any criteria the button does not switch to "Filter aufheben", and the search
        ' stays usable.
        Assert.Equal("Filter setzen", f.BtnFilter.Text)
        f.CbxSuchfeld.SelectedIndex = 3     ' Fotoname
        Assert.True(f.TbxSuchtext.Enabled)
        f.TbxSuchtext.Text = "B"
        Assert.Equal({"B"}, Namen())
        f.TbxSuchtext.Text = ""

        f.RdbtnAufnahmetag.Checked = True
        ' Choosing the day filters at once: A, C and D were taken on 2019-07-15.
        f.DtpAufnahmetag.Value = #2019-07-15#
        Assert.Equal({"A", "C", "D"}, Namen())
        Assert.Equal("Filter aufheben", f.BtnFilter.Text)
        f.BtnFilter.PerformClick()
        Assert.Equal(4, Namen.Length)
        ' Lifting the filter also unchecks the day option.
        Assert.False(f.RdbtnAufnahmetag.Checked)

        f.RdbtnSpeichertag.Checked = True
        f.DtpSpeichertag.Value = #2020-01-02#
        Assert.Equal({"B", "D"}, Namen())
        f.BtnFilter.PerformClick()

        ' Rechtsklick auf A ▸ Filter setzen: Kategorie und Gruppe der Zeile
        Zeile_klicken(Zeile("A"), MouseButtons.Right)
        Assert.True(f.KontextMenüDgv.Visible)
        f.FilterSetzenToolStripMenuItem.PerformClick()
        ' The menu is closed so it does not stay open for the rest of the test.
        f.KontextMenüDgv.Close()
        Assert.Equal({"A", "B"}, Namen())
        f.BtnFilter.PerformClick()

        ' Choosing a name in CbxName filters to that single photo.
        f.CbxName.SelectedItem = "C"
        Assert.Equal({"C"}, Namen())
    End Sub

    <Fact>
    Public Sub F23_Laufbilder_an_und_aus_mit_Info()
        ' A Laufbilder folder with one lime PNG becomes the source of the running images.
        Testbild(Neuer_Ordner(Ordner & "Laufbilder/") & "lauf.png", Color.Lime)
        Öffnen(laden:=False)
        ' The images already run after opening, so the first click turns them off and the text
        ' offers "&an".
        f.AnToolStripMenuItem.PerformClick()
        Assert.Equal("&an", f.AnToolStripMenuItem.Text)
        Assert.False(f.TmrLaufbilder.Enabled)
        Assert.False(f.PbxLaufbilder.Visible)

        f.AnToolStripMenuItem.PerformClick()
        Assert.Equal("&aus", f.AnToolStripMenuItem.Text)
        Dim uhr = Stopwatch.StartNew
        ' Waits up to 2 seconds for the timer to show the first image.
        While Not f.PbxLaufbilder.Visible AndAlso uhr.ElapsedMilliseconds < 2000
            Application.DoEvents()
        End While
        Assert.True(f.PbxLaufbilder.Visible)
        Assert.Equal(Color.Lime.ToArgb, Farbe(f.PbxLaufbilder.Image))
        ' The image height is about two thirds of Panel2; a 600-pixel panel gives 400 ± 1.
        Ungefähr(f.SplitContainer1.Panel2.Height * 2 / 3, f.PbxLaufbilder.Image.Height)

        Assert.Equal({"Die laufenden Bilder können gegen andere Fotos ausgetauscht werden" & vbNewLine & "Dazu ersetze oder ergänze die Fotos im Ordner" & vbNewLine &
                      "[" & Ordner & "Laufbilder]" & vbNewLine & "enthaltenen Dateien"}, Mit_Meldungen(Sub() f.InfoToolStripMenuItem1.PerformClick()))
    End Sub

    <Fact>
    Public Sub F24_Tabelle_verbergen_und_zeigen()
        Foto_speichern("Reise", "Rom", "A", #2019-07-15 10:00#, Color.Red)
        Öffnen()
        Assert.True(f.TSBTabelleAnzeigen.Visible)
        ' Hiding the table disables export and starts the running images; showing it reverses
        ' both.
        f.TSBTabelleAnzeigen.PerformClick()
        Assert.Equal("&Tabelle zeigen", f.TSBTabelleAnzeigen.Text)
        Assert.False(f.Dgv.Visible)
        Assert.False(f.ExportierenTSMI.Enabled)
        Assert.True(f.TmrLaufbilder.Enabled)            ' die laufenden Bilder sind eingeschaltet
        f.TSBTabelleAnzeigen.PerformClick()
        Assert.Equal("&Tabelle verbergen", f.TSBTabelleAnzeigen.Text)
        Assert.True(f.Dgv.Visible)
        Assert.True(f.ExportierenTSMI.Enabled)
        Assert.False(f.TmrLaufbilder.Enabled)
    End Sub

    <Fact>
    Public Sub F28_Fenstergröße_skaliert_die_Steuerelemente()
        Öffnen(laden:=False)
        f.WindowState = FormWindowState.Normal
        ' Going from 600×400 to 900×800 scales widths by 1.5 and heights by 2.
        f.ClientSize = New Size(600, 400)
        Application.DoEvents()
        ' Das Vorschaubild im Exportmodus (pbxNeu) ist das einzige nicht angedockte Steuerelement des Fensters.
        Dim neu = f.Controls.OfType(Of PictureBox).Single(Function(p) p.Name = "")
        Dim vorher = neu.Size
        f.ClientSize = New Size(900, 800)
        Application.DoEvents()
        Ungefähr(vorher.Width * 1.5, neu.Width)
        Ungefähr(vorher.Height * 2, neu.Height)
        ' SplitContainer3 must still fill the whole client area after the resize.
        Assert.Equal(f.ClientSize, f.SplitContainer3.Size)

        ' Dieselbe Klasse an einer einfachen Form: GroupBox in einem Panel, TabControl auf einer
        ' Registerkarte, das ausgenommene GbxLiter auf einer Registerkarte behält seine Maße.
        Dim imPanel As New Button With {.Name = "BtnPanel", .Bounds = New Rectangle(10, 20, 40, 20)}
        Dim imTab As New Button With {.Name = "BtnTab", .Bounds = New Rectangle(10, 20, 40, 20)}
        Dim liter As New GroupBox With {.Name = "GbxLiter", .Bounds = New Rectangle(100, 20, 40, 20)}
        Dim gbx As New GroupBox With {.Name = "Gbx"}, pnl As New Panel With {.Name = "Pnl", .Size = New Size(200, 150)}
        Dim innen As New TabControl With {.Name = "TabInnen"}, außen As New TabControl With {.Name = "TabAußen", .Bounds = New Rectangle(200, 0, 200, 150)}
        gbx.Controls.Add(imPanel)
        pnl.Controls.Add(gbx)
        innen.TabPages.Add("SeiteInnen", "")
        innen.TabPages(0).Controls.Add(imTab)
        außen.TabPages.Add("SeiteAußen", "")
        außen.TabPages(0).Controls.AddRange({innen, liter})
        Using g As New Form With {.ClientSize = New Size(400, 300)}
            g.Controls.AddRange({pnl, außen})
            Dim a As New clsAufloesung
            ' addHashTable runs at 400×300 before the resize, so Anpassen scales from those sizes
            ' by a factor of 2 on both axes.
            a.addHashTable(g)
            g.ClientSize = New Size(800, 600)
            a.Anpassen(g)
        End Using
        ' Both nested buttons double from (10, 20, 40, 20) to (20, 40, 80, 40), including the one
        ' on the inner tab page.
        Assert.Equal(New Rectangle(20, 40, 80, 40), imPanel.Bounds)
        Assert.Equal(New Rectangle(20, 40, 80, 40), imTab.Bounds)
        ' GbxLiter is left out of the scaling and keeps its original bounds.
        Assert.Equal(New Rectangle(100, 20, 40, 20), liter.Bounds)
    End Sub

    ' --- Regeln und Fehlerwege ---

    <Fact>
    Public Sub Laden_einer_leeren_Datenbank_meldet_es()
        ' An empty database yields this single message, no data source, and a hidden table toggle.
        Assert.Equal({"Die Datenbank enthält noch keine Fotos"}, Öffnen())
        Assert.Null(f.Dgv.DataSource)
        Assert.False(f.TSBTabelleAnzeigen.Visible)
    End Sub

    <Fact>
    Public Sub Vollbild_löscht_in_der_ersten_Zeile_das_gezeigte_Foto()
        Jpeg_speichern("A", Color.Red)
        Jpeg_speichern("B", Color.Lime)
        Öffnen()
        Dim voll = Vollbild_öffnen(f.Dgv.Rows(0).Cells("FOTO_NAME").Value.ToString)
        Dim erstes = f.Dgv.Rows(0).Cells("FOTO_NAME").Value.ToString, zweites = f.Dgv.Rows(1).Cells("FOTO_NAME").Value.ToString
        ' Deleting in the first row must deactivate the photo shown there and leave the second
        ' photo active.
        Mit_Meldungen(Sub() Auslösen(voll.Controls("OSDelete"), "OnClick"), DialogResult.Yes)
        Assert.Equal({0, 1}, {Aktiv(erstes), Aktiv(zweites)})
    End Sub

    <Fact>
    Public Sub Laufbilder_ohne_Ordner_kommen_aus_der_ImageList()
        Öffnen(laden:=False)
        Dim uhr = Stopwatch.StartNew
        While f.PbxLaufbilder.Image Is Nothing AndAlso uhr.ElapsedMilliseconds < 2000
            Application.DoEvents()
        End While
        ' With no Laufbilder folder the first ImageList image is used.
        Dim logo = f.ImageList1.Images(0)
        Ungefähr(f.SplitContainer1.Panel2.Height * 2 / 3, f.PbxLaufbilder.Image.Height)
        ' The width follows the logo's aspect ratio; a 200×100 logo at height 400 gives a width of
        ' 800 ± 1.
        Ungefähr(logo.Width * f.PbxLaufbilder.Image.Height / logo.Height, f.PbxLaufbilder.Image.Width)
    End Sub
End Class
