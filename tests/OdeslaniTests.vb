Imports ImportPolozkovychDokladu
Imports PJK

Public Class OdeslaniTests
    ''' <summary>
    ''' Formatted once per test instance in the year-month-day form of the saved headers;
    ''' KazdyDruhDokladuDorazi swaps it in wherever an expected header has the field D.
    ''' </summary>
    Private ReadOnly Dnes As String = Date.Today.ToString("yyyy-MM-dd")
    ''' <summary>
    ''' Each row is split on ';' into the nine columns Odesli builds: kod, ean, nazev, mnozstvi,
    ''' cena, dph, doklad, sklad, ico. Prices use a decimal comma, and DB.txt gets them back with a
    ''' point (1,50 becomes 1.50). The third row has no code, only an EAN, and no VAT rate, so its
    ''' saved item carries an empty rate.
    ''' </summary>
    Private ReadOnly Polozky() As String = {"K001;;Šroub;2;1,50;21;F1;HLAVNI/A1;87654321", "K002;;Matice;10;0,80;12;F1;HLAVNI/A1;87654321", ";8590003;Podložka;5;0,10;;F1;HLAVNI/A1;87654321"}

    ''' <summary>A working folder whose POHODA folder holds the stand-in with the database DB.</summary>
    Private Function Priprav() As Okno
        ' Each Okno makes its own temporary folder, so tests never see each other's files.
        Dim o As New Okno()
        Dim pohoda As String = o.ZalozPohodu()
        ' DB.txt holds the unit's ICO, the user and password, one address whose ICO 87654321
        ' matches the ico column of Polozky, the store HLAVNI and three stock cards. The sent
        ' items must match these cards by code or by EAN.
        o.Zapis("pohoda/DB.txt", "ico;12345678", "uzivatel;uzivatel;heslo", "adresa;1;Alfa s.r.o.;Jan Novák;Praha;Dlouhá 1;11000;87654321",
                "sklad;1;HLAVNI", "zasoba;1;K001;;Šroub", "zasoba;2;K002;;Matice", "zasoba;3;;8590003;Podložka")
        ' The settings name this pohoda folder, unit 12345678, database DB and user uzivatel.
        ' nastav.ini carries the same password as DB.txt, so logins succeed unless a test changes
        ' PassUziv.
        o.ZapisNastaveni(pohoda, "12345678", "DB")
        ' Tab-separated address cache of unit 12345678, so CBAdr can name the partner without a
        ' refresh from POHODA.
        o.Zapis("data/adresy_12345678.txt", String.Join(vbTab, "1", "Alfa s.r.o.", "Praha", "87654321", "Dlouhá 1", "11000"))
        Return o
    End Function

    ''' <summary>Picks the kind, fills the grid as the loader does (unbound, string cells), maps it and sends.</summary>
    Private Sub Odesli(o As Okno, h As Hlavni, druh As RadioButton, ParamArray radky() As String)
        ' The kind is checked before the grid and the mapping below are filled.
        druh.Checked = True
        ' The grid is rebuilt on every call, so rows or columns from an earlier send never leak
        ' into the next one.
        h.GVData.Rows.Clear() : h.GVData.Columns.Clear()
        ' The mapping fields below are 1-based positions in this column order: kod is 1 and ico is
        ' 9.
        For Each nazev As String In {"kod", "ean", "nazev", "mnozstvi", "cena", "dph", "doklad", "sklad", "ico"}
            h.GVData.Columns.Add(nazev, nazev)
        Next
        For Each radek As String In radky
            ' Split gives one string per cell, with an empty string for an empty field.
            h.GVData.Rows.Add(radek.Split(";"c))
        Next
        ' The save button is enabled here because PerformClick does nothing on a disabled button.
        h.RBCsv.Checked = True : h.TBVybSou.Text = "doklad.csv" : h.BSaveDokl.Enabled = True
        ' Columns 1 to 6 carry the code, EAN, name, quantity, unit price and VAT rate.
        h.NUDKodZas.Value = 1 : h.NUDEan.Value = 2 : h.NUDNazZas.Value = 3 : h.NUDMnozs.Value = 4 : h.NUDCenaZaMj.Value = 5 : h.NUDDph.Value = 6
        ' A rate of 21 is saved as high and 12 as low, as the expected items show.
        h.TBDph1.Text = "12" : h.TBDphHigh.Text = "21" : h.CBSklad.Text = "HLAVNI" : h.CBAdr.Text = "Alfa s.r.o."
        ' An invoice and an issued order as from Excel: one per document number, the store and partner from columns.
        If druh Is h.RBFakV OrElse druh Is h.RBObjVyd Then h.RBXlsAlter.Checked = True : h.ChBHead.Checked = True : h.NUDCisFak.Value = 7 : h.NUDSkladCleneni.Value = 8 : h.NUDIco.Value = 9 : h.CBSklad.Text = ""
        ' The send runs while the window is disabled. Cekej pumps messages until the window is
        ' enabled again, at most 60 s, so DB.txt is only read after the result and its message box
        ' have come.
        h.BSaveDokl.PerformClick()
        o.Cekej(Function() h.Enabled)
    End Sub

    ''' <summary>
    ''' Keeps only header and item lines, in file order, so the newest document is the last lines.
    ''' </summary>
    Private Function Doklady(o As Okno) As String()
        Return File.ReadAllLines(Path.Combine(o.Slozka, "pohoda", "DB.txt")).Where(Function(r) r.StartsWith("doklad;") OrElse r.StartsWith("polozka;")).ToArray()
    End Function

    <Fact>
    Public Sub KazdyDruhDokladuDorazi()
        Dim o As Okno = Priprav()
        ' Listed in the same order as druhy. Fields: type, number (only the invoice has F1), date,
        ' partner ICO (empty for the inventory list) and text (empty for the invoice).
        Dim hlavicky() As String = {"vydejka;;D;87654321;Výdejka - import dokladu", "prijemka;;D;87654321;Příjemka - import dokladu",
            "issuedOrder;;D;87654321;Objednávka vydaná - import dokladu", "receivedOrder;;D;87654321;Objednávka přijatá - import dokladu",
            "inventoryLists;;D;;Inventurní seznam - import dokladu", "prodejka;;D;87654321;Prodejka - import dokladu", "issuedInvoice;F1;D;87654321;"}
        ' Prices go out with a point, unit ks, and rate high, low or empty for 21, 12 or nothing.
        Dim sCenou() As String = {"polozka;K001;;HLAVNI;Šroub;2;ks;;1.50;high", "polozka;K002;;HLAVNI;Matice;10;ks;;0.80;low", "polozka;;8590003;HLAVNI;Podložka;5;ks;;0.10;"}
        ' Inventory items are saved without price or rate.
        Dim inventura() As String = {"polozka;K001;;HLAVNI;Šroub;2;ks;;;", "polozka;K002;;HLAVNI;Matice;10;ks;;;", "polozka;;8590003;HLAVNI;Podložka;5;ks;;;"}
        o.Spust(Sub(h)
                    Dim druhy() As RadioButton = {h.RBVydej, h.RBPrijem, h.RBObjVyd, h.RBObjPri, h.RBInventura, h.RBProdejka, h.RBFakV}
                    For i As Integer = 0 To druhy.Length - 1
                        Odesli(o, h, druhy(i), Polozky)
                        Dim ulozeno() As String = Doklady(o)
                        ' All sends go to the same DB.txt, so the number is i + 1. For example,
                        ' the issue slip (i = 0) is document 1 and the invoice (i = 6) is document
                        ' 7.
                        Dim ocekavano = {"doklad;" & i + 1 & ";" & hlavicky(i).Replace(";D;", ";" & Dnes & ";")}.Concat(If(i = 4, inventura, sCenou))
                        ' Each send adds one header and three items, so the last four lines are
                        ' compared.
                        Assert.Equal(ocekavano, ulozeno.Skip(ulozeno.Length - 4))
                        ' The invoice path reports in the plural because it sends one document per
                        ' document number.
                        Assert.Equal(If(i = 6, "Odeslání dokladů dokončeno.", "Odeslání dokladu dokončeno."), o.Zpravy.Last())
                    Next
                    ' The invoice's internal note: the fixed text without one, else the one typed.
                    Assert.Contains("<inv:intNote>dordaLia import ze souboru</inv:intNote>", File.ReadAllText(o.Slozka & "\xml\fakV.xml"))
                    ' fakV.xml is rewritten by each invoice send, so the next read sees this note.
                    h.TBIntPoznamka.Text = "Poznámka uživatele"
                    Odesli(o, h, h.RBFakV, Polozky)
                    Assert.Contains("<inv:intNote>Poznámka uživatele</inv:intNote>", File.ReadAllText(o.Slozka & "\xml\fakV.xml"))
                End Sub)
    End Sub

    <Fact>
    Public Sub ChybaZOdpovediSeUkazeAOknoJdePouzivatDal()
        Dim o As Okno = Priprav()
        o.Spust(Sub(h)
                    ' Two document numbers give two invoices. K009 is not in DB.txt's stock, so F1
                    ' is refused while F2 is saved.
                    Odesli(o, h, h.RBFakV, "K009;;Neznámá;1;1;21;F1;HLAVNI;87654321", "K001;;Šroub;2;1,50;21;F2;HLAVNI;87654321")
                    ' With a wrong password the login fails, and the receipt that follows is not
                    ' saved.
                    h.PassUziv = "spatne"
                    Odesli(o, h, h.RBPrijem, Polozky)
                    Assert.True(h.Enabled)
                End Sub)
        ' For each failed send, the response's error comes first, then a summary, in the plural
        ' for the invoices and the singular for the receipt.
        Assert.Equal({"Import neproběhl: " & vbNewLine & "Zásoba s kódem ""K009"" nebyla nalezena.", "Odeslání dokladů neproběhlo správně",
                      "Import neproběhl: " & vbNewLine & "Přihlášení uživatele uzivatel se nezdařilo: chybné jméno nebo heslo.", "Odeslání dokladu neproběhlo správně"}, o.Zpravy)
        ' Only F2 reaches DB.txt: it is document 1, with its single item.
        Assert.Equal({"doklad;1;issuedInvoice;F2;" & Dnes & ";87654321;", "polozka;K001;;HLAVNI;Šroub;2;ks;;1.50;high"}, Doklady(o))
    End Sub

    <Fact>
    Public Sub CislaADatumyVeFormatuPohody()
        Dim cis As New Cisla, dw As New DateWork
        ' The space is dropped and the comma becomes a point: "1 234,50" gives "1234.50".
        Assert.Equal("1234.50", cis.DejCisloPohoda("1 234,50"))
        ' An empty string, DBNull and a non-number each count as 0, so the sum is 0.0.
        Assert.Equal(0.0, cis.DejCisloVypocet("") + cis.DejCisloVypocet(DBNull.Value) + cis.DejCisloVypocet("x"))
        ' CurrentCulture belongs to the thread, so it is restored in Finally for later tests.
        Dim puvodni As Globalization.CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            For Each kultura As String In {"cs-CZ", "en-US"}
                Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(kultura)
                ' As ObsluhaZalozKarty: kept in a String, read back with CDbl, written for POHODA.
                Dim ulozeno As String = cis.DejCisloVypocet("1 234,5")
                ' Both the String and CDbl follow the current culture, so 1234.5 comes back intact
                ' with a comma in cs-CZ and a point in en-US.
                Assert.Equal(1234.5, CDbl(ulozeno))
                ' 1234.5 / 3 = 411.5, written with a point whatever the culture.
                Assert.Equal("411.5", cis.DejCisloPohoda(CDbl(ulozeno) / 3))
            Next
        Finally
            Thread.CurrentThread.CurrentCulture = puvodni
        End Try
        ' The mask gives the order of the parts, and the output is year, month, day joined by "-".
        Assert.Equal("2026-03-05", dw.DejDatum("05.03.2026", "DD.MM.RRRR", "-", "rmd"))
        ' A time after the date is ignored.
        Assert.Equal("2026-03-05", dw.DejDatum("2026/03/05 0:00:00", "RRRR/MM/DD", "-", "rmd"))
        ' A lower-case six-digit mask has a two-digit year.
        Assert.Equal("2026-03-05", dw.DejDatum("050326", "ddmmrr", "-", "rmd"))
        ' Day 31 does not exist in month 2, so the result is empty.
        Assert.Equal("", dw.DejDatum("31.02.2026", "DD.MM.RRRR", "-", "rmd"))
        ' Without leading zeros the text does not fit the mask and the result is empty.
        Assert.Equal("", dw.DejDatum("5.3.2026", "DD.MM.RRRR", "-", "rmd"))
        ' A start past the end of the text gives an empty string rather than an error, so the
        ' concatenation is the first three characters alone.
        Assert.Equal("Šro", New StringWork().GetSubstring("Šroub", 0, 3) & New StringWork().GetSubstring("Š", 2, 90))
    End Sub

    <Fact>
    Public Sub VolejPohoduCteOdpoved()
        Dim o As Okno = Priprav()
        Dim pohoda As String = Path.Combine(o.Slozka, "pohoda")
        Dim puvodni As String = Environment.CurrentDirectory
        ' KontrolaXml runs outside Okno.Spust, so the current directory is set here by hand and
        ' restored in Finally.
        Environment.CurrentDirectory = o.Slozka
        Try
            ' A request for the store list of unit 12345678.
            File.WriteAllText(o.Slozka & "\xml\seznam.xml", "<dat:dataPack xmlns:dat=""http://www.stormware.cz/schema/version_2/data.xsd"" ico=""12345678"">" &
                "<dat:dataPackItem id=""S1""><lst:listStoreRequest xmlns:lst=""http://www.stormware.cz/schema/version_2/list.xsd""/></dat:dataPackItem></dat:dataPack>")
            Dim k As New KontrolaXml
            ' DejIni takes the request name and the database, which is DB here.
            k.DejIni("seznam", "DB")
            ' An empty string means success; the answer lands in xml\response under the same name.
            Assert.Equal("", k.VolejPohodu("seznam", pohoda, "uzivatel", "heslo", False))
            Assert.Contains("<sto:name>HLAVNI</sto:name>", File.ReadAllText(o.Slozka & "\xml\response\seznam.xml"))
            ' The pohoda folder holds no database JINA, so the error text comes back instead of an
            ' empty string.
            k.DejIni("seznam", "JINA")
            Assert.Equal("Účetní jednotka JINA neexistuje.", k.VolejPohodu("seznam", pohoda, "uzivatel", "heslo", False))
            ' A folder without Pohoda.exe gives the "not found" message.
            Assert.StartsWith("Program POHODA nebyl nalezen", k.VolejPohodu("seznam", Path.Combine(o.Slozka, "nic"), "uzivatel", "heslo", False))
        Finally
            Environment.CurrentDirectory = puvodni
        End Try
    End Sub
End Class
