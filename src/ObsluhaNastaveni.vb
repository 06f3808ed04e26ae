' Moves settings between files and the fields and controls of the Hlavni form. NactiNast copies
' positional values from ZpracNast into Hlavni fields and, when MultiLicence is set, loads the
' company list through ObsluhaFirmy. LoadNastOstatni and SaveNastOstatni read and write one
' semicolon-separated line in nastav.csv that holds the import options and document-type buttons,
' so both must keep the same field positions.
Imports ZALNOVIA

Public Class ObsluhaNastaveni
    ''' <summary>
    ''' Shared by the nastav.csv save and load: BezStredniku is applied to each text field before
    ''' writing, and SeStredniky to every field after splitting.
    ''' </summary>
    Private strWork As New PJK.StringWork

    Public Sub NactiNast()
        Try
            With Hlavni
                Dim loadNast As New ZpracNast

                ' Indexes 0 to 7 of PoleNast and 0 to 7 plus 10 of PoleIni are read below, so
                ' fewer returned values make an index access fail and jump to the catch.
                .PoleNast = loadNast.LoadNast("nastav.txt")
                .PoleIni = loadNast.LoadIni(False)
                .PathPohoda = .PoleNast(0)
                .ServerName = .PoleNast(1)
                .Database = .PoleNast(2)
                .NameAdmin = .PoleNast(3)
                .NameUziv = .PoleNast(4)
                .NotMicrosoftPass = .PoleNast(5)
                .BezZalohy = .PoleNast(6)
                .AutoAktualizace = .PoleNast(7)

                .IcZak = .PoleIni(0)
                .PassAdmin = .PoleIni(1)
                .PassUziv = .PoleIni(2)
                .EditSabl = .PoleIni(3)
                .GBSablona.Enabled = .EditSabl
                .DatPlatnosti = .PoleIni(4)
                .PlatNeomezovat = .PoleIni(5)
                .SkrytSQL = .PoleIni(6)
                .PovolitZalKarty = .PoleIni(7)
                ' Index 10 is read here, while 8 and 9 are not used by this method.
                .MultiLicence = .PoleIni(10)
                .GBZalKarty.Enabled = .PovolitZalKarty

                ' The three company controls share MultiLicence for visibility, and the list is
                ' read only when they are shown.
                .LFirma.Visible = .MultiLicence
                .BFirmy.Visible = .MultiLicence
                .CBFirma.Visible = .MultiLicence
                If .MultiLicence = True Then 'načtení firmy
                    Dim obslFirmy As New ObsluhaFirmy
                    obslFirmy.nactiFirmy()
                End If
            End With
        Catch ex As Exception
            ' Any failure above, such as a missing index or a value that does not convert, ends
            ' here and leaves the later fields unassigned.
            MessageBox.Show("Nepodařilo se načíst nastavení." & vbCrLf & "Zkuste smazat soubor nastav.txt, nastav.ini a nastav.csv a zkuste to znovu.",
                            "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Only the first line of nastav.csv in the working directory is read. A line with fewer fields
    ''' sets only those present, and the other controls keep their current values. Nothing happens
    ''' when the file is missing.
    ''' </summary>
    Public Sub LoadNastOstatni()
        With Hlavni
            If IO.File.Exists("nastav.csv") Then
                Using MyFile As New IO.StreamReader("nastav.csv")
                    ' ReadLine returns Nothing for an empty file, and VB treats Nothing as equal
                    ' to "", so the field block is skipped.
                    Dim radek = MyFile.ReadLine
                    If radek <> "" Then
                        ' ost is typed Object, so the assignments below convert each string at run
                        ' time, for example "True" into Checked and "3" into a Value. A field that
                        ' does not convert throws out of this method, which has no catch.
                        Dim ost As Object = radek.Split(CChar(";"))
                        For i As Integer = 0 To ost.Length - 1 : ost(i) = strWork.SeStredniky(ost(i)) : Next
                        ' Same count as ost. A line with 7 fields sets indexes 0 to 6, ending with
                        ' NUDOdRow.
                        Dim count = radek.Split(CChar(";")).Count
                        If count > 0 Then .TBVybSou.Text = ost(0)
                        If count > 1 Then .LVybSou.Text = ost(1)
                        If count > 2 Then .RBXls.Checked = ost(2)
                        If count > 3 Then .RBXlsAlter.Checked = ost(3)
                        If count > 4 Then .RBCsv.Checked = ost(4)
                        If count > 5 Then .TBList.Text = ost(5)
                        If count > 6 Then .NUDOdRow.Value = ost(6)
                        ' Field 7 holds the character code written by Asc, so 59 is turned back
                        ' into ";".
                        If count > 7 Then .TBOddel.Text = Chr(CInt(ost(7)))
                        If count > 8 Then .CBKodovani.Text = CStr(ost(8))
                        If count > 9 Then .CBSablona.Text = CStr(ost(9))
                        If count > 10 Then .RBVydej.Checked = ost(10)
                        If count > 11 Then .RBPrijem.Checked = ost(11)
                        If count > 12 Then .RBObjVyd.Checked = ost(12)
                        If count > 13 Then .RBObjPri.Checked = ost(13)
                        If count > 14 Then .RBInventura.Checked = ost(14)
                        If count > 15 Then .NUDPorList.Value = ost(15)
                        If count > 16 Then .RBXml.Checked = ost(16)
                        If count > 17 Then .RBFakP.Checked = ost(17)
                        If count > 18 Then .RBFakV.Checked = ost(18)
                        If count > 19 Then .RBVruboV.Checked = ost(19)
                        If count > 20 Then .RBZalFV.Checked = ost(20)
                        If count > 21 Then .RBOstPohlV.Checked = ost(21)
                        If count > 22 Then .RBProformaFV.Checked = ost(22)
                        If count > 23 Then .RBOprDoklV.Checked = ost(23)
                        If count > 24 Then .RBPenaleV.Checked = ost(24)
                        If count > 25 Then .RBVruboP.Checked = ost(25)
                        If count > 26 Then .RBZalFP.Checked = ost(26)
                        If count > 27 Then .RBZavazekP.Checked = ost(27)
                        If count > 28 Then .RBProformaFP.Checked = ost(28)
                        If count > 29 Then .RBOprDoklP.Checked = ost(29)
                        If count > 30 Then .RBProdejka.Checked = ost(30)

                        ' If no document-type button came out checked, RBVydej is selected so that
                        ' some type is set.
                        If (.RBVydej.Checked = False) And (.RBPrijem.Checked = False) And (.RBObjPri.Checked = False) And (.RBObjVyd.Checked = False) And
                            (.RBInventura.Checked = False) And (.RBFakP.Checked = False) And (.RBFakV.Checked = False) And (.RBVruboV.Checked = False) And
                            (.RBZalFV.Checked = False) And (.RBOstPohlV.Checked = False) And (.RBProformaFV.Checked = False) And (.RBOprDoklV.Checked = False) And
                            (.RBPenaleV.Checked = False) And (.RBVruboP.Checked = False) And (.RBZalFP.Checked = False) And (.RBZavazekP.Checked = False) And
                            (.RBProformaFP.Checked = False) And (.RBOprDoklP.Checked = False) And (.RBProdejka.Checked = False) Then .RBVydej.Checked = True

                        ' The template name and the start row are set again once the type buttons
                        ' are final. Any change made to them while setting the buttons is
                        ' overwritten with the saved values.
                        If count > 9 Then .CBSablona.Text = CStr(ost(9))
                        If count > 6 Then .NUDOdRow.Value = ost(6)
                    End If
                End Using

                ' The same fallback also covers an empty first line, where the block above was
                ' skipped.
                If (.RBVydej.Checked = False) And (.RBPrijem.Checked = False) And (.RBObjPri.Checked = False) And (.RBObjVyd.Checked = False) And
                        (.RBInventura.Checked = False) And (.RBFakP.Checked = False) And (.RBFakV.Checked = False) And (.RBVruboV.Checked = False) And
                        (.RBZalFV.Checked = False) And (.RBOstPohlV.Checked = False) And (.RBProformaFV.Checked = False) And (.RBOprDoklV.Checked = False) And
                        (.RBPenaleV.Checked = False) And (.RBVruboP.Checked = False) And (.RBZalFP.Checked = False) And (.RBZavazekP.Checked = False) And
                        (.RBProformaFP.Checked = False) And (.RBOprDoklP.Checked = False) And (.RBProdejka.Checked = False) Then .RBVydej.Checked = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Overwrites nastav.csv with one line whose field order must match the indexes in
    ''' LoadNastOstatni. The texts' own semicolons are kept by BezStredniku, so they shift no field
    ''' on load.
    ''' </summary>
    Public Sub SaveNastOstatni()
        ' The StreamWriter replaces any existing nastav.csv and writes with its default UTF-8
        ' encoding.
        Using MyFile As New IO.StreamWriter("nastav.csv")
            Dim radek As String = ""
            ' Field positions: 0 file, 1 label, 2 to 4 format buttons, 5 sheet, 6 start row, 7
            ' separator code, 8 encoding, 9 template, 10 to 14 stock and order types, 15
            ' NUDPorList, 16 RBXml, 17 to 30 the other document types. Booleans are written by
            ' CStr as True or False.
            With Hlavni

                ' Asc stores the separator as its code, so ";" becomes 59. An empty separator box
                ' is stored as ";", the default that Hlavni_Load sets.
                radek = strWork.BezStredniku(.TBVybSou.Text) & ";" & strWork.BezStredniku(.LVybSou.Text) & ";" &
                CStr(.RBXls.Checked) & ";" & CStr(.RBXlsAlter.Checked) & ";" & CStr(.RBCsv.Checked) & ";" & strWork.BezStredniku(.TBList.Text) & ";" & .NUDOdRow.Value & ";" & Asc(Hlavni.TBOddel.Text & ";") & ";" & strWork.BezStredniku(.CBKodovani.Text) & ";" & strWork.BezStredniku(.CBSablona.Text) & ";" &
                CStr(.RBVydej.Checked) & ";" & CStr(.RBPrijem.Checked) & ";" & CStr(.RBObjVyd.Checked) & ";" & CStr(.RBObjPri.Checked) & ";" & CStr(.RBInventura.Checked) & ";" & .NUDPorList.Value & ";" & CStr(.RBXml.Checked) & ";" &
                CStr(.RBFakP.Checked) & ";" & CStr(.RBFakV.Checked) & ";" & CStr(.RBVruboV.Checked) & ";" & CStr(.RBZalFV.Checked) & ";" & CStr(.RBOstPohlV.Checked) & ";" & CStr(.RBProformaFV.Checked) & ";" & CStr(.RBOprDoklV.Checked) & ";" & CStr(.RBPenaleV.Checked) & ";" & CStr(.RBVruboP.Checked) & ";" & CStr(.RBZalFP.Checked) & ";" & CStr(.RBZavazekP.Checked) & ";" & CStr(.RBProformaFP.Checked) & ";" & CStr(.RBOprDoklP.Checked) & ";" & CStr(.RBProdejka.Checked)
            End With

            ' WriteLine ends the record with a newline, and LoadNastOstatni reads only up to it.
            MyFile.WriteLine(radek)
            MyFile.Flush()
        End Using
    End Sub
End Class
