<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDateitypKonvertieren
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
        Me.GbxFormat = New System.Windows.Forms.GroupBox()
        Me.Rdbtn1 = New System.Windows.Forms.RadioButton()
        Me.Rdbtn2 = New System.Windows.Forms.RadioButton()
        Me.Rdbtn3 = New System.Windows.Forms.RadioButton()
        Me.Rdbtn4 = New System.Windows.Forms.RadioButton()
        Me.Rdbtn5 = New System.Windows.Forms.RadioButton()
        Me.Rdbtn6 = New System.Windows.Forms.RadioButton()
        Me.BtnZurück = New System.Windows.Forms.Button()
        Me.BtnKonvertieren = New System.Windows.Forms.Button()
        Me.GbxFormat.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(496, 45)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Fotos in einen anderen Dateityp konvertieren" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(ohne Auswahl werden alle Fotos konvertiert)"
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
        'GbxFormat
        '
        Me.GbxFormat.Controls.Add(Me.Rdbtn1)
        Me.GbxFormat.Controls.Add(Me.Rdbtn2)
        Me.GbxFormat.Controls.Add(Me.Rdbtn3)
        Me.GbxFormat.Controls.Add(Me.Rdbtn4)
        Me.GbxFormat.Controls.Add(Me.Rdbtn5)
        Me.GbxFormat.Controls.Add(Me.Rdbtn6)
        Me.GbxFormat.Location = New System.Drawing.Point(12, 310)
        Me.GbxFormat.Name = "GbxFormat"
        Me.GbxFormat.Size = New System.Drawing.Size(496, 60)
        Me.GbxFormat.TabIndex = 4
        Me.GbxFormat.TabStop = False
        Me.GbxFormat.Text = "Neuer Dateityp"
        '
        'Rdbtn1
        '
        Me.Rdbtn1.AutoSize = True
        Me.Rdbtn1.Checked = True
        Me.Rdbtn1.Location = New System.Drawing.Point(20, 25)
        Me.Rdbtn1.Name = "Rdbtn1"
        Me.Rdbtn1.Size = New System.Drawing.Size(60, 17)
        Me.Rdbtn1.TabIndex = 0
        Me.Rdbtn1.Text = ".bmp"
        Me.Rdbtn1.UseVisualStyleBackColor = True
        '
        'Rdbtn2
        '
        Me.Rdbtn2.AutoSize = True
        Me.Rdbtn2.Location = New System.Drawing.Point(100, 25)
        Me.Rdbtn2.Name = "Rdbtn2"
        Me.Rdbtn2.Size = New System.Drawing.Size(60, 17)
        Me.Rdbtn2.TabIndex = 1
        Me.Rdbtn2.Text = ".gif"
        Me.Rdbtn2.UseVisualStyleBackColor = True
        '
        'Rdbtn3
        '
        Me.Rdbtn3.AutoSize = True
        Me.Rdbtn3.Location = New System.Drawing.Point(180, 25)
        Me.Rdbtn3.Name = "Rdbtn3"
        Me.Rdbtn3.Size = New System.Drawing.Size(60, 17)
        Me.Rdbtn3.TabIndex = 2
        Me.Rdbtn3.Text = ".jpg"
        Me.Rdbtn3.UseVisualStyleBackColor = True
        '
        'Rdbtn4
        '
        Me.Rdbtn4.AutoSize = True
        Me.Rdbtn4.Location = New System.Drawing.Point(260, 25)
        Me.Rdbtn4.Name = "Rdbtn4"
        Me.Rdbtn4.Size = New System.Drawing.Size(60, 17)
        Me.Rdbtn4.TabIndex = 3
        Me.Rdbtn4.Text = ".png"
        Me.Rdbtn4.UseVisualStyleBackColor = True
        '
        'Rdbtn5
        '
        Me.Rdbtn5.AutoSize = True
        Me.Rdbtn5.Location = New System.Drawing.Point(340, 25)
        Me.Rdbtn5.Name = "Rdbtn5"
        Me.Rdbtn5.Size = New System.Drawing.Size(60, 17)
        Me.Rdbtn5.TabIndex = 4
        Me.Rdbtn5.Text = ".tiff"
        Me.Rdbtn5.UseVisualStyleBackColor = True
        '
        'Rdbtn6
        '
        Me.Rdbtn6.AutoSize = True
        Me.Rdbtn6.Location = New System.Drawing.Point(420, 25)
        Me.Rdbtn6.Name = "Rdbtn6"
        Me.Rdbtn6.Size = New System.Drawing.Size(60, 17)
        Me.Rdbtn6.TabIndex = 5
        Me.Rdbtn6.Text = ".wmf"
        Me.Rdbtn6.UseVisualStyleBackColor = True
        '
        'BtnZurück
        '
        Me.BtnZurück.Location = New System.Drawing.Point(12, 390)
        Me.BtnZurück.Name = "BtnZurück"
        Me.BtnZurück.Size = New System.Drawing.Size(125, 35)
        Me.BtnZurück.TabIndex = 6
        Me.BtnZurück.Text = "Zurück"
        Me.BtnZurück.UseVisualStyleBackColor = True
        '
        'BtnKonvertieren
        '
        Me.BtnKonvertieren.Enabled = False
        Me.BtnKonvertieren.Location = New System.Drawing.Point(383, 390)
        Me.BtnKonvertieren.Name = "BtnKonvertieren"
        Me.BtnKonvertieren.Size = New System.Drawing.Size(125, 35)
        Me.BtnKonvertieren.TabIndex = 5
        Me.BtnKonvertieren.Text = "Konvertieren"
        Me.BtnKonvertieren.UseVisualStyleBackColor = True
        '
        'frmDateitypKonvertieren
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(520, 437)
        Me.Controls.Add(Me.BtnKonvertieren)
        Me.Controls.Add(Me.BtnZurück)
        Me.Controls.Add(Me.GbxFormat)
        Me.Controls.Add(Me.LbxFotos)
        Me.Controls.Add(Me.LblPfad)
        Me.Controls.Add(Me.BtnOrdner)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmDateitypKonvertieren"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Dateityp konvertieren"
        Me.GbxFormat.ResumeLayout(False)
        Me.GbxFormat.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents BtnOrdner As Button
    Friend WithEvents LblPfad As Label
    Friend WithEvents LbxFotos As ListBox
    Friend WithEvents GbxFormat As GroupBox
    Friend WithEvents Rdbtn1 As RadioButton
    Friend WithEvents Rdbtn2 As RadioButton
    Friend WithEvents Rdbtn3 As RadioButton
    Friend WithEvents Rdbtn4 As RadioButton
    Friend WithEvents Rdbtn5 As RadioButton
    Friend WithEvents Rdbtn6 As RadioButton
    Friend WithEvents BtnZurück As Button
    Friend WithEvents BtnKonvertieren As Button
End Class
