<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmImport
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnOrdner = New System.Windows.Forms.Button()
        Me.LblPfad = New System.Windows.Forms.Label()
        Me.LbxFotos = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CbxKategorie = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CbxGruppe = New System.Windows.Forms.ComboBox()
        Me.BtnZurück = New System.Windows.Forms.Button()
        Me.BtnImportieren = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(496, 45)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Fotos eines Ordners in die Datenbank importieren" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(ohne Auswahl werden alle Fotos importiert)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnOrdner
        '
        Me.BtnOrdner.Location = New System.Drawing.Point(12, 62)
        Me.BtnOrdner.Name = "BtnOrdner"
        Me.BtnOrdner.Size = New System.Drawing.Size(125, 30)
        Me.BtnOrdner.TabIndex = 1
        Me.BtnOrdner.Text = "Ordner wählen"
        Me.BtnOrdner.UseVisualStyleBackColor = True
        '
        'LblPfad
        '
        Me.LblPfad.AutoEllipsis = True
        Me.LblPfad.Location = New System.Drawing.Point(145, 62)
        Me.LblPfad.Name = "LblPfad"
        Me.LblPfad.Size = New System.Drawing.Size(363, 30)
        Me.LblPfad.TabIndex = 2
        Me.LblPfad.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbxFotos
        '
        Me.LbxFotos.BackColor = System.Drawing.SystemColors.Window
        Me.LbxFotos.Location = New System.Drawing.Point(12, 100)
        Me.LbxFotos.Name = "LbxFotos"
        Me.LbxFotos.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.LbxFotos.Size = New System.Drawing.Size(496, 199)
        Me.LbxFotos.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 316)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Kategorie"
        '
        'CbxKategorie
        '
        Me.CbxKategorie.Location = New System.Drawing.Point(100, 312)
        Me.CbxKategorie.Name = "CbxKategorie"
        Me.CbxKategorie.Size = New System.Drawing.Size(408, 21)
        Me.CbxKategorie.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 350)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Gruppe"
        '
        'CbxGruppe
        '
        Me.CbxGruppe.Location = New System.Drawing.Point(100, 346)
        Me.CbxGruppe.Name = "CbxGruppe"
        Me.CbxGruppe.Size = New System.Drawing.Size(408, 21)
        Me.CbxGruppe.TabIndex = 7
        '
        'BtnZurück
        '
        Me.BtnZurück.Location = New System.Drawing.Point(12, 390)
        Me.BtnZurück.Name = "BtnZurück"
        Me.BtnZurück.Size = New System.Drawing.Size(125, 35)
        Me.BtnZurück.TabIndex = 9
        Me.BtnZurück.Text = "Zurück"
        Me.BtnZurück.UseVisualStyleBackColor = True
        '
        'BtnImportieren
        '
        Me.BtnImportieren.Enabled = False
        Me.BtnImportieren.Location = New System.Drawing.Point(383, 390)
        Me.BtnImportieren.Name = "BtnImportieren"
        Me.BtnImportieren.Size = New System.Drawing.Size(125, 35)
        Me.BtnImportieren.TabIndex = 8
        Me.BtnImportieren.Text = "Importieren"
        Me.BtnImportieren.UseVisualStyleBackColor = True
        '
        'frmImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(520, 437)
        Me.Controls.Add(Me.BtnImportieren)
        Me.Controls.Add(Me.BtnZurück)
        Me.Controls.Add(Me.CbxGruppe)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CbxKategorie)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LbxFotos)
        Me.Controls.Add(Me.LblPfad)
        Me.Controls.Add(Me.BtnOrdner)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmImport"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fotos importieren"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents BtnOrdner As Button
    Friend WithEvents LblPfad As Label
    Friend WithEvents LbxFotos As ListBox
    Friend WithEvents Label2 As Label
    Friend WithEvents CbxKategorie As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents CbxGruppe As ComboBox
    Friend WithEvents BtnZurück As Button
    Friend WithEvents BtnImportieren As Button
End Class
