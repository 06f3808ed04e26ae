' Checks the settings and form state on Hlavni before an operation. It returns False with a Czech
' message in the ByRef hlaska at the first failed check, and True when all checks pass. The Pohoda
' path, database and user checks run on every call, while the SQL server and login checks run only
' when SkrytSQL is off. odkud 1 adds template-column and document-type checks, and any odkud other
' than 2 adds the import-file checks. NoIcoHead supports the order-address check by looking for a
' filled IČO entry in the loaded header.
Imports ZALNOVIA

Public Class KontrNastaveni

    ''' <summary>
    ''' hlaska is written only on failure, so when the result is True it keeps whatever the caller
    ''' passed in.
    ''' </summary>
    Function DejNastaveni(ByRef hlaska As String, odkud As Integer) As Boolean 'odkud: 1 = prevod, 2 = zmena sablony, 0 = protokol o ztratach; vraci true, pokud je vse promerene OK
        With Hlavni

            If .PathPohoda = "" Then
                hlaska = "Není zadána cesta do adresáře SW Pohoda!"
                Return False
            End If

            If .Database = "" Then
                hlaska = "Není zadáno jméno databáze v SW Pohoda!"
                Return False
            End If

            If .NameUziv = "" Then
                hlaska = "Není zadáno jméno uživatele pro přihlášení do SW Pohoda!"
                Return False
            End If

            If Not .SkrytSQL Then
                If .ServerName = "" Then
                    hlaska = "Není zadáno jméno SQL serveru!"
                    Return False
                End If

                ' A database name and password are required only when NotMicrosoftPass is set.
                If .NotMicrosoftPass Then
                    If .NameAdmin = "" Then
                        hlaska = "Není nastaveno jmého pro přihlášení do databáze!"
                        Return False
                    End If

                    If .PassAdmin = "" Then
                        hlaska = "Není nastaveno heslo pro přihlášení do databáze!"
                        Return False
                    End If
                End If
            End If

            If odkud = 1 Then
                ' Each template column number must not exceed the loaded grid's column count. With
                ' 5 columns, NUDEan at 6 fails, while 0 or 5 passes.
                Dim ZamPocetSloupcu = .GVData.Columns.Count  'pocet zjistenych sloupcu v ramci nastaveni sablony

                ' NoIcoHead runs only when an order type is selected, because AndAlso stops it
                ' otherwise. The address is then required only if none is chosen and the header
                ' gives no IČO value.
                If (.RBObjPri.Checked Or .RBObjVyd.Checked) AndAlso (.CBAdr.Text = "" And NoIcoHead()) Then
                    hlaska = "Při odesílání objednávky musí být vybrána adresa!"
                    Return False
                End If

                If .NUDKodZas.Value > ZamPocetSloupcu Or .NUDEan.Value > ZamPocetSloupcu Or .NUDNazZas.Value > ZamPocetSloupcu Or .NUDMnozs.Value > ZamPocetSloupcu Or
                    .NUDMj.Value > ZamPocetSloupcu Or .NUDCenaZaMj.Value > ZamPocetSloupcu Or .NUDCelkem0DPH.Value > ZamPocetSloupcu Or
                    .NUDCelkem1Sniz.Value > ZamPocetSloupcu Or .NUDCelkemPlneDPH.Value > ZamPocetSloupcu Then

                    hlaska = "U některé položky v šabloně je nastaven sloupec nad rozsah načteného souboru!"
                    Return False
                End If

                If .RBInventura.Checked And .CBSklad.Text.Equals(String.Empty) Then
                    hlaska = "Při importu inventurního seznamu musí být vybrán sklad."
                    Return False
                End If

                ' These thirteen types exclude RBProdejka and the stock and order types, and they
                ' need header mode on.
                If (.RBFakP.Checked Or .RBFakV.Checked Or .RBVruboV.Checked Or .RBZalFV.Checked Or .RBOstPohlV.Checked Or
                    .RBProformaFV.Checked Or .RBOprDoklV.Checked Or .RBPenaleV.Checked Or .RBVruboP.Checked Or .RBZalFP.Checked Or
                    .RBZavazekP.Checked Or .RBProformaFP.Checked Or .RBOprDoklP.Checked) And .ChBHead.Checked = False Then

                    hlaska = "Při importu dokladu tohoto typu musí být definována hlavička."
                    Return False
                End If

                ' Only reached with the header on, so the added condition is that the
                ' document-number column is not 0.
                If (.RBFakP.Checked Or .RBFakV.Checked Or .RBVruboV.Checked Or .RBZalFV.Checked Or .RBOstPohlV.Checked Or
                    .RBProformaFV.Checked Or .RBOprDoklV.Checked Or .RBPenaleV.Checked Or .RBVruboP.Checked Or .RBZalFP.Checked Or
                    .RBZavazekP.Checked Or .RBProformaFP.Checked Or .RBOprDoklP.Checked) And (.ChBHead.Checked And .NUDCisFak.Value = 0) Then

                    hlaska = "Při importu dokladu tohoto typu musí být definován sloupec s číslem dokladu."
                    Return False
                End If
            End If

            ' odkud 0 and 1 run these checks, while a template change (2) is not checked against
            ' the source file.
            If odkud <> 2 Then 'kontrola pro protokol o ztratach
                If .TBVybSou.Text = "" Then
                    hlaska = "Musí být vybraný soubor pro import!"
                    Return False
                End If

                If .NUDOdRow.Value = 0 Then
                    hlaska = "Pořadí sloupce Začít od řádku musí být zadáno!"
                    Return False
                End If

                If .RBXls.Checked And .TBList.Text = "" Then
                    hlaska = "Jméno listu při importu s MS Office musí být zadáno!"
                    Return False
                End If

                ' The separator is required only for CSV input.
                If .RBCsv.Checked And .TBOddel.Text = "" Then
                    hlaska = "Není vyplněn oddělovač pro *.csv soubor!"
                    Return False
                End If
            End If

            Return True
        End With
    End Function

    ''' <summary>
    ''' Returns False only when header mode is on, NUDIco is above 0 and the header entry at NUDIco
    ''' - 1 exists and is not empty. For example, NUDIco 3 reads index 2 of GetHead(LHead.Text).
    ''' </summary>
    Private Function NoIcoHead() As Boolean
        With Hlavni
            ' And and AndAlso share one precedence level, so GetHead is called only after both the
            ' header flag and NUDIco > 0 pass, and the Count test guards the index read that
            ' follows.
            If .ChBHead.Checked And .NUDIco.Value > 0 AndAlso (New LoadFile).GetHead(.LHead.Text).Count >= .NUDIco.Value AndAlso (New LoadFile).GetHead(.LHead.Text)(CInt(.NUDIco.Value - 1)).Equals(String.Empty) = False Then 'když je načtena hlavička
                Return False
            End If

            Return True
        End With
    End Function

End Class
