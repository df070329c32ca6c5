' Edits one fine rule in a form. PopulateForm loads the Multa's day range, rate, amount and type
' into the controls and keeps the Multa and service, so it must run before saving. Saving writes
' the values back onto that same Multa, saves it through the service, raises Gravou and closes.
Imports Faturacao.ExternalServices
Imports Faturacao.Services

Partial Public Class JMulta

    Private multa As Domain.Multa
    Private multaServ As MultasServices

    Public Sub PopulateForm(_multa As Domain.Multa, _multaServ As MultasServices)

        Me.multa = _multa
        Me.multaServ = _multaServ

        pnlGroupCash.Visible = multa.ByMontante
        pnlGroupPercent.Visible = Not multa.ByMontante

        ' Setting Checked raises CheckedChanged, which rewrites ByMontante from rbtValor; because
        ' rbtValor is set first, the value stays unchanged.
        rbtValor.Checked = multa.ByMontante
        rbtPercentagem.Checked = Not multa.ByMontante

        rbtPercentagem.Enabled = False
        rbtValor.Enabled = False

        Me.txtMultaPercentagem.Text = multa.Taxa.ToString
        Me.txtMultaCash.Text = multa.Montante.ToString

        Me.upDe.Value = multa.DiaDe
        Me.upAte.Value = multa.DiaAte

    End Sub

    Private Sub BtGravarMulta_Click(sender As Object, e As EventArgs) Handles BtGravarMulta.Click

        ' An empty entry leaves 0; an unparsable one stops the save. Parsed in the current culture.
        Dim taxa As Decimal
        If Not Decimal.TryParse(txtMultaPercentagem.Text, taxa) AndAlso Not String.IsNullOrWhiteSpace(txtMultaPercentagem.Text) Then
            MyMsg.W("Valor inválido.")
            Return
        End If

        Dim montante As Decimal
        If Not Decimal.TryParse(txtMultaCash.Text, montante) AndAlso Not String.IsNullOrWhiteSpace(txtMultaCash.Text) Then
            MyMsg.W("Valor inválido.")
            Return
        End If

        Me.multa.DiaDe = upDe.Value
        Me.multa.DiaAte = upAte.Value
        ' Both values are stored whatever the type, so the hidden field keeps the value it showed.
        Me.multa.Taxa = taxa
        Me.multa.Montante = montante
        Me.multa.ByMontante = rbtValor.Checked

        multaServ.SaveMulta(multa)

        ' Raised after the save and before closing, so listeners react only to a completed save.
        RaiseEvent Gravou()

        Me.Close()

    End Sub

    Public Event Gravou()

    Private Sub UpdateTipoMulta()
        ' Keeps the Multa's type and the visible panel in step with rbtValor.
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
