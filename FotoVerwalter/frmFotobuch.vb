''' <summary>
''' Dialog where the user picks a photo book format and then either names a new folder under
''' Definitions.strStartPath or chooses the file browser. Load attaches Format_auslesen to every
''' radio button in GbxFormat, and that handler records the format number. Typing a name rebuilds
''' the target path label and shows BtnWeiter. A successful BtnWeiter click clears blAbbruch, and
''' the caller reads the result through the read-only properties once the form has closed.
''' </summary>
Public Class frmFotobuch

    ''' <summary>
    ''' Starts True, so any way of closing the form other than a successful BtnWeiter counts as a
    ''' cancel.
    ''' </summary>
    Private blAbbruch As Boolean = True
    Private strBuchName As String = ""
    Private blBrowserÖffnen As Boolean = False
    ''' <summary>
    ''' Rdbtn1 to Rdbtn6 give 1 to 6, while Rdbtn7 gives 0, the same as this initial value.
    ''' </summary>
    Private intFormat As Integer = 0

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles BtnQuit.Click
        blAbbruch = True
        Me.Close()
    End Sub

    Private Sub BtnWeiter_Click(sender As Object, e As EventArgs) Handles BtnWeiter.Click

        ' If the folder cannot be created, the dialog stays open with blAbbruch unchanged, so the
        ' user can correct the name.
        If RdbtnOrdnerErstellen.Checked = True Then
            Try
                If My.Computer.FileSystem.DirectoryExists(LblPfad.Text.Trim) = False Then
                    My.Computer.FileSystem.CreateDirectory(LblPfad.Text.Trim)
                End If
            Catch ex As Exception
                MsgBox("Der Ordner konnte nicht angelegt werden. Überprüf den eingegebenen Pfad")
                Exit Sub
            End Try
            strBuchName = TbxBuchname.Text.Trim
        Else
            ' On the browser path strBuchName keeps its previous value.
            blBrowserÖffnen = True
        End If
        blAbbruch = False

        Me.Close()

    End Sub

    Private Sub Format_auslesen(sender As Object, e As EventArgs)
        Dim rdbtn As RadioButton
        rdbtn = CType(sender, RadioButton)
        ' CheckedChanged fires for both the button being cleared and the one being checked, so the
        ' target group is disabled first and only the newly checked button re-enables it.
        GbxZiel.Enabled = False
        If rdbtn.Checked Then
            Dim aktName As String = rdbtn.Name
            If aktName = Rdbtn1.Name Then
                intFormat = 1
            ElseIf aktName = Rdbtn2.Name Then
                intFormat = 2
            ElseIf aktName = Rdbtn3.Name Then
                intFormat = 3
            ElseIf aktName = Rdbtn4.Name Then
                intFormat = 4
            ElseIf aktName = Rdbtn5.Name Then
                intFormat = 5
            ElseIf aktName = Rdbtn6.Name Then
                intFormat = 6
            ElseIf aktName = Rdbtn7.Name Then
                intFormat = 0
            End If
            GbxZiel.Enabled = True

        End If
    End Sub

    Public ReadOnly Property _intFormat() As Integer
        Get
            Return intFormat
        End Get
    End Property

    Private Sub TbxBuchname_TextChanged(sender As Object, e As EventArgs) Handles TbxBuchname.TextChanged
        If sender.text.ToString.Trim.Length > 0 Then
            BtnWeiter.Show()
            ' For example, "my book.v2" becomes "my_book_v2"; each assignment can re-enter this
            ' handler, which leaves the cleaned text unchanged.
            sender.text = sender.text.ToString.Trim.Replace(".", "_")
            sender.text = sender.text.ToString.Trim.Replace(":", "_")
            sender.text = sender.text.ToString.Trim.Replace("'", "_")
            sender.text = sender.text.ToString.Trim.Replace(" ", "_")
            ' Replacing the text moves the caret, so this puts it back at the end and typing can
            ' continue.
            TbxBuchname.Select(sender.text.ToString.Trim.Length, 0)
            ' The name is appended directly to strStartPath without inserting a separator.
            LblPfad.Text = Definitions.strStartPath + sender.text.ToString.Trim
            LblPfad.Show()
        Else
            BtnWeiter.Hide()
            LblPfad.Hide()
        End If

    End Sub

    Public ReadOnly Property _abbruch() As Boolean
        Get
            Return blAbbruch
        End Get
    End Property

    Public ReadOnly Property _BrowserÖffnen() As Boolean
        Get
            Return blBrowserÖffnen
        End Get
    End Property

    Public ReadOnly Property _BuchName() As String
        Get
            Return strBuchName
        End Get
    End Property

    Private Sub frmFotobuch_Load(sender As Object, e As EventArgs) Handles Me.Load

        LblPfad.Text = Definitions.strStartPath + "..."
        RdbtnOrdnerErstellen.Checked = True

        With TbxBuchname
            .Text = ""
            .Focus()
            .Select()
        End With
        BtnWeiter.Hide()

        For Each MeinControl As Control In GbxFormat.Controls
            If TypeOf MeinControl Is RadioButton Then
                Dim MeinRadioButton As RadioButton = DirectCast(MeinControl, RadioButton)
                AddHandler MeinRadioButton.CheckedChanged, AddressOf Format_auslesen
            End If
        Next
    End Sub

    Private Sub RdbtnDateibrowser_CheckedChanged(sender As Object, e As EventArgs) Handles RdbtnDateibrowser.CheckedChanged
        If sender.checked = True Then
            BtnWeiter.Show()
            ' Choosing the browser submits at once through BtnWeiter_Click, which takes its Else
            ' branch.
            BtnWeiter.PerformClick()

        End If
    End Sub
End Class
