Namespace PJK

    ''' <summary>
    ''' The templates of the column mapping, per document kind, in data\sablony.txt of the working
    ''' folder: one template a line as the program builds it, field 0 the kind, field 1 the name
    ''' (its semicolons kept by StringWork.BezStredniku).
    ''' </summary>
    Public Class SablNast

        Public Shared ReadOnly SouborSablon As String = IO.Path.Combine("data", "sablony.txt")

        ''' <summary>Stores the line, in place of the one of the same kind and name if there is one.</summary>
        Public Sub SaveSablona(typ As String, nazev As String, rezerva As String, radek As String)
            Dim radky As List(Of String) = Nacti()
            Dim i As Integer = radky.FindIndex(Function(r) Je(r, typ, nazev))
            If i > -1 Then radky(i) = radek Else radky.Add(radek)
            IO.File.WriteAllLines(SouborSablon, radky)
        End Sub

        ''' <summary>The line of the template, "" for none.</summary>
        Public Function LoadSablona(typ As String, nazev As String) As String
            Return If(Nacti().Find(Function(r) Je(r, typ, nazev)), "")
        End Function

        Public Function DejSeznamSablon(typ As String) As String()
            Return Nacti().Select(Function(r) r.Split(";"c)).Where(Function(p) p.Length > 1 AndAlso p(0) = typ).Select(Function(p) New StringWork().SeStredniky(p(1))).ToArray()
        End Function

        Public Sub DelSabl(typ As String, nazev As String)
            Dim radky As List(Of String) = Nacti()
            radky.RemoveAll(Function(r) Je(r, typ, nazev))
            IO.File.WriteAllLines(SouborSablon, radky)
        End Sub

        Public Function DejNum(txt As Object) As Integer
            If IsNothing(txt) OrElse CStr(txt) = "" Then Return 0
            Return CInt(txt)
        End Function

        Private Function Nacti() As List(Of String)
            If Not IO.File.Exists(SouborSablon) Then Return New List(Of String)
            Return IO.File.ReadAllLines(SouborSablon).ToList()
        End Function

        Private Function Je(radek As String, typ As String, nazev As String) As Boolean
            Dim pole() As String = radek.Split(";"c)
            Return pole.Length > 1 AndAlso pole(0) = typ AndAlso pole(1) = New StringWork().BezStredniku(nazev)
        End Function
    End Class

    ''' <summary>
    ''' Asks for the new name of a template and renames ("renam") or copies ("kopie") it, the name
    ''' inside its line too. OK raises CloseFormOk with the new name, then CloseForm; Storno raises
    ''' CloseForm alone.
    ''' </summary>
    Public Class SablRename
        Public Event CloseFormOk(novyNazev As String)
        Public Event CloseForm()

        Public Sub ShowIn(akce As String, typ As String, nazev As String)
            Dim okno As New Form With {.Text = If(akce = "kopie", "Kopírovat šablonu", "Přejmenovat šablonu"),
                .FormBorderStyle = FormBorderStyle.FixedDialog, .MaximizeBox = False, .MinimizeBox = False,
                .StartPosition = FormStartPosition.CenterScreen, .ClientSize = New Size(340, 100)}
            Dim tbNazev As New TextBox With {.Name = "TBNazev", .Text = nazev, .Left = 12, .Top = 30, .Width = 316}
            Dim bOk As New Button With {.Text = "OK", .Left = 172, .Top = 64, .DialogResult = DialogResult.OK}
            Dim bStorno As New Button With {.Text = "Storno", .Left = 253, .Top = 64, .DialogResult = DialogResult.Cancel}
            okno.Controls.AddRange({New Label With {.Text = "Nový název šablony:", .Left = 12, .Top = 8, .Width = 316},
                                    tbNazev, bOk, bStorno})
            okno.AcceptButton = bOk
            okno.CancelButton = bStorno

            Dim sabl As New SablNast
            Dim radek As String = sabl.LoadSablona(typ, nazev)
            Dim ok As Boolean = okno.ShowDialog() = DialogResult.OK AndAlso radek <> "" AndAlso tbNazev.Text <> ""
            Dim novy As String = tbNazev.Text
            okno.Dispose()
            If ok Then
                Dim pole() As String = radek.Split(";"c)
                pole(1) = New StringWork().BezStredniku(novy)
                If akce = "renam" Then sabl.DelSabl(typ, nazev)
                sabl.SaveSablona(typ, novy, "", String.Join(";", pole))
                RaiseEvent CloseFormOk(novy)
            End If
            RaiseEvent CloseForm()
        End Sub
    End Class

End Namespace
