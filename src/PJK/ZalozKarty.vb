Namespace PJK

    ''' <summary>A stock item to be created in POHODA when it lacks it.</summary>
    Public Class DataZasoby
        ''' <summary>
        ''' Kod and Ean identify the item in POHODA. An empty Sklad falls back to the store given to
        ''' ZalozKarty.
        ''' </summary>
        Public Property Kod As String
        Public Property Id As String
        Public Property Ean As String
        Public Property Name As String
        Public Property Sklad As String
        Public Property DPHNakup As String
        Public Property DPHProdej As String
        ''' <summary>
        ''' Prices are Objects, checked with NotEmptyOrDbNull and written only when present.
        ''' </summary>
        Public Property CenaZaMjNakup As Object
        Public Property CenaZaMjProdej As Object
    End Class

    ''' <summary>Creates in POHODA the stock cards it lacks.</summary>
    Public Class ZalozKarty
        Public Event EndZalozKarty(chyba As String)

        ''' <summary>
        ''' POHODA's stock list is requested first, and cards are sent only if that request
        ''' succeeds. EndZalozKarty is raised once either way, with "" or the error text.
        ''' </summary>
        Public Sub ZalozKarty(pathPohoda As String, ic As String, database As String, jmeno As String, heslo As String,
                              sklad As String, polozky As List(Of DataZasoby), adresa As String, cenovaSkupina As String)
            Dim odpoved As XDocument = Nothing
            Dim chyba As String = Dotaz.Posli("zasoby", pathPohoda, ic, database, jmeno, heslo, odpoved,
                                              Dotaz.Pozadavek("list_stock", "listStockRequest", "stockVersion", "requestStock"))
            If chyba = "" Then
                Dim zasoby = Dotaz.Pole(odpoved, "stock", "code", "EAN")
                Dim znamy As New HashSet(Of String)
                For r As Integer = 0 To zasoby.GetLength(1) - 1
                    ' The K and E prefixes keep codes and EANs apart, so a code "123" does not
                    ' match an EAN "123".
                    znamy.Add("K" & zasoby(0, r))
                    znamy.Add("E" & zasoby(1, r))
                Next
                Dim karty As New List(Of XElement)
                For Each zas As DataZasoby In polozky
                    ' An item is looked up by its code, or by its EAN where it has no code.
                    Dim klic As String = If(zas.Kod <> "", "K" & zas.Kod, If(zas.Ean <> "", "E" & zas.Ean, ""))
                    ' HashSet.Add returns False for a known key, so items already in POHODA and
                    ' repeats within polozky are skipped. For example, two new items with code A1
                    ' give one card. Items with neither a code nor an EAN give no card.
                    If klic <> "" AndAlso znamy.Add(klic) Then karty.Add(Karta(zas, If(zas.Sklad <> "", zas.Sklad, sklad), adresa, cenovaSkupina))
                Next
                ' With no new cards, no second request is sent and chyba stays "".
                If karty.Count > 0 Then chyba = Dotaz.Posli("karty", pathPohoda, ic, database, jmeno, heslo, odpoved, karty.ToArray())
            End If
            RaiseEvent EndZalozKarty(chyba)
        End Sub

        ''' <summary>The stock card of the item, its VAT rates full where none is given.</summary>
        Private Function Karta(zas As DataZasoby, sklad As String, adresa As String, cenovaSkupina As String) As XElement
            Dim stk As XNamespace = Dotaz.Ns("stock"), typ As XNamespace = Dotaz.Ns("type")
            Dim kontr As New KontrolaXml, cis As New Cisla
            Dim hlavicka As New XElement(stk + "stockHeader",
                                         New XElement(stk + "stockType", "card"),
                                         New XElement(stk + "code", zas.Kod),
                                         New XElement(stk + "EAN", zas.Ean),
                                         New XElement(stk + "name", zas.Name),
                                         New XElement(stk + "storage", New XElement(typ + "ids", sklad)),
                                         New XElement(stk + "typePrice", New XElement(typ + "ids", cenovaSkupina)))
            ' Each price element is omitted when its price is empty, leaving the value to POHODA.
            If kontr.NotEmptyOrDbNull(zas.CenaZaMjNakup) Then hlavicka.Add(New XElement(stk + "purchasingPrice", cis.DejCisloPohoda(zas.CenaZaMjNakup)))
            hlavicka.Add(New XElement(stk + "purchasingRateVAT", If(zas.DPHNakup <> "", zas.DPHNakup, "high")))
            If kontr.NotEmptyOrDbNull(zas.CenaZaMjProdej) Then hlavicka.Add(New XElement(stk + "sellingPrice", cis.DejCisloPohoda(zas.CenaZaMjProdej)))
            hlavicka.Add(New XElement(stk + "sellingRateVAT", If(zas.DPHProdej <> "", zas.DPHProdej, "high")))
            ' The supplier is linked by its address id only when one is given.
            If adresa <> "" Then hlavicka.Add(New XElement(stk + "supplier", New XElement(typ + "id", adresa)))
            ' actionType add makes each element a request to create the card.
            Return New XElement(stk + "stock", New XAttribute("version", "2.0"),
                                New XElement(stk + "actionType", New XElement(stk + "add")), hlavicka)
        End Function
    End Class

    ''' <summary>Declared by SaveFakt; no member of it is used.</summary>
    Public Class ZalozAdresy
    End Class

End Namespace
