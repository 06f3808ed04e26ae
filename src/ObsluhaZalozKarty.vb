''' <summary>
''' Reads the main form's data grid into a two-dimensional string array and turns each row into a
''' stock item record. It uses 1-based column numbers from numeric controls on the main form, where
''' 0 means the field is not imported. Prices come from unit-price columns, or else from total
''' columns divided by the quantity. The company and address are resolved, duplicate items are
''' dropped, and the list goes to ZalKarty.ZalozKarty. When ZalKarty raises EndZalozKarty, the
''' handler checks settings, then either starts the document save class chosen by the radio buttons
''' or shows an error and re-enables the form.
''' </summary>
Public Class ObsluhaZalozKarty
    Dim poleZas As New List(Of PJK.DataZasoby)

    WithEvents ZalKarty As New PJK.ZalozKarty()
    Dim Cis As New PJK.Cisla()

    ''' <summary>
    ''' Keeps the first occurrence of each item and drops any later one whose Kod, Id and Ean all
    ''' equal those of an item already kept. The result is a List(Of PJK.DataZasoby) returned as
    ''' Object, so the caller converts it back when assigning.
    ''' </summary>
    Private Function DeleteDupl(ByVal zasoby As List(Of PJK.DataZasoby)) As Object
        Dim ret As New List(Of PJK.DataZasoby)
        For i As Integer = 0 To zasoby.Count - 1
            If ret.Count = 0 Then
                ret.Add(zasoby(i))
            Else
                Dim jePrid As Boolean = True
                For j As Integer = 0 To ret.Count - 1
                    If zasoby(i).Kod = ret(j).Kod And zasoby(i).Id = ret(j).Id And zasoby(i).Ean = ret(j).Ean Then
                        jePrid = False
                        Exit For
                    End If
                Next
                If jePrid Then ret.Add(zasoby(i))

            End If
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Returns False for Nothing or for a value that converts to zero, so "0" gives False.
    ''' Non-numeric text makes CDbl throw rather than return False.
    ''' </summary>
    Private Function KontrCena(ByVal cena As String) As Boolean
        Dim Vysl As Boolean = True
        If IsNothing(cena) Then
            Vysl = False
        Else
            If CDbl(cena) = 0 Then
                Vysl = False
            End If
        End If
        Return Vysl
    End Function

    ''' <summary>
    ''' Reads the total at column sloupec and row radek, and turns it into a unit price by dividing
    ''' by mn: a total of 120 with quantity 4 gives 30. It also sets the VAT rate for the purchase
    ''' or sale side. When the total is missing or zero, nothing is set and the price stays Nothing,
    ''' so the caller tries its next total column.
    ''' </summary>
    Private Sub DejCenuADph(ByVal sloupec As Integer, ByVal radek As Integer, ByVal mn As Double, ByRef itemZas As PJK.DataZasoby, ByVal dph As String, ByVal nakup As Boolean, p2d As String(,))
        With Hlavni
            Dim strCena As String = Cis.DejCisloVypocet(p2d(sloupec, radek))
            If KontrCena(strCena) Then
                If nakup Then
                    If mn > 0 Then
                        itemZas.CenaZaMjNakup = CDbl(strCena) / mn
                    Else
                        itemZas.CenaZaMjNakup = strCena
                    End If
                    itemZas.CenaZaMjNakup = Cis.DejCisloPohoda(itemZas.CenaZaMjNakup)
                    itemZas.DPHNakup = dph
                Else
                    If mn > 0 Then
                        itemZas.CenaZaMjProdej = CDbl(strCena) / mn
                    Else
                        itemZas.CenaZaMjProdej = strCena
                    End If
                    itemZas.CenaZaMjProdej = Cis.DejCisloPohoda(itemZas.CenaZaMjProdej)
                    itemZas.DPHProdej = dph
                End If
            End If
        End With
    End Sub

    Public Sub ZalozKarty()
        ' The form stays disabled until EndZalozKarty re-enables it, or the Save class it starts.
        Hlavni.Enabled = False
        Dim LFile As New PJK.LoadFile()
        With Hlavni
            Dim cutRow As Integer = .NUDCutRow.Value 'kolik radku na konci se neimportuje
            Dim odRow As Integer = .NUDOdRow.Value 'od kolika radku se importuje
            ' The first index is the column and the second is the row, the same order DejCenuADph
            ' and every lookup below use.
            Dim P2d(.GVData.Columns.Count - 1, .GVData.rows.Count - 1) As String

            'prenesnei dat
            For row As Integer = 0 To .GVData.rows.Count - 1
                For sloup As Integer = 0 To .GVData.Columns.Count - 1
                    ' DBNull cells become empty strings, so the later checks for "" also catch
                    ' database nulls.
                    If IsDBNull(.GVData.item(sloup, row).value) Then
                        P2d(sloup, row) = ""
                    Else
                        P2d(sloup, row) = .GVData.item(sloup, row).value
                    End If

                Next sloup
            Next row
            ' With 50 grid rows and cutRow 3, rows 0 to 46 are read.
            For i As Integer = 0 To (P2d.GetLength(1) - 1) - cutRow 'beze vsech kterym nebylo prirazeno cislo radku pro import
                Dim vt As New PJK.DataZasoby
                Dim index As Integer = .NUDMnozs.Value - 1
                ' Each numeric control holds a 1-based column number: a value of 3 reads column
                ' index 2, and 0 leaves the field unset.
                If .NUDKodZas.Value > 0 Then
                    index = .NUDKodZas.Value - 1
                    vt.Kod = p2d(index, i)
                End If
                If .NUDEan.Value > 0 Then
                    index = .NUDEan.Value - 1
                    vt.Ean = p2d(index, i)
                End If
                If .NUDNazZas.Value > 0 Then
                    index = .NUDNazZas.Value - 1
                    vt.Name = p2d(index, i)
                End If
                ' AndAlso keeps the cell from being read when no VAT column is chosen, where the
                ' index would be -1.
                If .NUDDph.Value > 0 AndAlso p2d(.NUDDph.Value - 1, i) <> "" Then
                    index = .NUDDph.Value - 1
                    ' The cell text is compared with all four VAT label boxes. If several labels
                    ' match, the last match wins, and if none match the rates stay unset.
                    If p2d(index, i) = .TBDph0.Text Then
                        vt.DPHNakup = "none"
                        vt.DPHProdej = "none"
                    End If
                    If p2d(index, i) = .TBDph1.Text Then
                        vt.DPHNakup = "low"
                        vt.DPHProdej = "low"
                    End If
                    If p2d(index, i) = .TBDph2.Text Then
                        vt.DPHNakup = "third"
                        vt.DPHProdej = "third"
                    End If
                    If p2d(index, i) = .TBDphHigh.Text Then
                        vt.DPHNakup = "high"
                        vt.DPHProdej = "high"
                    End If
                End If
                If .NUDCenaZaMj.Value > 0 Then
                    index = .NUDCenaZaMj.Value - 1
                    ' The raw cell text is stored without conversion, and any non-empty value
                    ' stops the totals fallback below.
                    If p2d(index, i) <> "" Then vt.CenaZaMjNakup = p2d(index, i)
                End If
                If .NUDCenaZaMjProdej.Value > 0 Then
                    index = .NUDCenaZaMjProdej.Value - 1
                    If p2d(index, i) <> "" Then vt.CenaZaMjProdej = p2d(index, i)
                End If

                'ceny nakup
                Dim mnozstvi As Double
                ' Stays 0 when no quantity column is mapped, which makes DejCenuADph keep each
                ' total undivided.
                mnozstvi = 0
                If .NUDMnozs.Value > 0 Then
                    index = .NUDMnozs.Value - 1
                    mnozstvi = Cis.DejCisloVypocet(p2d(index, i))
                End If
                ' Totals are used only when no unit-price column gave a value (an empty cell gives
                ' none). They are tried in the order none, low, third, high, and the first nonzero
                ' total wins. It also replaces the VAT rate taken from the VAT column.
                If IsNothing(vt.CenaZaMjNakup) Then
                    If .NUDCelkem0DPH.Value > 0 Then
                        DejCenuADph(.NUDCelkem0DPH.Value - 1, i, mnozstvi, vt, "none", True, p2d)
                    End If
                End If
                If IsNothing(vt.CenaZaMjNakup) Then
                    If .NUDCelkem1Sniz.Value > 0 Then
                        DejCenuADph(.NUDCelkem1Sniz.Value - 1, i, mnozstvi, vt, "low", True, p2d)
                    End If
                End If
                If IsNothing(vt.CenaZaMjNakup) Then
                    If .NUDCelkem2Sniz.Value > 0 Then
                        DejCenuADph(.NUDCelkem2Sniz.Value - 1, i, mnozstvi, vt, "third", True, p2d)
                    End If
                End If
                If IsNothing(vt.CenaZaMjNakup) Then
                    If .NUDCelkemPlneDPH.Value > 0 Then
                        DejCenuADph(.NUDCelkemPlneDPH.Value - 1, i, mnozstvi, vt, "high", True, p2d)
                    End If
                End If

                'ceny prodej
                If IsNothing(vt.CenaZaMjProdej) Then
                    If .NUDCelkem0DPHProdej.Value > 0 Then
                        DejCenuADph(.NUDCelkem0DPHProdej.Value - 1, i, mnozstvi, vt, "none", False, p2d)
                    End If
                End If
                If IsNothing(vt.CenaZaMjProdej) Then
                    If .NUDCelkem1SnizProdej.Value > 0 Then
                        DejCenuADph(.NUDCelkem1SnizProdej.Value - 1, i, mnozstvi, vt, "low", False, p2d)
                    End If
                End If
                If IsNothing(vt.CenaZaMjProdej) Then
                    If .NUDCelkem2SnizProdej.Value > 0 Then
                        DejCenuADph(.NUDCelkem2SnizProdej.Value - 1, i, mnozstvi, vt, "third", False, p2d)
                    End If
                End If
                If IsNothing(vt.CenaZaMjProdej) Then
                    If .NUDCelkemPlneDPHProdej.Value > 0 Then
                        DejCenuADph(.NUDCelkemPlneDPHProdej.Value - 1, i, mnozstvi, vt, "high", False, p2d)
                    End If
                End If

                ' The storage name comes from the combo box unless a storage column is mapped, in
                ' which case LFile.DejSklad converts the cell. An empty result leaves vt.Sklad
                ' unset.
                Dim sklad As String = .CBSklad.Text
                If .NUDSkladCleneni.Value > 0 Then
                    sklad = LFile.DejSklad(P2d(.NUDSkladCleneni.Value - 1, i))
                End If
                If Not sklad = "" Then
                    vt.Sklad = sklad
                End If
                poleZas.Add(vt)
            Next
            'zakladani karet
            Dim adresa As String = ""
            ' The item of the same text, else the first that starts with it, else -1. The import
            ' then continues with an empty address after the message.
            Dim indexAdr = .CBAdr.FindStringExact(.CBAdr.Text)
            If indexAdr = -1 Then indexAdr = .CBAdr.FindString(.CBAdr.Text)
            If Not .CBAdr.Text = "" And indexAdr > -1 Then
                ' Uses slot 0 of the first dimension of P2dAdresa for the matched combo item
                ' index.
                adresa = .P2dAdresa(0, indexAdr)
            End If
            If indexAdr = -1 Then
                MessageBox.Show("Adresa ze šablony nenalezena", "Chyby", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            'zjisteni firmy
            Dim firma As String = New PJK.CisFirmyFunkce().dejFirmu(.CBFirma.Text)
            Dim icFirm As String = .IcZak
            Dim databFirm As String = .Database
            If Not firma.Equals("") Then
                Dim arrFirma As String() = firma.Split(";"c)
                If arrFirma.Length > 0 Then
                    If Not arrFirma(0).Equals("") Then icFirm = arrFirma(0)
                    If arrFirma.Length > 1 Then
                        If Not arrFirma(1).Equals("") Then databFirm = arrFirma(1)
                    End If
                End If
            End If

            ' Duplicates are removed only after every row has been built, so the earliest row with
            ' the same Kod, Id and Ean is the one sent.
            poleZas = DeleteDupl(poleZas)
            ' The result does not come back from this call. It arrives through the EndZalozKarty
            ' event, and the form stays disabled until then.
            ZalKarty.ZalozKarty(.PathPohoda, icFirm, databFirm, .NameUziv, .PassUziv, .CBSklad.Text, poleZas, adresa, .TBCenSkp.Text)
        End With
    End Sub

    ''' <summary>
    ''' Runs when ZalKarty finishes. chyba holds the error text from card creation, and an empty
    ''' string means success.
    ''' </summary>
    Private Sub EndZalozKarty(ByVal chyba As String) Handles ZalKarty.EndZalozKarty
        Dim kontrNast As New KontrNastaveni()
        Dim vysl As String = chyba
        With Hlavni
            ' Document saving starts only when the settings check passes and card creation gave no
            ' error. Because And evaluates both sides, DejNastaveni runs even when chyba is not
            ' empty.
            If kontrNast.DejNastaveni(vysl, 1) And chyba = "" Then
                ' At least one identifying column, code, EAN or name, must be mapped before a
                ' document is saved.
                If .NUDKodZas.Value > 0 Or .NUDEan.Value > 0 Or .NUDNazZas.Value > 0 Then
                    ' The radio buttons are tested in this order and the first checked one decides
                    ' the save class. A save class, not this handler, takes over re-enabling the
                    ' form.
                    If .RBVydej.Checked Then
                        Dim zapsat As New SaveVydej
                        zapsat.SaveDokl(.P2dAdresa)
                    ElseIf .RBPrijem.Checked Then
                        Dim zapsat As New SavePrijem
                        zapsat.SaveDokl(.P2dAdresa)
                    ElseIf .RBInventura.Checked Then
                        Dim zapsat As New SaveInventura
                        zapsat.SaveDokl(.P2dAdresa)
                    ElseIf .RBProdejka.Checked Then
                        Dim zapsat As New SaveProdejka
                        zapsat.SaveDokl(.P2dAdresa)
                    ElseIf .RBObjVyd.Checked Then
                        Dim zapsat As New SaveObjednavka
                        zapsat.SaveDokl(1, .P2dAdresa)
                    ElseIf .RBFakP.Checked Or .RBFakV.Checked Or .RBZavazekP.Checked Or .RBZalFV.Checked Or .RBZalFP.Checked Or .RBVruboV.Checked Or .RBVruboP.Checked Or .RBProformaFV.Checked Or .RBProformaFP.Checked Or .RBPenaleV.Checked Or .RBOstPohlV.Checked Or .RBOprDoklV.Checked Or .RBOprDoklP.Checked Then
                        Dim zapsat As New SaveFakt
                        zapsat.SaveDokl(.P2dAdresa)
                    Else
                        ' Used when none of the listed document types is checked, with 2 in place
                        ' of the 1 used for the RBObjVyd case.
                        Dim zapsat As New SaveObjednavka
                        zapsat.SaveDokl(2, .P2dAdresa)
                    End If
                Else
                    MessageBox.Show("Musí být vybrán alespoň jeden sloupec definující - ""Kód"",""EAN"" nebo ""Název""", "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' No save class was started, so the form is re-enabled here.
                    Hlavni.Enabled = True
                End If
            Else
                ' The message from the settings check is shown when there is one. Otherwise the
                ' card creation error is shown.
                If vysl = "" And Not chyba = "" Then
                    vysl = chyba
                End If
                MessageBox.Show(vysl, "Chyba nastavení", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Hlavni.Enabled = True
            End If
        End With
    End Sub
End Class
