Imports System.IO
Imports System.Text

''' <summary>
''' Reads metadata from the selected photos of a folder and stores each as a new FOTO record under
''' the chosen category and group.
''' </summary>
Public Class frmImport

    ''' <summary>
    ''' Kept in the same order as LbxFotos, whose selected indexes address it.
    ''' </summary>
    Private lstFotos As New List(Of String)

    Private Sub frmImport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BackColor = clrHintergrund
        For Each ctr As Control In Controls
            If TypeOf ctr Is Label Then ctr.ForeColor = Color.White
        Next
        ' The arguments are FOTO column names; GRUPPE_2 is the column that frmNeueGruppe updates.
        Combobox_Items_laden("GRUPPE_1", CbxKategorie)
        Combobox_Items_laden("GRUPPE_2", CbxGruppe)
    End Sub

    ''' <summary>
    ''' Das Hauptfenster behält diese Instanz und zeigt sie wieder, deshalb wird das Fenster nur verborgen.
    ''' </summary>
    Private Sub frmImport_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
            FrmHauptfenster.Show()
        End If
    End Sub

    Private Sub BtnZurück_Click(sender As Object, e As EventArgs) Handles BtnZurück.Click
        Me.Hide()
        FrmHauptfenster.Show()
    End Sub

    Private Sub BtnOrdner_Click(sender As Object, e As EventArgs) Handles BtnOrdner.Click
        Dim strOrdner As String = Fotoordner_wählen()
        If strOrdner = "" Then Exit Sub
        LblPfad.Text = strOrdner
        lstFotos = Fotos_im_Ordner(strOrdner, LbxFotos)
        'Die Gruppe heißt zunächst wie der Ordner
        CbxGruppe.Text = New DirectoryInfo(strOrdner).Name
        BtnImportieren.Enabled = lstFotos.Count > 0
    End Sub

    'Text als SQL-Parameterwert: getrimmt, Nothing (NULL) wenn leer
    Private Function Sql_Text(strText As String) As String
        ' "  " becomes Nothing and " Rom " becomes "Rom", so blank entries are stored as NULL
        ' rather than as spaces.
        If strText Is Nothing OrElse strText.Trim.Length = 0 Then Return Nothing
        Return strText.Trim
    End Function

    Private Sub BtnImportieren_Click(sender As Object, e As EventArgs) Handles BtnImportieren.Click

        'Kategorie und Gruppe sind Pflicht
        For Each cbx As ComboBox In {CbxKategorie, CbxGruppe}
            ' Checked before any photo is touched. The first empty box gets the focus.
            If cbx.Text.Trim.Length = 0 Then
                MsgBox("Eingabe fehlt")
                cbx.Select()
                cbx.Focus()
                Exit Sub
            End If
        Next

        Dim strKategorie As String = Sql_Text(CbxKategorie.Text)
        Dim strGruppe As String = Sql_Text(CbxGruppe.Text)
        Dim intImportiert As Integer = 0
        Dim intÜbersprungen As Integer = 0
        Dim intVerschoben As Integer = 0
        ' Starts at -1 and is handed to Verhalten_ohne_Datum for each photo that has no date.
        Dim intFürAlle As Integer = -1

        Me.Cursor = Cursors.WaitCursor
        For Each i As Integer In Ausgewählte_Indizes(LbxFotos)
            Dim strFoto As String = lstFotos(i)
            Dim dtAufnahme As Date = Nothing
            Dim strGerät As String = Nothing
            Dim strKamera As String = Nothing
            Dim strSchlagwörter As String = Nothing

            'Metadaten auslesen: Aufnahmedatum, Hersteller, Modell, Schlagwörter
            Try
                ' Using releases the image, and with it the file, before the photo may be moved or
                ' saved. A file that cannot be read as an image counts as skipped.
                Using img As Image = Image.FromFile(strFoto)
                    dtAufnahme = GetPropertyDate(img, &H9003, Nothing)
                    strGerät = GetPropertyString(img, &H10F)
                    strKamera = GetPropertyString(img, &H110)
                    ' GetPropertyItem throws for an absent tag, hence the lookup in PropertyIdList
                    ' first. The value is decoded as UTF-16 with its trailing NUL characters
                    ' removed.
                    If Array.IndexOf(img.PropertyIdList, CInt(EXIFProperty.Keywords)) > -1 Then
                        strSchlagwörter = Encoding.Unicode.GetString(img.GetPropertyItem(EXIFProperty.Keywords).Value).TrimEnd(Chr(0))
                    End If
                End Using
            Catch ex As Exception
                intÜbersprungen += 1
                Continue For
            End Try

            ' Used only when the metadata gives no date.
            If dtAufnahme = Nothing Then dtAufnahme = Datum_aus_Fotonamen_auslesen(Path.GetFileName(strFoto))

            Dim blSpeicherdatum As Boolean = False
            If dtAufnahme = Nothing Then
                ' -1 aborts the whole run, 0 moves the photo to Nachbearbeitung, 1 falls back to
                ' the file's last write time, and any other result skips the photo.
                Select Case Verhalten_ohne_Datum(strFoto, 0, intFürAlle)
                    Case -1
                        Exit For
                    Case 0
                        If In_Nachbearbeitung_verschieben(strFoto) Then intVerschoben += 1 Else intÜbersprungen += 1
                        Continue For
                    Case 1
                        dtAufnahme = File.GetLastWriteTime(strFoto)
                        blSpeicherdatum = True
                    Case Else
                        intÜbersprungen += 1
                        Continue For
                End Select
            End If

            ' Invariant culture keeps the text independent of the user's regional settings.
            Dim strDatum As String = dtAufnahme.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
            Dim strName As String = Sql_Text(Path.GetFileNameWithoutExtension(strFoto))
            Dim blGespeichert As Boolean
            ' A date taken from the file system is stored through its own routine, separately from
            ' a real capture date.
            If blSpeicherdatum Then
                blGespeichert = Bild_erstmalig_speichern_Speicherdatum(strFoto, strKategorie, strGruppe, strName, dtAufnahme.Year, strDatum,
                                                                       Sql_Text(strGerät), Sql_Text(strKamera), Sql_Text(strSchlagwörter))
            Else
                blGespeichert = Bild_erstmalig_speichern_Aufnahmedatum(strFoto, strKategorie, strGruppe, strName, dtAufnahme.Year, strDatum,
                                                                       Sql_Text(strGerät), Sql_Text(strKamera), Sql_Text(strSchlagwörter))
            End If
            If blGespeichert Then intImportiert += 1 Else intÜbersprungen += 1
        Next

        ' Runs once after the loop, including after an abort by Exit For, so photos imported
        ' before the abort are still checked.
        Dupletten_kennzeichnen()
        lstFotos = Fotos_im_Ordner(LblPfad.Text, LbxFotos)
        Me.Cursor = Cursors.Default
        MsgBox("Es wurden " & intImportiert & " Fotos importiert, " & intÜbersprungen & " übersprungen und " &
               intVerschoben & " in den Ordner Nachbearbeitung verschoben")

    End Sub

End Class
