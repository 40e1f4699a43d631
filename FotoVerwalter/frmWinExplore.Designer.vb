<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWinExplore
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
        Me.TrvOrdner = New System.Windows.Forms.TreeView()
        Me.LbxFotos = New System.Windows.Forms.ListBox()
        Me.PbxFoto = New System.Windows.Forms.PictureBox()
        Me.LblPfad = New System.Windows.Forms.Label()
        Me.BtnSchließen = New System.Windows.Forms.Button()
        CType(Me.PbxFoto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TrvOrdner
        '
        Me.TrvOrdner.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TrvOrdner.HideSelection = False
        Me.TrvOrdner.Location = New System.Drawing.Point(12, 12)
        Me.TrvOrdner.Name = "TrvOrdner"
        Me.TrvOrdner.Size = New System.Drawing.Size(260, 560)
        Me.TrvOrdner.TabIndex = 0
        '
        'LbxFotos
        '
        Me.LbxFotos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LbxFotos.FormattingEnabled = True
        Me.LbxFotos.IntegralHeight = False
        Me.LbxFotos.Location = New System.Drawing.Point(280, 12)
        Me.LbxFotos.Name = "LbxFotos"
        Me.LbxFotos.Size = New System.Drawing.Size(220, 560)
        Me.LbxFotos.TabIndex = 1
        '
        'PbxFoto
        '
        Me.PbxFoto.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PbxFoto.Location = New System.Drawing.Point(508, 12)
        Me.PbxFoto.Name = "PbxFoto"
        Me.PbxFoto.Size = New System.Drawing.Size(480, 560)
        Me.PbxFoto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PbxFoto.TabIndex = 2
        Me.PbxFoto.TabStop = False
        '
        'LblPfad
        '
        Me.LblPfad.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblPfad.AutoEllipsis = True
        Me.LblPfad.Location = New System.Drawing.Point(12, 585)
        Me.LblPfad.Name = "LblPfad"
        Me.LblPfad.Size = New System.Drawing.Size(840, 20)
        Me.LblPfad.TabIndex = 3
        '
        'BtnSchließen
        '
        Me.BtnSchließen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSchließen.BackColor = System.Drawing.SystemColors.Control
        Me.BtnSchließen.ForeColor = System.Drawing.Color.Black
        Me.BtnSchließen.Location = New System.Drawing.Point(868, 580)
        Me.BtnSchließen.Name = "BtnSchließen"
        Me.BtnSchließen.Size = New System.Drawing.Size(120, 30)
        Me.BtnSchließen.TabIndex = 4
        Me.BtnSchließen.Text = "Schließen"
        Me.BtnSchließen.UseVisualStyleBackColor = False
        '
        'frmWinExplore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnSchließen
        Me.ClientSize = New System.Drawing.Size(1000, 620)
        Me.Controls.Add(Me.BtnSchließen)
        Me.Controls.Add(Me.LblPfad)
        Me.Controls.Add(Me.PbxFoto)
        Me.Controls.Add(Me.LbxFotos)
        Me.Controls.Add(Me.TrvOrdner)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.White
        Me.Name = "frmWinExplore"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Explorer"
        CType(Me.PbxFoto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TrvOrdner As TreeView
    Friend WithEvents LbxFotos As ListBox
    Friend WithEvents PbxFoto As PictureBox
    Friend WithEvents LblPfad As Label
    Friend WithEvents BtnSchließen As Button
End Class
