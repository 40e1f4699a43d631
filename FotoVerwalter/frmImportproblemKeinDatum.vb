''' <summary>
''' Asks the user what to do with a photo whose metadata holds no capture date, then hands the
''' choice back through read-only properties once the form is closed. The constructor stores the
''' source code, and Load uses it to pick the message text. The radio buttons and the checkbox
''' update private fields as they change, and the two buttons only set the abort flag and close the
''' form, so the caller reads _abbruch, _Verhalten and _Übernehmen after the dialog returns.
''' </summary>
Public Class frmImportproblemKeinDatum
    ''' <summary>
    ''' Starts True, so closing the form by any way other than BtnWeiter reports an abort.
    ''' </summary>
    Private blAbbruch As Boolean = True
    ''' <summary>
    ''' Starts at 2, the same code RadioButton3 sets, so it holds even if no radio button changes.
    ''' </summary>
    Private intVerhalten As Integer = 2
    Private blÜbernehmen As Boolean = False
    Private _Quelle As Integer


    Public Sub New(Quelle As Integer)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _Quelle = Quelle
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles BtnQuit.Click
        blAbbruch = True
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles BtnWeiter.Click
        blAbbruch = False
        Me.Close()
    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        ' The unchecking event of the previously selected button fails this test, so only the
        ' newly checked button writes its code.
        If sender.checked = True Then intVerhalten = 0
    End Sub
    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        If sender.checked = True Then intVerhalten = 1
    End Sub

    Private Sub RadioButton3_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton3.CheckedChanged
        If sender.checked = True Then intVerhalten = 2
    End Sub

    Public ReadOnly Property _abbruch() As Boolean
        Get
            Return blAbbruch
        End Get
    End Property
    Public ReadOnly Property _Verhalten As Integer
        Get
            Return intVerhalten
        End Get
    End Property
    Public ReadOnly Property _Übernehmen As Boolean
        Get
            Return blÜbernehmen
        End Get
    End Property

    Private Sub ChbxÜbernehmen_CheckedChanged(sender As Object, e As EventArgs) Handles ChbxÜbernehmen.CheckedChanged
        If sender.checked = True Then
            blÜbernehmen = True
        Else
            blÜbernehmen = False
        End If

    End Sub

    Private Sub frmMigrationsproblem_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Any source value other than 1 gets the migration text.
        If _Quelle = 1 Then
            Label1.Text = "Das Foto kann noch nicht umbenannt werden, da es in den Metadaten kein Aufnahmedatum enthält"
        Else
            Label1.Text = "Das Foto kann noch nicht migriert werden, da es in den Metadaten kein Aufnahmedatum enthält"
        End If

    End Sub
End Class
