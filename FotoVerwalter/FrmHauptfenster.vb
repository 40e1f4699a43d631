' Declares the controls and private state of the main window in a designer-generated partial
' class, with no behavior defined in this file. The WithEvents fields let event handlers attach
' through Handles clauses. The private fields at the end are declared without WithEvents, so their
' events can only be wired with AddHandler.
Imports System.ComponentModel
Imports FirebirdSql.Data.FirebirdClient
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Drawing.Imaging
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmHauptfenster
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents BmpToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents JpgToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents PngToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents TiffToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents GifToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents WmfToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI1 As Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI2 As Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI3 As Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI4 As Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI5 As Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI6 As Windows.Forms.ToolStripMenuItem
    Friend WithEvents KonvertierungToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtnFilter As Windows.Forms.Button
    Friend WithEvents FixierenToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents DasBasisfensterToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModulUmbenennungToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModulImportToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModulKonvertierungToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModulFotobuchPlanenToolStripMenuItem1 As Windows.Forms.ToolStripMenuItem
    Friend WithEvents KontextMenüNeugruppierung As Windows.Forms.ContextMenuStrip
    Friend WithEvents NeueGruppierungTSMI As Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler may update controls
    ''' directly, and it fires only while Enabled is true.
    ''' </summary>
    Friend WithEvents TmrSlideshow As Windows.Forms.Timer
    Friend WithEvents BtnSlideshowStop As Windows.Forms.Button
    Friend WithEvents BtnSlideshowStart As Windows.Forms.Button
    Friend WithEvents BtnDrehen As Button
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents FilterSetzenToolStripMenuItem As ToolStripMenuItem

    Friend WithEvents PbxVollbild As PictureBox

    ''' <summary>
    ''' Power Packs shapes are drawn only when they are placed in a ShapeContainer's Shapes
    ''' collection, so the oval shape fields below depend on this container.
    ''' </summary>
    Private ShapeCont As ShapeContainer
    Private OSLinks, OSRechts, OSDelete As OvalShape
    ''' <summary>
    ''' A DataView presents filtered and sorted rows of a DataTable without copying them.
    ''' </summary>
    Private dv As DataView
    ''' <summary>
    ''' Image implements IDisposable, so images held here keep their GDI+ resources until they are
    ''' disposed.
    ''' </summary>
    Private lst As List(Of Image)

    Private pbxNeu As PictureBox
    Private anpassen As clsAufloesung

    ''' <summary>
    ''' Stays Nothing until it is first assigned, so any reader must allow for that.
    ''' </summary>
    Private LetztesAusgewähltesFoto As Image

End Class
