' Holds the main window's form-level state, builds its designer controls in the constructor, and
' releases the component container when the form is disposed.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.VisualStyles.VisualStyleElement


Partial Public Class FrmHauptfenster
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.

    Dim idx As Integer = 0
    Dim x As Integer = 0
    Dim y As Integer = 10
    Dim blLaufbild As Boolean = True
    Dim blFotoFixieren As Boolean = False
    Dim intID As Integer = -1
    Dim blPbx0Aktualisieren As Boolean = False
    Dim strFilter As String = ""
    Dim intLadezeit As Integer = 0
    Dim strGruppe As String = ""
    Dim strUnterGruppe As String = ""
    Dim strBildname As String = ""
    Dim strBildBeschreibung As String = ""
    Dim intBildID As Integer = 0
    Dim intRowindex As Integer = -1
    Dim frmgeladen As Boolean = False
    Dim blFotobuch As Boolean = False
    Dim blAbbruchFotobuchName As Boolean = True
    ''' <summary>
    ''' Takes its start value from strStartPath when each form instance is created.
    ''' </summary>
    Dim strPfadname As String = strStartPath
    Dim intFormat As Integer = 0
    Dim strLetzterBrowserPfad As String = ""
    Dim strDatumFilter As String = ""

    ''' <summary>
    ''' VB sets the field start values above before the constructor body, so they are in place when
    ''' InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit Dispose call, and only if a container
            ' exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is disposed even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
