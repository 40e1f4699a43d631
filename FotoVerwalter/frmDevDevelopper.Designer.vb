<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDevDevelopper
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TbxSQLStatement = New System.Windows.Forms.TextBox()
        Me.BtnAlleTabellenLaden = New System.Windows.Forms.Button()
        Me.DgvTabellen = New System.Windows.Forms.DataGridView()
        Me.DgvEinzelheiten = New System.Windows.Forms.DataGridView()
        Me.BtnTabellenLaden = New System.Windows.Forms.Button()
        Me.TbxSqlTabelleLaden = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.DgvTabellen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DgvEinzelheiten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button1.Location = New System.Drawing.Point(475, 18)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(114, 26)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Statement ausführen"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TbxSQLStatement
        '
        Me.TbxSQLStatement.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TbxSQLStatement.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbxSQLStatement.Location = New System.Drawing.Point(44, 18)
        Me.TbxSQLStatement.Multiline = True
        Me.TbxSQLStatement.Name = "TbxSQLStatement"
        Me.TbxSQLStatement.Size = New System.Drawing.Size(425, 26)
        Me.TbxSQLStatement.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.TbxSQLStatement, "Text löschen!")
        '
        'BtnAlleTabellenLaden
        '
        Me.BtnAlleTabellenLaden.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BtnAlleTabellenLaden.Location = New System.Drawing.Point(12, 95)
        Me.BtnAlleTabellenLaden.Name = "BtnAlleTabellenLaden"
        Me.BtnAlleTabellenLaden.Size = New System.Drawing.Size(240, 26)
        Me.BtnAlleTabellenLaden.TabIndex = 2
        Me.BtnAlleTabellenLaden.Text = "Alle Tabellen laden"
        Me.BtnAlleTabellenLaden.UseVisualStyleBackColor = True
        '
        'DgvTabellen
        '
        Me.DgvTabellen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvTabellen.Location = New System.Drawing.Point(12, 128)
        Me.DgvTabellen.Name = "DgvTabellen"
        Me.DgvTabellen.Size = New System.Drawing.Size(240, 354)
        Me.DgvTabellen.TabIndex = 3
        '
        'DgvEinzelheiten
        '
        Me.DgvEinzelheiten.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvEinzelheiten.Location = New System.Drawing.Point(258, 128)
        Me.DgvEinzelheiten.Name = "DgvEinzelheiten"
        Me.DgvEinzelheiten.Size = New System.Drawing.Size(944, 354)
        Me.DgvEinzelheiten.TabIndex = 4
        '
        'BtnTabellenLaden
        '
        Me.BtnTabellenLaden.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BtnTabellenLaden.Location = New System.Drawing.Point(665, 95)
        Me.BtnTabellenLaden.Name = "BtnTabellenLaden"
        Me.BtnTabellenLaden.Size = New System.Drawing.Size(130, 26)
        Me.BtnTabellenLaden.TabIndex = 5
        Me.BtnTabellenLaden.Text = "Einzelne Tabelle laden"
        Me.BtnTabellenLaden.UseVisualStyleBackColor = True
        '
        'TbxSqlTabelleLaden
        '
        Me.TbxSqlTabelleLaden.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TbxSqlTabelleLaden.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbxSqlTabelleLaden.Location = New System.Drawing.Point(290, 95)
        Me.TbxSqlTabelleLaden.Multiline = True
        Me.TbxSqlTabelleLaden.Name = "TbxSqlTabelleLaden"
        Me.TbxSqlTabelleLaden.Size = New System.Drawing.Size(369, 26)
        Me.TbxSqlTabelleLaden.TabIndex = 6
        '
        'Button3
        '
        Me.Button3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button3.Location = New System.Drawing.Point(898, 18)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(149, 26)
        Me.Button3.TabIndex = 7
        Me.Button3.Text = "Enkryptierer/Dekryptierer"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button17
        '
        Me.Button17.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button17.Location = New System.Drawing.Point(258, 63)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(129, 26)
        Me.Button17.TabIndex = 30
        Me.Button17.Text = "Feldnamen auflisten"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(801, 104)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Label1"
        Me.Label1.Visible = False
        '
        'Button4
        '
        Me.Button4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button4.Image = Global.FotoVerwalter.My.Resources.Resources.delete_16x
        Me.Button4.Location = New System.Drawing.Point(1053, 18)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(149, 26)
        Me.Button4.TabIndex = 31
        Me.Button4.Text = "Alle Bilder löschen"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.BackgroundImage = Global.FotoVerwalter.My.Resources.Resources.delete_16x
        Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button2.Location = New System.Drawing.Point(258, 95)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(26, 26)
        Me.Button2.TabIndex = 32
        Me.ToolTip1.SetToolTip(Me.Button2, "Text löschen!")
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button5.BackgroundImage = Global.FotoVerwalter.My.Resources.Resources.delete_16x
        Me.Button5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button5.Location = New System.Drawing.Point(12, 18)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(26, 26)
        Me.Button5.TabIndex = 33
        Me.Button5.UseVisualStyleBackColor = True
        '
        'frmDevDevelopper
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1214, 494)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button17)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.TbxSqlTabelleLaden)
        Me.Controls.Add(Me.BtnTabellenLaden)
        Me.Controls.Add(Me.DgvEinzelheiten)
        Me.Controls.Add(Me.DgvTabellen)
        Me.Controls.Add(Me.BtnAlleTabellenLaden)
        Me.Controls.Add(Me.TbxSQLStatement)
        Me.Controls.Add(Me.Button1)
        Me.Name = "frmDevDevelopper"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Administrator"
        CType(Me.DgvTabellen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DgvEinzelheiten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Button1 As Button
    Friend WithEvents TbxSQLStatement As TextBox
    Friend WithEvents BtnAlleTabellenLaden As Button
    Friend WithEvents DgvTabellen As DataGridView
    Friend WithEvents DgvEinzelheiten As DataGridView
    Friend WithEvents BtnTabellenLaden As Button
    Friend WithEvents TbxSqlTabelleLaden As TextBox
    Friend WithEvents Button3 As Button
    Friend WithEvents Button17 As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Button4 As Button
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents Button2 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents ToolTip1 As ToolTip
End Class
