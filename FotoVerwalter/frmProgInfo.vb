Public Class frmProgInfo

    Private Sub frmProgInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = clrHintergrund
        With My.Application.Info
            LblProdukt.Text = .ProductName
            LblVersion.Text = "Version " & .Version.ToString
            LblCopyright.Text = .Copyright
            LblFirma.Text = .CompanyName
            LblBeschreibung.Text = .Description
        End With
        PbxLogo.Image = My.Resources.NorsaniaLogoNeu
    End Sub

    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        Me.Close()
    End Sub
End Class
