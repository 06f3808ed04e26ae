' Builds stock receipt documents as XML from a table of imported rows and passes each file to
' kontrXml to be imported. SaveDokl runs on the UI thread. It disables the main form Hlavni,
' copies the grid into a string array indexed (column, row), and packs that array with the form
' settings into a 61-slot Param array. RunWorkerAsync hands Param to BGW1. BGW1_DoWork reads the
' slots by position and builds one document per header entry when header rows are used, otherwise
' a single document. Each document is written to xml\<pTypDokl>.xml under the current directory
' and sent before the next one overwrites that file. BGW1_RunWorkerCompleted closes the progress
' window, re-enables Hlavni and reports the Boolean e.Result.
Imports System.Xml

Public Class SavePrijem


    ''' <summary>
    ''' WithEvents wires BGW1 to the DoWork and RunWorkerCompleted handlers below, so XML building
    ''' and sending run off the UI thread.
    ''' </summary>
    Private WithEvents BGW1 As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Progress is shown by SaveDokl and closed in BGW1_RunWorkerCompleted, so it stays open for
    ''' the whole background run.
    ''' </summary>
    Private Progress As New PJK.Progress

    ''' <summary>
    ''' kontrXml is used after every written file: DejIni and then VolejPohodu, whose returned text
    ''' decides success for that document.
    ''' </summary>
    Private kontrXml As New PJK.KontrolaXml
    ''' <summary>
    ''' cis converts cell text with DejCisloVypocet, for the quantity test, and with DejCisloPohoda,
    ''' for values written to the XML.
    ''' </summary>
    Private cis As New PJK.Cisla

    ''' <summary>
    ''' Runs on the worker thread. It unpacks e.Argument, resolves the header entries, then for each
    ''' entry writes the XML file and sends it. e.Result starts True and becomes False on the first
    ''' failed import or on any exception.
    ''' </summary>
    Private Sub BGW1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGW1.DoWork
        Try
            e.Result = True

            Dim setting As XmlWriterSettings = New XmlWriterSettings() With {
            .Indent = True
            }

            ' e.Argument is the Param array built in SaveDokl, so every index here must match the
            ' slot SaveDokl fills. Column values arrive 0-based, with -1 meaning the column is not
            ' used.
            Dim p2dData As Object = e.Argument(0)
            Dim pCestaPohoda As String = e.Argument(1)
            Dim pIcoZak As String = e.Argument(2)
            Dim pDataBaze As String = e.Argument(3)
            Dim pNameUziv As String = e.Argument(4)
            Dim pPassUziv As String = e.Argument(5)
            Dim pPosledniRadek As Integer = e.Argument(6)
            Dim pTypDokl As String = e.Argument(7)
            Dim pSloupKodSkl As Integer = e.Argument(8)
            Dim pSloupEan As Integer = e.Argument(9)
            Dim pSloupNazev As Integer = e.Argument(10)
            Dim pSloupMnozstvi As Integer = e.Argument(11)
            Dim pSloupMj As Integer = e.Argument(12)
            Dim pSloupCelkem2Sniz As Integer = e.Argument(13)
            Dim pSloupCenaZaMj As Integer = e.Argument(14)
            Dim pVynechRadkySMnul As Boolean = e.Argument(15)

            Dim pSloupCelkemDph0 As String = e.Argument(17)
            Dim pSloupCelkem1Sniz As String = e.Argument(18)
            Dim pSloupCelkemPlneDph As String = e.Argument(19)
            Dim pRadekZapatiDok As String = e.Argument(20)
            Dim pSloupDokl As Integer = e.Argument(21)
            Dim pVybDokl As String = e.Argument(22)

            Dim pJeAdresa As Boolean = e.Argument(24) > 0
            Dim pFirmaId As String = e.Argument(25)
            Dim pFirmaNazev As String = e.Argument(26)
            Dim pFirmaMesto As String = e.Argument(27)
            Dim pFirmaPsc As String = e.Argument(28)
            Dim pFirmaUlice As String = e.Argument(29)
            Dim pFirmaIco As String = e.Argument(30)

            Dim pSklad As String = e.Argument(31)
            Dim pStr As String = e.Argument(32)
            Dim pZak As String = e.Argument(33)
            Dim pIntPoznamka As String = e.Argument(34)
            Dim pSloupDph As Integer = e.Argument(35)
            Dim pKodDph0 As String = e.Argument(36)
            Dim pKodDph1Sniz As String = e.Argument(37)
            Dim pKodDph2Sniz As String = e.Argument(38)
            Dim pKodDphPlne As String = e.Argument(39)

            ' dejFirmu gets the company combo text. Its result is read as semicolon-separated
            ' parts, and only non-empty parts override the form values.
            Dim pFirma As String = New PJK.CisFirmyFunkce().dejFirmu(CStr(e.Argument(40)))

            If pFirma.Equals("") = False Then
                ' Example: the text "X;Y" sets pIcoZak to "X" and pDataBaze to "Y". The text ";Y"
                ' keeps the form's pIcoZak and changes only pDataBaze.
                Dim pomPole() As String = pFirma.Split(";")

                If pomPole.Length > 0 Then
                    If pomPole(0).Equals("") = False Then
                        pIcoZak = pomPole(0)
                    End If
                End If

                If pomPole.Length > 1 Then
                    If pomPole(1).Equals("") = False Then
                        pDataBaze = pomPole(1)
                    End If
                End If
            End If

            Dim pSpravnaDph As Boolean = CType(e.Argument(41), Boolean)
            Dim pNeniCsv As Boolean = CType(e.Argument(42), Boolean)
            Dim pVybSoubor As String = CStr(e.Argument(43))
            Dim pOd2dRadku As Integer = CInt(e.Argument(44))
            Dim pHead As String = CStr(e.Argument(45))
            Dim pPrvniRadekJakoHead As Boolean = CBool(e.Argument(46))

            ' The nine header column indexes are added in a fixed order, and GetHeadXml receives
            ' them in that order.
            Dim p2DHead As New List(Of Integer)
            Dim pSloupCisDokl = CInt(e.Argument(47))
            p2DHead.Add(pSloupCisDokl)
            Dim pSloupVarSym = CInt(e.Argument(48))
            p2DHead.Add(pSloupVarSym)
            Dim pSloupDatVys = CInt(e.Argument(49))
            p2DHead.Add(pSloupDatVys)
            Dim pSloupDatDuzp = CInt(e.Argument(50))
            p2DHead.Add(pSloupDatDuzp)
            Dim pSloupDatSplat = CInt(e.Argument(51))
            p2DHead.Add(pSloupDatSplat)
            Dim pSloupText = CInt(e.Argument(52))
            p2DHead.Add(pSloupText)
            Dim pSloupZpuUhr = CInt(e.Argument(53))
            p2DHead.Add(pSloupZpuUhr)
            Dim pSloupStr = CInt(e.Argument(54))
            p2DHead.Add(pSloupStr)
            Dim pSloupZak = CInt(e.Argument(55))
            p2DHead.Add(pSloupZak)

            Dim pFormatDatum As String = CStr(e.Argument(56))
            Dim pZaokrDopocet As String = CStr(e.Argument(57))

            Dim pSloupSklCleneni As String = CStr(e.Argument(58))

            Dim pSloupIco As Integer = CType(e.Argument(59), Integer)

            Dim pVynechRowBezKodu As Boolean = CType(e.Argument(60), Boolean)

            Dim sldo As New PJK.LoadFile


            ' sZaokr is computed once for all documents. When it is non-empty, a rounding summary
            ' is appended to each document.
            Dim sZaokr As String = sldo.GetZaokrouhleni(pZaokrDopocet)


            Dim p2DHeadNazvy As New List(Of List(Of String))

            ' The header label text gives one header entry. For non-CSV input it is replaced below
            ' by entries that GetHeadXml derives from the data and the key column pSloupCisDokl.
            If Not pHead.Equals(String.Empty) Then
                p2DHeadNazvy.Add(sldo.GetHead(pHead))
            End If

            If pNeniCsv Then
                p2DHeadNazvy = sldo.GetHeadXml(p2dData, p2DHead, pSloupCisDokl)
            End If


            Dim sDatum As String
            Dim dw As New PJK.DateWork
            ' Today's date as year-month-day with two-digit month and day, so month 3 and day 5
            ' become 03 and 05. It is the fallback when no issue date is read from a header.
            sDatum = Date.Now.Year & "-" & Date.Now.Month.ToString("D2") & "-" & Date.Now.Day.ToString("D2")

            ' count is the last header index. With header rows off it is forced to 0, so the loop
            ' builds exactly one document from all rows.
            Dim count As Integer = p2DHeadNazvy.Count() - 1

            If pPrvniRadekJakoHead = False Then
                count = 0
            End If

            For i As Integer = 0 To count


                If Not IsNothing(p2dData) Then
                    ' Every iteration writes the same file name. The Using block must close the
                    ' file before kontrXml sends it, and the send must finish before the next
                    ' iteration overwrites it.
                    Using writer As XmlWriter = XmlWriter.Create(IO.Directory.GetCurrentDirectory & "\xml\" & pTypDokl & ".xml", setting)
                        writer.WriteStartDocument()


                        ' The root element declares the type, receipt and data namespace prefixes
                        ' used by all nested elements below.
                        writer.WriteStartElement("dat", "dataPack", "http://www.stormware.cz/schema/version_2/data.xsd")
                        writer.WriteAttributeString("xmlns", "typ", Nothing, "http://www.stormware.cz/schema/version_2/type.xsd")
                        writer.WriteAttributeString("xmlns", "pri", Nothing, "http://www.stormware.cz/schema/version_2/prijemka.xsd")
                        writer.WriteAttributeString("xmlns", "dat", Nothing, "http://www.stormware.cz/schema/version_2/data.xsd")
                        writer.WriteAttributeString("note", "Import příjemky draraLio")
                        writer.WriteAttributeString("version", "2.0")
                        writer.WriteAttributeString("application", "Import dokladu")
                        writer.WriteAttributeString("ico", pIcoZak)
                        ' The + binds before &, so i = 0 gives "pri1" and i = 1 gives "pri2". Each
                        ' pack and item id therefore counts documents from 1.
                        writer.WriteAttributeString("id", "pri" & i + 1)

                        writer.WriteStartElement("dat", "dataPackItem", Nothing)

                        writer.WriteAttributeString("version", "2.0")
                        writer.WriteAttributeString("id", "PRI" & i + 1)

                        writer.WriteStartElement("pri", "prijemka", Nothing)
                        writer.WriteAttributeString("version", "2.0")

                        writer.WriteStartElement("pri", "prijemkaHeader", Nothing)


                        'date
                        Dim vDatum = ""
                        ' The date comes from header column pSloupDatVys, converted by DejDatum with the
                        ' format typed in the form. An empty result falls back to today.
                        If pPrvniRadekJakoHead AndAlso (pSloupDatVys > -1 And p2DHeadNazvy(i).Count > pSloupDatVys) Then
                            vDatum = dw.DejDatum(p2DHeadNazvy(i)(pSloupDatVys), pFormatDatum, "-", "rmd")
                        End If

                        If vDatum.Equals(String.Empty) Then
                            vDatum = sDatum
                        End If

                        writer.WriteStartElement("pri", "date", Nothing)
                        writer.WriteValue(vDatum)
                        writer.WriteEndElement()

                        'popis
                        Dim vText = String.Empty
                        ' The header text column is used when header rows are on and the entry has
                        ' that column. An empty value falls back to the fixed description.
                        If pPrvniRadekJakoHead AndAlso (pSloupText > -1 And p2DHeadNazvy(i).Count > pSloupText) Then
                            vText = p2DHeadNazvy(i).Item(pSloupText)
                        End If

                        If vText.Equals(String.Empty) Then
                            vText = "Příjemka - import dokladu"
                        End If

                        writer.WriteStartElement("pri", "text", Nothing)
                        writer.WriteValue(vText)
                        writer.WriteEndElement()

                        'partner
                        Dim pChybiIco = True
                        ' A partner ICO from the header takes priority, and pChybiIco records that
                        ' it was written.
                        If pPrvniRadekJakoHead AndAlso (pSloupIco > -1 And p2DHeadNazvy(i).Count > pSloupIco) Then
                            writer.WriteStartElement("pri", "partnerIdentity", Nothing)

                            writer.WriteStartElement("typ", "address", Nothing)
                            writer.WriteAttributeString("linkToAddress", "true")

                            writer.WriteStartElement("typ", "ico", Nothing)
                            writer.WriteValue(p2DHeadNazvy(i).Item(pSloupIco))
                            writer.WriteEndElement()

                            writer.WriteEndElement()

                            writer.WriteEndElement()
                            pChybiIco = False
                        End If

                        ' Fallback partner: the id field of the address chosen in SaveDokl. It is
                        ' written only if no header ICO was written, so at most one
                        ' partnerIdentity element appears.
                        If pFirmaId <> "" And pChybiIco Then
                            writer.WriteStartElement("pri", "partnerIdentity", Nothing)

                            writer.WriteStartElement("typ", "id", Nothing)
                            writer.WriteValue(pFirmaId)
                            writer.WriteEndElement()

                            writer.WriteEndElement()
                        End If

                        'kod zakázky
                        Dim pCodeZak As String = ""


                        ' The form's contract text is the default. The header cell checked next
                        ' can replace it.
                        If pZak.Equals(String.Empty) = False Then
                            pCodeZak = pZak
                        End If

                        If pPrvniRadekJakoHead AndAlso (pSloupZak > -1 And p2DHeadNazvy(i).Count > pSloupZak) Then
                            ' A header cell in column pSloupZak replaces the contract chosen in the form
                            ' even when the cell is empty. In that case no contract element is
                            ' written.
                            pCodeZak = p2DHeadNazvy(i).Item(pSloupZak)
                        End If

                        If pCodeZak <> "" Then
                            writer.WriteStartElement("pri", "contract", Nothing)

                            writer.WriteStartElement("typ", "ids", Nothing)
                            writer.WriteValue(pCodeZak)
                            writer.WriteEndElement()

                            writer.WriteEndElement()
                        End If

                        'středisko
                        Dim pCodeStr As String = ""

                        ' The form's centre text is the default, taken from the centre combo in
                        ' SaveDokl.
                        If pStr.Equals(String.Empty) = False Then
                            pCodeStr = pStr
                        End If

                        If pPrvniRadekJakoHead AndAlso (pSloupStr > -1 And p2DHeadNazvy(i).Count > pSloupStr) Then
                            ' Same rule for the centre: the header cell in column pSloupStr wins over the
                            ' form value, including an empty cell.
                            pCodeStr = p2DHeadNazvy(i).Item(pSloupStr)
                        End If

                        If pCodeStr <> "" Then
                            writer.WriteStartElement("pri", "centre", Nothing)

                            writer.WriteStartElement("typ", "ids", Nothing)
                            writer.WriteValue(pCodeStr)
                            writer.WriteEndElement()

                            writer.WriteEndElement()
                        End If

                        ' An intNote element is written in every case: the form's internal note,
                        ' or a fixed text when the note is empty.
                        If pIntPoznamka <> "" Then
                            writer.WriteStartElement("pri", "intNote", Nothing)
                            writer.WriteValue(pIntPoznamka)
                            writer.WriteEndElement()
                        Else
                            writer.WriteStartElement("pri", "intNote", Nothing)
                            writer.WriteValue("Načteno importem dokladů draraLio")
                            writer.WriteEndElement()
                        End If


                        ' Closes prijemkaHeader. Item elements go into the separate prijemkaDetail
                        ' element opened next.
                        writer.WriteEndElement()

                        'detail
                        writer.WriteStartElement("pri", "prijemkaDetail", Nothing)

                        ' poc0 is the first row scanned for this document. It stays 0 when there
                        ' is at most one header entry.
                        Dim poc0 As Integer = 0
                        If p2DHeadNazvy.Count > 1 Then
                            For y = 0 To p2dData.GetLength(1) - 1
                                ' The data array is indexed (column, row). With more than one
                                ' header, the document starts at the first row whose column pSloupCisDokl
                                ' matches this header's key. Otherwise it starts at row 0.
                                If p2DHeadNazvy(i).Item(pSloupCisDokl).ToString.Equals(p2dData(pSloupCisDokl, y).ToString) Then

                                    poc0 = y
                                    Exit For

                                End If
                            Next
                        End If

                        ' Footer rows are cut only from the last document. pPosledniRadek is the last
                        ' row index and the loop below includes it. With 20 rows (index 19) and 2
                        ' footer rows, the last document stops at index 17.
                        If i = count And pRadekZapatiDok > 0 Then
                            pPosledniRadek = CInt(pPosledniRadek - pRadekZapatiDok)
                        End If

                        ' Rows are scanned from poc0 through pPosledniRadek inclusive. Only rows
                        ' passing both filters below produce a prijemkaItem.
                        For x = poc0 To pPosledniRadek
                            ' For non-CSV input with header rows, the scan stops at the first row
                            ' whose key cell is non-empty and differs from this header's key. Rows
                            ' with an empty key stay in the current document. Example: keys A, "",
                            ' B give header A rows 0 and 1.
                            If (pPrvniRadekJakoHead And pNeniCsv) AndAlso pSloupCisDokl > -1 AndAlso Not (p2dData(pSloupCisDokl, x).Equals(String.Empty) Or p2DHeadNazvy(i).Item(pSloupCisDokl).ToString.Equals(p2dData(pSloupCisDokl, x).ToString)) Then
                                Exit For
                            End If

                            Dim prepis0 = True

                            ' When a document column is set, only rows whose cell equals the text
                            ' typed in TBDokl are kept.
                            If pSloupDokl > -1 Then
                                If pVybDokl <> p2dData(pSloupDokl, x) Then
                                    prepis0 = False
                                End If
                            End If


                            Dim prepis1 As Boolean = True

                            ' When skipping rows without quantity is on, a row is dropped if its
                            ' quantity cell is empty or converts to 0 or less. A quantity of -2 or
                            ' 0 is dropped, 1 is kept.
                            If pVynechRadkySMnul AndAlso pSloupMnozstvi > -1 Then
                                If p2dData(pSloupMnozstvi, x) = "" Then
                                    prepis1 = False
                                End If
                                If CDbl(cis.DejCisloVypocet(p2dData(pSloupMnozstvi, x))) <= 0 Then
                                    prepis1 = False
                                End If
                            End If

                            If pSloupKodSkl > -1 Then
                                ' With the option ChBVynechRowBezKodu on, a row with an empty
                                ' stock code cell is dropped.
                                If p2dData(pSloupKodSkl, x).Equals(String.Empty) And pVynechRowBezKodu Then
                                    prepis0 = False
                                End If
                            End If

                            If prepis0 And prepis1 Then

                                writer.WriteStartElement("pri", "prijemkaItem", Nothing)

                                ' A stockItem element is written when either the code column or
                                ' the EAN column is set. Empty cells within it are skipped one by
                                ' one.
                                If pSloupKodSkl > -1 Or pSloupEan > -1 Then
                                    writer.WriteStartElement("pri", "stockItem", Nothing)

                                    If pSloupSklCleneni > -1 Then
                                        ' When a per-row store column is set, DejSklad maps that
                                        ' row's cell to the store id, and the result replaces the
                                        ' form's store for this row.
                                        pSklad = sldo.DejSklad(p2dData(pSloupSklCleneni, x))
                                    End If
                                    If pSklad <> "" Then
                                        writer.WriteStartElement("typ", "store", Nothing)
                                        writer.WriteStartElement("typ", "ids", Nothing)
                                        writer.WriteValue(pSklad)
                                        writer.WriteEndElement()
                                        writer.WriteEndElement()
                                    End If
                                    ' pSklad is reset to the form's store from the argument, so a
                                    ' store taken from one row does not carry over to later rows.
                                    pSklad = CStr(e.Argument(31))


                                    writer.WriteStartElement("typ", "stockItem", Nothing)
                                    If pSloupKodSkl > -1 Then
                                        If p2dData(pSloupKodSkl, x) <> "" Then
                                            writer.WriteStartElement("typ", "ids", Nothing)
                                            writer.WriteValue(p2dData(pSloupKodSkl, x))
                                            writer.WriteEndElement()
                                        End If
                                    End If
                                    If pSloupEan > -1 Then
                                        If p2dData(pSloupEan, x) <> "" Then
                                            writer.WriteStartElement("typ", "EAN", Nothing)
                                            writer.WriteValue(p2dData(pSloupEan, x))
                                            writer.WriteEndElement()
                                        End If
                                    End If

                                    writer.WriteEndElement()

                                    writer.WriteEndElement()

                                End If


                                ' With no quantity column the item gets quantity 1. With a column
                                ' set but an empty cell, no quantity element is written.
                                If pSloupMnozstvi > -1 Then
                                    If p2dData(pSloupMnozstvi, x) <> "" Then
                                        writer.WriteStartElement("pri", "quantity", Nothing)
                                        writer.WriteValue(cis.DejCisloPohoda(p2dData(pSloupMnozstvi, x)))
                                        writer.WriteEndElement()
                                    End If
                                Else
                                    writer.WriteStartElement("pri", "quantity", Nothing)
                                    writer.WriteValue("1")
                                    writer.WriteEndElement()
                                End If

                                ' The unit follows the same rule as quantity: the default "ks" is
                                ' used only when no unit column is set.
                                If pSloupMj > -1 Then
                                    If p2dData(pSloupMj, x) <> "" Then
                                        writer.WriteStartElement("pri", "unit", Nothing)
                                        writer.WriteValue(p2dData(pSloupMj, x))
                                        writer.WriteEndElement()
                                    End If
                                Else
                                    writer.WriteStartElement("pri", "unit", Nothing)
                                    writer.WriteValue("ks")
                                    writer.WriteEndElement()
                                End If

                                If pSloupNazev > -1 Then
                                    If p2dData(pSloupNazev, x) <> "" Then
                                        writer.WriteStartElement("pri", "text", Nothing)
                                        ' The item text is the name cell passed through
                                        ' GetSubstring with 0 and 90.
                                        Dim subs As String = New PJK.StringWork().GetSubstring(p2dData(pSloupNazev, x), 0, 90)

                                        writer.WriteValue(subs)
                                        writer.WriteEndElement()
                                    End If
                                End If


                                Dim prepsano As Boolean = False
                                writer.WriteStartElement("pri", "homeCurrency", Nothing)
                                ' Price comes from the first non-empty total column, in the order
                                ' none, first reduced, second reduced, full rate. prepsano blocks
                                ' the later columns once a price is written.
                                If pSloupCelkemDph0 > -1 Then
                                    If p2dData(pSloupCelkemDph0, x) <> "" Then
                                        writer.WriteStartElement("typ", "price", Nothing)
                                        writer.WriteValue(cis.DejCisloPohoda(p2dData(pSloupCelkemDph0, x)))
                                        writer.WriteEndElement()
                                        prepsano = True
                                    End If
                                End If

                                If pSloupCelkem1Sniz > -1 AndAlso (p2dData(pSloupCelkem1Sniz, x) <> "" And Not prepsano) Then
                                    writer.WriteStartElement("typ", "price", Nothing)
                                    writer.WriteValue(cis.DejCisloPohoda(p2dData(pSloupCelkem1Sniz, x)))
                                    writer.WriteEndElement()
                                    prepsano = True
                                End If

                                If pSloupCelkem2Sniz > -1 AndAlso (p2dData(pSloupCelkem2Sniz, x) <> "" And Not prepsano) Then
                                    writer.WriteStartElement("typ", "price", Nothing)
                                    writer.WriteValue(cis.DejCisloPohoda(p2dData(pSloupCelkem2Sniz, x)))
                                    writer.WriteEndElement()
                                    prepsano = True
                                End If

                                If pSloupCelkemPlneDph > -1 AndAlso (p2dData(pSloupCelkemPlneDph, x) <> "" And Not prepsano) Then
                                    writer.WriteStartElement("typ", "price", Nothing)
                                    writer.WriteValue(cis.DejCisloPohoda(p2dData(pSloupCelkemPlneDph, x)))
                                    writer.WriteEndElement()
                                    prepsano = True
                                End If

                                ' A unit price is written independently of the totals whenever its
                                ' column is set and the cell is non-empty.
                                If pSloupCenaZaMj > -1 Then
                                    If p2dData(pSloupCenaZaMj, x) <> "" Then
                                        writer.WriteStartElement("typ", "unitPrice", Nothing)
                                        writer.WriteValue(cis.DejCisloPohoda(p2dData(pSloupCenaZaMj, x)))
                                        writer.WriteEndElement()
                                        prepsano = True
                                    End If
                                End If

                                writer.WriteEndElement()

                                ' Unlike the price, the rate comes from the last non-empty total
                                ' column in the same order. If both the first reduced and the
                                ' full-rate cells are filled, the price uses the reduced cell and
                                ' the rate is "high".
                                Dim vSazbaDph As String = ""
                                If pSloupCelkemDph0 > -1 Then
                                    If p2dData(pSloupCelkemDph0, x) <> "" Then
                                        vSazbaDph = "none"
                                    End If
                                End If

                                If pSloupCelkem1Sniz > -1 Then
                                    If p2dData(pSloupCelkem1Sniz, x) <> "" Then
                                        vSazbaDph = "low"
                                    End If
                                End If

                                If pSloupCelkem2Sniz > -1 Then
                                    If p2dData(pSloupCelkem2Sniz, x) <> "" Then
                                        vSazbaDph = "third"
                                    End If
                                End If

                                If pSloupCelkemPlneDph > -1 Then
                                    If p2dData(pSloupCelkemPlneDph, x) <> "" Then
                                        vSazbaDph = "high"
                                    End If
                                End If

                                ' The VAT code column is consulted only when no total column gave
                                ' a rate. The cell is compared with the four codes typed in the
                                ' form; if several codes are equal, the last match, "high", wins.
                                If vSazbaDph = "" And pSloupDph > -1 AndAlso p2dData(pSloupDph, x) <> "" Then
                                    If pKodDph0 = p2dData(pSloupDph, x) Then
                                        vSazbaDph = "none"
                                    End If
                                    If pKodDph1Sniz = p2dData(pSloupDph, x) Then
                                        vSazbaDph = "low"
                                    End If
                                    If pKodDph2Sniz = p2dData(pSloupDph, x) Then
                                        vSazbaDph = "third"
                                    End If
                                    If pKodDphPlne = p2dData(pSloupDph, x) Then
                                        vSazbaDph = "high"
                                    End If
                                End If

                                ' When neither the totals nor the code give a rate, no rateVAT
                                ' element is written.
                                If vSazbaDph <> "" Then
                                    writer.WriteStartElement("pri", "rateVAT", Nothing)
                                    writer.WriteValue(vSazbaDph)
                                    writer.WriteEndElement()
                                End If

                                writer.WriteEndElement()

                            End If

                        Next

                        writer.WriteEndElement()


                        ' A summary element with the rounding value is written only when
                        ' GetZaokrouhleni returned text.
                        If sZaokr.Equals("") = False Then
                            writer.WriteStartElement("pri", "prijemkaSummary", Nothing)

                            writer.WriteStartElement("pri", "roundingDocument", Nothing)

                            writer.WriteValue(sZaokr)

                            writer.WriteEndElement()

                            writer.WriteEndElement()
                        End If


                        writer.WriteEndElement()

                        writer.WriteEndElement()

                        writer.WriteEndDocument()

                        writer.Flush()

                    End Using

                    ' DejIni gets the document type and the database, possibly replaced from the
                    ' company text. VolejPohodu then reads the written file, and a non-empty
                    ' return means the import failed.
                    kontrXml.DejIni(pTypDokl, pDataBaze)
                    Dim pChyba As String = kontrXml.VolejPohodu(pTypDokl, pCestaPohoda, pNameUziv, pPassUziv, False)
                    ' Once e.Result is False it stays False. Later documents are still sent, but
                    ' their errors are neither shown nor able to restore success.
                    If e.Result Then
                        If pChyba <> "" Then
                            MessageBox.Show("Import neproběhl: " & vbCrLf & pChyba, "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            e.Result = False
                        Else
                            e.Result = True
                        End If
                    End If

                End If

            Next

        Catch ex As Exception
            ' Any exception ends the loop, so later header entries are not written or sent, and
            ' the run reports failure.
            e.Result = False
            MessageBox.Show("Nahlášena chyba: " & ex.Message, "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Raised on the UI thread after DoWork returns. It undoes the disabling and progress display
    ''' started in SaveDokl.
    ''' </summary>
    Private Sub BGW1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW1.RunWorkerCompleted
        Progress.Close()
        Hlavni.Enabled = True
        Hlavni.Activate()

        ' e.Result is the Boolean set in DoWork: True only if every checked import returned no
        ' error and no exception occurred.
        If CBool(e.Result) Then
            MessageBox.Show("Odeslání dokladu dokončeno.", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("Odeslání dokladu neproběhlo správně", "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' p2dAdresa is indexed (field, entry), and the entry is chosen by the address combo. The grid
    ''' is copied here because DoWork reads only the copied array and the Param slots.
    ''' </summary>
    Sub SaveDokl(ByVal p2dAdresa As Object)

        Hlavni.Enabled = False

        Progress.ShowIn(ProgressBarStyle.Marquee, "Odeslání dat", "Odeslání dat dokladu.", "", "")

        Dim v2dData As Object
        v2dData = Hlavni.GVData

        ' The copy is indexed (column, row), the layout DoWork uses as p2dData(column, row).
        ' DBNull cells become "", which the empty-cell checks in DoWork rely on.
        Dim s2dData(v2dData.Columns.Count - 1, v2dData.rows.Count - 1) As String
        For ii = 0 To v2dData.rows.Count - 1
            For jj = 0 To v2dData.Columns.Count - 1
                If IsDBNull(v2dData.item(jj, ii).value) Then
                    s2dData(jj, ii) = ""
                Else
                    s2dData(jj, ii) = CStr(v2dData.item(jj, ii).value)
                End If
            Next
        Next

        ' Slots 0 to 60 are read by position in BGW1_DoWork, so adding or moving a setting means
        ' changing both places.
        Dim Param(60) As Object

        With Hlavni


            Dim pCislkoAdresa As Integer = -1
            ' FindStringExact looks for the item equal to the typed text. FindString then takes
            ' the first item starting with it, and a value of -1 means no address entry is used.
            If .CBAdr.Text <> "" Then
                ' The index of the item of the typed text, else of the first that starts with it,
                ' or -1. That index selects the entry in p2dAdresa.
                pCislkoAdresa = Hlavni.CBAdr.FindStringExact(Hlavni.CBAdr.Text)
                If pCislkoAdresa = -1 Then pCislkoAdresa = Hlavni.CBAdr.FindString(Hlavni.CBAdr.Text)

            End If

            Param(0) = s2dData
            Param(1) = .PathPohoda
            Param(2) = .IcZak
            Param(3) = .Database
            Param(4) = .NameUziv
            Param(5) = .PassUziv
            ' The last row index, not the row count. DoWork's detail loop includes it, and footer
            ' rows are subtracted from it.
            Param(6) = CInt(Hlavni.GVData.Rows.Count - 1)
            Param(7) = "prijem"
            ' The spinners are 1-based, so subtracting 1 gives the 0-based column. A spinner at 0
            ' yields -1, which DoWork treats as column not used. For example, EAN at 3 gives
            ' column 2.
            Param(8) = .NUDKodZas.Value - 1
            Param(9) = .NUDEan.Value - 1
            Param(10) = .NUDNazZas.Value - 1
            Param(11) = .NUDMnozs.Value - 1
            Param(12) = .NUDMj.Value - 1
            Param(13) = .NUDCelkem2Sniz.Value - 1
            Param(14) = .NUDCenaZaMj.Value - 1
            Param(15) = .ChBVynechRowBezMn.Checked
            Param(17) = .NUDCelkem0DPH.Value - 1
            Param(18) = .NUDCelkem1Sniz.Value - 1
            Param(19) = .NUDCelkemPlneDPH.Value - 1
            ' The footer row count is passed without subtracting 1, because DoWork subtracts it
            ' from the last row index.
            Param(20) = .NUDCutRow.Value
            Param(21) = .NUDDokl.Value - 1
            Param(22) = .TBDokl.Text
            Param(24) = .CBAdr.Items.Count
            ' Address fields are copied only when an entry was matched. Field 0 becomes the
            ' partner id DoWork falls back on; fields 1 to 5 fill slots 26 to 30 in a different
            ' order.
            If .CBAdr.Items.Count > 0 And pCislkoAdresa <> -1 Then
                Param(25) = p2dAdresa(0, pCislkoAdresa)
                Param(26) = p2dAdresa(1, pCislkoAdresa)
                Param(27) = p2dAdresa(2, pCislkoAdresa)
                Param(28) = p2dAdresa(5, pCislkoAdresa)
                Param(29) = p2dAdresa(4, pCislkoAdresa)
                Param(30) = p2dAdresa(3, pCislkoAdresa)
            Else
                Param(25) = ""
                Param(26) = ""
                Param(27) = ""
                Param(28) = ""
                Param(29) = ""
                Param(30) = ""
            End If
            Param(31) = .CBSklad.Text
            Param(32) = .CBStred.Text
            Param(33) = .CBZak.Text
            Param(34) = .TBIntPoznamka.Text
            Param(35) = .NUDDph.Value - 1
            Param(36) = .TBDph0.Text
            Param(37) = .TBDph1.Text
            Param(38) = .TBDph2.Text
            Param(39) = .TBDphHigh.Text
            Param(40) = .CBFirma.Text
            Param(41) = False
            ' True means the input is not CSV. DoWork then derives headers from the data and
            ' limits each document to rows with its key.
            Param(42) = .RBCsv.Checked = False
            Param(43) = .TBVybSou.Text
            Param(44) = .NUDOdRow.Value
            Param(45) = .LHead.Text
            Param(46) = .ChBHead.Checked
            Param(47) = .NUDCisFak.Value - 1
            Param(48) = .NUDVarSym.Value - 1
            Param(49) = .NUDDatVys.Value - 1
            Param(50) = .NUDDatDuzp.Value - 1
            Param(51) = .NUDDatSplat.Value - 1
            Param(52) = .NUDText.Value - 1
            Param(53) = .NUDZpuUhr.Value - 1
            Param(54) = .NUDStr.Value - 1
            Param(55) = .NUDZak.Value - 1
            Param(56) = .TBDatum.Text
            Param(57) = .CBZpusZaokr.Text
            Param(58) = .NUDSkladCleneni.Value - 1
            Param(59) = .NUDIco.Value - 1
            Param(60) = .ChBVynechRowBezKodu.Checked

        End With

        ' Hlavni stays disabled from here until BGW1_RunWorkerCompleted re-enables it, so the
        ' settings cannot change while the worker runs.
        BGW1.RunWorkerAsync(Param)

    End Sub
End Class
