' Holds the program-wide state that its forms share: registry handles, Firebird client objects,
' image lists, form instances, display colors and fixed texts. All of it lives in a module, so
' every form reads and writes the same values without passing them along. Fields with initializers
' are set when the module is first touched; the others stay Nothing until other code assigns them.
Imports System.Text
Imports System.Windows.Forms.ListView
Imports System.Net

Module Definitions

    Public key As String = ""
    Public strStartPath As String = ""
    Public BasisKey As Microsoft.Win32.RegistryKey
    Public KeyName As String
    Public strPingURLCynetor As String = "www.fotosoftware.example"
    Public blNetzwerkverbindung As Boolean = False
    Public mldgKeinNetzwerk As String = "Zur Zeit besteht keine Internetverbindung"

    ''' <summary>
    ''' Both registry handles start as Nothing and must be opened before any member is called on
    ''' them.
    ''' </summary>
    Public HKLM64 As Microsoft.Win32.RegistryKey = Nothing
    Public rk2 As Microsoft.Win32.RegistryKey = Nothing

    Public strFirebird32AktuellerInst_Name As String = "Firebird-2.5.6.27020_0_Win32"
    Public strFirebird64AktuellerInst_Name As String = "Firebird-2.5.6.27020_0_x64.exe"

    Public strFunktion As String = "Funktion steht in dieser Programmversion nicht zur Verfügung"
    Public strRegPfad As String = "Software\NORSANIA\FotoVerwalter"

    Public strFtpUser As String 'Benutzername
    Public strFtpPassword As String 'Passwort

    Public _frmUmbenennen As frmUmbenennen

    ''' <summary>
    ''' Unlike tblFotos, these lists are declared without New, so each stays Nothing until it is
    ''' assigned.
    ''' </summary>
    Public lstKonvertierteFotosLöschen As List(Of String)

    'öffentliche Listen oder andere Collections oder dergl. die zwischen mehreren Formen
    Public lstAlleBilder As List(Of String) 'Bilddaten aller Bilder im Ordner
    Public tblFotos As New System.Data.DataTable

    Public lstIndexAusgewählteBilder As List(Of Integer)

    Public _frmDateitypKonvertieren As frmDateitypKonvertieren
    Public _frmSpeichern As frmImport
    Public sb As StringBuilder

    ''' <summary>
    ''' A single connection, command and pair of data adapters serve every caller, so whatever one
    ''' form leaves in Fbcmd or sql is what the next caller finds.
    ''' </summary>
    Public FbCn As FirebirdSql.Data.FirebirdClient.FbConnection
    Public Fbcmd As FirebirdSql.Data.FirebirdClient.FbCommand
    Public FbDa As FirebirdSql.Data.FirebirdClient.FbDataAdapter
    Public FbDaLage As FirebirdSql.Data.FirebirdClient.FbDataAdapter
    Public sql As String
    Public Bytes() As Byte
    Public drnew As DataRow

    Public htControls As Hashtable

    Public loopThread As Threading.Thread
    Public loopThreadStartform As Threading.Thread
    Public Name As String
    Public col1 As String
    Public col2 As String
    Public col3 As String
    Public col4 As String
    Public col5 As String
    Public col6 As String
    Public col7 As String
    Public col8 As String
    Public col9 As String
    Public col10 As String
    Public col11 As String
    Public col12 As String
    Public col13 As String
    Public col14 As String

    Public lstOutOfMemoryException As List(Of String)
    Public imgOriginalbild As Image

    Public lstIDNeueGruppe As List(Of Integer)

    ''' <summary>
    ''' Initializers run in declaration order, so this field must stay above clrHintergrund, which
    ''' copies it; placed below, clrHintergrund would get Color.Empty.
    ''' </summary>
    Private ReadOnly colorCtlBackground5 As Color = Color.FromArgb(47, 47, 50)
    Public clrHintergrund As Color = colorCtlBackground5
    Public colorBackground As Color = Color.FromArgb(192, 192, 192)
    Public colorCtlBackground1 As Color = Color.FromArgb(255, 255, 192)
    Public colorCtlBackground2 As Color = Color.Tan
    Public colorCtlBackground4 As Color = Color.FromArgb(234, 192, 0)
    Public colorCtlBackground3 As Color = Color.LightGreen

    Public filterLagemeldungen As String = ""

    Public strVerbindungsstring As String = ""
    Public appLocation As New Point(0, 0)
    Public cursorLocation As New Point(0, 0)

    Public blNeustartDB As Boolean = False

    ''' <summary>
    ''' Resolved once when the module is first used; if the host lookup throws, any access to this
    ''' module fails with a TypeInitializationException.
    ''' </summary>
    Public Addresslist As IPAddress() = Dns.GetHostEntry(Dns.GetHostName).AddressList

    Public strZielEmailAdresseNORSANIA As String = "support@fotosoftware.example"
    Public strLetzterPfad As String = ""
    Public strTeamviewerVersion As String = "TeamViewer_Setup_de.exe"
End Module

''' <summary>
''' The values are the Windows property item IDs for these tags, for example Title = 40091 (hex
''' 9C9B), so they can be passed to Image.GetPropertyItem.
''' </summary>
Public Enum EXIFProperty As Integer
    Title = 40091
    Author = 40093
    Keywords = 40094
    Comments = 40092
End Enum

''' <summary>
''' Connected is 0, so a variable of this type that was never assigned reads as Connected.
''' </summary>
Public Enum InternetConnectionState As Integer
    Connected = 0
    Disconnected = 1
End Enum
