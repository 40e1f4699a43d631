Imports System.IO
Imports System.Threading
Imports System.Xml.Linq
Imports FirebirdSql.Data.FirebirdClient

''' <summary>Start-up und Registrierung (F1, F2).</summary>
Public Class JobStartTests

    ''' <summary>
    ''' Runs the real program three times, each with its own HOME folder: a first start with a
    ''' preset StartPath, a later start against the existing database with one column dropped, and a
    ''' first start with no StartPath at all. Firebird is stopped beforehand, so the first start
    ''' must bring the service back up itself.
    ''' </summary>
    <Fact>
    Public Sub F1_Erster_Start_legt_FOTO_FDB_an_spätere_verwenden_sie()
        Dim home = Neuer_Ordner(), start = Neuer_Ordner()
        ' Under mono the registry is kept as values.xml files below HOME. Writing StartPath here
        ' decides where the program creates FOTO.FDB. The concatenation assumes home ends with a
        ' slash.
        Dim werte = home & ".mono/registry/CurrentUser/software/norsania/fotoverwalter/values.xml"
        Directory.CreateDirectory(Path.GetDirectoryName(werte))
        File.WriteAllText(werte, "<values><value name=""StartPath"" type=""string"">" & start & "</value></values>")
        ' registriert, so wie frmProduktRegistrierung FV_Reg schreibt
        File.WriteAllText(start & "FV_Reg", Guid.NewGuid.ToString & vbCrLf & "01.02.2024" & vbCrLf & Encrypt("anna@example.org"))
        File.Copy(Programmordner() & "FotoVerwalter Startform.exe", start & "FotoVerwalter Startform.exe")
        Dim db = start & "FOTO.FDB"
        Try
            ' Der Firebird-Server ist gestoppt: die Dienstprüfung des Starts startet ihn.
            Firebird("stop")
            ' Polls until the encrypted connection string NETCn is in the registry file and the
            ' trigger FOTO_BI exists. Until then Abfrage returns -1 because the server or the file
            ' is missing, so the condition simply stays false.
            Programm_starten(home, Function() File.Exists(werte) AndAlso File.ReadAllText(werte).Contains("NETCn") AndAlso
                                              Abfrage(db, "SELECT COUNT(*) FROM RDB$TRIGGERS WHERE RDB$TRIGGER_NAME = 'FOTO_BI'") = 1)
            ' Single throws if NETCn is missing or written twice.
            Dim netcn = XDocument.Load(werte).Root.Elements.Single(Function(e) e.@name = "NETCn").Value
            ' The semicolons on both sides make sure the Database value is exactly the start
            ' folder's FOTO.FDB and not a longer path that begins the same way.
            Assert.Contains(";Database=" & db & ";", Decrypt(netcn))
            ' The 15 columns are the same 15 that F22 reads back through the developer tools, from
            ' ID to FOTOBUCH.
            Assert.Equal(15, Abfrage(db, "SELECT COUNT(*) FROM RDB$RELATION_FIELDS WHERE RDB$RELATION_NAME = 'FOTO'"))

            ' Späterer Start: dieselbe Datenbank, fehlende Spalten werden ergänzt; die dann geschriebene Sicherung
            ' liegt zum Zurückschreiben nach dem Neustart bereit (der Firebird-Nutzer darf schreiben wie nach host.sh).
            Abfrage(db, "INSERT INTO FOTO (FOTO_NAME) VALUES ('bleibt')")
            ' With FOTOBUCH dropped, the second start has to add the missing column again. The
            ' wait below checks for that.
            Abfrage(db, "ALTER TABLE FOTO DROP FOTOBUCH")
            ' Sets both an access entry and a default entry, recursively, so the server process
            ' can also write into folders created later, such as the backup folder below.
            Process.Start("setfacl", "-R -m u:firebird:rwx -m d:u:firebird:rwx """ & start & """").WaitForExit()
            ' The expected backup name carries the run day in yyyyMMdd form, matching what the
            ' program writes.
            Dim rücksicherung = start & "Resources/Datensicherung/RestoreSource/FV_BACKUP_" & Date.Now.ToString("yyyyMMdd") & ".fbk"
            Programm_starten(home, Function() Abfrage(db, "SELECT COUNT(*) FROM RDB$RELATION_FIELDS WHERE RDB$RELATION_NAME = 'FOTO' AND RDB$FIELD_NAME = 'FOTOBUCH'") = 1 AndAlso
                                              File.Exists(rücksicherung))
            ' The row inserted before the restart is still there, so the second start reused the
            ' database instead of creating a new one.
            Assert.Equal(1, Abfrage(db, "SELECT COUNT(*) FROM FOTO WHERE FOTO_NAME = 'bleibt'"))

            ' Erster Start ohne StartPath in der Registry: der Programmordner ist der StartPath.
            Dim programm = Neuer_Ordner(), home2 = Neuer_Ordner(), werte2 = home2 & werte.Substring(home.Length)
            ' The whole build output is copied because, without a StartPath, the program folder
            ' itself becomes the start folder and receives FOTO.FDB.
            For Each d In Directory.GetFiles(Programmordner())
                File.Copy(d, programm & Path.GetFileName(d))
            Next
            ' The registration file from the first run is reused so this copy counts as registered
            ' too.
            File.Copy(start & "FV_Reg", programm & "FV_Reg")
            Directory.CreateDirectory(Path.GetDirectoryName(werte2))
            File.WriteAllText(werte2, "<values></values>")
            ' Passing programm makes mono run FotoVerwalter.exe from the copy rather than from the
            ' build folder.
            Programm_starten(home2, Function() File.ReadAllText(werte2).Contains("NETCn"), programm)
            Dim ohne = XDocument.Load(werte2).Root.Elements
            ' StartPath is expected with the trailing slash, exactly as Neuer_Ordner returned it.
            Assert.Equal(programm, ohne.Single(Function(e) e.@name = "StartPath").Value)
            Assert.Contains(";Database=" & programm & "FOTO.FDB;", Decrypt(ohne.Single(Function(e) e.@name = "NETCn").Value))
            Directory.Delete(home2, True)
            Directory.Delete(programm, True)
        Finally
            ' Restarts Firebird only if it is down, for example when an assertion failed before
            ' the program could start the service.
            If Not Firebird_läuft() Then Firebird("start")
            ' Drops any pooled client connections left in this test process before the folders are
            ' deleted.
            FbConnection.ClearAllPools()
        End Try
        ' This runs outside the Finally, so after a failed assertion the folders stay on disk.
        Directory.Delete(home, True)
        Directory.Delete(start, True)
    End Sub

    ''' <summary>
    ''' Drives the registration dialog first with an invalid address, then with a valid one. It
    ''' expects exactly one rejection message and an FV_Reg file that is written only after the
    ''' second attempt.
    ''' </summary>
    <Fact>
    Public Sub F2_Registrierung_weist_ungültige_Adresse_ab_und_schreibt_FV_Reg()
        Dim ordner = Neuer_StartPath()
        Dim vorher As Boolean?
        Dim texte = Mit_Meldungen(Sub() FotoVerwalter.My.MyProject.Forms.frmProduktRegistrierung.ShowDialog(),
                                  bedienen:=Sub(d)
                                                Dim r = DirectCast(d, frmProduktRegistrierung)
                                                ' Does nothing while another modal form is open on
                                                ' top of the dialog, so text is never typed into the
                                                ' dialog behind it.
                                                If Application.OpenForms.Cast(Of Form).Any(Function(x) x.Modal AndAlso x IsNot r) Then Return
                                                ' The text field acts as the state: empty leads to
                                                ' the invalid address, the invalid address leads to
                                                ' the valid one, and any other text means both
                                                ' attempts were made.
                                                If r.TbxEmail.Text = "" Then
                                                    r.TbxEmail.Text = "anna.example.org"
                                                ElseIf r.TbxEmail.Text = "anna.example.org" Then
                                                    ' Records whether FV_Reg exists after the rejected
                                                    ' attempt. The assertion expects False, so a
                                                    ' rejected address must not write the file.
                                                    vorher = File.Exists(ordner & "FV_Reg")
                                                    r.TbxEmail.Text = " anna@example.org "
                                                Else
                                                    Return
                                                End If
                                                ' BeginInvoke posts the click so it runs after this
                                                ' callback has returned, not nested inside it.
                                                r.BeginInvoke(New Action(AddressOf r.BtnRegistrieren.PerformClick))
                                            End Sub)
        Assert.Single(texte.Where(Function(t) t = "Die E-Mail-Adresse ist ungültig"))
        Assert.False(vorher)
        Assert.False(FotoVerwalter.My.MyProject.Forms.frmProduktRegistrierung.ReadonlyAbbruch)
        ' Splitting on CRLF must give exactly three elements, so the file has no trailing line
        ' break.
        Dim zeilen = File.ReadAllText(ordner & "FV_Reg").Split({vbCrLf}, StringSplitOptions.None)
        Assert.Equal(3, zeilen.Length)
        Assert.Equal("anna@example.org", Decrypt(zeilen.Last))
        ' Ein nur verborgener Dialog würde erst beim Beenden des Testlaufs finalisiert.
        FotoVerwalter.My.MyProject.Forms.frmProduktRegistrierung.Dispose()
        Directory.Delete(ordner, True)
    End Sub

    ''' <summary>Startet FotoVerwalter.exe (aus ordner, sonst dem Programmordner) wie README (eigenes HOME, eigenes TMPDIR für die Einzelinstanz) bis fertig gilt.</summary>
    Private Shared Sub Programm_starten(home As String, fertig As Func(Of Boolean), Optional ordner As String = Nothing)
        ' UseShellExecute must be False for the environment variables below to be applied. The
        ' quotes keep paths with spaces together as one argument.
        Dim psi As New ProcessStartInfo("mono", """" & If(ordner, Programmordner()) & "FotoVerwalter.exe""") With {.UseShellExecute = False}
        psi.EnvironmentVariables("HOME") = home
        ' A separate TMPDIR per run keeps one run's single-instance check from seeing another run.
        psi.EnvironmentVariables("TMPDIR") = home
        ' MONO_IOMAP=all makes mono tolerate Windows-style path case and separators.
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p = Process.Start(psi)
            Try
                ' Polls every 300 ms for up to 90 seconds. It stops early if the program exits on
                ' its own.
                Dim bis = Date.Now.AddSeconds(90)
                Do Until fertig() OrElse p.HasExited OrElse Date.Now > bis
                    Thread.Sleep(300)
                Loop
                ' Evaluates the condition once more, so a state reached just as the loop ended
                ' still counts. A timeout or an early exit fails here.
                Assert.True(fertig())
            Finally
                ' The program keeps running after start-up, so it is always killed. The wait gives
                ' it time to release its files before the next start or the deletion.
                If Not p.HasExited Then p.Kill()
                p.WaitForExit(10000)
            End Try
        End Using
    End Sub

    ''' <summary>Führt sql in der Datenbank db aus; liefert den ersten Wert als Zahl, -1 bei Fehler.</summary>
    Private Shared Function Abfrage(db As String, sql As String) As Integer
        Try
            ' With pooling off, each call opens and closes its own attachment to the database
            ' file.
            Using cn As New FbConnection("data source=localhost;initial catalog=" & db & ";user id=SYSDBA;password=masterkey;pooling=false")
                cn.Open()
                Using cmd As New FbCommand(sql, cn)
                    Dim wert = cmd.ExecuteScalar()
                    ' A statement with no result, such as INSERT or ALTER, gives Nothing and
                    ' therefore 0. A non-numeric value makes CInt throw and falls through to -1.
                    Return If(wert Is Nothing, 0, CInt(wert))
                End Using
            End Using
        Catch
            ' -1 can never be a count, so polling conditions such as "= 1" stay false while the
            ' server or the database is unavailable.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' The build output folder, with a trailing slash, is shared with the other test classes in
    ''' this file.
    ''' </summary>
    Friend Shared Function Programmordner() As String
        Return Path.GetDirectoryName(GetType(JobStartTests).Assembly.Location) & "/"
    End Function

    Private Shared Function Firebird_läuft() As Boolean
        Using c As New Net.Sockets.TcpClient
            Try
                ' 3050 is Firebird's default port. Wait returns False after 2 seconds without a
                ' connection, and a refused connection throws inside Wait, which the Catch turns
                ' into False.
                Return c.ConnectAsync("127.0.0.1", 3050).Wait(2000)
            Catch
                Return False
            End Try
        End Using
    End Function

    Private Shared Sub Firebird(befehl As String)
        Using p = Process.Start(New ProcessStartInfo("service", "firebird3.0 " & befehl) With {.UseShellExecute = False})
            p.WaitForExit(60000)
        End Using
        Dim bis = Date.Now.AddSeconds(20)
        ' For "start" it waits until the port answers; for any other command it waits until the
        ' port is closed. It gives up after 20 seconds either way.
        Do Until Firebird_läuft() = (befehl = "start") OrElse Date.Now > bis
            Thread.Sleep(200)
        Loop
    End Sub
End Class

''' <summary>Programminformation, Entwicklerwerkzeuge und Beenden im Hauptfenster (F21, F22, F29).</summary>
Public Class JobHauptfensterTests
    Inherits MitDatenbank

    ''' <summary>
    ''' xunit builds a new instance for each test, so each test gets a fresh main window.
    ''' </summary>
    Private ReadOnly f As FrmHauptfenster
    ''' <summary>Verborgene Dialoge, am Testende geschlossen.</summary>
    Private ReadOnly dialoge As New List(Of Form)

    Public Sub New()
        ' Ordner comes from MitDatenbank. The launcher must be in it before the main window is
        ' shown.
        File.Copy(JobStartTests.Programmordner() & "FotoVerwalter Startform.exe", Ordner & "FotoVerwalter Startform.exe")
        f = New FrmHauptfenster
        Mit_Meldungen(Sub() f.Show())
    End Sub

    <Fact>
    Public Sub F21_Programminformation_zeigt_die_Daten_der_Assembly()
        ' My.Application.Info liest das Einstiegsprogramm, im Test den xunit-Runner: hier wie beim Start FotoVerwalter.exe.
        GetType(ApplicationServices.ApplicationBase).GetField("m_AssemblyInfo", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            SetValue(FotoVerwalter.My.MyProject.Application, New ApplicationServices.AssemblyInfo(GetType(FrmHauptfenster).Assembly))
        Dim angezeigt As String() = Nothing
        Mit_Meldungen(Sub() f.ToolStripButton6.PerformClick(),
                      bedienen:=Sub(d)
                                    Dim i = DirectCast(d, frmProgInfo)
                                    ' Kept in dialoge so Dispose releases the hidden dialog at the
                                    ' end of the test.
                                    dialoge.Add(i)
                                    angezeigt = {i.LblProdukt.Text, i.LblVersion.Text, i.LblCopyright.Text, i.LblFirma.Text, i.LblBeschreibung.Text}
                                    i.BtnOK.PerformClick()
                                End Sub)
        ' The version line is "Version " followed by the full four-part assembly version.
        Assert.Equal({"FotoVerwalter", "Version " & GetType(FrmHauptfenster).Assembly.GetName.Version.ToString, "Copyright © NORSANIA", "NORSANIA",
                      "Verwaltung von Fotos in einer Firebird-Datenbank"}, angezeigt)
    End Sub

    <Fact>
    Public Sub F22_Entwicklerwerkzeuge_nur_mit_Kennwort()
        ' A wrong password must produce the error text and open no developer form.
        Dim texte = Mit_Meldungen(Sub() f.ToolStripButton5.PerformClick(), bedienen:=Kennwort("falsch"))
        Assert.Contains("Das Kennwort ist falsch", texte)
        Assert.Empty(Application.OpenForms.OfType(Of frmDevDevelopper))

        Mit_Meldungen(Sub() f.ToolStripButton5.PerformClick(), bedienen:=Kennwort("<DEVELOPER_PASSWORD>"))
        Dim dev = Application.OpenForms.OfType(Of frmDevDevelopper).Single
        dev.TbxSQLStatement.Text = "INSERT INTO FOTO (GRUPPE_1, FOTO_NAME) VALUES ('Reise', 'Neu')"
        ' Button1 executes TbxSQLStatement. The count check shows the insert reached the database.
        dev.Button1.PerformClick()
        Assert.Equal(1, Anzahl("FOTO_NAME = 'Neu'"))
        dev.BtnAlleTabellenLaden.PerformClick()
        Assert.Equal({"FOTO"}, Spalte(dev.DgvTabellen, 0))
        dev.TbxSqlTabelleLaden.Text = "SELECT GRUPPE_1, FOTO_NAME FROM FOTO"
        dev.BtnTabellenLaden.PerformClick()
        ' Index 1 is FOTO_NAME because the SELECT lists GRUPPE_1 first.
        Assert.Equal({"Neu"}, Spalte(dev.DgvEinzelheiten, 1))
        ' Button17 puts FOTO's column names, in order, into column 1. These are the 15 columns
        ' counted in F1.
        dev.Button17.PerformClick()
        Assert.Equal("ID GRUPPE_1 GRUPPE_2 FOTO_NAME JAHR AUFN_DATUM SPEICHER_DATUM GERAET KAMERA_TYP SCHLAGWOERTER NOTIZEN IMG_DATA AK_TIV DOPPELTE FOTOBUCH",
                     String.Join(" ", Spalte(dev.DgvEinzelheiten, 1)))

        Mit_Meldungen(Sub() dev.Button3.PerformClick(), bedienen:=Kennwort("<KENNWORT>"))
        Dim dek = Application.OpenForms.OfType(Of frmDevDekryptierer).Single
        ' The button must lie fully inside the client area, so it is visible and can be reached.
        Assert.True(dek.ClientRectangle.Contains(dek.Button1.Bounds))
        dek.TbxDec.Text = "geheim"
        ' With text in TbxDec, Button1 encrypts it into TbxEnc.
        dek.Button1.PerformClick()
        Assert.Equal("geheim", Decrypt(dek.TbxEnc.Text))
        dek.TbxDec.Text = ""
        ' With TbxDec empty, the same button decrypts TbxEnc back into TbxDec.
        dek.Button1.PerformClick()
        Assert.Equal("geheim", dek.TbxDec.Text)
    End Sub

    <Fact>
    Public Sub F29_Beenden_löscht_konvertierte_Dateien_und_wartet_auf_den_Download()
        Dim a = Testbild(Ordner & "a.bmp", Color.Red), b = Testbild(Ordner & "b.gif", Color.Blue)
        lstKonvertierteFotosLöschen.AddRange({a, b})
        ' Der Download meldet sich zum Schluss, wie UpdateDownload, über den Thread des Hauptfensters.
        Dim gemeldet As Boolean
        ' The thread stands in for a running download. After 1.5 seconds it posts to the main
        ' window's thread and waits up to 10 seconds for that call. gemeldet only becomes True if
        ' exiting keeps processing messages while it waits for the thread.
        loopThread = New Thread(Sub()
                                    Thread.Sleep(1500)
                                    f.BeginInvoke(Sub() gemeldet = True).AsyncWaitHandle.WaitOne(10000)
                                End Sub)
        loopThread.Start()
        Dim texte = Mit_Meldungen(Sub() f.TSBtnEnde.PerformClick())
        Assert.StartsWith("Ein FotoVerwalter-Update wird gerade heruntergeladen", Assert.Single(texte))
        ' Exiting must have waited for the thread before the click returned.
        Assert.False(loopThread.IsAlive)
        Assert.True(gemeldet)
        ' Both converted files listed in lstKonvertierteFotosLöschen are deleted on exit.
        Assert.False(File.Exists(a) OrElse File.Exists(b))
        Assert.True(f.IsDisposed)
    End Sub

    ''' <summary>Gibt im Kennwortdialog text ein und drückt OK.</summary>
    Private Function Kennwort(text As String) As Action(Of Form)
        Return Sub(d)
                   Dim k = DirectCast(d, frmDevKennwortDialog1)
                   dialoge.Add(k)
                   ' Once text is in the field the callback returns, so each password dialog is
                   ' filled and confirmed only once.
                   If k.TbxKennwort.Text <> "" Then Return
                   k.TbxKennwort.Text = text
                   k.BeginInvoke(New Action(AddressOf k.BtnOK.PerformClick))
               End Sub
    End Function

    Public Overrides Sub Dispose()
        ' Hidden dialogs are disposed before the base class cleans up.
        dialoge.ForEach(Sub(d) d.Dispose())
        MyBase.Dispose()
    End Sub

    Private Shared Function Spalte(dgv As DataGridView, i As Integer) As String()
        ' Trim strips padding so that cells compare as plain text.
        Return dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(i).Value.ToString.Trim).ToArray
    End Function
End Class

''' <summary>Die Stand-ins der Herstellerserver (stubs/vendor.sh) laufen, solange die Tests einer Klasse laufen.</summary>
Public Class Hersteller
    Implements IDisposable

    ''' <summary>
    ''' The tests write the offered version into this folder and compare downloads against the files
    ''' in its sftp subfolder.
    ''' </summary>
    Public Const Verzeichnis As String = "/srv/fotoverwalter-vendor/"

    Public Sub New()
        Try
            ' The start script must exit with 0. If it does not, it is stopped again and the
            ' exception is rethrown, so the fixture fails instead of leaving servers half started.
            Assert.Equal(0, Skript("start"))
        Catch
            Skript("stop")
            Throw
        End Try
    End Sub

    ''' <summary>Bietet die installierte Version (My.Application.Info, wie der Versionsvergleich sie liest) oder eine neuere an.</summary>
    Public Shared Sub Version_anbieten(neuer As Boolean)
        Dim v = FotoVerwalter.My.MyProject.Application.Info.Version
        File.WriteAllText(Verzeichnis & "version", New Version(v.Major, v.Minor, v.Build + If(neuer, 1, 0), v.Revision).ToString)
    End Sub

    Private Shared Function Skript(befehl As String) As Integer
        Dim skriptdatei = Path.GetFullPath(JobStartTests.Programmordner() & "../../../../stubs/vendor.sh")
        Using p = Process.Start(New ProcessStartInfo("bash", """" & skriptdatei & """ " & befehl) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            ' Standard output is read to the end before waiting, so a full pipe cannot block the
            ' script. The script gets five minutes before it is killed.
            p.StandardOutput.ReadToEnd()
            If Not p.WaitForExit(300000) Then p.Kill()
            Return p.ExitCode
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Skript("stop")
    End Sub
End Class

''' <summary>Registrierung beim Hersteller, Fernwartung und Update mit Internetverbindung (F2, F26, F27).</summary>
Public Class JobOnlineTests
    Inherits MitDatenbank
    Implements IClassFixture(Of Hersteller)

    Private f As FrmHauptfenster

    ''' <summary>
    ''' The parameter h is not used, but asking for it makes xunit create the shared fixture. By
    ''' default only the installed version is offered, so no update starts.
    ''' </summary>
    Public Sub New(h As Hersteller)
        Hersteller.Version_anbieten(False)
        blNetzwerkverbindung = True
    End Sub

    ''' <summary>
    ''' The given file is copied under the launcher's name. F27 uses FotoVerwalter.exe to get a
    ''' launcher with a different file version.
    ''' </summary>
    Private Sub Hauptfenster_öffnen(startform As String)
        File.Copy(JobStartTests.Programmordner() & startform, Ordner & "FotoVerwalter Startform.exe")
        ' Both thread fields are cleared first, so Warten only sees threads started by this
        ' window.
        loopThread = Nothing
        loopThreadStartform = Nothing
        f = New FrmHauptfenster
        Mit_Meldungen(Sub() f.Show())
    End Sub

    Private Shared Sub Warten(t As Thread)
        Dim bis = Date.Now.AddSeconds(120)
        Do While t IsNot Nothing AndAlso t.IsAlive AndAlso Date.Now < bis
            ' Messages keep being processed during the wait, so threads that post to the window
            ' can finish. The assertion fails if a thread never started or is still running after
            ' 120 seconds.
            Application.DoEvents()
            Thread.Sleep(50)
        Loop
        Assert.False(t Is Nothing OrElse t.IsAlive)
    End Sub

    <Fact>
    Public Sub F2_Registrierung_kommt_unverändert_beim_Hersteller_an()
        ' Unter Windows ist die erste Adresse oft eine IPv6-Adresse mit Zonenindex.
        Php_Produktregistrierung("FV_REGISTRIERUNG", "g-1", "fe80::1%12", "berta@example.org", "1", "16.12.2026")
        ' The line ends with tab-separated key=value pairs and LF. The zone index after % must
        ' arrive unchanged.
        Assert.EndsWith("FV_REGISTRIERUNG" & vbTab & "_GUID=g-1" & vbTab & "_IP=fe80::1%12" & vbTab & "_EMAIL=berta@example.org" & vbTab & "_REGISTRIERUNG=1" & vbTab & "_REG_DATUM=16.12.2026" & vbLf,
                        File.ReadAllText(Hersteller.Verzeichnis & "registrierungen.txt"))
    End Sub

    <Fact>
    Public Sub F26_Fernwartung_lädt_TeamViewer_und_startet_ihn()
        Hauptfenster_öffnen("FotoVerwalter Startform.exe")
        Dim installer = Ordner & "TeamViewer_Setup_de.exe"
        ' Yes answers the question about downloading the missing file.
        Dim texte = Mit_Meldungen(Sub() f.ToolStripButton7.PerformClick(), DialogResult.Yes)
        Assert.StartsWith("Die benötigte Datei [TeamViewer_Setup_de.exe] ist im Stammverzeichnis von FotoVerwalter nicht vorhanden", Assert.Single(texte))
        Assert.Equal(File.ReadAllBytes(Hersteller.Verzeichnis & "sftp/resources/TeamviewerInstaller/TeamViewer_Setup_de.exe"), File.ReadAllBytes(installer))

        ' vorhanden: Hinweis, dann wird er gestartet
        File.WriteAllText(installer, "#!/bin/sh" & vbLf & "touch '" & Ordner & "gestartet'" & vbLf)
        ' The script that replaces the installer must be executable for the program to start it.
        Process.Start("chmod", "+x """ & installer & """").WaitForExit()
        texte = Mit_Meldungen(Sub() f.ToolStripButton7.PerformClick())
        Assert.Equal({"Wichtiger Hinweis: Es reicht aus, wenn Sie das Programm 'TeamViewer' starten, ohne es zu installieren"}, texte)
        Dim bis = Date.Now.AddSeconds(10)
        Do Until File.Exists(Ordner & "gestartet") OrElse Date.Now > bis
            Thread.Sleep(100)
        Loop
        Assert.True(File.Exists(Ordner & "gestartet"))
    End Sub

    <Fact>
    Public Sub F27_Update_liegt_in_Release_und_wird_gemeldet()
        Hersteller.Version_anbieten(True)
        Hauptfenster_öffnen("FotoVerwalter Startform.exe")
        Dim meldung As String = Nothing
        Mit_Meldungen(Sub() Warten(loopThread), bedienen:=Sub(d)
                                                            ' Only visible dialogs are read and confirmed with
                                                            ' OK.
                                                            If Not d.Visible Then Return
                                                            meldung = DirectCast(d, frmMessage).Label1.Text
                                                            d.DialogResult = DialogResult.OK
                                                        End Sub)
        ' The update is stored under Release, byte for byte as on the server.
        Assert.Equal(File.ReadAllBytes(Hersteller.Verzeichnis & "sftp/resources/FotoVerwalterUpdate/FotoVerwalter.exe"), File.ReadAllBytes(Ordner & "Release/FotoVerwalter.exe"))
        Assert.StartsWith("Die neuste Version des Programms wurde erfolgreich heruntergeladen" & vbNewLine & "und wird mit dem nächsten Programmstart installiert", meldung)
    End Sub

    <Fact>
    Public Sub F27_Veralteter_Launcher_wird_heruntergeladen()
        ' Ein Launcher mit anderer Dateiversion als My.Settings.StartformVersion; kein neueres Programm angeboten.
        Hauptfenster_öffnen("FotoVerwalter.exe")
        Warten(loopThreadStartform)
        Assert.Equal(File.ReadAllBytes(Hersteller.Verzeichnis & "sftp/resources/FotoVerwalterUpdate/FotoVerwalter Startform.exe"), File.ReadAllBytes(Ordner & "FotoVerwalter Startform.exe"))
        ' No newer program is offered, so only the launcher is downloaded and no Release folder
        ' appears.
        Assert.False(Directory.Exists(Ordner & "Release"))
    End Sub

    <Fact>
    Public Sub F27_Zweiter_Download_derselben_Datei_leert_den_ersten_nicht()
        ' Update und Launcher-Download laden beide "FotoVerwalter Startform.exe"; solange einer schreibt, scheitert der andere.
        Dim konto = Php_get_ftp("ftp_cynetor").Split("|"c)
        Dim ziel = Ordner & "FotoVerwalter Startform.exe"
        ' FileShare.None holds the file exclusively. The second download must fail with an
        ' IOException and leave the three bytes in place rather than truncating the file.
        Using erster As New FileStream(ziel, FileMode.Create, FileAccess.Write, FileShare.None)
            erster.Write({1, 2, 3}, 0, 3)
            erster.Flush()
            Assert.ThrowsAny(Of IOException)(Function() New Sftp(Ordner, "sftp.vendor.example", konto(0), konto(1), 22).DownloadFile("/resources/FotoVerwalterUpdate/FotoVerwalter Startform.exe", ziel))
            Assert.Equal(3L, New FileInfo(ziel).Length)
        End Using
    End Sub

    Public Overrides Sub Dispose()
        ' Resets the network flag that the constructor set.
        blNetzwerkverbindung = False
        MyBase.Dispose()
    End Sub
End Class
