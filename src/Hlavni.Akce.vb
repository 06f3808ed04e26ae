' Event handlers of the main form for importing data and saving documents. A file (XLS/XLSX,
' CSV/TXT or XML) is loaded into GVData through LoadFile, and a document is saved by a Save* class
' chosen by the checked document-type radio button. Named templates are saved, renamed, copied,
' deleted and reloaded through obslSablona and sablNast, always under the template type TypSabl.
' Addresses, warehouses, centres and orders load in a chain: BAktAdrSkl starts NactiAdrSkl, its
' DejData event starts NactiStr_Zak, and that DejData event hides the progress window and
' re-enables the form. The arrays kept in P2dAdresa, P2dSklad, p2dStred and p2dZakaz then feed the
' picker dialogs, and P2dAdresa is also passed to every document save.
Imports System.Xml
Imports System.Data.OleDb
Imports PJK
Imports PJControls.PJKDialog

Partial Public Class Hlavni
    Inherits Form

    ''' <summary>
    ''' Settings are checked first with DejNastaveni in mode 0, which fills chyba on failure. Each
    ''' format radio button is then tested in its own If, and the matching NactiFile call gets its
    ''' format as the first argument: 1 for XLS, 2 for the alternative XLS reader, 3 for CSV/TXT, 4
    ''' for XML.
    ''' </summary>
    Private Sub BLoadFile_Click(sender As Object, e As EventArgs) Handles BLoadFile.Click
        Dim chyba As String = ""

        Dim kontr As New KontrNastaveni

        ' A new LoadFile is built on every click, before validation, and the item counter is reset
        ' to "0".
        LoadFile = New LoadFile(LVybSou.Text, GVData)
        LPolozek.Text = "0"

        If kontr.DejNastaveni(chyba, 0) = True Then
            If RBXls.Checked = True Then
                ' The extension is lowercased before comparison, so "Data.XLSX" gives ".xlsx" and
                ' is accepted.
                If IO.Path.GetExtension(TBVybSou.Text).ToLower = ".xls" Or IO.Path.GetExtension(TBVybSou.Text).ToLower = ".xlsx" Then

                    ' The form is disabled and a marquee progress window is shown before the load
                    ' starts, so no other action can start while it runs.
                    Me.Enabled = False
                    progress.ShowIn(ProgressBarStyle.Marquee, "Načítání dat", "Načítám data ze zadaného souboru.", "", "")

                    LoadFile.NactiFile(1, TBVybSou.Text, TBList.Text, NUDOdRow.Value, TBOddel.Text, CBKodovani.Text, 0, "", ChBHeadCol.Checked, NUDHeadRow.Value, NUDHeadCol.Value, "", False)
                Else
                    MessageBox.Show("Není vybrán .xls nebo .xlsx soubor", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If

            If RBXlsAlter.Checked = True Then
                If IO.Path.GetExtension(TBVybSou.Text).ToLower = ".xls" Or IO.Path.GetExtension(TBVybSou.Text).ToLower = ".xlsx" Then

                    Me.Enabled = False
                    progress.ShowIn(ProgressBarStyle.Marquee, "Načítání dat", "Načítám data ze zadaného souboru.", "", "")

                    ' Only the alternative reader gets a sheet order (NUDPorList). The other
                    ' formats pass 0.
                    LoadFile.NactiFile(2, TBVybSou.Text, TBList.Text, NUDOdRow.Value, TBOddel.Text, CBKodovani.Text, NUDPorList.Value, "", ChBHeadCol.Checked, NUDHeadRow.Value, NUDHeadCol.Value, "", False)
                Else
                    MessageBox.Show("Není vybrán .xls nebo .xlsx soubor", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If

            If RBCsv.Checked = True Then
                If IO.Path.GetExtension(TBVybSou.Text).ToLower = ".csv" Or IO.Path.GetExtension(TBVybSou.Text).ToLower = ".txt" Then

                    Me.Enabled = False
                    progress.ShowIn(ProgressBarStyle.Marquee, "Načítání dat", "Načítám data ze zadaného souboru.", "", "")

                    LoadFile.NactiFile(3, TBVybSou.Text, TBList.Text, NUDOdRow.Value, TBOddel.Text, CBKodovani.Text, 0, "", ChBHeadCol.Checked, NUDHeadRow.Value, NUDHeadCol.Value, "", False)
                Else
                    MessageBox.Show("Není vybrán .csv soubor", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If

            If RBXml.Checked = True Then
                If IO.Path.GetExtension(TBVybSou.Text).ToLower = ".xml" Then

                    Me.Enabled = False
                    progress.ShowIn(ProgressBarStyle.Marquee, "Načítání dat", "Načítám data ze zadaného souboru.", "", "")

                    ' The XML call uses a shorter argument list. It passes the item element name
                    ' and the attribute flag instead of the header-column checkbox and the header
                    ' column.
                    LoadFile.NactiFile(4, TBVybSou.Text, TBList.Text, NUDOdRow.Value, TBOddel.Text, CBKodovani.Text, 0, "", NUDHeadRow.Value, TBItemElement.Text, ChBAtributy.Checked)
                Else
                    MessageBox.Show("Není vybrán .xml soubor", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Else
            MessageBox.Show(chyba, "Chyba nastavení", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    ''' <summary>
    ''' An empty template name is rejected. Otherwise the template string built from the current
    ''' form is saved under TypSabl, and the combo list is rebuilt from the stored names.
    ''' </summary>
    Private Sub BSaveSabl_Click(sender As Object, e As EventArgs) Handles BSaveSabl.Click
        If CBSablona.Text <> "" Then
            ' Each template handler calls DejTypSablony before it reads TypSabl.
            obslSablona.DejTypSablony()
            sablNast.SaveSablona(TypSabl, CBSablona.Text, "", obslSablona.DejRetezSablona(TypSabl))

            CBSablona.Items.Clear()
            obslSablona.NaplnCBSabl(sablNast.DejSeznamSablon(TypSabl))
        Else
            MessageBox.Show("Není zadán název šablony - nelze uložit.", "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' When ChBZalozKarty is checked, the handler only creates stock cards and exits without saving
    ''' any document.
    ''' </summary>
    Private Sub BSaveDokl_Click(sender As Object, e As EventArgs) Handles BSaveDokl.Click
        Dim chyba As String = ""

        Dim kontr As New KontrNastaveni

        If ChBZalozKarty.Checked = True Then
            Dim chybZalozKarty As String = ""

            ' Both checks write the same variable, and the warehouse check runs second. If both
            ' fields are empty, the warehouse message is the one shown.
            If TBCenSkp.Text = "" Then
                chybZalozKarty = "Pokud chcete zakládat karty, musí být zadána cenová skupina existující v dané účetní jednotce."
            End If

            If CBSklad.Text = "" Then
                chybZalozKarty = "Pokud chcete zakládat karty, musí být vybrán sklad."
            End If

            If chybZalozKarty <> "" Then
                MessageBox.Show(chybZalozKarty, "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim obsZak As New ObsluhaZalozKarty
            obsZak.ZalozKarty()

            Exit Sub
        End If

        ' Settings are validated in mode 1. At least one of the code, EAN or name column selectors
        ' must then be above zero. For example, NUDKodZas = 0 with NUDEan = 3 passes.
        If kontr.DejNastaveni(chyba, 1) = True Then
            If NUDKodZas.Value > 0 Or NUDEan.Value > 0 Or NUDNazZas.Value > 0 Then
                ' The radio buttons are tested in order and the first checked one wins. Issued
                ' orders save with 1. Any type not matched, including RBObjPri, falls through to
                ' SaveObjednavka with 2.
                If RBVydej.Checked = True Then
                    Dim saveVyd As New SaveVydej
                    saveVyd.SaveDokl(P2dAdresa)
                Else
                    If RBPrijem.Checked = True Then
                        Dim savePrij As New SavePrijem
                        savePrij.SaveDokl(P2dAdresa)
                    Else
                        If RBObjVyd.Checked = True Then
                            Dim saveObjVyd As New SaveObjednavka
                            saveObjVyd.SaveDokl(1, P2dAdresa)
                        Else
                            If RBInventura.Checked = True Then
                                Dim saveInv As New SaveInventura
                                saveInv.SaveDokl(P2dAdresa)
                            Else
                                If RBProdejka.Checked = True Then
                                    Dim saveProd As New SaveProdejka
                                    saveProd.SaveDokl(P2dAdresa)
                                Else
                                    ' The invoice-like types (invoices, liabilities, advances, pro
                                    ' formas, penalties, other receivables and correction
                                    ' documents) all share SaveFakt.
                                    If RBFakP.Checked = True Or RBFakV.Checked = True Or RBZavazekP.Checked = True Or RBZalFV.Checked = True Or RBZalFP.Checked = True Or RBVruboV.Checked = True Or RBVruboP.Checked = True Or
                                    RBProformaFV.Checked = True Or RBProformaFP.Checked = True Or RBPenaleV.Checked = True Or RBOstPohlV.Checked = True Or RBOprDoklV.Checked = True Or RBOprDoklP.Checked = True Then
                                        Dim saveFakt As New SaveFakt
                                        saveFakt.SaveDokl(P2dAdresa)
                                    Else
                                        Dim saveObjPri As New SaveObjednavka
                                        saveObjPri.SaveDokl(2, P2dAdresa)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Else
                MessageBox.Show("Musí být vybrán alespoň jeden sloupec definující - ""Kód"",""EAN"" nebo ""Název""", "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            MessageBox.Show(chyba, "Chyba nastavení", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Selecting a name and leaving the combo both reload the template. A name typed and then
    ''' tabbed away from is therefore loaded too.
    ''' </summary>
    Private Sub CBSablona_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBSablona.SelectedIndexChanged
        obslSablona.DejTypSablony()
        obslSablona.RozdelRetezSablona(sablNast.LoadSablona(TypSabl, CBSablona.Text))
    End Sub

    Private Sub CBSablona_Leave(sender As Object, e As EventArgs) Handles CBSablona.Leave
        obslSablona.DejTypSablony()
        obslSablona.RozdelRetezSablona(sablNast.LoadSablona(TypSabl, CBSablona.Text))
    End Sub

    ''' <summary>
    ''' Closing the rename/copy dialog without confirming only re-enables the form.
    ''' </summary>
    Private Sub JenKonecRename() Handles SablNastRen.CloseForm
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' On confirmation, the combo shows the new name, that template is reloaded, and the list is
    ''' refilled so it contains the renamed or copied entry.
    ''' </summary>
    Private Sub KonecRename(newName As String) Handles SablNastRen.CloseFormOk
        CBSablona.Items.Clear()
        CBSablona.Text = newName
        obslSablona.DejTypSablony()
        obslSablona.RozdelRetezSablona(sablNast.LoadSablona(TypSabl, CBSablona.Text))
        obslSablona.NaplnCBSabl(sablNast.DejSeznamSablon(TypSabl))
    End Sub

    Private Sub BRenameSabl_Click(sender As Object, e As EventArgs) Handles BRenameSabl.Click
        Me.Enabled = False
        obslSablona.DejTypSablony()

        ' The same dialog handles renaming and copying, and the first argument ("renam" or
        ' "kopie") selects which. The form stays disabled while the dialog is open.
        SablNastRen.ShowIn("renam", TypSabl, CBSablona.Text)
    End Sub

    Private Sub BDelSabl_Click(sender As Object, e As EventArgs) Handles BDelSabl.Click
        obslSablona.DejTypSablony()

        ' The template named by the current combo text is deleted. The template fields are then
        ' cleared with ClearSabl(True) and the list is refilled.
        sablNast.DelSabl(TypSabl, CBSablona.Text)
        CBSablona.Items.Clear()
        obslSablona.ClearSabl(True)
        obslSablona.NaplnCBSabl(sablNast.DejSeznamSablon(TypSabl))
    End Sub

    Private Sub BKopieSabl_Click(sender As Object, e As EventArgs) Handles BKopieSabl.Click
        Me.Enabled = False
        obslSablona.DejTypSablony()

        SablNastRen.ShowIn("kopie", TypSabl, CBSablona.Text)

    End Sub

    ''' <summary>
    ''' One handler serves every document-type radio button. When the selection moves from one
    ''' button to another, CheckedChanged fires for both, so this runs twice. Each run clears the
    ''' templates, sets control enabling for the type and refills the list for that type, so the end
    ''' state is the same.
    ''' </summary>
    Private Sub RBDokl_CheckedChanged(sender As Object, e As EventArgs) Handles RBProformaFP.CheckedChanged, RBProformaFV.CheckedChanged, RBZavazekP.CheckedChanged, RBZalFP.CheckedChanged, RBZalFV.CheckedChanged, RBFakP.CheckedChanged, RBFakV.CheckedChanged, RBInventura.CheckedChanged, RBObjVyd.CheckedChanged, RBObjPri.CheckedChanged, RBProdejka.CheckedChanged, RBPrijem.CheckedChanged, RBVydej.CheckedChanged, RBVruboP.CheckedChanged, RBVruboV.CheckedChanged, RBPenaleV.CheckedChanged, RBOstPohlV.CheckedChanged, RBOprDoklV.CheckedChanged, RBOprDoklP.CheckedChanged
        CBSablona.Items.Clear()
        obslSablona.ClearSabl(True)
        obslSablona.Nastav_enable()
        obslSablona.NaplnCBSabl(sablNast.DejSeznamSablon(TypSabl))
    End Sub

    Private Sub BAktAdrSkl_Click(sender As Object, e As EventArgs) Handles BAktAdrSkl.Click
        Dim chyba As String = ""

        Dim kontr As New KontrNastaveni

        ' Settings are validated in mode 2. This starts the two-step load, and the form stays
        ' disabled until NactiStr_Zak_DejData or an error in NactiAdrSkl_DejData re-enables it.
        If kontr.DejNastaveni(chyba, 2) = True Then

            Me.Enabled = False
            progress.ShowIn(ProgressBarStyle.Marquee, "Načtení dat", "Načtení adres, skladů, středisek a zakázek.", "", "")

            Dim cisFirmyFunkce As New CisFirmyFunkce()
            Dim IcpTmp = IcZak
            Dim DatabazeTmp = Database
            ' dejFirmu returns a ";"-separated string. A non-empty first part replaces IcZak, and
            ' a non-empty second part replaces Database. For example, "A;B" uses A and B, while
            ' ";B" keeps IcZak and uses B.
            Dim firma As String = cisFirmyFunkce.dejFirmu(CBFirma.Text)

            If Not firma.Equals("") Then
                Dim parametry() As String = firma.Split(";"c)

                If parametry.Length > 0 Then
                    If Not parametry(0).Equals("") Then
                        IcpTmp = parametry(0)
                    End If
                End If

                If parametry.Length > 1 Then
                    If Not parametry(1).Equals("") Then
                        DatabazeTmp = parametry(1)
                    End If
                End If
            End If

            ' The result arrives through the NactiAdrSkl.DejData event, not as a return value.
            NactiAdrSkl.NactiAdrSkl(PathPohoda, IcpTmp, DatabazeTmp, _
                                            NameUziv, PassUziv, True, True, True, MultiLicence)
        Else
            MessageBox.Show(chyba, "Chyba nastavení", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    ''' <summary>
    ''' The combos are cleared first, so they stay empty if the load failed. On success the arrays
    ''' are stored for the pickers and the saves, and the second step starts with the progress
    ''' window still shown. On error this is the last step, so the progress window is hidden and the
    ''' form re-enabled here.
    ''' </summary>
    Private Sub NactiAdrSkl_DejData(p2dAdr As Object, p2dSkl As Object, p2dCle As Object, chyba As String) Handles NactiAdrSkl.DejData

        CBAdr.Items.Clear()
        CBSklad.Items.Clear()

        If chyba = "" Then

            P2dAdresa = p2dAdr
            P2dSklad = p2dSkl

            DejAdrSkl(p2dAdr, p2dSkl)

            ' The same company parsing as in BAktAdrSkl, so both steps target the same company and
            ' database. A change to one copy must be made in the other.
            Dim IcpTmp = IcZak
            Dim DatabazeTmp = Database
            Dim cisFirmyFunkce As New CisFirmyFunkce()
            Dim firma As String = cisFirmyFunkce.dejFirmu(CBFirma.Text)

            If Not firma.Equals("") Then
                Dim parametry() As String = firma.Split(";"c)

                If parametry.Length > 0 Then
                    If Not parametry(0).Equals("") Then
                        IcpTmp = parametry(0)
                    End If
                End If

                If parametry.Length > 1 Then
                    If Not parametry(1).Equals("") Then
                        DatabazeTmp = parametry(1)
                    End If
                End If
            End If

            NactiStr_Zak.NactiStrZak(PathPohoda, IcpTmp, DatabazeTmp, _
                                    NameUziv, PassUziv, MultiLicence)
        Else
            MessageBox.Show(chyba, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            progress.Hide()
            Me.Activate()
            Me.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' The final step of the chain. The progress window is hidden and the form re-enabled whether
    ''' or not chyba is set.
    ''' </summary>
    Private Sub NactiStr_Zak_DejData(p2dStr As Object, p2dZak As Object, chyba As String) Handles NactiStr_Zak.DejData
        CBStred.Items.Clear()
        CBZak.Items.Clear()

        progress.Hide()

        If chyba = "" Then

            p2dStred = p2dStr
            p2dZakaz = p2dZak

            DejStrZak(p2dStr, p2dZak)

            MessageBox.Show("Načtení dokončeno.", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show(chyba, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Me.Activate()
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' The parameters are untyped, so GetLength and indexing are late-bound, and their names match
    ''' case-insensitively. Dimension 1 indexes the entries, and index 1 of the first dimension
    ''' holds the displayed text. For example, GetLength(1) = 6 visits entries 0 to 5. Empty texts
    ''' are skipped.
    ''' </summary>
    Private Sub DejAdrSkl(p2dAdr, p2dSkl)
        CBAdr.Items.Clear()
        CBSklad.Items.Clear()

        Dim i
        Dim j

        If p2dAdr.getLength(1) > 0 Then
            For i = 0 To p2dAdr.getlength(1) - 1
                If p2dAdr(1, i) <> "" Then
                    CBAdr.Items.Add(p2dAdr(1, i))
                End If
            Next
        End If

        If p2dSkl.getlength(1) > 0 Then
            For j = 0 To p2dSkl.getlength(1) - 1
                If p2dSkl(1, j) <> "" Then
                    CBSklad.Items.Add(p2dSkl(1, j))
                End If
            Next
        End If

    End Sub

    Private Sub DejStrZak(p2dStr, p2dZak)
        CBStred.Items.Clear()
        CBZak.Items.Clear()

        Dim i
        Dim j

        ' Unlike DejAdrSkl, a Nothing array is skipped, and its combo is left empty.
        If Not IsNothing(p2dStr) Then
            If p2dStr.getLength(1) > 0 Then
                For i = 0 To p2dStr.getlength(1) - 1
                    If p2dStr(1, i) <> "" Then
                        CBStred.Items.Add(p2dStr(1, i))
                    End If
                Next
            End If
        End If

        If Not IsNothing(p2dZak) Then
            If p2dZak.getlength(1) > 0 Then
                For j = 0 To p2dZak.getlength(1) - 1
                    If p2dZak(1, j) <> "" Then
                        CBZak.Items.Add(p2dZak(1, j))
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each picker dialog re-enables the form when it closes.
    ''' </summary>
    Private Sub ZavriSkladDetail() Handles ViewSklady.CloseForm
        Me.Enabled = True
    End Sub

    Private Sub ZavriAdresuDetail() Handles ViewAdresy.CloseForm
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' An empty selection leaves the current combo text unchanged.
    ''' </summary>
    Private Sub DejSkladOk(sklad As String) Handles ViewSklady.CloseFormOk
        If sklad <> "" Then
            CBSklad.Text = sklad
        End If
    End Sub

    Private Sub DejAdresuOk(adresa As String) Handles ViewAdresy.CloseFormOk
        If adresa <> "" Then
            CBAdr.Text = adresa
        End If
    End Sub

    Private Sub BSklad_Click(sender As Object, e As EventArgs) Handles BSklad.Click
        Me.Enabled = False

        ' The picker shows the array stored by the last successful load.
        ViewSklady.ShowIn(P2dSklad)
    End Sub

    Private Sub BAdresa_Click(sender As Object, e As EventArgs) Handles BAdresa.Click
        Me.Enabled = False

        ViewAdresy.ShowIn(P2dAdresa)
    End Sub

    Private Sub ZavriStredDetail() Handles ViewStred.CloseForm
        Me.Enabled = True
    End Sub

    Private Sub ZavriZakDetail() Handles ViewZak.CloseForm
        Me.Enabled = True
    End Sub

    Private Sub DejStredOk(txt As String) Handles ViewStred.CloseFormOk
        If txt <> "" Then
            CBStred.Text = txt
        End If
    End Sub

    Private Sub DejZakOk(txt As String) Handles ViewZak.CloseFormOk
        If txt <> "" Then
            CBZak.Text = txt
        End If
    End Sub

    Private Sub BStred_Click(sender As Object, e As EventArgs) Handles BStred.Click
        Me.Enabled = False

        ViewStred.ShowIn(p2dStred)
    End Sub

    Private Sub BZak_Click(sender As Object, e As EventArgs) Handles BZak.Click
        Me.Enabled = False

        ViewZak.ShowIn(p2dZakaz)
    End Sub

    ''' <summary>
    ''' At most one price column stays selected. When hodnota &gt; 0, every price selector except
    ''' the one numbered typ (1 to 5) is set to zero. For example, typ 3 with hodnota 4 zeroes
    ''' NUDCenaZaMj, NUDCelkem0DPH, NUDCelkem2Sniz and NUDCelkemPlneDPH and keeps NUDCelkem1Sniz. A
    ''' hodnota of 0 changes nothing.
    ''' </summary>
    Private Sub NastavDalsiCeny(typ As Integer, hodnota As Integer)
        'pokud je hodnota větší jak nula
        If hodnota > 0 Then
            'pokud je číselník jiný jak cena za mj, nastaví se na nulu
            If typ <> 1 Then
                NUDCenaZaMj.Value = 0
            End If
            'pokud je číselník jiný jak cena celkem 0 DPH, nastaví se na nulu
            If typ <> 2 Then
                NUDCelkem0DPH.Value = 0
            End If
            'pokud je číselník jiný jak cena celkem 1 sníž. DPH, nastaví se na nulu
            If typ <> 3 Then
                NUDCelkem1Sniz.Value = 0
            End If
            'pokud je číselník jiný jak cena celkem 2 sníž. DPH, nastaví se na nulu
            If typ <> 4 Then
                NUDCelkem2Sniz.Value = 0
            End If
            'pokud je číselník jiný jak cena celkem plné DPH, nastaví se na nulu
            If typ <> 5 Then
                NUDCelkemPlneDPH.Value = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' On every resize, the form re-centres itself on the parent's client area or, with no parent,
    ''' on the working area of the screen holding its location. For example, a working area at left
    ''' 0 and width 1920 with a form width of 800 gives left = 560, using integer division.
    ''' </summary>
    Private Sub Hlavni_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Dim screenPosition As Rectangle

        If Me.Parent IsNot Nothing Then
            screenPosition = Me.Parent.RectangleToScreen(Me.Parent.ClientRectangle)
        Else
            screenPosition = Screen.FromPoint(Me.Location).WorkingArea
        End If

        Dim leftPos As Integer = screenPosition.Left + ((screenPosition.Width - Me.Width) \ 2)
        Dim topPos As Integer = screenPosition.Top + ((screenPosition.Height - Me.Height) \ 2)

        Me.Location = New Point(leftPos, topPos)
    End Sub

    Private Sub NUDCenaZaMj_Leave(sender As Object, e As EventArgs) Handles NUDCenaZaMj.Leave
    End Sub

    Private Sub NUDCelkem0DPH_Leave(sender As Object, e As EventArgs) Handles NUDCelkem0DPH.Leave
    End Sub

    Private Sub NUDCelkem1Sniz_Leave(sender As Object, e As EventArgs) Handles NUDCelkem1Sniz.Leave
    End Sub

    Private Sub NUDCelkem2Sniz_Leave(sender As Object, e As EventArgs) Handles NUDCelkem2Sniz.Leave
    End Sub

    Private Sub NUDCelkemPlneDPH_Leave(sender As Object, e As EventArgs) Handles NUDCelkemPlneDPH.Leave
    End Sub

    ''' <summary>
    ''' The load button is enabled only once the text names an existing file. The file name shown in
    ''' LVybSou is later passed to the LoadFile constructor.
    ''' </summary>
    Private Sub TBVybSou_TextChanged(sender As Object, e As EventArgs) Handles TBVybSou.TextChanged
        If TBVybSou.Text <> "" Then
            If IO.File.Exists(TBVybSou.Text) Then
                LVybSou.Text = IO.Path.GetFileName(TBVybSou.Text)

                BLoadFile.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' A VAT column value below 1 means no VAT column, so the rate text boxes are disabled.
    ''' </summary>
    Private Sub NUDDph_ValueChanged(sender As Object, e As EventArgs) Handles NUDDph.ValueChanged
        If NUDDph.Value < 1 Then
            TBDph0.Enabled = False
            TBDph1.Enabled = False
            TBDph2.Enabled = False
            TBDphHigh.Enabled = False
        Else
            TBDph0.Enabled = True
            TBDph1.Enabled = True
            TBDph2.Enabled = True
            TBDphHigh.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' With no quantity column, the skip-rows-without-quantity option is both disabled and
    ''' unchecked, so it cannot stay on while hidden from change.
    ''' </summary>
    Private Sub NUDMnozs_ValueChanged(sender As Object, e As EventArgs) Handles NUDMnozs.ValueChanged
        If NUDMnozs.Value < 1 Then
            ChBVynechRowBezMn.Enabled = False
            ChBVynechRowBezMn.Checked = False
        Else
            ChBVynechRowBezMn.Enabled = True
        End If
    End Sub

End Class
