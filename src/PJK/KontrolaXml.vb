Namespace PJK

    ''' <summary>Runs POHODA's XML import of a data pack in the xml folder.</summary>
    Public Class KontrolaXml
        Public Sub DejIni(nazev As String, database As String)
        End Sub

        Public Function VolejPohodu(nazev As String, pathPohoda As String, jmeno As String, heslo As String, cekat As Boolean) As String
            Return "Není implementováno."
        End Function

        Public Function NotEmptyOrDbNull(hodnota As Object) As Boolean
            Return Not IsDBNull(hodnota) AndAlso Not IsNothing(hodnota) AndAlso CStr(hodnota) <> ""
        End Function
    End Class

    Public Class Cisla
        Public Function DejCisloPohoda(hodnota As Object) As String
            Return CStr(hodnota)
        End Function

        Public Function DejCisloVypocet(hodnota As Object) As Double
            Return 0
        End Function
    End Class

    Public Class DateWork
        Public Function DejDatum(hodnota As Object, format As String, oddel As String, poradi As String) As String
            Return ""
        End Function
    End Class

    Public Class StringWork
        Public Function GetSubstring(txt As String, start As Integer, delka As Integer) As String
            Return txt
        End Function
    End Class

End Namespace
