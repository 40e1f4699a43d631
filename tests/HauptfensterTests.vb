Imports System.IO

Public Class BildgrößeTests

    <Fact>
    Public Sub PicResize_behält_das_Seitenverhältnis()
        Using f As New FrmHauptfenster, quer As New Bitmap(300, 200), hoch As New Bitmap(400, 300)
            ' 300×200 scaled to width 70 gives a height of 200·70/300 = 46.67, which becomes 47.
            Assert.Equal(New Size(70, 47), f.PicResizeByWidth(quer, 70).Size)     ' 46,67 wird gerundet
            ' 400×300 scaled to height 108 gives a width of 400·108/300 = 144.
            Assert.Equal(New Size(144, 108), f.PicResizeByHeight(hoch, 108).Size)
            ' Both helpers return Nothing for a Nothing image instead of throwing.
            Assert.Null(f.PicResizeByWidth(Nothing, 70))
            Assert.Null(f.PicResizeByHeight(Nothing, 70))
        End Using
    End Sub
End Class

''' <summary>Filter und Suche im Hauptfenster über seine Steuerelemente, nach Laden der Fotos.</summary>
Public Class FilterTests
    Inherits MitDatenbank

    ''' <summary>
    ''' xUnit creates a new instance for each test, so every test starts with a freshly loaded form
    ''' and the same three photos.
    ''' </summary>
    Private ReadOnly f As FrmHauptfenster

    Public Sub New()
        ' The names and groups include "%" and an apostrophe, so the filter and search must treat
        ' them literally.
        Foto_speichern("Reise", "Rom", "Kolosseum", #2019-05-01 12:00#, Color.Red)
        Foto_speichern("Reise", "Paris", "50% Rabatt", #2020-06-01 12:00#, Color.Green)
        Foto_speichern("Familie", "O'Brien", "Geburtstag", #2020-07-01 12:00#, Color.Blue)
        ' FrmStart_Shown liest die Version der Startform im StartPath.
        File.Copy(Path.Combine(Path.GetDirectoryName(GetType(FilterTests).Assembly.Location), "FotoVerwalter Startform.exe"), Ordner & "FotoVerwalter Startform.exe")
        f = New FrmHauptfenster
        Mit_Meldungen(Sub()
                          f.Show()
                          Application.DoEvents()
                          f.TSBLaden.PerformClick()
                      End Sub)
        ' All three photos are active, so every test starts from three rows.
        Assert.Equal(3, f.Dgv.Rows.Count)
    End Sub

    Private Function Namen() As String()
        Return f.Dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("FOTO_NAME").Value.ToString).ToArray
    End Function

    <Fact>
    Public Sub Filter_verbindet_die_Angaben_mit_AND()
        f.CbxGruppe1.Text = "Reise"
        f.CbxJahr.Text = "2020"
        f.BtnFilter.PerformClick()
        ' Reise and 2020 together leave only the Paris photo. Kolosseum is from 2019, and
        ' Geburtstag is in Familie.
        Assert.Equal({"50% Rabatt"}, Namen())
        Assert.Equal("Filter aufheben", f.BtnFilter.Text)

        ' The same button toggles: a second click lifts the filter and restores all rows.
        f.BtnFilter.PerformClick()
        Assert.Equal(3, Namen.Length)

        f.CbxGruppe1.Text = ""
        f.CbxJahr.Text = ""
        ' An apostrophe in the group value must not break the query.
        f.CbxGruppe2.Text = "O'Brien"
        f.BtnFilter.PerformClick()
        Assert.Equal({"Geburtstag"}, Namen())
    End Sub

    <Fact>
    Public Sub Suche_nimmt_Platzhalter_und_Hochkomma_wörtlich()
        ' The search applies as the text changes, without pressing a button.
        f.CbxSuchfeld.SelectedIndex = 0     ' alle Felder
        ' The lower-case "o'b" still finds O'Brien, so the match ignores case.
        f.TbxSuchtext.Text = "o'b"
        Assert.Equal({"Geburtstag"}, Namen())

        f.CbxSuchfeld.SelectedIndex = 3     ' Fotoname
        ' "%" matches only the name containing it, not every row as an SQL LIKE wildcard would.
        f.TbxSuchtext.Text = "%"
        Assert.Equal({"50% Rabatt"}, Namen())

        f.TbxSuchtext.Text = ""
        Assert.Equal(3, Namen.Length)
        f.CbxSuchfeld.SelectedIndex = 4     ' Jahr
        ' A non-numeric year produces exactly this one message.
        Assert.Equal({"Die Jahresangabe hat ein falsches Format"}, Mit_Meldungen(Sub() f.TbxSuchtext.Text = "zwanzig"))
        f.TbxSuchtext.Text = "2019"
        Assert.Equal({"Kolosseum"}, Namen())
    End Sub
End Class
