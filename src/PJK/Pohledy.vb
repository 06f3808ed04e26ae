Namespace PJK

    ''' <summary>Shows a cached list in a grid; picking a record hands its text back.</summary>
    Public Class ViewAdresa
        Public Event CloseFormOk(txt As String)
        Public Event CloseForm()

        Public Sub ShowIn(p2d As Object)
            RaiseEvent CloseForm()
        End Sub
    End Class

    Public Class ViewSklady
        Inherits ViewAdresa
    End Class

    Public Class ViewStrediska
        Inherits ViewAdresa
    End Class

    Public Class ViewZakazky
        Inherits ViewAdresa
    End Class

    ''' <summary>Editor of the company list data\firmy.txt.</summary>
    Public Class CisFirmy
        Public Event CloseForm()

        Public Sub ShowIn()
            RaiseEvent CloseForm()
        End Sub
    End Class

End Namespace
