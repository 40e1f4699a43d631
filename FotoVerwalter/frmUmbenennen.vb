Imports System.IO

Public Class frmUmbenennen

    Private Sub frmUmbenennen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BackColor = clrHintergrund
        ' Only the form's direct children are checked, so labels inside containers keep their own
        ' colour.
        For Each ctr As Control In Controls
            If TypeOf ctr Is Label Then ctr.ForeColor = Color.White
        Next
    End Sub

    ''' <summary>
    ''' Das Hauptfenster setzt lstAlleBilder und lstIndexAusgewählteBilder vor dem Öffnen zurück;
    ''' dann beginnt das Fenster ohne Ordner.
    ''' </summary>
    Private Sub frmUmbenennen_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' VisibleChanged fires on both hide and show. The reset runs only when the form becomes
        ' visible and lstAlleBilder is Nothing.
        If Visible AndAlso lstAlleBilder Is Nothing Then
            LbxFotos.Items.Clear()
            LblPfad.Text = ""
            BtnUmbenennen.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Das Hauptfenster behält diese Instanz und zeigt sie wieder, deshalb wird das Fenster nur verborgen.
    ''' </summary>
    Private Sub frmUmbenennen_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only a close by the user is turned into a hide. Any other close reason, such as the
        ' application exiting, lets the form close normally.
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
        ' An empty string means no folder was chosen, so the current list and path stay as they
        ' are.
        If strOrdner = "" Then Exit Sub
        LblPfad.Text = strOrdner
        ' The shared lstAlleBilder holds the paths in list order. BtnUmbenennen_Click uses the
        ' ListBox indices as positions in this list.
        lstAlleBilder = Fotos_im_Ordner(strOrdner, LbxFotos)
        BtnUmbenennen.Enabled = lstAlleBilder.Count > 0
    End Sub

    'Die gewählten Fotos nach dem Aufnahmedatum in yyyyMMdd_HHmmss umbenennen; ein vergebener Name bekommt _1, _2 ...
    Private Sub BtnUmbenennen_Click(sender As Object, e As EventArgs) Handles BtnUmbenennen.Click
        Dim intUmbenannt As Integer = 0
        Dim intÜbersprungen As Integer = 0
        Dim intVerschoben As Integer = 0
        ' Starts at -1 on each click and is passed to Verhalten_ohne_Datum for every photo without
        ' a capture date.
        Dim intFürAlle As Integer = -1

        lstIndexAusgewählteBilder = Ausgewählte_Indizes(LbxFotos)
        Me.Cursor = Cursors.WaitCursor
        For Each i As Integer In lstIndexAusgewählteBilder
            Dim strFoto As String = lstAlleBilder(i)
            Dim dtAufnahme As Date = Nothing
            Try
                ' Disposing the image at End Using releases the lock Image.FromFile holds on the
                ' file. The rename further down needs that lock gone.
                Using img As Image = Image.FromFile(strFoto)
                    dtAufnahme = GetPropertyDate(img, &H9003, Nothing)
                End Using
            Catch ex As Exception
                ' A file that cannot be opened as an image is counted as skipped and left
                ' untouched.
                intÜbersprungen += 1
                Continue For
            End Try

            ' Date's Nothing is the default date, so this is true when the capture-date tag is
            ' absent.
            If dtAufnahme = Nothing Then
                ' -1 stops the loop, but the folder is still reloaded and the summary still shown.
                ' 0 moves the photo, 1 falls back to the file's last write time, and any other
                ' value skips the photo.
                Select Case Verhalten_ohne_Datum(strFoto, 1, intFürAlle)
                    Case -1
                        Exit For
                    Case 0
                        If In_Nachbearbeitung_verschieben(strFoto) Then intVerschoben += 1 Else intÜbersprungen += 1
                        Continue For
                    Case 1
                        dtAufnahme = File.GetLastWriteTime(strFoto)
                    Case Else
                        intÜbersprungen += 1
                        Continue For
                End Select
            End If

            ' A capture time of 2019-07-15 10:00:05 gives the base name "20190715_100005".
            Dim strBasis As String = dtAufnahme.ToString("yyyyMMdd_HHmmss")
            Dim strAlt As String = Path.GetFileNameWithoutExtension(strFoto)
            'Ein schon so benanntes Foto behält seinen Namen
            If strAlt = strBasis OrElse (strAlt.StartsWith(strBasis & "_") AndAlso IsNumeric(strAlt.Substring(strBasis.Length + 1))) Then
                intÜbersprungen += 1
                Continue For
            End If
            Dim strNeu As String = strBasis & Path.GetExtension(strFoto)
            Dim intNummer As Integer = 0
            ' If 20190715_100005.jpg exists, the loop tries 20190715_100005_1.jpg, then _2 and so
            ' on, and keeps the first name that is free in the photo's folder.
            While File.Exists(Path.GetDirectoryName(strFoto) & "\" & strNeu)
                intNummer += 1
                strNeu = strBasis & "_" & intNummer & Path.GetExtension(strFoto)
            End While
            Try
                ' RenameFile takes only the new file name, so the photo stays in its folder. A
                ' failed rename counts as skipped.
                My.Computer.FileSystem.RenameFile(strFoto, strNeu)
                intUmbenannt += 1
            Catch ex As Exception
                intÜbersprungen += 1
            End Try
        Next

        ' Reloading is needed because names have changed, so the old paths and indices are stale.
        lstAlleBilder = Fotos_im_Ordner(LblPfad.Text, LbxFotos)
        Me.Cursor = Cursors.Default
        MsgBox("Es wurden " & intUmbenannt & " Fotos umbenannt, " & intÜbersprungen & " übersprungen und " &
               intVerschoben & " in den Ordner Nachbearbeitung verschoben")
    End Sub

End Class
