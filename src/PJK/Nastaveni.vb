Namespace PJK

    ''' <summary>
    ''' The settings dialog. b shows the connection to SW Pohoda: the values of nastav.txt and the
    ''' unit's IČ and passwords of nastav.ini (a and c choose parts this program does not use). The
    ''' SQL values are hidden while nastav.ini's SkrytSQL is on. "Uložit" saves and closes; the
    ''' licence and feature lines of nastav.ini (3 on) are written back as they were read.
    ''' </summary>
    Public Class Nastaveni
        ''' <summary>
        ''' Raised after the dialog closes, whether it was saved through Uložit or left through
        ''' Storno.
        ''' </summary>
        Public Event CloseForm()

        ' The control names give the positions in nastav.txt and nastav.ini.
        Private ReadOnly nazvyNast() As String = {"PathPohoda", "ServerName", "Database", "NameAdmin", "NameUziv", "NotMicrosoftPass", "BezZalohy", "AutoAktualizace"}
        ''' <summary>
        ''' Only the first three lines of nastav.ini are edited here, in this order; every later
        ''' line is written back as read.
        ''' </summary>
        Private ReadOnly nazvyIni() As String = {"IcZak", "PassAdmin", "PassUziv"}
        Private okno As Form
        ''' <summary>
        ''' Top of the next control; Pole advances it by 28 and Volba by 26, so the buttons and the
        ''' window height follow the rows actually added.
        ''' </summary>
        Private y As Integer

        Public Sub ShowIn(a As Boolean, b As Boolean, c As Boolean)
            Dim zpr As New ZALNOVIA.ZpracNast
            Dim nast As Object() = zpr.LoadNast("nastav.txt")
            Dim ini As Object() = zpr.LoadIni(False)
            ' A new window is built on every call, so no control values carry over from an earlier
            ' showing.
            okno = New Form With {.Text = "Nastavení", .FormBorderStyle = FormBorderStyle.FixedDialog, .MaximizeBox = False,
                .MinimizeBox = False, .StartPosition = FormStartPosition.CenterScreen, .ShowInTaskbar = False}
            y = 12
            If b Then
                Pole("PathPohoda", "Cesta do adresáře SW Pohoda", nast(0))
                Pole("IcZak", "IČ účetní jednotky", ini(0))
                Pole("Database", "Jméno databáze v SW Pohoda", nast(2))
                Pole("NameUziv", "Jméno uživatele SW Pohoda", nast(4))
                Pole("PassUziv", "Heslo uživatele SW Pohoda", ini(2), True)
                ' With SkrytSQL on, these four controls are never created, so Uloz finds none of
                ' them and their values are saved unchanged.
                If Not ini(6) Then 'SkrytSQL
                    Pole("ServerName", "Jméno SQL serveru", nast(1))
                    Volba("NotMicrosoftPass", "Přihlášení do databáze jménem a heslem SQL serveru", nast(5))
                    Pole("NameAdmin", "Jméno pro přihlášení do databáze", nast(3))
                    Pole("PassAdmin", "Heslo pro přihlášení do databáze", ini(1), True)
                End If
                Volba("BezZalohy", "Bez zálohy", nast(6))
                Volba("AutoAktualizace", "Po spuštění aktualizovat data ze SW Pohoda", nast(7))
            End If

            ' With b False, no rows are added, y stays 12, and the dialog holds only the two
            ' buttons in a window 56 pixels high.
            Dim bUlozit As New Button With {.Text = "Uložit", .Left = 280, .Top = y + 8}
            Dim bStorno As New Button With {.Text = "Storno", .Left = 365, .Top = y + 8, .DialogResult = DialogResult.Cancel}
            ' Uloz writes into the same nast array that ShowIn loaded, so values without a control
            ' survive the save.
            AddHandler bUlozit.Click, Sub() Uloz(zpr, nast)
            okno.Controls.AddRange({bUlozit, bStorno})
            okno.CancelButton = bStorno
            okno.ClientSize = New Size(452, y + 44)
            ' ShowDialog blocks until either button closes the window; the window is then disposed
            ' and CloseForm raised.
            okno.ShowDialog()
            okno.Dispose()
            RaiseEvent CloseForm()
        End Sub

        Private Sub Uloz(zpr As ZALNOVIA.ZpracNast, nast As Object())
            Dim ini As New List(Of String)
            ' The file is read again at saving time. If it is missing, the list is padded with
            ' empty lines so that the three edited lines exist.
            If IO.File.Exists(ZALNOVIA.ZpracNast.SouborIni) Then ini.AddRange(IO.File.ReadAllLines(ZALNOVIA.ZpracNast.SouborIni))
            Do While ini.Count < nazvyIni.Length
                ini.Add("")
            Loop
            For i As Integer = 0 To nazvyNast.Length - 1
                ' Only direct children of the window are searched, which is where Pole and Volba
                ' put every control.
                Dim ovl() As Control = okno.Controls.Find(nazvyNast(i), False)
                If ovl.Length > 0 Then nast(i) = Hodnota(ovl(0))
            Next
            For i As Integer = 0 To nazvyIni.Length - 1
                Dim ovl() As Control = okno.Controls.Find(nazvyIni(i), False)
                If ovl.Length > 0 Then ini(i) = Hodnota(ovl(0))
            Next
            zpr.SaveNast("nastav.txt", nast)
            zpr.SaveIni(ini.ToArray())
            okno.Close()
        End Sub

        Private Function Hodnota(ovl As Control) As String
            ' A checkbox is stored as "True" or "False"; every other control as its text.
            If TypeOf ovl Is CheckBox Then Return CStr(CType(ovl, CheckBox).Checked)
            Return ovl.Text
        End Function

        Private Sub Pole(nazev As String, popis As String, hodnota As Object, Optional heslo As Boolean = False)
            okno.Controls.Add(New Label With {.Text = popis, .Left = 12, .Top = y + 3, .Width = 210})
            okno.Controls.Add(New TextBox With {.Name = nazev, .Text = CStr(hodnota), .Left = 225, .Top = y, .Width = 215, .UseSystemPasswordChar = heslo})
            y += 28
        End Sub

        Private Sub Volba(nazev As String, popis As String, hodnota As Boolean)
            okno.Controls.Add(New CheckBox With {.Name = nazev, .Text = popis, .Checked = hodnota, .Left = 12, .Top = y, .Width = 428})
            y += 26
        End Sub
    End Class

End Namespace
