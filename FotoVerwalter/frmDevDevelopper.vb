''' <summary>
''' Developer window for inspecting and changing the Firebird database over the connection FbCn. One
''' grid lists user tables, and clicking a table name builds a SELECT into TbxSqlTabelleLaden. That
''' query is run into the second grid, and its row count is shown in Label1. Other buttons run any
''' typed statement, show every column of every user table, empty FOTO, or open frmDevDekryptierer
''' after a password check. The fields sql, Fbcmd and FbDaLage are reused and overwritten by every
''' handler, and dv always holds the view most recently bound to a grid.
''' </summary>
Public Class frmDevDevelopper
    Dim FB_tables_Systemrechner As DataTable
    Dim anpassen As clsAufloesung
    Dim frmgeladen As Boolean = False
    Dim dv As DataView

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The check is a substring test on the lowercased text. "DELETE FROM FOTO" contains delete
        ' but not where, so it asks first. "delete from foto where id=1" passes without a prompt,
        ' and other statements are never checked. Only No aborts.
        If TbxSQLStatement.Text.Trim.ToLower.Contains("delete") And Not TbxSQLStatement.Text.Trim.ToLower.Contains("where") Then
            If MessageBox.Show("Dieses sql-Statement ist gefährlich, da es alle Datensätze löscht!", "Achtung, es droht vollständiger Datenverlust", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False) = DialogResult.No Then Exit Sub
        End If

        sql = TbxSQLStatement.Text.Trim
        ' The text runs exactly as typed, with no parameters. Errors are only shown, not raised.
        Fbcmd = New FirebirdSql.Data.FirebirdClient.FbCommand(sql, FbCn)
        Try
            Fbcmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub alle_Tabellen_laden()

        FB_tables_Systemrechner = New System.Data.DataTable
        ' A system flag of 0 selects relations created by users, and views count as relations here
        ' too. The single column RDB$RELATION_NAME is what DgvTabellen shows and what
        ' DgvTabellen_CellClick reads.
        sql = "SELECT RDB$RELATION_NAME FROM RDB$RELATIONS WHERE RDB$SYSTEM_FLAG=0"
        FbDaLage = New FirebirdSql.Data.FirebirdClient.FbDataAdapter(sql, FbCn)
        Try
            FbDaLage.Fill(FB_tables_Systemrechner)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub BtnAlleTabellenLaden_Click(sender As Object, e As EventArgs) Handles BtnAlleTabellenLaden.Click
        ' Late-bound call on the clicked button, which stays disabled while the list is loaded and
        ' styled. Because alle_Tabellen_laden catches its own errors, the button is re-enabled
        ' even when the query fails.
        sender.enabled = False

        alle_Tabellen_laden()

        ' A failed fill leaves FB_tables_Systemrechner as a new empty table, so the grid is
        ' cleared rather than left stale.
        dv = New DataView(FB_tables_Systemrechner)

        'zuerst den Style für die Spaltenüberschriften vorbereiten
        Dim hsNewSpaltenkopfStil As New DataGridViewCellStyle
        With hsNewSpaltenkopfStil
            .BackColor = Color.Beige
            .Font = New Font("Tahoma", 8, FontStyle.Bold)
        End With
        'Stil dem Datagrid-Spaltenkopf zuweisen..
        With DgvTabellen
            .DataSource = dv
            .ColumnHeadersDefaultCellStyle = hsNewSpaltenkopfStil
            .BackgroundColor = colorBackground
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .AllowUserToResizeColumns = True
            .RowHeadersVisible = False
            .AllowUserToResizeRows = True
            .AllowUserToDeleteRows = False 'Benutzer darf keine Zeilen löschen
            .RowsDefaultCellStyle.BackColor = Color.Bisque
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .RowsDefaultCellStyle.SelectionBackColor = colorCtlBackground3
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells
            .AllowUserToAddRows = False
            .EditMode = DataGridViewEditMode.EditOnEnter

        End With


        ' The count label only describes a query run by a table click, so it is hidden when the
        ' table list is reloaded.
        Label1.Hide()

        sender.enabled = True
    End Sub

    Private Sub BtnTabellenLaden_Click(sender As Object, e As EventArgs) Handles BtnTabellenLaden.Click
        sender.enabled = False

        ' Whatever the text box holds is run as a query. DgvTabellen_CellClick fills it before
        ' clicking this button through PerformClick.
        sql = TbxSqlTabelleLaden.Text.Trim
        Dim dt As New DataTable

        FbDaLage = New FirebirdSql.Data.FirebirdClient.FbDataAdapter(sql, FbCn)

        Try
            ' A failed query is reported, and the grid then shows an empty table.
            FbDaLage.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        dv = New DataView(dt)

        'zuerst den Style für die Spaltenüberschriften vorbereiten
        Dim hsNewSpaltenkopfStil As New DataGridViewCellStyle
        With hsNewSpaltenkopfStil
            .BackColor = Color.Beige
            .Font = New Font("Tahoma", 8, FontStyle.Bold)
        End With
        'Stil dem Datagrid-Spaltenkopf zuweisen..
        With DgvEinzelheiten
            Try
                ' The binding and the row sizing are each wrapped in Try, so an error while the
                ' grid builds itself from an unusual result does not stop the remaining styling.
                .DataSource = dv
            Catch ex As Exception

            End Try
            .ColumnHeadersDefaultCellStyle = hsNewSpaltenkopfStil
            .BackgroundColor = colorBackground
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .AllowUserToResizeColumns = True
            .RowHeadersVisible = False
            .AllowUserToResizeRows = True
            .AllowUserToDeleteRows = False 'Benutzer darf keine Zeilen löschen
            .RowsDefaultCellStyle.BackColor = Color.Bisque
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .RowsDefaultCellStyle.SelectionBackColor = colorCtlBackground3
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            Try
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells
            Catch ex As Exception

            End Try

            .EditMode = DataGridViewEditMode.EditOnEnter
            .AllowUserToAddRows = False

            ' i is late-bound. Image columns, which the grid creates for binary data, get zoom
            ' layout so pictures are scaled to the cell instead of cropped.
            For Each i In .Columns
                If TypeOf i Is DataGridViewImageColumn Then
                    i.ImageLayout = DataGridViewImageCellLayout.Zoom
                    i.Description = "Stretched image layout"
                End If
            Next
            Try
                ' Only results that include AUFN_DATUM get this date format. For any other query
                ' the lookup fails and the empty Catch ignores it.
                .Columns("AUFN_DATUM").DefaultCellStyle.Format = "dd.MM.yyyy HH:mm:ss"
            Catch ex As Exception

            End Try

        End With

        sender.enabled = True
    End Sub

    Private Sub Developper_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The field list is loaded once here, so Button17 later shows a snapshot from the moment
        ' the form opened.
        Feldnamen_laden()
        anpassen = New clsAufloesung
        anpassen.addHashTable(Me)
        anpassen.Anpassen(Me)
        ' Set last because SizeChanged can fire before Load finishes, when anpassen is still
        ' Nothing.
        frmgeladen = True
    End Sub
    Dim tblFeldnamen As DataTable
    Private Sub Feldnamen_laden()

        tblFeldnamen = New System.Data.DataTable
        ' Views are excluded by requiring no view BLR, and system tables by the flag being null or
        ' 0. Rows are sorted by table name, then by each field's position in its table.
        sql = " select f.rdb$relation_name, f.rdb$field_name from rdb$relation_fields f join rdb$relations r on f.rdb$relation_name = r.rdb$relation_name and r.rdb$view_blr is null and (r.rdb$system_flag is null or r.rdb$system_flag = 0) order by 1, f.rdb$field_position;"
        FbDaLage = New FirebirdSql.Data.FirebirdClient.FbDataAdapter(sql, FbCn)
        Try
            FbDaLage.Fill(tblFeldnamen)
        Catch ex As Exception

        End Try

    End Sub
    Private Sub Form1_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If frmgeladen = True Then
            anpassen.Anpassen(Me)
        End If

    End Sub
    Sub New()

        ' Dieser Aufruf ist für den Designer.
        InitializeComponent()

    End Sub

    Private Sub DgvTabellen_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvTabellen.CellClick
        Dim strSpalten As String = ""
        Try
            ' Firebird returns relation names padded with blanks, so "FOTO    " must be trimmed to
            ' match. Any name other than FOTO or TEMP_DUPL_EX loads the DUPLETTEN columns. If no
            ' cell value exists, the text box keeps its previous query.
            Select Case DgvTabellen.CurrentCell.Value.ToString.Trim
                Case "FOTO"
                    strSpalten = "ID,GRUPPE_1,GRUPPE_2,FOTO_NAME,JAHR,AUFN_DATUM,GERAET,KAMERA_TYP,NOTIZEN,SCHLAGWOERTER,AK_TIV,DOPPELTE,FOTOBUCH"
                    TbxSqlTabelleLaden.Text = "SELECT " & strSpalten & " FROM FOTO"
                Case "TEMP_DUPL_EX"
                    strSpalten = "ID, PFAD "
                    TbxSqlTabelleLaden.Text = "SELECT " & strSpalten & " FROM TEMP_DUPL_EX"
                Case Else
                    strSpalten = "ID,GRUPPE_1,GRUPPE_2,FOTO_NAME,JAHR,AUFN_DATUM,GERAET,KAMERA_TYP,NOTIZEN,SCHLAGWOERTER,AK_TIV,DOPPELTE,FOTOBUCH"
                    TbxSqlTabelleLaden.Text = "SELECT " & strSpalten & " FROM DUPLETTEN"
            End Select
        Catch ex As Exception

        End Try
        ' Runs BtnTabellenLaden_Click immediately, so the detail grid is filled before the count
        ' is taken.
        BtnTabellenLaden.PerformClick()
        ' The current query becomes a derived table. "SELECT ID, PFAD  FROM TEMP_DUPL_EX" becomes
        ' "SELECT COUNT(*) FROM (SELECT ID, PFAD  FROM TEMP_DUPL_EX)". This only works for a plain
        ' SELECT without a trailing semicolon.
        sql = "SELECT COUNT(*) FROM (" & TbxSqlTabelleLaden.Text.Trim & ")"
        Dim anzahl As Integer = 0
        Fbcmd = New FirebirdSql.Data.FirebirdClient.FbCommand(sql, FbCn)
        Try
            ' The scalar result is converted to Integer implicitly. If the count fails, the label
            ' shows 0.
            anzahl = Fbcmd.ExecuteScalar
        Catch ex As Exception

        End Try
        Label1.Text = "Anzahl Datensätze: " & anzahl

        Label1.Show()
    End Sub

    Private Sub DgvEinzelheiten_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DgvEinzelheiten.DataError
        ' Cells whose values the grid cannot format, such as binary data in a non-image column,
        ' are skipped silently instead of raising the grid's error dialog.
        e.ThrowException = False
    End Sub

    Private Sub Button3_Click_1(sender As Object, e As EventArgs) Handles Button3.Click
        frmDevKennwortDialog1.ShowDialog()
        ' The dialog returns "Abbruch" or an empty text when nothing was entered. Those cases
        ' close quietly, while any other mismatch reports a wrong password.
        If Not frmDevKennwortDialog1._kennwort.ToString.Trim.Equals("<KENNWORT>") Then
            If Not frmDevKennwortDialog1._kennwort.ToString.Trim = "Abbruch" And Not frmDevKennwortDialog1._kennwort.ToString.Trim.Equals(String.Empty) Then
                MsgBox("Das Kennwort ist falsch")
            End If
        Else
            frmDevDekryptierer.Show()
        End If
    End Sub

    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        sender.enabled = False


        ' If the field query failed at load, tblFeldnamen is an empty table and the grid shows
        ' nothing.
        dv = New DataView(tblFeldnamen)

        'zuerst den Style für die Spaltenüberschriften vorbereiten
        Dim hsNewSpaltenkopfStil As New DataGridViewCellStyle
        With hsNewSpaltenkopfStil
            .BackColor = Color.Beige
            .Font = New Font("Tahoma", 8, FontStyle.Bold)
        End With
        'Stil dem Datagrid-Spaltenkopf zuweisen..
        With DgvEinzelheiten
            .DataSource = dv
            .ColumnHeadersDefaultCellStyle = hsNewSpaltenkopfStil
            .BackgroundColor = colorBackground
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .AllowUserToResizeColumns = True
            .RowHeadersVisible = False
            .AllowUserToResizeRows = True
            .AllowUserToDeleteRows = False 'Benutzer darf keine Zeilen löschen
            .RowsDefaultCellStyle.BackColor = Color.Bisque
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .RowsDefaultCellStyle.SelectionBackColor = colorCtlBackground3
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells
            .AllowUserToAddRows = False
            .EditMode = DataGridViewEditMode.EditOnEnter

        End With


        ' The field list has no associated query count, so the label from a previous table click
        ' is hidden.
        Label1.Hide()

        sender.enabled = True
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim Nachricht As String = "Wenn Du fortfährst, werden alle Fotos in der Datenbank unwiderruflich gelöscht" & vbNewLine & vbNewLine & "Willst Du fortfahren?"
        If MessageBox.Show(Nachricht, "Achtung, es droht Datenverlust", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = DialogResult.Yes Then
            ' Only FOTO is cleared. DUPLETTEN and TEMP_DUPL_EX are left as they are; a failure
            ' is reported.
            sql = "delete from FOTO"
            ' Deletes every FOTO row in one statement, with no filter and no further confirmation.
            Fbcmd = New FirebirdSql.Data.FirebirdClient.FbCommand(sql, FbCn)
            Try
                Fbcmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Clears the query box only. The grid keeps its last result until another load.
        TbxSqlTabelleLaden.Text = ""
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' Clears the statement box without running anything.
        TbxSQLStatement.Text = ""
    End Sub
End Class
