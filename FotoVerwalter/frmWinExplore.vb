Imports System.IO
Public Class frmWinExplore

    Private Sub frmWinExplore_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = clrHintergrund

        TrvOrdner.Nodes.Clear()
        ' Each logical drive becomes a root node, using the drive string as both its text and its
        ' path.
        For Each strLaufwerk As String In Directory.GetLogicalDrives
            Ordner_anhängen(TrvOrdner.Nodes, strLaufwerk, strLaufwerk)
        Next
        ' The start path is added as a further root node and selected. The selection raises
        ' AfterSelect, which lists that folder's photos straight away.
        If Directory.Exists(strStartPath) Then
            TrvOrdner.SelectedNode = Ordner_anhängen(TrvOrdner.Nodes, strStartPath, strStartPath)
        End If
    End Sub

    ''' <summary>
    ''' A folder with subfolders gets one empty child, so it can be expanded; the real subfolders are
    ''' read when it is expanded.
    ''' </summary>
    Private Function Ordner_anhängen(nodes As TreeNodeCollection, strName As String, strPfad As String) As TreeNode
        ' The Tag holds the full path. BeforeExpand, AfterSelect and the photo preview read it
        ' from here.
        Dim node As TreeNode = nodes.Add(strName)
        node.Tag = strPfad
        Try
            ' Any stops at the first subfolder, so large folders are not listed in full. On an
            ' access error the node gets no child and cannot be expanded.
            If Directory.EnumerateDirectories(strPfad).Any Then node.Nodes.Add("")
        Catch ex As Exception

        End Try
        Return node
    End Function

    Private Sub TrvOrdner_BeforeExpand(sender As Object, e As TreeViewCancelEventArgs) Handles TrvOrdner.BeforeExpand
        ' Real folder nodes always have a path in Tag, so a single child with Tag Nothing can only
        ' be the placeholder. Only the first expansion loads subfolders.
        If e.Node.Nodes.Count = 1 AndAlso e.Node.Nodes(0).Tag Is Nothing Then
            e.Node.Nodes.Clear()
            Try
                ' Subfolders are sorted by name. If reading fails after Clear, the node is left
                ' without children.
                For Each dir As DirectoryInfo In New DirectoryInfo(e.Node.Tag.ToString).GetDirectories.OrderBy(Function(d) d.Name)
                    Ordner_anhängen(e.Node.Nodes, dir.Name, dir.FullName)
                Next
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Lists the photo files of the chosen folder, with the extensions the duplicate finder collects.
    ''' </summary>
    Private Sub TrvOrdner_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TrvOrdner.AfterSelect
        LbxFotos.Items.Clear()
        PbxFoto.Image = Nothing
        LblPfad.Text = e.Node.Tag.ToString
        Try
            For Each Datei As FileInfo In New DirectoryInfo(e.Node.Tag.ToString).GetFiles.OrderBy(Function(f) f.Name)
                ' The text after the last dot, in lower case. A name without a dot, such as
                ' "README", yields "readme" and is not listed.
                Dim strDateiEndung As String = Datei.Name.ToLower.Substring(Datei.Name.LastIndexOf(".") + 1).Trim
                Select Case strDateiEndung
                    Case "jpg", "bmp", "jpeg", "emf", "exif", "gif", "icon", "png", "tiff", "wmf"
                        LbxFotos.Items.Add(Datei.Name)
                End Select
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub LbxFotos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LbxFotos.SelectedIndexChanged
        If LbxFotos.SelectedItem Is Nothing Then Exit Sub
        ' The folder comes from the selected node's Tag, because LblPfad now holds a file path
        ' rather than the folder.
        Dim strDatei As String = Path.Combine(TrvOrdner.SelectedNode.Tag.ToString, LbxFotos.SelectedItem.ToString)
        LblPfad.Text = strDatei
        ' Read through a stream, so the file is not kept locked while it is shown.
        Try
            Using fs As New FileStream(strDatei, FileMode.Open, FileAccess.Read), img As Image = Image.FromStream(fs)
                ' The new Bitmap copies the pixels, so the shown picture stays valid after the
                ' stream and the source image are disposed.
                PbxFoto.Image = New Bitmap(img)
            End Using
        Catch ex As Exception
            ' A file that cannot be decoded clears the preview instead of showing the previous
            ' photo.
            PbxFoto.Image = Nothing
        End Try
    End Sub

    Private Sub BtnSchließen_Click(sender As Object, e As EventArgs) Handles BtnSchließen.Click
        Me.Close()
    End Sub
End Class
