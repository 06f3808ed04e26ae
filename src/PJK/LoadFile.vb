Namespace PJK

    ''' <summary>
    ''' Reads the source file of the import (1 Excel through its automation object, 2 Excel through
    ''' ExcelDataReader, 3 CSV or text, 4 XML) and hands it back through DejData on the calling
    ''' thread, on failure too (ok False, after a message).
    ''' </summary>
    Public Class LoadFile

        ''' <summary>
        ''' p2d is indexed (column, row): row 0 holds the column names, rows 1 to pocRow the data,
        ''' pocCol is the last column index. Reader 1 also hands back table, which the form shows
        ''' instead, its columns named "1 name". Every cell is a string, "" when empty. head holds the
        ''' header's values.
        ''' </summary>
        Public Event DejData(p2d As Object, pocRow As Integer, pocCol As Integer, ok As Boolean, table As DataTable, head As List(Of String))

        Public Sub New()
        End Sub

        Public Sub New(soubor As String, grid As DataGridView)
        End Sub

        ''' <summary>
        ''' odRow is the file's row (1-based) with the column names. The header is row headRow, or
        ''' with headSvisle the rows above odRow in column headCol (1-based); 0 means none.
        ''' </summary>
        Public Sub NactiFile(typ As Integer, soubor As String, list As String, odRow As Integer, oddel As String, kodovani As String,
                             poradiListu As Integer, rezerva As String, headSvisle As Boolean, headRow As Integer, headCol As Integer,
                             rezerva2 As String, rezerva3 As Boolean)
            Dim radky As List(Of String()) = Nothing
            Try
                If typ = 1 Then
                    radky = NactiExcel(soubor, list)
                ElseIf typ = 2 Then
                    radky = NactiAlter(soubor, poradiListu)
                Else
                    radky = New List(Of String())
                    For Each radek As String In IO.File.ReadAllLines(soubor, Text.Encoding.GetEncoding(kodovani))
                        radky.Add(radek.Split({oddel}, StringSplitOptions.None))
                    Next
                End If
            Catch ex As Exception
                Chyba(ex)
                Return
            End Try
            Dim head As New List(Of String)
            If headSvisle Then
                If headCol > 0 Then
                    For r As Integer = 0 To Math.Min(odRow - 1, radky.Count) - 1
                        head.Add(Bunka(radky(r), headCol - 1))
                    Next
                End If
            ElseIf headRow > 0 AndAlso headRow <= radky.Count Then
                For c As Integer = 0 To radky(headRow - 1).Length - 1
                    head.Add(Bunka(radky(headRow - 1), c))
                Next
            End If
            Predej(radky.Skip(odRow - 1).ToList(), typ = 1, head)
        End Sub

        ''' <summary>Each item element is a row; its child elements, or its attributes, the columns.</summary>
        Public Sub NactiFile(typ As Integer, soubor As String, list As String, odRow As Integer, oddel As String, kodovani As String,
                             poradiListu As Integer, rezerva As String, headRow As Integer, itemElement As String, atributy As Boolean)
            Dim polozky As New List(Of Dictionary(Of String, String))
            Dim nazvy As New List(Of String)
            Try
                Dim doc As New Xml.XmlDocument
                doc.Load(soubor)
                For Each prvek As Xml.XmlElement In doc.GetElementsByTagName(itemElement)
                    Dim polozka As New Dictionary(Of String, String)
                    If atributy Then
                        For Each atribut As Xml.XmlAttribute In prvek.Attributes
                            polozka(atribut.Name) = atribut.Value
                        Next
                    Else
                        For Each uzel As Xml.XmlNode In prvek.ChildNodes
                            If TypeOf uzel Is Xml.XmlElement Then polozka(uzel.Name) = uzel.InnerText
                        Next
                    End If
                    For Each nazev As String In polozka.Keys
                        If Not nazvy.Contains(nazev) Then nazvy.Add(nazev)
                    Next
                    polozky.Add(polozka)
                Next
            Catch ex As Exception
                Chyba(ex)
                Return
            End Try
            Dim radky As New List(Of String()) From {nazvy.ToArray()}
            For Each polozka In polozky
                radky.Add(nazvy.Select(Function(n) If(polozka.ContainsKey(n), polozka(n), "")).ToArray())
            Next
            Predej(radky, False, New List(Of String))
        End Sub

        ''' <summary>Excel's automation object, created late bound as on Windows; the sheet by name.</summary>
        Private Function NactiExcel(soubor As String, list As String) As List(Of String())
            Dim radky As New List(Of String())
            Dim excel As Object = CreateObject("Excel.Application")
            Try
                Dim kniha As Object = excel.Workbooks.Open(soubor)
                Dim oblast As Object = kniha.Worksheets(list).UsedRange
                Dim hodnoty As Object(,) = oblast.Value
                kniha.Close(False)
                ' UsedRange starts at its first used cell; the rows and columns before it stay empty.
                For r As Integer = 1 To oblast.Row - 1
                    radky.Add({})
                Next
                For r As Integer = 1 To hodnoty.GetUpperBound(0)
                    Dim radek(oblast.Column + hodnoty.GetUpperBound(1) - 2) As String
                    For c As Integer = 1 To hodnoty.GetUpperBound(1)
                        radek(oblast.Column + c - 2) = Convert.ToString(hodnoty(r, c))
                    Next
                    radky.Add(radek)
                Next
            Finally
                excel.Quit()
            End Try
            Return radky
        End Function

        ''' <summary>The ExcelDataReader package; the sheet by order, 1 = first.</summary>
        Private Function NactiAlter(soubor As String, poradiListu As Integer) As List(Of String())
            Dim radky As New List(Of String())
            Using proud As IO.Stream = IO.File.Open(soubor, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite),
                  ctenar As ExcelDataReader.IExcelDataReader = ExcelDataReader.ExcelReaderFactory.CreateReader(proud)
                For i As Integer = 2 To poradiListu
                    If Not ctenar.NextResult() Then Throw New Exception("Soubor nemá list s pořadím " & poradiListu & ".")
                Next
                Do While ctenar.Read()
                    Dim radek(ctenar.FieldCount - 1) As String
                    For c As Integer = 0 To ctenar.FieldCount - 1
                        radek(c) = Convert.ToString(ctenar.GetValue(c))
                    Next
                    radky.Add(radek)
                Loop
            End Using
            Return radky
        End Function

        ''' <summary>radky(0) holds the column names, the rest the data.</summary>
        Private Sub Predej(radky As List(Of String()), tabulkou As Boolean, head As List(Of String))
            If radky.Count < 2 Then
                Chyba(New Exception("Od zadaného řádku nejsou v souboru žádná data."))
                Return
            End If
            Dim pocRow As Integer = radky.Count - 1
            Dim pocCol As Integer = radky.Max(Function(r) r.Length) - 1
            Dim p2d(pocCol, pocRow) As String
            For r As Integer = 0 To pocRow
                For c As Integer = 0 To pocCol
                    p2d(c, r) = Bunka(radky(r), c)
                Next
            Next
            Dim table As DataTable = Nothing
            If tabulkou Then
                table = New DataTable
                For c As Integer = 0 To pocCol
                    table.Columns.Add(c + 1 & " " & p2d(c, 0))
                Next
                For r As Integer = 1 To pocRow
                    table.Rows.Add(Enumerable.Range(0, pocCol + 1).Select(Function(c) CObj(p2d(c, r))).ToArray())
                Next
            End If
            RaiseEvent DejData(p2d, pocRow, pocCol, True, table, head)
        End Sub

        Private Function Bunka(radek As String(), c As Integer) As String
            If c < radek.Length AndAlso radek(c) IsNot Nothing Then Return radek(c)
            Return ""
        End Function

        Private Sub Chyba(ex As Exception)
            MessageBox.Show("Soubor se nepodařilo načíst:" & vbCrLf & ex.Message, "Chyba načítání", MessageBoxButtons.OK, MessageBoxIcon.Error)
            RaiseEvent DejData(Nothing, 0, 0, False, Nothing, New List(Of String))
        End Sub

        ''' <summary>The values of LHead's "1 - A / 2 - B": A, B.</summary>
        Public Function GetHead(txt As String) As List(Of String)
            Dim head As New List(Of String)
            If txt = "" Then Return head
            For Each cast As String In txt.Split({" / "}, StringSplitOptions.None)
                head.Add(cast.Substring(cast.IndexOf(" - ") + 3))
            Next
            Return head
        End Function

        ''' <summary>
        ''' One header per document of the data (a String(,) indexed (column, row) or a DataTable):
        ''' the whole first row of each new non-empty value of column klic; with klic -1 the first
        ''' row alone.
        ''' </summary>
        Public Function GetHeadXml(data As Object, sloupce As List(Of Integer), klic As Integer) As List(Of List(Of String))
            Dim table As DataTable = TryCast(data, DataTable)
            Dim hodnota = Function(c As Integer, r As Integer) Convert.ToString(If(table Is Nothing, data(c, r), table.Rows(r)(c)))
            Dim pocRow As Integer = If(table Is Nothing, data.GetLength(1), table.Rows.Count)
            Dim pocCol As Integer = If(table Is Nothing, data.GetLength(0), table.Columns.Count)
            Dim hlavicky As New List(Of List(Of String)), klice As New List(Of String)
            For r As Integer = 0 To pocRow - 1
                Dim kl As String = If(klic < 0, "", hodnota(klic, r))
                If If(klic < 0, r = 0, kl <> "" AndAlso Not klice.Contains(kl)) Then
                    klice.Add(kl)
                    hlavicky.Add(Enumerable.Range(0, pocCol).Select(Function(c) hodnota(c, r)).ToList())
                End If
            Next
            Return hlavicky
        End Function

        ''' <summary>The store of a cell holding a store or a division: the text before the first "/".</summary>
        Public Function DejSklad(bunka As Object) As String
            Dim text As String = Convert.ToString(bunka)
            If text.Contains("/") Then text = text.Substring(0, text.IndexOf("/"))
            Return text.Trim()
        End Function

        ''' <summary>POHODA's roundingDocument code for a CBZpusZaokr text, "" for none chosen.</summary>
        Public Function GetZaokrouhleni(txt As String) As String
            Dim texty() As String = {"Doklad nezaokrouhlovat", "Matematicky na koruny", "Matematicky na padesátníky", "Matematicky na desetníky",
                                     "Nahoru na koruny", "Nahoru na padesátníky", "Nahoru na desetníky", "Dolů na koruny", "Dolů na padesátníky", "Dolů na desetníky"}
            Dim kody() As String = {"none", "math2one", "math2half", "math2tenth", "up2one", "up2half", "up2tenth", "down2one", "down2half", "down2tenth"}
            Dim i As Integer = Array.IndexOf(texty, txt)
            Return If(i < 0, "", kody(i))
        End Function
    End Class

    ''' <summary>Non-modal progress window; a closed one is made anew by the next ShowIn.</summary>
    Public Class Progress
        Private okno As Form

        Public Sub ShowIn(styl As ProgressBarStyle, titulek As String, text As String, Optional a As String = "", Optional b As String = "")
            If okno Is Nothing OrElse okno.IsDisposed Then
                okno = New Form With {.FormBorderStyle = FormBorderStyle.FixedToolWindow, .StartPosition = FormStartPosition.CenterScreen,
                                      .ClientSize = New Size(360, 70), .ShowInTaskbar = False, .TopMost = True}
                okno.Controls.Add(New Label With {.Location = New Point(10, 10), .AutoSize = True})
                okno.Controls.Add(New ProgressBar With {.Location = New Point(10, 38), .Size = New Size(340, 20)})
            End If
            okno.Text = titulek
            okno.Controls(0).Text = text
            CType(okno.Controls(1), ProgressBar).Style = styl
            okno.Show()
            okno.Refresh()
        End Sub

        Public Sub Hide()
            If okno IsNot Nothing Then okno.Hide()
        End Sub

        Public Sub Close()
            If okno IsNot Nothing Then okno.Close()
        End Sub
    End Class

End Namespace

Namespace PJControls

    ''' <summary>The row counter window shown while the grid is filled; it repaints at each count.</summary>
    Public Class MessagePJ
        Inherits Form

        Private ReadOnly LText As New Label With {.Location = New Point(10, 10), .AutoSize = True}
        Private ReadOnly LPocet As New Label With {.Location = New Point(10, 38), .AutoSize = True}

        Public Sub New()
            FormBorderStyle = FormBorderStyle.FixedToolWindow
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(400, 70)
            ShowInTaskbar = False
            TopMost = True
            Controls.AddRange({LText, LPocet})
        End Sub

        Public Sub MessagePJ(text As String, titulek As String)
            Me.Text = titulek
            LText.Text = text
            Refresh()
        End Sub

        Public Sub Pocet(pocet As String)
            LPocet.Text = "Zpracováno řádků: " & pocet
            LPocet.Refresh()
        End Sub
    End Class

End Namespace
