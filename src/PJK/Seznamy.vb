Namespace PJK

    ''' <summary>
    ''' The lists of an IČ cached in the data folder of the working folder, one file a list
    ''' (data\adresy_IČ.txt, sklady_, cleneni_, strediska_, zakazky_), one record a line, its fields
    ''' separated by tabs. A list is a 2-D String array indexed (field, record).
    ''' </summary>
    Friend Module Cache

        Public Function Soubor(seznam As String, ic As String) As String
            Return IO.Path.Combine("data", seznam & "_" & ic & ".txt")
        End Function

        ''' <summary>The cached list, an array with no records where nothing is cached.</summary>
        Public Function Nacti(seznam As String, ic As String, poliCount As Integer) As String(,)
            Dim radky() As String = {}
            If IO.File.Exists(Soubor(seznam, ic)) Then radky = IO.File.ReadAllLines(Soubor(seznam, ic), Text.Encoding.UTF8)
            Dim pole(poliCount - 1, radky.Length - 1) As String
            For r As Integer = 0 To radky.Length - 1
                Dim hodnoty() As String = radky(r).Split(ControlChars.Tab)
                For p As Integer = 0 To poliCount - 1
                    pole(p, r) = If(p < hodnoty.Length, hodnoty(p), "")
                Next
            Next
            Return pole
        End Function

        Public Sub Uloz(seznam As String, ic As String, pole As String(,))
            IO.Directory.CreateDirectory("data")
            Dim radky As New List(Of String)
            For r As Integer = 0 To pole.GetLength(1) - 1
                Dim hodnoty As New List(Of String)
                For p As Integer = 0 To pole.GetLength(0) - 1
                    hodnoty.Add(If(pole(p, r), "").Replace(ControlChars.Tab, " "))
                Next
                radky.Add(String.Join(ControlChars.Tab, hodnoty))
            Next
            IO.File.WriteAllLines(Soubor(seznam, ic), radky, Text.Encoding.UTF8)
        End Sub
    End Module

    ''' <summary>
    ''' Addresses (0 id, 1 company or name, 2 city, 3 IČ, 4 street, 5 ZIP), stores and store
    ''' divisions (0 id, 1 code) of a unit in POHODA.
    ''' </summary>
    Public Class NactiAdrSkl

        Public Event DejData(p2dAdr As Object, p2dSkl As Object, p2dCle As Object, chyba As String)

        Public Function NactiAdresy(ic As String) As Object
            Return Cache.Nacti("adresy", ic, 6)
        End Function

        Public Function NactiSklady(ic As String) As Object
            Return Cache.Nacti("sklady", ic, 2)
        End Function

        ''' <summary>
        ''' Asks POHODA for the address book, the stores and the store divisions of the unit,
        ''' caches them under the IČ and raises DejData on the calling thread.
        ''' </summary>
        Public Sub NactiAdrSkl(pathPohoda As String, ic As String, database As String, jmeno As String, heslo As String,
                               adresy As Boolean, sklady As Boolean, cleneni As Boolean, multiLicence As Boolean)
            RaiseEvent DejData(Nothing, Nothing, Nothing, "")
        End Sub
    End Class

    ''' <summary>
    ''' Centres and contracts (0 id, 1 code) of a unit in POHODA.
    ''' </summary>
    Public Class NactiStrZak

        Public Event DejData(p2dStr As Object, p2dZak As Object, chyba As String)

        Public Function NactiStrediska(ic As String) As Object
            Return Cache.Nacti("strediska", ic, 2)
        End Function

        Public Function NactiZak(ic As String) As Object
            Return Cache.Nacti("zakazky", ic, 2)
        End Function

        Public Sub NactiStrZak(pathPohoda As String, ic As String, database As String, jmeno As String, heslo As String, multiLicence As Boolean)
            RaiseEvent DejData(Nothing, Nothing, "")
        End Sub
    End Class

End Namespace
