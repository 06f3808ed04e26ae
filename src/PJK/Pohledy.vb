Namespace PJK

    ''' <summary>
    ''' Shows a cached list in a grid beside the disabled main window; picking a record (double-click
    ''' or Vybrat) hands back its text shown in the box (field 1), and closing raises CloseForm.
    ''' </summary>
    Public Class ViewAdresa
        ''' <summary>
        ''' Picking a row raises CloseFormOk with the text of column 1 of that row, not its Id. The
        ''' window is then closed, which raises CloseForm, so a pick fires CloseFormOk first and
        ''' CloseForm after it.
        ''' </summary>
        Public Event CloseFormOk(txt As String)
        Public Event CloseForm()

        ''' <summary>
        ''' Derived classes replace Titulek and Sloupce in their constructors before ShowIn runs,
        ''' and the number of columns decides how many fields of each record are shown.
        ''' </summary>
        Protected Titulek As String = "Adresy"
        Protected Sloupce() As String = {"Id", "Firma / jméno", "Obec", "IČ", "Ulice", "PSČ"}

        ''' <summary>
        ''' p2d is late-bound and read as a 2-D array indexed (field, record), as the cache lists
        ''' are. GetLength(1) gives the records and GetLength(0) gives the fields. Nothing shows an
        ''' empty grid.
        ''' </summary>
        Public Sub ShowIn(p2d As Object)
            ' The window is shown modeless with Show, so ShowIn returns at once and the choice
            ' comes back only through the events.
            Dim okno As New Form With {.Text = Titulek, .Size = New Size(700, 450), .StartPosition = FormStartPosition.CenterScreen, .ShowInTaskbar = False}
            Dim grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .RowHeadersVisible = False,
                                               .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False,
                                               .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
            Dim vybrat As New Button With {.Text = "Vybrat", .Dock = DockStyle.Bottom, .Height = 30}
            For Each sloupec As String In Sloupce
                grid.Columns.Add(sloupec, sloupec)
            Next
            If Not IsNothing(p2d) Then
                For r As Integer = 0 To p2d.GetLength(1) - 1
                    Dim radek(Sloupce.Length - 1) As Object
                    ' Fields beyond the columns are dropped and missing fields stay empty. For
                    ' example, ViewSklady has 2 columns, so from a 6-field array it shows fields 0
                    ' and 1.
                    For p As Integer = 0 To Math.Min(Sloupce.Length, p2d.GetLength(0)) - 1
                        radek(p) = p2d(p, r)
                    Next
                    grid.Rows.Add(radek)
                Next
            End If
            Dim vyber = Sub()
                            ' In an empty grid there is no current row, so Vybrat does nothing and
                            ' the window stays open.
                            If grid.CurrentRow Is Nothing Then Return
                            RaiseEvent CloseFormOk(CStr(grid.CurrentRow.Cells(1).Value))
                            okno.Close()
                        End Sub
            AddHandler vybrat.Click, Sub() vyber()
            ' A double-click on the header row gives RowIndex -1 and is ignored.
            AddHandler grid.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then vyber()
            ' FormClosed fires on any close, including the title-bar close with no pick.
            AddHandler okno.FormClosed, Sub() RaiseEvent CloseForm()
            okno.Controls.Add(grid)
            okno.Controls.Add(vybrat)
            okno.Show()
        End Sub
    End Class

    Public Class ViewSklady
        Inherits ViewAdresa
        Public Sub New()
            Titulek = "Sklady"
            ' With two columns, cell 1 of a row, the text handed back, is the store code.
            Sloupce = {"Id", "Sklad"}
        End Sub
    End Class

    Public Class ViewStrediska
        Inherits ViewAdresa
        Public Sub New()
            Titulek = "Střediska"
            Sloupce = {"Id", "Středisko", "Název"}
        End Sub
    End Class

    Public Class ViewZakazky
        Inherits ViewAdresa
        Public Sub New()
            Titulek = "Zakázky"
            Sloupce = {"Id", "Zakázka", "Text"}
        End Sub
    End Class

    ''' <summary>
    ''' Modal editor of the company list data\firmy.txt, one company a row (IČ, name, database);
    ''' Uložit writes the rows that have a name.
    ''' </summary>
    Public Class CisFirmy
        Public Event CloseForm()

        ''' <summary>
        ''' ShowDialog blocks, so CloseForm is raised only after the window is closed, whether or
        ''' not Uložit was used.
        ''' </summary>
        Public Sub ShowIn()
            Dim okno As New Form With {.Text = "Firmy", .Size = New Size(600, 400), .StartPosition = FormStartPosition.CenterScreen, .ShowInTaskbar = False}
            Dim grid As New DataGridView With {.Dock = DockStyle.Fill, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
            Dim ulozit As New Button With {.Text = "Uložit", .Dock = DockStyle.Bottom, .Height = 30}
            grid.Columns.Add("ic", "IČ")
            grid.Columns.Add("nazev", "Název")
            grid.Columns.Add("databaze", "Databáze")
            If IO.File.Exists(CisFirmyFunkce.SouborFirem) Then
                For Each radek As String In IO.File.ReadAllLines(CisFirmyFunkce.SouborFirem)
                    ' A line without a semicolon is skipped. Only the first three fields are kept,
                    ' and a two-field line leaves the database cell empty.
                    If radek.Contains(";") Then grid.Rows.Add(radek.Split(";"c).Take(3).ToArray())
                Next
            End If
            AddHandler ulozit.Click,
                Sub()
                    ' EndEdit commits the cell still being edited; without it, the last typed
                    ' value would be lost.
                    grid.EndEdit()
                    Dim radky As New List(Of String)
                    ' The grid's new-row placeholder is included in Rows, but its empty name cell
                    ' makes the test below drop it, as it drops any row without a name.
                    For Each r As DataGridViewRow In grid.Rows
                        If CStr(r.Cells(1).Value) <> "" Then radky.Add(CStr(r.Cells(0).Value) & ";" & CStr(r.Cells(1).Value) & ";" & CStr(r.Cells(2).Value))
                    Next
                    IO.File.WriteAllLines(CisFirmyFunkce.SouborFirem, radky)
                    okno.Close()
                End Sub
            okno.Controls.Add(grid)
            okno.Controls.Add(ulozit)
            okno.ShowDialog()
            RaiseEvent CloseForm()
        End Sub
    End Class

End Namespace
