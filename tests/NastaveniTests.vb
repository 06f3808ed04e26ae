Imports ImportPolozkovychDokladu

''' <summary>Fills in a dialog of the library while it is shown modally.</summary>
Friend Module Dialog
    ''' <summary>Once a form titled titulek shows, hands it to akce.</summary>
    Public Sub PriOtevreni(titulek As String, akce As Action(Of Form))
        ' ShowDialog blocks the test until the dialog closes, so a timer on the UI message loop,
        ' which keeps running under the modal dialog, polls every 50 ms for a visible form with
        ' exactly that title.
        Dim casovac As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler casovac.Tick,
            Sub()
                Dim f As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Text = titulek AndAlso x.Visible)
                If f Is Nothing Then Return
                ' Stopped before akce runs, so the action runs once even if it opens more forms or
                ' takes longer than a tick.
                casovac.Stop()
                akce(f)
            End Sub
        casovac.Start()
    End Sub

    Public Function Ovl(f As Form, nazev As String) As Control
        ' Searches nested controls too and takes the first match; a missing name throws, because
        ' the found array is then empty.
        Return f.Controls.Find(nazev, True)(0)
    End Function
End Module

''' <summary>
''' Checks that the settings dialog saves into the main window and leaves the rest of nastav.ini
''' intact, and which error DejNastaveni reports first for each missing setting and each value of
''' odkud.
''' </summary>
Public Class NastaveniTests

    <Fact>
    Public Sub NastaveniUlozeneNactiNastPrecte()
        Dim o As New Okno()
        Dim licence() As String = {"True", "31.12.2030", "False", "False", "True", "x", "y", "True"}
        ' Three empty lines come first, then the licence lines; the last assertion expects the
        ' lines from the fourth onward unchanged after saving.
        o.Zapis("nastav.ini", {"", "", ""}.Concat(licence).ToArray())
        o.Spust(Sub(h)
                    PriOtevreni("Nastavení",
                        Sub(f)
                            For Each hodnota In {"PathPohoda=C:\Pohoda", "ServerName=SRV\POHODA", "Database=StwPh_12345678_2026", "NameAdmin=sa",
                                                 "NameUziv=Admin", "IcZak=12345678", "PassAdmin=tajne", "PassUziv=heslo"}
                                Ovl(f, hodnota.Split("="c)(0)).Text = hodnota.Split("="c)(1)
                            Next
                            CType(Ovl(f, "NotMicrosoftPass"), CheckBox).Checked = True
                            CType(Ovl(f, "BezZalohy"), CheckBox).Checked = True
                            ' Buttons are looked up by caption among the form's direct controls
                            ' only.
                            f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Uložit").PerformClick()
                        End Sub)
                    ' The click opens the dialog modally; the timer set above fills it in and
                    ' presses Uložit.
                    h.BNastav.PerformClick()
                    Assert.True(h.Enabled)
                    Assert.Equal({"C:\Pohoda", "SRV\POHODA", "StwPh_12345678_2026", "sa", "Admin", "12345678", "tajne", "heslo"},
                                 {h.PathPohoda, h.ServerName, h.Database, h.NameAdmin, h.NameUziv, h.IcZak, h.PassAdmin, h.PassUziv})
                    Assert.True(h.NotMicrosoftPass And h.BezZalohy And Not h.AutoAktualizace)
                    Dim chyba As String = ""
                    ' Odkud 0 demands an import file, and no file is selected in this test.
                    Assert.False(New KontrNastaveni().DejNastaveni(chyba, 0))
                    Assert.Equal("Musí být vybraný soubor pro import!", chyba)
                End Sub)
        Assert.Equal(licence, File.ReadAllLines(Path.Combine(o.Slozka, "nastav.ini")).Skip(3).ToArray())
    End Sub

    Private Function Hlaska(odkud As Integer) As String
        Dim chyba As String = ""
        ' Gives empty text when DejNastaveni accepts the settings, else the error it returned
        ' through chyba.
        Return If(New KontrNastaveni().DejNastaveni(chyba, odkud), "", chyba)
    End Function

    <Fact>
    Public Sub DejNastaveniPripojeni()
        Dim o As New Okno()
        o.Spust(Sub(h)
                    h.TBVybSou.Text = "C:\data\a.csv"
                    Assert.Equal("Není zadána cesta do adresáře SW Pohoda!", Hlaska(2))
                    h.PathPohoda = "C:\Pohoda"
                    Assert.Equal("Není zadáno jméno databáze v SW Pohoda!", Hlaska(2))
                    h.Database = "StwPh_1_2026"
                    Assert.Equal("Není zadáno jméno uživatele pro přihlášení do SW Pohoda!", Hlaska(2))
                    h.NameUziv = "Admin"
                    Assert.Equal("Není zadáno jméno SQL serveru!", Hlaska(2))
                    ' SkrytSQL skips the server name check; later, with NotMicrosoftPass set, it
                    ' also skips the checks of the database login name and password.
                    h.SkrytSQL = True
                    Assert.Equal("", Hlaska(2))
                    h.SkrytSQL = False
                    h.ServerName = "SRV"
                    Assert.Equal("", Hlaska(2))
                    h.NotMicrosoftPass = True
                    Assert.Equal("Není nastaveno jmého pro přihlášení do databáze!", Hlaska(2))
                    h.NameAdmin = "sa"
                    Assert.Equal("Není nastaveno heslo pro přihlášení do databáze!", Hlaska(2))
                    h.SkrytSQL = True
                    Assert.Equal("", Hlaska(2))
                End Sub)
    End Sub

    <Fact>
    Public Sub DejNastaveniSouborPodleOdkud()
        Dim o As New Okno()
        o.Spust(Sub(h)
                    h.PathPohoda = "C:\Pohoda" : h.Database = "StwPh_1_2026" : h.NameUziv = "Admin" : h.SkrytSQL = True
                    h.RBVydej.Checked = True
                    h.TBVybSou.Text = ""
                    Assert.Equal("Musí být vybraný soubor pro import!", Hlaska(0))
                    Assert.Equal("Musí být vybraný soubor pro import!", Hlaska(1))
                    ' Odkud 0 and 1 need a selected file, and 2 does not.
                    Assert.Equal("", Hlaska(2))
                    h.TBVybSou.Text = "C:\data\a.xls"
                    h.RBXls.Checked = True
                    h.TBList.Text = ""
                    Assert.Equal("Jméno listu při importu s MS Office musí být zadáno!", Hlaska(0))
                    h.RBCsv.Checked = True
                    h.TBOddel.Text = ""
                    Assert.Equal("Není vyplněn oddělovač pro *.csv soubor!", Hlaska(0))
                    h.TBOddel.Text = ";"
                    Assert.Equal("", Hlaska(0))
                    h.NUDKodZas.Value = 1
                    ' Only odkud 1 compares the template's columns with the loaded grid, which is
                    ' empty here, so column 1 is out of range.
                    Assert.Equal("U některé položky v šabloně je nastaven sloupec nad rozsah načteného souboru!", Hlaska(1))
                    Assert.Equal("", Hlaska(0))
                End Sub)
    End Sub
End Class
