<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBearbeitung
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
        components = New ComponentModel.Container()
        CbxGruppe = New ComboBox()
        cbxUnterGruppe = New ComboBox()
        Button1 = New Button()
        Button2 = New Button()
        tbxBeschreibung = New TextBox()
        GroupBox5 = New GroupBox()
        CbxName = New ComboBox()
        tbxDatum = New TextBox()
        Label5 = New Label()
        Label4 = New Label()
        Label3 = New Label()
        Label2 = New Label()
        Label1 = New Label()
        GroupBox1 = New GroupBox()
        tbxBeschreibungNeu = New TextBox()
        TbxNameNeu = New TextBox()
        TbxUntergruppeNeu = New TextBox()
        TbxGruppeNeu = New TextBox()
        Button3 = New Button()
        Button4 = New Button()
        Button5 = New Button()
        Button6 = New Button()
        ToolTip1 = New ToolTip(components)
        BtnTextÜbernehmen = New Button()
        tmrFormMove = New Timer(components)
        GroupBox5.SuspendLayout()
        GroupBox1.SuspendLayout()
        SuspendLayout()
        ' 
        ' CbxGruppe
        ' 
        CbxGruppe.FormattingEnabled = True
        CbxGruppe.Location = New Point(6, 44)
        CbxGruppe.Name = "CbxGruppe"
        CbxGruppe.Size = New Size(188, 21)
        CbxGruppe.TabIndex = 0
        ' 
        ' cbxUnterGruppe
        ' 
        cbxUnterGruppe.FormattingEnabled = True
        cbxUnterGruppe.Location = New Point(6, 91)
        cbxUnterGruppe.Name = "cbxUnterGruppe"
        cbxUnterGruppe.Size = New Size(188, 21)
        cbxUnterGruppe.TabIndex = 1
        ' 
        ' Button1
        ' 
        Button1.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Button1.ForeColor = Color.Black
        Button1.Location = New Point(12, 374)
        Button1.Name = "Button1"
        Button1.Size = New Size(78, 23)
        Button1.TabIndex = 2
        Button1.Text = "Abbrechen"
        Button1.UseVisualStyleBackColor = True
        ' 
        ' Button2
        ' 
        Button2.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Button2.ForeColor = Color.Black
        Button2.Location = New Point(364, 359)
        Button2.Name = "Button2"
        Button2.Size = New Size(154, 38)
        Button2.TabIndex = 3
        Button2.Text = "Übernehmen"
        Button2.UseVisualStyleBackColor = True
        ' 
        ' tbxBeschreibung
        ' 
        tbxBeschreibung.Location = New Point(9, 184)
        tbxBeschreibung.Multiline = True
        tbxBeschreibung.Name = "tbxBeschreibung"
        tbxBeschreibung.Size = New Size(188, 103)
        tbxBeschreibung.TabIndex = 0
        ' 
        ' GroupBox5
        ' 
        GroupBox5.Controls.Add(CbxName)
        GroupBox5.Controls.Add(tbxDatum)
        GroupBox5.Controls.Add(Label5)
        GroupBox5.Controls.Add(tbxBeschreibung)
        GroupBox5.Controls.Add(Label4)
        GroupBox5.Controls.Add(Label3)
        GroupBox5.Controls.Add(Label2)
        GroupBox5.Controls.Add(cbxUnterGruppe)
        GroupBox5.Controls.Add(Label1)
        GroupBox5.Controls.Add(CbxGruppe)
        GroupBox5.ForeColor = Color.White
        GroupBox5.Location = New Point(12, 6)
        GroupBox5.Name = "GroupBox5"
        GroupBox5.Size = New Size(206, 336)
        GroupBox5.TabIndex = 8
        GroupBox5.TabStop = False
        GroupBox5.Text = "Werte bisher"
        ' 
        ' CbxName
        ' 
        CbxName.FormattingEnabled = True
        CbxName.Location = New Point(6, 138)
        CbxName.Name = "CbxName"
        CbxName.Size = New Size(188, 21)
        CbxName.TabIndex = 7
        ' 
        ' tbxDatum
        ' 
        tbxDatum.Location = New Point(6, 310)
        tbxDatum.Name = "tbxDatum"
        tbxDatum.ReadOnly = True
        tbxDatum.Size = New Size(188, 20)
        tbxDatum.TabIndex = 5
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Location = New Point(3, 294)
        Label5.Name = "Label5"
        Label5.Size = New Size(150, 13)
        Label5.TabIndex = 6
        Label5.Text = "Aufnahmedatum nachrichtlich:"
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New Point(6, 168)
        Label4.Name = "Label4"
        Label4.Size = New Size(72, 13)
        Label4.TabIndex = 4
        Label4.Text = "Beschreibung"
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(3, 122)
        Label3.Name = "Label3"
        Label3.Size = New Size(54, 13)
        Label3.TabIndex = 3
        Label3.Text = "Fotoname"
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(3, 75)
        Label2.Name = "Label2"
        Label2.Size = New Size(71, 13)
        Label2.TabIndex = 2
        Label2.Text = "Gruppe"
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(6, 28)
        Label1.Name = "Label1"
        Label1.Size = New Size(42, 13)
        Label1.TabIndex = 1
        Label1.Text = "Kategorie"
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(BtnTextÜbernehmen)
        GroupBox1.Controls.Add(tbxBeschreibungNeu)
        GroupBox1.Controls.Add(TbxNameNeu)
        GroupBox1.Controls.Add(TbxUntergruppeNeu)
        GroupBox1.Controls.Add(TbxGruppeNeu)
        GroupBox1.ForeColor = Color.White
        GroupBox1.Location = New Point(310, 6)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(206, 293)
        GroupBox1.TabIndex = 9
        GroupBox1.TabStop = False
        GroupBox1.Text = "Werte neu"
        ' 
        ' tbxBeschreibungNeu
        ' 
        tbxBeschreibungNeu.Location = New Point(6, 184)
        tbxBeschreibungNeu.Multiline = True
        tbxBeschreibungNeu.Name = "tbxBeschreibungNeu"
        tbxBeschreibungNeu.Size = New Size(194, 103)
        tbxBeschreibungNeu.TabIndex = 3
        ' 
        ' TbxNameNeu
        ' 
        TbxNameNeu.Location = New Point(6, 138)
        TbxNameNeu.Name = "TbxNameNeu"
        TbxNameNeu.Size = New Size(194, 20)
        TbxNameNeu.TabIndex = 2
        ' 
        ' TbxUntergruppeNeu
        ' 
        TbxUntergruppeNeu.Location = New Point(6, 91)
        TbxUntergruppeNeu.Name = "TbxUntergruppeNeu"
        TbxUntergruppeNeu.Size = New Size(194, 20)
        TbxUntergruppeNeu.TabIndex = 1
        ' 
        ' TbxGruppeNeu
        ' 
        TbxGruppeNeu.Location = New Point(6, 44)
        TbxGruppeNeu.Name = "TbxGruppeNeu"
        TbxGruppeNeu.Size = New Size(194, 20)
        TbxGruppeNeu.TabIndex = 0
        ' 
        ' Button3
        ' 
        Button3.ForeColor = Color.Black
        Button3.Location = New Point(224, 50)
        Button3.Name = "Button3"
        Button3.Size = New Size(75, 23)
        Button3.TabIndex = 10
        Button3.Text = "---->"
        ToolTip1.SetToolTip(Button3, "Übernehmen!")
        Button3.UseVisualStyleBackColor = True
        ' 
        ' Button4
        ' 
        Button4.ForeColor = Color.Black
        Button4.Location = New Point(224, 97)
        Button4.Name = "Button4"
        Button4.Size = New Size(75, 23)
        Button4.TabIndex = 11
        Button4.Text = "---->"
        ToolTip1.SetToolTip(Button4, "Übernehmen!")
        Button4.UseVisualStyleBackColor = True
        ' 
        ' Button5
        ' 
        Button5.ForeColor = Color.Black
        Button5.Location = New Point(224, 144)
        Button5.Name = "Button5"
        Button5.Size = New Size(75, 23)
        Button5.TabIndex = 12
        Button5.Text = "---->"
        ToolTip1.SetToolTip(Button5, "Übernehmen!")
        Button5.UseVisualStyleBackColor = True
        ' 
        ' Button6
        ' 
        Button6.ForeColor = Color.Black
        Button6.Location = New Point(224, 190)
        Button6.Name = "Button6"
        Button6.Size = New Size(75, 23)
        Button6.TabIndex = 13
        Button6.Text = "---->"
        ToolTip1.SetToolTip(Button6, "Übernehmen!")
        Button6.UseVisualStyleBackColor = True
        ' 
        ' BtnTextÜbernehmen
        ' 
        BtnTextÜbernehmen.Location = New Point(92, 111)
        BtnTextÜbernehmen.Name = "BtnTextÜbernehmen"
        BtnTextÜbernehmen.Size = New Size(23, 28)
        BtnTextÜbernehmen.TabIndex = 5
        BtnTextÜbernehmen.UseVisualStyleBackColor = True
        ' 
        ' frmBearbeitung
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.DimGray
        ClientSize = New Size(530, 409)
        ControlBox = False
        Controls.Add(Button6)
        Controls.Add(Button5)
        Controls.Add(Button4)
        Controls.Add(Button3)
        Controls.Add(GroupBox1)
        Controls.Add(GroupBox5)
        Controls.Add(Button2)
        Controls.Add(Button1)
        ForeColor = Color.White
        MaximumSize = New Size(546, 425)
        MinimumSize = New Size(546, 425)
        Name = "frmBearbeitung"
        SizeGripStyle = SizeGripStyle.Hide
        StartPosition = FormStartPosition.CenterScreen
        GroupBox5.ResumeLayout(False)
        GroupBox5.PerformLayout()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        ResumeLayout(False)
    End Sub
    Friend WithEvents CbxGruppe As ComboBox
    Friend WithEvents cbxUnterGruppe As ComboBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents tbxBeschreibung As TextBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents tbxBeschreibungNeu As TextBox
    Friend WithEvents TbxNameNeu As TextBox
    Friend WithEvents TbxUntergruppeNeu As TextBox
    Friend WithEvents TbxGruppeNeu As TextBox
    Friend WithEvents Button3 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents tbxDatum As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents CbxName As ComboBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents BtnTextÜbernehmen As Button
    Friend WithEvents tmrFormMove As Timer
End Class
