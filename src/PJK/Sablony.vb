Namespace PJK

    ''' <summary>The templates of the column mapping, per document kind.</summary>
    Public Class SablNast
        Public Sub SaveSablona(typ As String, nazev As String, rezerva As String, radek As String)
        End Sub

        Public Function LoadSablona(typ As String, nazev As String) As String
            Return ""
        End Function

        Public Function DejSeznamSablon(typ As String) As String()
            Return {}
        End Function

        Public Sub DelSabl(typ As String, nazev As String)
        End Sub

        Public Function DejNum(txt As Object) As Integer
            If IsNothing(txt) OrElse CStr(txt) = "" Then Return 0
            Return CInt(txt)
        End Function
    End Class

    ''' <summary>Asks for the new name of a template to rename or copy.</summary>
    Public Class SablRename
        Public Event CloseFormOk(novyNazev As String)
        Public Event CloseForm()

        Public Sub ShowIn(akce As String, typ As String, nazev As String)
            RaiseEvent CloseForm()
        End Sub
    End Class

    ''' <summary>The settings dialog.</summary>
    Public Class Nastaveni
        Public Event CloseForm()

        Public Sub ShowIn(a As Boolean, b As Boolean, c As Boolean)
            RaiseEvent CloseForm()
        End Sub
    End Class

End Namespace
