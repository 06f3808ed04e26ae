' A stand-in for POHODA, the accounting program (a host program these machines lack) whose XML
' import the import program calls as "Pohoda.exe /XML user password ini". It plays that import:
' reads the ini and the data pack, keeps each database as one plain data file <database>.txt
' beside itself (its format is in the README), answers the list requests, imports stock cards,
' stores the documents it is sent, and answers in the response file, one item per dataPackItem.
Module Pohoda
    ''' <summary>The prefixes of the answers and their schema files.</summary>
    ReadOnly Schemata As New Dictionary(Of String, String) From {{"rsp", "response"}, {"rdc", "documentresponse"}, {"typ", "type"},
        {"lAdb", "list_addBook"}, {"adb", "addressbook"}, {"lst", "list"}, {"sto", "store"}, {"lCen", "list_centre"}, {"cen", "centre"},
        {"lCon", "list_contract"}, {"con", "contract"}, {"lStk", "list_stock"}, {"stk", "stock"}}

    Function N(prefix As String) As XNamespace
        Return "http://www.stormware.cz/schema/version_2/" & Schemata(prefix) & ".xsd"
    End Function

    ''' <summary>The records of the data file, each split on ";".</summary>
    Dim data As New List(Of String())
    Dim zmeneno As Boolean

    Function Main(args() As String) As Integer
        If args.Length < 4 OrElse args(0).ToUpper() <> "/XML" Then
            Console.Error.WriteLine("Použití: Pohoda.exe /XML uživatel heslo soubor.ini")
            Return 1
        End If
        Dim ini As New Dictionary(Of String, String)
        For Each radek As String In IO.File.ReadAllLines(args(3), Text.Encoding.Default)
            If radek.Contains("=") Then ini(radek.Split("="c)(0).Trim().ToLower()) = radek.Substring(radek.IndexOf("="c) + 1).Trim()
        Next
        ' Read through a stream: a path given as a URI would lose the backslashes of its file name.
        Dim pack As XElement
        Using vstup As IO.Stream = IO.File.OpenRead(ini("input_xml"))
            pack = XDocument.Load(vstup).Root
        End Using
        Dim soubor As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ini("database") & ".txt")
        Dim chyba As String = ""
        If Not IO.File.Exists(soubor) Then
            chyba = "Účetní jednotka " & ini("database") & " neexistuje."
        Else
            data = IO.File.ReadAllLines(soubor, Text.Encoding.UTF8).Select(Function(r) r.Split(";"c)).ToList()
            If Not Zaznamy("uzivatel").Any(Function(u) Pole(u, 1) = args(1) AndAlso Pole(u, 2) = args(2)) Then
                chyba = "Přihlášení uživatele " & args(1) & " se nezdařilo: chybné jméno nebo heslo."
            ElseIf CStr(pack.Attribute("ico")) <> Pole(Zaznamy("ico").FirstOrDefault(), 1) Then
                chyba = "IČ datového balíku (" & CStr(pack.Attribute("ico")) & ") není IČ účetní jednotky."
            End If
        End If

        Dim odpoved As New XElement(N("rsp") + "responsePack", New XAttribute("version", "2.0"), New XAttribute("id", If(CStr(pack.Attribute("id")), "")),
            New XAttribute("state", If(chyba = "", "ok", "error")), New XAttribute("note", chyba))
        For Each prefix As String In Schemata.Keys
            odpoved.Add(New XAttribute(XNamespace.Xmlns + prefix, N(prefix).NamespaceName))
        Next
        For Each polozka As XElement In pack.Elements().Where(Function(x) x.Name.LocalName = "dataPackItem")
            Dim odpPol As New XElement(N("rsp") + "responsePackItem", New XAttribute("version", "2.0"), New XAttribute("id", If(CStr(polozka.Attribute("id")), "")))
            Dim chybaPol As String = chyba, obsah As XElement = Nothing
            If chyba = "" Then chybaPol = Zpracuj(polozka.Elements().FirstOrDefault(), obsah)
            odpPol.Add(New XAttribute("state", If(chybaPol = "", "ok", "error")), New XAttribute("note", chybaPol), obsah)
            odpoved.Add(odpPol)
        Next
        Call New XDocument(odpoved).Save(ini("response_xml"))
        If zmeneno Then IO.File.WriteAllLines(soubor, data.Select(Function(r) String.Join(";", r)), New Text.UTF8Encoding(False))
        Return 0
    End Function

    ''' <summary>Answers one request or imports one card or document; gives "" or the error text.</summary>
    Function Zpracuj(pozadavek As XElement, ByRef obsah As XElement) As String
        Dim ok = Function(prefix As String, nazev As String) New XElement(N(prefix) + nazev, New XAttribute("version", "2.0"), New XAttribute("state", "ok"))
        ' Only these list requests, stock cards and six document kinds are handled here, and any
        ' other agenda gives the error below; POHODA's XML import accepts many more agendas, such
        ' as address book records.
        Select Case If(pozadavek Is Nothing, "", pozadavek.Name.LocalName)
            Case "listAddressBookRequest"
                obsah = ok("lAdb", "listAddressBook")
                obsah.Add(Zaznamy("adresa").Select(Function(a) New XElement(N("lAdb") + "addressbook", New XAttribute("version", "2.0"),
                    New XElement(N("adb") + "addressbookHeader", New XElement(N("adb") + "id", Pole(a, 1)), New XElement(N("adb") + "identity", New XElement(N("typ") + "address",
                        New XElement(N("typ") + "company", Pole(a, 2)), New XElement(N("typ") + "name", Pole(a, 3)), New XElement(N("typ") + "city", Pole(a, 4)),
                        New XElement(N("typ") + "street", Pole(a, 5)), New XElement(N("typ") + "zip", Pole(a, 6)), New XElement(N("typ") + "ico", Pole(a, 7))))))))
            Case "listStoreRequest"
                obsah = ok("lst", "listStore")
                obsah.Add(Zaznamy("sklad").Select(Function(s) New XElement(N("lst") + "store", New XAttribute("version", "2.0"),
                    New XElement(N("sto") + "storeHeader", New XElement(N("sto") + "id", Pole(s, 1)), New XElement(N("sto") + "name", Pole(s, 2))))))
            Case "listStorageRequest"
                obsah = ok("lst", "listStorage")
                obsah.Add(Zaznamy("cleneni").Select(Function(c) New XElement(N("lst") + "itemStorage", New XAttribute("id", Pole(c, 1)),
                    New XAttribute("code", Pole(c, 2)), New XAttribute("name", Pole(c, 3)))))
            Case "listCentreRequest"
                obsah = ok("lCen", "listCentre")
                obsah.Add(Zaznamy("stredisko").Select(Function(c) New XElement(N("lCen") + "centre", New XAttribute("version", "2.0"),
                    New XElement(N("cen") + "centreHeader", New XElement(N("cen") + "id", Pole(c, 1)), New XElement(N("cen") + "code", Pole(c, 2)), New XElement(N("cen") + "name", Pole(c, 3))))))
            Case "listContractRequest"
                obsah = ok("lCon", "listContract")
                obsah.Add(Zaznamy("zakazka").Select(Function(z) New XElement(N("lCon") + "contract", New XAttribute("version", "2.0"),
                    New XElement(N("con") + "contractDesc", New XElement(N("con") + "id", Pole(z, 1)), New XElement(N("con") + "number", New XElement(N("typ") + "numberRequested", Pole(z, 2))),
                        New XElement(N("con") + "text", Pole(z, 3))))))
            Case "listStockRequest"
                obsah = ok("lStk", "listStock")
                obsah.Add(Zaznamy("zasoba").Select(Function(z) New XElement(N("lStk") + "stock", New XAttribute("version", "2.0"),
                    New XElement(N("stk") + "stockHeader", New XElement(N("stk") + "id", Pole(z, 1)), New XElement(N("stk") + "code", Pole(z, 2)),
                        New XElement(N("stk") + "EAN", Pole(z, 3)), New XElement(N("stk") + "name", Pole(z, 4))))))
            Case "stock"
                Dim h As XElement = Dite(pozadavek, "stockHeader")
                Dim kod As String = Hodnota(h, "code"), ean As String = Hodnota(h, "EAN"), sklad As String = Hodnota(h, "storage", "ids"), skupina As String = Hodnota(h, "typePrice", "ids")
                If Not Zaznamy("sklad").Any(Function(s) Pole(s, 2) = sklad) Then Return "Sklad """ & sklad & """ neexistuje."
                If Not Zaznamy("cenova").Any(Function(s) Pole(s, 1) = skupina) Then Return "Cenová skupina """ & skupina & """ neexistuje."
                If Not IsNothing(Zasoba(kod, ean)) Then Return "Zásoba s kódem """ & If(kod = "", ean, kod) & """ již existuje."
                Dim id As String = Pridej("zasoba", kod, ean, Hodnota(h, "name"), sklad, skupina, Hodnota(h, "purchasingPrice"), Hodnota(h, "purchasingRateVAT"),
                                          Hodnota(h, "sellingPrice"), Hodnota(h, "sellingRateVAT"), Hodnota(h, "supplier", "id"))
                obsah = ok("stk", "stockResponse")
                obsah.Add(New XElement(N("rdc") + "producedDetails", New XElement(N("rdc") + "id", id)))
            ' Documents are only stored as records here, with their items after them. No stock
            ' quantity changes, unlike POHODA, where a receipt or issue moves the stock of its
            ' items. An item is checked only for an existing stock card.
            Case "vydejka", "prijemka", "order", "inventoryLists", "prodejka", "invoice"
                Dim hlav As XElement = pozadavek.Elements().FirstOrDefault(Function(x) x.Name.LocalName.EndsWith("Header"))
                Dim detail As XElement = pozadavek.Elements().FirstOrDefault(Function(x) x.Name.LocalName.EndsWith("Detail"))
                Dim polozky As New List(Of String())
                For Each pol As XElement In If(detail?.Elements(), Enumerable.Empty(Of XElement)())
                    Dim kod As String = Hodnota(pol, "stockItem", "stockItem", "ids"), ean As String = Hodnota(pol, "stockItem", "stockItem", "EAN")
                    If (kod <> "" OrElse ean <> "") AndAlso IsNothing(Zasoba(kod, ean)) Then Return "Zásoba s " & If(kod = "", "EAN """ & ean, "kódem """ & kod) & """ nebyla nalezena."
                    polozky.Add({"polozka", kod, ean, Hodnota(pol, "stockItem", "store", "ids"), Hodnota(pol, "text"), Hodnota(pol, "quantity"), Hodnota(pol, "unit"),
                                 Hodnota(pol, "homeCurrency", "price"), Hodnota(pol, "homeCurrency", "unitPrice"), Hodnota(pol, "rateVAT")})
                Next
                Dim partner As String = Hodnota(hlav, "partnerIdentity", "address", "ico")
                If partner = "" Then partner = Pole(Zaznamy("adresa").FirstOrDefault(Function(a) Pole(a, 1) = Hodnota(hlav, "partnerIdentity", "id")), 7)
                Dim druh As String = Hodnota(hlav, "orderType") & Hodnota(hlav, "invoiceType")
                Dim cislo As String = Hodnota(hlav, "number", "numberRequested") & Hodnota(hlav, "originalDocument") & Hodnota(hlav, "numberOrder")
                Dim datum As String = Hodnota(hlav, "date")
                Dim id As String = Pridej("doklad", If(druh = "", pozadavek.Name.LocalName, druh), cislo, If(datum = "", Date.Today.ToString("yyyy-MM-dd"), datum), partner, Hodnota(hlav, "text"))
                For Each p As String() In polozky
                    data.Add(p.Select(Function(t) t.Replace(";", ",")).ToArray())
                Next
                obsah = New XElement(pozadavek.Name.Namespace + (pozadavek.Name.LocalName & "Response"), New XAttribute("version", "2.0"), New XAttribute("state", "ok"),
                    New XAttribute(XNamespace.Xmlns + If(pozadavek.GetPrefixOfNamespace(pozadavek.Name.Namespace), "dok"), pozadavek.Name.NamespaceName),
                    New XElement(N("rdc") + "producedDetails", New XElement(N("rdc") + "id", id)))
            Case Else
                Return "Neznámý požadavek " & If(pozadavek Is Nothing, "", pozadavek.Name.LocalName) & "."
        End Select
        Return ""
    End Function

    Function Zaznamy(druh As String) As IEnumerable(Of String())
        Return data.Where(Function(r) r(0) = druh)
    End Function

    Function Pole(zaznam As String(), i As Integer) As String
        Return If(zaznam IsNot Nothing AndAlso i < zaznam.Length, zaznam(i), "")
    End Function

    ''' <summary>The stock item of that code, or of that EAN where no code is given.</summary>
    Function Zasoba(kod As String, ean As String) As String()
        Return Zaznamy("zasoba").FirstOrDefault(Function(z) If(kod <> "", Pole(z, 2) = kod, ean <> "" AndAlso Pole(z, 3) = ean))
    End Function

    ''' <summary>Adds a record with the next id of its kind and gives that id.</summary>
    Function Pridej(druh As String, ParamArray hodnoty() As String) As String
        Dim id As String = CStr(Zaznamy(druh).Select(Function(r) Val(Pole(r, 1))).DefaultIfEmpty(0).Max() + 1)
        data.Add({druh, id}.Concat(hodnoty.Select(Function(t) t.Replace(";", ","))).ToArray())
        zmeneno = True
        Return id
    End Function

    Function Dite(prvek As XElement, ParamArray cesta() As String) As XElement
        For Each nazev As String In cesta
            If prvek Is Nothing Then Return Nothing
            prvek = prvek.Elements().FirstOrDefault(Function(x) x.Name.LocalName = nazev)
        Next
        Return prvek
    End Function

    Function Hodnota(prvek As XElement, ParamArray cesta() As String) As String
        Dim cil As XElement = Dite(prvek, cesta)
        Return If(cil Is Nothing, "", cil.Value.Trim())
    End Function
End Module
