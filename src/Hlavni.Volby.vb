' Event handlers on the form switch which input controls are active, shade the trailing grid rows,
' and refill lists that depend on the chosen company. Choosing a company looks up its identifier,
' loads addresses, warehouses, centres and orders into form fields, passes them to DejAdrSkl and
' DejStrZak, and then clears the four combo texts. The company dialog opens while the form is
' disabled, and its CloseForm event creates an ObsluhaFirmy and calls nactiFirmy.
Partial Public Class Hlavni
    Inherits System.Windows.Forms.Form

    Private Sub ChBZalozKarty_CheckedChanged(sender As Object, e As EventArgs) Handles ChBZalozKarty.CheckedChanged

        ' All five sale-price inputs follow the checkbox state together.
        If ChBZalozKarty.Checked = True Then
            NUDCelkem0DPHProdej.Enabled = True
            NUDCenaZaMjProdej.Enabled = True
            NUDCelkem1SnizProdej.Enabled = True
            NUDCelkem2SnizProdej.Enabled = True
            NUDCelkemPlneDPHProdej.Enabled = True
        Else
            NUDCelkem0DPHProdej.Enabled = False
            NUDCenaZaMjProdej.Enabled = False
            NUDCelkem1SnizProdej.Enabled = False
            NUDCelkem2SnizProdej.Enabled = False
            NUDCelkemPlneDPHProdej.Enabled = False
        End If

    End Sub
    'filtrace orezacich radku
    Private Sub Nastav_orez()

        ' Shades the last NUDCutRow.Value rows PeachPuff and the rest white; with 10 rows and a
        ' value of 3, rows 7 to 9 are shaded. If the grid has no more rows than the value, the
        ' colours stay as they were.
        If GVData.Rows.Count > NUDCutRow.Value Then
            For i As Integer = 0 To GVData.Rows.Count - 1
                If i < GVData.Rows.Count - NUDCutRow.Value Then
                    GVData.Rows(i).DefaultCellStyle.BackColor = Color.White
                Else
                    GVData.Rows(i).DefaultCellStyle.BackColor = Color.PeachPuff
                End If
            Next
        End If
    End Sub

    Private Sub NUDCutRow_ValueChanged(sender As Object, e As EventArgs) Handles NUDCutRow.ValueChanged
        Nastav_orez()
    End Sub

    Private Sub BFirmy_Click(sender As Object, e As EventArgs) Handles BFirmy.Click

        ' The form is disabled before ShowIn and re-enabled afterwards, then Activate brings it
        ' back to the front.
        Me.Enabled = False
        CisFirmy.ShowIn()
        Me.Enabled = True
        Me.Activate()


    End Sub

    Private Sub Konec_cisFirmy() Handles CisFirmy.CloseForm
        Dim obsluha As New ObsluhaFirmy
        obsluha.nactiFirmy()
    End Sub


    Private Sub CBFirma_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBFirma.SelectedIndexChanged
        Dim icFirmy As String = New PJK.CisFirmyFunkce().dejIcFirmy(CBFirma.Text)

        ' The fields are set before DejAdrSkl and DejStrZak read them, and the texts are cleared
        ' last so nothing chosen for the previous company stays shown.
        P2dAdresa = NactiAdrSkl.NactiAdresy(icFirmy)
        P2dSklad = NactiAdrSkl.NactiSklady(icFirmy)
        p2dStred = NactiStr_Zak.NactiStrediska(icFirmy)
        p2dZakaz = NactiStr_Zak.NactiZak(icFirmy)

        DejAdrSkl(P2dAdresa, P2dSklad)
        DejStrZak(p2dStred, p2dZakaz)
        CBSklad.Text = ""
        CBAdr.Text = ""
        CBZak.Text = ""
        CBStred.Text = ""
    End Sub

    Private Sub ChBHead_CheckedChanged(sender As Object, e As EventArgs) Handles ChBHead.CheckedChanged
        GBHeadItem.Visible = ChBHead.Checked
    End Sub

    Private Sub ChBHeadCol_CheckedChanged(sender As Object, e As EventArgs) Handles ChBHeadCol.CheckedChanged
        ' The header-column and header-row inputs are never enabled at the same time.
        NUDHeadCol.Enabled = ChBHeadCol.Checked
        NUDHeadRow.Enabled = Not ChBHeadCol.Checked
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit dispose, and the Finally makes the base
            ' Dispose run even if that step throws.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
