Namespace PJK

    ''' <summary>
    ''' Runs POHODA's XML import of a data pack in the xml folder: xml\name.xml is imported through
    ''' the ini xml\name.ini and POHODA answers in xml\response\name.xml.
    ''' </summary>
    Public Class KontrolaXml

        ''' <summary>Writes the ini of POHODA's XML import for the data pack xml\nazev.xml.</summary>
        Public Sub DejIni(nazev As String, database As String)
            IO.File.WriteAllLines(VPracovni("\xml\" & nazev & ".ini"), {
                "[XML]",
                "input_xml=" & VPracovni("\xml\" & nazev & ".xml"),
                "response_xml=" & VPracovni("\xml\response\" & nazev & ".xml"),
                "database=" & database,
                "check_duplicity=0",
                "format_output=1"}, Text.Encoding.Default)
        End Sub

        ''' <summary>
        ''' Runs Pohoda.exe /XML with the ini of DejIni, waits for it and reads its response: "" when
        ''' the pack and every item were imported, else the error texts, one a line.
        ''' </summary>
        Public Function VolejPohodu(nazev As String, pathPohoda As String, jmeno As String, heslo As String, cekat As Boolean) As String
            Dim exe As String = IO.Path.Combine(pathPohoda, "Pohoda.exe")
            Dim odpoved As String = VPracovni("\xml\response\" & nazev & ".xml")
            If Not IO.File.Exists(exe) Then Return "Program POHODA nebyl nalezen: " & exe
            Try
                Dim argumenty As String = "/XML """ & jmeno & """ """ & heslo & """ """ & VPracovni("\xml\" & nazev & ".ini") & """"
                Using proces As Process = Process.Start(New ProcessStartInfo(exe, argumenty) With {.UseShellExecute = False})
                    proces.WaitForExit()
                End Using
                If Not IO.File.Exists(odpoved) Then Return "POHODA nevrátila odpověď: " & odpoved
                Dim doc As New Xml.XmlDocument
                Using vstup As IO.Stream = IO.File.OpenRead(odpoved)
                    doc.Load(vstup)
                End Using
                Dim chyby As New List(Of String)
                For Each prvek As Xml.XmlElement In doc.SelectNodes("//*[local-name()='responsePack' or local-name()='responsePackItem']")
                    If prvek.GetAttribute("state") <> "ok" Then
                        Dim text As String = prvek.GetAttribute("note")
                        If text = "" Then text = "Import neproběhl (" & prvek.GetAttribute("id") & ")."
                        If Not chyby.Contains(text) Then chyby.Add(text)
                    End If
                Next
                Return String.Join(vbNewLine, chyby)
            Catch ex As Exception
                Return "Chyba volání POHODA: " & ex.Message
            End Try
        End Function

        Public Function NotEmptyOrDbNull(hodnota As Object) As Boolean
            Return Not IsDBNull(hodnota) AndAlso Not IsNothing(hodnota) AndAlso CStr(hodnota) <> ""
        End Function
    End Class

    Public Class Cisla
        ''' <summary>A number in POHODA's format: "1 234,50" gives "1234.50".</summary>
        Public Function DejCisloPohoda(hodnota As Object) As String
            If IsDBNull(hodnota) OrElse IsNothing(hodnota) Then Return ""
            If TypeOf hodnota Is Double OrElse TypeOf hodnota Is Decimal OrElse TypeOf hodnota Is Single Then
                Return CType(hodnota, IFormattable).ToString(Nothing, Globalization.CultureInfo.InvariantCulture)
            End If
            Return CStr(hodnota).Replace(" ", "").Replace(ChrW(160), "").Replace(",", ".")
        End Function

        ''' <summary>A number to compute with, 0 for "", DBNull or a text that is no number.</summary>
        Public Function DejCisloVypocet(hodnota As Object) As Double
            Dim cislo As Double = 0
            Double.TryParse(DejCisloPohoda(hodnota), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, cislo)
            Return cislo
        End Function
    End Class

    Public Class DateWork
        ''' <summary>
        ''' Reads hodnota by the mask format (R year, M month, D day, every other character as it
        ''' stands, e.g. DD.MM.RRRR) and writes it in the order poradi ("rmd") joined by oddel;
        ''' "" when it cannot.
        ''' </summary>
        Public Function DejDatum(hodnota As Object, format As String, oddel As String, poradi As String) As String
            Dim text As String = If(IsDBNull(hodnota) OrElse IsNothing(hodnota), "", CStr(hodnota).Trim())
            Dim casti As New Dictionary(Of Char, String) From {{"R"c, ""}, {"M"c, ""}, {"D"c, ""}}
            format = If(format, "").ToUpper()
            If format = "" OrElse text.Length < format.Length Then Return ""
            For i As Integer = 0 To format.Length - 1
                If casti.ContainsKey(format(i)) Then casti(format(i)) &= text(i)
            Next
            Try
                Dim rok As Integer = CInt(casti("R"c))
                If casti("R"c).Length <= 2 Then rok += 2000
                Dim datum As New Date(rok, CInt(casti("M"c)), CInt(casti("D"c)))
                Dim vysl As New List(Of String)
                For Each c As Char In poradi.ToLower()
                    vysl.Add(If(c = "r"c, datum.ToString("yyyy"), If(c = "m"c, datum.ToString("MM"), datum.ToString("dd"))))
                Next
                Return String.Join(oddel, vysl)
            Catch ex As Exception
                Return ""
            End Try
        End Function
    End Class

    Public Class StringWork
        ''' <summary>At most delka characters from start; "" where the text is shorter.</summary>
        Public Function GetSubstring(txt As String, start As Integer, delka As Integer) As String
            If IsNothing(txt) OrElse start >= txt.Length Then Return ""
            Return txt.Substring(start, Math.Min(delka, txt.Length - start))
        End Function

        ''' <summary>
        ''' A text for a field of a line split at ";" (a template, nastav.csv): its semicolons are kept
        ''' as the unit separator character, so that they split no field.
        ''' </summary>
        Public Function BezStredniku(txt As String) As String
            Return Replace(txt, ";", ChrW(31))
        End Function

        ''' <summary>The text of such a field as it was typed.</summary>
        Public Function SeStredniky(txt As String) As String
            Return Replace(txt, ChrW(31), ";")
        End Function
    End Class

End Namespace
