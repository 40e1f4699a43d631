' Handles the main window's start-up, resizing, full-screen picture closing and shutdown, and
' exposes five fields read-only. Load starts an update download thread when a network connection
' is flagged, reports duplicate photos, loads the images of the Laufbilder folder and sets up the
' resolution adjustment. SizeChanged rescales only after Load has set frmgeladen. Closing deletes
' the listed converted photo files and then waits for any running download thread before the form
' closes.
Imports System.IO
Imports System.Threading.Thread


Partial Public Class FrmHauptfenster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These five properties return the backing fields as they stand, so outside code can read them
    ''' but never assign them.
    ''' </summary>
    Public ReadOnly Property Str_Gruppe As String
        Get
            Return strGruppe
        End Get
    End Property

    Public ReadOnly Property Str_UnterGruppe As String
        Get
            Return strUnterGruppe
        End Get
    End Property

    Public ReadOnly Property Str_Bildname As String
        Get
            Return strBildname
        End Get
    End Property

    Public ReadOnly Property Str_BildBeschreibung As String
        Get
            Return strBildBeschreibung
        End Get
    End Property

    Public ReadOnly Property Int_BildID As Integer
        Get
            Return intBildID
        End Get
    End Property

    Private Sub FrmStart_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim i As Integer
        ' A file that cannot be deleted, or is already gone, is skipped; the loop goes on with
        ' the remaining entries.
        If lstKonvertierteFotosLöschen.Count > 0 Then
            For i = 0 To lstKonvertierteFotosLöschen.Count - 1
                Try
                    My.Computer.FileSystem.DeleteFile(
                        lstKonvertierteFotosLöschen(i))
                Catch ex As Exception
                End Try
            Next
        End If
        Try
            ' Load creates loopThread only when a network connection is flagged; if it is still
            ' Nothing, IsAlive throws and the empty Catch lets closing go on.
            If loopThread.IsAlive Then
                MsgBox("Ein FotoVerwalter-Update wird gerade heruntergeladen," & vbNewLine &
                       "danach wird das Programm automatisch geschlossen" & vbNewLine & vbNewLine &
                       "Die Installation erfolgt mit dem nächsten Programmstart")
                ' This loop holds the closing on the UI thread until the download thread ends. It
                ' keeps handling messages, so the download's final message, shown on this thread, can
                ' open and close.
                While loopThread.IsAlive
                    Application.DoEvents()
                End While
            End If
        Catch ex As Exception
        End Try
        Try
            If loopThreadStartform.IsAlive Then
                MsgBox("Ein Update wird gerade heruntergeladen," & vbNewLine &
                       "danach wird das Programm automatisch geschlossen")
                ' The UI thread spins here until the start form's download thread finishes.
                While loopThreadStartform.IsAlive
                End While
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PbxVollbild_schliessen(sender As Object, e As MouseEventArgs)
        Try
            TmrSlideshow.Stop()
            BtnSlideshowStart.Show()
            BtnSlideshowStop.Hide()
        Catch ex As Exception
        End Try

        ' Any mouse button first stops the slideshow above; only the left button leaves
        ' full-screen view, and the right button opens the thumbnail context menu instead.
        Select Case e.Button
            Case MouseButtons.Left
                Try
                    ' The full-screen picture box is removed from the form before it is disposed
                    ' further down, and the thumbnails are rebuilt so the overview shows again.
                    Me.Controls.Remove(PbxVollbild)
                    Thumpnail_generieren()
                    Eingaben_deaktivieren()
                    GbxMetadaten.Hide()

                    BtnFilter.Text = "Filter setzen"
                    BtnFilter.ForeColor = Color.Black
                    ' Clearing every radio button, the search text, both filter strings and
                    ' dv.RowFilter resets all filters, so the grid shown again lists all rows.
                    For Each ctrl As Control In GbxFilter.Controls
                        If TypeOf ctrl Is RadioButton Then
                            Dim rb As RadioButton = CType(ctrl, RadioButton)
                            rb.Checked = False
                        End If
                    Next
                    ExportierenTSMI.Enabled = True
                    FotobuchTSMI.Enabled = True
                    TbxSuchtext.Text = ""
                    strFilter = ""
                    Try
                        PbxVollbild.Hide()
                        PbxVollbild.Dispose()
                    Catch ex As Exception
                    End Try
                    blFotoFixieren = False
                    strDatumFilter = ""
                    dv.RowFilter = ""
                    Dgv.Show()
                Catch ex As Exception
                End Try
            Case MouseButtons.Right
                KontextMenüThumpnails.Show(MousePosition)
        End Select

    End Sub

    Private Sub FrmStart_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If blNetzwerkverbindung = True Then
            ' The download runs on its own thread so the form loads without waiting for it;
            ' FormClosing checks this same thread.
            loopThread = New System.Threading.Thread(AddressOf UpdateDownload)
            loopThread.Start()
        End If
        Add_eventhandler()

        SplitContainer3.SplitterDistance = TS1.Height
        SplitContainer3.IsSplitterFixed = True

        ' The lower split is sized so Panel2 just fits TSUnten, then collapsed until needed.
        SplitContainer5.SplitterDistance = SplitContainer5.Height - TSUnten.Height
        SplitContainer5.IsSplitterFixed = True
        SplitContainer5.Panel2Collapsed = True


        BackColor = clrHintergrund
        Dim ctrl As Control

        ' Only the form's direct child controls get the background colour; nested controls keep
        ' their own.
        For Each ctrl In Controls
            ctrl.BackColor = clrHintergrund
        Next
        ' The returned count drives the menu: for example, 3 duplicates shows the
        ' delete-duplicates item and a message naming 3, while 0 hides it.
        Dim intDupliateFotos As Integer = Dupletten_kennzeichnen()
        If intDupliateFotos > 0 Then
            DoppeltelöschenTSMI.Visible = True
            MsgBox("Die Datenbank enthält " & intDupliateFotos & " Fotos, die als Duplikate erkannt wurden" & vbNewLine & vbNewLine &
                   "Falls dies zutrifft, kannst Du eine Entfernung über das Menü" & vbNewLine &
                   "[Fotos/doppelte löschen]" & vbNewLine &
                   "durchführen" & vbNewLine & vbNewLine &
                   "Wichtiger Hinweis:" & vbNewLine &
                   "Duplikate sollten NICHT über Einzelfoto-Löschung entfernt werden")
        Else
            DoppeltelöschenTSMI.Visible = False
        End If
        Try
            ' If the folder is missing, GetFiles throws and the Catch only sets PbxLaufbilder to
            ' 271 by 271; an image that fails to load also ends the loop, keeping the images added
            ' so far.
            If Directory.GetFiles(strStartPath & "Laufbilder").Count > 0 Then
                lst = New List(Of Image)

                Dim strarr() As String = Nothing
                strarr = Directory.GetFiles(strStartPath & "Laufbilder")
                For Each strdat In strarr
                    lst.Add(Image.FromFile(strdat))
                Next
            End If
        Catch ex As Exception
            PbxLaufbilder.Size = New Size(271, 271)
        End Try
        y = 0

        ' x starts at the form's width and y at 0, and the timer ticks every 10 milliseconds.
        x = Width
        TmrLaufbilder.Interval = 10
        ToolStripLabel1.Text = My.Application.Info.Version.ToString

        pbxNeu = New PictureBox() With {
            .BorderStyle = BorderStyle.Fixed3D
        }
        Controls.Add(pbxNeu)

        'auflösungsklasse erzeugen
        anpassen = New clsAufloesung()

        'Formular der Anpassungsklasse zufügen
        anpassen.addHashTable(Me)

        'Auflösung anpassen
        anpassen.Anpassen(Me)

        ' frmgeladen is set only after anpassen exists and has run once, so the SizeChanged raised
        ' by maximizing the window never calls Anpassen on Nothing.
        frmgeladen = True
        'Fotoübersicht öffnen
        WindowState = FormWindowState.Maximized
        Show()
        blFotoFixieren = False
        Definitions.lstKonvertierteFotosLöschen = New List(Of String)
    End Sub

    Private Sub FrmStart_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If frmgeladen Then anpassen.Anpassen(Me)
    End Sub

End Class
