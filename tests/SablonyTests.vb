Imports ImportPolozkovychDokladu

Public Class SablonyTests

    <Fact>
    Public Sub SablonyUlozitNacistPrejmenovatKopirovatSmazat()
        Dim o As New Okno()
        ' Empty path, IC and database: templates work without any POHODA connection.
        o.ZapisNastaveni("", "", "")
        o.Spust(Sub(h)
                    Dim nazvy = Function() h.CBSablona.Items.Cast(Of String)().ToArray()
                    h.RBVydej.Checked = True
                    ' With no name, the save shows this one message and stores nothing.
                    h.CBSablona.Text = ""
                    h.BSaveSabl.PerformClick()
                    Assert.Equal({"Není zadán název šablony - nelze uložit."}, o.Zpravy)
                    h.CBSablona.Text = "Dodavatel"
                    h.NUDKodZas.Value = 2
                    h.NUDHeadRow.Value = 3
                    h.NUDHeadCol.Value = 4
                    ' Text containing ';' is saved and loaded back whole (checked below).
                    h.TBDokl.Text = "Výdej;A"
                    h.BSaveSabl.PerformClick()
                    ' Templates belong to a kind, so the receipt list starts empty.
                    h.RBPrijem.Checked = True
                    Assert.Empty(nazvy())
                    h.CBSablona.Text = "Sklad"
                    h.BSaveSabl.PerformClick()

                    ' Back on the issue kind, the fields stay at 0 until a template is selected.
                    h.RBVydej.Checked = True
                    Assert.Equal({"Dodavatel"}, nazvy())
                    Assert.Equal(0D, h.NUDHeadCol.Value)
                    h.CBSablona.SelectedIndex = 0
                    ' Selecting the template loads its saved values into the fields.
                    Assert.Equal({2D, 3D, 4D}, {h.NUDKodZas.Value, h.NUDHeadRow.Value, h.NUDHeadCol.Value})
                    Assert.Equal("Výdej;A", h.TBDokl.Text)

                    PriOtevreni("Přejmenovat šablonu", Sub(f)
                                                           Ovl(f, "TBNazev").Text = "Odběratel;B"
                                                           f.AcceptButton.PerformClick()
                                                       End Sub)
                    h.BRenameSabl.PerformClick()
                    Assert.Equal({"Odběratel;B"}, nazvy())
                    ' Renaming keeps the values already loaded.
                    Assert.Equal(4D, h.NUDHeadCol.Value)
                    PriOtevreni("Kopírovat šablonu", Sub(f)
                                                         Ovl(f, "TBNazev").Text = "Kopie"
                                                         f.AcceptButton.PerformClick()
                                                     End Sub)
                    h.BKopieSabl.PerformClick()
                    Assert.Equal({"Odběratel;B", "Kopie"}, nazvy())
                    Assert.True(h.Enabled)
                    ' A cancelled copy adds no template.
                    PriOtevreni("Kopírovat šablonu", Sub(f) f.CancelButton.PerformClick())
                    h.BKopieSabl.PerformClick()
                    h.CBSablona.Text = "Odběratel;B"
                    h.BDelSabl.PerformClick()
                    Assert.Equal({"Kopie"}, nazvy())
                    Assert.True(h.Enabled)
                End Sub)
        Dim radky() As String = File.ReadAllLines(Path.Combine(o.Slozka, "data", "sablony.txt"))
        ' One line per template, beginning with kind;name. The renamed original was deleted, so
        ' only Kopie remains for the issue kind.
        Assert.Equal({"prijem;Sklad", "vydej;Kopie"}, radky.Select(Function(r) String.Join(";", r.Split(";"c).Take(2))).ToArray())
        ' The copy carries the saved values: field 2 is the code column (2) and field 53 is
        ' NUDHeadCol (4).
        Assert.Equal("2", radky(1).Split(";"c)(2))
        Assert.Equal("4", radky(1).Split(";"c)(53))
    End Sub
End Class
