' Exports the rows of the main form's grid as an XML inventory-list import file and hands that
' file to the external import call. SaveDokl runs on the UI thread: it copies the grid and form
' settings into a positional argument array, disables Hlavni, shows a marquee progress and starts
' BGW1. BGW1_DoWork unpacks that array by index and writes one XML dataPack per header pass to
' xml\<sekce>.xml, then calls kontrXml.DejIni and VolejPohodu. BGW1_RunWorkerCompleted closes the
' progress, re-enables Hlavni and reports the Boolean result. The slot numbers written in SaveDokl
' must match the ones read in DoWork.
Imports System.ComponentModel
Imports System.IO
Imports System.Xml

Public Class SaveInventura
    ''' <summary>
    ''' Runs the export off the UI thread; WithEvents lets the Handles clauses below bind DoWork and
    ''' RunWorkerCompleted.
    ''' </summary>
    Private WithEvents BGW1 As New BackgroundWorker
    ''' <summary>
    ''' Shown by SaveDokl before the worker starts and closed only in RunWorkerCompleted.
    ''' </summary>
    Private Progress As New PJK.Progress
    Private kontrXml As New PJK.KontrolaXml
    Private cis As New PJK.Cisla
    ''' <summary>
    ''' Runs on the worker thread and touches no grid, only the copied array in e.Argument; e.Result
    ''' is the Boolean read back in RunWorkerCompleted.
    ''' </summary>
    Private Sub BGW1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGW1.DoWork
        Try
            ' Starts True; only an exception or a non-empty import report turns it False, and once
            ' False the report check below is skipped for later passes, so the first failure
            ' sticks.
            e.Result = True
            Dim xmlSettings As New Xml.XmlWriterSettings
            xmlSettings.Indent = True
            ' Slots follow the layout built in SaveDokl; p2dField is indexed (column, row),
            ' matching sloupecDok there.
            Dim p2dField As String(,) = e.Argument(0)
            Dim pPath As String = e.Argument(1)
            Dim pIcZak As String = e.Argument(2)
            Dim pnazData As String = e.Argument(3)
            Dim pNazUziv As String = e.Argument(4)
            Dim pHeslUziv As String = e.Argument(5)
            ' Inclusive index of the last grid row, i.e. Rows.Count - 1, used as the upper bound
            ' of the detail loop.
            Dim pMaxRow As Integer = e.Argument(6)
            Dim sekce As String = e.Argument(7)
            ' Column indexes arrive already shifted to zero-based; an up-down left at 0 arrives as
            ' -1, which every use below treats as "column not mapped".
            Dim pSkladKod As Integer = e.Argument(8)
            Dim pEan As Integer = e.Argument(9)
            Dim pSkladNazev As Integer = e.Argument(10)
            Dim pPocet As Integer = e.Argument(11)
            Dim pMj As Integer = e.Argument(12)
            Dim pVynRowBezMnoz As Boolean = e.Argument(15)      ' vynechat řádky bez množství
            Dim pCutRow As String = e.Argument(20)
            Dim pSloupDokl As Integer = e.Argument(21)
            Dim pCisDokl As String = e.Argument(22)
            Dim pSloupSklad As String = e.Argument(23)
            ' True when the address combo has any items (slot 24 carries the item count).
            Dim pJsouAdresy As Boolean = e.Argument(24) > 0
            Dim pIndAdresa As String = e.Argument(25)
            Dim pNazOdb As String = e.Argument(26)
            Dim pObecOdb As String = e.Argument(27)
            Dim pPscOdb As String = e.Argument(28)
            Dim pUliceOdb As String = e.Argument(29)
            Dim pIcOdb As String = e.Argument(30)
            Dim pSklad As String = e.Argument(31)
            Dim pStred As String = e.Argument(32)
            Dim pZak As String = e.Argument(33)
            Dim pPoznamka As String = e.Argument(34)
            ' The company text from slot 35 is resolved by dejFirmu and read as a ";"-separated
            ' list: a non-empty first field replaces pIcZak (the ico attribute), a non-empty
            ' second field replaces pnazData (passed to DejIni). An empty result keeps the form's
            ' values.
            Dim pFirma As String = New PJK.CisFirmyFunkce().dejFirmu(e.Argument(35))
            If Not pFirma.Equals("") Then
                Dim firmaArray = pFirma.Split(";")
                If firmaArray.Length > 0 AndAlso Not firmaArray(0).Equals("") Then
                    pIcZak = firmaArray(0)
                End If
                If firmaArray.Length > 1 AndAlso Not firmaArray(1).Equals("") Then
                    pnazData = firmaArray(1)
                End If
            End If
            Dim pAutoNazData As Boolean = e.Argument(41)
            Dim pNeCsv As Boolean = e.Argument(42)
            Dim pVybSoubor As String = e.Argument(43)
            Dim pStartRowCsv As Integer = e.Argument(44)
            Dim pHeadTxt As String = e.Argument(45)
            Dim pHeadCsv As Boolean = e.Argument(46)
            ' Collects the header column indexes from slots 47 to 55 in slot order, for GetHeadXml
            ' to read header values from the grid.
            Dim pHead2dField As New List(Of Integer)
            Dim pSloupCisDokl As Integer = e.Argument(47)
            pHead2dField.Add(pSloupCisDokl)
            Dim pSloupVarSym As Integer = e.Argument(48)
            pHead2dField.Add(pSloupVarSym)
            Dim pSloupDatVys As Integer = e.Argument(49)
            pHead2dField.Add(pSloupDatVys)
            Dim pSloupDatDuzp As Integer = e.Argument(50)
            pHead2dField.Add(pSloupDatDuzp)
            Dim pSloupDatSplat As Integer = e.Argument(51)
            pHead2dField.Add(pSloupDatSplat)
            Dim pSloupText As Integer = e.Argument(52)
            pHead2dField.Add(pSloupText)
            Dim pSloupZpuUhr As Integer = e.Argument(53)
            pHead2dField.Add(pSloupZpuUhr)
            Dim pSloupStr As Integer = e.Argument(54)
            pHead2dField.Add(pSloupStr)
            Dim pSloupZak As Integer = e.Argument(55)
            pHead2dField.Add(pSloupZak)
            Dim pFormatDatum As String = e.Argument(56)
            Dim pVynRowBezKod As Boolean = e.Argument(57)
            Dim p2dHead As New List(Of List(Of String))
            Dim LoadF As New PJK.LoadFile
            ' A non-empty header text from the form becomes one header row.
            If Not pHeadTxt.Equals(String.Empty) Then
                p2dHead.Add(LoadF.GetHead(pHeadTxt))
            End If
            ' Outside CSV mode the header list is replaced by one built from the grid itself,
            ' keyed on pSloupCisDokl, so a text header is discarded.
            If pNeCsv Then
                p2dHead = LoadF.GetHeadXml(p2dField, pHead2dField, pSloupCisDokl)
            End If
            Dim dw As New PJK.DateWork
            ' Year-month-day with month and day zero-padded to two digits; used when no document
            ' date can be taken from a header row.
            Dim todayDatum As String = DateTime.Now.Year & "-" & DateTime.Now.Month.ToString("D2") & "-" & DateTime.Now.Day.ToString("D2")
            ' With the header option on there is one pass per header row; with it off there is
            ' exactly one pass (sl = 0). An empty header list with the option on gives -1, so no
            ' file is written, no import runs and the result stays True.
            Dim maxRadkuHead As Integer = p2dHead.Count - 1
            If pHeadCsv = False Then
                maxRadkuHead = 0
            End If
            For sl = 0 To maxRadkuHead
                If Not IsNothing(p2dField) Then
                    Dim ReportPohoda As String
                    ' Every pass writes the same path (sekce is "inventura" from SaveDokl), so
                    ' each pass overwrites the previous file; this works only because the import
                    ' call runs inside the same pass, after the writer is closed.
                    Using writerInventura As XmlWriter = XmlWriter.Create(Directory.GetCurrentDirectory & "\xml\" & sekce & ".xml", xmlSettings) 'Create the writer.
                        'Nastaveni hlavicky XML 
                        writerInventura.WriteStartDocument()
                        ' The root declares the typ and ilt prefixes as xmlns attributes; the
                        ' later elements written with a Nothing namespace resolve those prefixes
                        ' against these declarations, so they must be written before any child
                        ' element.
                        writerInventura.WriteStartElement("dat", "dataPack", "http://www.stormware.cz/schema/version_2/data.xsd")
                        writerInventura.WriteAttributeString("xmlns", "typ", Nothing, "http://www.stormware.cz/schema/version_2/type.xsd")
                        writerInventura.WriteAttributeString("xmlns", "ilt", Nothing, "http://www.stormware.cz/schema/version_2/inventoryLists.xsd")
                        writerInventura.WriteAttributeString("xmlns", "dat", Nothing, "http://www.stormware.cz/schema/version_2/data.xsd")
                        writerInventura.WriteAttributeString("note", "Import iventurního seznamu draraLio")
                        writerInventura.WriteAttributeString("version", "2.0")
                        writerInventura.WriteAttributeString("application", Application.ProductName)
                        writerInventura.WriteAttributeString("ico", pIcZak)
                        ' "inv" & sl + 1 computes sl + 1 first, because & binds more loosely than
                        ' +: pass 0 gives id "inv1" and the item id "INV1".
                        writerInventura.WriteAttributeString("id", "inv" & sl + 1)
                        'Nastaveni polozky
                        writerInventura.WriteStartElement("dat", "dataPackItem", Nothing)
                        writerInventura.WriteAttributeString("version", "2.0")
                        writerInventura.WriteAttributeString("id", "INV" & sl + 1)
                        writerInventura.WriteStartElement("ilt", "inventoryLists", Nothing)
                        writerInventura.WriteAttributeString("version", "2.0")
                        writerInventura.WriteStartElement("ilt", "inventoryListsHeader", Nothing)
                        Dim pDatumDokl As String = ""
                        ' The date comes from the header row only with the header option on and
                        ' the date column mapped and present in that row; DejDatum converts it
                        ' using pFormatDatum, and an empty result falls back to today's date.
                        If pHeadCsv AndAlso (pSloupDatVys > -1 And p2dHead(sl).Count > pSloupDatVys) Then
                            pDatumDokl = dw.DejDatum(p2dHead(sl)(pSloupDatVys), pFormatDatum, "-", "rmd")
                        End If
                        If pDatumDokl.Equals(String.Empty) Then
                            pDatumDokl = todayDatum
                        End If
                        writerInventura.WriteStartElement("ilt", "date", Nothing)
                        writerInventura.WriteValue(pDatumDokl)
                        writerInventura.WriteEndElement()
                        Dim pTextDokl As String = String.Empty
                        ' Same pattern as the date: header column first, else the fixed default
                        ' text.
                        If pHeadCsv AndAlso (pSloupText > -1 And p2dHead(sl).Count > pSloupText) Then
                            pTextDokl = p2dHead(sl)(pSloupText)
                        End If
                        If pTextDokl.Equals(String.Empty) Then
                            pTextDokl = "Inventurní seznam - import dokladu"
                        End If
                        writerInventura.WriteStartElement("ilt", "text", Nothing)
                        writerInventura.WriteValue(pTextDokl)
                        writerInventura.WriteEndElement()
                        'Sklad
                        writerInventura.WriteStartElement("ilt", "store", Nothing)
                        writerInventura.WriteStartElement("typ", "ids", Nothing)
                        writerInventura.WriteValue(pSklad)
                        writerInventura.WriteEndElement()
                        writerInventura.WriteEndElement()
                        'Zakázka
                        Dim pZakazka As String = ""
                        ' The form's contract value is the default; a mapped header column
                        ' overrides it, even with an empty cell, and an empty final value leaves
                        ' out the contract element entirely.
                        If Not pZak.Equals(String.Empty) Then
                            pZakazka = pZak
                        End If
                        If pHeadCsv AndAlso (pSloupZak > -1 And p2dHead(sl).Count > pSloupZak) Then
                            pZakazka = p2dHead(sl)(pSloupZak)
                        End If
                        If Not pZakazka = "" Then
                            writerInventura.WriteStartElement("ilt", "contract", Nothing)
                            writerInventura.WriteStartElement("typ", "ids", Nothing)
                            writerInventura.WriteValue(pZakazka)
                            writerInventura.WriteEndElement()
                            writerInventura.WriteEndElement()
                        End If
                        'Středisko
                        Dim pStredisko As String = ""
                        ' Centre follows the contract rule: form value first, mapped header column
                        ' overrides, element omitted when the result is "".
                        If Not pStred.Equals(String.Empty) Then
                            pStredisko = pStred
                        End If
                        If pHeadCsv AndAlso (pSloupStr > -1 And p2dHead(sl).Count > pSloupStr) Then
                            pStredisko = p2dHead(sl)(pSloupStr)
                        End If
                        If pStredisko <> "" Then
                            writerInventura.WriteStartElement("ilt", "centre", Nothing)
                            writerInventura.WriteStartElement("typ", "ids", Nothing)
                            writerInventura.WriteValue(pStredisko)
                            writerInventura.WriteEndElement()
                            writerInventura.WriteEndElement()
                        End If
                        'Poznámka
                        writerInventura.WriteStartElement("ilt", "note", Nothing)
                        ' The note element is always present; an empty form note is replaced by a
                        ' fixed text.
                        If pPoznamka = "" Then
                            writerInventura.WriteValue("Načteno z Importu dokladů draraLio")
                        Else
                            writerInventura.WriteValue(pPoznamka)
                        End If
                        writerInventura.WriteEndElement()
                        ' Closes inventoryListsHeader; the detail section that follows holds one
                        ' inventoryListsItem per exported row.
                        writerInventura.WriteEndElement()
                        writerInventura.WriteStartElement("ilt", "inventoryListsDetail", Nothing)
                        ' With more than one header row, the detail loop starts at the first grid
                        ' row whose document-number cell equals this header's; with one or no
                        ' header, or no match, it starts at row 0.
                        Dim startRADInventura As Integer = 0
                        If p2dHead.Count > 1 Then
                            For a = 0 To p2dField.GetLength(1) - 1
                                If p2dHead(sl)(pSloupCisDokl).ToString.Equals(p2dField(pSloupCisDokl, a).ToString) Then
                                    startRADInventura = a
                                    Exit For
                                End If
                            Next
                        End If
                        ' The cut applies only on the last pass and lowers the shared bound; for
                        ' example pMaxRow 99 with pCutRow 2 runs the loop to row 97, dropping the
                        ' last two grid rows.
                        If sl = maxRadkuHead And pCutRow > 0 Then
                            pMaxRow = pMaxRow - pCutRow
                        End If
                        For x = startRADInventura To pMaxRow
                            ' In header mode outside CSV, the pass stops at the first row whose
                            ' document number is non-empty and differs from this header's; rows
                            ' with an empty number count as part of the current document.
                            If pHeadCsv And pNeCsv Then
                                If pSloupCisDokl > -1 Then
                                    If Not (p2dField(pSloupCisDokl, x).Equals(String.Empty) Or p2dHead(sl)(pSloupCisDokl).ToString.Equals(p2dField(pSloupCisDokl, x).ToString)) Then
                                        Exit For
                                    End If
                                End If
                            End If
                            Dim ProveditExportRadku = True
                            ' When a document column is mapped, only rows whose cell equals the
                            ' document text from slot 22 are exported.
                            If pSloupDokl > -1 Then
                                If Not pCisDokl = p2dField(pSloupDokl, x) Then
                                    ProveditExportRadku = False
                                End If
                            End If
                            'Vynechat nulové množství
                            Dim maMnozstvi As Boolean = True
                            ' With the option on and the quantity column mapped, a row is skipped
                            ' when its quantity cell is empty or DejCisloVypocet gives zero or
                            ' less.
                            If pVynRowBezMnoz Then
                                If pPocet > -1 Then
                                    If p2dField(pPocet, x) = "" Then
                                        maMnozstvi = False
                                    End If
                                    If (cis.DejCisloVypocet(p2dField(pPocet, x))) <= 0 Then
                                        maMnozstvi = False
                                    End If
                                End If
                            End If
                            'Vynechat radky bez kodu
                            If pSkladKod > -1 Then
                                ' Rows with an empty code cell are skipped only when the
                                ' skip-without-code option is on.
                                If p2dField(pSkladKod, x).Equals(String.Empty) And pVynRowBezKod Then ProveditExportRadku = False
                            End If
                            If ProveditExportRadku And maMnozstvi Then
                                writerInventura.WriteStartElement("ilt", "inventoryListsItem", Nothing)
                                ' The stockItem block is written only if a code or EAN column is
                                ' mapped; the store per row comes from DejSklad on the store
                                ' column when that is mapped, else the form's store.
                                If pSkladKod > -1 Or pEan > -1 Then
                                    writerInventura.WriteStartElement("ilt", "stockItem", Nothing)
                                    writerInventura.WriteStartElement("typ", "store", Nothing)
                                    writerInventura.WriteStartElement("typ", "ids", Nothing)
                                    If pSloupSklad > -1 Then pSklad = LoadF.DejSklad(p2dField(pSloupSklad, x))
                                    writerInventura.WriteValue(pSklad)
                                    writerInventura.WriteEndElement()
                                    writerInventura.WriteEndElement()
                                    ' Restores the form's store from slot 31 after a per-row
                                    ' override, so the next pass's header store element gets the
                                    ' form value again.
                                    pSklad = e.Argument(31)
                                    ' Holds the code and the EAN, each only when its cell is
                                    ' non-empty; with both cells empty the element is written
                                    ' empty.
                                    writerInventura.WriteStartElement("typ", "stockItem", Nothing)
                                    If pSkladKod > -1 Then
                                        If Not p2dField(pSkladKod, x) = "" Then
                                            writerInventura.WriteStartElement("typ", "ids", Nothing)
                                            writerInventura.WriteValue(p2dField(pSkladKod, x))
                                            writerInventura.WriteEndElement()
                                        End If
                                    End If
                                    If pEan > -1 Then
                                        If Not p2dField(pEan, x) = "" Then
                                            writerInventura.WriteStartElement("typ", "EAN", Nothing)
                                            writerInventura.WriteValue(p2dField(pEan, x))
                                            writerInventura.WriteEndElement()
                                        End If
                                    End If
                                    writerInventura.WriteEndElement()
                                    writerInventura.WriteEndElement()
                                End If
                                If pPocet > -1 Then
                                    If Not p2dField(pPocet, x) = "" Then
                                        writerInventura.WriteStartElement("ilt", "quantity", Nothing)
                                        ' The quantity text is reformatted by DejCisloPohoda
                                        ' before it is written.
                                        writerInventura.WriteValue(cis.DejCisloPohoda(p2dField(pPocet, x)))
                                        writerInventura.WriteEndElement()
                                    End If
                                End If
                                ' Unit rules: mapped column with a value writes that value, mapped
                                ' column with an empty cell writes no unit, unmapped column writes
                                ' "ks".
                                If pMj > -1 Then
                                    If Not p2dField(pMj, x) = "" Then
                                        writerInventura.WriteStartElement("ilt", "unit", Nothing)
                                        writerInventura.WriteValue(p2dField(pMj, x))
                                        writerInventura.WriteEndElement()
                                    End If
                                Else
                                    writerInventura.WriteStartElement("ilt", "unit", Nothing)
                                    writerInventura.WriteValue("ks")
                                    writerInventura.WriteEndElement()
                                End If
                                If pSkladNazev > -1 Then
                                    If Not p2dField(pSkladNazev, x) = "" Then
                                        writerInventura.WriteStartElement("ilt", "text", Nothing)
                                        Dim str As New PJK.StringWork
                                        ' The item name is passed through GetSubstring with start
                                        ' 0 and 90 before it is written.
                                        Dim textFront = (str.GetSubstring(p2dField(pSkladNazev, x), 0, 90))
                                        writerInventura.WriteValue(textFront)
                                        writerInventura.WriteEndElement()
                                    End If
                                End If
                                writerInventura.WriteEndElement()
                            End If
                        Next
                        'konce
                        writerInventura.WriteEndElement()
                        writerInventura.WriteEndElement()
                        writerInventura.WriteEndElement()

                        writerInventura.WriteEndDocument()

                        ' The file is flushed and closed by End Using before DejIni and
                        ' VolejPohodu run, so the import reads the finished file.
                        writerInventura.Flush()
                    End Using
                    'Pohoda xml
                    kontrXml.DejIni(sekce, pnazData)
                    ' A non-empty return string is treated as the failure report; it is shown only
                    ' while e.Result is still True, so later passes still run the import, but
                    ' after a failure their reports are not shown.
                    ReportPohoda = kontrXml.VolejPohodu(sekce, pPath, pNazUziv, pHeslUziv, False)
                    If e.Result Then
                        If ReportPohoda <> "" Then
                            MessageBox.Show("Import neproběhl: " & vbNewLine & ReportPohoda, "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            e.Result = False
                        Else
                            e.Result = True
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ' Any exception ends all remaining passes; the message is shown here and
            ' RunWorkerCompleted then shows the generic failure box as well.
            e.Result = False
            MessageBox.Show("Nahlášena chyba: " & ex.Message, "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the UI thread after DoWork ends, whether it ended normally or through the catch, so
    ''' Hlavni is always re-enabled.
    ''' </summary>
    Private Sub BGW1_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW1.RunWorkerCompleted
        Progress.Close()
        Hlavni.Enabled = True
        Hlavni.Activate()
        If e.Result Then
            MessageBox.Show("Odeslání dokladu dokončeno.", "Info", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Else
            MessageBox.Show("Odeslání dokladu neproběhlo správně", "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' p2dAdresa is indexed (field, row), and the row is the one picked in CBAdr.
    ''' </summary>
    Public Sub SaveDokl(p2dAdresa)
        Hlavni.Enabled = False
        Progress.ShowIn(ProgressBarStyle.Marquee, "Odeslání dat", "Odeslání dat dokladu.")
        'gvData
        Dim pGvData As Object = Hlavni.GVData
        ' The grid is copied into a plain (column, row) string array so the worker thread never
        ' reads the grid control.
        Dim sloupecDok(pGvData.Columns.Count - 1, pGvData.rows.Count - 1) As String
        For r = 0 To pGvData.rows.Count - 1
            For s = 0 To pGvData.Columns.Count - 1
                ' DBNull and Nothing cells become "" so the empty checks in DoWork treat them as blank.
                If IsDBNull(pGvData.item(s, r).value) Or IsNothing(pGvData.item(s, r).value) Then
                    sloupecDok(s, r) = ""
                Else
                    sloupecDok(s, r) = pGvData.item(s, r).value
                End If
            Next
        Next
        'parametry
        Dim parametry(57)
        With Hlavni
            ' Stays -1 when the combo text is empty or matches no item, which sends the
            ' empty-address branch below.
            Dim radekAdresy As Integer = -1
            If Not .CBAdr.Text = "" Then
                ' The item of the same text, else the first starting with it; -1 when no item
                ' matches. The address slots are then filled with "".
                radekAdresy = Hlavni.CBAdr.FindStringExact(Hlavni.CBAdr.Text)
                If radekAdresy = -1 Then radekAdresy = Hlavni.CBAdr.FindString(Hlavni.CBAdr.Text)
            End If
            parametry(0) = sloupecDok
            parametry(1) = .PathPohoda
            parametry(2) = .IcZak
            parametry(3) = .Database
            parametry(4) = .NameUziv
            parametry(5) = .PassUziv
            parametry(6) = Hlavni.GVData.Rows.Count - 1
            parametry(7) = "inventura"
            ' Up-downs are one-based, so subtracting 1 gives a zero-based column index and a
            ' setting of 0 gives -1, "not mapped".
            parametry(8) = .NUDKodZas.Value - 1
            parametry(9) = .NUDEan.Value - 1
            parametry(10) = .NUDNazZas.Value - 1
            parametry(11) = .NUDMnozs.Value - 1
            parametry(12) = .NUDMj.Value - 1
            parametry(15) = .ChBVynechRowBezMn.Checked
            ' Not shifted, because it is a count of trailing rows to drop, not a column.
            parametry(20) = .NUDCutRow.Value
            parametry(21) = .NUDDokl.Value - 1
            parametry(22) = .TBDokl.Text
            parametry(23) = .NUDSkladCleneni.Value - 1
            parametry(24) = .CBAdr.Items.Count
            If .CBAdr.Items.Count > 0 And Not radekAdresy = -1 Then
                ' Fields are not copied in order: slot 28 takes field 5, slot 29 field 4 and slot
                ' 30 field 3, while slots 25 to 27 take fields 0 to 2.
                parametry(25) = p2dAdresa(0, radekAdresy)
                parametry(26) = p2dAdresa(1, radekAdresy)
                parametry(27) = p2dAdresa(2, radekAdresy)
                parametry(28) = p2dAdresa(5, radekAdresy)
                parametry(29) = p2dAdresa(4, radekAdresy)
                parametry(30) = p2dAdresa(3, radekAdresy)
            Else
                parametry(25) = ""
                parametry(26) = ""
                parametry(27) = ""
                parametry(28) = ""
                parametry(29) = ""
                parametry(30) = ""
            End If
            parametry(31) = .CBSklad.Text
            parametry(32) = .CBStred.Text
            parametry(33) = .CBZak.Text
            parametry(34) = .TBIntPoznamka.Text

            parametry(35) = .CBFirma.Text
            'nastaveni pohoda
            parametry(41) = False 'Csv
            ' pNeCsv in DoWork is on whenever the CSV option is not selected.
            parametry(42) = Not .RBCsv.Checked
            parametry(43) = .TBVybSou.Text
            parametry(44) = .NUDOdRow.Value
            parametry(45) = .LHead.Text
            parametry(46) = .ChBHead.Checked
            parametry(47) = .NUDCisFak.Value - 1
            parametry(48) = .NUDVarSym.Value - 1
            parametry(49) = .NUDDatVys.Value - 1
            parametry(50) = .NUDDatDuzp.Value - 1
            parametry(51) = .NUDDatSplat.Value - 1
            parametry(52) = .NUDText.Value - 1
            parametry(53) = .NUDZpuUhr.Value - 1
            parametry(54) = .NUDStr.Value - 1
            parametry(55) = .NUDZak.Value - 1
            parametry(56) = .TBDatum.Text
            parametry(57) = .ChBVynechRowBezKodu.Checked
        End With

        ' BackgroundWorker throws if it is still busy; Hlavni stays disabled until
        ' RunWorkerCompleted, which keeps a second start from the form from overlapping a run.
        BGW1.RunWorkerAsync(parametry)
    End Sub
End Class
