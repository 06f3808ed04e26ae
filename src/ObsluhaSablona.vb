''' <summary>
''' Moves import-template settings between the controls of the Hlavni form and one
''' semicolon-separated text line. DejRetezSablona writes the controls into that line by fixed
''' position. RozdelRetezSablona reads the line back into the same controls and then sets which
''' dependent controls are enabled or visible; an empty line goes to ClearSabl instead.
''' DejTypSablony derives the template type from the checked document radio button, and
''' Nastav_enable adjusts labels, visibility and enabled state for that document type and source
''' format. Apart from the two helper objects held in fields, every method works on the shared
''' Hlavni form.
''' </summary>
Public Class ObsluhaSablona
    ''' <summary>
    ''' Supplies DejNum, which converts fields 2 to 14 when a template line is loaded.
    ''' </summary>
    Private sablNast As New PJK.SablNast
    ''' <summary>
    ''' Supplies BezStredniku, applied to texts when saving, and SeStredniky, applied to every field
    ''' when loading.
    ''' </summary>
    Private strWork As New PJK.StringWork

    Public Sub DejTypSablony()
        With Hlavni
            ' The checks run in order and each one overwrites TypSabl, so a later checked button
            ' wins. If no button is checked, TypSabl keeps its previous value.
            If .RBVydej.Checked = True Then .TypSabl = "vydej"
            If .RBPrijem.Checked = True Then .TypSabl = "prijem"
            If .RBObjVyd.Checked = True Then .TypSabl = "obj_vyd"
            If .RBObjPri.Checked = True Then .TypSabl = "obj_pri"
            If .RBInventura.Checked = True Then .TypSabl = "inventura"
            If .RBProdejka.Checked = True Then .TypSabl = "prodejka"
            If .RBFakV.Checked = True Then .TypSabl = "fak_vyd"
            If .RBFakP.Checked = True Then .TypSabl = "fak_pri"
            If .RBVruboV.Checked = True Then .TypSabl = "vrubV"
            If .RBZalFV.Checked = True Then .TypSabl = "zalV"
            If .RBOstPohlV.Checked = True Then .TypSabl = "pohlV"
            If .RBProformaFV.Checked = True Then .TypSabl = "profV"
            If .RBOprDoklV.Checked = True Then .TypSabl = "oprDV"
            If .RBPenaleV.Checked = True Then .TypSabl = "penaleV"
            If .RBVruboP.Checked = True Then .TypSabl = "vrubP"
            If .RBZalFP.Checked = True Then .TypSabl = "zalP"
            If .RBZavazekP.Checked = True Then .TypSabl = "zavP"
            If .RBProformaFP.Checked = True Then .TypSabl = "profP"
            If .RBOprDoklP.Checked = True Then .TypSabl = "oprDP"
        End With
    End Sub

    ''' <summary>
    ''' Builds the saved template as one semicolon-separated line. RozdelRetezSablona reads it back
    ''' by position, so the field order here must not change. New fields go at the end only. Field 0
    ''' is the type and field 1 is the template name, 56 fields in all (indexes 0–55). Check boxes
    ''' are written as True or False text, and texts through BezStredniku.
    ''' </summary>
    Public Function DejRetezSablona(ByVal typ As String) As String
        ' Numbers come from the Decimal Value of each NumericUpDown and are converted to text by
        ' concatenation. For example, type "vydej", name "A" and code column 3 start as
        ' "vydej;A;3;…".
        With Hlavni
            Return typ & ";" & _
            strWork.BezStredniku(.CBSablona.Text) & ";" & _
            .NUDKodZas.Value & ";" & _
            .NUDEan.Value & ";" & _
            .NUDNazZas.Value & ";" & _
            .NUDMnozs.Value & ";" & _
            .NUDMj.Value & ";" & _
            .NUDCelkem2Sniz.Value & ";" & _
            .NUDCenaZaMj.Value & ";" & _
            .NUDCelkem0DPH.Value & ";" & _
            .NUDCelkem1Sniz.Value & ";" & _
            .NUDCelkemPlneDPH.Value & ";" & _
            .NUDCutRow.Value & ";" & _
            .NUDOdRow.Value & ";" & _
            .NUDDokl.Value & ";" & _
            strWork.BezStredniku(.TBDokl.Text) & ";" & _
            strWork.BezStredniku(.CBSklad.Text) & ";" & _
            strWork.BezStredniku(.CBAdr.Text) & ";" & _
            strWork.BezStredniku(.CBZak.Text) & ";" & _
            strWork.BezStredniku(.CBStred.Text) & ";" & _
            .ChBVynechRowBezMn.Checked & ";" & _
            .ChBZalozKarty.Checked & ";" & _
            strWork.BezStredniku(.TBCenSkp.Text) & ";" & _
            .NUDDph.Value & ";" & _
            strWork.BezStredniku(.TBDph0.Text) & ";" & _
            strWork.BezStredniku(.TBDph1.Text) & ";" & _
            strWork.BezStredniku(.TBDph2.Text) & ";" & _
            strWork.BezStredniku(.TBDphHigh.Text) & ";" & _
            .NUDCelkem2SnizProdej.Value & ";" & _
            .NUDCenaZaMjProdej.Value & ";" & _
            .NUDCelkem0DPHProdej.Value & ";" & _
            .NUDCelkem1SnizProdej.Value & ";" & _
            .NUDCelkemPlneDPHProdej.Value & ";" & _
            strWork.BezStredniku(.CBFirma.Text) & ";" & _
            strWork.BezStredniku(.CBZpusZaokr.Text) & ";" & _
            .NUDXmlCisDokl.Value & ";" & _
            .ChBAtributy.Checked & ";" & _
            .ChBHead.Checked & ";" & _
            .NUDHeadRow.Value & ";" & _
            strWork.BezStredniku(.TBItemElement.Text) & ";" & _
            .NUDCisFak.Value & ";" & _
            .NUDVarSym.Value & ";" & _
            .NUDDatVys.Value & ";" & _
            .NUDDatDuzp.Value & ";" & _
            .NUDDatSplat.Value & ";" & _
            .NUDText.Value & ";" & _
            .NUDZpuUhr.Value & ";" & _
            .NUDStr.Value & ";" & _
            .NUDZak.Value & ";" & _
            strWork.BezStredniku(.TBDatum.Text) & ";" & _
            .ChBCisDoklNeimport.Checked & ";" & _
            .NUDSkladCleneni.Value & ";" & _
            .ChBHeadCol.Checked & ";" & _
            .NUDHeadCol.Value & ";" & _
            .NUDIco.Value & ";" & _
            .ChBVynechRowBezKodu.Checked
        End With
    End Function

    Public Sub RozdelRetezSablona(ByVal txt As String)
        With Hlavni
            ' An empty line resets the form through ClearSabl(0). The 0 converts to False, so the
            ' template name in CBSablona is kept.
            If txt <> "" Then
                ' The texts' own semicolons were kept by BezStredniku, so they split no field.
                Dim pole As Object = Split(txt, ";")
                ' Every field passes through SeStredniky, numeric ones included, before any field
                ' is read.
                For i As Integer = 0 To pole.length - 1 : pole(i) = strWork.SeStredniky(pole(i)) : Next
                ' Fields 0 and 1 (type and name) are not read here. A line shorter than the full
                ' 56 fields gives the missing fields their defaults. For example, a 22-field line
                ' fills indexes 0 to 21, up to ChBZalozKarty, and from TBCenSkp on each control
                ' gets 0, "" or False.
                Dim poc As Integer = pole.length
                If poc > 2 Then .NUDKodZas.Value = sablNast.DejNum(pole(2)) Else .NUDKodZas.Value = 0
                If poc > 3 Then .NUDEan.Value = sablNast.DejNum(pole(3)) Else .NUDEan.Value = 0
                If poc > 4 Then .NUDNazZas.Value = sablNast.DejNum(pole(4)) Else .NUDNazZas.Value = 0
                If poc > 5 Then .NUDMnozs.Value = sablNast.DejNum(pole(5)) Else .NUDMnozs.Value = 0
                If poc > 6 Then .NUDMj.Value = sablNast.DejNum(pole(6)) Else .NUDMj.Value = 0
                If poc > 7 Then .NUDCelkem2Sniz.Value = sablNast.DejNum(pole(7)) Else .NUDCelkem2Sniz.Value = 0
                If poc > 8 Then .NUDCenaZaMj.Value = sablNast.DejNum(pole(8)) Else .NUDCenaZaMj.Value = 0
                If poc > 9 Then .NUDCelkem0DPH.Value = sablNast.DejNum(pole(9)) Else .NUDCelkem0DPH.Value = 0
                If poc > 10 Then .NUDCelkem1Sniz.Value = sablNast.DejNum(pole(10)) Else .NUDCelkem1Sniz.Value = 0
                If poc > 11 Then .NUDCelkemPlneDPH.Value = sablNast.DejNum(pole(11)) Else .NUDCelkemPlneDPH.Value = 0
                If poc > 12 Then .NUDCutRow.Value = sablNast.DejNum(pole(12)) Else .NUDCutRow.Value = 0
                ' The start row defaults to 1, not 0, which matches ClearSabl.
                If poc > 13 Then .NUDOdRow.Value = sablNast.DejNum(pole(13)) Else .NUDOdRow.Value = 1
                If poc > 14 Then .NUDDokl.Value = sablNast.DejNum(pole(14)) Else .NUDDokl.Value = 0
                If poc > 15 Then .TBDokl.Text = pole(15) Else .TBDokl.Text = ""
                If poc > 16 Then .CBSklad.Text = pole(16) Else .CBSklad.Text = ""
                If poc > 17 Then .CBAdr.Text = pole(17) Else .CBAdr.Text = ""
                If poc > 18 Then .CBZak.Text = pole(18) Else .CBZak.Text = ""
                If poc > 19 Then .CBStred.Text = pole(19) Else .CBStred.Text = ""
                ' An empty field, or a string too short to hold this field, clears the box.
                If poc > 20 AndAlso pole(20) <> "" Then .ChBVynechRowBezMn.Checked = pole(20) Else .ChBVynechRowBezMn.Checked = False
                If poc > 21 AndAlso pole(21) <> "" Then .ChBZalozKarty.Checked = pole(21) Else .ChBZalozKarty.Checked = False
                If poc > 22 Then .TBCenSkp.Text = pole(22) Else .TBCenSkp.Text = ""
                ' From here on, values are assigned without DejNum and rely on Visual Basic's
                ' implicit conversion of the text. An empty or non-numeric text in these fields
                ' raises a conversion exception instead of falling back to a default.
                If poc > 23 Then .NUDDph.Value = (pole(23)) Else .NUDDph.Value = 0
                If poc > 24 Then .TBDph0.Text = (pole(24)) Else .TBDph0.Text = ""
                If poc > 25 Then .TBDph1.Text = (pole(25)) Else .TBDph1.Text = ""
                If poc > 26 Then .TBDph2.Text = (pole(26)) Else .TBDph2.Text = ""
                If poc > 27 Then .TBDphHigh.Text = (pole(27)) Else .TBDphHigh.Text = ""
                If poc > 28 Then .NUDCelkem2SnizProdej.Value = (pole(28)) Else .NUDCelkem2SnizProdej.Value = 0
                If poc > 29 Then .NUDCenaZaMjProdej.Value = (pole(29)) Else .NUDCenaZaMjProdej.Value = 0
                If poc > 30 Then .NUDCelkem0DPHProdej.Value = (pole(30)) Else .NUDCelkem0DPHProdej.Value = 0
                If poc > 31 Then .NUDCelkem1SnizProdej.Value = (pole(31)) Else .NUDCelkem1SnizProdej.Value = 0
                If poc > 32 Then .NUDCelkemPlneDPHProdej.Value = (pole(32)) Else .NUDCelkemPlneDPHProdej.Value = 0
                If poc > 33 Then .CBFirma.Text = pole(33) Else .CBFirma.Text = ""
                If poc > 34 Then .CBZpusZaokr.Text = pole(34) Else .CBZpusZaokr.Text = ""
                If poc > 35 Then .NUDXmlCisDokl.Value = (pole(35)) Else .NUDXmlCisDokl.Value = 0
                ' Here the check box takes its value by implicit conversion of "True" or "False".
                ' Unlike fields 20, 21 and 55, an empty field is not caught and fails to convert.
                If poc > 36 Then .ChBAtributy.Checked = (pole(36)) Else .ChBAtributy.Checked = False
                If poc > 37 Then .ChBHead.Checked = (pole(37)) Else .ChBHead.Checked = False
                If poc > 38 Then .NUDHeadRow.Value = (pole(38)) Else .NUDHeadRow.Value = 0
                If poc > 39 Then .TBItemElement.Text = pole(39) Else .TBItemElement.Text = ""
                If poc > 40 Then .NUDCisFak.Value = (pole(40)) Else .NUDCisFak.Value = 0
                If poc > 41 Then .NUDVarSym.Value = (pole(41)) Else .NUDVarSym.Value = 0
                If poc > 42 Then .NUDDatVys.Value = (pole(42)) Else .NUDDatVys.Value = 0
                If poc > 43 Then .NUDDatDuzp.Value = (pole(43)) Else .NUDDatDuzp.Value = 0
                If poc > 44 Then .NUDDatSplat.Value = (pole(44)) Else .NUDDatSplat.Value = 0
                If poc > 45 Then .NUDText.Value = (pole(45)) Else .NUDText.Value = 0
                If poc > 46 Then .NUDZpuUhr.Value = (pole(46)) Else .NUDZpuUhr.Value = 0
                If poc > 47 Then .NUDStr.Value = (pole(47)) Else .NUDStr.Value = 0
                If poc > 48 Then .NUDZak.Value = (pole(48)) Else .NUDZak.Value = 0
                If poc > 49 Then .TBDatum.Text = pole(49) Else .TBDatum.Text = ""
                ' Boolean.Parse accepts only "True" or "False" (case is ignored) and throws
                ' FormatException on anything else, an empty field included.
                If poc > 50 Then .ChBCisDoklNeimport.Checked = Boolean.Parse(pole(50)) Else .ChBCisDoklNeimport.Checked = False
                If poc > 51 Then .NUDSkladCleneni.Value = (pole(51)) Else .NUDSkladCleneni.Value = 0
                If poc > 52 Then .ChBHeadCol.Checked = (pole(52)) Else .ChBHeadCol.Checked = False
                If poc > 53 Then .NUDHeadCol.Value = (pole(53)) Else .NUDHeadCol.Value = 0
                If poc > 54 Then .NUDIco.Value = (pole(54)) Else .NUDIco.Value = 0
                ' As fields 20 and 21: an empty field or a short string clears the box.
                If poc > 55 AndAlso pole(55) <> "" Then .ChBVynechRowBezKodu.Checked = pole(55) Else .ChBVynechRowBezKodu.Checked = False
                ' These four combo box texts are assigned a second time, after every other field
                ' and check box has been set.
                If poc > 16 Then .CBSklad.Text = pole(16) Else .CBSklad.Text = ""
                If poc > 17 Then .CBAdr.Text = pole(17) Else .CBAdr.Text = ""
                If poc > 18 Then .CBZak.Text = pole(18) Else .CBZak.Text = ""
                If poc > 19 Then .CBStred.Text = pole(19) Else .CBStred.Text = ""

                ' If NUDMnozs is below 1 (0 is the default), the check box is disabled and
                ' unchecked, which overrides whatever field 20 loaded.
                If .NUDMnozs.Value < 1 Then
                    .ChBVynechRowBezMn.Enabled = False
                    .ChBVynechRowBezMn.Checked = False
                Else
                    .ChBVynechRowBezMn.Enabled = True
                End If
                ' If NUDDph is below 1, the four rate text boxes are disabled but keep the texts
                ' loaded from fields 24 to 27.
                If .NUDDph.Value < 1 Then
                    .TBDph0.Enabled = False
                    .TBDph1.Enabled = False
                    .TBDph2.Enabled = False
                    .TBDphHigh.Enabled = False
                Else
                    .TBDph0.Enabled = True
                    .TBDph1.Enabled = True
                    .TBDph2.Enabled = True
                    .TBDphHigh.Enabled = True
                End If
                ' The header item group follows ChBHead, which was loaded from field 37.
                .GBHeadItem.Visible = .ChBHead.Checked
                ' For non-XML sources, the header column box is enabled only while ChBHeadCol is
                ' checked, the header row box only while it is unchecked.
                If .RBXml.Checked = False Then
                    .NUDHeadCol.Enabled = .ChBHeadCol.Checked
                    .NUDHeadRow.Enabled = Not .ChBHeadCol.Checked
                End If
            Else
                ClearSabl(0)
            End If
        End With
    End Sub

    ''' <summary>
    ''' DejTypSablony runs first, so TypSabl follows the checked radio button even when the reset
    ''' comes from an empty template line. Only values are reset here; enabled and visible states
    ''' are left as they are.
    ''' </summary>
    Public Sub ClearSabl(ByVal cela As Boolean)
        DejTypSablony()
        With Hlavni

            ' When cela is False (RozdelRetezSablona passes 0), the template name stays, so only
            ' the settings under the current name are blanked.
            If cela = True Then .CBSablona.Text = ""
            .NUDKodZas.Value = 0
            .NUDEan.Value = 0
            .NUDNazZas.Value = 0
            .NUDMnozs.Value = 0
            .NUDMj.Value = 0
            .NUDCelkem2Sniz.Value = 0
            .NUDCenaZaMj.Value = 0
            .NUDCelkem0DPH.Value = 0
            .NUDCelkem1Sniz.Value = 0
            .NUDCelkemPlneDPH.Value = 0
            .NUDCutRow.Value = 0
            ' The start row resets to 1, the same default RozdelRetezSablona uses for a missing
            ' field 13.
            .NUDOdRow.Value = 1
            .NUDDokl.Value = 0
            .TBDokl.Text = ""
            .CBSklad.Text = ""
            .CBAdr.Text = ""
            .CBZak.Text = ""
            .CBStred.Text = ""
            .ChBVynechRowBezMn.Checked = False
            ' ChBVynechRowBezKodu is also cleared, although it is the last field of the saved
            ' line.
            .ChBVynechRowBezKodu.Checked = False
            .ChBZalozKarty.Checked = False
            .TBCenSkp.Text = ""
            .NUDDph.Value = 0
            .TBDph0.Text = ""
            .TBDph1.Text = ""
            .TBDph2.Text = ""
            .TBDphHigh.Text = ""
            .NUDCelkem2SnizProdej.Value = 0
            .NUDCenaZaMjProdej.Value = 0
            .NUDCelkem0DPHProdej.Value = 0
            .NUDCelkem1SnizProdej.Value = 0
            .NUDCelkemPlneDPHProdej.Value = 0
            .CBFirma.Text = ""
            .CBZpusZaokr.Text = ""
            .NUDXmlCisDokl.Value = 0
            .ChBAtributy.Checked = False
            .ChBHead.Checked = False
            .NUDHeadRow.Value = 0
            .TBItemElement.Text = ""

            .NUDCisFak.Value = 0
            .NUDVarSym.Value = 0
            .NUDDatVys.Value = 0
            .NUDDatDuzp.Value = 0
            .NUDDatSplat.Value = 0
            .NUDText.Value = 0
            .NUDZpuUhr.Value = 0
            .NUDStr.Value = 0
            .NUDZak.Value = 0
            .TBDatum.Text = ""
            .ChBCisDoklNeimport.Checked = False
            .NUDSkladCleneni.Value = 0
            .ChBHeadCol.Checked = False
            .NUDHeadCol.Value = 0
            .NUDHeadRow.Value = 0
            .NUDIco.Value = 0
        End With
    End Sub

    ''' <summary>
    ''' pole is untyped and used late-bound, so any object with length and an indexer works. Items
    ''' are appended without clearing CBSablona first, so a second call adds the same names again.
    ''' </summary>
    Public Sub NaplnCBSabl(ByVal pole)
        If pole.length() > 0 Then
            For i As Integer = 0 To pole.length() - 1
                ' This skips entries equal to Nothing. Because Visual Basic compares strings with
                ' Nothing as if it were "", empty strings are skipped too.
                If pole(i) <> Nothing Then
                    Hlavni.CBSablona.Items.Add(pole(i))
                End If
            Next
        End If
    End Sub

    Public Sub Nastav_enable()
        With Hlavni
            ' For an inventory template, every price and VAT control is disabled. For other types,
            ' purchase prices and VAT are enabled.
            If .RBInventura.Checked Then
                .NUDCenaZaMj.Enabled = False
                .NUDCelkem0DPH.Enabled = False
                .NUDCelkem1Sniz.Enabled = False
                .NUDCelkem2Sniz.Enabled = False
                .NUDCelkemPlneDPH.Enabled = False
                .NUDCenaZaMjProdej.Enabled = False
                .NUDCelkem0DPHProdej.Enabled = False
                .NUDCelkem1SnizProdej.Enabled = False
                .NUDCelkem2SnizProdej.Enabled = False
                .NUDCelkemPlneDPHProdej.Enabled = False
                .NUDDph.Enabled = False
                .TBDph0.Enabled = False
                .TBDph1.Enabled = False
                .TBDph2.Enabled = False
                .TBDphHigh.Enabled = False
            Else
                .NUDCenaZaMj.Enabled = True
                .NUDCelkem0DPH.Enabled = True
                .NUDCelkem1Sniz.Enabled = True
                .NUDCelkem2Sniz.Enabled = True
                .NUDCelkemPlneDPH.Enabled = True
                ' The selling-price boxes are enabled only when ChBZalozKarty is checked. When it
                ' is unchecked, they keep their current enabled state.
                If .ChBZalozKarty.Checked Then
                    .NUDCenaZaMjProdej.Enabled = True
                    .NUDCelkem0DPHProdej.Enabled = True
                    .NUDCelkem1SnizProdej.Enabled = True
                    .NUDCelkem2SnizProdej.Enabled = True
                    .NUDCelkemPlneDPHProdej.Enabled = True
                End If
                .NUDDph.Enabled = True
                .TBDph0.Enabled = True
                .TBDph1.Enabled = True
                .TBDph2.Enabled = True
                .TBDphHigh.Enabled = True
            End If

            ' First every optional pair is made visible and given its default label. The per-type
            ' blocks below then hide or relabel pairs, so the result depends on this reset running
            ' first.
            .LDatSpl.Visible = True
            .NUDDatSplat.Visible = True
            .LDatDUZP.Visible = True
            .NUDDatDuzp.Visible = True
            .LZpuUhr.Visible = True
            .NUDZpuUhr.Visible = True
            .LVarSym.Visible = True
            .NUDVarSym.Visible = True

            .LVarSym.Text = "Variabilní symbol"
            .LDatDUZP.Text = "Datum DUZP"
            .LDatSpl.Text = "Datum splatnosti"
            .LZpusZaokr.Visible = True
            .CBZpusZaokr.Visible = True

            ' For a received order, the three header pairs get order-specific labels and the
            ' payment-method pair is hidden.
            If .RBObjPri.Checked Then
                .LVarSym.Text = "Dle dokladu"
                .LDatDUZP.Text = "Vyřídit od"
                .LDatSpl.Text = "Vyřídit do"
                .LZpuUhr.Visible = False
                .NUDZpuUhr.Visible = False
            End If
            If .RBObjVyd.Checked Then
                .LDatDUZP.Text = "Datum dodání"
                .LVarSym.Visible = False
                .NUDVarSym.Visible = False
                .LDatSpl.Visible = False
                .NUDDatSplat.Visible = False
                .LZpuUhr.Visible = False
                .NUDZpuUhr.Visible = False
            End If

            ' Receipt, inventory and sales receipt hide all four header pairs. Inventory also
            ' hides rounding, and the sales receipt then shows the payment method again. For
            ' example, a sales receipt ends with only the payment-method pair and rounding
            ' visible.
            If .RBInventura.Checked = True Or .RBPrijem.Checked = True Or .RBProdejka.Checked = True Then
                .LVarSym.Visible = False
                .NUDVarSym.Visible = False
                .LDatDUZP.Visible = False
                .NUDDatDuzp.Visible = False
                .LDatSpl.Visible = False
                .NUDDatSplat.Visible = False
                .LZpuUhr.Visible = False
                .NUDZpuUhr.Visible = False
                If .RBInventura.Checked = True Then
                    .LZpusZaokr.Visible = False
                    .CBZpusZaokr.Visible = False
                End If
                If .RBProdejka.Checked = True Then
                    .LZpuUhr.Visible = True
                    .NUDZpuUhr.Visible = True
                End If
            End If
            ' For a dispatch, only the date pair stays visible, relabelled as the order date.
            If .RBVydej.Checked = True Then
                .LVarSym.Visible = False
                .NUDVarSym.Visible = False
                .LDatDUZP.Text = "Datum obj."
                .LDatSpl.Visible = False
                .NUDDatSplat.Visible = False
                .LZpuUhr.Visible = False
                .NUDZpuUhr.Visible = False
            End If
            ' These depend only on the source format: the attribute option and item element need
            ' XML, and the header row needs CSV. This can change the header row state that
            ' RozdelRetezSablona set from ChBHeadCol.
            .ChBAtributy.Enabled = .RBXml.Checked
            .ChBHead.Enabled = True
            .NUDHeadRow.Enabled = .RBCsv.Checked
            .TBItemElement.Enabled = .RBXml.Checked
            .LItemXml.Visible = .RBXml.Checked
        End With
    End Sub
End Class
