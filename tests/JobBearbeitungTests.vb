Imports System.IO
Imports System.Reflection
Imports System.Drawing.Printing

''' <summary>
''' Jobs F10–F17 im Hauptfenster: Fotodaten bearbeiten, neue Gruppe, Foto löschen, Duplikate löschen,
''' Export eines Fotos und mehrerer Zeilen, Fotobuch, Druckvorschau und Druck.
''' </summary>
Public Class JobBearbeitungTests
    Inherits MitDatenbank

    ''' <summary>
    ''' Main window under test; each test creates it anew in Laden, and every helper below acts on
    ''' this instance.
    ''' </summary>
    Private f As FrmHauptfenster

    ''' <summary>
    ''' Seeds three single-colour photos before each test: two in Reise/Rom one day apart, and one
    ''' in Familie/Feier. The solid colours let the export and print checks test pixels, and the red
    ''' Kolosseum is the photo those tests export and print.
    ''' </summary>
    Public Sub New()
        Foto_speichern("Reise", "Rom", "Kolosseum", #2019-05-01 12:00#, Color.Red)
        Foto_speichern("Reise", "Rom", "Forum", #2019-05-02 12:00#, Color.Green)
        Foto_speichern("Familie", "Feier", "Torte", #2020-07-01 12:00#, Color.Blue)
        ' Exporte landen im StartPath: dort liegt nur, was das Programm schreibt.
        For Each d In Directory.GetFiles(Ordner)
            File.Delete(d)
        Next
    End Sub

    ''' <summary>Öffnet das Hauptfenster wie das Programm und lädt die Fotos; liefert die Meldungen dabei.</summary>
    Private Function Laden() As List(Of String)
        ' Copies the start executable from the test assembly's directory into Ordner before the
        ' main window is created; the True argument overwrites a copy that is already there.
        File.Copy(Path.Combine(Path.GetDirectoryName(GetType(JobBearbeitungTests).Assembly.Location), "FotoVerwalter Startform.exe"), Ordner & "FotoVerwalter Startform.exe", True)
        f = New FrmHauptfenster
        ' Show, DoEvents and the load click run inside Mit_Meldungen, so message boxes raised
        ' while loading are collected and returned instead of blocking. DoEvents lets the window
        ' finish showing before the load button is clicked.
        Return Mit_Meldungen(Sub()
                                 f.Show()
                                 Application.DoEvents()
                                 f.TSBLaden.PerformClick()
                             End Sub)
    End Function

    Private Function Zeile(name As String) As Integer
        ' Finds the grid row whose FOTO_NAME text matches exactly; First throws if no row shows
        ' that name, so a test fails here when a photo has left the grid.
        Return f.Dgv.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("FOTO_NAME").Value.ToString = name).Index
    End Function

    ''' <summary>
    ''' Sorts the shown names in memory, so assertions do not depend on the grid's row order.
    ''' </summary>
    Private Function Namen() As String()
        ' Die Textspalten sind BLOBs: ORDER BY ordnet sie nicht nach dem Text.
        Return f.Dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("FOTO_NAME").Value.ToString).OrderBy(Function(n) n).ToArray
    End Function

    ''' <summary>Maustaste auf der Zelle Fotoname der Zeile, über das CellMouseDown-Ereignis des Grids.</summary>
    Private Sub Klick(name As String, taste As MouseButtons)
        Dim z = Zeile(name)
        ' The event is a single click at (5,5) inside column 3 of the row.
        Dim e As New DataGridViewCellMouseEventArgs(3, z, 5, 5, New MouseEventArgs(taste, 1, 5, 5, 0))
        ' OnCellMouseDown is protected, so it is reached by reflection; this raises the grid's
        ' CellMouseDown handlers without a real mouse click.
        GetType(DataGridView).GetMethod("OnCellMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.Dgv, {e})
        ' Only a left click also makes the row current and the sole selection, as a real left
        ' click would. A right click leaves the selection to the form's handlers, so several right
        ' clicks can build a multi-row selection (F11).
        If taste = MouseButtons.Left Then
            f.Dgv.ClearSelection()
            f.Dgv.CurrentCell = f.Dgv.Rows(z).Cells(3)
        End If
        ' Pumps pending messages so work the click posted runs before the next assertion.
        Application.DoEvents()
    End Sub

    ''' <summary>Der Mauszeiger kommt auf das Vorschaubild, wie vor jedem Rechtsklick auf das Bild.</summary>
    Private Sub Auf_das_Bild()
        ' OnMouseEnter is protected on Control; invoking it raises MouseEnter on the preview box
        ' Pbx0 before the image's menu items are used.
        GetType(Control).GetMethod("OnMouseEnter", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.Pbx0, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Bedient den obersten Dialog mit einem Schritt je Timertakt; solange darüber eine Meldung offen
    ''' ist, wartet er. Sind alle Schritte getan und ist der Dialog noch offen, wird er abgebrochen.
    ''' </summary>
    Private Shared Function Schritte(Of T As Form)(ParamArray schritt() As Action(Of T)) As Action(Of Form)
        ' Step counter captured by the returned lambda and kept across calls, so each call
        ' performs the next step. With two steps, calls 1 and 2 run steps 1 and 2, and call 3 sets
        ' Cancel on the still-open dialog.
        Dim i = 0
        Return Sub(d)
                   ' More than one modal form means a message box is open above the dialog.
                   ' Returning without advancing i leaves that box to Mit_Meldungen and retries
                   ' the same step on the next call.
                   If Application.OpenForms.Cast(Of Form).Count(Function(x) x.Modal) > 1 Then Return
                   If i >= schritt.Length Then
                       d.DialogResult = DialogResult.Cancel
                       Return
                   End If
                   ' The step is read before i is incremented, so the posted delegate runs this
                   ' step and not the one i points to when it executes.
                   Dim s = schritt(i)
                   i += 1
                   ' BeginInvoke posts the step to the dialog's message loop, so it runs after
                   ' this callback returns; a button click inside the step may then open a message
                   ' box without blocking the caller.
                   d.BeginInvoke(Sub() s(DirectCast(d, T)))
               End Sub
    End Function

    Private Function Wert(spalte As String, id As Integer) As Object
        ' Reads one column of one FOTO row straight from the database, bypassing the grid, so
        ' tests check what was actually stored; ExecuteScalar gives the first column of the first
        ' row.
        Return New FirebirdSql.Data.FirebirdClient.FbCommand("SELECT " & spalte & " FROM FOTO WHERE ID = " & id, FbCn).ExecuteScalar
    End Function

    Private Function ID(name As String) As Integer
        ' The ID comes from the grid's ID column and is used to query the database after the name
        ' has changed.
        Return CInt(f.Dgv.Rows(Zeile(name)).Cells("ID").Value)
    End Function

    <Fact>
    Public Sub F10_Bearbeiten_ändert_die_Fotodaten()
        Laden()
        Dim nr = ID("Kolosseum")
        ' The right click must open the grid context menu before Bearbeiten is chosen.
        Klick("Kolosseum", MouseButtons.Right)
        Assert.True(f.KontextMenüDgv.Visible)
        Dim bisher As String = Nothing
        ' The dialog is driven over two ticks. The first submits an empty group and must stay open
        ' behind the message; the second takes over the current group and saves real values.
        Dim texte = Mit_Meldungen(Sub() f.BearbeitenToolStripMenuItem.PerformClick(), bedienen:=Schritte(Of frmBearbeitung)(
            Sub(d)
                d.TbxGruppeNeu.Text = ""
                d.TbxUntergruppeNeu.Text = "Antike"
                d.Button2.PerformClick()       ' leere Kategorie: abgewiesen, der Dialog bleibt offen
            End Sub,
            Sub(d)
                ' CbxGruppe still shows the photo's current group; it is captured before Button3
                ' copies it over.
                bisher = d.CbxGruppe.Text
                d.Button3.PerformClick()       ' bisherige Kategorie übernehmen
                d.TbxUntergruppeNeu.Text = "Via Appia"
                d.TbxNameNeu.Text = "Bogen"
                d.tbxBeschreibungNeu.Text = "am Abend"
                d.Button2.PerformClick()
            End Sub))
        Assert.Contains("Eingabe fehlt", texte)
        Assert.Equal("Reise", bisher)
        ' Category fields are stored normalised (Reise becomes REISE, Via Appia becomes
        ' VIA_APPIA), while the name and the description stay as typed.
        Assert.Equal({"REISE", "VIA_APPIA", "Bogen", "am Abend"}, {"GRUPPE_1", "GRUPPE_2", "FOTO_NAME", "SCHLAGWOERTER"}.Select(Function(s) Wert(s, nr).ToString))
        Dim r = f.Dgv.Rows(Zeile("Bogen"))
        Assert.Equal("VIA_APPIA", r.Cells("GRUPPE_2").Value)
        ' The new subgroup must also be offered in the main window's second group filter.
        Assert.Contains("VIA_APPIA", f.CbxGruppe2.Items.Cast(Of Object).Select(Function(o) o.ToString))

        ' Nimmt die Datenbank die Änderung nicht an (Verbindung verloren): Meldung, das Grid zeigt die gespeicherten Werte
        Klick("Bogen", MouseButtons.Right)
        texte = Mit_Meldungen(Sub() f.BearbeitenToolStripMenuItem.PerformClick(), bedienen:=Schritte(Of frmBearbeitung)(
            Sub(d)
                d.Button3.PerformClick()
                d.TbxUntergruppeNeu.Text = "Forum"
                d.TbxNameNeu.Text = "Tor"
                ' Closing the shared connection just before saving makes the program's update
                ' fail.
                FbCn.Close()
                d.Button2.PerformClick()
            End Sub))
        ' Reopened at once, because Wert in later checks runs on this same connection.
        If FbCn.State <> ConnectionState.Open Then FbCn.Open()
        Assert.Contains(texte, Function(t) t.StartsWith("Die Änderungen konnten nicht gespeichert werden"))
        ' After the failed save the grid still shows Bogen, not Tor, and the subgroup stays
        ' VIA_APPIA.
        Assert.Equal({"Bogen", "Forum", "Torte"}, Namen())
        Assert.Equal("VIA_APPIA", f.Dgv.Rows(Zeile("Bogen")).Cells("GRUPPE_2").Value)
    End Sub

    <Fact>
    Public Sub F11_Neue_Gruppe_für_mehrere_Zeilen()
        Laden()
        ' IDs are captured before the change because the regroup rewrites GRUPPE_2 of both rows.
        Dim ids = {ID("Kolosseum"), ID("Torte")}
        ' Nur das Ereignis: Monos Grid setzt bei einem echten Rechtsklick die Auswahl auf die eine Zeile zurück.
        Klick("Kolosseum", MouseButtons.Right)
        Klick("Torte", MouseButtons.Right)
        ' Two rows selected by right clicks must open the regroup context menu.
        Assert.True(f.KontextMenüNeugruppierung.Visible)
        Mit_Meldungen(Sub() f.NeueGruppierungTSMI.PerformClick(), bedienen:=Schritte(Of frmNeueGruppe)(
            Sub(d)
                d.TbxGruppeNeu.Text = "Beste Fotos"
                d.BtnOK.PerformClick()
            End Sub))
        ' Unlike the edit dialog in F10, the stored group keeps the spelling Beste Fotos; Forum
        ' was not selected and keeps Rom.
        Assert.Equal({"Beste Fotos", "Beste Fotos", "Rom"}, ids.Concat({ID("Forum")}).Select(Function(i) Wert("GRUPPE_2", i).ToString))
        Assert.Equal({"Beste Fotos", "Beste Fotos"}, {"Kolosseum", "Torte"}.Select(Function(n) f.Dgv.Rows(Zeile(n)).Cells("GRUPPE_2").Value))
        ' Reloading from the database shows that the grid change was persisted, not only
        ' displayed.
        f.TSBLaden.PerformClick()
        Assert.Equal({"Beste Fotos", "Beste Fotos", "Rom"}, {"Kolosseum", "Torte", "Forum"}.Select(Function(n) f.Dgv.Rows(Zeile(n)).Cells("GRUPPE_2").Value))
    End Sub

    <Fact>
    Public Sub F12_Foto_löschen_setzt_AK_TIV_0()
        Laden()
        Dim nr = ID("Forum")
        Klick("Forum", MouseButtons.Right)
        ' The confirmation is the only message, and answering No must leave the record active.
        Assert.Equal({"Soll das ausgewählte Foto unwiderruflich aus der Anzeige entfernt werden?"},
                     Mit_Meldungen(Sub() f.FotoLöschenToolStripMenuItem.PerformClick(), DialogResult.No))
        Assert.Equal(1, CInt(Wert("AK_TIV", nr)))
        ' Yes sets AK_TIV to 0 but keeps the row: the table still counts three, and the grid no
        ' longer lists Forum.
        Mit_Meldungen(Sub() f.FotoLöschenToolStripMenuItem.PerformClick(), DialogResult.Yes)
        Assert.Equal(0, CInt(Wert("AK_TIV", nr)))
        Assert.Equal(3, Anzahl("1 = 1"))
        Assert.Equal({"Kolosseum", "Torte"}, Namen())
    End Sub

    <Fact>
    Public Sub F13_Doppelte_löschen()
        ' A second red photo in Reise/Rom is stored. Loading must then report exactly one
        ' duplicate and make the delete item available.
        Foto_speichern("Reise", "Rom", "Kolosseum Kopie", #2019-05-03 12:00#, Color.Red)
        Assert.Single(Laden(), Function(t) t.StartsWith("Die Datenbank enthält 1 Fotos, die als Duplikate erkannt wurden"))
        Assert.True(f.DoppeltelöschenTSMI.Available)
        Dim texte = Mit_Meldungen(Sub() f.DoppeltelöschenTSMI.PerformClick(), DialogResult.Yes)
        Assert.Equal({"Sollen die Duplikate unwiderruflich entfernt werden?", "Es wurden 1 Duplikate gelöscht"}, texte)
        ' The earlier Kolosseum is removed from the table itself, not merely deactivated, while
        ' the copy remains.
        Assert.Equal(0, Anzahl("FOTO_NAME = 'Kolosseum'"))
        Assert.Equal({"Forum", "Kolosseum Kopie", "Torte"}, Namen())
        ' With no duplicates left, the menu item is hidden again.
        Assert.False(f.DoppeltelöschenTSMI.Available)
    End Sub

    <Fact>
    Public Sub F14_Angezeigtes_Foto_in_jedem_Format_exportieren()
        Laden()
        ' Jeder Export liegt im gewählten Format vor; ein späterer kann ein früheres Zwischenbild gleichen Namens löschen.
        Dim formate = {(f.BmpToolStripMenuItem, "bmp", Imaging.ImageFormat.Bmp), (f.GifToolStripMenuItem, "gif", Imaging.ImageFormat.Gif),
                       (f.JpgToolStripMenuItem, "jpeg", Imaging.ImageFormat.Jpeg), (f.TiffToolStripMenuItem, "tiff", Imaging.ImageFormat.Tiff),
                       (f.WmfToolStripMenuItem, "wmf", Imaging.ImageFormat.Png), (f.PngToolStripMenuItem, "png", Imaging.ImageFormat.Png)}
        ' Each tuple holds the menu item, the expected file extension and the format the saved
        ' file must decode as; the wmf entry is expected to decode as PNG.
        For Each fmt In formate
            ' The row is clicked each round so the preview is loaded again before the next export.
            Klick("Kolosseum", MouseButtons.Left)
            Assert.NotNull(f.Pbx0.BackgroundImage)
            Auf_das_Bild()
            Dim texte = Mit_Meldungen(Sub() fmt.Item1.PerformClick())
            Dim datei = Ordner & "Kolosseum." & fmt.Item2
            Assert.True(File.Exists(datei), datei & " fehlt; im Ordner: " & String.Join(", ", Directory.GetFiles(Ordner)) & " Meldungen: " & String.Join("|", texte))
            Using b As New Bitmap(datei)
                Assert.Equal(fmt.Item3, b.RawFormat)
                Dim p = b.GetPixel(30, 20)                  ' GIF und JPEG treffen das Rot nur ungefähr
                ' The pixel at (30,20) must be close to pure red, allowing for lossy or palette
                ' formats.
                Assert.True(p.R > 230 AndAlso p.G < 20 AndAlso p.B < 20, fmt.Item2 & ": " & p.ToString)
            End Using
        Next
        ' Noch einmal, ohne die Zeile zu wechseln
        File.Delete(Ordner & "Kolosseum.png")
        ' The PNG is deleted and exported again without another row click, so the export must work
        ' from the photo already shown.
        Assert.Contains("Das Foto wurde erfolgreich reproduziert", Mit_Meldungen(Sub() f.PngToolStripMenuItem.PerformClick()))
        Assert.True(File.Exists(Ordner & "Kolosseum.png"))
    End Sub

    <Fact>
    Public Sub F15_Mehrere_Zeilen_exportieren()
        Laden()
        ' Export mode collapses the splitter's left panel.
        f.ExportierenTSMI.PerformClick()
        Assert.True(f.SplitContainer1.Panel1Collapsed)
        Klick("Kolosseum", MouseButtons.Right)
        Klick("Torte", MouseButtons.Right)
        Assert.True(f.KontextMenüExport.Visible)
        ' TSMI3 writes both selected rows as JPEG files into Ordner, as the file list below shows.
        Dim texte = Mit_Meldungen(Sub() f.TSMI3.PerformClick())
        Assert.Single(texte, Function(t) t.StartsWith("2 Fotos wurden exportiert nach"))
        ' The constructor emptied Ordner and Laden copied the executable, so only it and the two
        ' exports may be present.
        Assert.Equal({"FotoVerwalter Startform.exe", "Kolosseum.jpeg", "Torte.jpeg"}, Directory.GetFiles(Ordner).Select(Function(d) Path.GetFileName(d)).OrderBy(Function(n) n))
        ' Ending export mode restores the panel, resets the menu caption and hides TSMI1.
        f.ExportBeendenTSMI.PerformClick()
        Assert.False(f.SplitContainer1.Panel1Collapsed)
        Assert.Equal("&Export", f.ExportierenTSMI.Text)
        Assert.False(f.TSMI1.Available)
    End Sub

    <Fact>
    Public Sub F16_Fotobuch_im_gewählten_Format()
        Laden()
        ' Switches to photo book mode before the rows are selected.
        f.FotobuchTSMI.PerformClick()
        Klick("Kolosseum", MouseButtons.Right)
        Klick("Forum", MouseButtons.Right)
        Dim texte = Mit_Meldungen(Sub() f.ExportTSMI.PerformClick(), bedienen:=Schritte(Of frmFotobuch)(
            Sub(d)
                d.Rdbtn3.Checked = True        ' .jpg
                d.TbxBuchname.Text = "Rom 2019"
                d.BtnWeiter.PerformClick()
            End Sub))
        ' The book name Rom 2019 becomes the folder Rom_2019 under Ordner.
        Dim buch = Ordner & "Rom_2019/"
        Assert.Single(texte, Function(t) t.StartsWith("2 Fotos wurden exportiert nach"))
        ' While the book is open, it holds each exported JPEG beside a PNG copy of the original.
        Assert.Equal({"Forum.jpeg", "Forum.png", "Kolosseum.jpeg", "Kolosseum.png"}, Directory.GetFiles(buch).Select(Function(d) Path.GetFileName(d)).OrderBy(Function(n) n))
        ' Exported rows are marked light green in the grid.
        Assert.Equal(Color.LightGreen, f.Dgv.Rows(Zeile("Forum")).DefaultCellStyle.BackColor)
        Assert.True(f.AnsehenTSMI.Available)
        ' Mit_xdg_open yields the path handed to xdg-open, which must be the book folder; the two
        ' are compared without a trailing slash.
        Assert.Equal(buch.TrimEnd("/"c), Mit_xdg_open(Ordner, Sub() f.AnsehenTSMI.PerformClick()).TrimEnd("/"c))
        ' Beenden löscht die Zwischendateien (das Original als PNG) im Buch.
        f.FotobuchTSMI.PerformClick()
        ' Switching photo book mode off leaves only the JPEGs.
        Assert.Equal({"Forum.jpeg", "Kolosseum.jpeg"}, Directory.GetFiles(buch).Select(Function(d) Path.GetFileName(d)).OrderBy(Function(n) n))
    End Sub

    <Fact>
    Public Sub F17_Druckvorschau_und_Druck_zeigen_das_Foto()
        Laden()
        Klick("Kolosseum", MouseButtons.Left)
        Auf_das_Bild()          ' bei laufenden Bildern (Standard) ohne Vollbild: PbxVollbild bleibt Nothing
        Dim gedruckt As New List(Of String)
        ' BeginPrint fires each time PrintImage starts rendering, for the preview as well as the
        ' real print, so the list records every rendering by document name.
        AddHandler f.PrintImage.BeginPrint, Sub(s, e) gedruckt.Add(f.PrintImage.DocumentName)
        ' cups-pdf schreibt jeden Auftrag als PDF nach PDF/ im Home des Druckenden laut /etc/passwd.
        Dim pdfs = File.ReadAllLines("/etc/passwd").Select(Function(z) z.Split(":"c)).First(Function(z) z(0) = Environment.UserName)(5) & "/PDF/"
        ' Pass 1 prints the Kolosseum photo as shown. Pass 2 first opens and releases a
        ' full-screen view of green Forum, then returns to Kolosseum, and the page must still be
        ' red. The home directory is field 5 of the user's passwd line.
        For durchgang = 1 To 2
            If durchgang = 2 Then
                ' Das Vollbild eines anderen Fotos, geschlossen über Lösen, wird nicht gedruckt
                Klick("Forum", MouseButtons.Left)
                ' The protected OnMouseDoubleClick with click count 2 on Pbx0 opens the
                ' full-screen view, which Fixieren then releases.
                GetType(Control).GetMethod("OnMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.Pbx0, {New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)})
                f.FixierenToolStripMenuItem.PerformClick()
                Klick("Kolosseum", MouseButtons.Left)
                Auf_das_Bild()
            End If
            Dim vorschau As PrintPreviewDialog = Nothing
            gedruckt.Clear()
            ' The single step only captures the preview dialog; on the next tick no steps are
            ' left, so it is cancelled.
            Mit_Meldungen(Sub() f.DruckvorschauToolStripMenuItem.PerformClick(), bedienen:=Schritte(Of Form)(
                Sub(d) vorschau = TryCast(d, PrintPreviewDialog)))
            ' The preview must show PrintImage and must already have rendered it.
            Assert.Same(f.PrintImage, vorschau.Document)
            Assert.NotEmpty(gedruckt)
            gedruckt.Clear()
            ' PDFs older than this moment belong to earlier passes or runs and are ignored.
            Dim seit = Date.Now
            Assert.Empty(Mit_Meldungen(Sub() f.DruckenToolStripMenuItem.PerformClick()))
            ' Printing raises no message and renders exactly once.
            Assert.Equal({"Print Picture"}, gedruckt)

            ' Die Seite: das rote Foto mittig am oberen Rand, darüber weiß.
            Dim png = Ordner & "seite" & durchgang, bis = Date.Now.AddSeconds(30)
            ' Polls every half second for up to 30 seconds. Only PDFs written since seit and
            ' ending in %%EOF (fully written) are converted: pdftoppm renders the first page at 20
            ' dpi into seite1.png or seite2.png. Each PDF is then deleted so it is not converted
            ' twice.
            Do Until File.Exists(png & ".png") OrElse Date.Now > bis
                Threading.Thread.Sleep(500)
                For Each pdf In If(Directory.Exists(pdfs), Directory.GetFiles(pdfs, "*.pdf"), {}).Where(Function(d) File.GetLastWriteTime(d) >= seit AndAlso File.ReadAllText(d).TrimEnd.EndsWith("%%EOF"))
                    Process.Start("pdftoppm", "-r 20 -png -singlefile """ & pdf & """ """ & png & """").WaitForExit()
                    File.Delete(pdf)
                Next
            Loop
            Assert.True(File.Exists(png & ".png"))
            Using seite As New Bitmap(png & ".png")
                ' Red is sampled at the horizontal centre a quarter down the page, where the photo
                ' sits; white is sampled 5 pixels below the top edge.
                Dim rot = seite.GetPixel(seite.Width \ 2, seite.Height \ 4), weiß = seite.GetPixel(seite.Width \ 2, 5)
                Assert.True(rot.R > 200 AndAlso rot.G < 50 AndAlso rot.B < 50, rot.ToString)
                Assert.True(weiß.R > 200 AndAlso weiß.G > 200 AndAlso weiß.B > 200, weiß.ToString)
            End Using
        Next
    End Sub
End Class
