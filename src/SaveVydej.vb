' Turns the rows of the main form's grid into Pohoda dispatch-note XML and sends it from a
' background worker. SaveDokl runs on the UI thread. It copies the grid into a column-by-row
' string array, packs it with the form's column choices and settings into a 61-slot array, and
' starts BGW1. BGW1_DoWork writes one XML file for each header row (or one in all when headers are
' off) and hands each file to KontrolaXml. BGW1_RunWorkerCompleted then re-enables the main form
' and reports the overall outcome carried in e.Result.
Imports System.IO
Imports PJK
Public Class SaveVydej
    ''' <summary>
    ''' Raising RunWorkerAsync again while this worker is busy throws, which is why SaveDokl
    ''' disables the main form first.
    ''' </summary>
    Private WithEvents BGW1 As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' A single progress window is kept for the class's lifetime. It is shown by SaveDokl and
    ''' closed in BGW1_RunWorkerCompleted.
    ''' </summary>
    Dim Progress As New Progress
    ''' <summary>
    ''' Both helpers are used from DoWork on the worker thread: kontrXml for the send and cis for
    ''' number conversion.
    ''' </summary>
    Dim kontrXml As New PJK.KontrolaXml, cis As New PJK.Cisla

    ''' <summary>
    ''' The main form stays disabled until BGW1_RunWorkerCompleted re-enables it, so a second send
    ''' can't start while the worker is busy. p2dAdresa is indexed (field, address), and the address
    ''' is the CBAdr item of the same text, else the first that starts with it.
    ''' </summary>
    Public Sub SaveDokl(p2dAdresa)
        Hlavni.Enabled = False
        ' The marquee bar has no measurable progress. It stays up until the worker completes.
        Progress.ShowIn(ProgressBarStyle.Marquee, "Odeslání dat", "Odeslání dat dokladu.", "", "")
        Dim data As Object = Hlavni.GVData
        ' The array is indexed (column, row), the same order DoWork uses for data(col, i). DBNull
        ' cells become "", so the worker never sees DBNull and never reads the grid itself.
        Dim dat(data.Columns.Count - 1, data.rows.Count - 1) As String
        For k = 0 To data.rows.Count - 1
            For l = 0 To data.Columns.Count - 1
                If IsDBNull(data.item(l, k).value) Then
                    dat(l, k) = ""
                Else : dat(l, k) = data.item(l, k).value
                End If
            Next
        Next

        ' Each slot's position is a contract with the e.Argument(i) reads in BGW1_DoWork. Moving
        ' or adding a value means changing both places.
        Dim vstup(60) As Object, index As Integer = -1
        With Hlavni
            ' An exact text match is tried first, then the first item that begins with the typed
            ' text. An empty combo leaves index at -1.
            If .CBAdr.Text <> "" Then index = Hlavni.CBAdr.FindStringExact(Hlavni.CBAdr.Text)
            If index = -1 And .CBAdr.Text <> "" Then index = Hlavni.CBAdr.FindString(Hlavni.CBAdr.Text)
            vstup(0) = dat : vstup(1) = .PathPohoda : vstup(2) = .IcZak : vstup(3) = .Database
            ' This is the last row index, not a count. DoWork uses it as an inclusive loop bound.
            vstup(4) = .NameUziv : vstup(5) = .PassUziv : vstup(6) = Hlavni.GVData.Rows.Count - 1
            ' The numeric boxes hold 1-based column numbers, so subtracting 1 gives the array
            ' column. A value of 0 becomes -1, which DoWork treats as "column not used". For
            ' example, NUDKodZas = 3 reads column index 2.
            vstup(7) = "vydej" : vstup(8) = .NUDKodZas.Value - 1 : vstup(9) = .NUDEan.Value - 1 : vstup(10) = .NUDNazZas.Value - 1
            vstup(11) = .NUDMnozs.Value - 1 : vstup(12) = .NUDMj.Value - 1 : vstup(13) = .NUDCelkem2Sniz.Value - 1
            vstup(14) = .NUDCenaZaMj.Value - 1 : vstup(15) = .ChBVynechRowBezMn.Checked
            vstup(17) = .NUDCelkem0DPH.Value - 1 : vstup(18) = .NUDCelkem1Sniz.Value - 1
            ' NUDCutRow is passed without the -1 shift because it is a count of rows to trim from
            ' the end, not a column.
            vstup(19) = .NUDCelkemPlneDPH.Value - 1 : vstup(20) = .NUDCutRow.Value : vstup(21) = .NUDDokl.Value - 1 : vstup(22) = .TBDokl.Text
            vstup(24) = .CBAdr.Items.Count
            If .CBAdr.Items.Count > 0 And Not index = -1 Then
                ' The address fields are not copied in index order. Field 5 goes to slot 28, field
                ' 4 to slot 29 and field 3 to slot 30, matching the Psc, Druh and nazev reads in
                ' DoWork.
                vstup(25) = p2dAdresa(0, index) : vstup(26) = p2dAdresa(1, index) : vstup(27) = p2dAdresa(2, index) : vstup(28) = p2dAdresa(5, index)
                vstup(29) = p2dAdresa(4, index) : vstup(30) = p2dAdresa(3, index)
            Else : vstup(25) = "" : vstup(26) = "" : vstup(27) = "" : vstup(28) = "" : vstup(29) = "" : vstup(30) = ""
            End If
            vstup(31) = .CBSklad.Text : vstup(32) = .CBStred.Text : vstup(33) = .CBZak.Text : vstup(34) = .TBIntPoznamka.Text
            vstup(35) = .NUDDph.Value - 1 : vstup(36) = .TBDph0.Text : vstup(37) = .TBDph1.Text : vstup(38) = .TBDph2.Text : vstup(39) = .TBDphHigh.Text
            ' Slot 41 is always False. Slot 42 is True unless the CSV option is checked, and it
            ' switches DoWork to XML-sourced headers and document grouping.
            vstup(40) = .CBFirma.Text : vstup(41) = False : vstup(42) = Not (.RBCsv.Checked) : vstup(43) = .TBVybSou.Text : vstup(44) = .NUDOdRow.Value
            vstup(45) = .LHead.Text : vstup(46) = .ChBHead.Checked
            vstup(47) = .NUDCisFak.Value - 1 : vstup(48) = .NUDVarSym.Value - 1 : vstup(49) = .NUDDatVys.Value - 1 : vstup(50) = .NUDDatDuzp.Value - 1
            vstup(51) = .NUDDatSplat.Value - 1 : vstup(52) = .NUDText.Value - 1 : vstup(53) = .NUDZpuUhr.Value - 1 : vstup(54) = .NUDStr.Value - 1
            vstup(55) = .NUDZak.Value - 1 : vstup(56) = .TBDatum.Text : vstup(57) = .CBZpusZaokr.Text : vstup(58) = .NUDSkladCleneni.Value - 1
            vstup(59) = .NUDIco.Value - 1 : vstup(60) = .ChBVynechRowBezKodu.Checked
        End With
        ' The array becomes e.Argument in BGW1_DoWork, which runs on a thread-pool thread.
        BGW1.RunWorkerAsync(vstup)
    End Sub

    Private Sub BGW1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGW1.DoWork
        Try
            ' The result starts as True. If no document gets written, for example when the header
            ' list is empty, completion still reports success.
            e.Result = True
            Dim setXML As New Xml.XmlWriterSettings : setXML.Indent = True

            ' The slots are converted implicitly to the declared types. A slot of the wrong shape
            ' throws here and lands in the Catch below. The last declaration looks up the chosen
            ' firm through CisFirmyFunkce.
            Dim data As Object = e.Argument(0), pathFile As String = e.Argument(1), icFirm As String = e.Argument(2), dotazDB As String = e.Argument(3),
            dotazJmeno As String = e.Argument(4), dotazHeslo As String = e.Argument(5), maxRadku As Integer = e.Argument(6), typ As String = e.Argument(7),
            kodZasRow As Integer = e.Argument(8), eanZasRow As Integer = e.Argument(9), nazZasRow As Integer = e.Argument(10),
            mnozStavRow As Integer = e.Argument(11), mjRow As Integer = e.Argument(12), cenaSniz2Row As Integer = e.Argument(13),
            jcRow As Integer = e.Argument(14), vynechRowBezMn As Boolean = e.Argument(15), cenaBezDPHRow As String = e.Argument(17),
            cenaSnizRow As String = e.Argument(18), cenaVSRow As String = e.Argument(19), orezRadku As String = e.Argument(20),
            doklRow As Integer = e.Argument(21), doklTxt As String = e.Argument(22), jsouAdresy As Boolean = e.Argument(24) > 0,
            adresa As String = e.Argument(25), ulice As String = e.Argument(26), cisPop As String = e.Argument(27),
            Psc As String = e.Argument(28), Druh As String = e.Argument(29), nazev As String = e.Argument(30), sklad As String = e.Argument(31),
            stred As String = e.Argument(32), zakUkol As String = e.Argument(33), intPozn As String = e.Argument(34),
            dphRow As Integer = e.Argument(35), kodDph0 As String = e.Argument(36), kodDph1 As String = e.Argument(37),
            kodDph2 As String = e.Argument(38), kodDphHigh As String = e.Argument(39), firma As String = New CisFirmyFunkce().dejFirmu(e.Argument(40))

            ' The firm record is split on ";" and each non-empty part overrides the form value.
            ' For "A;B", icFirm becomes "A" and dotazDB becomes "B". For ";B", only the database
            ' changes.
            If Not firma.Equals("") Then
                Dim firmaData As String() = firma.Split(";"c)
                If firmaData.Length > 0 AndAlso Not firmaData(0).Equals("") Then icFirm = firmaData(0)
                If firmaData.Length > 1 AndAlso Not firmaData(1).Equals("") Then dotazDB = firmaData(1)
            End If

            Dim nahled As Boolean = e.Argument(41), xmlSoubor As Boolean = e.Argument(42), vybSoubor As String = e.Argument(43), start As Integer = e.Argument(44),
            headTxt As String = e.Argument(45), headBool As Boolean = e.Argument(46), headRow As New List(Of Integer)
            ' rowCisDokl is the column that groups data rows into documents. Both the start-row search
            ' and the loop exit below compare on it.
            Dim rowCisDokl As Integer = e.Argument(47) : headRow.Add(rowCisDokl)
            ' headRow collects the header column indexes in a fixed order, starting with the
            ' document-number column, and is passed to GetHeadXml together with rowCisDokl.
            Dim rowVarSym As Integer = e.Argument(48) : headRow.Add(rowVarSym)
            Dim rowDatVys As Integer = e.Argument(49) : headRow.Add(rowDatVys)
            Dim rowDatObj As Integer = e.Argument(50) : headRow.Add(rowDatObj)
            Dim rowDatSplat As Integer = e.Argument(51) : headRow.Add(rowDatSplat)
            Dim rowText As Integer = e.Argument(52) : headRow.Add(rowText)
            Dim rowZpuUhr As Integer = e.Argument(53) : headRow.Add(rowZpuUhr)
            Dim rowStred As Integer = e.Argument(54) : headRow.Add(rowStred)
            Dim rowZak As Integer = e.Argument(55) : headRow.Add(rowZak)
            Dim formatDatum As String = e.Argument(56), zaokr As String = e.Argument(57), skladCeln As String = e.Argument(58),
            rowICO As Integer = e.Argument(59), vynechRowBezKodu As Boolean = e.Argument(60)

            Dim zapis As String

            Dim LoadFile As New LoadFile()
            ' An empty rounding text means no vydejkaSummary element is written for any document.
            Dim zaokrTxt As String = LoadFile.GetZaokrouhleni(zaokr)

            Dim dataHead As New List(Of List(Of String))
            ' With an XML source, the list is replaced by the one GetHeadXml builds, so a header
            ' loaded from headTxt is dropped.
            If Not headTxt.Equals(String.Empty) Then dataHead.Add(LoadFile.GetHead(headTxt))
            If xmlSoubor Then dataHead = LoadFile.GetHeadXml(data, headRow, rowCisDokl)
            Dim datum As New DateWork
            ' Today's date is built as year-month-day with two-digit month and day, so a month of
            ' 3 becomes "03". It is the fallback for the document date.
            Dim todayDatum As String = Date.Now.Year & "-" & Date.Now.Month.ToString("D2") & "-" & Date.Now.Day.ToString("D2")
            ' Each header row yields one document. With headers off, exactly one pass runs with n
            ' = 0. With headers on and an empty list, the bound is -1, so the loop does not run.
            Dim maxRadkuHead As Integer = dataHead.Count - 1
            If headBool = False Then maxRadkuHead = 0

            ' Each pass writes, closes and sends one complete dataPack before the next pass
            ' begins.
            For n As Integer = 0 To maxRadkuHead
                If Not IsNothing(data) Then
                    ' Every pass writes to the same path, the working directory's xml subfolder
                    ' plus typ + ".xml", so each document overwrites the previous one. If that
                    ' folder is absent, Create throws and the Catch ends the whole run.
                    Using writer As Xml.XmlWriter = Xml.XmlWriter.Create(Directory.GetCurrentDirectory & "\xml\" & typ & ".xml", setXML)
                        writer.WriteStartDocument()
                        ' The root element declares the dat, typ and vyd prefixes up front, so the
                        ' nested elements below can be written by prefix with a Nothing namespace.
                        writer.WriteStartElement("dat", "dataPack", "http://www.stormware.cz/schema/version_2/data.xsd")
                        writer.WriteAttributeString("xmlns", "typ", Nothing, "http://www.stormware.cz/schema/version_2/type.xsd")
                        writer.WriteAttributeString("xmlns", "vyd", Nothing, "http://www.stormware.cz/schema/version_2/vydejka.xsd")
                        writer.WriteAttributeString("xmlns", "dat", Nothing, "http://www.stormware.cz/schema/version_2/data.xsd")
                        writer.WriteAttributeString("note", "Import výdejky draraLio")
                        writer.WriteAttributeString("version", "2.0")
                        writer.WriteAttributeString("application", "Import dokladu")
                        writer.WriteAttributeString("ico", icFirm)
                        ' The pack and item ids count from 1, so the first pass writes "vyd1" and
                        ' "VYD1".
                        writer.WriteAttributeString("id", "vyd" & n + 1)

                        writer.WriteStartElement("dat", "dataPackItem", Nothing)
                        writer.WriteAttributeString("version", "2.0")
                        writer.WriteAttributeString("id", "VYD" & n + 1)
                        writer.WriteStartElement("vyd", "vydejka", Nothing)
                        writer.WriteAttributeString("version", "2.0")

                        writer.WriteStartElement("vyd", "vydejkaHeader", Nothing)
                        '---Datum uskutečnění zasilatele=========
                        Dim datumDokl As String = ""
                        ' The document date comes from header column rowDatVys. When that column is
                        ' missing or yields "", today's date is used.
                        If headBool AndAlso (rowDatVys > -1 And dataHead(n).Count > rowDatVys) Then _
                            datumDokl = datum.DejDatum(dataHead(n)(rowDatVys), formatDatum, "-", "rmd")
                        If datumDokl.Equals(String.Empty) Then datumDokl = todayDatum
                        writer.WriteStartElement("vyd", "date", Nothing)
                        writer.WriteValue(datumDokl)
                        writer.WriteEndElement()

                        '----- Datum objednávky zasilatele ==========================
                        If headBool AndAlso rowDatObj > 0 AndAlso dataHead(n).Count > rowDatObj AndAlso Not dataHead(n)(rowDatObj).Equals(String.Empty) Then
                            ' Unlike the other header columns, this one requires rowDatObj > 0, so the
                            ' first column is never read as the order date.
                            datumDokl = datum.DejDatum(dataHead(n)(rowDatObj), formatDatum, "-", "rmd")
                            If Not datumDokl.Equals(String.Empty) Then
                                writer.WriteStartElement("vyd", "dateOrder", Nothing)
                                writer.WriteValue(datumDokl)
                                writer.WriteEndElement()
                            End If
                        End If

                        '--- Název objednávky dokladu
                        Dim cisObj As String = String.Empty
                        ' The document text comes from the header's text column. When headers are
                        ' off, the column is absent or the cell is empty, the fixed default text
                        ' is used.
                        If headBool AndAlso (rowText > -1 And dataHead(n).Count > rowText) Then _
                            cisObj = dataHead(n)(rowText)
                        If cisObj.Equals(String.Empty) Then cisObj = "Výdejka - import dokladu"
                        writer.WriteStartElement("vyd", "text", Nothing)
                        writer.WriteValue(cisObj)
                        writer.WriteEndElement()

                        Dim newPartner As String = True
                        ' An ICO header column takes precedence over the combo address. Even an
                        ' empty ICO cell writes a linked address element and suppresses the
                        ' address id below.
                        If headBool AndAlso (rowICO > -1 And dataHead(n).Count > rowICO) Then
                            writer.WriteStartElement("vyd", "partnerIdentity", Nothing)
                            writer.WriteStartElement("typ", "address", Nothing)
                            writer.WriteAttributeString("linkToAddress", "true")
                            writer.WriteStartElement("typ", "ico", Nothing)
                            writer.WriteValue(dataHead(n)(rowICO))
                            writer.WriteEndElement() 'konec ico
                            writer.WriteEndElement() 'konec adresy
                            writer.WriteEndElement() 'konec partnerIdentity
                            newPartner = False
                        End If
                        ' The address id is used only when no ICO identity was written and an
                        ' address was matched in SaveDokl.
                        If adresa <> "" And newPartner Then
                            writer.WriteStartElement("vyd", "partnerIdentity", Nothing)
                            writer.WriteStartElement("typ", "id", Nothing)
                            writer.WriteValue(adresa)
                            writer.WriteEndElement() 'konec id
                            writer.WriteEndElement() 'konec partnerIdentity
                        End If
                        Dim contract As String = ""
                        If Not zakUkol.Equals(String.Empty) Then contract = zakUkol
                        ' A header contract column overrides the combo value even when its cell is
                        ' empty. In that case contract is "" and no contract element is written.
                        If headBool AndAlso (rowZak > -1 And dataHead(n).Count > rowZak) Then contract = dataHead(n)(rowZak)
                        If contract <> "" Then
                            writer.WriteStartElement("vyd", "contract", Nothing)
                            writer.WriteStartElement("typ", "ids", Nothing)
                            writer.WriteValue(contract)
                            writer.WriteEndElement() 'konec ids
                            writer.WriteEndElement() 'konec zak
                        End If
                        Dim centre As String = ""
                        If Not stred.Equals(String.Empty) Then centre = stred
                        ' The same override rule applies to the centre: a present but empty header
                        ' cell blanks the combo value.
                        If headBool AndAlso (rowStred > -1 And dataHead(n).Count > rowStred) Then centre = dataHead(n)(rowStred)
                        If centre <> "" Then
                            writer.WriteStartElement("vyd", "centre", Nothing)
                            writer.WriteStartElement("typ", "ids", Nothing)
                            writer.WriteValue(centre)
                            writer.WriteEndElement() 'konec ids
                            writer.WriteEndElement() 'konec centre
                        End If

                        ' An intNote is always written. An empty note field is replaced by the
                        ' fixed import text.
                        If intPozn <> "" Then
                            writer.WriteStartElement("vyd", "intNote", Nothing)
                            writer.WriteValue(intPozn)
                            writer.WriteEndElement()
                        Else
                            writer.WriteStartElement("vyd", "intNote", Nothing)
                            writer.WriteValue("Načteno importem dokladů draraLio")
                            writer.WriteEndElement()
                        End If
                        writer.WriteEndElement() 'konec vydejkaHeader

                        writer.WriteStartElement("vyd", "vydejkaDetail", Nothing)

                        Dim startRow As Integer = 0
                        ' With several headers, a document starts at the first row whose rowCisDokl
                        ' value equals its header's rowCisDokl value. If no row matches, it starts at
                        ' row 0.
                        If dataHead.Count > 1 Then
                            ' GetLength(1) is the row count of the (column, row) array, so j walks
                            ' the rows of the document-number column.
                            For j = 0 To data.GetLength(1) - 1
                                If dataHead(n)(rowCisDokl).ToString.Equals(data(rowCisDokl, j).ToString) Then
                                    startRow = j
                                    Exit For
                                End If
                            Next
                        End If

                        ' Trimming applies only on the last pass. For example, 10 rows give
                        ' maxRadku 9, and with orezRadku 2 the last document stops at row 7.
                        If n = maxRadkuHead And orezRadku > 0 Then
                            maxRadku = maxRadku - orezRadku
                        End If

                        For i = startRow To maxRadku
                            ' In XML grouping mode the item loop ends at the first row whose
                            ' document number is filled and differs from the header's. Empty cells
                            ' still count as the current document. For header "V1" and rows "V1",
                            ' "", "V2", rows 0 and 1 are written and the loop stops at row 2.
                            If headBool And xmlSoubor AndAlso rowCisDokl > -1 AndAlso Not (data(rowCisDokl, i).Equals(String.Empty) _
                                    Or dataHead(n)(rowCisDokl).ToString.Equals(data(rowCisDokl, i).ToString)) Then Exit For
                            Dim zapsatRadek As Boolean = True
                            ' When a document-filter column is set, only rows whose cell equals
                            ' the form's document text become items.
                            If doklRow > -1 AndAlso doklTxt <> data(doklRow, i) Then zapsatRadek = False
                            Dim maMnozstvi As Boolean = True
                            ' With "skip rows without quantity" on, a row is dropped when its
                            ' quantity is empty or parses to zero or less. For example, "0" or
                            ' "-2" drops the row.
                            If vynechRowBezMn AndAlso mnozStavRow > -1 Then
                                If data(mnozStavRow, i) = "" Then maMnozstvi = False
                                If cis.DejCisloVypocet(data(mnozStavRow, i)) <= 0 Then maMnozstvi = False
                            End If
                            ' A row is dropped for an empty stock code only when a code column is
                            ' set and the skip-without-code option is on.
                            If kodZasRow > -1 AndAlso (data(kodZasRow, i).Equals(String.Empty) And vynechRowBezKodu) Then zapsatRadek = False
                            If zapsatRadek And maMnozstvi Then
                                writer.WriteStartElement("vyd", "vydejkaItem", Nothing)
                                ' The stock reference is written only when a code or EAN column is
                                ' chosen. Without either, the item carries just quantity, unit,
                                ' text and prices.
                                If kodZasRow > -1 Or eanZasRow > -1 Then
                                    writer.WriteStartElement("vyd", "stockItem", Nothing)

                                    ' When a store-split column is set, that cell is mapped
                                    ' through DejSklad and replaces the combo store for this row
                                    ' only.
                                    If CDbl(skladCeln) > -1 Then sklad = LoadFile.DejSklad(data(skladCeln, i))
                                    If sklad <> "" Then
                                        writer.WriteStartElement("typ", "store", Nothing)
                                        writer.WriteStartElement("typ", "ids", Nothing)
                                        writer.WriteValue(sklad)
                                        writer.WriteEndElement() 'konec ids
                                        writer.WriteEndElement() 'konec store sklad
                                    End If

                                    ' This restores the combo store so the next row starts from it
                                    ' rather than from this row's mapped value.
                                    sklad = e.Argument(31)
                                    writer.WriteStartElement("typ", "stockItem", Nothing)
                                    If kodZasRow > -1 Then
                                        If data(kodZasRow, i) <> "" Then
                                            writer.WriteStartElement("typ", "ids", Nothing)
                                            writer.WriteValue(data(kodZasRow, i))
                                            writer.WriteEndElement() 'konec ids
                                        End If
                                    End If

                                    If eanZasRow > -1 Then
                                        If data(eanZasRow, i) <> "" Then
                                            writer.WriteStartElement("typ", "EAN", Nothing)
                                            writer.WriteValue(data(eanZasRow, i))
                                            writer.WriteEndElement() 'konec EAN
                                        End If
                                    End If
                                    writer.WriteEndElement() 'konec stockItem

                                    writer.WriteEndElement() 'konec StockItem
                                End If

                                ' A quantity column with an empty cell writes no quantity. With no
                                ' column chosen, every item gets quantity 1.
                                If mnozStavRow > -1 Then
                                    If data(mnozStavRow, i) <> "" Then
                                        writer.WriteStartElement("vyd", "quantity", Nothing)
                                        writer.WriteValue(cis.DejCisloPohoda(data(mnozStavRow, i)))
                                        writer.WriteEndElement()
                                    End If
                                Else
                                    writer.WriteStartElement("vyd", "quantity", Nothing)
                                    writer.WriteValue("1")
                                    writer.WriteEndElement()
                                End If
                                ' The unit follows the same rule: an empty cell writes nothing,
                                ' and no column at all writes "ks".
                                If mjRow > -1 Then
                                    If data(mjRow, i) <> "" Then
                                        writer.WriteStartElement("vyd", "unit", Nothing)
                                        writer.WriteValue(data(mjRow, i))
                                        writer.WriteEndElement()
                                    End If
                                Else
                                    writer.WriteStartElement("vyd", "unit", Nothing)
                                    writer.WriteValue("ks")
                                    writer.WriteEndElement()
                                End If

                                ' The item name goes through StringWork.GetSubstring with the
                                ' arguments 0 and 90 before it is written.
                                If nazZasRow > -1 Then
                                    If data(nazZasRow, i) <> "" Then
                                        writer.WriteStartElement("vyd", "text", Nothing)
                                        Dim nazevZaz As String = New StringWork().GetSubstring(data(nazZasRow, i), 0, 90)
                                        writer.WriteValue(nazevZaz)
                                        writer.WriteEndElement() 'konec nazev
                                    End If
                                End If

                                ' Only the first filled price column is written, in the order
                                ' zero-VAT, reduced, second reduced, high. unitPrice is added whenever its
                                ' column is filled. homeCurrency is written even when empty.
                                Dim homeCurrencyC As Boolean = False
                                writer.WriteStartElement("vyd", "homeCurrency", Nothing)
                                If CDbl(cenaBezDPHRow) > -1 AndAlso data(cenaBezDPHRow, i) <> "" Then
                                    writer.WriteStartElement("typ", "price", Nothing)
                                    writer.WriteValue(cis.DejCisloPohoda(data(cenaBezDPHRow, i)))
                                    writer.WriteEndElement()
                                    homeCurrencyC = True
                                End If
                                If CDbl(cenaSnizRow) > -1 AndAlso (data(cenaSnizRow, i) <> "" And homeCurrencyC = False) Then
                                    writer.WriteStartElement("typ", "price", Nothing)
                                    writer.WriteValue(cis.DejCisloPohoda(data(cenaSnizRow, i)))
                                    writer.WriteEndElement()
                                    homeCurrencyC = True
                                End If
                                If cenaSniz2Row > -1 AndAlso (data(cenaSniz2Row, i) <> "" And homeCurrencyC = False) Then
                                    writer.WriteStartElement("typ", "price", Nothing)
                                    writer.WriteValue(cis.DejCisloPohoda(data(cenaSniz2Row, i)))
                                    writer.WriteEndElement()
                                    homeCurrencyC = True
                                End If
                                If CDbl(cenaVSRow) > -1 AndAlso (data(cenaVSRow, i) <> "" And homeCurrencyC = False) Then
                                    writer.WriteStartElement("typ", "price", Nothing)
                                    writer.WriteValue(cis.DejCisloPohoda(data(cenaVSRow, i)))
                                    writer.WriteEndElement()
                                    homeCurrencyC = True
                                End If
                                If jcRow > -1 AndAlso data(jcRow, i) <> "" Then
                                    writer.WriteStartElement("typ", "unitPrice", Nothing)
                                    writer.WriteValue(cis.DejCisloPohoda(data(jcRow, i)))
                                    writer.WriteEndElement()
                                    homeCurrencyC = True
                                End If
                                writer.WriteEndElement() 'konec hodnoty

                                ' The checks run in order and each later match overwrites rate.
                                ' The VAT rate therefore favours high, then third, then low, then
                                ' none, the reverse of the price choice above. A row with both the
                                ' zero-VAT and the high column filled takes its price from the
                                ' zero-VAT column but gets rateVAT "high".
                                Dim rate As String = ""
                                If CDbl(cenaBezDPHRow) > -1 AndAlso data(cenaBezDPHRow, i) <> "" Then rate = "none"
                                If CDbl(cenaSnizRow) > -1 AndAlso data(cenaSnizRow, i) <> "" Then rate = "low"
                                If cenaSniz2Row > -1 AndAlso data(cenaSniz2Row, i) <> "" Then rate = "third"
                                If CDbl(cenaVSRow) > -1 AndAlso data(cenaVSRow, i) <> "" Then rate = "high"

                                ' The VAT-code column is consulted only when no price column is
                                ' filled. The cell is compared with the four configured codes, and
                                ' the last match wins. With no match, no rateVAT is written.
                                If rate = "" And dphRow > -1 AndAlso data(dphRow, i) <> "" Then
                                    If kodDph0 = data(dphRow, i) Then rate = "none"
                                    If kodDph1 = data(dphRow, i) Then rate = "low"
                                    If kodDph2 = data(dphRow, i) Then rate = "third"
                                    If kodDphHigh = data(dphRow, i) Then rate = "high"
                                End If

                                If rate <> "" Then
                                    writer.WriteStartElement("vyd", "rateVAT", Nothing)
                                    writer.WriteValue(rate)
                                    writer.WriteEndElement()
                                End If

                                writer.WriteEndElement() 'konec Polozek
                            End If
                        Next
                        writer.WriteEndElement() 'konec Detail
                        ' The rounding text comes from GetZaokrouhleni and is written as the
                        ' document's only summary value.
                        If Not zaokrTxt.Equals("") Then
                            writer.WriteStartElement("vyd", "vydejkaSummary", Nothing)
                            writer.WriteStartElement("vyd", "roundingDocument", Nothing)
                            writer.WriteValue(zaokrTxt)
                            writer.WriteEndElement()
                            writer.WriteEndElement() 'konec Sumary
                        End If

                        writer.WriteEndElement() 'konec vydejka

                        writer.WriteEndElement() 'konec dataPackItem

                        writer.WriteEndDocument()
                        writer.Flush()
                    End Using
                    ' The send happens after End Using has flushed and closed the file. DejIni is
                    ' called with the firm's database before VolejPohodu, and a non-empty return
                    ' from VolejPohodu is taken as the error text.
                    kontrXml.DejIni(typ, dotazDB)
                    zapis = kontrXml.VolejPohodu(typ, pathFile, dotazJmeno, dotazHeslo, False)

                    ' The reply is checked only while e.Result is still True. After the first
                    ' failure, later documents are still written and sent, but their replies are
                    ' not shown.
                    If e.Result Then
                        If Not zapis = "" Then
                            MessageBox.Show("Import neproběhl: " & vbNewLine & zapis, "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            e.Result = False
                        Else : e.Result = True
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ' Any exception stops the remaining passes and marks the run as failed, so the
            ' completion handler reports an error.
            e.Result = False
            MessageBox.Show("Nahlášena chyba: " & ex.Message, "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BGW1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW1.RunWorkerCompleted
        ' This handler runs after DoWork ends and closes the progress window opened by SaveDokl.
        ' Re-enabling the main form is what allows the next send.
        Progress.Close()
        Hlavni.Enabled = True : Hlavni.Activate()
        ' e.Result holds the Boolean set in DoWork. It is False if any checked send returned text
        ' or an exception was caught.
        If e.Result Then
            MessageBox.Show("Odeslání dokladu dokončeno.", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("Odeslání dokladu neproběhlo správně", "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
End Class
