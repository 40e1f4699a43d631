' Finds photos whose image bytes are identical under a chosen folder and removes the surplus
' copies. Button1_Click collects image paths from the folder and from up to four levels of
' subfolders, renaming folders whose names contain a hyphen along the way. It loads each photo's
' bytes into the Firebird table TEMP_DUPL_EX; then Duplikate_löschen deletes every row whose bytes
' recur in a row with a higher ID, and Fotos_exportieren deletes those rows' files and writes each
' remaining photo back to its path. Photos that could not be loaded are listed in the file
' Duplikat_OutOfMemoryException and the application restarts; the form's Load sees that file, and
' the next click runs Fortführung_Migration_nach_Neustart, which adds the listed photos to the
' same table before the same removal and export.
Imports System.IO
Imports System.Text
Imports FirebirdSql.Data.FirebirdClient
Public Class frmDuplikatsuche
    ''' <summary>
    ''' Set by FrmHinweis_Load from the existence of the resume file; while True, a click on Button1
    ''' continues the interrupted run instead of asking for a folder.
    ''' </summary>
    Dim blFehlerbeseitigung As Boolean = False
    ''' <summary>
    ''' Filled only by Original_Fotos_löschen, with one key per parent folder; Fotos_exportieren
    ''' gives it a fresh table before each export.
    ''' </summary>
    Dim ht As Hashtable
    ''' <summary>
    ''' Paths of the rows that Duplikate_löschen removes; Fotos_exportieren deletes these files.
    ''' </summary>
    Dim dtDuplikate As DataTable
    ''' <summary>
    ''' Either resumes a run interrupted by a restart, or runs the whole pass: pick folder, collect
    ''' paths, store bytes, remove duplicates, export. The DataTable and database state are shared
    ''' with Duplikate_löschen and Fotos_exportieren through module-level objects.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If blFehlerbeseitigung = True Then
            Call Fortführung_Migration_nach_Neustart()
            Exit Sub
        End If

        Dim pfad As String = ""
        Dim Speicherort As DirectoryInfo = Nothing
        Dim i As Integer = 0
        Dim lstImport As List(Of String)
        lstImport = New List(Of String)
        lstOutOfMemoryException = New List(Of String)
        ' The button stays disabled for the run; each exit that keeps the form open enables it
        ' again, but the restart path does not need to.
        sender.enabled = False
        Dim strNewPath As String = ""
        Dim ordner As New FolderBrowserDialog With {
            .Description = "Bitte Speicherpfad wählen...",
            .ShowNewFolderButton = True,
            .SelectedPath = strStartPath
        }

        If ordner.ShowDialog() = DialogResult.OK Then
            strNewPath = ordner.SelectedPath

            ' Only the last segment is renamed: C:\Bilder\Urlaub-2 becomes C:\Bilder\Urlaub_2 and
            ' strNewPath is rebuilt to match. If the rename throws, the reassignment is skipped,
            ' so strNewPath keeps the old name.
            If strNewPath.Trim.Contains("-") = True Then
                Try
                    Dim strTeil As String
                    strTeil = Path.GetFileName(strNewPath)
                    Dim strPart As String = strTeil.Replace("-", "_")
                    My.Computer.FileSystem.RenameDirectory(strNewPath, strPart)
                    strNewPath = My.Computer.FileSystem.GetParentPath(strNewPath) & "\" & strPart

                Catch ex As Exception
                End Try
            End If


            Speicherort = New DirectoryInfo(strNewPath)
            If Speicherort.GetFiles.Count > 0 Then
                For Each Datei In Speicherort.GetFiles
                    Dim strDateiEndung As String
                    ' The extension is everything after the last dot, lowercased: for Strand.JPG,
                    ' LastIndexOf gives 6 and the result is "jpg". A name without a dot gives -1 +
                    ' 1 = 0, so the whole name is compared with the list.
                    strDateiEndung = Datei.Name.ToLower.Substring(Datei.Name.LastIndexOf(".") + 1).Trim
                    Select Case strDateiEndung
                        Case "jpg", "bmp", "jpeg", "emf", "exif", "gif", "icon", "png", "tiff", "wmf"
                            ' Each entry carries a trailing vbCrLf, which the Trim at the start of
                            ' the store loop removes again.
                            lstImport.Add(strNewPath & "\" & Datei.Name & vbCrLf)
                            lblHw.Text = strNewPath & "\" & Datei.Name
                            lblHw.Refresh()
                    End Select
                Next
            End If
            ' This block and the three nested ones below reach folders one to four levels beneath
            ' the chosen folder; files in deeper folders are not collected.
            Dim directories As List(Of String) = New List(Of String)(System.IO.Directory.EnumerateDirectories(strNewPath))
            If directories.Count > 0 Then
                ' One Try covers the renames and all subfolder levels: the first exception ends the
                ' run with a message, before anything is stored or deleted.
                Try
                    'alle Ordner umbenennen, die einen Bindestrich enthalten
                    For Each DirectoryName In directories
                        ' Renames a hyphenated folder to its underscore form before the folder
                        ' list is read again, so the loop below walks the new names.
                        If Path.GetFileName(DirectoryName).Contains("-") Then
                            Dim strTeil As String
                            strTeil = Path.GetFileName(DirectoryName)
                            Dim strPart As String = strTeil.Replace("-", "_")
                            My.Computer.FileSystem.RenameDirectory(DirectoryName, strPart)
                        End If
                    Next

                    ' Enumerated again because the names read before the renames may no longer
                    ' exist.
                    directories = New List(Of String)(System.IO.Directory.EnumerateDirectories(strNewPath))
                    For Each DirectoryName In directories
                        Speicherort = New DirectoryInfo(DirectoryName)
                        If Speicherort.GetFiles.Count > 0 Then
                            For Each Datei In Speicherort.GetFiles
                                Dim strDateiEndung As String
                                strDateiEndung = Datei.Name.ToLower.Substring(Datei.Name.LastIndexOf(".") + 1).Trim
                                Select Case strDateiEndung
                                    Case "jpg", "bmp", "jpeg", "emf", "exif", "gif", "icon", "png", "tiff", "wmf"
                                        lstImport.Add(DirectoryName & "\" & Datei.Name & vbCrLf)
                                        lblHw.Text = DirectoryName & "\" & Datei.Name
                                        lblHw.Refresh()
                                End Select
                            Next
                        End If
                        Dim directories_lvl_1 As List(Of String) = New List(Of String)(System.IO.Directory.EnumerateDirectories(DirectoryName))
                        If directories_lvl_1.Count > 0 Then
                            'alle Ordner umbenennen, die einen Bindestrich enthalten
                            For Each subDirectoryName In directories_lvl_1
                                If Path.GetFileName(subDirectoryName).Contains("-") Then
                                    Dim strTeil As String
                                    strTeil = Path.GetFileName(subDirectoryName)
                                    Dim strPart As String = strTeil.Replace("-", "_")
                                    My.Computer.FileSystem.RenameDirectory(subDirectoryName, strPart)
                                End If
                            Next
                            directories_lvl_1 = New List(Of String)(System.IO.Directory.EnumerateDirectories(DirectoryName))
                            For Each subDirectoryName In directories_lvl_1
                                Speicherort = New DirectoryInfo(subDirectoryName)
                                If Speicherort.GetFiles.Count > 0 Then
                                    For Each Datei In Speicherort.GetFiles
                                        Dim strDateiEndung As String
                                        strDateiEndung = Datei.Name.ToLower.Substring(Datei.Name.LastIndexOf(".") + 1).Trim
                                        Select Case strDateiEndung
                                            Case "jpg", "bmp", "jpeg", "emf", "exif", "gif", "icon", "png", "tiff", "wmf"
                                                lstImport.Add(subDirectoryName & "\" & Datei.Name & vbCrLf)
                                                lblHw.Text = subDirectoryName & "\" & Datei.Name
                                                lblHw.Refresh()
                                        End Select
                                    Next
                                End If
                                Dim directories_lvl_2 As List(Of String) = New List(Of String)(System.IO.Directory.EnumerateDirectories(subDirectoryName))
                                If directories_lvl_2.Count > 0 Then
                                    'alle Ordner umbenennen, die einen Bindestrich enthalten
                                    For Each subsubDirectoryName In directories_lvl_2
                                        If Path.GetFileName(subsubDirectoryName).Contains("-") Then
                                            Dim strTeil As String
                                            strTeil = Path.GetFileName(subsubDirectoryName)
                                            Dim strPart As String = strTeil.Replace("-", "_")
                                            My.Computer.FileSystem.RenameDirectory(subsubDirectoryName, strPart)
                                        End If
                                    Next
                                    directories_lvl_2 = New List(Of String)(System.IO.Directory.EnumerateDirectories(subDirectoryName))
                                    For Each subsubDirectoryName In directories_lvl_2
                                        Speicherort = New DirectoryInfo(subsubDirectoryName)
                                        If Speicherort.GetFiles.Count > 0 Then
                                            For Each Datei In Speicherort.GetFiles
                                                Dim strDateiEndung As String
                                                strDateiEndung = Datei.Name.ToLower.Substring(Datei.Name.LastIndexOf(".") + 1).Trim
                                                Select Case strDateiEndung
                                                    Case "jpg", "bmp", "jpeg", "emf", "exif", "gif", "icon", "png", "tiff", "wmf"
                                                        lstImport.Add(subsubDirectoryName & "\" & Datei.Name & vbCrLf)
                                                        lblHw.Text = subsubDirectoryName & "\" & Datei.Name
                                                        lblHw.Refresh()
                                                End Select
                                            Next
                                        End If
                                        Dim directories_lvl_3 As List(Of String) = New List(Of String)(System.IO.Directory.EnumerateDirectories(subsubDirectoryName))
                                        If directories_lvl_3.Count > 0 Then
                                            'alle Ordner umbenennen, die einen Bindestrich enthalten
                                            For Each subsubsubDirectoryName In directories_lvl_3
                                                If Path.GetFileName(subsubsubDirectoryName).Contains("-") Then
                                                    Dim strTeil As String
                                                    strTeil = Path.GetFileName(subsubsubDirectoryName)
                                                    Dim strPart As String = strTeil.Replace("-", "_")
                                                    My.Computer.FileSystem.RenameDirectory(subsubsubDirectoryName, strPart)
                                                End If
                                            Next
                                            directories_lvl_3 = New List(Of String)(System.IO.Directory.EnumerateDirectories(subsubDirectoryName))
                                            For Each subsubsubDirectoryName In directories_lvl_3
                                                Speicherort = New DirectoryInfo(subsubsubDirectoryName)
                                                If Speicherort.GetFiles.Count > 0 Then
                                                    For Each Datei In Speicherort.GetFiles
                                                        Dim strDateiEndung As String
                                                        strDateiEndung = Datei.Name.ToLower.Substring(Datei.Name.LastIndexOf(".") + 1).Trim
                                                        Select Case strDateiEndung
                                                            Case "jpg", "bmp", "jpeg", "emf", "exif", "gif", "icon", "png", "tiff", "wmf"
                                                                lstImport.Add(subsubsubDirectoryName & "\" & Datei.Name & vbCrLf)
                                                                lblHw.Text = subsubsubDirectoryName & "\" & Datei.Name
                                                                lblHw.Refresh()
                                                        End Select
                                                    Next
                                                End If
                                            Next
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    Next
                Catch ex As Exception
                    MsgBox("Der Ordner [" & strNewPath & "] konnte nicht vollständig durchsucht werden:" & vbCrLf & ex.Message & vbCrLf & vbCrLf &
                           "Der Vorgang wird abgebrochen")
                    sender.enabled = True
                    Exit Sub
                End Try
            End If


            If lstImport.Count > 0 Then
                ' A run with more than 2000 photos stops here, before the table is touched or any
                ' file is changed.
                If lstImport.Count > 2000 Then
                    lblHw.Text = ""
                    lblHw.Refresh()
                    lblCounter.Text = ""
                    lblCounter.refresh()
                    MsgBox("Der Ordner mit Unterordnern enthält " & lstImport.Count & " Fotos" & vbCrLf &
                           "Der Vorgang wird abgebrochen, da der Arbeitsspeicher diese Datenmenge nicht verarbeiten kann" & vbCrLf & vbCrLf &
                           "Wähl einen Ordner mit weniger Fotos")
                    Button1.Enabled = True
                    lstImport = Nothing
                    Exit Sub
                Else
                    lblHw.Text = lstImport.Count & " Fotos wurden gefunden, Duplikate werden jetzt gesucht und entfernt"
                    lblHw.Refresh()
                    lblCounter.Text = ""
                    lblCounter.refresh()
                    ' Blocks the UI thread for three seconds so the count stays readable before
                    ' the store loop overwrites the label.
                    Threading.Thread.Sleep(3000)
                End If

                'Datenbanktable TEMP_DUPL_EX leeren
                sql = "SELECT DUPLETTE FROM TEMP_DUPL_EX"
                ' Running the SELECT probes whether TEMP_DUPL_EX exists with a DUPLETTE column; if
                ' it throws, the table is dropped and created anew.
                Fbcmd = New FbCommand(sql, FbCn)
                Try
                    Fbcmd.ExecuteNonQuery()
                    ' Emptied so that only the photos of this run are compared; the resume path
                    ' does not empty it, which keeps the rows stored before a restart.
                    sql = "DELETE FROM TEMP_DUPL_EX"
                    Fbcmd = New FbCommand(sql, FbCn)
                    Try
                        Fbcmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                Catch ex As Exception
                    Call TBL_DUPLIKAT_BEREINIGUNG_erstellen()
                End Try

                ' Any exception not handled inside one photo is swallowed by the outer Try, so the
                ' loop always goes on with the next path.
                For i = 0 To lstImport.Count - 1
                    Try
                        pfad = lstImport(i).Trim
                    Catch ex As Exception
                        'kein Foto
                    End Try
                    Try
                        Dim img As Byte() = Foto_in_Array_umwandeln(pfad)
                        ' A Nothing result from the byte conversion counts as an out-of-memory
                        ' case; the path is kept for the run after the restart.
                        If img Is Nothing Then
                            lstOutOfMemoryException.Add(pfad)
                            lblHw.Text = "Ungenügend Arbeitsspeicher, Daten werden gesammelt und später verarbeitet"
                            lblHw.Refresh()
                        Else
                            ' The stored path has each apostrophe turned into an underscore, for
                            ' example Annas 'Bild'.jpg is stored as Annas _Bild_.jpg;
                            ' Fotos_exportieren later reads this stored form.
                            If pfad.Trim.Contains("'") = True Then
                                pfad = pfad.Trim.Replace("'", "_")
                            End If
                            Dim Fbcmd2 = New FbCommand("INSERT INTO TEMP_DUPL_EX (PFAD,IMG_DATA) VALUES (@Pfad,@Photo)", FbCn)
                            Fbcmd2.Parameters.AddWithValue("@Pfad", pfad.Trim)
                            Try
                                Fbcmd2.Parameters.Add("@Photo", FbDbType.Binary, img.Length).Value = img
                            Catch ex As Exception
                            End Try
                            ' Only OutOfMemoryException sends the path to the restart list; any
                            ' other failure of the insert reaches the outer Catch, so that photo
                            ' is neither stored nor listed.
                            Try
                                Fbcmd2.ExecuteNonQuery()
                                Try
                                    lblHw.Text = "Fotomigration:" & pfad
                                    lblHw.Refresh()
                                    img = Nothing
                                Catch ex As Exception
                                End Try
                            Catch ex As OutOfMemoryException
                                lstOutOfMemoryException.Add(pfad)
                            End Try
                        End If
                        Try
                            ' Shows progress such as 5/120, since i is zero-based.
                            lblCounter.Text = i + 1 & "/" & lstImport.Count
                            lblCounter.Refresh()
                        Catch ex As Exception

                        End Try
                    Catch ex As Exception
                    End Try
                Next

                'bei OutOfMemoryException neu starten
                If lstOutOfMemoryException.Count > 0 Then
                    ' File.Create replaces any list left from an earlier run, so the file holds
                    ' only this run's failures.
                    Dim fsOut As FileStream = Nothing
                    Try
                        fsOut = File.Create(strStartPath & "Duplikat_OutOfMemoryException")
                    Catch ex As Exception
                    End Try
                    ' One path per line. The resume splits on vbCrLf, so WriteLine ends each line
                    ' with vbCrLf also where the system's line end is vbLf.
                    Dim sw As New StreamWriter(fsOut) With {.NewLine = vbCrLf}
                    Try
                        For i = 0 To lstOutOfMemoryException.Count - 1
                            sw.WriteLine(lstOutOfMemoryException(i))
                        Next
                    Catch ex As Exception
                    End Try
                    sw.Close()
                    MsgBox("Bedingt durch ungenügenden Arbeitsspeicher wurden " & lstOutOfMemoryException.Count & " Fotos noch nicht verarbeitet" & vbCrLf & vbCrLf &
                           "FotoVerwalter wird neu gestartet, öffne den Duplikatfinder erneut und klicke auf [Start]")
                    ' The new instance finds the file on Load and sets blFehlerbeseitigung; End
                    ' then stops this process at once, so nothing below runs here.
                    Application.Restart()
                    End
                End If

                ' False means nothing was removed, so the export and its deleting of files are
                ' skipped and the files stay as they are.
                If Duplikate_löschen() = False Then
                    lblHw.Text = ""
                    lblHw.Refresh()
                    lblCounter.Text = ""
                    lblCounter.refresh()
                    Button1.Enabled = True
                    Exit Sub
                End If
                ' Runs only after at least one duplicate row was removed and its path recorded in
                ' dtDuplikate.
                Fotos_exportieren()
            Else
                MsgBox("Der ausgewählte Ordner [" & strNewPath & "] enthält - mit Unterordnern - keine Fotos")
            End If
            lblHw.Text = ""
            lblHw.Refresh()
            lblCounter.Text = ""
            lblCounter.refresh()
        End If
        sender.enabled = True
    End Sub

    ''' <summary>
    ''' Reads the paths left in the resume file, stores each one's bytes in TEMP_DUPL_EX next to the
    ''' rows kept from before the restart, and shrinks the file after each stored photo. It restarts
    ''' again while any line remains; otherwise it deletes the file and runs the same removal and
    ''' export as a fresh run.
    ''' </summary>
    Private Sub Fortführung_Migration_nach_Neustart()
        Dim pfad As String = ""

        Dim sr As StreamReader

        Dim content As String = ""
        Dim lines As String() = Nothing
        Dim pfadSplit As String() = Nothing
        Dim strTemp As String = ""
        Dim img As Byte() = Nothing
        Dim Fbcmd As FbCommand = Nothing
        Try
            ' Without the resume file there is nothing to continue, and the method returns without
            ' touching the table.
            sr = New StreamReader(strStartPath & "Duplikat_OutOfMemoryException")
        Catch ex As Exception
            Exit Sub
        End Try
        lstOutOfMemoryException = New List(Of String)
        Try
            content = sr.ReadToEnd()
            ' Trim together with RemoveEmptyEntries drops blank lines and the final line end, so a
            ' file holding only line ends gives no paths.
            lines = content.Trim.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
            If lines.Length > 0 Then
                For i = 0 To lines.Length - 1
                    lstOutOfMemoryException.Add(lines(i))
                Next
            End If
            sr.Close()
        Catch ex As Exception
        End Try
        For i = 0 To lstOutOfMemoryException.Count - 1
            Try
                ' A path with fewer than two segments makes the index below throw; Exit For then
                ' ends the loop for all remaining paths, not just this one.
                pfadSplit = lstOutOfMemoryException(i).Split(New String() {"\"}, StringSplitOptions.RemoveEmptyEntries)
                strTemp = pfadSplit(pfadSplit.Length - 2) & "\" & pfadSplit(pfadSplit.Length - 1)
                pfad = lstOutOfMemoryException(i)
            Catch ex As Exception
                Exit For 'kein Foto
            End Try
            ' On Nothing the line stays in the file, so it counts toward the remaining total
            ' checked after the loop.
            img = Foto_in_Array_umwandeln(pfad)
            If img Is Nothing Then
                GoTo nextDatei
            Else
                If pfad.Trim.Contains("'") = True Then
                    pfad = pfad.Trim.Replace("'", "_")
                End If
                Fbcmd = New FbCommand("INSERT INTO TEMP_DUPL_EX (PFAD,IMG_DATA) VALUES (@Pfad,@Photo)", FbCn)
                ' pfad may differ from the listed line here, because apostrophes have just been
                ' replaced.
                Fbcmd.Parameters.AddWithValue("@Pfad", pfad)
                Try
                    Fbcmd.Parameters.Add("@Photo", FbDbType.Binary, img.Length).Value = img
                Catch ex As Exception
                End Try
                Try
                    Fbcmd.ExecuteNonQuery()
                    lblHw.Text = "Fotomigration:" & pfad
                    lblHw.Refresh()
                    img = Nothing
                    ' Die Datei zeilenweise einlesen
                    Dim zeilen As String() = IO.File.ReadAllLines(strStartPath & "Duplikat_OutOfMemoryException")
                    Dim liste As New List(Of String)
                    liste.AddRange(zeilen)
                    ' Die folgende Zeile aus der Liste löschen
                    liste.Remove(lstOutOfMemoryException(i))
                    ' Listeninhalt als Zeilenarray auslesen
                    Dim neueZeilen As String() = liste.ToArray
                    ' Die verringerte Liste wieder in die Datei schreiben
                    Using sw As New IO.StreamWriter(strStartPath & "Duplikat_OutOfMemoryException")
                        ' Written without a final line end; the reads split on vbCrLf and drop
                        ' empty entries, so both forms are read the same way.
                        sw.Write(Join(neueZeilen, vbCrLf))
                    End Using
                Catch ex As OutOfMemoryException
                End Try
            End If
nextDatei:
            Try
                lblCounter.Text = i + 1 & "/" & lstOutOfMemoryException.Count
                lblCounter.Refresh()
            Catch ex As Exception
            End Try
        Next
        lblHw.Text = ""
        lblHw.Refresh()
        lblCounter.Text = ""
        lblCounter.refresh()

        'bei OutOfMemoryException neu starten
        Try
            ' Reads the file again to count the paths that could not be stored in this pass.
            sr = New StreamReader(strStartPath & "Duplikat_OutOfMemoryException")
            content = sr.ReadToEnd()
            lines = content.Trim.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
            sr.Close()
            ' With every path stored, deleting the file makes the next Load leave
            ' blFehlerbeseitigung False.
            If lines.Length = 0 Then
                My.Computer.FileSystem.DeleteFile(strStartPath & "Duplikat_OutOfMemoryException")
            Else
                MsgBox("Bedingt durch einen Arbeitsspeicher-Probleme wurden " & lines.Length & " Fotos noch nicht verarbeitet" & vbCrLf & vbCrLf &
                       "FotoVerwalter wird neu gestartet, öffne den Duplikatfinder erneut und klicke auf [Start]")
                Application.Restart()
                End
            End If
        Catch ex As Exception
            ' A failure while reading the file also leads to a restart, with the count from the
            ' last successful read.
            MsgBox("Bedingt durch einen Arbeitsspeicher-Probleme wurden " & lines.Length & " Fotos noch nicht verarbeitet" & vbCrLf & vbCrLf &
                   "FotoVerwalter wird neu gestartet, öffne den Duplikatfinder erneut und klicke auf [Start]")
            Application.Restart()
            End
        End Try

        ' Works on the whole table, including the rows stored before the restart, because this
        ' path never empties TEMP_DUPL_EX.
        If Duplikate_löschen() = False Then
            lblHw.Text = ""
            lblHw.Refresh()
            lblCounter.Text = ""
            lblCounter.refresh()
            Button1.Enabled = True
            Exit Sub
        End If

        Call Fotos_exportieren()
        Button1.Enabled = True
    End Sub

    ''' <summary>
    ''' Rebuilds TEMP_DUPL_EX from scratch; the drop discards any old rows, and its failure on a
    ''' missing table is ignored.
    ''' </summary>
    Private Sub TBL_DUPLIKAT_BEREINIGUNG_erstellen()
        ' An unqualified Name inside the form resolves to the form's own Name property, so the
        ' form takes the table name, which the SQL below reads back.
        Name = "TEMP_DUPL_EX"
        col1 = "PFAD"
        col2 = "IMG_DATA"
        col3 = "DUPLETTE"

        Fbcmd = New FbCommand
        With Fbcmd
            .Connection = FbCn
            .CommandText = "DROP TABLE " & Name
            Try
                .ExecuteNonQuery()
            Catch ex As Exception
            End Try
            sb = New StringBuilder
            sb.Append("CREATE TABLE " & Name & " (")
            ' ID is the primary key, PFAD holds the path as text, IMG_DATA the raw photo bytes,
            ' and DUPLETTE an integer that starts at 0.
            sb.Append("ID BIGINT NOT NULL , ")
            sb.Append(col1 & " BLOB SUB_TYPE TEXT,  ")
            sb.Append(col2 & " BLOB SUB_TYPE 0,  ")
            sb.Append(col3 & " INTEGER DEFAULT 0,  ")
            sb.Append("PRIMARY KEY (ID))")
            .CommandText = sb.ToString()
            Try
                .ExecuteNonQuery()
            Catch ex As Exception
            End Try
        End With
        ' The INSERTs in this form name only PFAD and IMG_DATA while ID is NOT NULL, so these
        ' three calls are what this form runs to give the table its ID setup, starting at 1.
        Call Generator_erstellen(Name, True)
        Call FbCREATE_Trigger(Name, True)
        Call Generator_Startwert_Setzen(Name, 1)

    End Sub

    ''' <summary>
    ''' Removes every row whose IMG_DATA equals that of a row with a higher ID, keeping the
    ''' highest-ID copy of each image. It records the removed paths in dtDuplikate for
    ''' Fotos_exportieren, and returns True only when the row count dropped.
    ''' </summary>
    Private Function Duplikate_löschen() As Boolean

        Dim intCountBefor As Integer = 0
        Dim intCountAfter As Integer = 0
        Dim intCountDel As Integer = 0

        'evtl. vorhandene exakte Duplikate löschen
        'Original zählen
        sql = "SELECT COUNT(ID) FROM TEMP_DUPL_EX"
        Fbcmd = New FbCommand(sql, FbCn)
        Try
            ' If the count fails, intCountBefor stays 0, so no drop can be measured and the
            ' function returns False.
            intCountBefor = Fbcmd.ExecuteScalar
        Catch ex As Exception
        End Try

        'Pfade der Duplikate merken, nur diese Dateien löscht der Export
        dtDuplikate = New DataTable
        ' With identical bytes in rows 4, 7 and 9, rows 4 and 7 match because a later row 9
        ' exists, while row 9 has no higher partner and is kept. This must run before the DELETE,
        ' because afterwards no removed row is left to select.
        FbDa = New FbDataAdapter("SELECT PFAD FROM TEMP_DUPL_EX WHERE EXISTS (SELECT ID FROM TEMP_DUPL_EX Dup WHERE (TEMP_DUPL_EX.IMG_DATA = Dup.IMG_DATA) AND (TEMP_DUPL_EX.ID < Dup.ID))", FbCn)
        Try
            FbDa.Fill(dtDuplikate)
        Catch ex As Exception
        End Try

        'Duplikate löschen
        sql = "DELETE FROM TEMP_DUPL_EX WHERE EXISTS (SELECT ID FROM TEMP_DUPL_EX Dup WHERE (TEMP_DUPL_EX.IMG_DATA = Dup.IMG_DATA) AND (TEMP_DUPL_EX.ID < Dup.ID));"
        ' Uses the same condition as the SELECT above, so the deleted rows are those whose paths
        ' were just recorded.
        Fbcmd = New FbCommand(sql, FbCn)
        Try
            Fbcmd.ExecuteNonQuery()
        Catch ex As Exception
        End Try

        'nicht-Duplikate zählen
        sql = "SELECT COUNT(ID) FROM TEMP_DUPL_EX"
        Fbcmd = New FbCommand(sql, FbCn)
        Try
            intCountAfter = Fbcmd.ExecuteScalar
        Catch ex As Exception
        End Try
        ' Guards against a negative difference, for example when the second count fails and
        ' intCountAfter stays 0.
        If intCountAfter < intCountBefor Then
            intCountDel = intCountBefor - intCountAfter
        End If

        ' Example: 120 rows before and 112 after gives 8 removed and True; 0 removed gives False.
        If intCountDel > 0 Then
            lblHw.Text = intCountDel & " Duplikate von " & intCountBefor & " Fotos gelöscht," & vbCrLf &
                         "anschließend werden die Unikate reproduziert"
            lblHw.Refresh()
            Threading.Thread.Sleep(3000)
            Return True
        Else
            lblHw.Text = "Der ausgewählte Ordner mit Unterordnern enthält keine Duplikate"
            lblHw.Refresh()
            Threading.Thread.Sleep(3000)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Loads the remaining rows, deletes the files recorded in dtDuplikate, then hands each stored
    ''' image, after clsBilddrehen, to Foto_Reproduzieren with its stored path.
    ''' </summary>
    Public Sub Fotos_exportieren()

        Dim Fotos As Array = Nothing

        Dim dt As New DataTable

        sql = "SELECT ID, PFAD FROM TEMP_DUPL_EX"
        FbDa = New FbDataAdapter(sql, FbCn)
        Try
            FbDa.Fill(dt)
        Catch ex As Exception
        End Try

        ' Nothing is left to export, and no file is deleted.
        If dt.Rows.Count = 0 Then
            Exit Sub
        End If

        'Zuerst die Duplikate löschen, falls der Zielordner schon existiert
        Dim pfad As String = dt.Rows(0)(1).ToString.Trim
        ' Only the files of the duplicates are deleted, in every folder; the other files stay,
        ' and each unique photo is written over its own file below.
        Dim Reproduzierung_Ordner As String = My.Computer.FileSystem.GetParentPath(pfad)
        ' Only the first row's parent folder decides here: if it does not exist, it is created and
        ' no duplicate file is deleted at all.
        If Not My.Computer.FileSystem.DirectoryExists(Reproduzierung_Ordner) Then
            My.Computer.FileSystem.CreateDirectory(Reproduzierung_Ordner)
        Else
            Try
                For Each zeile As DataRow In dtDuplikate.Rows
                    ' One Try covers the whole loop, so the first deletion that throws ends the
                    ' remaining deletions. DeletePermanently bypasses the recycle bin.
                    My.Computer.FileSystem.DeleteFile(zeile(0).ToString.Trim, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently, FileIO.UICancelOption.DoNothing)
                Next
            Catch ex As Exception
            End Try
        End If

        ' Reset for each export, so each folder key can be added again during this export.
        ht = New Hashtable
        For i = 0 To dt.Rows.Count - 1
            lblCounter.Text = i + 1 & "/" & dt.Rows.Count
            lblCounter.Refresh()
            ' The ID comes from the table's numeric ID column, read into dt above.
            sql = "SELECT IMG_DATA FROM TEMP_DUPL_EX WHERE ID = " & dt.Rows(i)(0) & ""
            Fbcmd = New FbCommand(sql, FbCn)
            Try
                Fotos = Fbcmd.ExecuteScalar
            Catch ex As Exception
                ' Nothing is written for this row, and its file stays as it is.
                Fotos = Nothing
            End Try
            ' A row whose bytes give no image is skipped, and its file is left unchanged.
            imgOriginalbild = GetBmp(Fotos)
            If imgOriginalbild IsNot Nothing Then
                ' The Using disposes the image once Foto_Reproduzieren has returned.
                Using Original_Foto As Image = New clsBilddrehen(imgOriginalbild).BildGedreht
                    pfad = dt.Rows(i)(1).ToString.Trim
                    Foto_Reproduzieren(pfad, Original_Foto, False)
                    lblHw.Text = "Fotoexport:" & pfad
                    lblHw.Refresh()
                End Using
            End If
        Next

        lblHw.Text = ""
        lblHw.Refresh()
        lblCounter.Text = ""
        lblCounter.refresh()
    End Sub

    ''' <summary>
    ''' Moves the image files of strPfad's folder into a backup folder next to it. Because ht.Add
    ''' throws for a folder already added, the outer Try ends the call silently, so each folder is
    ''' handled once per ht table.
    ''' </summary>
    Private Sub Original_Fotos_löschen(ByVal strPfad As String)
        Try
            Dim strOrdner As String = My.Computer.FileSystem.GetParentPath(strPfad)
            ht.Add(strOrdner, 1)
            ' Joined without a separator, so C:\Fotos\Urlaub gives the sibling folder
            ' C:\Fotos\Urlaub++SicherungOriginaleMitDuplikaten.
            Dim strSicherungOriginale As String = strOrdner & "++SicherungOriginaleMitDuplikaten"
            If Not My.Computer.FileSystem.DirectoryExists(strSicherungOriginale) Then
                My.Computer.FileSystem.CreateDirectory(strSicherungOriginale)
            End If
            lblHw.Text = "Die Originalfotos im Pfad [" & strSicherungOriginale & "] werden jetzt gelöscht"
            lblHw.Refresh()
            Dim Ordner As New DirectoryInfo(strOrdner)
            ' The files are moved, not deleted; a file that cannot be moved stays in place and the
            ' loop goes on.
            For Each Datei In Ordner.GetFiles
                Dim strDateiEndung As String
                strDateiEndung = Datei.Name.ToLower.Substring(Datei.Name.LastIndexOf(".") + 1).Trim
                Select Case strDateiEndung
                    Case "jpg", "bmp", "jpeg", "emf", "exif", "gif", "icon", "png", "tiff", "wmf"
                        Try
                            My.Computer.FileSystem.MoveFile(Datei.FullName, strSicherungOriginale & "\" & Datei.Name)
                        Catch ex As Exception
                        End Try
                End Select
            Next

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Applies the shared background colour and white label text, then detects whether a resume
    ''' file from an interrupted run exists.
    ''' </summary>
    Private Sub FrmHinweis_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BackColor = clrHintergrund
        For Each ctr As Control In Controls
            If TypeOf ctr Is Label Then
                ctr.ForeColor = Color.White
            End If
        Next

        ' The file exists only between a restart and a resume that has stored every listed path.
        If My.Computer.FileSystem.FileExists(strStartPath & "Duplikat_OutOfMemoryException") = True Then
            blFehlerbeseitigung = True
        Else
            blFehlerbeseitigung = False
        End If

    End Sub

End Class
