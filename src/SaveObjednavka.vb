''' <summary>
''' Exports the main form's grid rows as order documents in the dat/ord XML data-pack format and
''' passes each written file to kontrXml for import. SaveDokl runs on the UI thread: it disables the
''' main form, shows the progress window, copies the grid into a string array indexed (column, row)
''' and packs that array with the form's settings into a positional argument list for the background
''' worker. BGW1_DoWork reads that list back by index. With the header option on it builds one
''' package per header row, otherwise a single package, and writes each to a file under the current
''' directory that kontrXml processes before the next package overwrites it. BGW1_RunWorkerCompleted
''' closes the progress window, re-enables the form and reports the outcome held in e.Result. Column
''' settings travel as 0-based indexes where -1 means the column is not used.
''' </summary>
Public Class SaveObjednavka

    ''' <summary>
    ''' Runs the export off the UI thread; WithEvents wires its DoWork and RunWorkerCompleted
    ''' handlers, and SaveDokl starts it with the argument list.
    ''' </summary>
    Private WithEvents BGW1 As New System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' SaveDokl shows this instance before the worker starts and RunWorkerCompleted closes it, so
    ''' both ends of the export must use the same field.
    ''' </summary>
    Private Progress As New PJK.Progress
    ''' <summary>
    ''' Kept across runs; after each package file is closed, DoWork calls DejIni and then
    ''' VolejPohodu on it.
    ''' </summary>
    Private kontrXml As New PJK.KontrolaXml
    ''' <summary>
    ''' Turns grid text into numbers: DejCisloVypocet feeds the quantity check and DejCisloPohoda
    ''' the values written into quantity and price elements.
    ''' </summary>
    Private cis As New PJK.Cisla

    ''' <summary>
    ''' Each Item(n) read here must match the pargs(n) written in SaveDokl, since the list is
    ''' positional. Column settings arrive already shifted to 0-based indexes, and every column use
    ''' below is guarded by a check against -1.
    ''' </summary>
    Private Sub BGW1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGW1.DoWork
        Try

            ' Set first so that a run without failures reports success; the import check further
            ' down only reads it and lowers it to False.
            e.Result = True

            Dim setting As New Xml.XmlWriterSettings
            setting.Indent = True

            ' Indexed (column, row) as SaveDokl fills it, so every lookup below reads
            ' p2dData(columnIndex, rowIndex).
            Dim p2dData As String(,) = e.Argument.Item(0)

            Dim path As String = e.Argument.Item(1)
            Dim ic As String = e.Argument.Item(2)
            Dim db As String = e.Argument.Item(3)
            Dim uz As String = e.Argument.Item(4)
            Dim ps As String = e.Argument.Item(5)


            ' The last row index of the grid (Rows.Count - 1), not the row count.
            Dim posledniRadek As Integer = e.Argument.Item(6)
            ' Base file name, "obj_vyd" or "obj_pri" from SaveDokl; the same name is reused for
            ' every package of the run.
            Dim nazevSouboru As String = e.Argument.Item(7)
            Dim kcKod As Integer = e.Argument.Item(8)
            Dim kcEan As Integer = e.Argument.Item(9)
            Dim kcNazev As Integer = e.Argument.Item(10)
            Dim kcMnoz As Integer = e.Argument.Item(11)
            Dim kcMj As Integer = e.Argument.Item(12)
            Dim kcCelkem2 As Integer = e.Argument.Item(13)
            Dim kcCena As Integer = e.Argument.Item(14)
            Dim chbVynechBezMn As Boolean = e.Argument.Item(15)
            ' These three VAT-total columns are held as strings of the index, such as "-1" or "4";
            ' the later comparisons with -1 and the array lookups convert them back to numbers.
            Dim kcCelkem0 As String = e.Argument.Item(17)
            Dim kcCelkem1 As String = e.Argument.Item(18)
            Dim kcCelkemHigh As String = e.Argument.Item(19)
            ' Rows to drop at the end, taken straight from the form without the -1 shift used for
            ' column numbers.
            Dim vybOrezRadku As String = e.Argument.Item(20)
            Dim kcDokl As Integer = e.Argument.Item(21)

            Dim vybDokl As String = e.Argument.Item(22)

            ' Item(24) is the item count of the address combo, so this is True whenever the combo
            ' has any entries.
            Dim jeAdresa As Boolean = e.Argument.Item(24) > 0
            Dim vybAdresa As String = e.Argument.Item(25)
            Dim vybAddCompany As String = e.Argument.Item(26)
            Dim vybAddName As String = e.Argument.Item(27)
            Dim vybAddStreet As String = e.Argument.Item(28)
            Dim vybAddCity As String = e.Argument.Item(29)
            Dim vybAddZip As String = e.Argument.Item(30)

            Dim vybSklad As String = e.Argument.Item(31)
            Dim vybStred As String = e.Argument.Item(32)
            Dim vybZak As String = e.Argument.Item(33)

            Dim typDok As String = e.Argument.Item(34)
            Dim vybIntPoz As String = e.Argument.Item(35)

            Dim kcRadekDph As Integer = e.Argument.Item(36)
            Dim vybDPH0 As String = e.Argument.Item(37)
            Dim vybDPH1 As String = e.Argument.Item(38)
            Dim vybDPH2 As String = e.Argument.Item(39)
            Dim vybDPHHigh As String = e.Argument.Item(40)

            ' The company text from the form is resolved through dejFirmu. A non-empty result is
            ' split on ";", where a non-empty first part replaces the IC and a non-empty second
            ' part the database. Example: "A;B" gives ic "A" and db "B", while ";B" keeps the
            ' form's IC and only changes db.
            Dim vybCompanyDB As String = New PJK.CisFirmyFunkce().dejFirmu(e.Argument.Item(41))
            If Not vybCompanyDB.Equals("") Then
                Dim firmyItems As String() = vybCompanyDB.Split(";")
                If firmyItems.Length > 0 Then
                    If Not firmyItems(0).Equals("") Then
                        ic = firmyItems(0)
                    End If
                End If
                If firmyItems.Length > 1 Then
                    If Not firmyItems(1).Equals("") Then
                        db = firmyItems(1)
                    End If
                End If

            End If



            Dim zpusSparovat As Boolean = e.Argument.Item(42)
            Dim sparovatPodleHead As Boolean = e.Argument.Item(43)

            Dim vybSoubor As String = e.Argument.Item(44)
            Dim vybOdRadek As Integer = e.Argument.Item(45)

            Dim textHlavicky As String = e.Argument.Item(46)
            Dim chbHead As Boolean = e.Argument.Item(47)

            ' Collected in a fixed order (vybCisFak, vybVarSym, vybDatVyst, vybDatDuzp,
            ' vybDatSplat, vybText, vybZpusUhr, vybStr, vybZakInd) and handed to GetHeadXml, so
            ' that order must be kept if columns are added.
            Dim sloupceHlavicky As List(Of Integer) = New List(Of Integer)

            Dim vybCisFak As Integer = e.Argument.Item(48)

            sloupceHlavicky.Add(vybCisFak)

            Dim vybVarSym As Integer = e.Argument.Item(49)

            sloupceHlavicky.Add(vybVarSym)

            Dim vybDatVyst As Integer = e.Argument.Item(50)

            sloupceHlavicky.Add(vybDatVyst)

            Dim vybDatDuzp As Integer = e.Argument.Item(51)

            sloupceHlavicky.Add(vybDatDuzp)

            Dim vybDatSplat As Integer = e.Argument.Item(52)

            sloupceHlavicky.Add(vybDatSplat)

            Dim vybText As Integer = e.Argument.Item(53)

            sloupceHlavicky.Add(vybText)

            Dim vybZpusUhr As Integer = e.Argument.Item(54)

            sloupceHlavicky.Add(vybZpusUhr)


            Dim vybStr As Integer = e.Argument.Item(55)

            sloupceHlavicky.Add(vybStr)

            Dim vybZakInd As Integer = e.Argument.Item(56)

            sloupceHlavicky.Add(vybZakInd)

            Dim vybFormatData As String = e.Argument.Item(57)

            Dim vybZaokr As String = e.Argument.Item(58)

            Dim kcSklad As String = e.Argument.Item(59)

            Dim vybIcPartner As Integer = e.Argument.Item(60)

            Dim chbVynechBezKodu As Boolean = e.Argument.Item(61)

            Dim loadFile As PJK.LoadFile = New PJK.LoadFile

            ' Rounding code for the order summary; an empty result leaves the orderSummary element
            ' out entirely.
            Dim kodZaokr As String = loadFile.GetZaokrouhleni(vybZaokr)

            Dim p2dHlavicka As List(Of List(Of String)) = New List(Of List(Of String))
            ' A non-empty header text from the form becomes a single header row.
            If Not textHlavicky.Equals(String.Empty) Then
                p2dHlavicka.Add(loadFile.GetHead(textHlavicky))
            End If
            If sparovatPodleHead Then
                ' When pairing by header, the header list built from the grid data replaces any
                ' header loaded from textHlavicky.
                p2dHlavicka = loadFile.GetHeadXml(p2dData, sloupceHlavicky, vybCisFak)
            End If

            Dim du As PJK.DateWork = New PJK.DateWork
            ' Fallback issue date, the current year, two-digit month and two-digit day joined by
            ' hyphens, used when a package has no usable issue date.
            Dim dnesniDatum As String = DateTime.Now.Year & "-" & DateTime.Now.Month.ToString("D2") & "-" & DateTime.Now.Day.ToString("D2")
            ' One package per header row. With the header option off, pocet is 0 and the loop runs
            ' exactly once. With the option on and an empty header list, pocet is -1 and nothing
            ' is written or sent.
            Dim pocet As Integer = p2dHlavicka.Count - 1
            If Not chbHead Then
                pocet = 0
            End If
            For i As Integer = 0 To pocet
                ' A Nothing grid array skips both writing and sending for this package.
                If Not IsNothing(p2dData) Then
                    ' Every package goes to the same file, xml\<name>.xml under the current
                    ' directory, so it is sent before the next iteration overwrites it. The xml
                    ' folder must already exist, because XmlWriter.Create does not create
                    ' directories.
                    Using writer As Xml.XmlWriter = Xml.XmlWriter.Create(System.IO.Directory.GetCurrentDirectory & "\xml\" & nazevSouboru & ".xml", setting)
                        writer.WriteStartDocument()
                        ' The root dataPack declares the dat, typ and ord prefixes that all later
                        ' elements use. Its ico attribute carries the IC, which the company lookup
                        ' above may have replaced.
                        writer.WriteStartElement("dat", "dataPack", "http://www.stormware.cz/schema/version_2/data.xsd")
                        writer.WriteAttributeString("xmlns", "typ", Nothing, "http://www.stormware.cz/schema/version_2/type.xsd")
                        writer.WriteAttributeString("xmlns", "ord", Nothing, "http://www.stormware.cz/schema/version_2/order.xsd")
                        writer.WriteAttributeString("xmlns", "dat", Nothing, "http://www.stormware.cz/schema/version_2/data.xsd")
                        ' typDok holds the typ passed to SaveDokl; 1 selects the issued-order
                        ' wording and element choices here and below, and any other value selects
                        ' the received-order ones.
                        If typDok = 1 Then
                            writer.WriteAttributeString("note", "Import objednávky vydané draraLio")
                        Else
                            writer.WriteAttributeString("note", "Import objednávky přijaté draraLio")
                        End If
                        writer.WriteAttributeString("version", "2.0")
                        writer.WriteAttributeString("application", "Import dokladu")
                        writer.WriteAttributeString("ico", ic)
                        If typDok = 1 Then
                            ' The package id counts from 1, because + binds tighter than &: the
                            ' second package (i = 1) gets "obj_vyd2".
                            writer.WriteAttributeString("id", "obj_vyd" & i + 1)
                        Else
                            writer.WriteAttributeString("id", "obj_pri" & i + 1)
                        End If
                        writer.WriteStartElement("dat", "dataPackItem", Nothing)
                        writer.WriteAttributeString("version", "2.0")
                        If typDok = 1 Then
                            writer.WriteAttributeString("id", "obj_vyd" & i + 1)
                        Else
                            writer.WriteAttributeString("id", "obj_pri" & i + 1)
                        End If
                        writer.WriteStartElement("ord", "order", Nothing)
                        writer.WriteAttributeString("version", "2.0")
                        writer.WriteStartElement("ord", "orderHeader", Nothing)
                        writer.WriteStartElement("ord", "orderType", Nothing)
                        If typDok = 1 Then
                            writer.WriteValue("issuedOrder")
                        Else
                            writer.WriteValue("receivedOrder")
                        End If
                        writer.WriteEndElement()

                        ' The order number is written only for received orders, and only when the
                        ' variable-symbol column exists in this header row.
                        If Not typDok = 1 Then
                            If chbHead Then
                                If vybVarSym > -1 And p2dHlavicka(i).Count > vybVarSym Then
                                    writer.WriteStartElement("ord", "numberOrder", Nothing)
                                    writer.WriteValue(p2dHlavicka(i).Item(vybVarSym))
                                    writer.WriteEndElement()
                                End If
                            End If
                        End If

                        ' The issue date comes from the header through DejDatum with the form's
                        ' date format. If the column is missing or DejDatum returns "", today's
                        ' date is used, so ord:date is always present.
                        Dim tmpDatVyst As String = ""
                        If chbHead Then
                            If vybDatVyst > -1 And p2dHlavicka(i).Count > vybDatVyst Then
                                tmpDatVyst = du.DejDatum(p2dHlavicka(i).Item(vybDatVyst), vybFormatData, "-", "rmd")
                            End If
                        End If
                        If tmpDatVyst.Equals(String.Empty) Then
                            tmpDatVyst = dnesniDatum
                        End If

                        writer.WriteStartElement("ord", "date", Nothing)
                        writer.WriteValue(tmpDatVyst)
                        writer.WriteEndElement()

                        ' The second and third header dates reuse tmpDatVyst. The second becomes
                        ' dateDelivery for issued orders and dateFrom for received ones; the third
                        ' becomes dateTo only for received orders. Empty cells or an empty
                        ' DejDatum result write nothing.
                        If chbHead Then
                            If vybDatDuzp > -1 AndAlso p2dHlavicka(i).Count > vybDatDuzp AndAlso Not p2dHlavicka(i).Item(vybDatDuzp).Equals(String.Empty) Then
                                tmpDatVyst = du.DejDatum(p2dHlavicka(i).Item(vybDatDuzp), vybFormatData, "-", "rmd")
                                If Not tmpDatVyst.Equals(String.Empty) Then
                                    If typDok = 1 Then
                                        writer.WriteStartElement("ord", "dateDelivery", Nothing)
                                        writer.WriteValue(tmpDatVyst)
                                        writer.WriteEndElement()
                                    Else
                                        writer.WriteStartElement("ord", "dateFrom", Nothing)
                                        writer.WriteValue(tmpDatVyst)
                                        writer.WriteEndElement()
                                    End If

                                End If
                            End If

                            If vybDatSplat > -1 AndAlso p2dHlavicka(i).Count > vybDatSplat AndAlso Not p2dHlavicka(i).Item(vybDatSplat).Equals(String.Empty) Then
                                tmpDatVyst = du.DejDatum(p2dHlavicka(i).Item(vybDatSplat), vybFormatData, "-", "rmd")
                                If Not tmpDatVyst.Equals(String.Empty) Then
                                    If Not typDok = 1 Then
                                        writer.WriteStartElement("ord", "dateTo", Nothing)
                                        writer.WriteValue(tmpDatVyst)
                                        writer.WriteEndElement()
                                    End If
                                End If
                            End If
                        End If

                        ' The header text wins when its column exists in the row; if it is missing
                        ' or empty, a fixed text per order type fills ord:text, so the element is
                        ' always written.
                        Dim tmpTextHlavicka As String = String.Empty
                        If chbHead Then
                            If vybText > -1 And p2dHlavicka(i).Count > vybText Then
                                tmpTextHlavicka = p2dHlavicka(i).Item(vybText)
                            End If
                        End If
                        If tmpTextHlavicka.Equals(String.Empty) Then
                            If typDok = 1 Then
                                tmpTextHlavicka = "Objednávka vydaná - import dokladu"
                            Else
                                tmpTextHlavicka = "Objednávka přijatá - import dokladu"
                            End If
                        End If

                        writer.WriteStartElement("ord", "text", Nothing)
                        writer.WriteValue(tmpTextHlavicka)
                        writer.WriteEndElement()

                        'Adresa Partner

                        Dim tmpSkipAddressIc As String = True
                        ' A partner IC in the header links the order to an address by IC and
                        ' suppresses the form's address id below, so at most one partnerIdentity
                        ' is written.
                        If chbHead Then
                            If vybIcPartner > -1 And p2dHlavicka(i).Count > vybIcPartner Then
                                writer.WriteStartElement("ord", "partnerIdentity", Nothing)
                                writer.WriteStartElement("typ", "address", Nothing)
                                writer.WriteAttributeString("linkToAddress", "true")
                                writer.WriteStartElement("typ", "ico", Nothing)
                                writer.WriteValue(p2dHlavicka(i).Item(vybIcPartner))
                                writer.WriteEndElement()
                                writer.WriteEndElement()
                                writer.WriteEndElement()
                                tmpSkipAddressIc = False
                            End If
                        End If

                        ' The form's address id is used only when no header IC was written and the
                        ' id is non-empty.
                        If Not vybAdresa = "" And tmpSkipAddressIc Then

                            writer.WriteStartElement("ord", "partnerIdentity", Nothing)
                            writer.WriteStartElement("typ", "id", Nothing)
                            writer.WriteValue(vybAdresa)
                            writer.WriteEndElement()

                            writer.WriteEndElement()
                        End If

                        ' The contract starts from the form value and is overridden by the header
                        ' column whenever that column exists, even by an empty cell. For example,
                        ' form "Z1" with an empty header cell writes no contract element.
                        Dim tmpZakazka As String = ""
                        If Not vybZak.Equals(String.Empty) Then
                            tmpZakazka = vybZak
                        End If
                        If chbHead Then
                            If vybZakInd > -1 And p2dHlavicka(i).Count > vybZakInd Then
                                tmpZakazka = p2dHlavicka(i).Item(vybZakInd)
                            End If
                        End If

                        If Not tmpZakazka = "" Then
                            writer.WriteStartElement("ord", "contract", Nothing)
                            writer.WriteStartElement("typ", "ids", Nothing)
                            writer.WriteValue(tmpZakazka)
                            writer.WriteEndElement()
                            writer.WriteEndElement()

                        End If

                        ' Same rule as the contract: the header column, when present, overrides
                        ' the form value, and an empty result writes no centre.
                        Dim tmpStredisko As String = ""
                        If Not vybStred.Equals(String.Empty) Then
                            tmpStredisko = vybStred
                        End If
                        If chbHead Then
                            If vybStr > -1 And p2dHlavicka(i).Count > vybStr Then
                                tmpStredisko = p2dHlavicka(i).Item(vybStr)
                            End If
                        End If

                        If Not tmpStredisko = "" Then
                            writer.WriteStartElement("ord", "centre", Nothing)
                            writer.WriteStartElement("typ", "ids", Nothing)
                            writer.WriteValue(tmpStredisko)
                            writer.WriteEndElement()
                            writer.WriteEndElement()

                        End If


                        ' intNote is always written, with a fixed text when the form field is
                        ' empty.
                        If vybIntPoz <> "" Then
                            writer.WriteStartElement("ord", "intNote", Nothing)
                            writer.WriteValue(vybIntPoz)
                            writer.WriteEndElement()
                        Else
                            writer.WriteStartElement("ord", "intNote", Nothing)
                            writer.WriteValue("Načteno importem dokladů draraLio")
                            writer.WriteEndElement()
                        End If


                        ' Closes orderHeader; the items follow in orderDetail.
                        writer.WriteEndElement()

                        writer.WriteStartElement("ord", "orderDetail", Nothing)

                        ' Start row of this package. With more than one header row, it is the
                        ' first grid row whose invoice-number cell equals the header's number; if
                        ' none matches, it stays 0.
                        Dim odRadku As Integer = 0

                        If Not p2dHlavicka.Count <= 1 Then
                            For k As Integer = 0 To p2dData.GetLength(1) - 1
                                If p2dHlavicka(i).Item(vybCisFak).ToString.Equals(p2dData(vybCisFak, k).ToString) Then
                                    odRadku = k
                                    Exit For
                                End If
                            Next
                        End If


                        ' The trim applies only to the last package. posledniRadek is changed in
                        ' place, which is harmless only because no iteration follows. Example: 50
                        ' rows gives posledniRadek 49, and a trim of 2 leaves 47 as the last row
                        ' used.
                        If i = pocet And vybOrezRadku > 0 Then
                            posledniRadek = posledniRadek - vybOrezRadku
                        End If
                        ' The upper bound is inclusive, because posledniRadek holds the last row
                        ' index, not the row count.
                        For j As Integer = odRadku To posledniRadek

                            ' In header-paired mode, the row loop ends at the first row carrying a
                            ' different invoice number, while rows with an empty number cell still
                            ' belong to the current package. Example: header "F2" with rows "F2",
                            ' "", "F3" exports the first two rows and stops at the third.
                            If (chbHead And sparovatPodleHead AndAlso vybCisFak > -1 AndAlso
                               Not (p2dData(vybCisFak, j).Equals(String.Empty) Or p2dHlavicka(i).Item(vybCisFak).ToString.Equals(p2dData(vybCisFak, j).ToString))) Then

                                Exit For
                            End If

                            Dim validRadek As Boolean = True
                            ' When a document column is chosen, only rows whose cell equals the
                            ' document id typed on the form exactly are exported.
                            If kcDokl > -1 AndAlso Not vybDokl = p2dData(kcDokl, j) Then
                                validRadek = False
                            End If
                            ' With the skip option on and a quantity column chosen, a row is left
                            ' out when its quantity is empty or when DejCisloVypocet reads it as
                            ' zero or less.
                            Dim validMnoz As Boolean = True
                            If chbVynechBezMn Then
                                If kcMnoz > -1 Then
                                    If p2dData(kcMnoz, j) = "" Then
                                        validMnoz = False
                                    End If
                                    If cis.DejCisloVypocet(p2dData(kcMnoz, j)) <= 0 Then
                                        validMnoz = False
                                    End If
                                End If
                            End If

                            ' A row without a code is dropped only when the code column is chosen
                            ' and the skip-without-code option is on.
                            If kcKod > -1 AndAlso (p2dData(kcKod, j).Equals(String.Empty) And chbVynechBezKodu) Then
                                validRadek = False
                            End If

                            ' A row that fails any check writes nothing, and the loop moves on to
                            ' the next row.
                            If validRadek And validMnoz Then
                                writer.WriteStartElement("ord", "orderItem", Nothing)

                                ' stockItem is written whenever a code or EAN column is chosen,
                                ' even if both cells in this row turn out empty.
                                If kcKod > -1 Or kcEan > -1 Then
                                    writer.WriteStartElement("ord", "stockItem", Nothing)
                                    ' A per-row store column replaces the form's store value with
                                    ' the result of DejSklad for this row.
                                    If kcSklad > -1 Then
                                        vybSklad = loadFile.DejSklad(p2dData(kcSklad, j))
                                    End If
                                    If Not vybSklad = "" Then
                                        writer.WriteStartElement("typ", "store", Nothing)
                                        writer.WriteStartElement("typ", "ids", Nothing)
                                        writer.WriteValue(vybSklad)
                                        writer.WriteEndElement()
                                        writer.WriteEndElement()
                                    End If
                                    ' Restores the form's store, so a value taken from one row
                                    ' does not carry over to the next.
                                    vybSklad = e.Argument.Item(31)
                                    writer.WriteStartElement("typ", "stockItem", Nothing)
                                    If kcKod > -1 Then
                                        If Not p2dData(kcKod, j) = "" Then
                                            writer.WriteStartElement("typ", "ids", Nothing)
                                            writer.WriteValue(p2dData(kcKod, j))
                                            writer.WriteEndElement()
                                        End If
                                    End If
                                    If kcEan > -1 Then
                                        If Not p2dData(kcEan, j) = "" Then
                                            writer.WriteStartElement("typ", "EAN", Nothing)
                                            writer.WriteValue(p2dData(kcEan, j))
                                            writer.WriteEndElement()
                                        End If
                                    End If

                                    writer.WriteEndElement()

                                    writer.WriteEndElement()

                                End If

                                ' Without a quantity column the quantity is 1. With a column but
                                ' an empty cell, no quantity element is written, which can only
                                ' happen when the skip option is off.
                                If kcMnoz > -1 Then
                                    If Not p2dData(kcMnoz, j) = "" Then
                                        writer.WriteStartElement("ord", "quantity", Nothing)
                                        writer.WriteValue(cis.DejCisloPohoda(p2dData(kcMnoz, j)))
                                        writer.WriteEndElement()
                                    End If
                                Else
                                    writer.WriteStartElement("ord", "quantity", Nothing)
                                    writer.WriteValue("1")
                                    writer.WriteEndElement()
                                End If

                                ' Same pattern for the unit: "ks" when no unit column is chosen,
                                ' and nothing for an empty cell.
                                If kcMj > -1 Then
                                    If Not p2dData(kcMj, j) = "" Then
                                        writer.WriteStartElement("ord", "unit", Nothing)
                                        writer.WriteValue(p2dData(kcMj, j))
                                        writer.WriteEndElement()
                                    End If
                                Else
                                    writer.WriteStartElement("ord", "unit", Nothing)
                                    writer.WriteValue("ks")
                                    writer.WriteEndElement()
                                End If

                                If kcNazev > -1 Then
                                    If Not p2dData(kcNazev, j) = "" Then
                                        writer.WriteStartElement("ord", "text", Nothing)
                                        ' The item name is passed through GetSubstring with 0 and
                                        ' 90 before it is written.
                                        Dim tmpText As String = New PJK.StringWork().GetSubstring(p2dData(kcNazev, j), 0, 90)
                                        writer.WriteValue(tmpText)
                                        writer.WriteEndElement()
                                    End If
                                End If

                                ' One price element is written for each VAT-total column filled in
                                ' this row, then unitPrice from the price column. Several filled
                                ' totals therefore give several price elements.
                                writer.WriteStartElement("ord", "homeCurrency", Nothing)

                                If kcCelkem0 > -1 Then
                                    If Not p2dData(kcCelkem0, j) = "" Then
                                        writer.WriteStartElement("typ", "price", Nothing)
                                        writer.WriteValue(cis.DejCisloPohoda(p2dData(kcCelkem0, j)))
                                        writer.WriteEndElement()
                                    End If
                                End If
                                If kcCelkem1 > -1 Then
                                    If Not p2dData(kcCelkem1, j) = "" Then
                                        writer.WriteStartElement("typ", "price", Nothing)
                                        writer.WriteValue(cis.DejCisloPohoda(p2dData(kcCelkem1, j)))
                                        writer.WriteEndElement()
                                    End If
                                End If
                                If kcCelkem2 > -1 Then
                                    If Not p2dData(kcCelkem2, j) = "" Then
                                        writer.WriteStartElement("typ", "price", Nothing)
                                        writer.WriteValue(cis.DejCisloPohoda(p2dData(kcCelkem2, j)))
                                        writer.WriteEndElement()
                                    End If
                                End If
                                If kcCelkemHigh > -1 Then
                                    If Not p2dData(kcCelkemHigh, j) = "" Then
                                        writer.WriteStartElement("typ", "price", Nothing)
                                        writer.WriteValue(cis.DejCisloPohoda(p2dData(kcCelkemHigh, j)))
                                        writer.WriteEndElement()
                                    End If
                                End If


                                If kcCena > -1 Then
                                    If Not p2dData(kcCena, j) = "" Then
                                        writer.WriteStartElement("typ", "unitPrice", Nothing)
                                        writer.WriteValue(cis.DejCisloPohoda(p2dData(kcCena, j)))
                                        writer.WriteEndElement()
                                    End If
                                End If


                                writer.WriteEndElement()

                                ' The VAT rate follows the totals. The checks run none, low,
                                ' third, high, and the last filled one wins, so a row with both
                                ' the low and high totals filled gets "high".
                                Dim polDph As String = ""

                                If kcCelkem0 > -1 Then
                                    If Not p2dData(kcCelkem0, j) = "" Then
                                        polDph = "none"
                                    End If
                                End If
                                If kcCelkem1 > -1 Then
                                    If Not p2dData(kcCelkem1, j) = "" Then
                                        polDph = "low"
                                    End If
                                End If
                                If kcCelkem2 > -1 Then
                                    If Not p2dData(kcCelkem2, j) = "" Then
                                        polDph = "third"
                                    End If
                                End If
                                If kcCelkemHigh > -1 Then
                                    If Not p2dData(kcCelkemHigh, j) = "" Then
                                        polDph = "high"
                                    End If
                                End If

                                ' The row's VAT column is consulted only when no total decided the
                                ' rate. Its cell is compared with the four texts from the form,
                                ' and later matches win. AndAlso keeps the cell from being read
                                ' when the column is -1.
                                If polDph = "" And kcRadekDph > -1 AndAlso p2dData(kcRadekDph, j) <> "" Then
                                    If vybDPH0 = p2dData(kcRadekDph, j) Then
                                        polDph = "none"
                                    End If
                                    If vybDPH1 = p2dData(kcRadekDph, j) Then
                                        polDph = "low"
                                    End If
                                    If vybDPH2 = p2dData(kcRadekDph, j) Then
                                        polDph = "third"
                                    End If
                                    If vybDPHHigh = p2dData(kcRadekDph, j) Then
                                        polDph = "high"
                                    End If
                                End If

                                ' No rateVAT element is written when neither a total nor the VAT
                                ' column gave a rate.
                                If Not polDph = "" Then
                                    writer.WriteStartElement("ord", "rateVAT", Nothing)
                                    writer.WriteValue(polDph)
                                    writer.WriteEndElement()
                                End If

                                writer.WriteEndElement()
                            End If

                        Next

                        ' Closes orderDetail; the optional summary follows it inside order.
                        writer.WriteEndElement()

                        If Not kodZaokr.Equals("") Then
                            writer.WriteStartElement("ord", "orderSummary", Nothing)
                            writer.WriteStartElement("ord", "roundingDocument", Nothing)
                            writer.WriteValue(kodZaokr)
                            writer.WriteEndElement()
                            writer.WriteEndElement()
                        End If

                        ' These two calls close order and dataPackItem, and WriteEndDocument then
                        ' closes dataPack.
                        writer.WriteEndElement()

                        writer.WriteEndElement()


                        writer.WriteEndDocument()
                        writer.Flush()

                    End Using

                    ' Once the file is closed, it is prepared with DejIni from the file name and
                    ' database, then sent with VolejPohodu using the path, user and password. A
                    ' non-empty string back is treated as an error message.
                    kontrXml.DejIni(nazevSouboru, db)

                    Dim validate = kontrXml.VolejPohodu(nazevSouboru, path, uz, ps, False)

                    ' Only the first failure is shown. Once e.Result is False, later packages are
                    ' still written and sent, but their results are no longer checked.
                    If e.Result Then

                        If Not validate.Equals("") Then
                            MessageBox.Show("Import neproběhl: " & vbCrLf & validate, "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            e.Result = False
                        Else
                            e.Result = True
                        End If
                    End If

                End If
            Next
        Catch ex As Exception
            ' Any exception ends the whole loop, so packages after the failing one are neither
            ' written nor sent.
            e.Result = False
            MessageBox.Show("Nahlášena chyba: " & ex.Message, "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Runs after DoWork on the thread that started the worker. In both outcomes it undoes
    ''' SaveDokl's setup (progress window and disabled form) before reporting e.Result.
    ''' </summary>
    Private Sub BGW1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW1.RunWorkerCompleted
        Progress.Close()
        Hlavni.Enabled = True
        Hlavni.Activate()
        If e.Result Then
            MessageBox.Show("Odeslání dokladu dokončeno.", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("Odeslání dokladu neproběhlo správně", "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If


    End Sub

    ''' <summary>
    ''' typ 1 gives issued orders and the "obj_vyd" file name; any other value gives received
    ''' orders. p2dAdresa is read as (field, entry), with field indexes 0 to 5 and the entry of the
    ''' address chosen in CBAdr.
    ''' </summary>
    Public Sub SaveDokl(typ As Integer, p2dAdresa As Object)

        ' The main form stays disabled until RunWorkerCompleted re-enables it. The worker reads
        ' only the copy made below, never the grid itself.
        Hlavni.Enabled = False
        Progress.ShowIn(ProgressBarStyle.Marquee, "Odeslání dat", "Odeslání dat dokladu.", "", "")

        Dim gwDatagridview As Object = Hlavni.GVData

        ' Copied column-major as data(column, row), with DBNull cells turned into "". A grid with
        ' 3 columns and 10 rows gives indexes 0..2 by 0..9.
        Dim data(gwDatagridview.Columns.Count - 1, gwDatagridview.rows.Count - 1) As String

        For ro = 0 To gwDatagridview.rows.Count - 1
            For co = 0 To gwDatagridview.Columns.Count - 1
                If IsDBNull(gwDatagridview.item(co, ro).value) Then
                    data(co, ro) = ""

                Else
                    data(co, ro) = gwDatagridview.item(co, ro).value
                End If
            Next
        Next

        ' Slots 0 to 61, read back in DoWork by the same index.
        Dim pargs(61) As Object
        With Hlavni
            'Adresa
            Dim vybAdrInd As Integer = -1
            If Not .CBAdr.Text = "" Then
                ' The item of the typed text, else the first that starts with it, or -1. With
                ' -1, all address fields are sent as "".
                vybAdrInd = Hlavni.CBAdr.FindStringExact(Hlavni.CBAdr.Text)
                If vybAdrInd = -1 Then vybAdrInd = Hlavni.CBAdr.FindString(Hlavni.CBAdr.Text)
            End If
            pargs(0) = data
            pargs(1) = .PathPohoda
            pargs(2) = .IcZak
            pargs(3) = .Database
            pargs(4) = .NameUziv
            pargs(5) = .PassUziv
            pargs(6) = Hlavni.GVData.Rows.Count - 1
            If typ = 1 Then
                pargs(7) = "obj_vyd"
            Else
                pargs(7) = "obj_pri"
            End If
            ' The NumericUpDown values are 1-based column numbers, so subtracting 1 gives the
            ' 0-based index. A 0 on the form becomes -1, which DoWork treats as column not used; a
            ' value of 3 selects data column 2.
            pargs(8) = .NUDKodZas.Value - 1
            pargs(9) = .NUDEan.Value - 1
            pargs(10) = .NUDNazZas.Value - 1
            pargs(11) = .NUDMnozs.Value - 1
            pargs(12) = .NUDMj.Value - 1
            pargs(13) = .NUDCelkem2Sniz.Value - 1
            pargs(14) = .NUDCenaZaMj.Value - 1
            pargs(15) = .ChBVynechRowBezMn.Checked
            pargs(17) = .NUDCelkem0DPH.Value - 1
            pargs(18) = .NUDCelkem1Sniz.Value - 1
            pargs(19) = .NUDCelkemPlneDPH.Value - 1
            pargs(20) = .NUDCutRow.Value
            pargs(21) = .NUDDokl.Value - 1
            pargs(22) = .TBDokl.Text
            pargs(24) = .CBAdr.Items.Count
            If .CBAdr.Items.Count > 0 And Not vybAdrInd = -1 Then
                ' Entries 0, 1, 2, 5, 4 and 3 of the chosen address go into items 25 to 30, which
                ' DoWork reads as vybAdresa, vybAddCompany, vybAddName, vybAddStreet, vybAddCity
                ' and vybAddZip.
                pargs(25) = p2dAdresa(0, vybAdrInd)
                pargs(26) = p2dAdresa(1, vybAdrInd)
                pargs(27) = p2dAdresa(2, vybAdrInd)
                pargs(28) = p2dAdresa(5, vybAdrInd)
                pargs(29) = p2dAdresa(4, vybAdrInd)
                pargs(30) = p2dAdresa(3, vybAdrInd)
            Else
                pargs(25) = ""
                pargs(26) = ""
                pargs(27) = ""
                pargs(28) = ""
                pargs(29) = ""
                pargs(30) = ""
            End If
            pargs(31) = .CBSklad.Text
            pargs(32) = .CBStred.Text
            pargs(33) = .CBZak.Text
            pargs(34) = typ
            pargs(35) = .TBIntPoznamka.Text
            pargs(36) = .NUDDph.Value - 1
            pargs(37) = .TBDph0.Text
            pargs(38) = .TBDph1.Text
            pargs(39) = .TBDph2.Text
            pargs(40) = .TBDphHigh.Text
            pargs(41) = .CBFirma.Text
            ' Item 42 is always False here.
            pargs(42) = False
            ' Header pairing (item 43) is on whenever the CSV radio button is not checked.
            pargs(43) = Not .RBCsv.Checked
            pargs(44) = .TBVybSou.Text
            pargs(45) = .NUDOdRow.Value
            pargs(46) = .LHead.Text
            pargs(47) = .ChBHead.Checked
            pargs(48) = .NUDCisFak.Value - 1
            pargs(49) = .NUDVarSym.Value - 1
            pargs(50) = .NUDDatVys.Value - 1
            pargs(51) = .NUDDatDuzp.Value - 1
            pargs(52) = .NUDDatSplat.Value - 1
            pargs(53) = .NUDText.Value - 1
            pargs(54) = .NUDZpuUhr.Value - 1
            pargs(55) = .NUDStr.Value - 1
            pargs(56) = .NUDZak.Value - 1
            pargs(57) = .TBDatum.Text
            pargs(58) = .CBZpusZaokr.Text
            pargs(59) = .NUDSkladCleneni.Value - 1
            pargs(60) = .NUDIco.Value - 1
            pargs(61) = .ChBVynechRowBezKodu.Checked
        End With

        ' A list, because DoWork reads the arguments as e.Argument.Item(n), which an array lacks.
        BGW1.RunWorkerAsync(pargs.ToList())

    End Sub

End Class
