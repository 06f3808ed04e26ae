Namespace PJK

    ''' <summary>
    ''' The lists of an IČ cached in the data folder of the working folder, one file a list
    ''' (data\adresy_IČ.txt, sklady_, cleneni_, strediska_, zakazky_), one record a line, its fields
    ''' separated by tabs. A list is a 2-D String array indexed (field, record).
    ''' </summary>
    Friend Module Cache

        Public Function Soubor(seznam As String, ic As String) As String
            Return IO.Path.Combine("data", seznam & "_" & ic & ".txt")
        End Function

        ''' <summary>The cached list, an array with no records where nothing is cached.</summary>
        Public Function Nacti(seznam As String, ic As String, poliCount As Integer) As String(,)
            Dim radky() As String = {}
            If IO.File.Exists(Soubor(seznam, ic)) Then radky = IO.File.ReadAllLines(Soubor(seznam, ic), Text.Encoding.UTF8)
            Dim pole(poliCount - 1, radky.Length - 1) As String
            For r As Integer = 0 To radky.Length - 1
                Dim hodnoty() As String = radky(r).Split(ControlChars.Tab)
                For p As Integer = 0 To poliCount - 1
                    pole(p, r) = If(p < hodnoty.Length, hodnoty(p), "")
                Next
            Next
            Return pole
        End Function

        Public Sub Uloz(seznam As String, ic As String, pole As String(,))
            IO.Directory.CreateDirectory("data")
            Dim radky As New List(Of String)
            For r As Integer = 0 To pole.GetLength(1) - 1
                Dim hodnoty As New List(Of String)
                For p As Integer = 0 To pole.GetLength(0) - 1
                    hodnoty.Add(If(pole(p, r), "").Replace(ControlChars.Tab, " "))
                Next
                radky.Add(String.Join(ControlChars.Tab, hodnoty))
            Next
            IO.File.WriteAllLines(Soubor(seznam, ic), radky, Text.Encoding.UTF8)
        End Sub
    End Module

    ''' <summary>A data pack of requests sent through POHODA's XML import, and its response read.</summary>
    Friend Module Dotaz

        Public Function Ns(soubor As String) As XNamespace
            Return "http://www.stormware.cz/schema/version_2/" & soubor & ".xsd"
        End Function

        ''' <summary>A list request, e.g. lst:listStoreRequest with lst:requestStore inside.</summary>
        Public Function Pozadavek(soubor As String, prvek As String, verze As String, dotaz As String) As XElement
            Return New XElement(Ns(soubor) + prvek, New XAttribute("version", "2.0"), New XAttribute(verze, "2.0"),
                                New XElement(Ns(soubor) + dotaz))
        End Function

        ''' <summary>
        ''' Writes xml\nazev.xml, one dataPackItem per request, lets POHODA import it and gives its
        ''' error text, "" when every item went well; the response is then in odpoved.
        ''' </summary>
        Public Function Posli(nazev As String, pathPohoda As String, ic As String, database As String, jmeno As String, heslo As String,
                              ByRef odpoved As XDocument, ParamArray pozadavky() As XElement) As String
            Try
                Dim pack As New XElement(Ns("data") + "dataPack", New XAttribute("version", "2.0"), New XAttribute("id", nazev),
                                         New XAttribute("ico", ic), New XAttribute("application", Application.ProductName),
                                         New XAttribute("note", "Import položkových dokladů"))
                For i As Integer = 0 To pozadavky.Length - 1
                    pack.Add(New XElement(Ns("data") + "dataPackItem", New XAttribute("version", "2.0"),
                                          New XAttribute("id", nazev & (i + 1)), pozadavky(i)))
                Next
                pack.Save(VPracovni("\xml\" & nazev & ".xml"))
                Dim kontr As New KontrolaXml
                kontr.DejIni(nazev, database)
                Dim chyba As String = kontr.VolejPohodu(nazev, pathPohoda, jmeno, heslo, False)
                ' Read as text: Load would take the path for a URI and turn its backslashes into folders.
                If chyba = "" Then odpoved = XDocument.Parse(IO.File.ReadAllText(VPracovni("\xml\response\" & nazev & ".xml")))
                Return chyba
            Catch ex As Exception
                Return "Nahlášena chyba: " & ex.Message
            End Try
        End Function

        ''' <summary>
        ''' The records (elements of local name zaznam) of the response as a list array. Each field
        ''' names attributes or inner elements to try in turn ("company name"), the first not empty.
        ''' </summary>
        Public Function Pole(odpoved As XDocument, zaznam As String, ParamArray nazvy() As String) As String(,)
            Dim zaznamy = odpoved.Descendants().Where(Function(x) x.Name.LocalName = zaznam).ToList()
            Dim vysl(nazvy.Length - 1, zaznamy.Count - 1) As String
            For r As Integer = 0 To zaznamy.Count - 1
                For p As Integer = 0 To nazvy.Length - 1
                    vysl(p, r) = ""
                    For Each nazev As String In nazvy(p).Split(" "c)
                        Dim atr = zaznamy(r).Attributes().FirstOrDefault(Function(a) a.Name.LocalName = nazev)
                        Dim prvek = zaznamy(r).Descendants().FirstOrDefault(Function(x) x.Name.LocalName = nazev)
                        If vysl(p, r) = "" Then vysl(p, r) = If(atr IsNot Nothing, atr.Value, If(prvek IsNot Nothing, prvek.Value, ""))
                    Next
                Next
            Next
            Return vysl
        End Function
    End Module

    ''' <summary>
    ''' Addresses (0 id, 1 company or name, 2 city, 3 IČ, 4 street, 5 ZIP), stores (0 id, 1 code)
    ''' and store divisions (0 id, 1 code, 2 name) of a unit in POHODA.
    ''' </summary>
    Public Class NactiAdrSkl

        Public Event DejData(p2dAdr As Object, p2dSkl As Object, p2dCle As Object, chyba As String)

        Public Function NactiAdresy(ic As String) As Object
            Return Cache.Nacti("adresy", ic, 6)
        End Function

        Public Function NactiSklady(ic As String) As Object
            Return Cache.Nacti("sklady", ic, 2)
        End Function

        ''' <summary>
        ''' Asks POHODA for the address book, the stores and the store divisions of the unit,
        ''' caches them under the IČ and raises DejData on the calling thread.
        ''' </summary>
        Public Sub NactiAdrSkl(pathPohoda As String, ic As String, database As String, jmeno As String, heslo As String,
                               adresy As Boolean, sklady As Boolean, cleneni As Boolean, multiLicence As Boolean)
            Dim odpoved As XDocument = Nothing
            Dim chyba As String = Dotaz.Posli("seznamy", pathPohoda, ic, database, jmeno, heslo, odpoved,
                                              Dotaz.Pozadavek("list_addBook", "listAddressBookRequest", "addressBookVersion", "requestAddressBook"),
                                              Dotaz.Pozadavek("list", "listStoreRequest", "storeVersion", "requestStore"),
                                              Dotaz.Pozadavek("list", "listStorageRequest", "storageVersion", "requestStorage"))
            If chyba <> "" Then
                RaiseEvent DejData(Nothing, Nothing, Nothing, chyba)
                Return
            End If
            Dim adr = Dotaz.Pole(odpoved, "addressbook", "id", "company name id", "city", "ico", "street", "zip")
            Dim skl = Dotaz.Pole(odpoved, "store", "id", "name")
            Dim cle = Dotaz.Pole(odpoved, "itemStorage", "id", "code", "name")
            Cache.Uloz("adresy", ic, adr)
            Cache.Uloz("sklady", ic, skl)
            Cache.Uloz("cleneni", ic, cle)
            RaiseEvent DejData(adr, skl, cle, "")
        End Sub
    End Class

    ''' <summary>
    ''' Centres (0 id, 1 code, 2 name) and contracts (0 id, 1 number, 2 text) of a unit in POHODA.
    ''' </summary>
    Public Class NactiStrZak

        Public Event DejData(p2dStr As Object, p2dZak As Object, chyba As String)

        Public Function NactiStrediska(ic As String) As Object
            Return Cache.Nacti("strediska", ic, 3)
        End Function

        Public Function NactiZak(ic As String) As Object
            Return Cache.Nacti("zakazky", ic, 3)
        End Function

        Public Sub NactiStrZak(pathPohoda As String, ic As String, database As String, jmeno As String, heslo As String, multiLicence As Boolean)
            Dim odpoved As XDocument = Nothing
            Dim chyba As String = Dotaz.Posli("strzak", pathPohoda, ic, database, jmeno, heslo, odpoved,
                                              Dotaz.Pozadavek("list_centre", "listCentreRequest", "centreVersion", "requestCentre"),
                                              Dotaz.Pozadavek("list_contract", "listContractRequest", "contractVersion", "requestContract"))
            If chyba <> "" Then
                RaiseEvent DejData(Nothing, Nothing, chyba)
                Return
            End If
            Dim str = Dotaz.Pole(odpoved, "centre", "id", "code", "name")
            Dim zak = Dotaz.Pole(odpoved, "contract", "id", "numberRequested", "text")
            Cache.Uloz("strediska", ic, str)
            Cache.Uloz("zakazky", ic, zak)
            RaiseEvent DejData(str, zak, "")
        End Sub
    End Class

End Namespace
