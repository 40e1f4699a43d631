Imports System.IO

Public Class Modul1Tests

    ''' <summary>
    ''' Covers date formats joined by underscores, hyphens and spaces, plus a name with no date,
    ''' which yields Date.MinValue, 0001-01-01.
    ''' </summary>
    <Theory>
    <InlineData("20190715_123456.jpg", "2019-07-15")>
    <InlineData("IMG_20180102_1234.jpg", "2018-01-02")>
    <InlineData("Urlaub 2017_08_09.jpg", "2017-08-09")>
    <InlineData("IMG-20160304-WA0001.jpg", "2016-03-04")>
    <InlineData("Strand am Meer.jpg", "0001-01-01")>
    Public Sub Datum_aus_Fotonamen_liest_jede_Namensform(name As String, erwartet As String)
        ' The invariant culture makes the ISO strings parse the same on every system.
        Assert.Equal(Date.Parse(erwartet, Globalization.CultureInfo.InvariantCulture), Datum_aus_Fotonamen_auslesen(name))
    End Sub

    <Fact>
    Public Sub EXIF_Aufnahmedatum_und_Hersteller_werden_gelesen()
        Dim ordner = Neuer_Ordner()
        Dim mit = Testbild(ordner & "mit.jpg", Color.Red, "-DateTimeOriginal=2019:07:15 10:20:30", "-Make=Testkamera")
        Dim ohne = Testbild(ordner & "ohne.jpg", Color.Red, "-Model=X")
        Using a = Image.FromFile(mit), b = Image.FromFile(ohne)
            ' &H9003 is the EXIF tag DateTimeOriginal and &H10F is Make. The image "ohne" has
            ' neither, so the given default and Nothing come back.
            Assert.Equal(#2019-07-15 10:20:30#, GetPropertyDate(a, &H9003, Nothing))
            Assert.Equal("Testkamera", GetPropertyString(a, &H10F))
            Assert.Equal(#2000-01-01#, GetPropertyDate(b, &H9003, #2000-01-01#))
            Assert.Null(GetPropertyString(b, &H10F))
        End Using
        Directory.Delete(ordner, True)
    End Sub

    <Fact>
    Public Sub Encrypt_und_Decrypt_geben_den_Text_zurück()
        ' So speichert Fb_erste_Verbindung die Verbindung (NETCn) in der Registry.
        Dim text = "data source=localhost;port number=3050;initial catalog=/tmp/ä/FOTO.FDB;user id=SYSDBA;password=masterkey;charset=NONE;connection lifetime=15;pooling=True;min pool size=0;max pool size=10;packet size=8192;server type=Default"
        Dim a = Encrypt(text), b = Encrypt(text)
        ' Encrypting the same text twice gives different results, yet both decrypt to it.
        Assert.NotEqual(a, b)
        Assert.Equal(text, Decrypt(a))
        Assert.Equal(text, Decrypt(b))
        ' Input that is not Base64 yields Nothing instead of throwing.
        Assert.Null(Decrypt("kein Base64!"))
    End Sub
End Class

Public Class DatenbankTests
    Inherits MitDatenbank

    <Fact>
    Public Sub Dupletten_werden_gekennzeichnet_und_gelöscht()
        ' Only B matches A in both image data and group, so exactly one duplicate is expected, and
        ' A is the one marked.
        Foto_speichern("Reise", "Rom", "A", #2019-07-15 10:00#, Color.Red)
        Foto_speichern("Reise", "Rom", "B", #2019-07-16 10:00#, Color.Red)      ' gleiche Bilddaten und Gruppe: Duplikat von A
        Foto_speichern("Reise", "Paris", "C", #2019-07-15 10:00#, Color.Red)    ' andere Gruppe
        Foto_speichern("Reise", "Rom", "D", #2019-07-15 10:00#, Color.Blue)     ' andere Bilddaten

        Assert.Equal(1, Dupletten_kennzeichnen())
        Assert.Equal(1, Anzahl("DOPPELTE = 1 AND FOTO_NAME = 'A'"))

        Dim texte = Mit_Meldungen(Sub() Dupletten_löschen())
        Assert.Equal({"Es wurden 1 Duplikate gelöscht"}, texte)
        Assert.Equal(0, Anzahl("FOTO_NAME = 'A'"))
        ' Three photos remain, and marking again finds no further duplicates.
        Assert.Equal(3, Anzahl("1 = 1"))
        Assert.Equal(0, Dupletten_kennzeichnen())
    End Sub

    <Fact>
    Public Sub Backup_schreibt_die_Sicherungsdatei_und_löscht_ältere()
        Foto_speichern("Reise", "Rom", "A", #2019-07-15 10:00#, Color.Red)
        Dim heute = "FV_BACKUP_" & Date.Now.ToString("yyyyMMdd") & ".fbk"
        ' Der Firebird-Nutzer muss in die Zielordner schreiben dürfen.
        Dim standard = Neuer_Ordner(Ordner & "Standard/"), anderer = Neuer_Ordner(Ordner & "Anderer/")
        Neuer_Ordner(standard & "Backups/")
        File.WriteAllText(standard & "Backups/FV_BACKUP_20000101.fbk", "alt")

        ' Without the flag, the backup goes into a Backups subfolder, older FV_BACKUP files there
        ' are removed, and a RestoreSource folder is created. With the flag, the file is written
        ' directly into the given folder.
        Assert.StartsWith("Die Datensicherung wurde erfolgreich ausgeführt", Backup(standard.TrimEnd("/"c), False))
        Assert.Equal({heute}, Directory.GetFiles(standard & "Backups").Select(Function(d) Path.GetFileName(d)))
        Assert.True(Directory.Exists(standard & "RestoreSource"))

        Assert.StartsWith("Die Datensicherung wurde erfolgreich ausgeführt", Backup(anderer.TrimEnd("/"c), True))
        Assert.Equal({heute}, Directory.GetFiles(anderer).Select(Function(d) Path.GetFileName(d)))
    End Sub

    <Fact>
    Public Sub Restore_spielt_die_Sicherung_aus_RestoreSource_zurück()
        Foto_speichern("Reise", "Rom", "A", #2019-07-15 10:00#, Color.Red)
        Dim quelle = Neuer_Ordner(Neuer_Ordner(Neuer_Ordner(Ordner & "Resources/") & "Datensicherung/") & "RestoreSource/")
        Dim sicherung = Neuer_Ordner(Ordner & "Sicherung/")
        Backup(sicherung.TrimEnd("/"c), True)
        File.Copy(Directory.GetFiles(sicherung).Single, quelle & "FV_BACKUP_20240101.fbk")
        Foto_speichern("Reise", "Rom", "B", #2019-07-16 10:00#, Color.Blue)
        ' wie beim Start: noch keine Verbindung zur Datenbank
        FbCn.Close()
        FirebirdSql.Data.FirebirdClient.FbConnection.ClearAllPools()

        ' Yes confirms the restore. Afterwards only A, saved before the backup, exists, and
        ' RestoreSource is empty.
        Assert.Equal("Die Datenrücksicherung war erfolgreich", Mit_Meldungen(Sub() Restore(), DialogResult.Yes).Last)
        Assert.Empty(Directory.GetFiles(quelle))
        Assert.True(Fb_erste_Verbindung())
        Assert.Equal(1, Anzahl("1 = 1"))
        Assert.Equal(1, Anzahl("FOTO_NAME = 'A'"))
    End Sub
End Class
