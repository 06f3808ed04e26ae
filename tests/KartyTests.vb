Imports ImportPolozkovychDokladu

Public Class KartyTests

    ''' <summary>A unit with the card K1, the store HLAVNI, the price group PRODEJ and its lists cached.</summary>
    Private Function Priprav(o As Okno) As String
        Dim pohoda As String = o.ZalozPohodu()
        o.Zapis("pohoda/Jednotka.txt", "ico;12345678", "uzivatel;uzivatel;heslo", "adresa;1;Dodavatel s.r.o.;;Praha;Dlouhá 1;11000;11111111",
                "sklad;1;HLAVNI", "cenova;PRODEJ", "zasoba;1;K1;;Známá;HLAVNI;PRODEJ;10;high;20;high;")
        o.ZapisNastaveni(pohoda, "12345678", "Jednotka")
        o.Zapis("data/adresy_12345678.txt", String.Join(ControlChars.Tab, "1", "Dodavatel s.r.o.", "Praha", "11111111", "Dlouhá 1", "11000"))
        o.Zapis("data/sklady_12345678.txt", "1" & ControlChars.Tab & "HLAVNI")
        Return pohoda
    End Function

    ''' <summary>The grid as a loaded file fills it, a příjemka with cards to be created.</summary>
    Private Sub Nacti(h As Hlavni, ParamArray radky() As String)
        For Each sloupec As String In radky(0).Split(";"c)
            h.GVData.Columns.Add(sloupec, sloupec)
        Next
        For Each radek As String In radky.Skip(1)
            h.GVData.Rows.Add(radek.Split(";"c))
        Next
        h.RBPrijem.Checked = True
        h.RBCsv.Checked = True
        h.TBVybSou.Text = "doklad.csv"
        h.BSaveDokl.Enabled = True
        h.TBDph0.Text = "0" : h.TBDph1.Text = "12" : h.TBDph2.Text = "10" : h.TBDphHigh.Text = "21"
        h.CBAdr.Text = "Dodavatel s.r.o."
        h.CBSklad.Text = "HLAVNI"
        h.TBCenSkp.Text = "PRODEJ"
        h.ChBZalozKarty.Checked = True
    End Sub

    Private Sub Odesli(o As Okno, h As Hlavni)
        h.BSaveDokl.PerformClick()
        ' Waits until the window is enabled and has shown at least one message, so the assertions
        ' read a finished send.
        o.Cekej(Function() h.Enabled AndAlso o.Zpravy.Count > 0)
    End Sub

    <Fact>
    Public Sub ZalozKartyChybejicichKoduAOdesleDoklad()
        Dim o As New Okno()
        Dim pohoda As String = Priprav(o)
        o.Spust(Sub(h)
                    Nacti(h, "Kod;Ean;Nazev;Mnozstvi;Cena;Dph;Prodej", "K1;;Známá;1;10;21;24,2", "K2;;Nová;2;12,5;12;50", ";8590001;Nová EAN;4;8;0;")
                    ' Column choices are 1-based header positions, Kod 1 through Prodej 7; the
                    ' third row has only an EAN, so its card is made without a code.
                    h.NUDKodZas.Value = 1 : h.NUDEan.Value = 2 : h.NUDNazZas.Value = 3 : h.NUDMnozs.Value = 4
                    h.NUDCenaZaMj.Value = 5 : h.NUDDph.Value = 6 : h.NUDCelkemPlneDPHProdej.Value = 7
                    Odesli(o, h)
                End Sub)
        Assert.Equal({"Odeslání dokladu dokončeno."}, o.Zpravy)
        Dim karty = Zaznamy(pohoda, "Jednotka", "zasoba")
        ' zasoba;id;code;ean;name;store;price group;purchase price;VAT;sale price;VAT;supplier
        Assert.Equal({"K1", "K2", ""}, karty.Select(Function(k) k(2)))
        ' For K2, 12,5 is stored as 12.5 with rate 12, so low; the full-rate sale total 50 over
        ' quantity 2 gives 25, high; the supplier is address 1.
        Assert.Equal({"Nová", "8590001", "HLAVNI", "PRODEJ", "12.5", "low", "25", "high", "1"}, {karty(1)(4), karty(2)(3), karty(1)(5), karty(1)(6), karty(1)(7), karty(1)(8), karty(1)(9), karty(1)(10), karty(1)(11)})
        Assert.Equal({"8", "none", "", "none"}, karty(2).Skip(7).Take(4))
        Assert.Equal(3, Zaznamy(pohoda, "Jednotka", "polozka").Length)
    End Sub

    <Fact>
    Public Sub CenyASazbyKaretZeSloupcuCelkem()
        Dim o As New Okno()
        Dim pohoda As String = Priprav(o)
        o.Spust(Sub(h)
                    ' A1 has no unit price and a zero Celkem0, so Celkem1 30 over quantity 3 gives
                    ' 10, low, and the sale total 60 gives 20, high; A2 has quantity 0, so 121
                    ' stays whole; A3 takes 7, low from VAT 12; A4 takes 5 at full rate.
                    Nacti(h, "Kod;Mnozstvi;Dph;Celkem0;Celkem1;CelkemPlne;ProdejMj;Cena", "A1;3;;0;30;60;;", "A2;0;21;;;121;15;", "A3;2;12;;;;;7", "A4;1;;;;;;5")
                    h.NUDKodZas.Value = 1 : h.NUDMnozs.Value = 2 : h.NUDDph.Value = 3 : h.NUDCenaZaMj.Value = 8 : h.TBDph2.Text = ""
                    h.NUDCelkem0DPH.Value = 4 : h.NUDCelkem1Sniz.Value = 5 : h.NUDCelkemPlneDPH.Value = 6 : h.NUDCenaZaMjProdej.Value = 7 : h.NUDCelkemPlneDPHProdej.Value = 6
                    Odesli(o, h)
                End Sub)
        Dim karty = Zaznamy(pohoda, "Jednotka", "zasoba").Skip(1).Select(Function(k) String.Join(";", k.Skip(7).Take(4))).ToArray()
        ' An empty unit price or a zero total is skipped and the first nonzero total wins with its
        ' rate; with no quantity the total is the unit price; else the rate comes from a filled VAT
        ' cell, else full.
        Assert.Equal({"10;low;20;high", "121;high;15;high", "7;low;;low", "5;high;;high"}, karty)
    End Sub

    <Fact>
    Public Sub ChybaZalozeniKaretUkazeZpravuAOknoOdemkne()
        Dim o As New Okno()
        Dim pohoda As String = Priprav(o)
        o.Spust(Sub(h)
                    Nacti(h, "Kod;Mnozstvi", "K2;1")
                    h.NUDKodZas.Value = 1 : h.NUDMnozs.Value = 2
                    h.TBCenSkp.Text = "NEZNAMA"
                    Odesli(o, h)
                    Assert.Contains("NEZNAMA", o.Zpravy.Last())
                    Assert.True(h.Enabled)
                    ' Without a code, EAN or name column no card is created and nothing is sent.
                    h.TBCenSkp.Text = "PRODEJ"
                    h.NUDKodZas.Value = 0
                    o.Zpravy.Clear()
                    Odesli(o, h)
                    Assert.Contains("alespoň jeden sloupec", o.Zpravy.Last())
                    Assert.True(h.Enabled)
                End Sub)
        ' Neither attempt created a card: only K1 from Priprav remains.
        Assert.Single(Zaznamy(pohoda, "Jednotka", "zasoba"))
    End Sub
End Class
