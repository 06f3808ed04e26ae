Namespace PJK

    ''' <summary>
    ''' Reads the company list data\firmy.txt of the working folder: one company a line,
    ''' "IČ;name;database".
    ''' </summary>
    Public Class CisFirmyFunkce

        Public Shared ReadOnly Property SouborFirem As String
            Get
                Return VPracovni("\data\firmy.txt")
            End Get
        End Property

        ''' <summary>The IČ of the company of that name, "" for none.</summary>
        Public Function dejIcFirmy(nazev As String) As String
            Dim pole() As String = NajdiFirmu(nazev)
            If IsNothing(pole) Then Return ""
            Return pole(0)
        End Function

        ''' <summary>"IČ;database" of the company of that name, "" for none.</summary>
        Public Function dejFirmu(nazev As String) As String
            Dim pole() As String = NajdiFirmu(nazev)
            If IsNothing(pole) Then Return ""
            Return pole(0) & ";" & If(pole.Length > 2, pole(2), "")
        End Function

        Private Function NajdiFirmu(nazev As String) As String()
            If String.IsNullOrEmpty(nazev) OrElse Not IO.File.Exists(SouborFirem) Then Return Nothing
            For Each radek As String In IO.File.ReadAllLines(SouborFirem)
                Dim pole() As String = radek.Split(";"c)
                If pole.Length > 1 AndAlso pole(1) = nazev Then Return pole
            Next
            Return Nothing
        End Function
    End Class

End Namespace

Namespace PJK

    ''' <summary>
    ''' Paths in the working folder written as the program writes them (folder &amp; "\xml\" &amp; name),
    ''' so the library finds what the program writes and the other way round. Under Linux they are
    ''' plain file names.
    ''' </summary>
    Friend Module Cesty
        Public Function VPracovni(cesta As String) As String
            Return IO.Directory.GetCurrentDirectory() & cesta
        End Function
    End Module

End Namespace
