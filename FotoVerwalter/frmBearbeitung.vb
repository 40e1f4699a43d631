''' <summary>
''' A dialog for editing a photo's group, subgroup, name and description. The caller passes in lists
''' of existing names and the current values, and on load these fill three combo boxes and two text
''' boxes. The user builds the new values in the "Neu" text boxes by typing or by copying from the
''' current ones. Button2 checks the input, stores the trimmed results, clears blabbrechen and
''' closes. After closing, the caller reads _abbrechen and the four result properties. Pressing on
''' the form itself and holding drags it, driven by tmrFormMove.
''' </summary>
Public Class frmBearbeitung


    Private _lstGruppe As List(Of String)

    Private _lstUnterGruppe As List(Of String)
    Private _lstFotoname As List(Of String)
    ''' <summary>
    ''' Starts True, so closing the form any way except a successful Button2 reports a cancel.
    ''' </summary>
    Private blabbrechen As Boolean = True

    ''' <summary>
    ''' These stay empty until Button2 passes its checks.
    ''' </summary>
    Private strGruppe As String = ""
    Private strUnterGruppe As String = ""
    Private strBildname As String = ""
    Private strBildBeschreibung As String = ""

    Private _strG1 As String = ""
    Private _strG2 As String = ""
    Private _strName As String = ""
    Private _strBeschreibung As String = ""
    Private _strDatum As String = ""

    Public Sub New(lstGruppe As List(Of String), lstUnterGruppe As List(Of String), lstFotoname As List(Of String), strG1 As String, strG2 As String, strName As String, strBeschreibung As String, strDatum As String)

        InitializeComponent()

        _lstGruppe = lstGruppe
        _lstUnterGruppe = lstUnterGruppe
        _lstFotoname = lstFotoname
        _strG1 = strG1
        _strG2 = strG2
        _strName = strName
        _strBeschreibung = strBeschreibung
        _strDatum = strDatum

    End Sub


    ''' <summary>
    ''' The timer keeps moving the form while the button is held, using the positions recorded here.
    ''' </summary>
    Private Sub Me_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
        tmrFormMove.Enabled = True

        tmrFormMove.Start()

        Ausgangsposition_merken()
    End Sub

    Private Sub Me_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp
        tmrFormMove.Stop()
        Ausgangsposition_merken()
    End Sub

    Private Sub Ausgangsposition_merken()
        appLocation = Me.Location
        cursorLocation = Cursor.Position
    End Sub

    ''' <summary>
    ''' This keeps the form's offset from the cursor fixed. Example: form at (100,100) and cursor at
    ''' (150,120) when pressed; the cursor moves to (160,130), so the form goes to (110,110).
    ''' </summary>
    Private Sub tmrFormMove_Tick(sender As Object, e As EventArgs) Handles tmrFormMove.Tick
        Me.Location = appLocation - cursorLocation + Cursor.Position

    End Sub

    ''' <summary>
    ''' Each block has its own Try. A list that is Nothing throws on Count, leaves only that control
    ''' unfilled, and loading goes on. An empty list skips its block, so that combo's text is not
    ''' set.
    ''' </summary>
    Private Sub frmBearbeitung_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            If _lstGruppe.Count > 0 Then
                With CbxGruppe
                    .Items.Clear()
                    .BeginUpdate()
                    For iZahl As Integer = 0 To _lstGruppe.Count - 1
                        .Items.Add(_lstGruppe(iZahl))
                    Next
                    .EndUpdate()
                    .Text = _strG1
                End With
            End If
        Catch ex As Exception

        End Try

        Try
            If _lstUnterGruppe.Count > 0 Then
                With cbxUnterGruppe
                    .Items.Clear()
                    .BeginUpdate()
                    For iZahl As Integer = 0 To _lstUnterGruppe.Count - 1
                        .Items.Add(_lstUnterGruppe(iZahl))
                    Next
                    .EndUpdate()
                    .Text = _strG2
                End With
            End If
        Catch ex As Exception

        End Try


        Try
            If _lstFotoname.Count > 0 Then
                With CbxName
                    .Items.Clear()
                    .BeginUpdate()
                    For iZahl As Integer = 0 To _lstFotoname.Count - 1
                        .Items.Add(_lstFotoname(iZahl))
                    Next
                    .EndUpdate()
                    .Text = _strName
                End With
            End If
        Catch ex As Exception

        End Try

        ' This runs even when _lstFotoname is empty, so the current name always shows.
        Try
            CbxName.Text = _strName
        Catch ex As Exception

        End Try

        Try
            tbxBeschreibung.Text = _strBeschreibung
        Catch ex As Exception

        End Try

        Try
            tbxDatum.Text = _strDatum
        Catch ex As Exception

        End Try

        Me.BackColor = clrHintergrund

    End Sub

    ''' <summary>
    ''' Both "Neu" boxes share this handler. Their text is trimmed, spaces become underscores, it is
    ''' uppercased and the caret goes to the end. Example: " alte fotos " becomes "ALTE_FOTOS". A
    ''' space typed at the end is trimmed away at once, so underscores only come from spaces inside
    ''' the text. The button's visibility follows whichever box changed last.
    ''' </summary>
    Private Sub TbxGruppeNeu_TextChanged(sender As Object, e As EventArgs) Handles TbxGruppeNeu.TextChanged, TbxUntergruppeNeu.TextChanged
        Dim strP As String = sender.Text.ToString.Trim
        strP = strP.Replace(" ", "_")
        With sender
            .Text = strP.ToUpper
            .Select(sender.Text.ToString.Length, 0)
        End With

        If sender.text.ToString.Trim.Length > 0 Then
            BtnTextÜbernehmen.Visible = True
        Else
            BtnTextÜbernehmen.Visible = False
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        blabbrechen = True
        Me.Close()

    End Sub
    Public ReadOnly Property _abbrechen As Boolean
        Get
            Return blabbrechen
        End Get
    End Property
    ''' <summary>
    ''' Group and subgroup are required and checked in that order. Name and description may be
    ''' empty.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        With TbxGruppeNeu
            If .Text.Trim.Length = 0 Then
                MsgBox("Eingabe fehlt")
                .Select()
                .Focus()
                Exit Sub
            Else
                strGruppe = .Text.Trim
            End If
        End With

        With TbxUntergruppeNeu
            If .Text.Trim.Length = 0 Then
                MsgBox("Eingabe fehlt")
                .Select()
                .Focus()
                Exit Sub
            Else
                strUnterGruppe = .Text.Trim
            End If
        End With

        strBildname = TbxNameNeu.Text.Trim
        strBildBeschreibung = tbxBeschreibungNeu.Text.Trim
        blabbrechen = False
        ' Only text boxes placed directly in GroupBox1 are cleared, after their values have been
        ' captured.
        For Each tbLöschen As Control In GroupBox1.Controls
            If TypeOf tbLöschen Is TextBox Then
                tbLöschen.Text = ""
            End If
        Next

        Me.Close()

    End Sub
    ''' <summary>
    ''' These four are only meaningful when _abbrechen is False.
    ''' </summary>
    Public ReadOnly Property _strGruppe As String
        Get
            Return strGruppe
        End Get
    End Property

    Public ReadOnly Property _strUnterGruppe As String
        Get
            Return strUnterGruppe
        End Get
    End Property

    Public ReadOnly Property _strBildname As String
        Get
            Return strBildname
        End Get
    End Property

    Public ReadOnly Property _strBildBeschreibung As String
        Get
            Return strBildBeschreibung
        End Get
    End Property

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Copying into TbxGruppeNeu runs its TextChanged normalization. The name and description
        ' boxes get no such treatment.
        TbxGruppeNeu.Text = CbxGruppe.Text.Trim

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        TbxUntergruppeNeu.Text = cbxUnterGruppe.Text.Trim
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        TbxNameNeu.Text = CbxName.Text.Trim
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        tbxBeschreibungNeu.Text = tbxBeschreibung.Text.Trim
    End Sub

    ''' <summary>
    ''' Choosing an existing entry copies it into the matching "Neu" box.
    ''' </summary>
    Private Sub CbxGruppe_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbxGruppe.SelectedIndexChanged
        TbxGruppeNeu.Text = sender.text.ToString.Trim
    End Sub

    Private Sub cbxUnterGruppe_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxUnterGruppe.SelectedIndexChanged
        TbxUntergruppeNeu.Text = sender.text.ToString.Trim
    End Sub

    Private Sub cbxName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbxName.SelectedIndexChanged
        TbxNameNeu.Text = sender.text.ToString.Trim

    End Sub

    ''' <summary>
    ''' Copies the normalized subgroup text into the name box. This button is visible only while the
    ''' last edited group or subgroup box is not blank.
    ''' </summary>
    Private Sub BtnTextÜbernehmen_Click(sender As Object, e As EventArgs) Handles BtnTextÜbernehmen.Click
        TbxNameNeu.Text = TbxUntergruppeNeu.Text

    End Sub
End Class
