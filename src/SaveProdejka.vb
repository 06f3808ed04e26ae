' Builds a Pohoda prodejka XML import file from the rows of the main form's data grid and sends it
' to Pohoda on a background thread. SaveDokl locks the main form and shows a marquee progress
' window. It copies the grid into a column-by-row string array and packs that array with the form
' settings into a 62-slot object array, and BGW1_DoWork reads each slot back by number, so both
' methods must agree on every slot index. DoWork writes one prodejka per header row, or a single
' one when headers are off, into the xml folder of the current directory under the name from slot
' 7. It then prepares the ini through kontrXml and calls VolejPohodu. BGW1_RunWorkerCompleted
' closes the progress window, re-enables the main form and reports the Boolean result.
Imports PJK
Imports System.Xml
Imports System.IO
Imports System.ComponentModel
Public Class SaveProdejka

    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach DoWork and RunWorkerCompleted, so the XML
    ''' work runs off the UI thread.
    ''' </summary>
    Dim WithEvents BGW1 As New BackgroundWorker
    ''' <summary>
    ''' Shared between SaveDokl, which shows it before starting the worker, and RunWorkerCompleted,
    ''' which closes it.
    ''' </summary>
    Dim Progress As New Progress
    ''' <summary>
    ''' Used once the XML file is closed: first to prepare the ini for the chosen database, then to
    ''' hand the file to Pohoda.
    ''' </summary>
    Dim kontrXml As New KontrolaXml
    ''' <summary>
    ''' Number helper that tests quantities numerically and formats every quantity and price written
    ''' to the XML.
    ''' </summary>
    Dim cis As New PJK.Cisla

    ''' <summary>
    ''' Reads the packed arguments by fixed slot, writes the XML document, sends it and leaves a
    ''' Boolean in e.Result. Any exception anywhere sets False and shows its message, so
    ''' RunWorkerCompleted always finds a Boolean result.
    ''' </summary>
    Private Sub BGW1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGW1.DoWork
        Try
            ' Starts as True. Only an exception or a non-empty error text from VolejPohodu turns
            ' it to False.
            e.Result = True
            Dim xmlNastaveni As XmlWriterSettings = New XmlWriterSettings()
            xmlNastaveni.Indent = True
            Dim vData As Object

            Dim pathPohoda As String
            Dim Ico As String
            Dim vybDB As String
            Dim uziv As String
            Dim hes As String
            Dim posledniRadek As Integer
            Dim cilSou As String
            Dim odRowKodZbo As Integer
            Dim odRowEan As Integer
            Dim odRowNazZbo As Integer
            Dim odRowMnozstvi As Integer
            Dim odRowMj As Integer
            Dim odRowCelkem2Sniz As Integer
            Dim odRowCenaZaMj As Integer
            Dim vynechRowBezMn As Boolean
            Dim odRowCelkem0DPH As String
            Dim odRowCelkem1Sniz As String
            Dim odRowCelkemPlneDPH As String
            Dim vynechRowKonec As String
            Dim odRowDokl As Integer
            Dim cisDokl As String
            Dim adrExist As Boolean
            Dim adrId As String
            Dim adrNazev As String
            Dim adrMesto As String
            Dim adrPsc As String
            Dim adrUlice As String
            Dim adrIco As String
            Dim kmenSklad As String
            Dim kmenStred As String
            Dim kmenZakForm As String
            Dim intPoznamka As String
            Dim odRowDph As Integer
            Dim dph0 As String
            Dim dph1 As String
            Dim dph2 As String
            Dim dphH As String
            Dim firma As String
            Dim firmaPole() As String
            Dim RidVypol As Boolean
            Dim neniCsv As Boolean
            Dim vybSou As String
            Dim odRowZacatek As Integer
            Dim Head As String
            Dim jeHead As Boolean

            Dim sloupyHead As List(Of Integer)
            Dim sloupCislo As Integer
            Dim sloupVarSym As Integer
            Dim sloupDatVys As Integer
            Dim sloupDatDuzp As Integer
            Dim sloupDatSplat As Integer
            Dim sloupText As Integer
            Dim sloupZpuUhr As Integer
            Dim sloupStr As Integer
            Dim sloupZak As Integer

            Dim formatDatum As String
            Dim zpusZaokr As String
            Dim cisDoklNeimport As Boolean
            Dim odRowSklad As String
            Dim sloupIco As Integer
            Dim vynechRowBezKodu As Boolean


            ' The slot order is fixed by SaveDokl. Column slots arrive already reduced by one, so
            ' -1 means the column is not mapped. Slots 16 and 23 are neither filled nor read.
            vData = e.Argument(0)
            pathPohoda = e.Argument(1)
            Ico = e.Argument(2)
            vybDB = e.Argument(3)
            uziv = e.Argument(4)
            hes = e.Argument(5)
            ' Index of the last grid row, not a count. On the final document it is shortened by
            ' the cut-row count before items are read.
            posledniRadek = e.Argument(6)
            cilSou = e.Argument(7)
            odRowKodZbo = e.Argument(8)
            odRowEan = e.Argument(9)
            odRowNazZbo = e.Argument(10)
            odRowMnozstvi = e.Argument(11)
            odRowMj = e.Argument(12)
            odRowCelkem2Sniz = e.Argument(13)
            odRowCenaZaMj = e.Argument(14)
            vynechRowBezMn = e.Argument(15)
            odRowCelkem0DPH = e.Argument(17)
            odRowCelkem1Sniz = e.Argument(18)
            odRowCelkemPlneDPH = e.Argument(19)
            ' Unlike the column slots, this count arrives exactly as shown on the form, not minus
            ' one.
            vynechRowKonec = e.Argument(20)
            odRowDokl = e.Argument(21)
            cisDokl = e.Argument(22)
            adrExist = False
            ' Slot 24 is the item count of the address combo, not a selected index.
            If e.Argument(24) > 0 Then
                adrExist = True
            End If
            adrId = e.Argument(25)
            adrNazev = e.Argument(26)
            adrMesto = e.Argument(27)
            adrPsc = e.Argument(28)
            adrUlice = e.Argument(29)
            adrIco = e.Argument(30)
            kmenSklad = e.Argument(31)
            kmenStred = e.Argument(32)
            kmenZakForm = e.Argument(33)
            intPoznamka = e.Argument(34)
            ' VAT column index. The four texts after it are the values that column holds for each
            ' rate, compared in the fallback rate test.
            odRowDph = e.Argument(35)
            dph0 = e.Argument(36)
            dph1 = e.Argument(37)
            dph2 = e.Argument(38)
            dphH = e.Argument(39)

            'Údaje firmy (IČ;databáze)
            firma = New CisFirmyFunkce().dejFirmu(CStr(e.Argument(40)))
            ' The lookup result is split on ';'. Each non-empty part replaces the IČ or database
            ' from slots 2 and 3, so an empty result keeps both, and a result such as 'A;'
            ' replaces only the IČ.
            If Not firma.Equals("") Then
                firmaPole = firma.Split(";"c)
                If firmaPole.Length > 0 AndAlso Not firmaPole(0).Equals("") Then
                    Ico = firmaPole(0)
                End If
                If firmaPole.Length > 1 AndAlso Not firmaPole(1).Equals("") Then
                    vybDB = firmaPole(1)
                End If
            End If

            RidVypol = e.Argument(41)
            ' True when the CSV radio button is not checked. It switches header parsing to
            ' GetHeadXml and turns on the stop-at-next-number test in the item loop.
            neniCsv = e.Argument(42)
            vybSou = e.Argument(43)
            odRowZacatek = e.Argument(44)
            Head = e.Argument(45)
            jeHead = e.Argument(46)

            ' Header column indexes in the order they are added below. GetHeadXml receives them as
            ' one list together with sloupCislo.
            sloupyHead = New List(Of Integer)

            sloupCislo = e.Argument(47)
            sloupyHead.Add(sloupCislo)
            sloupVarSym = e.Argument(48)
            sloupyHead.Add(sloupVarSym)
            sloupDatVys = e.Argument(49)
            sloupyHead.Add(sloupDatVys)
            sloupDatDuzp = e.Argument(50)
            sloupyHead.Add(sloupDatDuzp)
            sloupDatSplat = e.Argument(51)
            sloupyHead.Add(sloupDatSplat)
            sloupText = e.Argument(52)
            sloupyHead.Add(sloupText)
            sloupZpuUhr = e.Argument(53)
            sloupyHead.Add(sloupZpuUhr)
            sloupStr = e.Argument(54)
            sloupyHead.Add(sloupStr)
            sloupZak = e.Argument(55)
            sloupyHead.Add(sloupZak)

            formatDatum = e.Argument(56)
            zpusZaokr = e.Argument(57)

            ' When True, the header's document number is not written, so no numberRequested
            ' element appears.
            cisDoklNeimport = e.Argument(58)

            odRowSklad = e.Argument(59)
            sloupIco = e.Argument(60)
            vynechRowBezKodu = e.Argument(61)


            Dim sw As New LoadFile
            ' An empty rounding value leaves out prodejkaSummary for every document.
            Dim RndDoc As String = sw.GetZaokrouhleni(zpusZaokr)

            Dim hlavicky As New List(Of List(Of String))

            ' A non-empty Head label gives one parsed header row. For non-CSV input the next step
            ' replaces the whole list.
            If Not Head.Equals(String.Empty) Then
                hlavicky.Add(sw.GetHead(Head))
            End If

            If neniCsv Then
                ' This assignment replaces the list rather than appending to it, so the Head label
                ' has no effect when neniCsv is True.
                hlavicky = sw.GetHeadXml(vData, sloupyHead, sloupCislo)
            End If

            Dim sml As New DateWork

            ' Fallback issue date as year-month-day with two-digit month and day; a month of 3
            ' becomes 03.
            Dim zaklDatumDokl As String = Date.Now.Year & "-" & Date.Now.Month.ToString("D2") & "-" & Date.Now.Day.ToString("D2")

            'Nastavení max. řádku jenž se má zpracovat
            Dim MaxRadek As Integer = hlavicky.Count - 1

            ' One document is written per header row, with f running from 0 to Count - 1. With
            ' headers switched off, a single document is written with f = 0. With headers on but
            ' none found, MaxRadek is -1 and the pack gets no items.
            If jeHead = False Then
                MaxRadek = 0
            End If

            ' Without data nothing is written or sent and Result stays True.
            If Not IsNothing(vData) Then

                'Nastavení akce - vytvoření XML souboru
                Using writer As XmlWriter = XmlWriter.Create((Directory.GetCurrentDirectory & "\xml\" & cilSou & ".xml"), xmlNastaveni)
                    ' Every element opened from here on is closed in strict nesting order. A
                    ' missing WriteEndElement would shift all later elements into the wrong
                    ' parent.
                    writer.WriteStartDocument()
                    writer.WriteStartElement("dat", "dataPack", "http://www.stormware.cz/schema/version_2/data.xsd")

                    'Obecné nastavení
                    writer.WriteAttributeString("xmlns", "typ", Nothing, "http://www.stormware.cz/schema/version_2/type.xsd")
                    ' The typ and pro prefixes declared here are what every later
                    ' WriteStartElement with a Nothing namespace resolves against, so these
                    ' declarations must stay on the root.
                    writer.WriteAttributeString("xmlns", "pro", Nothing, "http://www.stormware.cz/schema/version_2/prodejka.xsd")
                    writer.WriteAttributeString("xmlns", "dat", Nothing, "http://www.stormware.cz/schema/version_2/data.xsd")
                    writer.WriteAttributeString("note", "Import prodejky draraLio")
                    writer.WriteAttributeString("version", "2.0")
                    writer.WriteAttributeString("application", "Import dokladu")
                    ' The company IČ, possibly replaced by the company lookup above.
                    writer.WriteAttributeString("ico", Ico)

                    writer.WriteAttributeString("id", "pro001")

                    'Vnitřní část XML
                    For f = 0 To MaxRadek
                        ' Item ids count from 1. Because & binds more loosely than +, f = 0 gives
                        ' PRO1.
                        writer.WriteStartElement("dat", "dataPackItem", Nothing)
                        writer.WriteAttributeString("version", "2.0")
                        writer.WriteAttributeString("id", "PRO" & f + 1)

                        'Nadpis (pevný řádek)
                        writer.WriteStartElement("pro", "prodejka", Nothing)
                        writer.WriteAttributeString("version", "2.0")

                        writer.WriteStartElement("pro", "prodejkaHeader", Nothing)

                        'Číslo dokladu
                        If jeHead = True Then
                            ' Written only when headers are on, the number column is mapped and
                            ' present in this header row, and the do-not-import option is off.
                            If sloupCislo > -1 And hlavicky(f).Count > sloupCislo And Not cisDoklNeimport Then
                                writer.WriteStartElement("pro", "number", Nothing)
                                writer.WriteStartElement("typ", "numberRequested", Nothing)
                                writer.WriteValue(hlavicky(f)(sloupCislo))
                                writer.WriteEndElement()
                                writer.WriteEndElement()
                            End If
                        End If

                        'Vystaveno
                        Dim datumTVal As String = ""
                        If jeHead = True Then
                            If sloupDatVys > -1 And hlavicky(f).Count > sloupDatVys Then
                                ' The header's date is converted with the form's date format and
                                ' the '-' and 'rmd' arguments. An empty result falls back to
                                ' today's date below.
                                datumTVal = sml.DejDatum(hlavicky(f)(sloupDatVys), formatDatum, "-", "rmd")
                            End If
                        End If
                        If datumTVal.Equals(String.Empty) Then
                            datumTVal = zaklDatumDokl
                        End If

                        writer.WriteStartElement("pro", "date", Nothing)
                        writer.WriteValue(datumTVal)
                        writer.WriteEndElement()

                        'Text (zde Text = Název)
                        Dim textVal As String = String.Empty
                        ' Header text when present; otherwise the fixed default below is used, so
                        ' the text element is always written.
                        If jeHead = True Then
                            If sloupText > -1 And hlavicky(f).Count > sloupText Then
                                textVal = hlavicky(f)(sloupText)
                            End If
                        End If

                        If textVal.Equals(String.Empty) Then
                            textVal = "Prodejka - import dokladu"
                        End If

                        writer.WriteStartElement("pro", "text", Nothing)
                        writer.WriteValue(textVal)
                        writer.WriteEndElement()


                        'Forma úhrady
                        If jeHead AndAlso (sloupZpuUhr > -1 And hlavicky(f).Count > sloupZpuUhr) Then
                            ' Payment type comes only from the header. There is no form default,
                            ' so without that column the element is left out.
                            writer.WriteStartElement("pro", "paymentType", Nothing)
                            writer.WriteStartElement("typ", "ids", Nothing)
                            writer.WriteValue(hlavicky(f)(sloupZpuUhr))
                            writer.WriteEndElement()
                            writer.WriteEndElement()
                        End If

                        ' Stays True unless the header supplies a partner IČ. In that case the
                        ' address-book id below is skipped, so at most one partnerIdentity is
                        ' written.
                        Dim pridatZakaznika As String = True
                        If jeHead = True Then
                            'Partner
                            If sloupIco > -1 And hlavicky(f).Count > sloupIco Then
                                ' The partner is given only by IČ, inside an address marked
                                ' linkToAddress.
                                Dim partnerIco As String = hlavicky(f)(sloupIco)

                                writer.WriteStartElement("pro", "partnerIdentity", Nothing)

                                writer.WriteStartElement("typ", "address", Nothing)
                                writer.WriteAttributeString("linkToAddress", "true")

                                writer.WriteStartElement("typ", "ico", Nothing)
                                writer.WriteValue(partnerIco)
                                writer.WriteEndElement()

                                writer.WriteEndElement()

                                writer.WriteEndElement()

                                pridatZakaznika = False
                            End If
                        End If

                        ' The address-book id chosen in SaveDokl is used only when no header IČ
                        ' was written. An empty id writes no partner at all.
                        If adrId <> "" And pridatZakaznika Then
                            writer.WriteStartElement("pro", "partnerIdentity", Nothing)
                            writer.WriteStartElement("typ", "id", Nothing)
                            writer.WriteValue(adrId)
                            writer.WriteEndElement()
                            writer.WriteEndElement()
                        End If

                        'Zakázka
                        Dim kmenZak As String = "" 'Kmenové (z formuláře)
                        ' The form's contract is the default.
                        If Not kmenZakForm.Equals(String.Empty) Then
                            kmenZak = kmenZakForm
                        End If

                        'Načtení z Xml (načítá se první řádka u která se opakuje identifikátor)
                        If jeHead = True Then
                            ' A mapped header contract column overrides the form value even when
                            ' the cell is empty. An empty cell then suppresses the contract
                            ' element.
                            If sloupZak > -1 And hlavicky(f).Count > sloupZak Then
                                kmenZak = hlavicky(f)(sloupZak)
                            End If
                        End If

                        If kmenZak <> "" Then
                            writer.WriteStartElement("pro", "contract", Nothing)
                            writer.WriteStartElement("typ", "ids", Nothing)
                            writer.WriteValue(kmenZak)
                            writer.WriteEndElement()
                            writer.WriteEndElement()
                        End If

                        'Středisko
                        Dim kmenStr As String = "" 'Kmenové (z formuláře)
                        ' The centre follows the same rule as the contract. The form value is the
                        ' default, and a mapped header column overrides it, even with an empty
                        ' cell.
                        If Not kmenStred.Equals(String.Empty) Then
                            kmenStr = kmenStred
                        End If

                        'Načtení z Xml (načítá se první řádka u která se opakuje identifikátor)
                        If jeHead = True Then
                            If sloupStr > -1 And hlavicky(f).Count > sloupStr Then
                                kmenStr = hlavicky(f)(sloupStr)
                            End If
                        End If

                        If kmenStr <> "" Then
                            writer.WriteStartElement("pro", "centre", Nothing)
                            writer.WriteStartElement("typ", "ids", Nothing)
                            writer.WriteValue(kmenStr)
                            writer.WriteEndElement()
                            writer.WriteEndElement()
                        End If

                        'Interní poznámka
                        If intPoznamka <> "" Then
                            ' An internal note is always written, using a fixed default text when
                            ' the form field is empty.
                            writer.WriteStartElement("pro", "intNote", Nothing)
                            writer.WriteValue(intPoznamka)
                            writer.WriteEndElement()
                        Else
                            writer.WriteStartElement("pro", "intNote", Nothing)
                            writer.WriteValue("Načteno importem dokladů draraLio")
                            writer.WriteEndElement()
                        End If

                        ' Closes prodejkaHeader; the detail section follows as its sibling.
                        writer.WriteEndElement()

                        'Položky
                        writer.WriteStartElement("pro", "prodejkaDetail", Nothing)

                        ' With more than one header, items for document f start at the first grid
                        ' row whose number cell equals the header's number. For example, a header
                        ' number first seen at row 7 starts the scan at row 7. With one header or
                        ' none, or when no row matches, the scan starts at row 0.
                        Dim radekKeZkopirovani As Integer = 0
                        If hlavicky.Count > 1 Then
                            For row = 0 To vData.GetLength(1) - 1
                                If hlavicky(f)(sloupCislo).ToString.Equals(vData(sloupCislo, row).ToString) Then
                                    radekKeZkopirovani = row
                                    Exit For
                                End If
                            Next
                        End If

                        'Pokud je to poslední cyklus tak odečist část
                        If f = MaxRadek And vynechRowKonec > 0 Then
                            ' Done only while building the last document, so earlier documents
                            ' keep the full range. For example, 50 rows (posledniRadek 49) with a
                            ' cut of 2 end the last scan at row 47.
                            posledniRadek = posledniRadek - vynechRowKonec
                        End If

                        For v = radekKeZkopirovani To posledniRadek

                            If jeHead And neniCsv Then
                                If sloupCislo > -1 Then
                                    ' With headers from non-CSV data, the scan ends at the first
                                    ' row that carries a different non-empty number. Rows with an
                                    ' empty number cell are kept as continuation lines of the
                                    ' current document. For a header number A, the rows A, empty,
                                    ' A are read, and a row with B ends the scan.
                                    If Not (vData(sloupCislo, v).Equals(String.Empty) Or hlavicky(f)(sloupCislo).ToString.Equals(vData(sloupCislo, v).ToString)) Then
                                        Exit For
                                    End If
                                End If
                            End If

                            'Test na kódy
                            Dim kodAkce As Boolean = True
                            ' When a document column is mapped, only rows whose cell equals the
                            ' form's document text are imported.
                            If odRowDokl > -1 Then
                                If cisDokl <> vData(odRowDokl, v) Then
                                    kodAkce = False
                                End If
                            End If

                            'Test na množství
                            Dim BezNuly As Boolean = True
                            ' Applies only with the skip option on and a quantity column mapped.
                            ' An empty cell, or one that DejCisloVypocet reads as zero or less
                            ' such as '0' or '-1', drops the row.
                            If vynechRowBezMn Then
                                If odRowMnozstvi > -1 Then
                                    If vData(odRowMnozstvi, v) = "" Then
                                        BezNuly = False
                                    End If
                                    If cis.DejCisloVypocet(vData(odRowMnozstvi, v)) <= 0 Then
                                        BezNuly = False
                                    End If
                                End If
                            End If

                            If odRowKodZbo > -1 Then
                                ' With the skip-without-code option on, a row whose code cell is
                                ' empty is dropped even if it has an EAN.
                                If vData(odRowKodZbo, v).Equals(String.Empty) And vynechRowBezKodu Then
                                    kodAkce = False
                                End If
                            End If

                            ' A row that fails any of the filters is skipped silently and the scan
                            ' moves on to the next row.
                            If kodAkce And BezNuly Then
                                writer.WriteStartElement("pro", "prodejkaItem", Nothing)

                                'Ztotožňení zboží
                                If odRowKodZbo > -1 Or odRowEan > -1 Then
                                    ' Written only when a code or EAN column is mapped. Otherwise
                                    ' the item carries no stock link and is text only.
                                    writer.WriteStartElement("pro", "stockItem", Nothing)

                                    'Načtení skladu dle Xml (načítá se první řádka u která se opakuje identifikátor)
                                    If CDbl(odRowSklad) > -1 Then
                                        ' A mapped store column replaces the form's store with
                                        ' DejSklad applied to this row's cell.
                                        kmenSklad = sw.DejSklad(vData(odRowSklad, v))
                                    End If

                                    ' The store is written only if the chosen value is non-empty.
                                    ' Afterwards kmenSklad is set back to the form's store from
                                    ' slot 31.
                                    If kmenSklad <> "" Then
                                        writer.WriteStartElement("typ", "store", Nothing)
                                        writer.WriteStartElement("typ", "ids", Nothing)
                                        writer.WriteValue(kmenSklad)
                                        writer.WriteEndElement()
                                        writer.WriteEndElement()
                                    End If

                                    'Načtení ze skladu ve formuláři
                                    kmenSklad = e.Argument(31)

                                    ' The inner stockItem holds the identifiers. The code goes in
                                    ' as ids and the EAN as EAN, each only when its cell is
                                    ' filled, so both may appear together.
                                    writer.WriteStartElement("typ", "stockItem", Nothing)

                                    'Kód
                                    If odRowKodZbo > -1 Then
                                        If vData(odRowKodZbo, v) <> "" Then
                                            writer.WriteStartElement("typ", "ids", Nothing)
                                            writer.WriteValue(vData(odRowKodZbo, v))
                                            writer.WriteEndElement()
                                        End If
                                    End If

                                    'EAN
                                    If odRowEan > -1 Then
                                        If vData(odRowEan, v) <> "" Then
                                            writer.WriteStartElement("typ", "EAN", Nothing)
                                            writer.WriteValue(vData(odRowEan, v))
                                            writer.WriteEndElement()
                                        End If
                                    End If

                                    writer.WriteEndElement()

                                    writer.WriteEndElement()
                                End If

                                'Množství
                                If odRowMnozstvi > -1 Then
                                    ' A mapped column with an empty cell writes no quantity at
                                    ' all. Only an unmapped column writes the default of 1.
                                    If vData(odRowMnozstvi, v) <> "" Then
                                        writer.WriteStartElement("pro", "quantity", Nothing)

                                        writer.WriteValue(cis.DejCisloPohoda(vData(odRowMnozstvi, v)))
                                        writer.WriteEndElement()
                                    End If
                                Else
                                    writer.WriteStartElement("pro", "quantity", Nothing)

                                    writer.WriteValue("1")
                                    writer.WriteEndElement()
                                End If

                                'Míry
                                If odRowMj > -1 Then
                                    ' Same rule as quantity: a mapped but empty cell writes no
                                    ' unit, and an unmapped column writes ks.
                                    If vData(odRowMj, v) <> "" Then
                                        writer.WriteStartElement("pro", "unit", Nothing)

                                        writer.WriteValue(vData(odRowMj, v))
                                        writer.WriteEndElement()
                                    End If
                                Else
                                    writer.WriteStartElement("pro", "unit", Nothing)

                                    writer.WriteValue("ks")
                                    writer.WriteEndElement()
                                End If

                                'Krátký text
                                If odRowNazZbo > -1 Then
                                    If vData(odRowNazZbo, v) <> "" Then
                                        writer.WriteStartElement("pro", "text", Nothing)

                                        Dim strW As New StringWork
                                        ' The item text is passed through StringWork.GetSubstring
                                        ' with start 0 and length 90 before it is written.
                                        Dim str1 As String = strW.GetSubstring(vData(odRowNazZbo, v), 0, 90)

                                        writer.WriteValue(str1)
                                        writer.WriteEndElement()
                                    End If
                                End If

                                'Ceny
                                Dim cenaZapsana As Boolean = False

                                ' homeCurrency is always written, even when no price cell is
                                ' filled.
                                writer.WriteStartElement("pro", "homeCurrency", Nothing)
                                'Cena bez DPH
                                If CDbl(odRowCelkem0DPH) > -1 Then
                                    ' Only the first filled of the four total-price columns is
                                    ' written as price, checked in the order none, low, third,
                                    ' high. For example, with cells empty, 100, 50 and empty, the
                                    ' price is 100.
                                    If vData(odRowCelkem0DPH, v) <> "" Then
                                        writer.WriteStartElement("typ", "price", Nothing)

                                        writer.WriteValue(cis.DejCisloPohoda(vData(odRowCelkem0DPH, v)))
                                        writer.WriteEndElement()
                                        cenaZapsana = True
                                    End If
                                End If

                                'Cena se sníženou sazbou DPH
                                If CDbl(odRowCelkem1Sniz) > -1 Then
                                    ' The same first-filled-wins rule applies: the cenaZapsana
                                    ' flag set by an earlier price column blocks this one.
                                    If vData(odRowCelkem1Sniz, v) <> "" And Not cenaZapsana Then
                                        writer.WriteStartElement("typ", "price", Nothing)
                                        writer.WriteValue(cis.DejCisloPohoda(vData(odRowCelkem1Sniz, v)))
                                        writer.WriteEndElement()
                                        cenaZapsana = True
                                    End If
                                End If

                                'Cena s druhou sníženou sazbou DPH
                                If odRowCelkem2Sniz > -1 Then
                                    If vData(odRowCelkem2Sniz, v) <> "" And Not cenaZapsana Then
                                        writer.WriteStartElement("typ", "price", Nothing)
                                        writer.WriteValue(cis.DejCisloPohoda(vData(odRowCelkem2Sniz, v)))
                                        writer.WriteEndElement()
                                        cenaZapsana = True
                                    End If
                                End If

                                'Cena se základní sazbou DPH
                                If CDbl(odRowCelkemPlneDPH) > -1 Then
                                    If vData(odRowCelkemPlneDPH, v) <> "" And Not cenaZapsana Then
                                        writer.WriteStartElement("typ", "price", Nothing)
                                        writer.WriteValue(cis.DejCisloPohoda(vData(odRowCelkemPlneDPH, v)))
                                        writer.WriteEndElement()
                                        cenaZapsana = True
                                    End If
                                End If

                                'Cena za mj.
                                If odRowCenaZaMj > -1 Then
                                    ' The unit price is written whenever its cell is filled, next
                                    ' to a total price if one was written. It sets cenaZapsana,
                                    ' but no later check reads that flag.
                                    If vData(odRowCenaZaMj, v) <> "" Then
                                        writer.WriteStartElement("typ", "unitPrice", Nothing)
                                        writer.WriteValue(cis.DejCisloPohoda(vData(odRowCenaZaMj, v)))
                                        writer.WriteEndElement()
                                        cenaZapsana = True
                                    End If
                                End If

                                ' Closes homeCurrency before the rate, which sits directly under
                                ' prodejkaItem.
                                writer.WriteEndElement()

                                'Sazba DPH
                                Dim rateVAT As String = ""

                                ' Each filled price column sets the rate, and later checks
                                ' overwrite earlier ones. With both the low and the high cells
                                ' filled, the rate is high.
                                If CDbl(odRowCelkem0DPH) > -1 Then
                                    If vData(odRowCelkem0DPH, v) <> "" Then
                                        rateVAT = "none"
                                    End If
                                End If

                                If CDbl(odRowCelkem1Sniz) > -1 Then
                                    If vData(odRowCelkem1Sniz, v) <> "" Then
                                        rateVAT = "low"
                                    End If
                                End If

                                If odRowCelkem2Sniz > -1 Then
                                    If vData(odRowCelkem2Sniz, v) <> "" Then
                                        rateVAT = "third"
                                    End If
                                End If

                                If CDbl(odRowCelkemPlneDPH) > -1 Then
                                    If vData(odRowCelkemPlneDPH, v) <> "" Then
                                        rateVAT = "high"
                                    End If
                                End If

                                'Sazba DPH
                                If rateVAT = "" And odRowDph > -1 AndAlso vData(odRowDph, v) <> "" Then
                                    ' Used only if no price column gave a rate. The VAT cell is
                                    ' compared with the four form texts, and when several texts
                                    ' are equal the last match wins. No match leaves the rate out.
                                    If dph0 = vData(odRowDph, v) Then : rateVAT = "none" : End If
                                    If dph1 = vData(odRowDph, v) Then : rateVAT = "low" : End If
                                    If dph2 = vData(odRowDph, v) Then : rateVAT = "third" : End If
                                    If dphH = vData(odRowDph, v) Then : rateVAT = "high" : End If
                                End If

                                ' When no rate could be determined, rateVAT is omitted.
                                If rateVAT <> "" Then
                                    writer.WriteStartElement("pro", "rateVAT", Nothing)
                                    writer.WriteValue(rateVAT)
                                    writer.WriteEndElement()
                                End If


                                ' Closes prodejkaItem.
                                writer.WriteEndElement()
                            End If
                        Next
                        ' Closes prodejkaDetail. A document whose rows were all filtered out still
                        ' gets an empty detail section.
                        writer.WriteEndElement()

                        'Sumář
                        If Not RndDoc.Equals("") Then
                            ' The same rounding value is written into every document.
                            writer.WriteStartElement("pro", "prodejkaSummary", Nothing)
                            writer.WriteStartElement("pro", "roundingDocument", Nothing)

                            writer.WriteValue(RndDoc)

                            writer.WriteEndElement()
                            writer.WriteEndElement()
                        End If

                        ' Closes prodejka and then dataPackItem, ready for the next header row.
                        writer.WriteEndElement()
                        writer.WriteEndElement()
                    Next
                    ' The Using block disposes the writer after this, which closes the file before
                    ' the ini and the send step read it.
                    writer.WriteEndDocument()
                    writer.Flush()
                End Using

                'Nastavení ini souboru
                kontrXml.DejIni(cilSou, vybDB)
                'Funkce pro přeposlání dat do Pohody
                Dim vysledek As String
                ' DejIni receives the file name and the database chosen after the company lookup.
                ' VolejPohodu's return value is treated as error text when non-empty and as
                ' success when empty.
                vysledek = kontrXml.VolejPohodu(cilSou, pathPohoda, uziv, hes, False)

                ' Always True at this point, since every earlier failure ends in the Catch.
                If CBool(e.Result) Then
                    If vysledek <> "" Then
                        MessageBox.Show("Import neproběhl: " & vbNewLine & vysledek, "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        e.Result = False
                    Else
                        e.Result = True
                    End If
                End If
            End If
        Catch ex As Exception
            ' The message box comes from the worker thread, and RunWorkerCompleted then shows its
            ' own failure message as well.
            e.Result = False
            MessageBox.Show("Nahlášena chyba: " & ex.Message, "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Raised after DoWork finishes. It releases the UI that SaveDokl locked, whatever the result.
    ''' </summary>
    Private Sub BGW1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW1.RunWorkerCompleted
        Progress.Close()
        'Zpřístupnění formuláře
        Hlavni.Enabled = True
        Hlavni.Activate()
        ' DoWork always stores a Boolean here, so CBool cannot fail on a missing result.
        If CBool(e.Result) = True Then
            MessageBox.Show("Odeslání dokladu dokončeno.", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("Odeslání dokladu neproběhlo správně", "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' p2dAdresa is indexed as (field, item) in the same order as the CBAdr items. The form stays
    ''' disabled until RunWorkerCompleted runs, and RunWorkerAsync throws if BGW1 is still busy from
    ''' an earlier call.
    ''' </summary>
    Public Sub SaveDokl(p2dAdresa As Object)
        'Uzamčení formuláře
        Hlavni.Enabled = False
        ' Marquee style, because the work reports no progress.
        Progress.ShowIn(ProgressBarStyle.Marquee, "Odeslání dat", "Odeslání dat dokladu.", "", "")

        'Načtení matice dat
        Dim vData As Object = Hlavni.GVData

        'Tvorba pole pro další práci
        Dim dpole(vData.Columns.Count - 1, vData.rows.Count - 1) As String
        'Vytvoření pole s daty tabulky
        For r = 0 To vData.rows.Count - 1
            ' The array is built as (column, row), which is the order DoWork indexes with
            ' vData(column, row) and with GetLength(1) for rows.
            For c = 0 To vData.Columns.Count - 1
                ' Database nulls become empty strings, so DoWork's empty-cell tests treat them as
                ' blank.
                If IsDBNull(vData.item(c, r).value) Then
                    dpole(c, r) = ""
                Else
                    dpole(c, r) = vData.item(c, r).value
                End If
            Next
        Next

        'Tvorba pole pro odeslání
        Dim dp(61) As Object

        'Nastavení pole a ošetření inputu od uživatele
        With Hlavni
            ' The result is used only as a column index into p2dAdresa.
            Dim indexAdr As Integer = -1
            ' The item of the typed text, else the first starting with it, or -1. With -1, all
            ' address slots are sent empty.
            If Not .CBAdr.Text = "" Then : indexAdr = Hlavni.CBAdr.FindStringExact(Hlavni.CBAdr.Text) : End If
            If indexAdr = -1 And Not .CBAdr.Text = "" Then : indexAdr = Hlavni.CBAdr.FindString(Hlavni.CBAdr.Text) : End If

            'Pole pro odeslání
            dp(0) = dpole
            ' Slot 0 holds the detached string copy, so the worker never touches the grid itself.
            dp(1) = .PathPohoda
            dp(2) = .IcZak
            dp(3) = .Database
            dp(4) = .NameUziv
            dp(5) = .PassUziv
            ' Last row index, not a count.
            dp(6) = Hlavni.GVData.Rows.Count - 1
            dp(7) = "prodejka" 'protocolinfo
            ' The NumericUpDown values are 1-based column numbers. Minus one gives a 0-based index
            ' and turns 0 into -1, the not-mapped value DoWork tests everywhere; a value of 3
            ' selects column index 2.
            dp(8) = .NUDKodZas.Value - 1
            dp(9) = .NUDEan.Value - 1
            dp(10) = .NUDNazZas.Value - 1
            dp(11) = .NUDMnozs.Value - 1
            dp(12) = .NUDMj.Value - 1
            dp(13) = .NUDCelkem2Sniz.Value - 1
            dp(14) = .NUDCenaZaMj.Value - 1
            dp(15) = .ChBVynechRowBezMn.Checked
            dp(17) = .NUDCelkem0DPH.Value - 1
            dp(18) = .NUDCelkem1Sniz.Value - 1
            dp(19) = .NUDCelkemPlneDPH.Value - 1
            ' The cut-row count is sent unadjusted, as is the start row in slot 44.
            dp(20) = .NUDCutRow.Value
            dp(21) = .NUDDokl.Value - 1
            dp(22) = .TBDokl.Text
            ' Sent so DoWork can tell whether any addresses exist. The fields themselves come from
            ' the selected index below.
            dp(24) = .CBAdr.Items.Count

            'Bere u adresy pevný index (jméno, kod, ulice, město, psc), PO's pevným indexem
            If .CBAdr.Items.Count > 0 And indexAdr <> -1 Then
                ' Fixed table rows: 0, 1 and 2 go into slots 25 to 27. Row 5 goes into slot 28
                ' (adrPsc), row 4 into slot 29 (adrUlice) and row 3 into slot 30 (adrIco),
                ' matching the order DoWork reads them.
                dp(25) = p2dAdresa(0, indexAdr)
                dp(26) = p2dAdresa(1, indexAdr)
                dp(27) = p2dAdresa(2, indexAdr)

                dp(28) = p2dAdresa(5, indexAdr)
                dp(29) = p2dAdresa(4, indexAdr)
                dp(30) = p2dAdresa(3, indexAdr)
            Else
                ' With no addresses or no match for the typed text, every address slot is empty,
                ' so no address-book partner is written.
                dp(25) = ""
                dp(26) = ""
                dp(27) = ""

                dp(28) = ""
                dp(29) = ""
                dp(30) = ""
            End If

            dp(31) = .CBSklad.Text
            dp(32) = .CBStred.Text
            dp(33) = .CBZak.Text
            dp(34) = .TBIntPoznamka.Text
            dp(35) = .NUDDph.Value - 1
            dp(36) = .TBDph0.Text
            dp(37) = .TBDph1.Text
            dp(38) = .TBDph2.Text
            dp(39) = .TBDphHigh.Text
            dp(40) = .CBFirma.Text
            ' Always False from this caller.
            dp(41) = False
            ' Any selection other than the CSV radio button counts as non-CSV input and switches
            ' DoWork to GetHeadXml.
            dp(42) = Not .RBCsv.Checked
            dp(43) = .TBVybSou.Text
            dp(44) = .NUDOdRow.Value
            dp(45) = .LHead.Text
            dp(46) = .ChBHead.Checked
            dp(47) = .NUDCisFak.Value - 1
            dp(48) = .NUDVarSym.Value - 1
            dp(49) = .NUDDatVys.Value - 1
            dp(50) = .NUDDatDuzp.Value - 1
            dp(51) = .NUDDatSplat.Value - 1
            dp(52) = .NUDText.Value - 1
            dp(53) = .NUDZpuUhr.Value - 1
            dp(54) = .NUDStr.Value - 1
            dp(55) = .NUDZak.Value - 1
            dp(56) = .TBDatum.Text
            dp(57) = .CBZpusZaokr.Text
            'HIST_CIS_DOKL
            dp(58) = .ChBCisDoklNeimport.Checked
            ' Store column, sent minus one like the other columns. DoWork converts it to a number
            ' before comparing it with -1.
            dp(59) = .NUDSkladCleneni.Value - 1
            dp(60) = .NUDIco.Value - 1
            ' Slot 61 is the last one read, which is why dp is declared with an upper bound of 61.
            dp(61) = .ChBVynechRowBezKodu.Checked
        End With

        'Zahájení práce BGW
        BGW1.RunWorkerAsync(dp)
    End Sub

End Class
