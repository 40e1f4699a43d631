Imports System.IO
Imports System.Reflection
Imports FirebirdSql.Data.FirebirdClient

' Module1 und Definitions halten globalen Zustand: die Tests laufen nacheinander.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Jeder Test bekommt einen eigenen StartPath-Ordner mit eigener FOTO.FDB, angelegt wie beim
''' ersten Programmstart (My.MyApplication.MyApplication_Startup).
''' </summary>
Public MustInherit Class MitDatenbank
    Implements IDisposable

    Protected ReadOnly Ordner As String = Neuer_StartPath()

    Protected Sub New()
        Dim erstellt As Boolean
        Assert.Empty(Mit_Meldungen(Sub() erstellt = Datenbank_FOTO_erstellt()))
        Assert.True(erstellt)
        Assert.True(Fb_erste_Verbindung())
        FbCreate_Table_FOTO()
    End Sub

    ''' <summary>Speichert ein Foto wie der Import.</summary>
    Protected Sub Foto_speichern(gruppe1 As String, gruppe2 As String, name As String, aufnahme As Date, farbe As Color)
        Dim datei = Testbild(Ordner & name.Replace("%", "_") & ".png", farbe)
        Assert.True(Bild_erstmalig_speichern_Aufnahmedatum(datei, gruppe1, gruppe2, name, aufnahme.Year,
                                                           aufnahme.ToString("yyyy-MM-dd HH:mm:ss"), Nothing, Nothing, Nothing))
    End Sub

    Protected Function Anzahl(bedingung As String) As Integer
        Return CInt(New FbCommand("SELECT COUNT(*) FROM FOTO WHERE " & bedingung, FbCn).ExecuteScalar)
    End Function

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        For Each f In Application.OpenForms.Cast(Of Form).ToList
            f.Dispose()
        Next
        Try
            FbCn.Close()
        Catch
        End Try
        FbConnection.ClearAllPools()
        Try
            Directory.Delete(Ordner, True)
        Catch
        End Try
    End Sub
End Class

Public Module Testumgebung

    ''' <summary>Neuer leerer StartPath (mit "/" am Ende, für den Firebird-Nutzer beschreibbar), in der Registry eingetragen und gelesen wie beim Start.</summary>
    Public Function Neuer_StartPath() As String
        Dim ordner = Neuer_Ordner()
        Using k = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(strRegPfad)
            k.SetValue("StartPath", ordner)
        End Using
        strStartPath = CType(My.Computer.Registry.GetValue(Microsoft.Win32.Registry.CurrentUser.Name & "\" & strRegPfad, "StartPath", Nothing), String)
        Return ordner
    End Function

    Public Function Neuer_Ordner(Optional ordner As String = Nothing) As String
        If ordner Is Nothing Then ordner = Path.Combine(Path.GetTempPath, "fvtest_" & Guid.NewGuid.ToString("N")) & "/"
        Directory.CreateDirectory(ordner)
        Process.Start("chmod", "777 """ & ordner & """").WaitForExit()
        Return ordner
    End Function

    Public Function Literal(text As String) As String
        Return "'" & text.Replace("'", "''") & "'"
    End Function

    ''' <summary>Einfarbiges Bild; mit exif-Angaben (z. B. "-DateTimeOriginal=2019:07:15 10:00:00") ein JPEG, das exiftool beschreibt.</summary>
    Public Function Testbild(datei As String, farbe As Color, ParamArray exif() As String) As String
        Using bmp As New Bitmap(64, 48), g = Graphics.FromImage(bmp)
            g.Clear(farbe)
            bmp.Save(datei, If(exif.Length = 0, Imaging.ImageFormat.Png, Imaging.ImageFormat.Jpeg))
        End Using
        If exif.Length > 0 Then
            Dim args = String.Join(" ", exif.Select(Function(a) """" & a & """"))
            Using p = Process.Start(New ProcessStartInfo("exiftool", "-q -overwrite_original " & args & " """ & datei & """") With {.UseShellExecute = False})
                p.WaitForExit()
                Assert.Equal(0, p.ExitCode)
            End Using
        End If
        Return datei
    End Function

    ''' <summary>Führt aktion aus, mit einem xdg-open im PATH, das nur festhält, was es öffnen soll; liefert das.</summary>
    Public Function Mit_xdg_open(ordner As String, aktion As Action) As String
        Dim bin = Neuer_Ordner(ordner & "xdg/"), aufruf = ordner & "aufruf.txt", alt = Environment.GetEnvironmentVariable("PATH")
        File.WriteAllText(bin & "xdg-open", "#!/bin/sh" & vbLf & "echo ""$@"" > '" & aufruf & "'" & vbLf)
        Process.Start("chmod", "+x """ & bin & "xdg-open""").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", bin & ":" & alt)
        Try
            aktion()
            Dim bis = Date.Now.AddSeconds(10)
            While Not File.Exists(aufruf) AndAlso Date.Now < bis
                Threading.Thread.Sleep(50)
            End While
            Threading.Thread.Sleep(100)
            Return If(File.Exists(aufruf), File.ReadAllText(aufruf).Trim, "")
        Finally
            Environment.SetEnvironmentVariable("PATH", alt)
        End Try
    End Function

    ''' <summary>
    ''' Führt aktion aus; jedes modale Fenster (MsgBox, Dialog), das sie öffnet, wird mit antwort
    ''' geschlossen, oder von bedienen, falls angegeben. Liefert die Texte der Fenster.
    ''' </summary>
    Public Function Mit_Meldungen(aktion As Action, Optional antwort As DialogResult = DialogResult.OK,
                                  Optional bedienen As Action(Of Form) = Nothing) As List(Of String)
        Dim texte As New List(Of String)
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList
                                   ' Monos MessageBox zeichnet ihren Text selbst und hält ihn in msgbox_text.
                                   Dim fi = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                   texte.Add(If(fi Is Nothing, f.Text, CStr(fi.GetValue(f))))
                                   If bedienen Is Nothing OrElse fi IsNot Nothing Then
                                       f.DialogResult = antwort
                                   Else
                                       bedienen(f)
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            aktion()
        Finally
            t.Dispose()
        End Try
        Return texte
    End Function
End Module
