Public Class frmProduktRegistrierung

    ''' <summary>
    ''' Starts as True, so any close other than a successful registration ends the start-up.
    ''' </summary>
    Private blAbbruch As Boolean = True

    Private Sub frmProduktRegistrierung_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = clrHintergrund
        TbxEmail.Text = ""
        TbxEmail.Select()
    End Sub

    Private Sub BtnAbbrechen_Click(sender As Object, e As EventArgs) Handles BtnAbbrechen.Click
        blAbbruch = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' The registration is sent to the vendor and FV_Reg is written into strStartPath: GUID, date
    ''' and, as the last line, the encrypted e-mail address, which start-up decrypts.
    ''' </summary>
    Private Sub BtnRegistrieren_Click(sender As Object, e As EventArgs) Handles BtnRegistrieren.Click
        Dim strEmail As String = TbxEmail.Text.ToString.Trim
        If Not IsValidEmail(strEmail) Then
            MsgBox("Die E-Mail-Adresse ist ungültig")
            TbxEmail.Select()
            Exit Sub
        End If

        Dim strGUID As String = Guid.NewGuid.ToString
        Dim strDatum As String = Format(Date.Today, "dd.MM.yyyy")
        Dim strIP As String = ""
        Try
            strIP = Addresslist(0).ToString
        Catch ex As Exception

        End Try

        Php_Produktregistrierung("FV_REGISTRIERUNG", strGUID, strIP, strEmail, "1", strDatum)

        Try
            My.Computer.FileSystem.WriteAllText(strStartPath & "FV_Reg", strGUID & vbCrLf & strDatum & vbCrLf & Encrypt(strEmail), False)
        Catch ex As Exception
            MsgBox("Die Registrierung konnte nicht gespeichert werden")
            Exit Sub
        End Try

        blAbbruch = False
        Me.Close()
    End Sub

    Public ReadOnly Property ReadonlyAbbruch As Boolean
        Get
            Return blAbbruch
        End Get
    End Property
End Class
