Imports ImportPolozkovychDokladu
Imports PJK

''' <summary>
''' Tests loading a chosen file into the grid from .xlsx, CSV and XML, the header line built from
''' rows above the items, and the LoadFile helpers for headers, stores and rounding names.
''' </summary>
Public Class LoadFileTests

    ''' <summary>A minimal .xlsx: one sheet per (name, rows), a row's cells joined by ";" as text cells.</summary>
    Private Shared Sub ZapisXlsx(soubor As String, ParamArray listy() As (nazev As String, radky As String()))
        ' Writes only the parts a reader needs: content types, the root relation to the workbook,
        ' and for each sheet i a sheet entry, relation rIdi and worksheets/sheeti.xml; cell text
        ' is inserted unescaped, so it must hold no < or &.
        Const Ns As String = "http://schemas.openxmlformats.org/"
        Dim casti As New Dictionary(Of String, String) From {
            {"[Content_Types].xml", "<Types xmlns=""" & Ns & "package/2006/content-types""><Default Extension=""xml"" ContentType=""application/xml""/></Types>"},
            {"_rels/.rels", "<Relationships xmlns=""" & Ns & "package/2006/relationships""><Relationship Id=""rId1"" Type=""" & Ns & "officeDocument/2006/relationships/officeDocument"" Target=""xl/workbook.xml""/></Relationships>"}}
        Dim sheets As String = "", vztahy As String = ""
        For i As Integer = 1 To listy.Length
            sheets &= "<sheet name=""" & listy(i - 1).nazev & """ sheetId=""" & i & """ r:id=""rId" & i & """/>"
            vztahy &= "<Relationship Id=""rId" & i & """ Type=""" & Ns & "officeDocument/2006/relationships/worksheet"" Target=""worksheets/sheet" & i & ".xml""/>"
            ' Row numbers are r + 1 because the Select index starts at 0; the cells carry no
            ' references.
            casti("xl/worksheets/sheet" & i & ".xml") = "<worksheet xmlns=""" & Ns & "spreadsheetml/2006/main""><sheetData>" &
                String.Concat(listy(i - 1).radky.Select(Function(radek, r) "<row r=""" & r + 1 & """>" &
                    String.Concat(radek.Split(";"c).Select(Function(b) "<c t=""inlineStr""><is><t>" & b & "</t></is></c>")) & "</row>")) & "</sheetData></worksheet>"
        Next
        casti("xl/workbook.xml") = "<workbook xmlns=""" & Ns & "spreadsheetml/2006/main"" xmlns:r=""" & Ns & "officeDocument/2006/relationships""><sheets>" & sheets & "</sheets></workbook>"
        casti("xl/_rels/workbook.xml.rels") = "<Relationships xmlns=""" & Ns & "package/2006/relationships"">" & vztahy & "</Relationships>"
        ' Create mode opens the file as new, so the call fails if the file already exists.
        Using zip As IO.Compression.ZipArchive = IO.Compression.ZipFile.Open(soubor, IO.Compression.ZipArchiveMode.Create)
            For Each cast In casti
                ' Each entry's writer is disposed before the next entry is made, since a zip being
                ' created allows one open entry stream at a time.
                Using w As New StreamWriter(zip.CreateEntry(cast.Key).Open())
                    w.Write(cast.Value)
                End Using
            Next
        End Using
    End Sub

    Private Shared Sub Nacti(h As Hlavni, soubor As String, volba As RadioButton)
        ' GetFullPath resolves a bare name against the current directory, so the names passed
        ' below must be files there; the radio button then picks how BLoadFile reads the file.
        h.TBVybSou.Text = Path.GetFullPath(soubor)
        volba.Checked = True
        h.BLoadFile.PerformClick()
    End Sub

    Private Shared Function Sloupce(h As Hlavni) As String()
        Return h.GVData.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) c.HeaderText).ToArray()
    End Function

    Private Shared Function Okno() As Okno
        Dim o As New Okno()
        o.ZapisNastaveni("C:\Pohoda", "12345678", "StwPh_12345678_2026")
        Return o
    End Function

    <Fact>
    Public Sub VybratSouborNabidneFiltrDruhuAPovoliNacteni()
        Dim o As Okno = Okno()
        o.Zapis("polozky.xml", "<doklad/>")
        o.Spust(Sub(h)
                    ' The file dialog's own name box and button take the file, as a user would.
                    Dim dialog As Type = GetType(FileDialog), priv = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                    ' ShowDialog blocks this code, so a timer on the same message loop, which
                    ' keeps running under the modal dialog, types the path and presses open once
                    ' the dialog is visible.
                    Dim casovac As New Windows.Forms.Timer With {.Interval = 100}
                    AddHandler casovac.Tick, Sub()
                                                 Dim jmeno = CType(dialog.GetField("fileNameComboBox", priv).GetValue(h.OFD1), ComboBox)
                                                 If jmeno.FindForm() Is Nothing OrElse Not jmeno.FindForm().Visible Then Exit Sub
                                                 casovac.Stop()
                                                 jmeno.Text = Path.Combine(o.Slozka, "polozky.xml")
                                                 CType(dialog.GetField("openSaveButton", priv).GetValue(h.OFD1), Button).PerformClick()
                                             End Sub
                    h.RBXml.Checked = True
                    casovac.Start()
                    h.BVybSou.PerformClick()
                    Assert.Equal("XML File|*.xml", h.OFD1.Filter)
                    Assert.Equal(Path.Combine(o.Slozka, "polozky.xml"), h.TBVybSou.Text)
                    Assert.Equal("polozky.xml", h.LVybSou.Text)
                    Assert.True(h.BLoadFile.Enabled)
                End Sub)
    End Sub

    <Fact>
    Public Sub MsOfficeCteListPodleJmenaSHlavickouVRadku()
        Dim o As Okno = Okno()
        ZapisXlsx(Path.Combine(o.Slozka, "dodavka.xlsx"), ("Prvni", {"Jiny;list"}),
                  ("Druhy", {"Dodavatel;Firma s.r.o.;F-7", "Kod;Nazev;Mnozstvi", "A1;Sroub;10", "B2;Matka;", "Celkem;;10"}))
        o.Spust(Sub(h)
                    ' Sheet Druhy is chosen by name; row 1 becomes the header line and items start
                    ' at row 2, whose cells name the columns, so A1, B2 and the Celkem row make 3
                    ' items.
                    h.TBList.Text = "Druhy" : h.NUDOdRow.Value = 2 : h.NUDHeadRow.Value = 1
                    Nacti(h, "dodavka.xlsx", h.RBXls)
                    Assert.IsType(Of DataTable)(h.GVData.DataSource)
                    Assert.Equal({"1 Kod", "2 Nazev", "3 Mnozstvi"}, Sloupce(h))
                    Assert.Equal("3", h.LPolozek.Text)
                    ' The indexer takes the column, then the row: Matka is column 1 of the second
                    ' item, and B2's empty quantity comes back as an empty string.
                    Assert.Equal("Matka", h.GVData(1, 1).Value)
                    Assert.Equal("", h.GVData(2, 1).Value)
                    Assert.Equal("1 - Dodavatel / 2 - Firma s.r.o. / 3 - F-7", h.LHead.Text)
                End Sub)
        Assert.Empty(o.Zpravy)
    End Sub

    <Fact>
    Public Sub AlternativneCteListPodlePoradiSHlavickouSvisle()
        Dim o As Okno = Okno()
        ZapisXlsx(Path.Combine(o.Slozka, "dodavka.xlsx"), ("Prvni", {"Jiny;list"}),
                  ("Druhy", {"Cislo;F-7", "Datum;15.1.2026", "Kod;Nazev", "A1;Sroub", "B2;Matka"}))
        o.Spust(Sub(h)
                    ' The second sheet is chosen by position; items start at row 3, whose cells
                    ' name the columns, and the vertical header takes column 2 of the rows above,
                    ' F-7 and 15.1.2026.
                    h.NUDPorList.Value = 2 : h.NUDOdRow.Value = 3 : h.ChBHeadCol.Checked = True : h.NUDHeadCol.Value = 2
                    Nacti(h, "dodavka.xlsx", h.RBXlsAlter)
                    Assert.Null(h.GVData.DataSource)
                    Assert.Equal({"1 Kod", "2 Nazev"}, Sloupce(h))
                    Assert.Equal("2", h.LPolozek.Text)
                    Assert.Equal("Matka", h.GVData(1, 1).Value)
                    Assert.Equal("1 - F-7 / 2 - 15.1.2026", h.LHead.Text)
                    Assert.True(h.NUDHeadCol.Enabled And Not h.NUDHeadRow.Enabled)
                    h.ChBHeadCol.Checked = False
                    Assert.True(h.NUDHeadRow.Enabled And Not h.NUDHeadCol.Enabled)
                End Sub)
        Assert.Empty(o.Zpravy)
    End Sub

    <Fact>
    Public Sub CsvVKodovaniSHlavickouAOrezanymiRadky()
        Dim o As Okno = Okno()
        File.WriteAllLines(Path.Combine(o.Slozka, "dodavka.csv"),
                           {"Dodací list;DL-5;Čtvrtek", "Kód;Název;Množství", "K1;Šroub;2", "K2;Žárovka;", "Celkem;;2"}, Text.Encoding.GetEncoding(1250))
        o.Spust(Sub(h)
                    ' Rows are read in code page 1250, the encoding the file was written in; with
                    ' one row cut, the Celkem row stays in the grid and in the count of 3 but is
                    ' coloured PeachPuff.
                    h.CBKodovani.Text = "windows-1250" : h.TBOddel.Text = ";" : h.NUDOdRow.Value = 2 : h.NUDHeadRow.Value = 1 : h.NUDCutRow.Value = 1
                    Nacti(h, "dodavka.csv", h.RBCsv)
                    Assert.Equal({"1 Kód", "2 Název", "3 Množství"}, Sloupce(h))
                    Assert.Equal("3", h.LPolozek.Text)
                    Assert.Equal("Žárovka", h.GVData(1, 1).Value)
                    Assert.Equal("", h.GVData(2, 1).Value)
                    Assert.Equal("1 - Dodací list / 2 - DL-5 / 3 - Čtvrtek", h.LHead.Text)
                    Assert.Equal(Drawing.Color.White, h.GVData.Rows(1).DefaultCellStyle.BackColor)
                    Assert.Equal(Drawing.Color.PeachPuff, h.GVData.Rows(2).DefaultCellStyle.BackColor)
                End Sub)
        Assert.Empty(o.Zpravy)
    End Sub

    <Fact>
    Public Sub XmlCtePolozkyZElementuIAtributu()
        Dim o As Okno = Okno()
        o.Zapis("prvky.xml", "<doklad><cislo>F-7</cislo><polozky><item><kod>A1</kod><nazev>Šroub</nazev></item>",
                "<item><kod>B2</kod><mnozstvi>3</mnozstvi></item></polozky></doklad>")
        o.Zapis("atributy.xml", "<doklad><item kod=""A1"" cena=""5""/><item kod=""B2""/><item kod=""C3""/></doklad>")
        o.Spust(Sub(h)
                    ' Each item element is one row, and the columns are the child names in order
                    ' of first appearance, so the item without nazev gets an empty cell and cislo
                    ' outside the items is left out.
                    h.TBItemElement.Text = "item"
                    Nacti(h, "prvky.xml", h.RBXml)
                    Assert.Equal({"1 kod", "2 nazev", "3 mnozstvi"}, Sloupce(h))
                    Assert.Equal("2", h.LPolozek.Text)
                    Assert.Equal("", h.GVData(1, 1).Value)
                    Assert.Equal("3", h.GVData(2, 1).Value)
                    ' With attributes on, the columns come from item attributes instead, kod then
                    ' cena; C3 has no cena and gets an empty cell.
                    h.ChBAtributy.Checked = True
                    Nacti(h, "atributy.xml", h.RBXml)
                    Assert.Equal({"1 kod", "2 cena"}, Sloupce(h))
                    Assert.Equal("3", h.LPolozek.Text)
                    Assert.Equal("C3", h.GVData(0, 2).Value)
                    Assert.Equal("", h.GVData(1, 2).Value)
                End Sub)
        Assert.Empty(o.Zpravy)
    End Sub

    <Fact>
    Public Sub ChybnySouborOhlasiAOknoZustanePouzitelne()
        Dim o As Okno = Okno()
        o.Zapis("dodavka.csv", "Kod;Nazev", "A1;Sroub")
        ZapisXlsx(Path.Combine(o.Slozka, "dodavka.xlsx"), ("Prvni", {"Kod;Nazev", "A1;Sroub"}))
        o.Spust(Sub(h)
                    h.TBList.Text = "Neni"
                    ' A .csv file with the .xlsx choice is refused by its extension before
                    ' reading, giving the first message.
                    Nacti(h, "dodavka.csv", h.RBXls)
                    Assert.True(h.Enabled)
                    ' The missing sheet Neni makes the read fail; the grid is left without columns
                    ' and the count at 0.
                    Nacti(h, "dodavka.xlsx", h.RBXls)
                    Assert.True(h.Enabled)
                    Assert.Equal("0", h.LPolozek.Text)
                    Assert.Equal(0, h.GVData.Columns.Count)
                End Sub)
        Assert.Equal("Není vybrán .xls nebo .xlsx soubor", o.Zpravy(0))
        Assert.StartsWith("Soubor se nepodařilo načíst", o.Zpravy(1))
    End Sub

    <Fact>
    Public Sub HlavickaZPopiskuAZDatPoDokladech()
        Dim lf As New LoadFile()
        ' Each part loses only its "n - " prefix, so C - D keeps its inner dash and an empty value
        ' gives an empty string; an empty label gives no parts.
        Assert.Equal({"A", "", "C - D"}, lf.GetHead("1 - A / 2 -  / 3 - C - D"))
        Assert.Empty(lf.GetHead(""))

        ' (column, row): the key column holds F1, "", F2, F1.
        Dim data(,) As String = {{"F1", "", "F2", "F1"}, {"a", "b", "c", "d"}}
        ' With key column 0, a header starts at each new non-empty key: row 0 for F1 and row 2 for
        ' F2; the empty row 1 and the repeated F1 in row 3 add none.
        Dim hlavicky = lf.GetHeadXml(data, New List(Of Integer) From {0, 1}, 0)
        Assert.Equal({"F1", "a"}, hlavicky(0))
        Assert.Equal({"F2", "c"}, hlavicky(1))
        Assert.Equal(2, hlavicky.Count)
        ' With key -1 only the first row is taken, and an empty column list gives all columns.
        Assert.Equal({"F1", "a"}, lf.GetHeadXml(data, New List(Of Integer), -1).Single())
        ' A table with two columns and no rows gives no header.
        Assert.Empty(lf.GetHeadXml(New String(1, -1) {}, New List(Of Integer), -1))

        Dim table As New DataTable
        table.Columns.Add("1 Cislo") : table.Columns.Add("2 Text")
        table.Rows.Add("F1", "a") : table.Rows.Add(DBNull.Value, "b") : table.Rows.Add("F2", DBNull.Value)
        ' A DBNull key is skipped like an empty one, and a DBNull value becomes an empty string.
        hlavicky = lf.GetHeadXml(table, New List(Of Integer) From {0, 1}, 0)
        Assert.Equal(2, hlavicky.Count)
        Assert.Equal({"F2", ""}, hlavicky(1))
    End Sub

    <Fact>
    Public Sub SkladAZaokrouhleni()
        Dim lf As New LoadFile()
        ' The store is the text before the first "/"; DBNull gives an empty string.
        Assert.Equal("HLAVNI", lf.DejSklad("HLAVNI/01/A"))
        Assert.Equal("SKLAD", lf.DejSklad("SKLAD"))
        Assert.Equal("", lf.DejSklad(DBNull.Value))
        ' Each rounding description maps to a code of the form method2unit; an empty description
        ' gives an empty string.
        Assert.Equal("none", lf.GetZaokrouhleni("Doklad nezaokrouhlovat"))
        Assert.Equal("math2half", lf.GetZaokrouhleni("Matematicky na padesátníky"))
        Assert.Equal("up2tenth", lf.GetZaokrouhleni("Nahoru na desetníky"))
        Assert.Equal("down2one", lf.GetZaokrouhleni("Dolů na koruny"))
        Assert.Equal("", lf.GetZaokrouhleni(""))
    End Sub
End Class
