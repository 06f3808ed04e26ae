Namespace PJK

    ''' <summary>Reads the source file of the import into a 2-D array of strings.</summary>
    Public Class LoadFile

        Public Event DejData(p2d As Object, pocRow As Integer, pocCol As Integer, ok As Boolean, table As DataTable, head As List(Of String))

        Public Sub New()
        End Sub

        Public Sub New(soubor As String, grid As DataGridView)
        End Sub

        Public Sub NactiFile(typ As Integer, soubor As String, list As String, odRow As Integer, oddel As String, kodovani As String,
                             poradiListu As Integer, rezerva As String, headSvisle As Boolean, headRow As Integer, headCol As Integer,
                             rezerva2 As String, rezerva3 As Boolean)
            RaiseEvent DejData(Nothing, 0, 0, False, Nothing, New List(Of String))
        End Sub

        Public Sub NactiFile(typ As Integer, soubor As String, list As String, odRow As Integer, oddel As String, kodovani As String,
                             poradiListu As Integer, rezerva As String, headRow As Integer, itemElement As String, atributy As Boolean)
            RaiseEvent DejData(Nothing, 0, 0, False, Nothing, New List(Of String))
        End Sub

        Public Function GetHead(txt As String) As List(Of String)
            Return New List(Of String)
        End Function

        Public Function GetHeadXml(data As Object, sloupce As List(Of Integer), klic As Integer) As List(Of List(Of String))
            Return New List(Of List(Of String))
        End Function

        Public Function DejSklad(bunka As Object) As String
            Return ""
        End Function

        Public Function GetZaokrouhleni(txt As String) As String
            Return ""
        End Function
    End Class

    ''' <summary>Non-modal progress window.</summary>
    Public Class Progress
        Public Sub ShowIn(styl As ProgressBarStyle, titulek As String, text As String, Optional a As String = "", Optional b As String = "")
        End Sub

        Public Sub Hide()
        End Sub

        Public Sub Close()
        End Sub
    End Class

End Namespace

Namespace PJControls

    ''' <summary>The row counter window shown while the grid is filled.</summary>
    Public Class MessagePJ
        Inherits Form

        Public Sub MessagePJ(text As String, titulek As String)
        End Sub

        Public Sub Pocet(pocet As String)
        End Sub
    End Class

End Namespace
