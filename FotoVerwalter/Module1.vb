Imports System.IO
Imports System.Text
Imports System.Drawing.Imaging
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions

Imports FirebirdSql.Data
Imports FirebirdSql.Data.Services
Imports FirebirdSql.Data.FirebirdClient
Imports System.Security.Principal
Imports System.ServiceProcess
Imports System.Net

''' <summary>
''' Serves a photo manager that keeps its pictures in a local Firebird database called FOTO.FDB. It
''' reads EXIF values and capture dates from images and file names. It creates and fills the FOTO
''' table and its ID sequence and trigger, marks or deletes duplicates, and backs up and restores
''' the database. It also checks a web service for a newer release and downloads it over SFTP.
''' Fb_erste_Verbindung writes the encrypted connection string to the registry value NETCn, and
''' Verbindung_hergestellt and Backup read it back. Most SQL helpers run on the shared FbCn
''' connection, so one of the two connecting functions must have opened it first; the helpers also
''' overwrite the shared Fbcmd and sql.
''' </summary>
Module Module1


    ''' <summary>
    ''' Every web call replaces this client with a new one, so it only ever holds the client of the
    ''' most recent request.
    ''' </summary>
    Private myWebClient As WebClient
    ''' <summary>
    ''' This field and wpPrincipal are rebuilt on each read of IsAdmin or IsGuest, so they always
    ''' reflect the last check made.
    ''' </summary>
    Private wiIdentity As WindowsIdentity
    Private wpPrincipal As WindowsPrincipal
    ''' <summary>
    ''' Holds the last response body of Php_get_ftp, Php_Produktregistrierung and Php_sendmail. The
    ''' two Subs reset it to "" before their request, so it stays empty when their request fails.
    ''' </summary>
    Private myresult As String = ""
    ''' <summary>
    ''' Encrypt and Decrypt both hash this text with MD5 to get the 16-byte AES key. Changing it
    ''' makes every NETCn value already in the registry undecryptable, and Decrypt then returns
    ''' Nothing.
    ''' </summary>
    Private ReadOnly mySalt As String = "<ENCRYPTION-SALT>"

    'Public Method to read Exif Data into PropertyItem
    Public Function GetPropertyString(ByVal pImage As Image, ByVal pId As Integer) As String
        ' The PropertyIdList check avoids the exception GetPropertyItem throws for an absent tag,
        ' and returns Nothing instead. EXIF ASCII values carry a trailing NUL, which TrimEnd
        ' removes, so the bytes of "Canon" plus a NUL come back as "Canon".
        If Array.IndexOf(pImage.PropertyIdList, pId) > -1 Then
            Return System.Text.Encoding.UTF8.GetString(pImage.GetPropertyItem(pId).Value).TrimEnd(Chr(0))
        Else : Return Nothing
        End If
    End Function

    ''' <summary>
    ''' EXIF dates look like "2019:07:14 16:05:33". The colons in the format are escaped so they
    ''' match literally whatever the culture's separators are. A missing tag passes Nothing to
    ''' TryParseExact, which then fails, so pDefaultDate is returned for missing and malformed
    ''' values alike.
    ''' </summary>
    Public Function GetPropertyDate(ByVal pImage As Image, ByVal pId As Integer, ByVal pDefaultDate As DateTime) As DateTime
        Dim result As DateTime
        If DateTime.TryParseExact(GetPropertyString(pImage, pId), "yyyy\:MM\:dd HH\:mm\:ss", Nothing, Globalization.DateTimeStyles.None, result) Then
            Return result
        Else : Return pDefaultDate
        End If
    End Function

    Public Function GetPropertyInteger(ByVal pImage As Image, ByVal pId As Integer) As Integer
        Dim index As Integer

        'Get index of the PropertyItem
        index = Array.IndexOf(pImage.PropertyIdList, pId)
        If index > -1 Then
            ' Only the first byte of the raw value is returned, so the result is always 0 to 255.
            ' For a little-endian SHORT tag with value 6, stored as bytes 06 00, this gives 6. A
            ' missing tag gives 0.
            Return pImage.GetPropertyItem(pId).Value(0)
        Else : Return 0
        End If
    End Function

    ''' <summary>
    ''' Linear, case-sensitive comparison of it against each item's text. It returns on the first
    ''' match and gives False for an empty ListBox.
    ''' </summary>
    Public Function Ist_Item_drin(ByVal it As String, lbx As ListBox) As Boolean
        For Each Item As String In lbx.Items
            If Item = it Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Tries four name patterns in order, and the first date that parses wins. The patterns are a
    ''' leading yyyymmdd, an 8-digit token between "_" or spaces, yyyy_mm_dd just before the first
    ''' dot, and an 8-digit token between "-" or spaces. Example: "20190714_153012.jpg" already
    ''' matches the first pattern and yields 14 July 2019.
    ''' </summary>
    Public Function Datum_aus_Fotonamen_auslesen(ByVal InputString As String) As Date
        Dim datCheck As Date
        Dim strTempOutputString As String = ""
        Dim strMonth As String
        Dim strDay As String
        Dim strYear As String
        Dim lng_Length As Integer
        Dim strInput As String
        Dim result() As String

        'Datum aus dem Namen aus dem Format yyyymmdd herausfiltern
        Try
            ' Names shorter than eight characters make Substring throw. The empty Catch then lets
            ' control fall through to the next pattern.
            strInput = InputString.Trim.Substring(0, 8)
            strYear = strInput.Trim.Substring(0, 4) 'Jahr
            strMonth = strInput.Trim.Substring(4, 2) 'Monat
            strDay = strInput.Trim.Substring(6, 2) 'Tag
            strInput = strYear & "/" + strMonth & "/" + strDay
            ' Date.TryParse uses the current culture. The year-first form with slashes is built so
            ' that day and month order cannot be confused.
            If Date.TryParse(strInput, datCheck) Then
                Datum_aus_Fotonamen_auslesen = datCheck
                Exit Function
            End If
        Catch ex As Exception
        End Try
        '***************************************************************************************************************

        'Datum aus einem durch _ oder Leerzeichen getrennten Namensteil im Format yyyymmdd herausfiltern
        result = InputString.Split(New String() {"_", " "}, StringSplitOptions.RemoveEmptyEntries)
        For Each strInput In result
            Try
                lng_Length = strInput.Length
                ' Tokens of any other length skip the reshaping and go straight to the TryParse
                ' below as they are.
                If lng_Length <> 8 Then
                Else
                    ' An 8-character token containing "." or "/", such as "14.07.19", is already a
                    ' date text and is parsed directly instead of being cut into year, month and
                    ' day.
                    If Not strInput.Trim.Contains(".") And Not strInput.Trim.Contains("/") Then
                        strTempOutputString = strInput.Trim.Substring(0, 4) & "/"
                        strTempOutputString = strTempOutputString & strInput.Trim.Substring(4, 2) & "/"
                        strTempOutputString = strTempOutputString & strInput.Trim.Substring(6, 2)
                        ' Overwriting the loop variable hands the reshaped text to the TryParse
                        ' after the Try block. The next iteration assigns the next token again.
                        strInput = strTempOutputString
                    Else
                        If Date.TryParse(strInput, datCheck) Then
                            Datum_aus_Fotonamen_auslesen = datCheck
                            Exit Function
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try
            If Date.TryParse(strInput, datCheck) Then
                Datum_aus_Fotonamen_auslesen = datCheck
                Exit Function
            End If
        Next
        '***************************************************************************************************************

        'Datum aus dem Namen aus dem Format yyyy_mm_dd herausfiltern
        Dim strDatum As String
        ' Example: "Urlaub 2019_07_14.jpg" gives "Urlaub 2019_07_14" before the first dot. The
        ' last 10 characters are "2019_07_14", which becomes "2019/07/14". Parts shorter than 10
        ' characters throw in Substring, and the exception is swallowed.
        Dim result1() As String = InputString.Split(New String() {"."}, StringSplitOptions.RemoveEmptyEntries)
        Try
            strDatum = result1(0).Substring(result1(0).Length - 10, 10).Replace("_", "/")
            If IsDate(strDatum) Then
                Return CDate(strDatum)
            End If
        Catch ex As Exception
        End Try
        '***************************************************************************************************************

        'Datum aus einem durch - oder Leerzeichen getrennten Namensteil im Format yyyymmdd herausfiltern
        Dim result2() As String = InputString.Split(New String() {"-", " "}, StringSplitOptions.RemoveEmptyEntries)
        For Each strInput In result2
            Try
                ' get string length
                Dim lng_Length_ As Integer = strInput.Length
                If lng_Length_ <> 8 Then
                Else
                    If Not strInput.Trim.Contains(".") And Not strInput.Trim.Contains("/") Then
                        strTempOutputString = strInput.Trim.Substring(0, 4) & "/"
                        strTempOutputString = strTempOutputString & strInput.Trim.Substring(4, 2) & "/"
                        strTempOutputString = strTempOutputString & strInput.Trim.Substring(6, 2)
                        strInput = strTempOutputString
                    End If
                End If
            Catch ex As Exception
            End Try
            If Date.TryParse(strInput, datCheck) Then
                Datum_aus_Fotonamen_auslesen = datCheck
                Exit Function
            End If
        Next

        ' Nothing becomes Date's default value, 01/01/0001. Callers detect "no date found" by
        ' comparing with Date.MinValue.
        Return Nothing
    End Function

    'Pürüft, ob der Server als Dienst gestartet ist
    Public Function Ist_Server_als_Dienst_gestartet() As Boolean
        'Serverstatus prüfen und gegebenfalls Server als Service starten
        Dim svc As New ServiceController("FirebirdServerDefaultInstance")
        Try
            If svc.Status.Equals(ServiceControllerStatus.Stopped) Or svc.Status.Equals(ServiceControllerStatus.StopPending) Then
                svc.Start()
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends a GET request with table appended as it is and returns the body. UpdateDownload
    ''' expects the body in the form "user|password". Any network or HTTP error returns an empty
    ''' string.
    ''' </summary>
    Public Function Php_get_ftp(table As String)
        myWebClient = New WebClient()
        Dim url As String = "https://www.vendor.example/phpfiles/switch.php?ind=11&table=" + table + ""
        Try
            myresult = myWebClient.DownloadString(url)
            Return myresult
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function


    Public Function Datenbank_FOTO_erstellt() As Boolean

        Dim cnTempDb As New FbConnectionStringBuilder()
        ' Example: "C:\Foto\" becomes "C:\\Foto\". strStartPath must end with a separator, because
        ' "FOTO.FDB" is appended directly, here and in the other connection strings.
        Dim dbDir As String = strStartPath.Replace(":\", ":\\")

        ' Datenbank erstellen
        cnTempDb.DataSource = "localhost"
        cnTempDb.Database = dbDir & "FOTO.FDB"
        cnTempDb.UserID = "SYSDBA"
        cnTempDb.Password = "masterkey"
        cnTempDb.ServerType = FbServerType.Default
        Try
            ' The arguments are page size 4096, forced writes off and overwrite on, so an existing
            ' FOTO.FDB at that path is replaced by an empty database.
            FbConnection.CreateDatabase(cnTempDb.ConnectionString, 4096, False, True)
            Return True
        Catch ex As FbException
            ' Only FbException is caught and shown here. Other exception types propagate to the
            ' caller.
            MsgBox(ex.Message)
        End Try
        Return False

    End Function


    ''' <summary>
    ''' Builds the local connection string, opens it into the shared FbCn and, after a successful
    ''' open, stores the string encrypted under NETCn. Verbindung_hergestellt and Backup later read
    ''' that value back.
    ''' </summary>
    Public Function Fb_erste_Verbindung() As Boolean
        Dim cnStringBuilder As FbConnectionStringBuilder

        cnStringBuilder = New FbConnectionStringBuilder()
        ' Verbindungsdaten festlegen
        Try
            cnStringBuilder.Add("Data Source", "localhost")
            cnStringBuilder.Add("Port", "3050")
            cnStringBuilder.Add("Database", strStartPath + "FOTO.FDB")
            cnStringBuilder.Add("User", "SYSDBA")
            cnStringBuilder.Add("Password", "masterkey")
            cnStringBuilder.Add("Charset", "NONE")
            ' Time in seconds that a pooled connection can stay open and inactive before it is closed, 0 for no maximum time.
            cnStringBuilder.Add("Connection lifetime", "15")
            ' Enables or disables connection pooling.
            cnStringBuilder.Add("Pooling", "true")
            ' Number of pooled connections (in each pool) to create. If not specified, 0.
            cnStringBuilder.Add("MinPoolSize", "0")
            ' The maximum number of pooled connections (in each pool). If not specified, 100.
            cnStringBuilder.Add("MaxPoolSize", "10")
            ' The size of the packet in bytes to be sent or received on the network.
            cnStringBuilder.Add("Packet Size", "8192")
            ' The type of server, either 1 for the embedded server or 0 for the normal server, if not specified defaults to 0.
            cnStringBuilder.Add("ServerType", "0")

            ' create the FbConnection object
            FbCn = New FbConnection(cnStringBuilder.ToString)

            ' test by opening a connection
            If FbCn.State = ConnectionState.Closed Then
                ' A failing Open throws FbException, which is caught at the end and gives False.
                ' The registry write below therefore only runs after a connection worked.
                FbCn.Open()
                'hier jetzt die Verbindungsdaten in der Registry speichern
                Try
                    ' If the key at strRegPfad does not exist, OpenSubKey returns Nothing and
                    ' BasisKey.Name throws. The inner Catch swallows that, so the function still
                    ' returns True but nothing is saved.
                    BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(strRegPfad, True)
                    KeyName = BasisKey.Name
                    key = "NETCn"
                    ' Registry.SetValue takes the full key name, for example one starting with
                    ' HKEY_CURRENT_USER. It writes the Base64 text produced by Encrypt.
                    My.Computer.Registry.SetValue(KeyName, key, Encrypt(cnStringBuilder.ToString))
                    BasisKey.Close()
                Catch ex As Exception
                End Try
            End If
            ' A freshly constructed FbConnection is always Closed, so reaching this line means
            ' Open succeeded.
            Return True
        Catch ex As FbException
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Drops FOTO, with all its rows, then recreates it, its sequence, its insert trigger and the
    ''' restart value. The table must exist before FbCREATE_Trigger, because the trigger is declared
    ''' FOR this table. Errors are swallowed, so on a first run the failing DROP does no harm.
    ''' </summary>
    Public Sub FbCreate_Table_FOTO()

        ' The shared Name and col1 to col14 are filled here and then read by the CREATE statement
        ' below. Any change to a column name must also be made in the INSERT and duplicate SQL
        ' further down.
        Name = "FOTO"
        col1 = "GRUPPE_1"
        col2 = "GRUPPE_2"
        col3 = "FOTO_NAME"
        col4 = "JAHR"
        col5 = "AUFN_DATUM"
        col6 = "SPEICHER_DATUM"
        col7 = "GERAET"
        col8 = "KAMERA_TYP"
        col9 = "SCHLAGWOERTER"
        col10 = "NOTIZEN"
        col11 = "IMG_DATA"
        col12 = "AK_TIV"
        col13 = "DOPPELTE"
        col14 = "FOTOBUCH"

        Fbcmd = New FbCommand
        With Fbcmd
            .Connection = FbCn
            ' Table löschen
            .CommandText = "DROP TABLE " + Name + ""
            Try
                .ExecuteNonQuery()
            Catch ex As Exception
            End Try
            '***********************************************************************
            'Leere tbl_WT erstellen
            sb = New StringBuilder()
            sb.Append("CREATE TABLE " + Name + " (")
            ' ID has no default value of its own; the trigger created by FbCREATE_Trigger fills it
            ' from GEN_FOTO_ID when an insert leaves it NULL.
            sb.Append("ID BIGINT NOT NULL , ")
            sb.Append(col1 + " BLOB SUB_TYPE TEXT,  ")
            sb.Append(col2 + " BLOB SUB_TYPE TEXT,  ")
            sb.Append(col3 + " BLOB SUB_TYPE TEXT,  ")
            sb.Append(col4 + " INTEGER,  ")
            sb.Append(col5 + " TIMESTAMP, ")
            sb.Append(col6 + " TIMESTAMP, ")
            sb.Append(col7 + " BLOB SUB_TYPE TEXT, ")
            sb.Append(col8 + " BLOB SUB_TYPE TEXT,  ")
            sb.Append(col9 + " BLOB SUB_TYPE TEXT, ")
            sb.Append(col10 + " BLOB SUB_TYPE TEXT, ")
            ' IMG_DATA is a binary blob that holds the raw bytes of the picture file. The
            ' descriptive columns are text blobs, so they have no length limit.
            sb.Append(col11 + " BLOB SUB_TYPE 0, ")
            ' The insert functions set AK_TIV to 1 and Bild_löschen sets it to 0, so rows are
            ' hidden rather than removed. DOPPELTE is written by Dupletten_kennzeichnen.
            sb.Append(col12 + " INTEGER DEFAULT 0, ")
            sb.Append(col13 + " INTEGER,  ")
            sb.Append(col14 + " INTEGER DEFAULT 0,  ")
            sb.Append("PRIMARY KEY (ID))")
            .CommandText = sb.ToString
            Try
                .ExecuteNonQuery()
            Catch ex As Exception
            End Try
        End With
        ' The sequence must exist before the trigger that calls GEN_ID on it is created, and it is
        ' restarted last.
        Generator_erstellen(Name)
        FbCREATE_Trigger(Name)
        Generator_Startwert_Setzen(Name, 1)

    End Sub


    ''' <summary>
    ''' The sequence is named GEN_&lt;table&gt;_ID, for example GEN_FOTO_ID. FbCREATE_Trigger and
    ''' Generator_Startwert_Setzen build the same name, so all three must change together.
    ''' </summary>
    Public Sub Generator_erstellen(Tabellenname As String, Optional _open As Boolean = True) 'Autoinkrement von ID

        Dim sb As StringBuilder = New StringBuilder()
        sb.Append("GEN_")
        sb.Append(Tabellenname)
        sb.Append("_ID")
        ' Commando erstellen
        Fbcmd = New FbCommand
        With Fbcmd
            .Connection = FbCn
            ' DROP SEQUENCE löscht den Generator
            .CommandText = "DROP SEQUENCE " + sb.ToString + ""
            Try
                .ExecuteNonQuery()
            Catch ex As FbException
            End Try
            ' CREATE SEQUENCE erstellt den Generator
            .CommandText = "CREATE SEQUENCE " + sb.ToString + ""
            Try
                .ExecuteNonQuery()
            Catch ex As FbException
            End Try
        End With
    End Sub

    ''' <summary>
    ''' The trigger is named &lt;table&gt;_BI, for example FOTO_BI. Before each insert it takes the
    ''' next value of GEN_&lt;table&gt;_ID, so the inserts in this module never pass an ID.
    ''' </summary>
    Public Sub FbCREATE_Trigger(Tabellenname As String, Optional _open As Boolean = True)  ' autoinkrement id

        Dim sb As StringBuilder = New StringBuilder()
        sb.Append(Tabellenname & "_BI")
        Dim sbGen As StringBuilder = New StringBuilder()
        sbGen.Append("GEN_")
        sbGen.Append(Tabellenname)
        sbGen.Append("_ID")

        ' Commando erstellen
        Fbcmd = New FbCommand
        With Fbcmd
            .Connection = FbCn
            ' Löschen
            .CommandText = "DROP TRIGGER " & sb.ToString & ""
            ' A missing trigger makes DROP fail; that is swallowed so CREATE can still run.
            Try
                .ExecuteNonQuery()
            Catch ex As FbException
            End Try
            ' erstellen
            .CommandText = "CREATE TRIGGER " & sb.ToString & " FOR " & Tabellenname & " ACTIVE BEFORE INSERT POSITION 0 " &
                "AS BEGIN IF (NEW.ID is NULL) THEN NEW.ID = GEN_ID (" & sbGen.ToString & ", 1 );" & "END"
            Try
                .ExecuteNonQuery()
            Catch ex As FbException
            End Try
        End With
    End Sub

    Public Sub Generator_Startwert_Setzen(Tabellenname As String, startwert As Integer) 'Generatorstart immer auf 1

        Dim sb As StringBuilder = New StringBuilder()
        ' Values below 1 are raised to 1, so 0 or -5 both restart the sequence at 1.
        If startwert < 1 Then startwert = 1
        sb.Append("GEN_")
        sb.Append(Tabellenname)
        sb.Append("_ID")
        ' Commando erstellen
        Fbcmd = New FbCommand
        With Fbcmd
            .Connection = FbCn
            ' ALTER SEQUENCE setzt den Startwert des Generators
            .CommandText = "ALTER SEQUENCE " + sb.ToString + " RESTART WITH " & startwert & ""
            Try
                .ExecuteNonQuery()
            Catch ex As FbException
            End Try
        End With
    End Sub


    'Datentabelle mit einem Feld aus der DB2-Tabelle befüllen
    Public Sub Combobox_Items_laden(feldname As String, cbx As ComboBox)

        'Combobox mit Items aus einem Datenbankfeld laden
        Dim DataTbl As New DataTable

        ' Datenadapter initialisieren
        FbDa = New FbDataAdapter("SELECT DISTINCT " & feldname & " FROM FOTO", FbCn)
        ' feldname is placed into the SELECT as it is, so it must be a FOTO column name. DISTINCT
        ' already removes duplicates on the server side.
        Try
            ' If Fill fails, the table stays empty and the ComboBox below simply ends up cleared.
            FbDa.Fill(DataTbl)
        Catch ex As Exception
        End Try

        ' Combobox füllen
        With cbx
            ' Items are cleared before BeginUpdate, so the box is rebuilt from scratch each call.
            ' BeginUpdate and EndUpdate suppress repainting while the items are added.
            .Items.Clear()
            .BeginUpdate()
            For i As Integer = 0 To DataTbl.Rows.Count - 1
                ' Each value is compared as displayed text, so two values with the same ToString
                ' text are added only once. A NULL value becomes "" and is added as an empty
                ' entry.
                If Not Item_Is_Drin(DataTbl.Rows(i).Item(0).ToString, cbx) Then
                    .Items.Add(DataTbl.Rows(i).Item(0).ToString)
                End If
            Next
            .EndUpdate()
        End With
    End Sub


    ''' <summary>
    ''' Uses AES-128 in Rijndael's default CBC mode with PKCS7 padding, the key being the MD5 of
    ''' mySalt. The output is Base64 of the 16-byte IV followed by the ciphertext. Example: a
    ''' 20-byte UTF-8 input pads to 32 bytes, which makes 48 bytes in total and 64 Base64
    ''' characters.
    ''' </summary>
    Public Function Encrypt(ByVal input As String) As String
        Dim aesAlg As RijndaelManaged = New RijndaelManaged()
        Dim MD5 As New MD5CryptoServiceProvider()

        Dim Key As Byte() = MD5.ComputeHash(Encoding.UTF8.GetBytes(mySalt)) 'create 16 byte MD5 Hash
        MD5.Clear()
        aesAlg.Key = Key
        ' A fresh random IV on each call means the same input encrypts differently every time.
        ' Decrypt recovers the IV from the first 16 bytes.
        aesAlg.GenerateIV()
        Dim IV As Byte() = aesAlg.IV 'create 16 byte random IV

        Dim msEncrypt As New MemoryStream
        msEncrypt.Write(IV, 0, IV.Length)            'prepend IV in UNENCRYPTED form
        ' now encrypt the data
        Dim csEncrypt As CryptoStream = New CryptoStream(msEncrypt, aesAlg.CreateEncryptor(), CryptoStreamMode.Write)
        Dim byBuffer As Byte() = Encoding.UTF8.GetBytes(input)
        csEncrypt.Write(byBuffer, 0, byBuffer.Length)
        ' FlushFinalBlock writes the padded last block. Without it, the final partial block would
        ' be missing from msEncrypt and Decrypt would fail.
        csEncrypt.FlushFinalBlock()
        Dim byEncrypted As Byte() = msEncrypt.ToArray

        Try
            Encrypt = Convert.ToBase64String(byEncrypted)
        Catch ex As Exception
            Encrypt = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Reverses Encrypt: decodes the Base64, takes the first 16 bytes as the IV and decrypts the
    ''' rest with the same MD5-derived key. Nothing and invalid Base64 both return Nothing at the
    ''' first Catch. A wrong key or damaged data fails in the Read below and also returns Nothing.
    ''' </summary>
    Public Function Decrypt(ByVal input As String) As String
        Dim AlgCipher As RijndaelManaged = New RijndaelManaged()
        Dim blocksize As Integer = 16 '16 Byte is the blocksize of Rijndael.
        Dim Md5CryptoService As New MD5CryptoServiceProvider()
        Dim Key As Byte() = Md5CryptoService.ComputeHash(Encoding.UTF8.GetBytes(mySalt)) 'create 16 Byte MD5 key
        Md5CryptoService.Clear()
        Dim byEncrypted As Byte()
        Try
            byEncrypted = Convert.FromBase64String(input)
        Catch
            Return Nothing
        End Try
        Dim msCrypto As New MemoryStream(byEncrypted)
        Dim IV As Byte() = New Byte(15) {}
        ' extract the IV from the cipher stream
        msCrypto.Read(IV, 0, blocksize)

        'using the IV and key, get de decryptor and decipher the data
        AlgCipher.IV = IV
        AlgCipher.Key = Key

        Dim csDecrypt As CryptoStream = New CryptoStream(msCrypto, AlgCipher.CreateDecryptor(), CryptoStreamMode.Read)
        ' New Byte(n) has n+1 elements. For a 48-byte input this gives 33 bytes, which is enough
        ' for the 32 cipher bytes. size holds how many plaintext bytes Read delivered, for example
        ' 20, and only those are decoded.
        Dim byDecrypted As Byte() = New Byte(CInt(msCrypto.Length - blocksize)) {}
        Dim size As Integer

        Try
            size = csDecrypt.Read(byDecrypted, 0, byDecrypted.Length)
            Decrypt = Encoding.UTF8.GetString(byDecrypted, 0, size)
        Catch
            Decrypt = Nothing
        End Try
    End Function

    ''' <summary>
    ''' The bytes are also kept in the shared Bytes. Any decoding failure, including null or
    ''' non-image bytes, returns Nothing.
    ''' </summary>
    Public Function GetBmp(ByVal PicBytes As Byte()) As Bitmap
        Bytes = PicBytes
        Try
            ' libgdiplus (Mono) liest die EXIF-Daten nur beim Laden aus einer Datei, nicht aus einem Stream
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                Dim strTemp As String = Path.GetTempFileName
                Try
                    File.WriteAllBytes(strTemp, Bytes)
                    ' The temporary file is deleted in Finally, after the Bitmap has been
                    ' constructed from it.
                    Return New Bitmap(strTemp)
                Finally
                    File.Delete(strTemp)
                End Try
            End If
            ' GDI+ needs the source stream to remain readable for the lifetime of a Bitmap built
            ' from a stream, so Tmp is deliberately left undisposed.
            Dim Tmp As MemoryStream = New MemoryStream(Bytes)
            Return New Bitmap(Tmp)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads the whole file into memory. Only OutOfMemoryException is caught, and in that case
    ''' Nothing is returned. Other errors, such as a missing file or no read access, propagate to
    ''' the caller; the insert functions catch them and return False. Files of 2 GB or more make
    ''' CInt throw.
    ''' </summary>
    Public Function Foto_in_Array_umwandeln(ByVal filePath As String) As Byte()
        'Bildpfad in ein byte-Array umwandeln
        Dim imgData() As Byte = Nothing
        Dim fStream As System.IO.FileStream = Nothing
        Try
            fStream = New System.IO.FileStream(filePath.Trim, IO.FileMode.Open, IO.FileAccess.Read)
            Dim reader As New System.IO.BinaryReader(fStream)
            imgData = reader.ReadBytes(CInt(fStream.Length))
            reader.Close()
            fStream.Close()
            reader.Dispose()
            fStream.Dispose()
        Catch ex As OutOfMemoryException
        Finally
            If fStream IsNot Nothing Then fStream.Dispose()
        End Try
        Return imgData
    End Function

    ''' <summary>
    ''' Writes a Firebird backup named FV_BACKUP_yyyyMMdd.fbk and returns a message text for success
    ''' or failure. Normally the file goes into strZielpfad\Backups, and the Backups and
    ''' RestoreSource folders are created if missing. With blBesondererPfad the file goes directly
    ''' into strZielpfad, which must already exist.
    ''' </summary>
    Public Function Backup(ByVal strZielpfad As String, Optional blBesondererPfad As Boolean = False) As String
        Dim strJahr As String = Date.Now.Year
        Dim strMonat As String = Date.Now.Month
        Dim strTag As String = Date.Now.Day
        ' Pads month and day to two digits, so month 3 becomes "03" and day 5 becomes "05". The
        ' stamp therefore sorts correctly as text.
        If strMonat.Trim.Length = 1 Then strMonat = "0" & strMonat
        If strTag.Trim.Length = 1 Then strTag = "0" & strTag
        Dim strToday As String = strJahr & strMonat & strTag
        Dim strBackupFile As String = ""
        Dim strOutput As String = ""
        Dim backupService As FbBackup = Nothing

        If Not blBesondererPfad Then
            With My.Computer.FileSystem
                If Not .DirectoryExists(strZielpfad) Then
                    .CreateDirectory(strZielpfad)
                End If
            End With
            With My.Computer.FileSystem
                If Not .DirectoryExists(strZielpfad & "\Backups") Then
                    .CreateDirectory(strZielpfad & "\Backups")
                End If
            End With
            With My.Computer.FileSystem
                If Not .DirectoryExists(strZielpfad & "\RestoreSource") Then
                    .CreateDirectory(strZielpfad & "\RestoreSource")
                End If
            End With
        End If


        If Not blBesondererPfad Then
            strOutput = "Die Datensicherung wurde erfolgreich ausgeführt" & vbNewLine & vbNewLine & "Du findest die Sicherungsdatei im Verzeichnis: " & vbNewLine & strZielpfad & "\Backups"
            strBackupFile = strZielpfad & "\Backups\FV_BACKUP_" & strToday & ".fbk"
        Else
            strOutput = "Die Datensicherung wurde erfolgreich ausgeführt" & vbNewLine & vbNewLine & "Du findest die Sicherungsdatei im Verzeichnis: " & vbNewLine & strZielpfad
            strBackupFile = strZielpfad & "\FV_BACKUP_" & strToday & ".fbk"
        End If
        backupService = New FbBackup
        With backupService
            ' Den Pfad liest der Firebird-Server so, wie er übergeben wird.
            .BackupFiles.Add(New FbBackupFile(strBackupFile.Replace("\"c, Path.DirectorySeparatorChar), 4096))
            .Verbose = True
            .Options = FbBackupFlags.IgnoreLimbo
            ' The connection comes from the stored NETCn value. If none can be read, the string is
            ' empty, Execute throws, and the error message text is returned.
            .ConnectionString = Verbindungsstring_feststellen()
            Try
                .Execute()
                If Not blBesondererPfad Then
                    ' Only after a successful backup are the older FV_BACKUP_ files removed, so
                    ' the folder keeps just today's file.
                    Backups_löschen(strZielpfad & "\Backups\", "FV_BACKUP_" & strToday & ".fbk")
                Else
                    Backups_löschen(strZielpfad & "\", "FV_BACKUP_" & strToday & ".fbk")
                End If
                Return strOutput
            Catch ex As Exception
                Return "Bei der Datensicherung ist ein Fehler aufgetreten" & vbNewLine & ex.Message
            End Try
        End With
    End Function

    'Sicherungsdateien löschen
    Private Sub Backups_löschen(ByVal strPath As String, ByVal strFilename As String)

        Dim Di As IO.DirectoryInfo
        Dim Fi As IO.FileInfo
        Dim strName As String = ""

        ' strPath must end with a separator, because the file name is appended directly. The
        ' prefix and name tests are case-sensitive. Any error ends the loop silently and leaves
        ' the remaining files in place.
        Try
            Di = New IO.DirectoryInfo(strPath)
            For Each Fi In Di.GetFiles
                strName = Fi.Name
                If Not strName.Trim.Equals(strFilename.Trim) Then ' nur löschen, wenn nicht aktuelle Backupdatei
                    If strName.Trim.StartsWith("FV_BACKUP_") Then My.Computer.FileSystem.DeleteFile(strPath & strName)
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Reads NETCn from the registry and decrypts it. A missing key makes OpenSubKey return
    ''' Nothing, and the resulting exception gives "". A value that cannot be decrypted gives
    ''' Nothing.
    ''' </summary>
    Private Function Verbindungsstring_feststellen() As String
        Try
            'Daten aus der Registry holen
            BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(strRegPfad)
            KeyName = BasisKey.Name
            BasisKey.Close()
            key = "NETCn"
            Return Decrypt(CType(My.Computer.Registry.GetValue(KeyName, key, Nothing), String))
        Catch ex As Exception
            ' Meldung, wenn keine Cn zur DB gefunden
            Return String.Empty
        End Try

    End Function

    ''' <summary>
    ''' Restores from the single file in strStartPath &amp; Resources\Datensicherung\RestoreSource.
    ''' An empty or missing folder returns silently. More than one file shows a message, and End
    ''' then terminates the whole application.
    ''' </summary>
    Public Sub Restore()

        Dim FbRestore As New FbRestore
        Dim strBackupfileToRestore() As String = Nothing
        Dim intFileNumbers As Integer = 0
        Dim blReturn As Boolean = False

        ' Datensicherung wählen
        Try
            strBackupfileToRestore = Directory.GetFiles(strStartPath & "Resources\Datensicherung\RestoreSource")
            intFileNumbers = strBackupfileToRestore.Length
            blReturn = intFileNumbers = 0
            If blReturn Then Exit Sub

            blReturn = intFileNumbers > 1
            If blReturn Then
                MsgBox("Der Ordner " & strStartPath & "Resources\Datensicherung\RestoreSource enthält mehr als eine Backupdatei" & vbNewLine & vbNewLine & "Entferne alle Dateien mit Ausnahme der gewünschten Rücksicherungsdatei und starte das Programm neu")
                End
            End If
        Catch ex As Exception
            Exit Sub
        End Try
        '*****************************************************************************
        Dim strFile As String = My.Computer.FileSystem.GetName(strBackupfileToRestore(0))
        Dim DInfo As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(strBackupfileToRestore(0))
        ' MessageBoxOptions.DefaultDesktopOnly shows the dialog on the active desktop, not
        ' attached to any form. Only No cancels, and Yes proceeds.
        If MessageBox.Show("Willst Du die Datenbank unwiderruflich mit der Sicherungsdatei " & strFile & " vom " & DInfo.LastWriteTime & " überschreiben ?", "Achtung", MessageBoxButtons.YesNo,
                        MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If


        ' The connection string is built here from fixed values rather than read from the
        ' registry, so a restore also works when no NETCn value is stored.
        Dim FbConnectionstring = New FbConnectionStringBuilder With {
            .DataSource = "localhost",
            .UserID = "SYSDBA",
            .Password = "masterkey",
            .Database = strStartPath & "FOTO.FDB"
         }

        With FbRestore
            .ConnectionString = FbConnectionstring.ToString
            Try
                .BackupFiles.Add(New FbBackupFile(strBackupfileToRestore(0).Replace("\"c, Path.DirectorySeparatorChar), 2048))
            Catch ex As Exception
            End Try
            .Verbose = True
            .PageSize = 4096
            .Options = FbRestoreFlags.Create
            .Options = FbRestoreFlags.Replace

            Try
                .Execute()
                ' Only after a successful Execute is the source file moved to Backups. The success
                ' or failure message then comes from Backupfile_verschieben.
                Backupfile_verschieben(strFile, strStartPath & "Resources\Datensicherung")
            Catch ex As Exception
                MsgBox("Die Datenrücksicherung ist fehlgeschlagen")
            End Try

        End With
    End Sub

    ''' <summary>
    ''' Copies the restored file into Backups, overwriting any file of that name. The read-only flag
    ''' on the source is then cleared so Kill can delete it, and the copy is made writable too. path
    ''' must be given without a trailing separator.
    ''' </summary>
    Private Sub Backupfile_verschieben(file As String, path As String)
        Try
            My.Computer.FileSystem.CopyFile(path & "\RestoreSource\" & file, path & "\Backups\" & file, True)
            Try
                RemoveWriteProtection(path & "\RestoreSource\" & file)
            Catch ex As Exception
            End Try
            Kill(path & "\RestoreSource\" & file)
            RemoveWriteProtection(path & "\Backups\" & file)
            MsgBox("Die Datenrücksicherung war erfolgreich")
        Catch ex As Exception
            MsgBox("Die Datenrücksicherung ist fehlgeschlagen. " & ex.Message)
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Xor only runs when the read-only flag is set, so it clears that flag and leaves every other
    ''' attribute as it is. A file without the flag returns True unchanged. Only an exception
    ''' returns False.
    ''' </summary>
    Public Function RemoveWriteProtection(ByVal sFile As String) As Boolean

        Dim fi As System.IO.FileInfo = New FileInfo(sFile)
        With fi
            Try
                If (.Attributes And IO.FileAttributes.ReadOnly) <> 0 Then
                    .Attributes = (.Attributes Xor IO.FileAttributes.ReadOnly)
                End If
            Catch ex As Exception
                Return False
            End Try
        End With
        Return True
    End Function

    ''' <summary>
    ''' Opens the shared FbCn from the stored NETCn string. It returns True only when Open succeeds.
    ''' A missing registry key, an undecryptable value, a malformed string or an FbException on Open
    ''' all give False.
    ''' </summary>
    Public Function Verbindung_hergestellt() As Boolean
        Dim strCn As String = ""

        Try
            'Daten aus der Registry holen
            BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(strRegPfad, True)
            KeyName = BasisKey.Name
            key = "NETCn"
            strCn = Decrypt(CType(My.Computer.Registry.GetValue(KeyName, key, Nothing), String))
            BasisKey.Close()
        Catch ex As Exception
            ' Meldung, wenn keine Cn zur DB gefunden
        End Try

        ' In VB, comparing with vbNullString treats Nothing and "" as equal. Both a missing value
        ' and a failed Decrypt therefore stop here.
        If strCn = vbNullString Then Return False
        ' die gespeicherte Verbindung zu einer Firebird-Datenbank herstellen
        Try
            FbCn = New FbConnection(strCn)
        Catch ex As Exception
            Return False
        End Try

        Try

            If FbCn.State = ConnectionState.Closed Then
                FbCn.Open()
                Return True
            End If

        Catch ex As FbException
            Return False
        End Try


    End Function

    '_ _ _ _ Bild in DB eintragen _ _ _ _ _ _ _
    Public Function Bild_erstmalig_speichern_Aufnahmedatum(photoFilePath As String, strGruppe1 As String, strGruppe2 As String, bildname As String, intJahr As Integer,
                                              dtDatum As String, strHersteller As String, strGerät As String, strSuchbegriff As String) As Boolean

        ' Inserts one active photo, AK_TIV = 1, with dtDatum as the capture date AUFN_DATUM and
        ' with SPEICHER_DATUM and NOTIZEN left NULL. ID comes from the FOTO_BI trigger. DOPPELTE
        ' is not set, and FOTOBUCH takes its default of 0.
        Dim command As FbCommand

        ' sql Befehl zum laden der elemente in die tabelle

        command = New FbCommand("INSERT INTO FOTO (" &
                    "GRUPPE_1," &
                    "GRUPPE_2," &
                    "FOTO_NAME," &
                    "JAHR," &
                    "AUFN_DATUM," &
                    "SPEICHER_DATUM," &
                    "GERAET," &
                    "KAMERA_TYP," &
                    "SCHLAGWOERTER," &
                    "NOTIZEN," &
                    "IMG_DATA," &
                    "AK_TIV) " &
                     "VALUES (@Gruppe1," &
                     "@Gruppe2," &
                     "@Bildname," &
                     "@Jahr," &
                     "@Datum," &
                     "NULL," &
                        "@Hersteller," &
                        "@Geraet," &
                     "@Suchbegriff," &
                     "NULL," &
                    "@Photo,1)", FbCn)
        command.Parameters.AddWithValue("@Gruppe1", strGruppe1)
        command.Parameters.AddWithValue("@Gruppe2", strGruppe2)
        command.Parameters.AddWithValue("@Bildname", bildname)
        command.Parameters.AddWithValue("@Jahr", intJahr)
        command.Parameters.AddWithValue("@Datum", dtDatum)
        command.Parameters.AddWithValue("@Hersteller", strHersteller)
        command.Parameters.AddWithValue("@Geraet", strGerät)
        command.Parameters.AddWithValue("@Suchbegriff", strSuchbegriff)

        Try
            '' converts filePath as string in byte data type and store in photoBinary
            Dim photoBinary() As Byte = Foto_in_Array_umwandeln(photoFilePath)  'photoBinary enthält jetzt das BYTE-Array, das in der Tabelle
            ' A missing file makes Foto_in_Array_umwandeln throw, and an out-of-memory read gives
            ' Nothing, so that .Length throws. Both land in the Catch and return False, so no row
            ' is inserted without image data.
            command.Parameters.Add("@Photo", FbDbType.Binary, photoBinary.Length).Value = photoBinary
            command.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    Public Function Bild_erstmalig_speichern_Speicherdatum(photoFilePath As String, strGruppe1 As String, strGruppe2 As String, bildname As String, intJahr As Integer,
                     dtDatum As String, strHersteller As String, strGerät As String, strSuchbegriff As String) As Boolean

        ' Same insert as the Aufnahmedatum variant, except that dtDatum goes into SPEICHER_DATUM
        ' and AUFN_DATUM stays NULL.
        Dim command As FbCommand

        ' sql Befehl zum laden der elemente in die tabelle

        command = New FbCommand("INSERT INTO FOTO (" &
                    "GRUPPE_1," &
                    "GRUPPE_2," &
                    "FOTO_NAME," &
                    "JAHR," &
                    "AUFN_DATUM," &
                    "SPEICHER_DATUM," &
                    "GERAET," &
                    "KAMERA_TYP," &
                    "SCHLAGWOERTER," &
                    "NOTIZEN," &
                    "IMG_DATA," &
                    "AK_TIV) " &
                     "VALUES (@Gruppe1," &
                     "@Gruppe2," &
                     "@Bildname," &
                    "@Jahr," &
                     "NULL," &
                      "@Datum," &
                     "@Hersteller," &
                    "@Geraet," &
                     "@Suchbegriff," &
                     "NULL," &
                    "@Photo,1)", FbCn)
        command.Parameters.AddWithValue("@Gruppe1", strGruppe1)
        command.Parameters.AddWithValue("@Gruppe2", strGruppe2)
        command.Parameters.AddWithValue("@Bildname", bildname)
        command.Parameters.AddWithValue("@Jahr", intJahr)
        command.Parameters.AddWithValue("@Datum", dtDatum)
        command.Parameters.AddWithValue("@Hersteller", strHersteller)
        command.Parameters.AddWithValue("@Geraet", strGerät)
        command.Parameters.AddWithValue("@Suchbegriff", strSuchbegriff)
        Try
            Dim photoBinary() As Byte = Foto_in_Array_umwandeln(photoFilePath)  'photoBinary enthält jetzt das BYTE-Array, das in der Tabelle
            command.Parameters.Add("@Photo", FbDbType.Binary, photoBinary.Length).Value = photoBinary
            command.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Same column values as the insert into FOTO, but written to DUPLETTEN. This table's column
    ''' list has no SPEICHER_DATUM. Unlike the FOTO inserts, a failure here is shown to the user
    ''' before False is returned.
    ''' </summary>
    Public Function Bild_in_Temptbl_speichern(photoFilePath As String, strGruppe1 As String, strGruppe2 As String, bildname As String, intJahr As Integer, dtDatum As String, strHersteller As String, strGerät As String, strSuchbegriff As String) As Boolean
        Dim command As FbCommand

        command = New FbCommand("INSERT INTO DUPLETTEN (" &
                    "GRUPPE_1," &
                    "GRUPPE_2," &
                    "FOTO_NAME," &
                    "JAHR," &
                    "AUFN_DATUM," &
                    "GERAET," &
                    "KAMERA_TYP," &
                    "SCHLAGWOERTER," &
                    "NOTIZEN," &
                    "IMG_DATA," &
                    "AK_TIV) " &
               "VALUES (@Gruppe1," &
                     "@Gruppe2," &
                     "@Bildname," &
                     "@Jahr," &
                      "@Datum," &
                        "@Hersteller," &
                        "@Geraet," &
                     "@Suchbegriff," &
                     "NULL," &
                    "@Photo,1)", FbCn)
        command.Parameters.AddWithValue("@Gruppe1", strGruppe1)
        command.Parameters.AddWithValue("@Gruppe2", strGruppe2)
        command.Parameters.AddWithValue("@Bildname", bildname)
        command.Parameters.AddWithValue("@Jahr", intJahr)
        command.Parameters.AddWithValue("@Datum", dtDatum)
        command.Parameters.AddWithValue("@Hersteller", strHersteller)
        command.Parameters.AddWithValue("@Geraet", strGerät)
        command.Parameters.AddWithValue("@Suchbegriff", strSuchbegriff)

        Try
            Dim photoBinary() As Byte = Foto_in_Array_umwandeln(photoFilePath)  'photoBinary enthält jetzt das BYTE-Array, das in der Tabelle
            command.Parameters.Add("@Photo", FbDbType.Binary, photoBinary.Length).Value = photoBinary
            command.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    'Identische Dateien in der DB löschen
    Public Sub Dupletten_löschen()
        ' Physically deletes duplicates in two rounds and reports the total. A row is deleted when
        ' another row with a higher ID has the same IMG_DATA and GRUPPE_2, plus the same
        ' AUFN_DATUM or SPEICHER_DATUM where required, so the newest copy always survives.
        ' Example: IDs 3, 7 and 9 as identical copies lose 3 and 7 and keep 9. Under SQL NULL
        ' rules, rows with a NULL in a compared column never match.
        Dim intStart As Integer = 0 ' Anzahl aller Fotos in der Tabelle am Anfang
        Dim intCounter As Integer = 0 'Zählvariable oder Zwischenspeicher 
        Dim intDeleted As Integer = 0 'Anzahl gelöschter Dateien

        'Anzahl aller Datensätze vor dem Löschen feststellen****************************************************
        sql = "SELECT COUNT(ID) FROM FOTO"
        Fbcmd = New FbCommand(sql, FbCn)
        Try
            ' COUNT comes back as an Object and is converted to Integer implicitly. A failing
            ' query leaves the count at 0.
            intStart = Fbcmd.ExecuteScalar   ' aktuellen Wert aus der DB holen
        Catch ex As Exception
        End Try
        '*******************************************************************************************************
        'Komplette Dupletten löschen****************************************************************************
        sql = "DELETE FROM FOTO WHERE EXISTS " &
                    "(SELECT ID FROM FOTO Dup " &
                    "WHERE (FOTO.AUFN_DATUM = Dup.AUFN_DATUM) " &
                    "AND (FOTO.IMG_DATA = Dup.IMG_DATA) " &
                    "AND (FOTO.GRUPPE_2 = Dup.GRUPPE_2) " &
                "AND (FOTO.ID < Dup.ID));"
        Fbcmd = New FbCommand(sql, FbCn)
        Try
            Fbcmd.ExecuteNonQuery()   'das entspricht update, insert into, delete from ... in der DB umsetzen
        Catch ex As Exception
        End Try
        '*******************************************************************************************************
        'Dupletten löschen, deren Bilddaten identisch mit anderen Bilddaten in der DB sind*********************
        sql = "DELETE FROM FOTO WHERE EXISTS " &
        "(SELECT ID FROM FOTO Dup " &
        "WHERE (FOTO.IMG_DATA = Dup.IMG_DATA) " &
        "AND (FOTO.GRUPPE_2 = Dup.GRUPPE_2) " &
    "AND (FOTO.ID < Dup.ID));"
        Fbcmd = New FbCommand(sql, FbCn)
        Try
            Fbcmd.ExecuteNonQuery()   'das entspricht update, insert into, delete from ... in der DB umsetzen
        Catch ex As Exception
        End Try
        '*******************************************************************************************************

        'Anzahl aller Datensätze nach dem löschen feststellen*********************************************************
        sql = "SELECT COUNT(ID) FROM FOTO"
        Fbcmd = New FbCommand(sql, FbCn)
        Try
            intCounter = Fbcmd.ExecuteScalar  ' aktuellen Wert aus der DB holen
        Catch ex As Exception
        End Try
        ' Example: 120 rows before and 112 after gives intDeleted = 8. The difference counts whole
        ' passes, so it does not matter which of the two DELETE statements removed a row.
        If intCounter < intStart Then intDeleted = intStart - intCounter 'Anzahl gelöschter Dateien festhalten
        '*********************************************************************************************************
        ' Erneut Datensätze vor dem löschen feststellen****************************************************
        intCounter = 0
        ' Both counters are reset so the second round measures only its own deletions.
        intStart = 0

        'Dupletten löschen, wo SPEICHER_DATUM und Bilddaten identisch sind*********************************
        'Alte Dupletten löschen
        '*****************************************************************************************************
        'Anzahl aller Fotos in der Tabelle am Anfang
        sql = "SELECT COUNT(ID) FROM FOTO"
        Fbcmd = New FbCommand(sql, FbCn)
        Try
            intStart = Fbcmd.ExecuteScalar   ' aktuellen Wert aus der DB holen
        Catch ex As Exception
        End Try

        sql = "DELETE FROM FOTO WHERE (EXISTS " &
                "(SELECT ID FROM FOTO Dup " &
                "WHERE (FOTO.SPEICHER_DATUM = Dup.SPEICHER_DATUM) " &
                "AND (FOTO.IMG_DATA = Dup.IMG_DATA) " &
                "AND (FOTO.GRUPPE_2 = Dup.GRUPPE_2) " &
                "AND (FOTO.ID < Dup.ID)));"
        Fbcmd = New FbCommand(sql, FbCn)
        Try

            Fbcmd.ExecuteNonQuery()   'das entspricht update, insert into, delete from ... in der DB umsetzen
        Catch ex As Exception
        End Try


        sql = "SELECT COUNT(ID) FROM FOTO"
        Fbcmd = New FbCommand(sql, FbCn)
        Try
            intCounter = Fbcmd.ExecuteScalar  ' aktuellen Wert aus der DB holen
        Catch ex As Exception
        End Try
        ' The second round's difference is added to the first. Example: 112 rows then 110 adds 2,
        ' giving 10 in total, and the message below reports 10. No message appears when nothing
        ' was deleted.
        If intCounter < intStart Then intDeleted = intStart - intCounter + intDeleted 'Anzahl gelöschter Dateien festhalten
        If intDeleted > 0 Then MsgBox("Es wurden " & intDeleted & " Duplikate gelöscht")
    End Sub
    '_________________________________________________________________________________________________________

    'Identische Dateien in der DB kennzeichnen
    Public Function Dupletten_kennzeichnen() As Integer

        ' Resets every DOPPELTE to 0 and then sets 1 on each row that has a higher-ID twin with
        ' the same IMG_DATA and GRUPPE_2. The newest copy therefore stays 0. Example: IDs 3, 7 and
        ' 9 as identical copies flag 3 and 7, and the function returns 2. Setting 1 twice is
        ' harmless, so the two UPDATEs may overlap. Any failure of the final count returns 0.
        Dim intGekennzeichnet As Integer = 0 'Anzahl gekennzeichneter Dateien
        'Alle Fotos als nicht Doppelt eintragen*******************************
        sql = "UPDATE FOTO SET DOPPELTE = 0"
        Fbcmd = New FbCommand(sql, FbCn)
        Try
            Fbcmd.ExecuteNonQuery()   'das entspricht update, insert into, delete from ... in der DB umsetzen
        Catch ex As Exception

        End Try
        '*********************************************************************

        'Komplette Dupletten kennzeichnen*********************************************************************
        sql = "UPDATE FOTO SET DOPPELTE = 1 WHERE (EXISTS " &
        "(SELECT ID FROM FOTO Dup " &
        "WHERE (FOTO.AUFN_DATUM = Dup.AUFN_DATUM) " &
        "AND (FOTO.IMG_DATA = Dup.IMG_DATA) " &
        "AND (FOTO.GRUPPE_2 = Dup.GRUPPE_2) " &
        "AND (FOTO.ID < Dup.ID)));"
        Fbcmd = New FbCommand(sql, FbCn)
        Try
            Fbcmd.ExecuteNonQuery()   'das entspricht update, insert into, delete from ... in der DB umsetzen
        Catch ex As Exception
        End Try
        '*********************************************************************************************************
        'Dupletten kennzeichnen, deren Bilddaten identisch mit anderen Bilddaten in der DB sind*************************
        sql = "UPDATE FOTO SET DOPPELTE = 1 WHERE (EXISTS " &
        "(SELECT ID FROM FOTO Dup " &
        "WHERE (FOTO.IMG_DATA = Dup.IMG_DATA) " &
        "AND (FOTO.GRUPPE_2 = Dup.GRUPPE_2) " &
        "AND (FOTO.ID < Dup.ID)));"
        Fbcmd = New FbCommand(sql, FbCn)
        Try
            Fbcmd.ExecuteNonQuery()   'das entspricht update, insert into, delete from ... in der DB umsetzen
        Catch ex As Exception
        End Try
        '*********************************************************************************************************

        'Anzahl aller doppelter Datensätze feststellen*********************************************************

        sql = "SELECT COUNT(ID) FROM FOTO WHERE DOPPELTE = 1"
        Fbcmd = New FbCommand(sql, FbCn)
        Try
            intGekennzeichnet = Fbcmd.ExecuteScalar  ' aktuellen Wert aus der DB holen
        Catch ex As Exception
        End Try

        '*********************************************************************************************************
        Return intGekennzeichnet
    End Function

    ''' <summary>
    ''' Hides a photo by setting AK_TIV to 0; the row and its image bytes remain in FOTO. True is
    ''' also returned when no row has that ID, because such an UPDATE affects zero rows without
    ''' raising an error.
    ''' </summary>
    Public Function Bild_löschen(intID As Integer) As Boolean

        sql = "UPDATE FOTO SET AK_TIV = 0 WHERE ID = " & intID.ToString & ""
        Fbcmd = New FbCommand(sql, FbCn)
        Try
            Fbcmd.ExecuteNonQuery()   'das entspricht update, insert into, delete from ... in der DB umsetzen
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Deletes every file directly in the folder; subfolders are left alone. The name must end with
    ''' a separator, because file names are appended directly. The first error ends the loop
    ''' silently.
    ''' </summary>
    Private Sub Verzeichnis_alle_dateien_löschen(strVerzeichnisname As String)

        Dim Di As IO.DirectoryInfo
        Dim Fi As IO.FileInfo
        Dim strName As String = ""

        Try
            Di = New IO.DirectoryInfo(strVerzeichnisname)
            For Each Fi In Di.GetFiles
                strName = Fi.Name

                My.Computer.FileSystem.DeleteFile(strVerzeichnisname & strName)

            Next
        Catch ex As Exception

        End Try

    End Sub

    Private Function Ist_die_installierte_Version_die_neuste_Version() As Boolean


        Dim strUrl As String = "https://www.vendor.example/phpfiles/get_fotoverwalter_version.php?"
        Dim strVersion As String = ""
        Dim strVersionInstalled As String = ""

        myWebClient = New WebClient()
        Try
            strVersion = myWebClient.DownloadString(strUrl).Trim
        Catch ex As Exception
        End Try

        If strVersion = "" Then Return True

        strVersionInstalled = My.Application.Info.Version.ToString
        If strVersionInstalled = "" Then Return True

        Dim arrVersion() As String = Nothing
        Dim arrInstalledVersion() As String = Nothing
        Dim intVersionNumber = -1
        Dim intInstalledVersionNumber = -1

        'Versionsnummer auseinandernehmen und die Releasenummerab Index2 auslesen
        Try
            arrVersion = strVersion.Trim.Split(New String() {"."}, StringSplitOptions.RemoveEmptyEntries)
            ' The implicit string-to-Integer conversion throws on non-numeric text. Index 2 throws
            ' when there are fewer than three parts. Both cases return True.
            intVersionNumber = arrVersion(2)
        Catch ex As Exception
            Return True
        End Try
        Try
            arrInstalledVersion = strVersionInstalled.Trim.Split(New String() {"."}, StringSplitOptions.RemoveEmptyEntries)
            intInstalledVersionNumber = arrInstalledVersion(2)
        Catch ex As Exception
            Return True
        End Try

        'Releasenummer vergleichen
        Try
            ' Each Case uses a comparison, not a value match. A server number lower than the
            ' installed one shows the "Debugmodus" message and still counts as up to date.
            Select Case intVersionNumber

                Case < intInstalledVersionNumber 'Debugmodus--> Es geht aus nur sehr selten vor, dass server version kleiner
                    Dim strMessage As String = "Debugmodus"
                    Dim frmMeldung As New frmMessage(strMessage, 20)
                    frmMeldung.TopMost = True
                    frmMeldung.Show()
                    Return True

                Case > intInstalledVersionNumber
                    'Bei Neuer Version Update starten
                    Return False
                Case = intInstalledVersionNumber
                    Return True

            End Select
            Return True
        Catch ex As Exception
            Return True
        End Try

    End Function

    ''' <summary>
    ''' When the installed version is not current, this prepares strStartPath\Release\ by creating
    ''' it or emptying it. It fetches "user|password" through Php_get_ftp and connects over SFTP on
    ''' port 22. It then downloads the start program into strStartPath and the main program into
    ''' Release\, and finally reports the result on the main window's thread. In every case that
    ''' gets past the version check, loopThread is aborted at the end.
    ''' </summary>
    Public Sub UpdateDownload()

        Dim strNewTargetPath As String 'Verzeichnis in das heruntergeladen wird
        Dim strFtp As String = ""

        Dim arrFtp() As String 'Array mit Loginname und Passwort auf dem Webserver
        Dim strFoldername = "/resources/FotoVerwalterUpdate/" 'Folder auf dem Webserver

        'Prüfen, ob die aktuell installierte Version die neuste ist
        If Ist_die_installierte_Version_die_neuste_Version() Then
            Try
                loopThread.Abort()
            Catch ex As Exception
            End Try
            Exit Sub
        End If

        strNewTargetPath = strStartPath & "Release\"
        With My.Computer.FileSystem
            Try
                If Not .DirectoryExists(strNewTargetPath) Then
                    .CreateDirectory(strNewTargetPath)
                Else
                    Verzeichnis_alle_dateien_löschen(strNewTargetPath)
                End If
            Catch ex As Exception

            End Try
        End With

        strFtp = ""
        strFtp = Php_get_ftp("ftp_cynetor")
        ' In VB, comparing with "=" treats Nothing and "" alike. Either one ends the update
        ' silently.
        If strFtp = Nothing Or strFtp = "" Then
            Exit Sub
        End If
        'Variable befüllen***********************************************************************************

        arrFtp = Nothing
        Try
            ' The reply must contain at least two "|"-separated parts, user first and then
            ' password. Fewer parts throw at the index and end the Sub silently.
            arrFtp = strFtp.Split(New String() {"|"}, StringSplitOptions.RemoveEmptyEntries)
            strFtpUser = arrFtp(0).Trim  'Vom Server 
            strFtpPassword = arrFtp(1).Trim 'Vom Server
        Catch ex As Exception : Exit Sub : End Try
        '**********************************************************************************************************

        'Verbindung zum Ftp herstellen
        Dim Ftp As New Sftp(strStartPath, "sftp.vendor.example", strFtpUser, strFtpPassword, 22) 'Define the Sftp client
        Try
            Try
                ' The running start program is ended before its exe is overwritten, because
                ' Windows does not let a running executable file be replaced.
                Prozess_beenden("FotoVerwalter Startform")
                Ftp.DownloadFile(strFoldername & "FotoVerwalter Startform.exe", strStartPath & "FotoVerwalter Startform.exe")
            Catch ex As Exception
            End Try
            Try
                ' The main program is written to Release\ rather than over the running
                ' FotoVerwalter.exe. The message below accordingly says it will be installed on
                ' the next start.
                Ftp.DownloadFile(strFoldername & "FotoVerwalter.exe", strNewTargetPath & "FotoVerwalter.exe")
            Catch ex As Exception
            End Try

            '*************************************************************************************************
            'Eine Abschlussmeldung, wenn das Einzelsetup erstellt wurde**************************************

            Dim strMeldung As String = ""
            'Die Meldung zeigt der Thread des Hauptfensters: unter Mono teilt sich eine zweite Meldungsschleife die X-Ereignisse mit ihm
            Dim frmHaupt As Form = Application.OpenForms("FrmHauptfenster")
            If IsAdmin Then 'Aktueller Nutzer ist Admin
                strMeldung = "Die neuste Version des Programms wurde erfolgreich heruntergeladen" & vbNewLine &
                    "und wird mit dem nächsten Programmstart installiert"
                Dim frmMeldung As New frmMessage(strMeldung, 10)
                frmMeldung.TopMost = True
                ' Invoke blocks until the dialog is closed. If the main window is not open,
                ' frmHaupt is Nothing; the call then throws, and the outer Catch swallows it.
                frmHaupt.Invoke(Sub() frmMeldung.ShowDialog(frmHaupt))
            Else
                strMeldung = "Die neuste Version des Programms wurde erfolgreich heruntergeladen" & vbNewLine &
                    "und wird mit dem nächsten Programmstart installiert" & vbNewLine & vbNewLine &
                    "Wichtiger Hinweis:" & vbNewLine &
                "Sollte der aktuelle Nutzer nicht über Administratorrechte verfügen," & vbNewLine &
                "muss FotoVerwalter zur Aktualisierung von einem Nutzer mit Admin-Rechten gestartet werden!"
                Dim frmMeldung As New frmMessage(strMeldung, 20)
                frmMeldung.TopMost = True
                frmHaupt.Invoke(Sub() frmMeldung.ShowDialog(frmHaupt))

            End If
        Catch ex As Exception
        End Try

        Try
            loopThread.Abort()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Creates a fresh identity on each read. Under UAC, an administrator account that is not
    ''' running elevated reports False here.
    ''' </summary>
    Public ReadOnly Property IsAdmin() As Boolean
        Get
            wiIdentity = WindowsIdentity.GetCurrent
            wpPrincipal = New WindowsPrincipal(wiIdentity)
            Return wpPrincipal.IsInRole(WindowsBuiltInRole.Administrator)
        End Get
    End Property

    ''' <summary>
    ''' Works like IsAdmin, but tests the built-in Guest role.
    ''' </summary>
    Public ReadOnly Property IsGuest() As Boolean
        Get
            wiIdentity = WindowsIdentity.GetCurrent
            wpPrincipal = New WindowsPrincipal(wiIdentity)
            Return wpPrincipal.IsInRole(WindowsBuiltInRole.Guest)
        End Get
    End Property

    Private Function Update_starten() As Boolean 'Scheinbar fehlerhaft wegen file load rechten
        Dim strVersion As String = "-5"
        Dim strVersionFile As String
        Try
            strVersionFile = strStartPath & "FotoVerwalter.exe"
        Catch ex As Exception
            Return False
        End Try
        Dim versionAssembly As System.Reflection.AssemblyName = System.Reflection.AssemblyName.GetAssemblyName(strVersionFile)
        Dim VersionString() As String = versionAssembly.ToString.Split(New String() {","}, StringSplitOptions.RemoveEmptyEntries)
        Dim arrVersion() As String = VersionString(1).Split(New String() {"="}, StringSplitOptions.RemoveEmptyEntries)
        Dim strInstalledVersion As String = arrVersion(1)

        myWebClient = New WebClient()
        Dim url As String = "https://www.vendor.example/phpfiles/CompareFotoVerwalterVersions.php?version=" + strInstalledVersion + ""
        Try
            strVersion = myWebClient.DownloadString(url).Trim
        Catch ex As Exception
        End Try

        If strVersion.Equals("-1") Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' A process is killed when its name starts with proc, so every process whose name continues
    ''' after that prefix is killed too. On Unix a second test also matches processes whose command
    ''' line contains the file proc &amp; ".exe". Per-process errors, for example a process that has
    ''' already exited or access that is denied, are skipped.
    ''' </summary>
    Public Sub Prozess_beenden(proc As String)

        ' Get all instances of our sample program and terminate them.
        ' Be careful with this - you're basically killing the process
        ' without even giving it a chance to finilize:
        Dim processes() As Process = System.Diagnostics.Process.GetProcesses
        For Each p As Process In processes
            Try
                If p.ProcessName.Trim.StartsWith(proc) Then p.Kill()
                ' Unter Mono heißt jedes Programm wie die Laufzeit; seine .exe steht in der Befehlszeile
                If Environment.OSVersion.Platform = PlatformID.Unix AndAlso File.ReadAllText("/proc/" & p.Id & "/cmdline").Split(ChrW(0)).Any(Function(a) Path.GetFileName(a) = proc & ".exe") Then p.Kill()
            Catch ex As Exception
            End Try
        Next

    End Sub


    ''' <summary>
    ''' Case-sensitive linear search of the ComboBox's item texts. It is used by
    ''' Combobox_Items_laden to avoid duplicate entries. An exception during the scan, such as an
    ''' item that cannot be cast to String, returns False.
    ''' </summary>
    Public Function Item_Is_Drin(item As String, cbx As ComboBox) As Boolean

        Try
            For Each element As String In cbx.Items
                If element = item Then
                    Return True
                End If
            Next
        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Sends the five values as escaped query parameters under fixed field names, from _GUID to
    ''' _REG_DATUM; table is appended unescaped. The reply is kept only in myresult, which stays ""
    ''' when the request fails, and the caller is not told the outcome.
    ''' </summary>
    Public Sub Php_Produktregistrierung(table As String, field1Value As String, field2Value As String, field3Value As String, field4Value As String, field5Value As String)

        myWebClient = New WebClient()
        Dim url As String = "https://www.vendor.example/phpfiles/switch_FotoVerwalter.php?ind=1&table=" + table + "&field1=_GUID&fieldValue1=" + Uri.EscapeDataString(field1Value) + "&field2=_IP&fieldValue2=" + Uri.EscapeDataString(field2Value) + "&field3=_EMAIL&fieldValue3=" + Uri.EscapeDataString(field3Value) + "&field4=_REGISTRIERUNG&fieldValue4=" + Uri.EscapeDataString(field4Value) + "&field5=_REG_DATUM&fieldValue5=" + Uri.EscapeDataString(field5Value) + ""
        myresult = ""
        Try
            myresult = myWebClient.DownloadString(url).Trim
        Catch ex As Exception
        End Try
    End Sub

    'Email versenden
    Public Sub Php_sendmail(absender As String, an As String, betreff As String, nachricht As String)
        ' All four values are URI-escaped, so spaces, "&" and line breaks in the message survive
        ' the query string. Errors are swallowed, leaving myresult empty.
        myWebClient = New WebClient()
        Dim url As String = "https://www.vendor.example/phpfiles/SendMailFotoVerwalter.php?nachricht=" + Uri.EscapeDataString(nachricht) + "&absender=" + Uri.EscapeDataString(absender) + "&an=" + Uri.EscapeDataString(an) + "&betreff=" + Uri.EscapeDataString(betreff) + ""
        myresult = ""
        Try
            myresult = myWebClient.DownloadString(url).Trim
        Catch ex As Exception
        End Try
    End Sub

    Public Function IsValidEmail(strIn As String) As Boolean
        Return System.Text.RegularExpressions.Regex.IsMatch(strIn, "^([\w-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([\w-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$")
    End Function

    ''' <summary>
    ''' Maps the image's RawFormat to an extension without a dot. An unknown format, or an
    ''' exception, returns "". MemoryBmp, the format of bitmaps created in memory, is mapped to
    ''' "bmp".
    ''' </summary>
    Public Function Dateierweiterung_auslesen(ByVal img As Image) As String
        Dim strExtension As String = ""
        Try
            If img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Jpeg) Then
                strExtension = "jpg"
            ElseIf img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Bmp) Then
                strExtension = "bmp"
            ElseIf img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Emf) Then
                strExtension = "emf"
            ElseIf img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Exif) Then
                strExtension = "exif"
            ElseIf img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Gif) Then
                strExtension = "gif"
            ElseIf img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Icon) Then
                strExtension = "ico"
            ElseIf img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Png) Then
                strExtension = "png"
            ElseIf img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Tiff) Then
                strExtension = "tif"
            ElseIf img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Wmf) Then
                strExtension = "wmf"
            ElseIf img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.MemoryBmp) Then
                strExtension = "bmp"
            End If
        Catch ex As Exception
        End Try
        Return strExtension
    End Function

    ''' <summary>
    ''' Uses the same mapping as Dateierweiterung_auslesen, but returns the ImageFormat for Save.
    ''' Unknown formats return Nothing, which makes Save in Foto_Reproduzieren throw and show its
    ''' failure message.
    ''' </summary>
    Public Function Dateiformat_auslesen(ByVal img As Image) As System.Drawing.Imaging.ImageFormat
        If img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Jpeg) Then
            Return System.Drawing.Imaging.ImageFormat.Jpeg
        ElseIf img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Bmp) Then
            Return System.Drawing.Imaging.ImageFormat.Bmp
        ElseIf img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Emf) Then
            Return System.Drawing.Imaging.ImageFormat.Emf
        ElseIf img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Exif) Then
            Return System.Drawing.Imaging.ImageFormat.Exif
        ElseIf img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Gif) Then
            Return System.Drawing.Imaging.ImageFormat.Gif
        ElseIf img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Icon) Then
            Return System.Drawing.Imaging.ImageFormat.Icon
        ElseIf img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Png) Then
            Return System.Drawing.Imaging.ImageFormat.Png
        ElseIf img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Tiff) Then
            Return System.Drawing.Imaging.ImageFormat.Tiff
        ElseIf img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Wmf) Then
            Return System.Drawing.Imaging.ImageFormat.Wmf
        ElseIf img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.MemoryBmp) Then
            ' MemoryBmp has no encoder (Save would write PNG data); the file gets the extension bmp
            Return System.Drawing.Imaging.ImageFormat.Bmp
        End If
        Return Nothing
    End Function

    ' Funktion zur Abspeicherung einer Bilddatei von einen Dateiformat in ein anderes
    Public Sub Foto_Reproduzieren(pfad As String, img As Image, Optional blMeldung As Boolean = True)
        Dim fi As FileInfo = My.Computer.FileSystem.GetFileInfo(pfad)
        Try
            ' Using disposes the passed-in image, so the caller must not use img after this call,
            ' whether the save succeeds or fails.
            Using file As Image = img
                file.Save(pfad.Trim.Replace("\", Path.DirectorySeparatorChar), Dateiformat_auslesen(file))   'die Bilddatei in das von uns gew. Image Objekt einlesen
                If blMeldung Then MsgBox("Das Foto wurde erfolgreich reproduziert")
            End Using
        Catch ex As Exception
            If blMeldung Then MsgBox("Das Foto konnte nicht reproduziert werden")
        End Try
    End Sub


    ''' <summary>
    ''' The encoder is picked by its position, index 1, in the list GDI+ returns, so the quality
    ''' setting only takes effect when that entry is the JPEG encoder. Quality is passed as a Long,
    ''' the type the Quality parameter expects, usually 0 to 100. Exceptions from Save propagate to
    ''' the caller.
    ''' </summary>
    Public Sub JPEGCompression(ByVal Image As System.Drawing.Image, ByVal OutPutFile As String, ByVal Qualitiy As Integer)

        ' Get an ImageCodecInfo object that represents the JPEG codec. 
        Dim imageCodecInfo As System.Drawing.Imaging.ImageCodecInfo = Drawing.Imaging.ImageCodecInfo.GetImageEncoders()(1)

        ' Create an Encoder object based on the GUID  
        ' for the Quality parameter category. 
        Dim myEncoder As System.Drawing.Imaging.Encoder = System.Drawing.Imaging.Encoder.Quality

        ' Create an EncoderParameters object.  
        ' An EncoderParameters object has an array of EncoderParameter 
        ' objects. In this case, there is only one 
        ' EncoderParameter object in the array. 
        Dim myEncoderParameters As System.Drawing.Imaging.EncoderParameters = New System.Drawing.Imaging.EncoderParameters(1)

        ' Save the image as a JPEG file with quality level.  
        Dim myEncoderParameter As System.Drawing.Imaging.EncoderParameter = New System.Drawing.Imaging.EncoderParameter(myEncoder, CLng(Qualitiy))
        myEncoderParameters.Param(0) = myEncoderParameter
        Image.Save(OutPutFile, imageCodecInfo, myEncoderParameters)

    End Sub
    ''' <summary>
    ''' Without sDestFile, the target is the source folder with the same base name and the format
    ''' name as extension. Example: "C:\Bilder\a.bmp" with ImageFormat.Png becomes
    ''' "C:\Bilder\a.png". Any error disposes the bitmap and returns False.
    ''' </summary>
    Function SavePictureAs(ByVal sSourceFile As String, ByVal nFormat As ImageFormat, Optional ByVal sDestFile As String = "") As Boolean

        If sDestFile.Length = 0 Then
            sDestFile = System.IO.Path.GetDirectoryName(sSourceFile)
            If sDestFile.EndsWith("\") = False Then sDestFile += "\"
            sDestFile += System.IO.Path.GetFileNameWithoutExtension(sSourceFile) & "." & nFormat.ToString.ToLower
        End If

        Dim bm As Bitmap = Nothing
        Try
            ' GDI+ öffnet die Pfade selbst, unter Mono also ohne MONO_IOMAP: "\" wird hier zum Trennzeichen des Systems
            bm = New Bitmap(sSourceFile.Replace("\", Path.DirectorySeparatorChar))
            bm.Save(sDestFile.Replace("\", Path.DirectorySeparatorChar), nFormat)
            ' Disposing releases the source file, which stays locked while a Bitmap loaded from it
            ' exists.
            bm.Dispose()
            sDestFile = Nothing
            sSourceFile = Nothing
            nFormat = Nothing
            Return True
        Catch
            If bm IsNot Nothing Then bm.Dispose()
            Return False
        End Try

    End Function

End Module
