Imports Faturacao.ExternalServices
Imports Faturacao.Services

Partial Public Class JMulta

    Private multa As Domain.Multa
    Private multaServ As MultasServices

    Public Sub PopulateForm(_multa As Domain.Multa, _multaServ As MultasServices)

        ' Assign the fields before touching the radio buttons: setting Checked below raises
        ' CheckedChanged, whose handler reads multa.
        Me.multa = _multa
        Me.multaServ = _multaServ

        pnlGroupCash.Visible = multa.ByMontante
        pnlGroupPercent.Visible = Not multa.ByMontante

        rbtValor.Checked = multa.ByMontante
        rbtPercentagem.Checked = Not multa.ByMontante

        ' Disabled, so the rule keeps its loaded type; both amounts are still saved.
        rbtPercentagem.Enabled = False
        rbtValor.Enabled = False

        Me.txtMultaPercentagem.Text = multa.Taxa.ToString
        Me.txtMultaCash.Text = multa.Montante.ToString

        Me.upDe.Value = multa.DiaDe
        Me.upAte.Value = multa.DiaAte

    End Sub

    Private Sub BtGravarMulta_Click(sender As Object, e As EventArgs) Handles BtGravarMulta.Click

        ' An empty or unparsable entry leaves 0, parsed in the current culture.
        Dim taxa As Decimal
        Decimal.TryParse(txtMultaPercentagem.Text, taxa)

        Dim montante As Decimal
        Decimal.TryParse(txtMultaCash.Text, montante)

        Me.multa.DiaDe = upDe.Value
        Me.multa.DiaAte = upAte.Value
        Me.multa.Taxa = taxa
        Me.multa.Montante = montante
        Me.multa.ByMontante = rbtValor.Checked

        multaServ.SaveMulta(multa)

        ' Raised only after SaveMulta returns; if it throws, the dialog stays open.
        RaiseEvent Gravou()

        Me.Close()

    End Sub

    Public Event Gravou()

    Private Sub UpdateTipoMulta()
        multa.ByMontante = rbtValor.Checked

        pnlGroupCash.Visible = multa.ByMontante
        pnlGroupPercent.Visible = Not multa.ByMontante
    End Sub

    Private Sub rbtPercentagem_CheckedChanged(sender As Object, e As EventArgs) Handles rbtPercentagem.CheckedChanged
        UpdateTipoMulta()
    End Sub

    Private Sub rbtValor_CheckedChanged(sender As Object, e As EventArgs) Handles rbtValor.CheckedChanged
        UpdateTipoMulta()
    End Sub
End Class
