<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFotobuch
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
        Me.BtnWeiter = New System.Windows.Forms.Button()
        Me.BtnQuit = New System.Windows.Forms.Button()
        Me.TbxBuchname = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LblPfad = New System.Windows.Forms.Label()
        Me.RdbtnOrdnerErstellen = New System.Windows.Forms.RadioButton()
        Me.RdbtnDateibrowser = New System.Windows.Forms.RadioButton()
        Me.GbxFormat = New System.Windows.Forms.GroupBox()
        Me.Rdbtn7 = New System.Windows.Forms.RadioButton()
        Me.Rdbtn6 = New System.Windows.Forms.RadioButton()
        Me.Rdbtn4 = New System.Windows.Forms.RadioButton()
        Me.Rdbtn2 = New System.Windows.Forms.RadioButton()
        Me.Rdbtn5 = New System.Windows.Forms.RadioButton()
        Me.Rdbtn3 = New System.Windows.Forms.RadioButton()
        Me.Rdbtn1 = New System.Windows.Forms.RadioButton()
        Me.GbxZiel = New System.Windows.Forms.GroupBox()
        Me.GbxFormat.SuspendLayout()
        Me.GbxZiel.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnWeiter
        '
        Me.BtnWeiter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnWeiter.Location = New System.Drawing.Point(183, 385)
        Me.BtnWeiter.Margin = New System.Windows.Forms.Padding(5)
        Me.BtnWeiter.Name = "BtnWeiter"
        Me.BtnWeiter.Size = New System.Drawing.Size(125, 35)
        Me.BtnWeiter.TabIndex = 0
        Me.BtnWeiter.Text = "Weiter"
        Me.BtnWeiter.UseVisualStyleBackColor = True
        Me.BtnWeiter.Visible = False
        '
        'BtnQuit
        '
        Me.BtnQuit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnQuit.Location = New System.Drawing.Point(14, 385)
        Me.BtnQuit.Margin = New System.Windows.Forms.Padding(5)
        Me.BtnQuit.Name = "BtnQuit"
        Me.BtnQuit.Size = New System.Drawing.Size(125, 35)
        Me.BtnQuit.TabIndex = 1
        Me.BtnQuit.Text = "Abbrechen"
        Me.BtnQuit.UseVisualStyleBackColor = True
        '
        'TbxBuchname
        '
        Me.TbxBuchname.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TbxBuchname.Location = New System.Drawing.Point(22, 131)
        Me.TbxBuchname.Margin = New System.Windows.Forms.Padding(5)
        Me.TbxBuchname.Name = "TbxBuchname"
        Me.TbxBuchname.Size = New System.Drawing.Size(256, 26)
        Me.TbxBuchname.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 106)
        Me.Label1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(129, 20)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Fotobuchname"
        '
        'LblPfad
        '
        Me.LblPfad.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblPfad.AutoSize = True
        Me.LblPfad.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPfad.Location = New System.Drawing.Point(18, 162)
        Me.LblPfad.Name = "LblPfad"
        Me.LblPfad.Size = New System.Drawing.Size(49, 16)
        Me.LblPfad.TabIndex = 5
        Me.LblPfad.Text = "Label2"
        Me.LblPfad.Visible = False
        '
        'RdbtnOrdnerErstellen
        '
        Me.RdbtnOrdnerErstellen.AutoSize = True
        Me.RdbtnOrdnerErstellen.Checked = True
        Me.RdbtnOrdnerErstellen.Location = New System.Drawing.Point(21, 64)
        Me.RdbtnOrdnerErstellen.Name = "RdbtnOrdnerErstellen"
        Me.RdbtnOrdnerErstellen.Size = New System.Drawing.Size(255, 24)
        Me.RdbtnOrdnerErstellen.TabIndex = 6
        Me.RdbtnOrdnerErstellen.TabStop = True
        Me.RdbtnOrdnerErstellen.Text = "Ordner erstellen und merken"
        Me.RdbtnOrdnerErstellen.UseVisualStyleBackColor = True
        '
        'RdbtnDateibrowser
        '
        Me.RdbtnDateibrowser.AutoSize = True
        Me.RdbtnDateibrowser.Location = New System.Drawing.Point(23, 34)
        Me.RdbtnDateibrowser.Name = "RdbtnDateibrowser"
        Me.RdbtnDateibrowser.Size = New System.Drawing.Size(202, 24)
        Me.RdbtnDateibrowser.TabIndex = 7
        Me.RdbtnDateibrowser.TabStop = True
        Me.RdbtnDateibrowser.Text = "Ordnerbrowser öffnen"
        Me.RdbtnDateibrowser.UseVisualStyleBackColor = True
        '
        'GbxFormat
        '
        Me.GbxFormat.Controls.Add(Me.Rdbtn7)
        Me.GbxFormat.Controls.Add(Me.Rdbtn6)
        Me.GbxFormat.Controls.Add(Me.Rdbtn4)
        Me.GbxFormat.Controls.Add(Me.Rdbtn2)
        Me.GbxFormat.Controls.Add(Me.Rdbtn5)
        Me.GbxFormat.Controls.Add(Me.Rdbtn3)
        Me.GbxFormat.Controls.Add(Me.Rdbtn1)
        Me.GbxFormat.Location = New System.Drawing.Point(12, 12)
        Me.GbxFormat.Name = "GbxFormat"
        Me.GbxFormat.Size = New System.Drawing.Size(296, 152)
        Me.GbxFormat.TabIndex = 8
        Me.GbxFormat.TabStop = False
        Me.GbxFormat.Text = "Ausgabeformat"
        '
        'Rdbtn7
        '
        Me.Rdbtn7.AutoSize = True
        Me.Rdbtn7.Location = New System.Drawing.Point(59, 25)
        Me.Rdbtn7.Name = "Rdbtn7"
        Me.Rdbtn7.Size = New System.Drawing.Size(187, 24)
        Me.Rdbtn7.TabIndex = 6
        Me.Rdbtn7.Text = "Original beibehalten"
        Me.Rdbtn7.UseVisualStyleBackColor = True
        '
        'Rdbtn6
        '
        Me.Rdbtn6.AutoSize = True
        Me.Rdbtn6.Location = New System.Drawing.Point(182, 115)
        Me.Rdbtn6.Name = "Rdbtn6"
        Me.Rdbtn6.Size = New System.Drawing.Size(64, 24)
        Me.Rdbtn6.TabIndex = 5
        Me.Rdbtn6.Text = ".wmf"
        Me.Rdbtn6.UseVisualStyleBackColor = True
        '
        'Rdbtn4
        '
        Me.Rdbtn4.AutoSize = True
        Me.Rdbtn4.Location = New System.Drawing.Point(182, 85)
        Me.Rdbtn4.Name = "Rdbtn4"
        Me.Rdbtn4.Size = New System.Drawing.Size(62, 24)
        Me.Rdbtn4.TabIndex = 4
        Me.Rdbtn4.Text = ".png"
        Me.Rdbtn4.UseVisualStyleBackColor = True
        '
        'Rdbtn2
        '
        Me.Rdbtn2.AutoSize = True
        Me.Rdbtn2.Location = New System.Drawing.Point(182, 54)
        Me.Rdbtn2.Name = "Rdbtn2"
        Me.Rdbtn2.Size = New System.Drawing.Size(52, 24)
        Me.Rdbtn2.TabIndex = 3
        Me.Rdbtn2.Text = ".gif"
        Me.Rdbtn2.UseVisualStyleBackColor = True
        '
        'Rdbtn5
        '
        Me.Rdbtn5.AutoSize = True
        Me.Rdbtn5.Location = New System.Drawing.Point(59, 114)
        Me.Rdbtn5.Name = "Rdbtn5"
        Me.Rdbtn5.Size = New System.Drawing.Size(54, 24)
        Me.Rdbtn5.TabIndex = 2
        Me.Rdbtn5.Text = ".tiff"
        Me.Rdbtn5.UseVisualStyleBackColor = True
        '
        'Rdbtn3
        '
        Me.Rdbtn3.AutoSize = True
        Me.Rdbtn3.Location = New System.Drawing.Point(59, 84)
        Me.Rdbtn3.Name = "Rdbtn3"
        Me.Rdbtn3.Size = New System.Drawing.Size(56, 24)
        Me.Rdbtn3.TabIndex = 1
        Me.Rdbtn3.Text = ".jpg"
        Me.Rdbtn3.UseVisualStyleBackColor = True
        '
        'Rdbtn1
        '
        Me.Rdbtn1.AutoSize = True
        Me.Rdbtn1.Location = New System.Drawing.Point(59, 54)
        Me.Rdbtn1.Name = "Rdbtn1"
        Me.Rdbtn1.Size = New System.Drawing.Size(66, 24)
        Me.Rdbtn1.TabIndex = 0
        Me.Rdbtn1.Text = ".bmp"
        Me.Rdbtn1.UseVisualStyleBackColor = True
        '
        'GbxZiel
        '
        Me.GbxZiel.Controls.Add(Me.RdbtnDateibrowser)
        Me.GbxZiel.Controls.Add(Me.RdbtnOrdnerErstellen)
        Me.GbxZiel.Controls.Add(Me.LblPfad)
        Me.GbxZiel.Controls.Add(Me.TbxBuchname)
        Me.GbxZiel.Controls.Add(Me.Label1)
        Me.GbxZiel.Enabled = False
        Me.GbxZiel.Location = New System.Drawing.Point(12, 176)
        Me.GbxZiel.Name = "GbxZiel"
        Me.GbxZiel.Size = New System.Drawing.Size(296, 189)
        Me.GbxZiel.TabIndex = 9
        Me.GbxZiel.TabStop = False
        Me.GbxZiel.Text = "Fotoziel"
        '
        'frmFotobuch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(322, 439)
        Me.ControlBox = False
        Me.Controls.Add(Me.GbxZiel)
        Me.Controls.Add(Me.GbxFormat)
        Me.Controls.Add(Me.BtnQuit)
        Me.Controls.Add(Me.BtnWeiter)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximumSize = New System.Drawing.Size(338, 455)
        Me.MinimumSize = New System.Drawing.Size(338, 455)
        Me.Name = "frmFotobuch"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.GbxFormat.ResumeLayout(False)
        Me.GbxFormat.PerformLayout()
        Me.GbxZiel.ResumeLayout(False)
        Me.GbxZiel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BtnWeiter As Button
    Friend WithEvents BtnQuit As Button
    Friend WithEvents TbxBuchname As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents LblPfad As Label
    Friend WithEvents RdbtnOrdnerErstellen As RadioButton
    Friend WithEvents RdbtnDateibrowser As RadioButton
    Friend WithEvents GbxFormat As GroupBox
    Friend WithEvents Rdbtn6 As RadioButton
    Friend WithEvents Rdbtn4 As RadioButton
    Friend WithEvents Rdbtn2 As RadioButton
    Friend WithEvents Rdbtn5 As RadioButton
    Friend WithEvents Rdbtn3 As RadioButton
    Friend WithEvents Rdbtn1 As RadioButton
    Friend WithEvents Rdbtn7 As RadioButton
    Friend WithEvents GbxZiel As GroupBox
End Class
