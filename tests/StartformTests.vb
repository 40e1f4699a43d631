Imports System.IO
Imports System.Reflection
Imports System.Reflection.Emit

''' <summary>
''' Inherits MitDatenbank, so Ordner is a fresh, writable start folder registered as StartPath, with
''' its own database, and Dispose deletes it afterwards.
''' </summary>
Public Class StartformTests
    Inherits MitDatenbank

    <Fact>
    Public Sub L1_Startform_verschiebt_Release_und_startet_das_Programm()
        Dim home = Neuer_Ordner(), start = Ordner
        ' The Mono registry is stored as files under HOME/.mono/registry, so the started process,
        ' which gets HOME=home, reads StartPath from this values.xml.
        Dim registry = home & ".mono/registry/CurrentUser/software/norsania/fotoverwalter/"
        Directory.CreateDirectory(registry)
        File.WriteAllText(registry & "values.xml", "<values><value name=""StartPath"" type=""string"">" & start & "</value></values>")
        ' Release holds a newer Hinweis.txt ("neu") and the program, and the start folder holds
        ' the older one ("alt"); the asserts after the run expect the Release content to have been
        ' moved up.
        Directory.CreateDirectory(start & "Release")
        File.WriteAllText(start & "Hinweis.txt", "alt")
        File.WriteAllText(start & "Release/Hinweis.txt", "neu")
        ' The generated program only creates the empty file "gestartet", so that file's existence
        ' proves the Startform launched it.
        Programm_erzeugen(start & "Release/FotoVerwalter.exe", start & "gestartet")

        ' UseShellExecute must be False for the EnvironmentVariables set below to take effect.
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(Path.GetDirectoryName(GetType(StartformTests).Assembly.Location), "FotoVerwalter Startform.exe") & """") With {.UseShellExecute = False}
        psi.EnvironmentVariables("HOME") = home
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p = Process.Start(psi)
            Try
                Dim bis = Date.Now.AddSeconds(60)
                ' Polls every 200 ms for at most 60 seconds.
                Do Until File.Exists(start & "gestartet") OrElse Date.Now > bis
                    Threading.Thread.Sleep(200)
                Loop
                Assert.True(File.Exists(start & "gestartet"))
                ' Zeigt sich das Hauptfenster des Programms, endet die Startform.
                File.Copy(JobStartTests.Programmordner() & "FotoVerwalter Startform.exe", start & "FotoVerwalter Startform.exe")
                ' Mit_Meldungen closes any modal message with OK, and DoEvents lets the window
                ' actually appear.
                Mit_Meldungen(Sub()
                                  Call New FrmHauptfenster().Show()
                                  Application.DoEvents()
                              End Sub)
                Assert.True(p.WaitForExit(10000))
            Finally
                ' Killing in Finally keeps a hung Startform from outliving a failed assert.
                If Not p.HasExited Then p.Kill()
            End Try
        End Using

        ' Release must be empty, and "neu" must have overwritten "alt".
        Assert.Empty(Directory.GetFiles(start & "Release"))
        Assert.Equal("neu", File.ReadAllText(start & "Hinweis.txt"))

        ' Fehlt das Programm, meldet die Startform es und endet nach OK.
        Dim leer = Neuer_Ordner()
        ' Second run: StartPath points to an empty folder without the program.
        File.WriteAllText(registry & "values.xml", "<values><value name=""StartPath"" type=""string"">" & leer & "</value></values>")
        Using p = Process.Start(psi)
            Try
                Dim meldung = "", bis = Date.Now.AddSeconds(60)
                Do While meldung = "" AndAlso Date.Now < bis
                    Threading.Thread.Sleep(200)
                    meldung = Xdotool("search --name ""^FotoVerwalter Startform$""")
                Loop
                Assert.NotEqual("", meldung)
                ' xdotool search prints one window id per line; Return goes to the first one and
                ' confirms the message.
                Xdotool("key --window " & meldung.Split(CChar(vbLf))(0) & " Return")
                Assert.True(p.WaitForExit(10000))
            Finally
                If Not p.HasExited Then p.Kill()
            End Try
        End Using
        Directory.Delete(leer, True)
        Directory.Delete(home, True)
    End Sub

    Private Shared Function Xdotool(argumente As String) As String
        Using p = Process.Start(New ProcessStartInfo("xdotool", argumente) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            ' Output is read to the end before WaitForExit, and Trim turns an empty search into
            ' "".
            Dim ausgabe = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return ausgabe.Trim
        End Using
    End Function

    ''' <summary>Ein kleines Programm, das beim Start die Datei marke anlegt.</summary>
    Private Shared Sub Programm_erzeugen(datei As String, marke As String)
        Dim name As New AssemblyName(Path.GetFileNameWithoutExtension(datei))
        Dim ab = AppDomain.CurrentDomain.DefineDynamicAssembly(name, AssemblyBuilderAccess.Save, Path.GetDirectoryName(datei))
        Dim tb = ab.DefineDynamicModule(name.Name, Path.GetFileName(datei)).DefineType("Programm", TypeAttributes.Public)
        Dim main = tb.DefineMethod("Main", MethodAttributes.Public Or MethodAttributes.Static)
        Dim il = main.GetILGenerator()
        ' Main pushes marke and "" and calls File.WriteAllText(String, String), creating an empty
        ' marker file.
        il.Emit(OpCodes.Ldstr, marke)
        il.Emit(OpCodes.Ldstr, "")
        il.Emit(OpCodes.Call, GetType(File).GetMethod("WriteAllText", {GetType(String), GetType(String)}))
        il.Emit(OpCodes.Ret)
        ' CreateType and SetEntryPoint must run before Save writes the exe into the directory
        ' given to DefineDynamicAssembly.
        tb.CreateType()
        ab.SetEntryPoint(main, PEFileKinds.ConsoleApplication)
        ab.Save(Path.GetFileName(datei))
    End Sub
End Class
