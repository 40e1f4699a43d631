Imports System.IO
Imports System.Drawing.Imaging

''' <summary>
''' Lets the user pick photos from a folder and saves each as a new file of the type chosen in
''' GbxFormat, next to the original.
''' </summary>
Public Class frmDateitypKonvertieren

    ''' <summary>
    ''' Runs parallel to the items of LbxFotos. The indexes from Ausgewählte_Indizes are used
    ''' directly into it, so both must come from the same Fotos_im_Ordner call.
    ''' </summary>
    Private lstFotos As New List(Of String)

    Private Sub frmDateitypKonvertieren_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BackColor = clrHintergrund
        For Each ctr As Control In Controls
            If TypeOf ctr Is Label Or TypeOf ctr Is GroupBox Then ctr.ForeColor = Color.White
        Next
    End Sub

    ''' <summary>
    ''' Das Hauptfenster behält diese Instanz und zeigt sie wieder, deshalb wird das Fenster nur verborgen.
    ''' </summary>
    Private Sub frmDateitypKonvertieren_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only a close by the user is turned into hiding. Other reasons, such as the application
        ' shutting down, close the form normally.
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
        ' An empty result leaves the previous folder, list and button state untouched.
        If strOrdner = "" Then Exit Sub
        LblPfad.Text = strOrdner
        lstFotos = Fotos_im_Ordner(strOrdner, LbxFotos)
        BtnKonvertieren.Enabled = lstFotos.Count > 0
    End Sub

    'Dateityp zu einer Endung wie ".png" oder "jpeg"; Nothing, wenn sie keinem der angebotenen Typen entspricht
    Private Function Format_der_Endung(strEndung As String) As ImageFormat
        ' Example: ".JPEG" becomes "jpeg" and yields Jpeg; ".heic" matches no case and yields
        ' Nothing.
        Select Case strEndung.ToLower.TrimStart("."c)
            Case "bmp" : Return ImageFormat.Bmp
            Case "gif" : Return ImageFormat.Gif
            Case "jpg", "jpeg" : Return ImageFormat.Jpeg
            Case "png" : Return ImageFormat.Png
            Case "tif", "tiff" : Return ImageFormat.Tiff
            Case "wmf" : Return ImageFormat.Wmf
        End Select
        Return Nothing
    End Function

    'Die gewählten Fotos als neue Datei des gewählten Typs neben dem Original speichern
    Private Sub BtnKonvertieren_Click(sender As Object, e As EventArgs) Handles BtnKonvertieren.Click
        ' The radio button's text serves both as the format key and as the new file extension.
        ' First throws when no button in the group is checked.
        Dim strEndung As String = GbxFormat.Controls.OfType(Of RadioButton).First(Function(r) r.Checked).Text
        Dim fmtZiel As ImageFormat = Format_der_Endung(strEndung)
        Dim intKonvertiert As Integer = 0
        Dim intÜbersprungen As Integer = 0
        Dim intFehlgeschlagen As Integer = 0

        Me.Cursor = Cursors.WaitCursor
        For Each i As Integer In Ausgewählte_Indizes(LbxFotos)
            Dim strFoto As String = lstFotos(i)
            'Ein Foto, das schon diesen Typ hat, wird übersprungen
            If fmtZiel.Equals(Format_der_Endung(Path.GetExtension(strFoto))) Then
                intÜbersprungen += 1
                Continue For
            End If
            ' ChangeExtension turns "a.bmp" with "png" into "a.png" in the same folder, so the
            ' original is kept.
            If SavePictureAs(strFoto, fmtZiel, Path.ChangeExtension(strFoto, strEndung)) Then
                intKonvertiert += 1
            Else
                intFehlgeschlagen += 1
            End If
        Next

        ' Reloaded so the new files appear. This also renews lstFotos to match the rebuilt list
        ' box.
        lstFotos = Fotos_im_Ordner(LblPfad.Text, LbxFotos)
        Me.Cursor = Cursors.Default
        MsgBox("Es wurden " & intKonvertiert & " Fotos konvertiert, " & intÜbersprungen & " übersprungen und " &
               intFehlgeschlagen & " konnten nicht geschrieben werden")
    End Sub

End Class
