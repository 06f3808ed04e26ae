' Turns the rows of the main form's data grid into invoice-import XML documents and hands each one
' to the accounting program, with the work done on a background thread. SaveDokl disables the main
' form, shows a marquee progress window and calls GetParam, which reads every setting from the
' form into a positional object list. That list becomes the argument of BGW1, and DoWork reads it
' back by index, so the order of Add calls in GetParam and the index numbers in DoWork must stay
' in step. For each document, DoWork writes xml\<type>.xml under the current directory and passes
' it to kontrXml, collecting any error text. RunWorkerCompleted then closes the progress window,
' re-enables the main form and reports the Boolean result.
Imports System.ComponentModel
Imports System.IO
Imports System.Xml
Imports ZALNOVIA
Imports ElveDex

''' <summary>
''' Keeps the worker, the progress window and the helper objects as fields, so the UI-thread methods
''' and DoWork share the same instances for the whole run.
''' </summary>
Public Class SaveFakt

    ''' <summary>
    ''' Runs DoWork off the UI thread. DoWork always sets e.Result to a Boolean, which
    ''' RunWorkerCompleted reads.
    ''' </summary>
    Private WithEvents BGW1 As New BackgroundWorker
    Private WithEvents ZalozAdr As New ZalozAdresy
    ''' <summary>
    ''' Used by GetParam to load the address table with NactiAdresy("") when SaveDokl is given
    ''' Nothing.
    ''' </summary>
    Private WithEvents NactiAdrSkl As New NactiAdrSkl
    ''' <summary>
    ''' Shown in marquee mode by SaveDokl and closed only in RunWorkerCompleted.
    ''' </summary>
    Private Progress As New Progress
    ''' <summary>
    ''' Shared by the row filter (NotEmptyOrDbNull), by SpojValue and GetValue, and by the DejIni
    ''' and VolejPohodu calls that send each written file.
    ''' </summary>
    Private kontrXml As New KontrolaXml
    ''' <summary>
    ''' Converts quantities and prices from grid cells through DejCisloPohoda before they are
    ''' written.
    ''' </summary>
    Private cis As New Cisla

    ''' <summary>
    ''' Keeps every character that is not a digit, space, dot or comma, in the original order. For
    ''' "12,50 Kč", the digits, the comma and the space are dropped, which leaves "Kč".
    ''' </summary>
    Private Function DejMenu(num) As String
        Dim retStr As String = ""

        For i = 0 To num.length - 1
            If Not IsNumeric(num.substring(i, 1)) And num.substring(i, 1) <> " " And num.substring(i, 1) <> "." And num.substring(i, 1) <> "," Then retStr &= num.substring(i, 1)
        Next

        Return retStr
    End Function

    ''' <summary>
    ''' Maps a document-type key from GetTypDokl to the text of the dataPack note attribute. An
    ''' unknown or empty key gives an empty string.
    ''' </summary>
    Private Function GetNoteDokl(typ As String) As String
        If typ = "fakV" Then
            Return "Import faktur vydaných"
        ElseIf typ = "fakP" Then
            Return "Import faktur přijatých"
        ElseIf typ = "dobrV" Then
            Return "Import dobropisů vydaných"
        ElseIf typ = "vrubV" Then
            Return "Import vrubopisů vydaných"
        ElseIf typ = "zalV" Then
            Return "Import zálohových faktur vydaných"
        ElseIf typ = "pohlV" Then
            Return "Import pohledávek"
        ElseIf typ = "profV" Then
            Return "Import proforma faktur vydaných"
        ElseIf typ = "oprDV" Then
            Return "Import opravných dokladů vydaných"
        ElseIf typ = "penaleV" Then
            Return "Import penále"
        ElseIf typ = "dobrP" Then
            Return "Import dobropisů přijatých"
        ElseIf typ = "vrubP" Then
            Return "Import vrubopisů přijatých"
        ElseIf typ = "zalP" Then
            Return "Import zálohových faktur přijatých"
        ElseIf typ = "zavP" Then
            Return "Import závazků"
        ElseIf typ = "profP" Then
            Return "Import proforma faktur přijatých"
        ElseIf typ = "oprDP" Then
            Return "Import opravných dokladů přijatých"
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Maps the same type keys to the id prefix of dataPack and dataPackItem. DoWork appends the
    ''' one-based document number, and an unknown key gives an empty prefix.
    ''' </summary>
    Private Function GetIdDokl(typ As String) As String
        If typ = "fakV" Then
            Return "Imp_fak_vyd"
        ElseIf typ = "fakP" Then
            Return "Imp_fak_prij"
        ElseIf typ = "dobrV" Then
            Return "Imp_dobr_vyd"
        ElseIf typ = "vrubV" Then
            Return "Imp_vrub_vyd"
        ElseIf typ = "zalV" Then
            Return "Imp_zal_vyd"
        ElseIf typ = "pohlV" Then
            Return "Imp_pohl"
        ElseIf typ = "profV" Then
            Return "Imp_prof_vyd"
        ElseIf typ = "oprDV" Then
            Return "Imp_opr_dokl_vyd"
        ElseIf typ = "penaleV" Then
            Return "Imp_penale"
        ElseIf typ = "dobrP" Then
            Return "Imp_dobr_pri"
        ElseIf typ = "vrubP" Then
            Return "Imp_vrub_pri"
        ElseIf typ = "zalP" Then
            Return "Imp_zal_pri"
        ElseIf typ = "zavP" Then
            Return "Imp_zavazku"
        ElseIf typ = "profP" Then
            Return "Imp_prof_pri"
        ElseIf typ = "oprDP" Then
            Return "Imp_opr_dokl_pri"
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Maps the type key to the value of the invoiceType element. The three maps must accept the
    ''' same keys that GetTypDokl returns.
    ''' </summary>
    Private Function GetTypeDokl(typ As String) As String
        If typ = "fakV" Then
            Return "issuedInvoice"
        ElseIf typ = "fakP" Then
            Return "receivedInvoice"
        ElseIf typ = "dobrV" Then
            Return "issuedCreditNotice"
        ElseIf typ = "vrubV" Then
            Return "issuedDebitNote"
        ElseIf typ = "zalV" Then
            Return "issuedAdvanceInvoice"
        ElseIf typ = "pohlV" Then
            Return "receivable"
        ElseIf typ = "profV" Then
            Return "issuedProformaInvoice"
        ElseIf typ = "oprDV" Then
            Return "issuedCorrectiveTax"
        ElseIf typ = "penaleV" Then
            Return "penalty"
        ElseIf typ = "dobrP" Then
            Return "receivedCreditNotice"
        ElseIf typ = "vrubP" Then
            Return "receivedDebitNote"
        ElseIf typ = "zalP" Then
            Return "receivedAdvanceInvoice"
        ElseIf typ = "zavP" Then
            Return "commitment"
        ElseIf typ = "profP" Then
            Return "receivedProformaInvoice"
        ElseIf typ = "oprDP" Then
            Return "receivedCorrectiveTax"
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Holds the street, city and postcode parts that GetAdrFull splits from one address string.
    ''' </summary>
    Public Class RowFullAdr
        Public ulice As String
        Public mesto As String
        Public psc As String

        Sub New(ulice As String, mesto As String, psc As String)
            Me.ulice = ulice
            Me.mesto = mesto
            Me.psc = psc
        End Sub
    End Class

    ''' <summary>
    ''' Pairs an address id with its ICO. GetAdrId fills these pairs from rows 0 and 3 of the
    ''' address array.
    ''' </summary>
    Public Class RowIdIcoAdr
        Public idAdr As String
        Public icoAdr As String

        Sub New(idAdr As String, icoAdr As String)
            Me.idAdr = idAdr
            Me.icoAdr = icoAdr
        End Sub
    End Class

    ''' <summary>
    ''' Holds the account and bank-code parts that GetUcetFull splits from one string.
    ''' </summary>
    Public Class RowUcetBanka
        Public ucet As String
        Public banka As String

        Sub New(ucet As String, banka As String)
            Me.ucet = ucet
            Me.banka = banka
        End Sub
    End Class

    ''' <summary>
    ''' Splits the address at the separator and keeps only the first three trimmed parts. For
    ''' example, "Main 1; Town; 11000" with ";" gives ulice "Main 1", mesto "Town" and psc "11000".
    ''' Missing parts stay empty, and any exception, such as a Nothing input, returns the row with
    ''' all three fields empty.
    ''' </summary>
    Private Function GetAdrFull(adrFull As String, adrOddel As String) As RowFullAdr
        Dim adrRow As New RowFullAdr("", "", "")
        Try
            Dim adrArr As String() = adrFull.Split(adrOddel)
            If adrArr.Length > 0 Then adrRow.ulice = adrArr(0).Trim
            If adrArr.Length > 1 Then adrRow.mesto = adrArr(1).Trim
            If adrArr.Length > 2 Then adrRow.psc = adrArr(2).Trim
        Catch ex As Exception
        End Try
        Return adrRow
    End Function

    ''' <summary>
    ''' Splits the account text at the separator into account and bank code. For example,
    ''' "123456789/0100" with "/" gives "123456789" and "0100". Any failure leaves both fields
    ''' empty.
    ''' </summary>
    Private Function GetUcetFull(ucetFull As String, ucetOddel As String) As RowUcetBanka
        Dim ucetRow As New RowUcetBanka("", "")
        Try
            Dim ucetArr As String() = ucetFull.Split(ucetOddel)
            If ucetArr.Length > 0 Then ucetRow.ucet = ucetArr(0).Trim
            If ucetArr.Length > 1 Then ucetRow.banka = ucetArr(1).Trim
        Catch ex As Exception
        End Try
        Return ucetRow
    End Function

    ''' <summary>
    ''' Returns the idAdr of the first matching pair whose icoAdr equals ico exactly, or an empty
    ''' string when none matches.
    ''' </summary>
    Private Function GetIdAdr(listAdrId As List(Of RowIdIcoAdr), ico As String) As String
        Dim retStr As String = String.Empty
        For row As Integer = 1 To listAdrId.Count - 1
            If ico.Equals(listAdrId(row).icoAdr) Then Return listAdrId(row).idAdr
        Next
        Return retStr
    End Function


    ''' <summary>
    ''' Reads its settings only from e.Argument by position. Each index here corresponds to the same
    ''' position in the list that GetParam builds, and every exception ends the whole run with
    ''' Result False.
    ''' </summary>
    Private Sub BGW1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGW1.DoWork
        Try
            Dim settings = New XmlWriterSettings
            settings.Indent = True
            ' Either a copy of the grid in which DBNull cells became "", or the grid's own bound
            ' table. Which one it is decides whether cells can hold DBNull.
            Dim DTData As DataTable = e.Argument(0)
            Dim cesPohoda As String = e.Argument(1)
            Dim ICO As String = e.Argument(2)
            Dim databaze As String = e.Argument(3)
            Dim jmenoUziv As String = e.Argument(4)

            Dim hesloUziv As String = e.Argument(5)
            ' The index of the last grid row, so the item loop runs from pozStart to num
            ' inclusive.
            Dim num As Integer = e.Argument(6)
            Dim typDokl As String = e.Argument(7)
            ' Every poz… value is a zero-based column index, where -1 means that the column is not
            ' used. GetParam subtracts 1 from each spin value, so a spin value of 3 becomes column
            ' 2 and a value of 0 becomes -1.
            Dim pozKodZas As Integer = e.Argument(8)
            Dim pozEan As Integer = e.Argument(9)
            Dim pozNazZas As Integer = e.Argument(10)
            Dim pozMnozs As Integer = e.Argument(11)
            Dim pozMj As Integer = e.Argument(12)
            Dim pozCelkem2Sniz As Integer = e.Argument(13)
            Dim pozCenaZaMj As Integer = e.Argument(14)
            Dim vynechBezMn As Boolean = e.Argument(15)
            Dim pozCelkem0 As Integer = e.Argument(16)
            Dim pozCelkem1 As Integer = e.Argument(17)
            Dim pozCelkemPlne As Integer = e.Argument(18)
            Dim cutRow As Integer = e.Argument(19)
            Dim pozDokl As Integer = e.Argument(20)
            Dim filtrDokl As String = e.Argument(21)
            If e.Argument(22) > 0 Then
            End If
            Dim idAdresy As String = e.Argument(23)
            Dim firmaAdresy As String = e.Argument(24)
            Dim mestoAdresy As String = e.Argument(25)
            Dim pscAdresy As String = e.Argument(26)
            Dim uliceAdresy As String = e.Argument(27)
            Dim icoAdresy As String = e.Argument(28)
            ' The store chosen on the form. Row loops may overwrite it from column pozSklad, so it
            ' is reset from argument 29 after each stock item.
            Dim uctNarSkladStr As String = e.Argument(29)
            Dim uctNarCentrum As String = e.Argument(30)
            Dim uctNarZakazka As String = e.Argument(31)
            Dim intPoznamka As String = e.Argument(32)
            Dim pozDph As Integer = e.Argument(33)
            Dim kodDph0 As String = e.Argument(34)
            Dim kodDph1 As String = e.Argument(35)
            Dim kodDph2 As String = e.Argument(36)
            Dim kodDphHigh As String = e.Argument(37)

            ' The first and second ";"-separated fields from dejFirmu replace ICO and databaze when
            ' they are not empty. An empty result keeps the values from the form.
            Dim udajeFirmy As String = New CisFirmyFunkce().dejFirmu(e.Argument(38))
            If Not udajeFirmy.Equals("") Then
                Dim radekDB As String() = udajeFirmy.Split(";")
                If radekDB.Length > 0 AndAlso Not radekDB(0).Equals("") Then ICO = radekDB(0)
                If radekDB.Length > 1 AndAlso Not radekDB(1).Equals("") Then databaze = radekDB(1)
            End If

            Dim vstupFaktura As Boolean = e.Argument(39)
            Dim neniCsv As Boolean = e.Argument(40)
            Dim vybSoubor As String = e.Argument(41)
            Dim odRow As Integer = e.Argument(42)
            Dim textHlavicky As String = e.Argument(43)
            Dim hlavickaVSouboru As Boolean = e.Argument(44)

            ' Header column indexes, in this order: 0 document number, 1 variable symbol, 2 issue
            ' date, 3 tax date, 4 due date, 5 text, 6 payment type, 7 centre and 8 contract. The
            ' header writing below relies on exactly these positions.
            Dim headItems As New List(Of Integer)
            Dim headArray As Integer
            headArray = e.Argument(45)
            headItems.Add(headArray)
            headArray = e.Argument(46)
            headItems.Add(headArray)
            headArray = e.Argument(47)
            headItems.Add(headArray)
            headArray = e.Argument(48)
            headItems.Add(headArray)
            headArray = e.Argument(49)
            headItems.Add(headArray)
            headArray = e.Argument(50)
            headItems.Add(headArray)
            headArray = e.Argument(51)
            headItems.Add(headArray)
            headArray = e.Argument(52)
            headItems.Add(headArray)
            headArray = e.Argument(53)
            headItems.Add(headArray)

            ' The input date format, passed to DejDatum for every header date.
            Dim dateFormat As String = e.Argument(54)
            Dim cisDoklNeimport As Boolean = e.Argument(55)
            Dim zaokrPohoda As String = e.Argument(56)
            ' Arrives as text, so it is compared with CDbl and used as a column with CInt in the
            ' item loop.
            Dim pozSklad As String = e.Argument(57)
            Dim pozIco As Integer = e.Argument(58)
            Dim vynechBezKodu As Boolean = e.Argument(59)


            ' Supplies the rounding code, the header parsing and the per-row store lookup.
            Dim fileLoad As New LoadFile()

            ' An empty result means that no invoiceSummary element is written at the end of each
            ' document.
            Dim zaokrouhleni As String = fileLoad.GetZaokrouhleni(zaokrPohoda)

            'hlavička súboru
            Dim strhead As New List(Of List(Of String))
            ' A single header comes from textHlavicky. When reading from data, GetHeadXml replaces
            ' it with one header per document found in DTData.
            If Not textHlavicky.Equals(String.Empty) Then strhead.Add(fileLoad.GetHead(textHlavicky))
            If neniCsv Then strhead = fileLoad.GetHeadXml(DTData, headItems, headItems(0))

            Dim datWork As New DateWork()
            Dim errString As String = "" 'informace o chybě volání Pohody
            ' One pass per header entry. For example, three headers give num0 2 and three files,
            ' each written and sent in turn.
            Dim num0 As Integer = strhead.Count - 1
            ' Without hlavickaVSouboru exactly one document is written from all rows. With hlavickaVSouboru
            ' and no header rows, num0 is -1, the loop body never runs, no file is sent and the
            ' run still ends with Result True.
            If hlavickaVSouboru = False Then num0 = 0

            ' Every pass writes to the same path, xml\<type>.xml, so each document must be sent at
            ' the end of its own pass before the next pass overwrites it. If the xml folder is
            ' missing, XmlWriter.Create throws DirectoryNotFoundException and the outer Catch ends
            ' the run.
            For numDoklad As Integer = 0 To num0
                Using writer As XmlWriter = XmlWriter.Create(System.IO.Directory.GetCurrentDirectory() & "\xml\" & typDokl & ".xml", settings)
                    writer.WriteStartDocument()
                    ' The root declares the typ and inv prefixes. Later elements written with a
                    ' prefix and Nothing as namespace resolve to these declarations.
                    writer.WriteStartElement("dat", "dataPack", "http://www.stormware.cz/schema/version_2/data.xsd")
                    writer.WriteAttributeString("xmlns", "typ", Nothing, "http://www.stormware.cz/schema/version_2/type.xsd")
                    writer.WriteAttributeString("xmlns", "inv", Nothing, "http://www.stormware.cz/schema/version_2/invoice.xsd")
                    writer.WriteAttributeString("note", GetNoteDokl(typDokl))
                    ' Here + binds tighter than &, so the number is added first. For example,
                    ' "fakV" with numDoklad 0 gives "Imp_fak_vyd1", and dataPackItem gets the same
                    ' id.
                    writer.WriteAttributeString("id", GetIdDokl(typDokl) & numDoklad + 1)
                    writer.WriteAttributeString("version", "2.0")
                    writer.WriteAttributeString("application", Application.ProductName)
                    ' This is the ICO from the form, or the one that dejFirmu returned above.
                    writer.WriteAttributeString("ico", ICO)

                    writer.WriteStartElement("dat", "dataPackItem", Nothing)
                    writer.WriteAttributeString("id", GetIdDokl(typDokl) & numDoklad + 1)
                    writer.WriteAttributeString("version", "2.0")

                    writer.WriteStartElement("inv", "invoice", Nothing)
                    writer.WriteAttributeString("version", "2.0")

                    ' The header children follow the order in which they are written below, so a
                    ' new element must be inserted at the matching place.
                    writer.WriteStartElement("inv", "invoiceHeader", Nothing)

                    writer.WriteStartElement("inv", "invoiceType", Nothing)
                    writer.WriteValue(GetTypeDokl(typDokl))
                    writer.WriteEndElement()

                    If hlavickaVSouboru Then
                        ' originalDocument is left out when cisDoklNeimport is checked. The document
                        ' number can still reach symVar below.
                        If headItems(0) > -1 And strhead(numDoklad).Count > headItems(0) And cisDoklNeimport = False Then
                            writer.WriteStartElement("inv", "originalDocument", Nothing)
                            writer.WriteValue(strhead(numDoklad)(headItems(0)))
                            writer.WriteEndElement()
                        End If
                        ' Each header field is written only when its column is set and the header
                        ' row is long enough. For example, headItems(5) = 4 needs at least five
                        ' fields.
                        If headItems(5) > -1 And strhead(numDoklad).Count > headItems(5) Then
                            writer.WriteStartElement("inv", "text", Nothing)
                            writer.WriteValue(strhead(numDoklad)(headItems(5)))
                            writer.WriteEndElement()
                        End If

                        ' The payment type is sent as an ids reference, so its text must be a name
                        ' already known to the target program.
                        If headItems(6) > -1 And strhead(numDoklad).Count > headItems(6) Then
                            writer.WriteStartElement("inv", "paymentType", Nothing)
                            writer.WriteStartElement("typ", "ids", Nothing)
                            writer.WriteValue(strhead(numDoklad)(headItems(6)))
                            writer.WriteEndElement()
                            writer.WriteEndElement()
                        End If
                    End If

                    ' Always written. It falls back to a fixed text when the form's internal note
                    ' is empty.
                    writer.WriteStartElement("inv", "intNote", Nothing)
                    writer.WriteValue(If(intPoznamka <> "", intPoznamka, "dordaLia import ze souboru"))
                    writer.WriteEndElement()

                    If hlavickaVSouboru Then
                        ' The variable symbol comes from its own column when that column exists,
                        ' and otherwise from the document-number column.
                        If headItems(1) > -1 And strhead(numDoklad).Count > headItems(1) Then
                            writer.WriteStartElement("inv", "symVar", Nothing)
                            writer.WriteValue(strhead(numDoklad)(headItems(1)))
                            writer.WriteEndElement()
                        ElseIf headItems(0) > -1 And strhead(numDoklad).Count > headItems(0) Then
                            writer.WriteStartElement("inv", "symVar", Nothing)
                            writer.WriteValue(strhead(numDoklad)(headItems(0)))
                            writer.WriteEndElement()

                        End If

                        If headItems(2) > -1 And strhead(numDoklad).Count > headItems(2) Then
                            writer.WriteStartElement("inv", "date", Nothing)
                            ' Each date is passed through DejDatum with the form's format, "-" and
                            ' "rmd" before it is written.
                            writer.WriteValue(datWork.DejDatum(strhead(numDoklad)(headItems(2)), dateFormat, "-", "rmd"))
                            writer.WriteEndElement()
                        End If

                        If headItems(4) > -1 And strhead(numDoklad).Count > headItems(4) Then
                            writer.WriteStartElement("inv", "dateDue", Nothing)
                            writer.WriteValue(datWork.DejDatum(strhead(numDoklad)(headItems(4)), dateFormat, "-", "rmd"))
                            writer.WriteEndElement()
                        End If

                        If headItems(3) > -1 And strhead(numDoklad).Count > headItems(3) Then
                            writer.WriteStartElement("inv", "dateTax", Nothing)
                            writer.WriteValue(datWork.DejDatum(strhead(numDoklad)(headItems(3)), dateFormat, "-", "rmd"))
                            writer.WriteEndElement()
                        End If
                    End If

                    'contract

                    Dim contract As String = ""

                    ' The contract set on the form is the default. A contract column in the header
                    ' overrides it, and nothing is written when both are empty.
                    If Not uctNarZakazka.Equals(String.Empty) Then
                        contract = uctNarZakazka
                    End If

                    If hlavickaVSouboru Then
                        If headItems(8) > -1 And strhead(numDoklad).Count > headItems(8) Then
                            contract = strhead(numDoklad)(headItems(8))
                        End If
                    End If

                    If contract <> "" Then
                        writer.WriteStartElement("inv", "contract", Nothing)
                        writer.WriteStartElement("typ", "ids", Nothing)
                        writer.WriteValue(contract)
                        writer.WriteEndElement()
                        writer.WriteEndElement()
                    End If

                    'centre
                    Dim centre As String = ""
                    ' Follows the same rule as contract: the form value is the default and the
                    ' header column overrides it.
                    If Not uctNarCentrum.Equals(String.Empty) Then
                        centre = uctNarCentrum
                    End If

                    If hlavickaVSouboru Then
                        If headItems(7) > -1 And strhead(numDoklad).Count > headItems(7) Then
                            centre = strhead(numDoklad)(headItems(7))
                        End If
                    End If

                    If centre <> "" Then
                        writer.WriteStartElement("inv", "centre", Nothing)
                        writer.WriteStartElement("typ", "ids", Nothing)
                        writer.WriteValue(centre)
                        writer.WriteEndElement()
                        writer.WriteEndElement()
                    End If


                    ' Holds "True" or "False" as text. It turns False only when an ICO from the
                    ' header was written, which keeps the form's address id out of the same
                    ' header.
                    Dim partnerNeimport As String = True.ToString
                    If hlavickaVSouboru Then
                        ' The partner is matched through the address book by ICO, because
                        ' linkToAddress is true.
                        If pozIco > -1 And strhead(numDoklad).Count > pozIco Then
                            writer.WriteStartElement("inv", "partnerIdentity", Nothing)
                            writer.WriteStartElement("typ", "address", Nothing)
                            writer.WriteAttributeString("linkToAddress", "true")
                            writer.WriteStartElement("typ", "ico", Nothing)
                            writer.WriteValue(strhead(numDoklad)(pozIco))
                            writer.WriteEndElement()
                            writer.WriteEndElement()
                            writer.WriteEndElement()
                            partnerNeimport = False.ToString
                        End If
                    End If

                    ' The address id chosen in the form's combo is used only when it is not empty
                    ' and no ICO partner was written above.
                    If Not idAdresy.Equals(String.Empty) And partnerNeimport Then
                        writer.WriteStartElement("inv", "partnerIdentity", Nothing)
                        writer.WriteStartElement("typ", "id", Nothing)
                        writer.WriteValue(idAdresy)
                        writer.WriteEndElement()
                        writer.WriteEndElement()
                    End If

                    ' Closes invoiceHeader.
                    writer.WriteEndElement()

                    writer.WriteStartElement("inv", "invoiceDetail", Nothing)
                    ' With several headers, the items of this document start at the first data row
                    ' whose document-number column equals the header's number. For example, with
                    ' rows 0–2 for "F1" and rows 3–4 for "F2", the second pass starts at row 3.
                    ' With one header, items start at row 0.
                    Dim pozStart As Integer = 0
                    If strhead.Count > 1 Then
                        For rowData As Integer = 0 To DTData.Rows.Count - 1
                            If strhead(numDoklad)(headItems(0)).ToString.Equals(DTData.Rows(rowData)(headItems(0)).ToString) Then
                                pozStart = rowData
                                Exit For
                            End If
                        Next
                    End If
                    ' cutRow is a row count, not a column, and it only shortens the last
                    ' document. With 10 grid rows num is 9, and cutRow 2 makes row 7 the last
                    ' item, so rows 8 and 9 are left out.
                    If numDoklad = num0 And cutRow > 0 Then num -= cutRow

                    ' Walks from the document's first row to the last data row. The check below
                    ' ends the walk when another document begins.
                    For row As Integer = pozStart To num
                        'zistenie či ide o ten istý doklad 


                        If hlavickaVSouboru And neniCsv Then
                            ' A row with an empty document number stays in the current document.
                            ' The first row with a different number ends the loop.
                            If headItems(0) > -1 Then
                                If DTData.Rows(row)(headItems(0)).Equals(String.Empty) Or strhead(numDoklad)(headItems(0)).ToString.Equals(DTData.Rows(row)(headItems(0)).ToString) Then
                                Else
                                    Exit For
                                End If
                            End If
                        End If


                        'filter produktov ------------------------------
                        Dim oKTovar As Boolean = True
                        ' Rows with an empty or DBNull value in column pozDokl pass. Any
                        ' other value must equal filtrDokl, or the row is skipped.
                        If pozDokl > -1 Then

                            If kontrXml.NotEmptyOrDbNull(DTData.Rows(row)(pozDokl)) Then
                                If filtrDokl <> DTData.Rows(row)(pozDokl) Then oKTovar = False
                            End If

                        End If

                        ' With vynechBezKodu set, a row with an empty stock code writes no item at
                        ' all.
                        If pozKodZas > -1 Then
                            If DTData.Rows(row)(pozKodZas).Equals(String.Empty) And vynechBezKodu Then oKTovar = False
                        End If

                        If oKTovar Then
                            writer.WriteStartElement("inv", "invoiceItem", Nothing)

                            ' The stockItem block is written whenever a code or EAN column is
                            ' configured, even when both cells of this row are empty.
                            If pozKodZas > -1 Or pozEan > -1 Then
                                writer.WriteStartElement("inv", "stockItem", Nothing)

                                ' A store column overrides the form's store for this row only,
                                ' through DejSklad.
                                If CDbl(pozSklad) > -1 Then uctNarSkladStr = fileLoad.DejSklad(DTData.Rows(row)(CInt(pozSklad)))
                                If uctNarSkladStr <> "" Then
                                    writer.WriteStartElement("typ", "store", Nothing)
                                    writer.WriteStartElement("typ", "ids", Nothing)
                                    writer.WriteValue(uctNarSkladStr)
                                    writer.WriteEndElement()
                                    writer.WriteEndElement()
                                End If
                                ' Restores the form's store so that the next row does not inherit
                                ' this row's store.
                                uctNarSkladStr = e.Argument(29)

                                writer.WriteStartElement("typ", "stockItem", Nothing)
                                If pozKodZas > -1 Then
                                    If Not DTData.Rows(row)(pozKodZas).Equals(String.Empty) Then
                                        writer.WriteStartElement("typ", "ids", Nothing)
                                        writer.WriteValue(DTData.Rows(row)(pozKodZas))
                                        writer.WriteEndElement()
                                    End If
                                End If

                                If pozEan > -1 Then
                                    If Not DTData.Rows(row)(pozEan).Equals(String.Empty) Then
                                        writer.WriteStartElement("typ", "EAN", Nothing)
                                        writer.WriteValue(DTData.Rows(row)(pozEan))
                                        writer.WriteEndElement()
                                    End If
                                End If

                                writer.WriteEndElement()

                                writer.WriteEndElement()
                            End If

                            ' Without a quantity column every item gets quantity 1, and with the
                            ' column an empty cell writes no quantity at all.
                            If pozMnozs > -1 Then
                                If Not DTData.Rows(row)(pozMnozs).Equals(String.Empty) Then
                                    writer.WriteStartElement("inv", "quantity", Nothing)
                                    writer.WriteValue(cis.DejCisloPohoda(DTData.Rows(row)(pozMnozs)))
                                    writer.WriteEndElement()
                                End If
                            Else
                                'k cene 1x
                                writer.WriteStartElement("inv", "quantity", Nothing)
                                writer.WriteValue("1")
                                writer.WriteEndElement()
                            End If

                            ' Without a unit column the unit "ks" is written, and an empty cell
                            ' writes no unit.
                            If pozMj > -1 Then
                                If Not DTData.Rows(row)(pozMj).Equals(String.Empty) Then
                                    writer.WriteStartElement("inv", "unit", Nothing)
                                    writer.WriteValue(DTData.Rows(row)(pozMj))
                                    writer.WriteEndElement()
                                End If
                            Else
                                writer.WriteStartElement("inv", "unit", Nothing)
                                writer.WriteValue("ks")
                                writer.WriteEndElement()
                            End If

                            If pozNazZas > -1 Then
                                If Not DTData.Rows(row)(pozNazZas).Equals(String.Empty) Then
                                    writer.WriteStartElement("inv", "text", Nothing)
                                    ' The item name is passed through GetSubstring with start 0
                                    ' and length 90 before it is written.
                                    Dim subStr As String = New StringWork().GetSubstring(DTData.Rows(row)(pozNazZas), 0, 90)
                                    writer.WriteValue(subStr)
                                    writer.WriteEndElement()
                                End If

                            End If

                            ' Only the first filled column among pozCelkem0, pozCelkem1,
                            ' pozCelkem2Sniz and pozCelkemPlne becomes the price, because jeCena
                            ' blocks the rest. A unit price is added whenever its column is
                            ' filled. homeCurrency is written even when no price goes into it.
                            Dim jeCena As Boolean = False
                            writer.WriteStartElement("inv", "homeCurrency", Nothing)
                            If pozCelkem0 > -1 Then
                                If Not DTData.Rows(row)(pozCelkem0).Equals(String.Empty) Then
                                    writer.WriteStartElement("typ", "price", Nothing)
                                    writer.WriteValue(cis.DejCisloPohoda(DTData.Rows(row)(pozCelkem0)))
                                    writer.WriteEndElement()
                                    jeCena = True
                                End If
                            End If
                            If pozCelkem1 > -1 Then
                                If Not DTData.Rows(row)(pozCelkem1).Equals(String.Empty) And Not jeCena Then
                                    writer.WriteStartElement("typ", "price", Nothing)
                                    writer.WriteValue(cis.DejCisloPohoda(DTData.Rows(row)(pozCelkem1)))
                                    writer.WriteEndElement()
                                    jeCena = True
                                End If
                            End If
                            If pozCelkem2Sniz > -1 Then
                                If Not DTData.Rows(row)(pozCelkem2Sniz).Equals(String.Empty) And Not jeCena Then
                                    writer.WriteStartElement("typ", "price", Nothing)
                                    writer.WriteValue(cis.DejCisloPohoda(DTData.Rows(row)(pozCelkem2Sniz)))
                                    writer.WriteEndElement()
                                    jeCena = True
                                End If
                            End If
                            If pozCelkemPlne > -1 Then
                                If Not DTData.Rows(row)(pozCelkemPlne).Equals(String.Empty) And Not jeCena Then
                                    writer.WriteStartElement("typ", "price", Nothing)
                                    writer.WriteValue(cis.DejCisloPohoda(DTData.Rows(row)(pozCelkemPlne)))
                                    writer.WriteEndElement()
                                    jeCena = True
                                End If
                            End If

                            If pozCenaZaMj > -1 Then
                                If Not DTData.Rows(row)(pozCenaZaMj).Equals(String.Empty) Then
                                    writer.WriteStartElement("typ", "unitPrice", Nothing)
                                    writer.WriteValue(cis.DejCisloPohoda(DTData.Rows(row)(pozCenaZaMj)))
                                    writer.WriteEndElement()
                                    jeCena = True
                                End If
                            End If

                            ' Closes homeCurrency, which is written for every item even when it
                            ' holds no price.
                            writer.WriteEndElement()

                            ' Later checks overwrite earlier ones, so the rate follows the order
                            ' none, low, third, high with the last filled column winning, while
                            ' the price above takes the first filled one. With pozCelkem0 and
                            ' pozCelkemPlne both filled, the price comes from pozCelkem0 and rateVAT
                            ' is "high".
                            Dim sazba As String = ""
                            If pozCelkem0 > -1 Then
                                If Not DTData.Rows(row)(pozCelkem0).Equals(String.Empty) Then sazba = "none"
                            End If

                            If pozCelkem1 > -1 Then
                                If Not DTData.Rows(row)(pozCelkem1).Equals(String.Empty) Then sazba = "low"
                            End If

                            If pozCelkem2Sniz > -1 Then
                                If Not DTData.Rows(row)(pozCelkem2Sniz).Equals(String.Empty) Then sazba = "third"
                            End If

                            If pozCelkemPlne > -1 Then
                                If Not DTData.Rows(row)(pozCelkemPlne).Equals(String.Empty) Then sazba = "high"
                            End If

                            ' Only when no total column is filled does the rate come from column
                            ' pozDph, compared with the four texts from the form. If several texts
                            ' match, the last one wins.
                            If sazba = "" And pozDph > -1 AndAlso Not DTData.Rows(row)(pozDph).Equals(String.Empty) Then
                                If kodDph0 = DTData.Rows(row)(pozDph) Then sazba = "none"
                                If kodDph1 = DTData.Rows(row)(pozDph) Then sazba = "low"
                                If kodDph2 = DTData.Rows(row)(pozDph) Then sazba = "third"
                                If kodDphHigh = DTData.Rows(row)(pozDph) Then sazba = "high"
                            End If

                            ' When neither a total column nor the pozDph code gave a rate, the
                            ' item gets no rateVAT element.
                            If sazba <> "" Then
                                writer.WriteStartElement("inv", "rateVAT", Nothing)
                                writer.WriteValue(sazba)
                                writer.WriteEndElement()
                            End If

                            ' Closes invoiceItem.
                            writer.WriteEndElement()
                        End If
                    Next

                    ' Closes invoiceDetail after the last row of this document.
                    writer.WriteEndElement()

                    ' The rounding code from the form, if there is one, goes into invoiceSummary
                    ' as roundingDocument.
                    If Not zaokrouhleni.Equals("") Then
                        writer.WriteStartElement("inv", "invoiceSummary", Nothing)
                        writer.WriteStartElement("inv", "roundingDocument", Nothing)
                        writer.WriteValue(zaokrouhleni)
                        writer.WriteEndElement()
                        writer.WriteEndElement()
                    End If

                    ' Closes invoice and dataPackItem. WriteEndDocument then closes dataPack, and
                    ' Flush together with the end of the Using block completes the file before it
                    ' is sent.
                    writer.WriteEndElement()
                    writer.WriteEndElement()
                    writer.WriteEndDocument()
                    writer.Flush()
                End Using

                ' DejIni prepares for this document type and database, and VolejPohodu sends the
                ' file with the user's name and password. Trim drops the leading line break, so if
                ' the first call returns "" and the second returns "X", errString is "X".
                kontrXml.DejIni(typDokl, databaze)
                errString = (errString & vbCrLf & kontrXml.VolejPohodu(typDokl, cesPohoda, jmenoUziv, hesloUziv, False)).Trim()
            Next

            ' errString gathers the errors of every document.
            If errString <> "" Then
                MessageBox.Show("Import neproběhl: " & vbCrLf & errString, "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.Result = False
                Exit Sub
            End If
            e.Result = True

        Catch ex As Exception
            e.Result = False
            MessageBox.Show("Nahlášena chyba: " & ex.Message, "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork, whose Catch always sets a Boolean Result.
    ''' </summary>
    Private Sub BGW1_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BGW1.RunWorkerCompleted
        Progress.Close()
        ' Re-enables the main form that SaveDokl disabled, whatever the result.
        With My.Forms.Hlavni
            .Enabled = True
            .Activate()
        End With

        If e.Result Then
            MessageBox.Show("Odeslání dokladů dokončeno.", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("Odeslání dokladů neproběhlo správně", "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Returns the key of the first checked radio button in the order shown. When none is checked,
    ''' the result is an empty string, and the three maps above then give empty values.
    ''' </summary>
    Private Function GetTypDokl() As String
        Dim hl As Hlavni = My.Forms.Hlavni
        With hl
            If .RBFakV.Checked = True Then Return "fakV"
            If .RBFakP.Checked = True Then Return "fakP"

            If .RBVruboV.Checked = True Then Return "vrubV"

            If .RBZalFV.Checked = True Then Return "zalV"

            If .RBOstPohlV.Checked = True Then Return "pohlV"

            If .RBProformaFV.Checked = True Then Return "profV"

            If .RBOprDoklV.Checked = True Then Return "oprDV"

            If .RBPenaleV.Checked = True Then Return "penaleV"

            If .RBVruboP.Checked = True Then Return "vrubP"

            If .RBZalFP.Checked = True Then Return "zalP"

            If .RBZavazekP.Checked = True Then Return "zavP"

            If .RBProformaFP.Checked = True Then Return "profP"

            If .RBOprDoklP.Checked = True Then Return "oprDP"

        End With

        Return String.Empty
    End Function

    ''' <summary>
    ''' Scans the second dimension of the address array and pairs row 0 (id) with row 3 (ICO). An
    ''' entry is skipped when either of the two is Nothing.
    ''' </summary>
    Private Function GetAdrId(p2d) As List(Of RowIdIcoAdr)
        Dim adrList As New List(Of RowIdIcoAdr)
        For i = 0 To p2d.getlength(1) - 1
            If Not IsNothing(p2d(0, i)) And Not IsNothing(p2d(3, i)) Then
                Dim row As New RowIdIcoAdr(p2d(0, i), p2d(3, i))
                adrList.Add(row)
            End If
        Next
        Return adrList
    End Function

    ''' <summary>
    ''' Builds the argument list for DoWork. Every Add fills the next index, so inserting or
    ''' removing an Add shifts every later e.Argument read in DoWork.
    ''' </summary>
    Private Function GetParam(p2dAdr) As List(Of Object)
        If IsNothing(p2dAdr) Then p2dAdr = NactiAdrSkl.NactiAdresy("")
        Dim listAdrId As New List(Of RowIdIcoAdr)
        listAdrId = GetAdrId(p2dAdr)

        Dim listParam As New List(Of Object)
        With My.Forms.Hlavni
            Dim DTData As New DataTable

            ' An unbound grid is copied cell by cell into a new table with "" in place of DBNull,
            ' so the String.Empty checks in DoWork work on every cell.
            If IsNothing(.GVData.DataSource) Then
                For col As Integer = 0 To .GVData.Columns.Count - 1
                    DTData.Columns.Add(.GVData.Columns(col).Name)
                Next
                For row As Integer = 0 To .GVData.Rows.Count - 1
                    DTData.Rows.Add()
                    For col As Integer = 0 To .GVData.Columns.Count - 1
                        If IsDBNull(.GVData(col, row).Value) Then
                            DTData.Rows(row)(col) = ""
                        Else
                            DTData.Rows(row)(col) = .GVData(col, row).Value
                        End If
                    Next
                Next
            Else
                ' A bound grid passes its own DataSource, which must be a DataTable. Its DBNull
                ' cells stay DBNull.
                DTData = .GVData.DataSource
            End If

            listParam.Add(DTData)

            listParam.Add(.PathPohoda)  'ULOZENA CESTA K POHODE
            listParam.Add(.IcZak)       'ULOZENE ICO ZAKAZNIKA
            listParam.Add(.Database)    'ULOZENA DATABAZE
            listParam.Add(.NameUziv)    'ULOZENE JMENO UZIVATELE DO POHODY
            listParam.Add(.PassUziv)    'ULOZENE HESLO UZIVATELE DO POHODY

            ' Argument 6 is the last row index, not the row count.
            listParam.Add(.GVData.Rows.Count - 1)   'POCET RADKU DAT V DATAGRIDVIEW
            listParam.Add(GetTypDokl)        'TYP DOKLADU ciselnik
            ' Each spin value minus one becomes a zero-based column index, with -1 meaning unused.
            listParam.Add(.NUDKodZas.Value - 1)             'SLOUPSEC S KODEM ZASOBY 
            listParam.Add(.NUDEan.Value - 1)
            listParam.Add(.NUDNazZas.Value - 1)             'SLOUPSEC NAZEV ZBOZI
            listParam.Add(.NUDMnozs.Value - 1)              'SLOUPSEC MNOZSTVI
            listParam.Add(.NUDMj.Value - 1)                 'SLOUPSEC MERNE JEDNOTKY 
            listParam.Add(.NUDCelkem2Sniz.Value - 1)        'SLOUPSEC CELKEM SNIZENA SAZBA
            listParam.Add(.NUDCenaZaMj.Value - 1)
            listParam.Add(.ChBVynechRowBezMn.Checked)
            listParam.Add(.NUDCelkem0DPH.Value - 1)         'SLOUPSEC CELKEM ZA POVOLENE 0 % DPH
            listParam.Add(.NUDCelkem1Sniz.Value - 1)        'SLOUPSEC CELKEM 1 SNIZENA SAZBA
            listParam.Add(.NUDCelkemPlneDPH.Value - 1)      'SLOUPSEC CELKEM PLNE DPH
            ' Passed unchanged, because it is a count of rows to cut from the end and not a
            ' column.
            listParam.Add(.NUDCutRow.Value)
            listParam.Add(.NUDDokl.Value - 1)                  'SLOUPEC SO ZAKLADNIMI UDAJAMI DOKLADU
            listParam.Add(.TBDokl.Text)

            Dim poz As Integer = -1
            ' The item of the same text, else the first starting with it, or -1. The index is used
            ' directly on p2dAdr, so the combo items must be in the same order as the second
            ' dimension of p2dAdr.
            If Not .CBAdr.Text = "" Then poz = .CBAdr.FindStringExact(.CBAdr.Text)
            If poz = -1 And Not .CBAdr.Text = "" Then poz = .CBAdr.FindString(.CBAdr.Text)

            ' Argument 22 is the number of combo items.
            listParam.Add(.CBAdr.Items.Count)
            If .CBAdr.Items.Count > 0 And Not poz = -1 Then
                ' Arguments 23 to 28 are rows 0, 1, 2, 5, 4 and 3 of the chosen address column, in
                ' that order.
                listParam.Add(p2dAdr(0, poz)) 'id
                listParam.Add(p2dAdr(1, poz)) 'ul
                listParam.Add(p2dAdr(2, poz)) 'me
                listParam.Add(p2dAdr(5, poz)) 'ban 
                listParam.Add(p2dAdr(4, poz)) 'uc nar
                listParam.Add(p2dAdr(3, poz)) 'ifirmy
            Else
                ' Six empty strings keep every later index aligned when no address is chosen.
                listParam.Add("")
                listParam.Add("")
                listParam.Add("")
                listParam.Add("")
                listParam.Add("")
                listParam.Add("")
            End If

            listParam.Add(.CBSklad.Text)
            listParam.Add(.CBStred.Text)
            listParam.Add(.CBZak.Text)

            listParam.Add(.TBIntPoznamka.Text) 'vnitřní poznámka 
            listParam.Add(.NUDDph.Value - 1)
            listParam.Add(.TBDph0.Text)
            listParam.Add(.TBDph1.Text)
            listParam.Add(.TBDph2.Text)
            listParam.Add(.TBDphHigh.Text)

            listParam.Add(.CBFirma.Text)
            ' Argument 39 is always False.
            listParam.Add(False) 'vstupní faktura
            ' Argument 40, neniCsv, is True whenever the CSV option is not checked, and it makes
            ' DoWork read the headers from the data table.
            listParam.Add(.RBCsv.Checked = False) 'csv/mdb
            listParam.Add(.TBVybSou.Text)
            listParam.Add(.NUDOdRow.Value) 'citat od
            listParam.Add(.LHead.Text)
            listParam.Add(.ChBHead.Checked) ' Načítané z dat Excelu

            ' Arguments 45 to 53 become headItems in DoWork, and their order sets the meaning of
            ' each headItems index.
            listParam.Add(.NUDCisFak.Value - 1) 'Číslo faktury
            listParam.Add(.NUDVarSym.Value - 1) 'sloupec Var. sym.
            listParam.Add(.NUDDatVys.Value - 1) 'sloupec Datum vystavení
            listParam.Add(.NUDDatDuzp.Value - 1) 'sloupec Datum uskutečnění zdanitelného plnění
            listParam.Add(.NUDDatSplat.Value - 1) 'sloupec Datum splatnosti

            listParam.Add(.NUDText.Value - 1) 'sloupec Text
            listParam.Add(.NUDZpuUhr.Value - 1) 'sloupec zp. úhrady
            listParam.Add(.NUDStr.Value - 1) 'sloupec Středisko
            listParam.Add(.NUDZak.Value - 1) 'sloupec Zakázka

            listParam.Add(.TBDatum.Text) 'formát datumu do xml
            listParam.Add(.ChBCisDoklNeimport.Checked)

            listParam.Add(.CBZpusZaokr.Text) 'Způsob zaokrouhlení v Pohoda

            ' Argument 57 goes to DoWork as text and is turned back into a number there.
            listParam.Add(.NUDSkladCleneni.Value - 1)

            listParam.Add(.NUDIco.Value - 1) 'arg. sloupec ICO/DIC/ RC partnera
            listParam.Add(.ChBVynechRowBezKodu.Checked)

        End With

        Return listParam
    End Function

    ''' <summary>
    ''' Joins two cells with a space. For example, "Main" and "12" give "Main 12". When poz1 is -1,
    ''' the result is empty even if poz2 is set, and an empty or DBNull first cell gives only the
    ''' second cell's text.
    ''' </summary>
    Private Function SpojValue(table As DataTable, row As Integer, poz1 As Integer, poz2 As Integer) As String
        Dim value As String = String.Empty
        If poz1 > -1 Then
            If kontrXml.NotEmptyOrDbNull(table.Rows(row)(poz1)) Then value = table.Rows(row)(poz1)

            If poz2 > -1 Then
                If Not value.Equals(String.Empty) Then value &= " "
                value &= table.Rows(row)(poz2)
            End If

        End If
        Return value
    End Function

    ''' <summary>
    ''' Returns the cell's value as text, or "" when the column is -1 or the cell is empty or
    ''' DBNull.
    ''' </summary>
    Private Function GetValue(table As DataTable, row As Integer, item As Integer) As String
        If item > -1 Then
            If kontrXml.NotEmptyOrDbNull(table.Rows(row)(item)) Then
                Return table.Rows(row)(item)
            End If
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Starts a run from the UI thread. The parameters are read here, before the worker starts,
    ''' because DoWork reads no form controls and works only from its arguments.
    ''' </summary>
    Sub SaveDokl(p2dAdresa As Object)

        ' Hlavni is the default form instance, the same one that RunWorkerCompleted re-enables
        ' through My.Forms.Hlavni.
        Hlavni.Enabled = False
        With My.Forms.Hlavni

            Progress.ShowIn(ProgressBarStyle.Marquee, "Odesílám data", "Odeslání dat dokladů.", "", "")

            ' p2dAdresa may be Nothing, in which case GetParam loads the address table itself.
            Dim args() As Object = GetParam(p2dAdresa).ToArray

            BGW1.RunWorkerAsync(args)

        End With

    End Sub

End Class
