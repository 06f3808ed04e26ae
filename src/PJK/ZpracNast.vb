Namespace ZALNOVIA

    ''' <summary>
    ''' Reads and writes the program's settings files in the working folder: nastav.txt (the
    ''' connection to POHODA) and nastav.ini (the customer's IČ, passwords, licence and feature
    ''' settings). Each file holds one value a line in a fixed order. A missing file or line gives ""
    ''' and, at the positions of switches, False.
    ''' </summary>
    Public Class ZpracNast

        Public Const SouborIni As String = "nastav.ini"

        ' nastav.txt: 0 PathPohoda, 1 ServerName, 2 Database, 3 NameAdmin, 4 NameUziv,
        ' 5 NotMicrosoftPass, 6 BezZalohy, 7 AutoAktualizace
        Private Shared ReadOnly boolNast() As Integer = {5, 6, 7}
        ' nastav.ini: 0 IcZak, 1 PassAdmin, 2 PassUziv, 3 EditSabl, 4 DatPlatnosti, 5 PlatNeomezovat,
        ' 6 SkrytSQL, 7 PovolitZalKarty, 8, 9, 10 MultiLicence
        Private Shared ReadOnly boolIni() As Integer = {3, 5, 6, 7, 10}

        Public Function LoadNast(soubor As String) As Object()
            Return Nacti(soubor, 8, boolNast)
        End Function

        Public Function LoadIni(zapis As Boolean) As Object()
            Return Nacti(SouborIni, 11, boolIni)
        End Function

        Public Sub SaveNast(soubor As String, pole As Object())
            Uloz(soubor, pole)
        End Sub

        Public Sub SaveIni(pole As Object())
            Uloz(SouborIni, pole)
        End Sub

        Private Function Nacti(soubor As String, pocet As Integer, logicke() As Integer) As Object()
            Dim radky() As String = {}
            If IO.File.Exists(soubor) Then radky = IO.File.ReadAllLines(soubor)
            Dim pole(pocet - 1) As Object
            For i As Integer = 0 To pocet - 1
                Dim hodnota As String = If(i < radky.Length, radky(i), "")
                If Array.IndexOf(logicke, i) > -1 Then
                    pole(i) = hodnota.Trim().Equals("True", StringComparison.OrdinalIgnoreCase)
                Else
                    pole(i) = hodnota
                End If
            Next
            Return pole
        End Function

        Private Sub Uloz(soubor As String, pole As Object())
            IO.File.WriteAllLines(soubor, pole.Select(Function(h) CStr(h)).ToArray())
        End Sub
    End Class

End Namespace
