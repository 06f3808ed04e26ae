Imports ImportPolozkovychDokladu
Imports PJK

''' <summary>The records of one kind in the POHODA stand-in's data file.</summary>
Friend Module PohodaTest
    ''' <summary>
    ''' Splits each line of &lt;database&gt;.txt on ';' and keeps the records whose first field is
    ''' druh.
    ''' </summary>
    Public Function Zaznamy(slozka As String, database As String, druh As String) As String()()
        Return File.ReadAllLines(Path.Combine(slozka, database & ".txt")).Select(Function(r) r.Split(";"c)).Where(Function(r) r(0) = druh).ToArray()
    End Function
End Module

Public Class SeznamyTests

    <Fact>
    Public Sub AktualizaceNacteSeznamyFirmyDoCache()
        Dim o As New Okno()
        Dim pohoda As String = o.ZalozPohodu()
        ' Database Druha has two addresses (the second has no company name), two stores, one
        ' subdivision, two centres and two contracts.
        o.Zapis("pohoda/Druha.txt", "ico;87654321", "uzivatel;uzivatel;heslo",
                "adresa;7;Dodavatel s.r.o.;Jan Novák;Praha;Dlouhá 1;11000;11111111", "adresa;9;;Petr Malý;Brno;Krátká 2;60200;22222222",
                "sklad;1;HLAVNI", "sklad;2;ZBOZI", "cleneni;1;REGAL;Regál A",
                "stredisko;1;ST1;Středisko 1", "stredisko;2;ST2;Středisko 2", "zakazka;1;Z001;První", "zakazka;2;Z002;Druhá")
        ' The settings select database Prvni, but the test then picks the second company, whose
        ' database is Druha.
        o.ZapisNastaveni(pohoda, "12345678", "Prvni")
        ' The program's path of the company list, under Linux a file beside the working folder.
        File.WriteAllLines(o.Slozka & "\data\firmy.txt", {"12345678;První s.r.o.;Prvni", "87654321;Druhá a.s.;Druha"})
        o.Spust(Sub(h)
                    ' Index 1 is the second line of firmy.txt: ICO 87654321, database Druha.
                    h.CBFirma.SelectedIndex = 1
                    ' The refresh runs in the background and the window stays disabled until it
                    ' ends.
                    h.BAktAdrSkl.PerformClick()
                    o.Cekej(Function() h.Enabled)
                    Assert.Equal({"Načtení dokončeno."}, o.Zpravy)
                    ' An address without a company name is listed under the person's name.
                    Assert.Equal({"Dodavatel s.r.o.", "Petr Malý"}, h.CBAdr.Items.Cast(Of String)())
                    Assert.Equal({"HLAVNI", "ZBOZI"}, h.CBSklad.Items.Cast(Of String)())
                    Assert.Equal({"ST1", "ST2"}, h.CBStred.Items.Cast(Of String)())
                    Assert.Equal({"Z001", "Z002"}, h.CBZak.Items.Cast(Of String)())
                    ' Column 1 holds the second address in this order: id, name, city, ICO,
                    ' street, postcode. DB.txt stores id;company;person;city;street;postcode;ICO
                    ' instead.
                    Assert.Equal({"9", "Petr Malý", "Brno", "22222222", "Krátká 2", "60200"}, Enumerable.Range(0, 6).Select(Function(p) CStr(h.P2dAdresa(p, 1))))
                    ' The other company has nothing cached; back again, the lists come from the cache.
                    h.CBFirma.SelectedIndex = 0
                    ' Company 12345678 has no cache files, so its lists are empty.
                    Assert.Equal(0, h.CBAdr.Items.Count)
                    h.CBFirma.SelectedIndex = 1
                    Assert.Equal(2, h.CBZak.Items.Count)
                    ' A wrong POHODA folder: the error shows and the window is usable again.
                    h.PathPohoda = Path.Combine(o.Slozka, "jinde")
                    h.BAktAdrSkl.PerformClick()
                    o.Cekej(Function() h.Enabled)
                    Assert.Contains("Pohoda.exe", o.Zpravy.Last())
                    Assert.True(h.Enabled)
                End Sub)
    End Sub

    Private Shared Function OtevreneOkno(titulek As String) As Form
        ' Returns the first visible open form with this title, or Nothing if there is none.
        Return Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Text = titulek AndAlso f.Visible)
    End Function

    <Fact>
    Public Sub DetailVlozVybranyZaznamDoPole()
        Dim o As New Okno()
        ' No POHODA path: the lists come only from the cache files.
        o.ZapisNastaveni("", "12345678", "")
        ' Cache files are named by the unit's IC and hold a tab-separated id and name.
        o.Zapis("data/sklady_12345678.txt", "1" & vbTab & "HLAVNI", "2" & vbTab & "ZBOZI")
        o.Zapis("data/zakazky_12345678.txt", "1" & vbTab & "Z001" & vbTab & "První")
        o.Spust(Sub(h)
                    h.BSklad.PerformClick()
                    ' The detail window disables the main window while it is open.
                    Assert.False(h.Enabled)
                    Dim detail As Form = OtevreneOkno("Sklady")
                    Dim grid As DataGridView = detail.Controls.OfType(Of DataGridView)().Single()
                    ' Row 1 is the second store, ZBOZI.
                    grid.CurrentCell = grid(0, 1)
                    ' The single button puts the picked record into CBSklad and closes the window.
                    detail.Controls.OfType(Of Button)().Single().PerformClick()
                    Assert.Equal("ZBOZI", h.CBSklad.Text)
                    Assert.True(h.Enabled)
                    ' Closed without a pick: the box keeps its text, the window is usable again.
                    h.CBZak.Text = "puvodni"
                    h.BZak.PerformClick()
                    OtevreneOkno("Zakázky").Close()
                    Assert.Equal("puvodni", h.CBZak.Text)
                    Assert.True(h.Enabled)
                End Sub)
    End Sub

    <Fact>
    Public Sub ViceFiremUlozSeznamFirem()
        Dim o As New Okno()
        o.ZapisNastaveni("", "12345678", "")
        o.Spust(Sub(h)
                    ' The editor opens modally, so BFirmy's click does not return until it closes;
                    ' this timer on the same thread fills in the editor meanwhile.
                    Dim casovac As New Windows.Forms.Timer With {.Interval = 100}
                    AddHandler casovac.Tick, Sub()
                                                 Dim editor As Form = OtevreneOkno("Firmy")
                                                 If editor Is Nothing Then Exit Sub
                                                 casovac.Stop()
                                                 ' Columns: IC, name, database.
                                                 editor.Controls.OfType(Of DataGridView)().Single().Rows.Add("11111111", "Třetí s.r.o.", "Treti")
                                                 editor.Controls.OfType(Of Button)().Single().PerformClick()
                                             End Sub
                    casovac.Start()
                    h.BFirmy.PerformClick()
                    ' The saved list replaces the items of CBFirma.
                    Assert.Equal({"Třetí s.r.o."}, h.CBFirma.Items.Cast(Of String)())
                    ' dejFirmu returns IC;database for a company name.
                    Assert.Equal("11111111;Treti", New CisFirmyFunkce().dejFirmu("Třetí s.r.o."))
                End Sub)
    End Sub

    <Fact>
    Public Sub DejFirmuADejIcFirmyZeSouboruFirem()
        Dim o As New Okno()
        ' Lines: a full record, one without a database, and one with no separator at all.
        File.WriteAllLines(o.Slozka & "\data\firmy.txt", {"12345678;První s.r.o.;Prvni", "87654321;Druhá a.s.", "bez středníku"})
        Dim puvodni As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = o.Slozka
        Try
            Dim f As New CisFirmyFunkce()
            Assert.Equal("12345678", f.dejIcFirmy("První s.r.o."))
            Assert.Equal("12345678;Prvni", f.dejFirmu("První s.r.o."))
            ' A missing third field gives an empty database after the ';'.
            Assert.Equal("87654321;", f.dejFirmu("Druhá a.s."))
            ' An unknown name gives an empty string.
            Assert.Equal("", f.dejFirmu("Třetí"))
            Assert.Equal("", f.dejIcFirmy(""))
        Finally
            Environment.CurrentDirectory = puvodni
        End Try
    End Sub
End Class
