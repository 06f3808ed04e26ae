''' <summary>
''' Fills the company combo box on Hlavni from data\firmy.txt under the current directory; read
''' errors are shown in a message box instead of being raised.
''' </summary>
Public Class ObsluhaFirmy
    Public Sub nactiFirmy()
        Dim soubor As String = IO.Directory.GetCurrentDirectory() & "\data\firmy.txt"
        ' The list is cleared before the file check, so a missing file leaves it empty.
        Hlavni.CBFirma.Items.Clear()

        Try
            If IO.File.Exists(soubor) = True Then 'když je soubor firmy.txt k dispozici
                Using sr As New IO.StreamReader(soubor)

                    Do Until sr.EndOfStream
                        Dim c = sr.ReadLine
                        If c.Length > 0 Then
                            Dim oblasti() As String = c.Split(CChar(";"))
                            ' A line without a semicolon gives one field and is skipped; "1;Alfa"
                            ' adds "Alfa".
                            If oblasti.Length > 1 Then
                                Hlavni.CBFirma.Items.Add(oblasti(1))
                            End If
                        End If
                    Loop

                    sr.Close()
                End Using
            End If
        Catch ex As Exception
            MessageBox.Show("Nahlášena chyba: " & ex.Message, "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
