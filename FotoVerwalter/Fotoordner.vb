Imports System.IO

''' <summary>
''' Gemeinsame Teile der Fenster frmImport, frmUmbenennen und frmDateitypKonvertieren.
''' </summary>
Module Fotoordner

    'Ordner wählen; der Dialog beginnt beim zuletzt gewählten Pfad und merkt sich den neuen. Leer bei Abbruch
    Public Function Fotoordner_wählen() As String
        Dim ordner As New FolderBrowserDialog With {
            .Description = "Bitte Fotoordner wählen...",
            .ShowNewFolderButton = False,
            .SelectedPath = If(strLetzterPfad = "", strStartPath, strLetzterPfad)
        }
        If ordner.ShowDialog() <> DialogResult.OK Then Return ""
        strLetzterPfad = ordner.SelectedPath
        Return strLetzterPfad
    End Function

    'Die Fotos eines Ordners (Endungen wie in der Duplikatsuche) in die Listbox eintragen und als Pfadliste zurückgeben
    Public Function Fotos_im_Ordner(strOrdner As String, lbx As ListBox) As List(Of String)
        Dim lstFotos As New List(Of String)
        Try
            For Each Datei In New DirectoryInfo(strOrdner).GetFiles
                Select Case Datei.Name.ToLower.Substring(Datei.Name.LastIndexOf(".") + 1).Trim
                    Case "jpg", "bmp", "jpeg", "emf", "exif", "gif", "icon", "png", "tiff", "wmf"
                        lstFotos.Add(Datei.FullName)
                End Select
            Next
        Catch ex As Exception
        End Try
        lstFotos.Sort()
        lbx.Items.Clear()
        For Each strFoto As String In lstFotos
            lbx.Items.Add(Path.GetFileName(strFoto))
        Next
        Return lstFotos
    End Function

    'Indizes der gewählten Fotos; ist keins gewählt, gelten alle
    Public Function Ausgewählte_Indizes(lbx As ListBox) As List(Of Integer)
        Dim lstIndizes As New List(Of Integer)
        For i As Integer = 0 To lbx.Items.Count - 1
            If lbx.SelectedIndices.Count = 0 OrElse lbx.SelectedIndices.Contains(i) Then lstIndizes.Add(i)
        Next
        Return lstIndizes
    End Function

    ''' <summary>
    ''' Fragt, was mit einem Foto ohne Aufnahmedatum geschehen soll: 0 = verschieben, 1 = Speicherdatum,
    ''' 2 = überspringen, -1 = Abbruch. Mit "für alle Konflikte übernehmen" gilt die Antwort über intFürAlle
    ''' ohne weitere Nachfrage für den Rest des Laufs (intFürAlle beginnt mit -1).
    ''' </summary>
    Public Function Verhalten_ohne_Datum(strFoto As String, intQuelle As Integer, ByRef intFürAlle As Integer) As Integer
        If intFürAlle >= 0 Then Return intFürAlle
        Using frmKeinDatum As New frmImportproblemKeinDatum(intQuelle)
            frmKeinDatum.Label2.Text = Path.GetFileName(strFoto)
            frmKeinDatum.ShowDialog()
            If frmKeinDatum._abbruch Then Return -1
            If frmKeinDatum._Übernehmen Then intFürAlle = frmKeinDatum._Verhalten
            Return frmKeinDatum._Verhalten
        End Using
    End Function

    'Foto in den Unterordner Nachbearbeitung seines Ordners verschieben
    Public Function In_Nachbearbeitung_verschieben(strFoto As String) As Boolean
        Dim strZiel As String = Path.GetDirectoryName(strFoto) & "\Nachbearbeitung"
        Try
            If Not My.Computer.FileSystem.DirectoryExists(strZiel) Then My.Computer.FileSystem.CreateDirectory(strZiel)
            My.Computer.FileSystem.MoveFile(strFoto, strZiel & "\" & Path.GetFileName(strFoto))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
