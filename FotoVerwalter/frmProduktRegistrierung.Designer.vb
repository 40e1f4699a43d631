<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProduktRegistrierung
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TbxEmail = New System.Windows.Forms.TextBox()
        Me.BtnRegistrieren = New System.Windows.Forms.Button()
        Me.BtnAbbrechen = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(18, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(400, 45)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Bitte registriere den FotoVerwalter vor der ersten Nutzung mit deiner E-Mail-Adresse."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 20)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "E-Mail-Adresse"
        '
        'TbxEmail
        '
        Me.TbxEmail.Location = New System.Drawing.Point(22, 95)
        Me.TbxEmail.Name = "TbxEmail"
        Me.TbxEmail.Size = New System.Drawing.Size(396, 26)
        Me.TbxEmail.TabIndex = 2
        '
        'BtnRegistrieren
        '
        Me.BtnRegistrieren.BackColor = System.Drawing.SystemColors.Control
        Me.BtnRegistrieren.ForeColor = System.Drawing.Color.Black
        Me.BtnRegistrieren.Location = New System.Drawing.Point(293, 140)
        Me.BtnRegistrieren.Name = "BtnRegistrieren"
        Me.BtnRegistrieren.Size = New System.Drawing.Size(125, 35)
        Me.BtnRegistrieren.TabIndex = 3
        Me.BtnRegistrieren.Text = "Registrieren"
        Me.BtnRegistrieren.UseVisualStyleBackColor = False
        '
        'BtnAbbrechen
        '
        Me.BtnAbbrechen.BackColor = System.Drawing.SystemColors.Control
        Me.BtnAbbrechen.ForeColor = System.Drawing.Color.Black
        Me.BtnAbbrechen.Location = New System.Drawing.Point(22, 140)
        Me.BtnAbbrechen.Name = "BtnAbbrechen"
        Me.BtnAbbrechen.Size = New System.Drawing.Size(125, 35)
        Me.BtnAbbrechen.TabIndex = 4
        Me.BtnAbbrechen.Text = "Abbrechen"
        Me.BtnAbbrechen.UseVisualStyleBackColor = False
        '
        'frmProduktRegistrierung
        '
        Me.AcceptButton = Me.BtnRegistrieren
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnAbbrechen
        Me.ClientSize = New System.Drawing.Size(440, 195)
        Me.Controls.Add(Me.BtnAbbrechen)
        Me.Controls.Add(Me.BtnRegistrieren)
        Me.Controls.Add(Me.TbxEmail)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.White
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProduktRegistrierung"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Produktregistrierung"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents TbxEmail As TextBox
    Friend WithEvents BtnRegistrieren As Button
    Friend WithEvents BtnAbbrechen As Button
End Class
