''' <summary>
''' Form that converts text between two boxes with Decrypt and Encrypt when Button1 is clicked, and
''' closes when Button2 is clicked.
''' </summary>
Public Class frmDevDekryptierer
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TbxEnc.Text.ToString.Trim.Length > 0 Then TbxDec.Text = Decrypt(TbxEnc.Text.ToString.Trim)
        ' Runs after the decrypt step, so a filled encrypted box is decrypted first and then
        ' overwritten by re-encrypting that result.
        If TbxDec.Text.ToString.Trim.Length > 0 Then TbxEnc.Text = Encrypt(TbxDec.Text.ToString.Trim)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
