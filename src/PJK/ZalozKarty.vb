Namespace PJK

    ''' <summary>A stock item to be created in POHODA when it lacks it.</summary>
    Public Class DataZasoby
        Public Property Kod As String
        Public Property Id As String
        Public Property Ean As String
        Public Property Name As String
        Public Property Sklad As String
        Public Property DPHNakup As String
        Public Property DPHProdej As String
        Public Property CenaZaMjNakup As Object
        Public Property CenaZaMjProdej As Object
    End Class

    ''' <summary>Creates in POHODA the stock cards it lacks.</summary>
    Public Class ZalozKarty
        Public Event EndZalozKarty(chyba As String)

        Public Sub ZalozKarty(pathPohoda As String, ic As String, database As String, jmeno As String, heslo As String,
                              sklad As String, polozky As List(Of DataZasoby), adresa As String, cenovaSkupina As String)
            RaiseEvent EndZalozKarty("Není implementováno.")
        End Sub
    End Class

    ''' <summary>Declared by SaveFakt; no member of it is used.</summary>
    Public Class ZalozAdresy
    End Class

End Namespace
