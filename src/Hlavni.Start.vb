Option Explicit On
Imports PJK
Imports PJControls
Imports System.IO

Partial Public Class Hlavni
    Inherits System.Windows.Forms.Form

    Public Property Akce As String = ""
    Public Property IcZak As String = ""
    Public Property PassAdmin As String = ""
    Public Property PassUziv As String = ""
    Public Property EditSabl As Boolean = False
    Public Property DatPlatnosti As String = ""
    Public Property PlatNeomezovat As Boolean = False
    Public Property SkrytSQL As Boolean = False
    Public Property PovolitZalKarty As Boolean = False
    Public Property MultiLicence As Boolean = False
    Public Property AutoAktualizace As Boolean = False
    Public Property BezZalohy As Boolean = False
    Public Property PathPohoda As String = ""
    Public Property ServerName As String = ""
    Public Property Database As String = ""
    Public Property NameAdmin As String = ""
    Public Property NameUziv As String = ""
    Public Property NotMicrosoftPass As Boolean = False
    Public Property TypSabl As String = ""
    Public Property PoleIni() As Object
    Public Property PoleNast() As Object
    Public Property P2dAdresa() As Object
    Public Property P2dSklad() As Object

    Private progress As New PJK.Progress
    Private p2dStred As Object
    Private p2dZakaz As Object
    Private sablNast As New PJK.SablNast

    Dim obslSablona As New ObsluhaSablona

    Private WithEvents NactiAdrSkl As New PJK.NactiAdrSkl
    Private WithEvents NactiStr_Zak As New PJK.NactiStrZak
    Private WithEvents Nastaveni As New PJK.Nastaveni
    Private WithEvents LoadFile As PJK.LoadFile
    Private WithEvents SablNastRen As New PJK.SablRename
    Private WithEvents ViewSklady As New PJK.ViewSklady
    Private WithEvents ViewAdresy As New PJK.ViewAdresa
    Private WithEvents ViewStred As New PJK.ViewStrediska
    Private WithEvents ViewZak As New PJK.ViewZakazky
    Private WithEvents CisFirmy As New PJK.CisFirmy

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Settings from the previous session are read before the checks below, which fill defaults
    ''' only where TBOddel, CBKodovani and TBVybSou are still empty after that load.
    ''' </summary>
    Private Sub Hlavni_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim obsl As New ObsluhaNastaveni       'načtení ostatních uložených hodnot z minulé relace
        obsl.NactiNast()
        obsl.LoadNastOstatni()
        ' These are relative paths, so the xml, xml\response and data folders are created under
        ' the process's current working directory.
        If Not Directory.Exists("xml") Then
            Directory.CreateDirectory("xml")
        End If
        If Not Directory.Exists("xml\response") Then
            Directory.CreateDirectory("xml\response")
        End If
        If Not Directory.Exists("data") Then
            Directory.CreateDirectory("data")
        End If

        LHead.Text = ""
        LVybSou.Text = ""
        LPolozek.Text = "0"
        If TBOddel.Text = "" Then TBOddel.Text = ";"
        ' BLoadFile is enabled for any non-empty path here, even before the file is known to
        ' exist.
        If TBVybSou.Text = "" Then
            BLoadFile.Enabled = False
        Else
            BLoadFile.Enabled = True
        End If
        If Not TBVybSou.Text = "" Then OFD1.FileName = TBVybSou.Text

        If CBKodovani.Text = "" Then CBKodovani.Text = "UTF-8"
        BSaveDokl.Enabled = False

        ' The grid is display-only, with one whole row selected at a time.
        With GVData
            .RowHeadersWidth = 15
            .RowTemplate.Height = 19
            .CellBorderStyle = DataGridViewCellBorderStyle.SunkenHorizontal
            .ColumnHeadersHeight = 20
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .BackgroundColor = Color.White
            .GridColor = Color.Black
            .ReadOnly = True
        End With

        Dim helpIni As New Help
        helpIni.NastavTooltipy()

        ' The company number for the selected company in CBFirma is used, falling back to IcZak
        ' when the lookup returns an empty string.
        Dim ic As String = New PJK.CisFirmyFunkce().dejIcFirmy(CBFirma.Text)
        If ic = "" Then ic = IcZak
        ' Addresses, warehouses, centres and orders are all loaded for the same number and then
        ' handed to DejAdrSkl and DejStrZak.
        P2dAdresa = NactiAdrSkl.NactiAdresy(ic)
        P2dSklad = NactiAdrSkl.NactiSklady(ic)
        p2dStred = NactiStr_Zak.NactiStrediska(ic)
        p2dZakaz = NactiStr_Zak.NactiZak(ic)
        DejAdrSkl(P2dAdresa, P2dSklad)
        DejStrZak(p2dStred, p2dZakaz)

        ' The file-name label is shown only when the saved path still points to an existing file.
        If Not TBVybSou.Text = "" Then
            If System.IO.File.Exists(TBVybSou.Text) Then
                LVybSou.Text = System.IO.Path.GetFileName(TBVybSou.Text)
                BLoadFile.Enabled = True
            End If
        End If

        If AutoAktualizace Then
            BAktAdrSkl.PerformClick()
        End If

    End Sub

    Private Sub Hlavni_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Dim obsl As New ObsluhaNastaveni 'uložení ostatních nastavení
        obsl.SaveNastOstatni()
    End Sub

    ''' <summary>
    ''' Runs when the settings form raises CloseForm, so changes made there are re-read into the
    ''' main form.
    ''' </summary>
    Private Sub Konec_nastaveni() Handles Nastaveni.CloseForm  'načte hodnoty nstavení do proměnných na ploše
        Dim obsl As New ObsluhaNastaveni
        obsl.NactiNast()
    End Sub

    Private Sub BNastav_Click(sender As Object, e As EventArgs) Handles BNastav.Click
        ' The main form is disabled only for the duration of the ShowIn call, then re-enabled and
        ' brought to the front.
        Me.Enabled = False
        Nastaveni.ShowIn(False, True, False)
        Me.Enabled = True
        Me.Activate()
    End Sub

    Private Sub BClose_Click(sender As Object, e As EventArgs) Handles BClose.Click
        Me.Close()
    End Sub

    Private Sub Logo_Click(sender As Object, e As EventArgs) Handles Logo.Click
        Process.Start("https://www.accounting-vendor.example/")
    End Sub

    Private Sub BVybSou_Click(sender As Object, e As EventArgs) Handles BVybSou.Click
        With OFD1
            If Not TBVybSou.Text = "" Then
                .InitialDirectory = System.IO.Path.GetDirectoryName(TBVybSou.Text)
            End If
            ' The file filter follows the selected source type; any choice other than CSV or XML
            ' gets the Excel filter.
            If RBCsv.Checked Then
                .Filter = "CSV File|*.csv;*.txt"
            ElseIf RBXml.Checked Then
                .Filter = "XML File|*.xml"
            Else
                .Filter = "Excel Office|*.xls;*.xlsx"
            End If
            ' The dialog's result is not checked; a cancelled dialog leaves FileName empty, which
            ' clears the path and disables BLoadFile.
            .FileName = ""
            .ShowDialog()
            TBVybSou.Text = .FileName
            LVybSou.Text = .SafeFileName
        End With
        If TBVybSou.Text = "" Then
            BLoadFile.Enabled = False
        Else
            BLoadFile.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all four source radio buttons. NUDHeadRow is assigned three times, and
    ''' the last assignment wins: for non-XML sources, the header-row and header-column inputs
    ''' exclude each other through ChBHeadCol.
    ''' </summary>
    Private Sub RBFile_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RBCsv.CheckedChanged, RBXlsAlter.CheckedChanged, RBXls.CheckedChanged, RBXml.CheckedChanged
        TBList.Enabled = RBXls.Checked
        NUDPorList.Enabled = RBXlsAlter.Checked
        CBKodovani.Enabled = RBCsv.Checked
        TBOddel.Enabled = RBCsv.Checked
        ChBAtributy.Enabled = RBXml.Checked
        NUDHeadRow.Enabled = RBCsv.Checked
        TBItemElement.Enabled = RBXml.Checked
        LItemXml.Visible = RBXml.Checked
        NUDHeadRow.Enabled = Not RBXml.Checked
        NUDHeadCol.Enabled = Not RBXml.Checked
        ChBHeadCol.Enabled = Not RBXml.Checked
        If Not RBXml.Checked Then
            NUDHeadCol.Enabled = ChBHeadCol.Checked
            NUDHeadRow.Enabled = Not ChBHeadCol.Checked
        End If
    End Sub

#Region "Načtení dat ze zdroja do listu"

    ''' <summary>
    ''' The result is about 7 px per character. For example, header "Name" gives (4+3)*7 = 49 and
    ''' text "abc" gives 21, which is raised to 70, so the width is 70. Sixty characters give 420,
    ''' which is capped at 300.
    ''' </summary>
    Private Function GetWidth(nazCol As String, txt As String) As Integer
        Dim i As Integer = 0
        Dim j As Integer = 0
        If Not IsNothing(nazCol) Then j = (nazCol.Length + 3) * 7
        If Not IsNothing(txt) Then i = txt.Length * 7
        If i < 50 Then i = 70
        If i < j Then i = j
        If i > 300 Then i = 300
        Return i
    End Function

    ''' <summary>
    ''' Handles LoadFile.DejData. Data arrives either as p2d, indexed (column, row) with row 0
    ''' holding the headers, or as a ready DataTable. pocCol is the last column index, so pocCol+1
    ''' columns are read.
    ''' </summary>
    Private Sub LoadFile_dejData(p2d As Object, pocRow As Integer, pocCol As Integer, ok As Boolean, table As DataTable, head As List(Of String)) Handles LoadFile.DejData
        progress.Hide()
        ' A data-bound grid cannot have its rows cleared directly, so the binding is dropped; an
        ' unbound grid is emptied row by row and column by column.
        If Not IsNothing(GVData.DataSource) Then
            GVData.DataSource = Nothing
            GVData.Refresh()
        Else
            GVData.Rows.Clear()
            GVData.Columns.Clear()
        End If
        If ok Then
            Dim pocitadlo As New MessagePJ
            Me.Activate()
            pocitadlo.Show()
            ' The status window stays open while the rows are copied; it is closed once the column
            ' widths are set.
            pocitadlo.MessagePJ("Načteno " & pocRow & " řádků, " & pocCol & " sloupců. Zpracovávám ...", "Zpracování dat")
            If IsNothing(table) Then
                For i As Integer = 0 To pocCol
                    GVData.Columns.Add(p2d(i, 0), i + 1 & " " & p2d(i, 0))
                Next

                For r As Integer = 1 To pocRow
                    GVData.Rows.Add()
                    ' Above 1000 rows, the counter is refreshed only every 100 rows to limit UI
                    ' updates.
                    If pocRow > 1000 Then
                        If r Mod 100 = 0 Then pocitadlo.Pocet(r.ToString)
                    Else
                        pocitadlo.Pocet(r.ToString)
                    End If

                    For c As Integer = 0 To pocCol
                        ' Grid row r-1 takes p2d row r, because p2d row 0 holds the headers used
                        ' as column names and captions.
                        GVData(c, r - 1).Value = p2d(c, r) 'probereme v ve směru od X0 k Xpocet
                    Next
                Next
            Else
                ' Headers are hidden while the table is bound, and the row count is then taken
                ' from the grid instead of the incoming pocRow.
                GVData.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                GVData.ColumnHeadersVisible = False
                GVData.DataSource = table
                GVData.ColumnHeadersVisible = True
                pocRow = GVData.Rows.Count
            End If


            ' Column widths are only adjusted when there are fewer than 20 columns, sized from the
            ' header name and the first row's value.
            If GVData.Columns.Count < 20 Then
                For i As Integer = 0 To GVData.Columns.Count - 1
                    If Not IsNothing(GVData.Rows(0).Cells(i).Value) Then GVData.Columns(i).Width = GetWidth(GVData.Columns(i).Name, GVData.Rows(0).Cells(i).Value.ToString)

                Next
            End If
            Nastav_orez()
            pocitadlo.Close()
            BSaveDokl.Enabled = True
            LPolozek.Text = pocRow & ""
            LHead.Text = ""
            ' Header parts are joined as, for example, "1 - A / 2 - B".
            If head.Count > 0 Then
                For i As Integer = 0 To head.Count - 1
                    If i <> 0 Then LHead.Text = LHead.Text + " / "
                    LHead.Text = LHead.Text & (i + 1) & " - " & head(i)
                Next
            End If
        End If
        ' The form is re-enabled whether or not loading succeeded.
        Me.Enabled = True
        Me.Activate()
    End Sub

#End Region


End Class
