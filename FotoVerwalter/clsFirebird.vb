Option Explicit On


Imports System.Data
Imports System.Security.AccessControl
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports System.Threading
Imports System.Data.SqlClient
Imports System.ComponentModel



Public Class clsFirebird

    ''' <summary>
    ''' Registry root opened on the 64-bit view in Firebird_Server_installieren. It is kept as a
    ''' field so the fertig block can close it on every path that reaches it.
    ''' </summary>
    Private HKLM64 As Microsoft.Win32.RegistryKey = Nothing
    ''' <summary>
    ''' Instances key found under HKLM64; a non-Nothing value after the lookups means a server
    ''' registration exists.
    ''' </summary>
    Private rk2 As Microsoft.Win32.RegistryKey = Nothing
    Private strXmlLizenzDateiName As String = "FVLizenz"
    Private strXmlLizenzElementgruppenName As String = "Parameter"
    Private Lizenzschlüssel As String = "Lizenzschlüssel"
    Private AktDatum As String = "AktDatum"
    Private ProgrammName As String = "ProgrammName"
    Private strXmlLizenzElement4Name As String = "Parameter4"
    Private strXmlLizenzElement5Name As String = "Parameter5"
    Private strXmlLizenzElement6Name As String = "Parameter6"
    Private strXmlLizenzElement7Name As String = "Parameter7"
    Private strXmlLizenzElement8Name As String = "Parameter8"
    Private strXmlLizenzElement9Name As String = "Parameter9"
    Private strXmlLizenzElement10Name As String = "Parameter10"
    Private strXmlLizenzElement11Name As String = "Parameter11"
    Private strXmlLizenzElement12Name As String = "Parameter12"
    Private strXmlLizenzElement13Name As String = "Parameter13"
    Private strXmlLizenzElement14Name As String = "Parameter14"
    Private strXmlLizenzElement15Name As String = "Parameter15"
    Private strXmlLizenzElement16Name As String = "Parameter16"
    ''' <summary>
    ''' Application start folder; only its drive root is used, as the fallback program folder in
    ''' Ist_Firebird_Server_installiert.
    ''' </summary>
    Private _appStartPath As String


    Public Sub New(appStartPath As String)
        _appStartPath = appStartPath
    End Sub

    ''' <summary>
    ''' Public entry point: all checking, downloading and installing run from here through
    ''' inst_prüfen. Several paths end the whole process with End instead of returning.
    ''' </summary>
    Public Sub Firebird_einrichten()

        inst_prüfen()

    End Sub

    Private Sub inst_prüfen()

        ' The detection result picks the branch. 0 (none) and 3 (incompatible 3.x) both lead to
        ' the same download-and-install dialog; 2 (2.5 present) needs nothing.
        Select Case Ist_Firebird_Server_installiert()
            Case 0 ' Server ist noch nicht installiert
                ' Waits four seconds before reading blNetzwerkverbindung, which is set elsewhere.
                ' End terminates the application at once, so any refusal or failure below never
                ' returns to the caller.
                Thread.Sleep(4000)
                If blNetzwerkverbindung = False Then
                    MsgBox(mldgKeinNetzwerk & vbCrLf & "Eine wichtige Komponente kann nicht installiert werden," & vbCrLf & "das Programm wird beendet")
                    End
                End If

                If MessageBox.Show("Diese Anwendung benötigt den Firebird Datenbank Server, der auf diesem Rechner noch nicht installiert ist" & vbCrLf & vbCrLf & vbCrLf & vbCrLf & "Soll der Server jetzt heruntergeladen und installiert werden?", "Eine fehlende Komponente muss installiert werden!", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, System.Windows.Forms.MessageBoxOptions.DefaultDesktopOnly, False) = vbYes Then
                    ' A running Firebird service must be stopped before the installer runs. If
                    ' stopping fails, the user is told to stop it manually and the program ends.
                    If Ist_Server_als_Dienst_gestartet() = True Then
                        If Server_als_Dienst_beendet() = False Then ' Versucht den Dienst zu beenden
                            MsgBox("Der noch laufende Firebird Server Dienst [FirebirdServerDefaultInstance] muss von Hand beendet werden, bevor die Installation durchgeführt werden kann")
                            End
                        End If
                    End If
                    ' Firebird_Server_installieren itself ends the process when no installation is
                    ' found afterwards. False here therefore means the installer could not be
                    ' obtained or started.
                    If Firebird_Server_installieren() = False Then
                        End
                    End If
                Else
                    End
                End If
            Case 2 ' Version 2.5 ist installiert

            Case 3 ' Version 3.x ist installiert
                Thread.Sleep(4000)
                If blNetzwerkverbindung = False Then
                    MsgBox(mldgKeinNetzwerk & vbCrLf & "Eine wichtige Komponente kann nicht installiert werden," & vbCrLf & "das Programm wird beendet")
                    End
                End If

                If MessageBox.Show("Diese Anwendung benötigt den Firebird Datenbank Server max. Version 2.5, die installierte Version 3.0 ist nicht kompatibel" & vbCrLf & vbCrLf & vbCrLf & vbCrLf & "Soll der Server jetzt heruntergeladen und installiert werden?", "Eine fehlende Server-Version muss installiert werden!", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, System.Windows.Forms.MessageBoxOptions.DefaultDesktopOnly, False) = vbYes Then
                    If Ist_Server_als_Dienst_gestartet() = True Then
                        If Server_als_Dienst_beendet() = False Then ' Versucht den Dienst zu beenden
                            MsgBox("Der noch laufende Firebird Server Dienst [FirebirdServerDefaultInstance] muss von Hand beendet werden, bevor die Installation durchgeführt werden kann")
                            End
                        End If
                    End If
                    If Firebird_Server_installieren() = False Then
                        End
                    End If
                Else
                    End
                End If

        End Select

    End Sub
    ' Erkennt, ob der Server als Dienst gestartet ist
    ' Stoppt den Dienst vorübergehend
    Private Function Server_als_Dienst_beendet() As Boolean

        Dim DienstListe As List(Of String) = Nothing

        ' Walks the service display names and acts on each one starting with "firebird"
        ' (case-insensitive). It returns at the first running one: True once stopped, False if
        ' stopping fails.
        DienstListe = EnumWindowsServiceProcess()
        For i As Integer = 0 To DienstListe.Count - 1
            If DienstListe.Item(i).ToLower.Trim.StartsWith("firebird") Then
                Dim FB_Dienst As ServiceProcess.ServiceController = New ServiceProcess.ServiceController(DienstListe.Item(i))
                ' A stopped or stopping service is only waited for, up to 30 seconds. If that wait
                ' succeeds nothing is returned and the loop goes on, so with no running Firebird
                ' service the result is False at the end.
                If FB_Dienst.Status.Equals(ServiceProcess.ServiceControllerStatus.Stopped) Or FB_Dienst.Status.Equals(ServiceProcess.ServiceControllerStatus.StopPending) Then
                    ' Der Dienst ist beendet oder wird beendet: nicht starten, sondern das Ende abwarten
                    Try
                        ' WaitForStatus throws when the 30-second timeout passes, which is
                        ' reported as False.
                        FB_Dienst.WaitForStatus(ServiceProcess.ServiceControllerStatus.Stopped, New TimeSpan(0, 0, 30))
                    Catch ex As Exception
                        Return False
                    End Try
                Else
                    Try
                        FB_Dienst.Stop()
                        ' Stop only sends the request; the wait makes the installer start only
                        ' after the service has really stopped, and Refresh reloads the cached
                        ' status.
                        FB_Dienst.WaitForStatus(ServiceProcess.ServiceControllerStatus.Stopped, New TimeSpan(0, 0, 30))
                        FB_Dienst.Refresh()
                        Return True
                    Catch ex As Exception
                        Return False
                    End Try
                End If
            End If
        Next
        Return False

    End Function
    ' Gibt eine Liste aller Dienste auf dem Rechner wieder
    Private Function EnumWindowsServiceProcess(Optional ByVal ComputerName As String = ".") As List(Of String)

        ' "." is the local machine, and each entry is a display name, which ServiceController also
        ' accepts. If GetServices fails, a message is shown and the still empty list is returned,
        ' so callers see no services.
        Dim DienstListe As New List(Of String)
        Dim sc() As System.ServiceProcess.ServiceController = Nothing

        Try

            sc = System.ServiceProcess.ServiceController.GetServices(ComputerName)
            For i As Integer = 0 To sc.Length - 1
                DienstListe.Add(sc(i).DisplayName)
            Next
            Return DienstListe

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Info")
        End Try
        Return DienstListe

    End Function
    ' Erkennt, ob der Firebird-Server bereits installiert ist
    Private Function Ist_Firebird_Server_installiert() As Integer ' Nicht installiert -> Return 0
        ' Version2.5 installiert -> Return2, Version3 installiert -> Return 3
        Dim objDirInfo() As System.IO.DirectoryInfo = Nothing
        Dim objFbInfo() As System.IO.DirectoryInfo = Nothing
        ' Fallback folder is the application's drive root plus "\Program files". For example,
        ' start path D:\Apps gives root "D:\", trimmed to "D:", then "D:\Program files".
        Dim DriveLetter As String = System.IO.Directory.GetDirectoryRoot(_appStartPath).TrimEnd("\"c, "/"c)
        Dim Programme As String = DriveLetter & "\Program files"

        Try
            ' Der Server liegt im Programmordner des Systems (64 vor 32 Bit), sonst auf dem Laufwerk der Anwendung
            For Each Ordner As String In {Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86), Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)}
                If Ordner <> "" AndAlso System.IO.Directory.GetDirectories(Ordner, "Firebird*").Length > 0 Then Programme = Ordner
            Next
            ' Only the first folder whose name starts with "firebird" is examined. After its
            ' subfolders are scanned, Return 0 ends the search even if another such folder
            ' follows.
            objDirInfo = New System.IO.DirectoryInfo(Programme).GetDirectories("*.*")
            For i As Integer = 0 To objDirInfo.Length - 1
                If objDirInfo(i).Name.Trim.ToLower.StartsWith("firebird") Then
                    objFbInfo = New System.IO.DirectoryInfo(Programme & "\" & objDirInfo(i).Name).GetDirectories("*.*")
                    For j As Integer = 0 To objFbInfo.Length - 1
                        ' A firebird_2* subfolder counts only if its bin\fbserver.exe exists, e.g.
                        ' ...\Firebird\Firebird_2_5\bin\fbserver.exe gives 2.
                        If objFbInfo(j).Name.Trim.ToLower.StartsWith("firebird_2") Then ' Suche Version 2
                            If My.Computer.FileSystem.FileExists(Programme & "\" & objDirInfo(i).Name & "\" & objFbInfo(j).Name & "\bin\fbserver.exe") Then
                                Return 2
                            End If
                        End If

                        If objFbInfo(j).Name.Trim.ToLower.StartsWith("firebird_3") Then ' Suche Version 3
                            ' On finding a firebird_3* subfolder, all subfolders are rescanned for
                            ' a usable 2.x server. So 2.5 next to 3.x yields 2 whatever the folder
                            ' order, and 3 is returned only without one.
                            For fb As Integer = 0 To objFbInfo.Length - 1
                                If objFbInfo(fb).Name.Trim.ToLower.StartsWith("firebird_2") Then ' Suche Version 2
                                    If My.Computer.FileSystem.FileExists(Programme & "\" & objDirInfo(i).Name & "\" & objFbInfo(fb).Name & "\bin\fbserver.exe") Then
                                        Return 2
                                    End If
                                End If
                            Next
                            Return 3
                        End If

                    Next
                    Return 0
                End If
            Next
        Catch ex As Exception
        End Try
        ' Any IO error, such as a missing or unreadable program folder, is swallowed and reported
        ' as 0, which inst_prüfen treats as not installed.
        Return 0

    End Function
    ' Starter der Serverinstallation
    Private Function Firebird_Server_installieren() As Boolean
        ' ProgramIstInstalliert = hat Firebird Server bereits aktuell installiert
        Dim ProgramIstInstalliert As String = ""

        Dim aProcessStartInfo As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo()
        Dim aProcess As System.Diagnostics.Process = Nothing
        aProcess = New System.Diagnostics.Process()

        Try

            ' Lets the UI process pending messages before the blocking download and install.
            Application.DoEvents()

            ' The installer matching the OS bitness is used, and it is downloaded only when it is
            ' not already in strStartPath. After the download its existence is checked again
            ' rather than relying on Installer_downloaden's return value.
            If Environment.Is64BitOperatingSystem = False Then
                If My.Computer.FileSystem.FileExists(strStartPath & strFirebird32AktuellerInst_Name) = False Then
                    If blNetzwerkverbindung = True Then
                        Installer_downloaden(32)
                    Else
                        MsgBox("Das Firebird Server Installationspaket kann nicht runtergeladen werden" & vbCrLf & vbCrLf & "Stellen Sie eine Internetverbindung her und starten Sie das Programm neu")
                        End
                    End If
                    If My.Computer.FileSystem.FileExists(strStartPath & strFirebird32AktuellerInst_Name) = False Then
                        MsgBox("Die Datei [" & strFirebird32AktuellerInst_Name & "] konnte nicht runtergeladen werden. Überprüfen Sie die Einstellungen der Firewall oder installieren Sie den Firebird Server von Hand",)
                        ' Reset is the VB runtime call that closes all files opened with FileOpen.
                        Reset()
                        Return False
                    End If
                End If
                aProcessStartInfo.FileName = strStartPath & strFirebird32AktuellerInst_Name
                ' The switches ask for a silent run without message boxes, cancel option or icons,
                ' and list the server, admin and client components to install.
                aProcessStartInfo.Arguments = "/sp- /silent /SUPPRESSMSGBOXES /nocancel /noicons /COMPONENTS = ServerComponent\ SuperServerComponent, DevAdminComponent, ClientComponent"
                aProcessStartInfo.WindowStyle = ProcessWindowStyle.Normal
                Try
                    MsgBox("Der Firebird Server 32 Bit wird installiert...")
                    aProcess = System.Diagnostics.Process.Start(aProcessStartInfo)
                Catch ex As Exception
                    MsgBox(ex.Message & vbCrLf & "Der Vorgang wird abgebrochen")
                    Return False
                End Try
            Else
                If My.Computer.FileSystem.FileExists(strStartPath & strFirebird64AktuellerInst_Name) = False Then
                    If blNetzwerkverbindung = True Then
                        Installer_downloaden(64)
                    Else
                        MsgBox("Das Firebird Server Installationspaket kann nicht runtergeladen werden" & vbCrLf & vbCrLf & "Stellen Sie eine Internetverbindung her und starten Sie das Programm neu")
                        End
                    End If
                    If My.Computer.FileSystem.FileExists(strStartPath & strFirebird64AktuellerInst_Name) = False Then
                        MsgBox("Die Datei [" & strFirebird64AktuellerInst_Name & "] konnte nicht runtergeladen werden. Überprüfen Sie die Einstellungen der Firewall oder installieren Sie den Firebird Server von Hand",)
                        Reset()
                        Return False
                    End If
                End If
                aProcessStartInfo.FileName = strStartPath & strFirebird64AktuellerInst_Name
                aProcessStartInfo.Arguments = "/sp- /silent /SUPPRESSMSGBOXES /nocancel /noicons /COMPONENTS = ServerComponent\ SuperServerComponent, DevAdminComponent, ClientComponent"
                aProcessStartInfo.WindowStyle = ProcessWindowStyle.Normal
                Try
                    MsgBox("Der Firebird Server 64 Bit wird installiert...")
                    aProcess = System.Diagnostics.Process.Start(aProcessStartInfo)
                Catch ex As Exception
                    MsgBox(ex.Message & vbCrLf & "Der Vorgang wird abgebrochen")
                    Return False
                End Try
            End If

        Catch ex As Exception
            Reset()
            MsgBox("Es ist ein unbekannter Fehler aufgetreten" & vbCrLf & "Der Vorgang wird abgebrochen")
            Return False
        End Try

        ' Den Abschluss der Installation abwarten
        Try
            ' Blocks until the installer exits, so the registry checks below see the finished
            ' installation.
            aProcess.WaitForExit()
        Catch ex As Exception

        End Try

        ' Versuch, den aktuellen Programmstand über Registry abzufragen. Dabei aufpassen, ob
        ' 32 oder 64 Bit Betriebssystem 
        Try
            ' On a 64-bit OS this reads the 64-bit view regardless of this process's bitness; on a
            ' 32-bit OS the runtime returns the 32-bit view instead. A failure leaves HKLM64
            ' Nothing, so the next OpenSubKey throws, is swallowed, and leaves rk2 Nothing.
            HKLM64 = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, Microsoft.Win32.RegistryView.Registry64)
        Catch ex As Exception

        End Try
        ' First lookup is the Instances key in that view. If it exists, the install counts as done
        ' and the code jumps to fertig.
        Try
            ' Unter 64 Bit Betriebsystem
            rk2 = HKLM64.OpenSubKey("Software\Firebird Project\Firebird Server\Instances", False)
        Catch ex As Exception

        End Try
        ' Falls nicht vorhanden unter Wow6432Node suchen
        If rk2 Is Nothing Then

            Try
                HKLM64 = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, Microsoft.Win32.RegistryView.Registry64)
            Catch ex As Exception

            End Try
            ' Second lookup is the Wow6432Node path, where registrations of 32-bit installs appear
            ' on a 64-bit system.
            Try
                ' Unter 64 Bit Betriebsystem  
                rk2 = HKLM64.OpenSubKey("Software\Wow6432Node\Firebird Project\Firebird Server\Instances", False)
            Catch ex As Exception

            End Try
        Else
            ProgramIstInstalliert = "vorhanden"
            GoTo fertig
        End If

        ' Installierten Versionsstand überprüfen.
        If rk2 Is Nothing Then


            ' Last try goes through My.Computer.Registry, whose view follows this process's
            ' bitness, and reads DefaultInstance with "" as the default when absent. A missing key
            ' makes BasisKey Nothing, and the resulting exception is swallowed, leaving the result
            ' empty.
            Try
                ' 32 Bit
                BasisKey = My.Computer.Registry.LocalMachine.OpenSubKey("Software\Firebird Project\Firebird Server\Instances", False)
                KeyName = BasisKey.Name
                key = "DefaultInstance"
                ProgramIstInstalliert = My.Computer.Registry.GetValue(KeyName, key, "")
                BasisKey.Close()
            Catch ex As Exception
            End Try

        Else
            ProgramIstInstalliert = "vorhanden"
        End If

' Shared exit for all registry outcomes: both keys are closed, then an empty result ends the
' application. Otherwise the installer file is deleted (errors ignored) and True is returned.
fertig:
        If rk2 IsNot Nothing Then rk2.Close()
        If HKLM64 IsNot Nothing Then HKLM64.Close()
        ' Nichts gefunden??
        If ProgramIstInstalliert = "" Then
            MsgBox("Installation des Datenbank Servers wurde abgebrochen")
            End
        Else
            ' --------installer.exe entfernen ---------
            Try
                My.Computer.FileSystem.DeleteFile(strStartPath & If(Environment.Is64BitOperatingSystem, strFirebird64AktuellerInst_Name, strFirebird32AktuellerInst_Name))
            Catch ex As Exception

            End Try
            Return True
        End If

        Return True

    End Function
    ''' <summary>
    ''' Downloads the installer for vers 32 or 64 into strStartPath under the same name
    ''' Firebird_Server_installieren checks; any other value gives False. The caller ignores the
    ''' result and looks for the file instead.
    ''' </summary>
    Private Function Installer_downloaden(ByVal vers As Integer) As Boolean

        ' Installer runterladen
        Dim Serverpfad As String = "/resources/Installer/"
        Dim FirebirdFile32_Name As String = strFirebird32AktuellerInst_Name
        Dim FirebirdFile32_SP As String = strStartPath & FirebirdFile32_Name
        Dim FirebirdFile64_Name As String = strFirebird64AktuellerInst_Name
        Dim FirebirdFile64_SP As String = strStartPath & FirebirdFile64_Name
        Dim strFtp As String = ""
        Dim arrFtp() As String = Nothing

        ' Ftp Einstellungen abrufen
        Try
            ' The access data come from a web request, and php_get_ftp turns any failure into an
            ' empty string.
            strFtp = php_get_ftp("ftp_cynetor")
        Catch ex As Exception
        End Try

        Try
            ' The reply must hold two fields separated by "|", e.g. "a | b" gives user "a" and
            ' password "b" after Trim. An empty reply or a single field makes the index access
            ' throw, so False is returned without downloading. The values go into shared fields,
            ' not locals.
            arrFtp = strFtp.Split(New String() {"|"}, StringSplitOptions.RemoveEmptyEntries)
            strFtpUser = arrFtp(0).Trim
            strFtpPassword = arrFtp(1).Trim
        Catch ex As Exception
            Return False
        End Try

        ' ------------------------------- FTP Zugangsdaten zusammenstellen - Download
        Dim sftp_cynetor As Sftp = New Sftp(strStartPath, "files.example", strFtpUser, strFtpPassword, 22)

        Select Case vers
            Case 32 ' Download 32Bit Installer
                Try
                    MsgBox("Das Firebird Server 32 Bit Installationspaket wird heruntergeladen...")
                    If sftp_cynetor.DownloadFile(Serverpfad & FirebirdFile32_Name, FirebirdFile32_SP) = True Then
                        Return True
                    Else
                        Return False
                    End If
                Catch ex As Exception
                    MsgBox("Installationspaket konnte nicht heruntergeladen werden")
                    Return False
                End Try
            Case 64 'Download 64Bit Installer
                Try
                    MsgBox("Das Firebird Server 64 Bit Installationspaket wird heruntergeladen...")
                    If sftp_cynetor.DownloadFile(Serverpfad & FirebirdFile64_Name, FirebirdFile64_SP) = True Then
                        Return True
                    Else
                        Return False
                    End If
                Catch ex As Exception
                    MsgBox("Installationspaket konnte nicht heruntergeladen werden")
                    Return False
                End Try
        End Select
        Return False

    End Function
    ''' <summary>
    ''' Has no declared return type, so the result is an Object holding the downloaded string. A
    ''' network or HTTP error returns String.Empty instead of throwing.
    ''' </summary>
    Private Function php_get_ftp(ByVal table As String)

        Dim url As String
        Dim myWebClient As New System.Net.WebClient

        url = "https://downloads.example/phpfiles/switch.php?ind=11&table=" & table

        Try
            Return myWebClient.DownloadString(url)
        Catch ex As Exception
            Return String.Empty
        End Try

    End Function


End Class
