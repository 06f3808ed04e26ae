Imports ImportPolozkovychDokladu
Imports ZALNOVIA

Public Class StartTests

    <Fact>
    Public Sub StartNactiNastaveniAKonecUlozVolby()
        Dim o As New Okno()
        ' The settings are read at start and shown in PathPohoda, Database and IcZak.
        o.ZapisNastaveni("C:\Pohoda", "12345678", "StwPh_12345678_2026")
        o.Zapis("nastav.csv", "C:\data\soubor.csv;soubor.csv;False;False;True;List1;3;44;windows-1250;;False;True")
        o.Spust(Sub(h)
                    Assert.Equal("C:\Pohoda", h.PathPohoda)
                    Assert.Equal("StwPh_12345678_2026", h.Database)
                    Assert.Equal("12345678", h.IcZak)
                    Assert.True(h.EditSabl)
                    Assert.True(h.GBSablona.Enabled)
                    Assert.True(h.RBCsv.Checked)
                    Assert.True(h.RBPrijem.Checked)
                    Assert.Equal(",", h.TBOddel.Text)
                    Assert.Equal("List1", h.TBList.Text)
                    Assert.Equal(3D, h.NUDOdRow.Value)
                    Assert.Equal("windows-1250", h.CBKodovani.Text)
                    ' The start creates the xml and data folders in the working folder.
                    Assert.True(Directory.Exists("xml") AndAlso Directory.Exists("data"))
                    ' Changed before the window closes, so the closing save writes them.
                    h.TBList.Text = "Druhy;2"
                    h.TBOddel.Text = ""
                End Sub)
        ' Neither the start nor the close shows a message box.
        Assert.Empty(o.Zpravy)
        ' nastav.csv is rewritten when the window closes.
        Dim ulozeno() As String = File.ReadAllLines(Path.Combine(o.Slozka, "nastav.csv"))(0).Split(";"c)
        Assert.Equal("True", ulozeno(4))
        Assert.Equal("True", ulozeno(11))
        o.Spust(Sub(h)
                    Assert.Equal("Druhy;2", h.TBList.Text)
                    ' An empty separator is saved in a form that loads back as ';'.
                    Assert.Equal(";", h.TBOddel.Text)
                    Assert.True(h.RBPrijem.Checked)
                End Sub)
    End Sub

    <Fact>
    Public Sub ZpracNastBezSouboruDavaPrazdneHodnoty()
        Dim o As New Okno()
        Dim puvodni As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = o.Slozka
        Try
            Dim z As New ZpracNast()
            ' With no files, the loaders fill every field with an empty string or False.
            Dim nast As Object() = z.LoadNast("nastav.txt")
            Dim ini As Object() = z.LoadIni(False)
            Assert.Equal("", nast(0))
            Assert.Equal(False, nast(7))
            Assert.Equal("", ini(0))
            Assert.Equal(False, ini(3))
            Assert.Equal(False, ini(10))
        Finally
            Environment.CurrentDirectory = puvodni
        End Try
    End Sub

    <Fact>
    Public Sub SablonaNastaviRadekNadSto()
        Dim o As New Okno()
        o.ZapisNastaveni("", "", "")
        o.Spust(Sub(h)
                    Dim obsl As New ObsluhaSablona()
                    ' Values over 100 in a template string reach the fields unchanged: 150 and
                    ' 250.
                    obsl.RozdelRetezSablona("vydej;velka;150;0;2;3;0;0;0;0;0;0;5;250")
                    Assert.Equal(150D, h.NUDKodZas.Value)
                    Assert.Equal(250D, h.NUDOdRow.Value)
                End Sub)
    End Sub
End Class
