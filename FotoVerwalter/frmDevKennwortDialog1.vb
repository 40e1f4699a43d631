Public Class frmDevKennwortDialog1

    ''' <summary>
    ''' "Abbruch" unless [OK] was pressed; the callers compare the text after ShowDialog returns.
    ''' </summary>
    Private strKennwort As String = "Abbruch"

    ''' <summary>
    ''' The default instance is shown again and again, so every opening starts with an empty box.
    ''' </summary>
    Private Sub frmDevKennwortDialog1_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            Me.BackColor = clrHintergrund
            strKennwort = "Abbruch"
            TbxKennwort.Text = ""
            TbxKennwort.Select()
        End If
    End Sub

    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        strKennwort = TbxKennwort.Text
        Me.Close()
    End Sub

    Private Sub BtnAbbrechen_Click(sender As Object, e As EventArgs) Handles BtnAbbrechen.Click
        strKennwort = "Abbruch"
        Me.Close()
    End Sub

    Public ReadOnly Property _kennwort As String
        Get
            Return strKennwort
        End Get
    End Property
End Class
