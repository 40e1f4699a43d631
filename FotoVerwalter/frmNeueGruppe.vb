Imports FirebirdSql.Data.FirebirdClient
Public Class frmNeueGruppe

    ''' <summary>
    ''' Photo IDs supplied by the caller, each of which receives the new group name.
    ''' </summary>
    Private _lstID As List(Of Integer)
    ''' <summary>
    ''' Starts as True, so any close other than a successful [OK] reports a cancel.
    ''' </summary>
    Private blAbbruch As Boolean = True
    ''' <summary>
    ''' Set only after every update has succeeded; until then NeuerName stays "".
    ''' </summary>
    Private strNeuerName As String = ""

    Public Sub New(lstID As List(Of Integer))

        InitializeComponent()

        _lstID = lstID

    End Sub

    Private Sub frmNeueGruppe_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = clrHintergrund
        TbxGruppeNeu.Select()
    End Sub

    Private Sub BtnAbbrechen_Click(sender As Object, e As EventArgs) Handles BtnAbbrechen.Click
        blAbbruch = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the new name into GRUPPE_2 of every given photo ID.
    ''' </summary>
    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        Dim strName As String = TbxGruppeNeu.Text.Trim
        If strName.Length = 0 Then
            MsgBox("Eingabe fehlt")
            TbxGruppeNeu.Select()
            Exit Sub
        End If

        sql = "UPDATE FOTO SET GRUPPE_2 = @GRUPPE_2 WHERE ID = @ID"
        Try
            ' One command per ID. If one fails, the IDs updated before it keep the new name, the
            ' rest keep the old one, and the form stays open with blAbbruch still True.
            For Each intID As Integer In _lstID
                Fbcmd = New FbCommand(sql, FbCn)
                Fbcmd.Parameters.AddWithValue("@GRUPPE_2", strName)
                Fbcmd.Parameters.AddWithValue("@ID", intID)
                Fbcmd.ExecuteNonQuery()
            Next
        Catch ex As Exception
            MsgBox("Die neue Gruppe konnte nicht gespeichert werden")
            Exit Sub
        End Try

        strNeuerName = strName
        blAbbruch = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Read by the caller after the form has closed; True means NeuerName must not be used.
    ''' </summary>
    Public ReadOnly Property abbruch As Boolean
        Get
            Return blAbbruch
        End Get
    End Property

    Public ReadOnly Property NeuerName As String
        Get
            Return strNeuerName
        End Get
    End Property
End Class
