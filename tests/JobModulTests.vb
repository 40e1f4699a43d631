Imports System.IO
Imports System.Reflection
Imports FirebirdSql.Data.FirebirdClient

''' <summary>
''' Die Arbeitsfenster und Menüs des Hauptfensters, die mit Ordnern und Dateien arbeiten: Import, Umbenennen,
''' Konvertieren, Datensicherung, Duplikatsuche, Explorer und Tutorials. Das Hauptfenster ist wie beim Start die
''' Standardinstanz, denn die Arbeitsfenster zeigen beim Zurückgehen FrmHauptfenster wieder.
''' </summary>
Public Class JobModulTests
    Inherits MitDatenbank

    ''' <summary>
    ''' The program's default main window instance, the same one the work windows show again when
    ''' they go back.
    ''' </summary>
    Private ReadOnly Haupt As FrmHauptfenster
    ''' <summary>
    ''' Test photo folder; its name IBIZA is also what the import proposes as group.
    ''' </summary>
    Private ReadOnly Fotos As String = Ordner & "IBIZA"

    Public Sub New()
        ' Definitions hält die Arbeitsfenster und den letzten Pfad über einen Test hinaus
        _frmSpeichern = Nothing
        _frmUmbenennen = Nothing
        _frmDateitypKonvertieren = Nothing
        ' The last used path is cleared so folder choices start fresh.
        strLetzterPfad = ""
        ' Unlike Laden in JobBearbeitungTests, this copy does not overwrite and throws if the file
        ' already exists.
        File.Copy(Path.Combine(Path.GetDirectoryName(GetType(JobModulTests).Assembly.Location), "FotoVerwalter Startform.exe"), Ordner & "FotoVerwalter Startform.exe")
        Haupt = Global.FotoVerwalter.My.MyProject.Forms.FrmHauptfenster
        ' Shown inside Mit_Meldungen so any message raised at start is collected instead of
        ' blocking.
        Mit_Meldungen(Sub()
                          Haupt.Show()
                          Application.DoEvents()
                      End Sub)
    End Sub

    Public Overrides Sub Dispose()
        ' Modal gezeigte Standardinstanzen sind danach nur verborgen: neu beginnen wie nach einem Neustart
        Global.FotoVerwalter.My.MyProject.Forms.frmDuplikatsuche = Nothing
        Global.FotoVerwalter.My.MyProject.Forms.frmWinExplore = Nothing
        MyBase.Dispose()
    End Sub

    ''' <summary>Ordner IBIZA: zwei JPEGs mit Aufnahmedatum, Hersteller und Modell, eins ohne Datum.</summary>
    Private Sub Drei_Fotos()
        Neuer_Ordner(Fotos & "/")
        ' Each extra Testbild argument is a metadata tag written into the JPEG: a and b get a
        ' capture date, make and model, and Strand only a model.
        Testbild(Fotos & "/a.jpg", Color.Red, "-DateTimeOriginal=2019:07:15 10:20:30", "-Make=Testkamera", "-Model=T1")
        Testbild(Fotos & "/b.jpg", Color.Blue, "-DateTimeOriginal=2019:07:16 11:00:00", "-Make=Testkamera", "-Model=T2")
        Testbild(Fotos & "/Strand.jpg", Color.Green, "-Model=X")
        ' Strand's last write time is the only date it carries; F3 expects it as SPEICHER_DATUM
        ' and year 2018.
        File.SetLastWriteTime(Fotos & "/Strand.jpg", #2018-03-04 05:06:07#)
    End Sub

    ''' <summary>
    ''' Bedienung der modalen Fenster für Mit_Meldungen, jedes Fenster einmal: Monos FolderBrowserDialog ist ein
    ''' modales Formular, dessen Feld owner den Dialog hält; er bekommt pfad und OK. Jedes andere Fenster geht an weiter.
    ''' </summary>
    Private Shared Function Bedienen(pfad As String, Optional weiter As Action(Of Form) = Nothing) As Action(Of Form)
        ' The returned callback may be called for the same open form on every timer tick; this set
        ' makes each form be acted on once.
        Dim erledigt As New HashSet(Of Form)
        Return Sub(f)
                   If Not erledigt.Add(f) Then Return
                   ' Reads the private field owner by reflection. For forms without it, ?. yields
                   ' Nothing, so TryCast gives Nothing and the form is not treated as a folder
                   ' dialog.
                   Dim dlg = TryCast(f.GetType.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(f), FolderBrowserDialog)
                   If dlg IsNot Nothing Then
                       dlg.SelectedPath = pfad
                       ' OK closes the folder dialog's form with the path already set.
                       f.DialogResult = DialogResult.OK
                   ElseIf weiter IsNot Nothing Then
                       weiter(f)
                   Else
                       ' Without a follow-up handler every other window is cancelled, so Bedienen
                       ' with an empty path only dismisses windows.
                       f.DialogResult = DialogResult.Cancel
                   End If
               End Sub
    End Function

    ''' <summary>
    ''' Für ein modal gezeigtes Fenster des Typs T: arbeit läuft nach dem Zeigen außerhalb des Timers von Mit_Meldungen
    ''' (der während seines Ticks keine weiteren Fenster bedient), danach wird es geschlossen. Andere Fenster (etwa die
    ''' Anzeige eines Fehlers) werden abgebrochen.
    ''' </summary>
    Private Shared Function Im_Fenster(Of T As Form)(arbeit As Action(Of T)) As Action(Of Form)
        Return Sub(f)
                   ' Any other form, such as an error message, is cancelled.
                   If TypeOf f IsNot T Then
                       f.DialogResult = DialogResult.Cancel
                       Return
                   End If
                   ' Posted with BeginInvoke so the work runs after the callback returns, leaving
                   ' the timer free. Finally closes the window even if the work throws, so
                   ' Mit_Meldungen is not left waiting on it.
                   f.BeginInvoke(Sub()
                                     Try
                                         arbeit(DirectCast(f, T))
                                     Finally
                                         f.Close()
                                     End Try
                                 End Sub)
               End Sub
    End Function

    ''' <summary>Beantwortet die Frage nach einem Foto ohne Aufnahmedatum der Reihe nach: 0 verschieben, 1 Speicherdatum,
    ''' 2 überspringen, +10 für alle Konflikte, -1 Abbrechen. Hält die gefragten Dateinamen und Überschriften fest.</summary>
    Private Shared Function Ohne_Datum(gefragt As List(Of String), ParamArray antworten() As Integer) As Action(Of Form)
        ' Index of the next answer, kept across calls; a question beyond the given answers throws
        ' IndexOutOfRangeException.
        Dim n As Integer = 0
        Return Sub(f)
                   Dim d = TryCast(f, frmImportproblemKeinDatum)
                   If d Is Nothing Then
                       f.DialogResult = DialogResult.Cancel
                       Return
                   End If
                   ' Records the file name and question text, for example Strand.jpg followed by
                   ' the message, for the asserts.
                   gefragt.Add(d.Label2.Text & ": " & d.Label1.Text)
                   Dim a = antworten(n)
                   n += 1
                   If a < 0 Then
                       d.BtnQuit.PerformClick()
                   Else
                       ' Example: 12 checks wahl(12 Mod 10), which is RadioButton3 (skip), and
                       ' ticks ChbxÜbernehmen because 12 >= 10. An answer of 1 checks RadioButton2
                       ' (storage date) without the tick.
                       Dim wahl = {d.RadioButton1, d.RadioButton2, d.RadioButton3}
                       wahl(a Mod 10).Checked = True
                       d.ChbxÜbernehmen.Checked = a >= 10
                       d.BtnWeiter.PerformClick()
                   End If
               End Sub
    End Function

    Private Shared Function Dateien(ordner As String) As String()
        ' Ordinal order puts uppercase before lowercase, so Strand.jpg sorts before a.jpg, as F5's
        ' expected list shows.
        Return Directory.GetFiles(ordner).Select(Function(d) Path.GetFileName(d)).OrderBy(Function(d) d, StringComparer.Ordinal).ToArray
    End Function

    <Fact>
    Public Sub F3_Import_speichert_die_Fotos_mit_Datum_und_Kamera()
        Drei_Fotos()
        ' The import window replaces the main window: Haupt is hidden and the form held in
        ' _frmSpeichern is shown.
        Haupt.SpeichernToolStripMenuItem.PerformClick()
        Dim imp = _frmSpeichern
        Assert.False(Haupt.Visible)
        Assert.True(imp.Visible)
        ' The folder dialog receives Fotos; the import window then proposes the folder name as
        ' group and lists the three files.
        Mit_Meldungen(Sub() imp.BtnOrdner.PerformClick(), bedienen:=Bedienen(Fotos))
        Assert.Equal("IBIZA", imp.CbxGruppe.Text)
        Assert.Equal({"a.jpg", "b.jpg", "Strand.jpg"}, imp.LbxFotos.Items.Cast(Of String))

        imp.CbxKategorie.Text = "URLAUB"
        Dim gefragt As New List(Of String)
        ' Answer 1 stores Strand with its file date; the empty path means no folder dialog is
        ' expected.
        Dim texte = Mit_Meldungen(Sub() imp.BtnImportieren.PerformClick(), bedienen:=Bedienen("", Ohne_Datum(gefragt, 1)))
        Assert.Equal({"Strand.jpg: Das Foto kann noch nicht migriert werden, da es in den Metadaten kein Aufnahmedatum enthält"}, gefragt)
        Assert.Equal("Es wurden 3 Fotos importiert, 0 übersprungen und 0 in den Ordner Nachbearbeitung verschoben", texte.Last)
        Assert.Equal(3, Anzahl("GRUPPE_1 = 'URLAUB' AND GRUPPE_2 = 'IBIZA' AND AK_TIV = 1"))
        ' For a, the capture date gives JAHR 2019, make and model fill GERAET and KAMERA_TYP, and
        ' SPEICHER_DATUM stays empty.
        Assert.Equal(1, Anzahl("FOTO_NAME = 'a' AND JAHR = 2019 AND GERAET = 'Testkamera' AND KAMERA_TYP = 'T1' AND SPEICHER_DATUM IS NULL"))
        ' Strand has no AUFN_DATUM, so its last write time becomes SPEICHER_DATUM and sets JAHR to
        ' 2018.
        Assert.Equal(1, Anzahl("FOTO_NAME = 'Strand' AND JAHR = 2018 AND AUFN_DATUM IS NULL AND SPEICHER_DATUM = '2018-03-04 05:06:07' AND KAMERA_TYP = 'X'"))

        ' Going back hides the import window and shows the main window again.
        imp.BtnZurück.PerformClick()
        Assert.False(imp.Visible)
        Assert.True(Haupt.Visible)
        Mit_Meldungen(Sub() Haupt.TSBLaden.PerformClick())
        ' Rows are keyed by name; ToDictionary throws on a repeated name, so a double import fails
        ' here.
        Dim zeilen = Haupt.Dgv.Rows.Cast(Of DataGridViewRow).ToDictionary(Function(r) r.Cells("FOTO_NAME").Value.ToString)
        Assert.Equal(3, zeilen.Count)
        Assert.Equal(#2019-07-15 10:20:30#, zeilen("a").Cells("AUFN_DATUM").Value)
        Assert.Equal(#2019-07-16 11:00:00#, zeilen("b").Cells("AUFN_DATUM").Value)
        Assert.Equal(#2018-03-04 05:06:07#, zeilen("Strand").Cells("SPEICHER_DATUM").Value)
        Assert.Equal("IBIZA", zeilen("Strand").Cells("GRUPPE_2").Value)
    End Sub

    <Fact>
    Public Sub Import_verweigert_leere_Kategorie_und_befolgt_die_Antworten_ohne_Datum()
        Neuer_Ordner(Fotos & "/")
        ' Three JPEGs without a capture date, so each one can trigger the question.
        For Each name In {"u", "v", "w"}
            Testbild(Fotos & "/" & name & ".jpg", Color.Green, "-Model=X")
        Next
        Haupt.SpeichernToolStripMenuItem.PerformClick()
        Dim imp = _frmSpeichern
        Mit_Meldungen(Sub() imp.BtnOrdner.PerformClick(), bedienen:=Bedienen(Fotos))
        ' Without a category, the import is refused with a single message and stores nothing.
        Assert.Equal({"Eingabe fehlt"}, Mit_Meldungen(Sub() imp.BtnImportieren.PerformClick()))
        Assert.Equal(0, Anzahl("1 = 1"))

        ' u verschieben; v überspringen, für alle: w wird nicht mehr gefragt
        imp.CbxKategorie.Text = "URLAUB"
        Dim gefragt As New List(Of String)
        ' Trace: u gets 0 (move) and v gets 12 (skip, for all), so w is skipped without a
        ' question. The result is 0 imported, 2 skipped and 1 moved, and the list keeps only v and
        ' w.
        Dim texte = Mit_Meldungen(Sub() imp.BtnImportieren.PerformClick(), bedienen:=Bedienen("", Ohne_Datum(gefragt, 0, 12)))
        Assert.Equal(2, gefragt.Count)
        Assert.Equal("Es wurden 0 Fotos importiert, 2 übersprungen und 1 in den Ordner Nachbearbeitung verschoben", texte.Last)
        Assert.Equal({"u.jpg"}, Dateien(Fotos & "/Nachbearbeitung"))
        Assert.Equal({"v.jpg", "w.jpg"}, imp.LbxFotos.Items.Cast(Of String))

        ' Abbrechen beendet den Lauf
        gefragt.Clear()
        ' Answer -1 quits at the first question, so every count is zero and nothing is stored.
        texte = Mit_Meldungen(Sub() imp.BtnImportieren.PerformClick(), bedienen:=Bedienen("", Ohne_Datum(gefragt, -1)))
        Assert.Equal(1, gefragt.Count)
        Assert.Equal("Es wurden 0 Fotos importiert, 0 übersprungen und 0 in den Ordner Nachbearbeitung verschoben", texte.Last)
        Assert.Equal(0, Anzahl("1 = 1"))
    End Sub

    <Fact>
    Public Sub F4_Umbenennen_nach_dem_Aufnahmedatum()
        Drei_Fotos()
        File.Copy(Fotos & "/a.jpg", Fotos & "/c.jpg")                      ' gleiches Datum wie a: bekommt _1
        File.Move(Fotos & "/b.jpg", Fotos & "/20190716_110000.jpg")         ' schon so benannt
        Haupt.UmbenennenToolStripMenuItem.PerformClick()
        Dim frm = _frmUmbenennen
        Assert.True(frm.Visible)
        Mit_Meldungen(Sub() frm.BtnOrdner.PerformClick(), bedienen:=Bedienen(Fotos))
        Dim gefragt As New List(Of String)
        ' Answer 2 skips Strand. The result is a and c renamed, while b (already named) and Strand
        ' are skipped.
        Dim texte = Mit_Meldungen(Sub() frm.BtnUmbenennen.PerformClick(), bedienen:=Bedienen("", Ohne_Datum(gefragt, 2)))
        Assert.Equal({"Strand.jpg: Das Foto kann noch nicht umbenannt werden, da es in den Metadaten kein Aufnahmedatum enthält"}, gefragt)
        Assert.Equal("Es wurden 2 Fotos umbenannt, 2 übersprungen und 0 in den Ordner Nachbearbeitung verschoben", texte.Last)
        ' c has the same capture time as a, so its new name gets the suffix _1.
        Assert.Equal({"20190715_102030.jpg", "20190715_102030_1.jpg", "20190716_110000.jpg", "Strand.jpg"}, Dateien(Fotos))
        ' The list box shows the files under their new names.
        Assert.Equal(Dateien(Fotos), frm.LbxFotos.Items.Cast(Of String).OrderBy(Function(d) d, StringComparer.Ordinal))
        ' Closing the rename window brings the main window back.
        frm.Close()
        Assert.False(frm.Visible)
        Assert.True(Haupt.Visible)
    End Sub

    <Fact>
    Public Sub F5_Konvertierung_schreibt_png_neben_die_JPEGs()
        Drei_Fotos()
        Testbild(Fotos & "/schon.png", Color.Yellow)
        Haupt.KonvertierungToolStripMenuItem.PerformClick()
        Dim frm = _frmDateitypKonvertieren
        Mit_Meldungen(Sub() frm.BtnOrdner.PerformClick(), bedienen:=Bedienen(Fotos))
        ' Rdbtn4 selects PNG, the format checked below.
        frm.Rdbtn4.Checked = True
        Dim texte = Mit_Meldungen(Sub() frm.BtnKonvertieren.PerformClick())
        ' Three JPEGs are converted and the existing PNG is skipped; each new PNG lands next to
        ' its JPEG.
        Assert.Equal({"Es wurden 3 Fotos konvertiert, 1 übersprungen und 0 konnten nicht geschrieben werden"}, texte)
        Assert.Equal({"Strand.jpg", "Strand.png", "a.jpg", "a.png", "b.jpg", "b.png", "schon.png"}, Dateien(Fotos))
        Using png = Image.FromFile(Fotos & "/a.png")
            Assert.Equal(Imaging.ImageFormat.Png, png.RawFormat)
            ' The converted image keeps its 64×48 pixels.
            Assert.Equal(New Size(64, 48), png.Size)
        End Using
        frm.BtnZurück.PerformClick()
        Assert.True(Haupt.Visible)
    End Sub

    <Fact>
    Public Sub F18_Datensicherung_im_Standard_und_anderem_Verzeichnis()
        Foto_speichern("Reise", "Rom", "A", #2019-07-15 10:00#, Color.Red)
        ' wie stubs/host.sh: was das Programm im StartPath anlegt, bleibt für den Firebird-Server beschreibbar
        Process.Start("setfacl", "-m d:u:firebird:rwx """ & Ordner & """").WaitForExit()
        ' Expected backup name: FV_BACKUP_ followed by today's date as yyyyMMdd, with extension
        ' fbk.
        Dim heute = "FV_BACKUP_" & Date.Now.ToString("yyyyMMdd") & ".fbk"
        Dim texte = Mit_Meldungen(Sub() Haupt.ToolStripMenuItem3.PerformClick())
        ' The message names the folder with backslashes, while the check below reads the same
        ' folder through slashes.
        Assert.Equal({"Die Datensicherung wurde erfolgreich ausgeführt" & vbNewLine & vbNewLine & "Du findest die Sicherungsdatei im Verzeichnis: " &
                      vbNewLine & Ordner & "Resources\Datensicherung\Backups"}, texte)
        Assert.Equal({heute}, Dateien(Ordner & "Resources/Datensicherung/Backups"))

        Dim anderer = Neuer_Ordner(Ordner & "Anderer/").TrimEnd("/"c)
        ' The folder dialog receives the other directory, and the last message must name it.
        texte = Mit_Meldungen(Sub() Haupt.InAnderemVerzeichnisToolStripMenuItem1.PerformClick(), bedienen:=Bedienen(anderer))
        Assert.Equal("Die Datensicherung wurde erfolgreich ausgeführt" & vbNewLine & vbNewLine & "Du findest die Sicherungsdatei im Verzeichnis: " &
                     vbNewLine & anderer, texte.Last)
        Assert.Equal({heute}, Dateien(anderer))
        ' The backup written there must not be empty.
        Assert.True(New FileInfo(anderer & "/" & heute).Length > 0)
    End Sub

    <Fact>
    Public Sub F19_Duplikatsuche_im_Ordnerbaum_und_Fortsetzung_nach_Neustart()
        ' suche holds two identical red PNGs and a subfolder with a unique blue PNG and a text
        ' file.
        Dim suche = Neuer_Ordner(Ordner & "Suche/"), unter = Neuer_Ordner(suche & "Unter/")
        Testbild(suche & "a.png", Color.Red)
        File.Copy(suche & "a.png", suche & "b.png")
        Testbild(unter & "c.png", Color.Blue)
        File.WriteAllText(unter & "notiz.txt", "bleibt")
        Mit_Meldungen(Sub() Haupt.ToolStripButton2.PerformClick(),
                      bedienen:=Bedienen(suche.TrimEnd("/"c), Im_Fenster(Of frmDuplikatsuche)(Sub(d) d.Button1.PerformClick())))
        ' Of the identical pair only b.png remains; the unique image and the non-image file stay.
        Assert.Equal({"b.png"}, Dateien(suche))
        Assert.Equal({"c.png", "notiz.txt"}, Dateien(unter))

        ' Ein Lauf, der am Arbeitsspeicher scheiterte, hinterließ TEMP_DUPL_EX und die übrigen Pfade, wie er sie
        ' sammelt, zeilenweise im StartPath; nach dem Neustart setzt das neue Fenster fort
        File.Copy(unter & "c.png", suche & "d.png")
        Testbild(suche & "e.png", Color.Green)
        ' The leftover file lists the remaining paths with backslashes, one per CRLF line, as a
        ' failed run leaves them.
        File.WriteAllText(Ordner & "Duplikat_OutOfMemoryException", suche.TrimEnd("/"c) & "\d.png" & vbCrLf & suche.TrimEnd("/"c) & "\e.png" & vbCrLf)
        ' Resetting the default instance makes the next click create a new window, as after a
        ' restart.
        Global.FotoVerwalter.My.MyProject.Forms.frmDuplikatsuche = Nothing
        ' An empty path for Bedienen means no folder dialog is expected: the window continues from
        ' the file.
        Mit_Meldungen(Sub() Haupt.ToolStripButton2.PerformClick(), bedienen:=Bedienen("", Im_Fenster(Of frmDuplikatsuche)(Sub(d) d.Button1.PerformClick())))
        ' Continuing consumes the file. d.png and e.png stay in suche while unter's c.png,
        ' identical to d.png, is deleted, and TEMP_DUPL_EX then holds three rows.
        Assert.False(File.Exists(Ordner & "Duplikat_OutOfMemoryException"))
        Assert.Equal({"b.png", "d.png", "e.png"}, Dateien(suche))
        Assert.Equal({"notiz.txt"}, Dateien(unter))
        Assert.Equal(3, CInt(New FbCommand("SELECT COUNT(*) FROM TEMP_DUPL_EX", FbCn).ExecuteScalar))

        ' Fotos nur in Unterordnern: das Duplikat wird auch im anderen Ordner gelöscht
        Dim baum = Neuer_Ordner(Ordner & "Baum/"), u1 = Neuer_Ordner(baum & "U1/"), u2 = Neuer_Ordner(baum & "U2/")
        Testbild(u1 & "x.png", Color.Red)
        File.Copy(u1 & "x.png", u2 & "y.png")
        Global.FotoVerwalter.My.MyProject.Forms.frmDuplikatsuche = Nothing
        Mit_Meldungen(Sub() Haupt.ToolStripButton2.PerformClick(),
                      bedienen:=Bedienen(baum.TrimEnd("/"c), Im_Fenster(Of frmDuplikatsuche)(Sub(d) d.Button1.PerformClick())))
        ' Exactly one of the two identical files in separate subfolders remains.
        Assert.Equal(1, Dateien(u1).Length + Dateien(u2).Length)

        ' Ein Unterordner, dessen neuer Name schon vergeben ist, bricht die Suche mit einer Meldung ab, und nichts wird gelöscht
        Dim tag = Neuer_Ordner(u1 & "Tag_1/")
        Neuer_Ordner(u1 & "Tag-1/")
        Testbild(tag & "z.png", Color.Green)
        File.Copy(tag & "z.png", baum & "w.png")
        File.Copy(tag & "z.png", baum & "w2.png")
        Dim texte = Mit_Meldungen(Sub() Haupt.ToolStripButton2.PerformClick(),
                                  bedienen:=Bedienen(baum.TrimEnd("/"c), Im_Fenster(Of frmDuplikatsuche)(Sub(d) d.Button1.PerformClick())))
        Assert.EndsWith("Der Vorgang wird abgebrochen", texte.Last)
        Assert.Equal({"w.png", "w2.png"}, Dateien(baum))
        Assert.Equal({"z.png"}, Dateien(tag))
    End Sub

    <Fact>
    Public Sub Duplikatsuche_ersetzt_Bindestriche_nur_im_Namen_der_Ordner()
        ' Only the chosen folder and its subfolders get underscores; the parent Foto-Archiv keeps
        ' its hyphen, as the message path shows.
        Dim reise = Neuer_Ordner(Ordner & "Foto-Archiv/Reise-2019/")
        Neuer_Ordner(reise & "Tag-1/")
        Neuer_Ordner(reise & "Strand/")
        Dim texte = Mit_Meldungen(Sub() Haupt.ToolStripButton2.PerformClick(),
                                  bedienen:=Bedienen(reise.TrimEnd("/"c), Im_Fenster(Of frmDuplikatsuche)(Sub(d) d.Button1.PerformClick())))
        ' With no photos in the tree, the run ends with this message, which writes the path with
        ' backslashes.
        Assert.Equal("Der ausgewählte Ordner [" & Ordner & "Foto-Archiv\Reise_2019] enthält - mit Unterordnern - keine Fotos", texte.Last)
        Assert.Equal({"Strand", "Tag_1"}, Directory.GetDirectories(Ordner & "Foto-Archiv/Reise_2019").Select(Function(d) Path.GetFileName(d)).OrderBy(Function(d) d))
    End Sub

    <Fact>
    Public Sub F20_Explorer_zeigt_die_Fotos_eines_Ordners()
        Drei_Fotos()
        ' Start.png lies directly in StartPath, which the explorer selects when it opens.
        Testbild(Ordner & "Start.png", Color.Yellow)
        Dim liste As New List(Of String)
        Dim pfad As String = "", größe As Size
        Mit_Meldungen(Sub() Haupt.ToolStripButton3.PerformClick(),
                      bedienen:=Bedienen("", Im_Fenster(Of frmWinExplore)(
                          Sub(w)
                              liste.AddRange(w.LbxFotos.Items.Cast(Of String))      ' StartPath ist gewählt
                              ' Expanding the selected node makes its subfolders available;
                              ' selecting IBIZA then refills the list box.
                              w.TrvOrdner.SelectedNode.Expand()
                              w.TrvOrdner.SelectedNode = w.TrvOrdner.SelectedNode.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "IBIZA")
                              liste.AddRange(w.LbxFotos.Items.Cast(Of String))
                              ' Selecting the first entry shows a.jpg, with its full path in
                              ' LblPfad and the image in PbxFoto.
                              w.LbxFotos.SelectedIndex = 0
                              pfad = w.LblPfad.Text
                              größe = w.PbxFoto.Image.Size
                          End Sub)))
        ' Start.png comes first, then the IBIZA files in the order the window lists them.
        Assert.Equal({"Start.png", "a.jpg", "b.jpg", "Strand.jpg"}, liste)
        Assert.Equal(Path.Combine(Fotos, "a.jpg"), pfad)
        Assert.Equal(New Size(64, 48), größe)
    End Sub

    <Fact>
    Public Sub F25_Tutorials_öffnen_die_Seite_oder_sagen_dass_es_sie_noch_nicht_gibt()
        ' xdg-open öffnet unter Linux eine Adresse mit dem Standardprogramm
        Assert.Equal("http://www.fototutorials.example/fotoverwalter-tutorials-1",
                     Mit_xdg_open(Ordner, Sub() Haupt.TutorialErsteSchritteToolStripMenuItem.PerformClick()))
        ' Each of these tutorial items shows only the not-available message and opens nothing.
        For Each item In {Haupt.DasBasisfensterToolStripMenuItem, Haupt.ModulUmbenennungToolStripMenuItem, Haupt.ModulImportToolStripMenuItem,
                          Haupt.ModulKonvertierungToolStripMenuItem, Haupt.ExportToolStripMenuItem, Haupt.ModulFotobuchPlanenToolStripMenuItem1}
            Assert.Equal({"Dieses Tutorial steht noch nicht zur Verfügung"}, Mit_Meldungen(Sub() item.PerformClick()))
        Next
    End Sub
End Class
