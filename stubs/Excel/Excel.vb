' Stand-in for MS Office's Excel, a host program these machines lack. It plays Excel's automation
' object "Excel.Application" with only the members the program's reader calls (Workbooks.Open,
' Worksheets(name).UsedRange with Value, Row and Column, Close, Quit) and reads the workbook with
' ExcelDataReader. Under Mono, CreateObject finds it by its ProgId in Excel.dll beside the exe.

<ProgId("Excel.Application")>
Public Class Application
    Public ReadOnly Property Workbooks As New Workbooks

    Public Sub Quit()
    End Sub
End Class

Public Class Workbooks
    Public Function Open(fileName As String) As Workbook
        Return New Workbook(fileName)
    End Function
End Class

Public Class Workbook
    Private ReadOnly listy As New Dictionary(Of String, List(Of Object()))

    Friend Sub New(fileName As String)
        Using proud As IO.Stream = IO.File.Open(fileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite),
              ctenar As ExcelDataReader.IExcelDataReader = ExcelDataReader.ExcelReaderFactory.CreateReader(proud)
            Do
                Dim radky As New List(Of Object())
                Do While ctenar.Read()
                    Dim radek(ctenar.FieldCount - 1) As Object
                    For c As Integer = 0 To radek.Length - 1
                        radek(c) = ctenar.GetValue(c)
                    Next
                    radky.Add(radek)
                Loop
                listy(ctenar.Name) = radky
            Loop While ctenar.NextResult()
        End Using
    End Sub

    ''' <summary>The sheet of that name; Excel fails on an unknown name as this does.</summary>
    Public ReadOnly Property Worksheets(name As String) As Worksheet
        Get
            If Not listy.ContainsKey(name) Then Throw New COMException("Index listu je mimo rozsah: " & name)
            Return New Worksheet With {.UsedRange = New Range(listy(name))}
        End Get
    End Property

    Public Sub Close(Optional saveChanges As Boolean = False)
    End Sub
End Class

Public Class Worksheet
    Public Property UsedRange As Range
End Class

''' <summary>The used cells from A1: Value is a 1-based (row, column) array as Excel gives it.</summary>
Public Class Range
    Public ReadOnly Property Value As Object(,)
    Public ReadOnly Property Row As Integer = 1
    Public ReadOnly Property Column As Integer = 1

    Friend Sub New(radky As List(Of Object()))
        Dim sloupcu As Integer = If(radky.Count = 0, 0, radky.Max(Function(r) r.Length))
        Value = Array.CreateInstance(GetType(Object), {radky.Count, sloupcu}, {1, 1})
        For r As Integer = 0 To radky.Count - 1
            For c As Integer = 0 To radky(r).Length - 1
                Value(r + 1, c + 1) = radky(r)(c)
            Next
        Next
    End Sub
End Class
