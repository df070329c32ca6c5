' Edits one agenda line whose quantity, unit price and discount can all be changed, and hands the
' result back through the GravouDados event. PopulateForm must run first: it loads the line and
' the agenda and creates the service that saving uses. While the user edits, CalculaDesconto and
' CalculaValorFinal keep the discount percentage and final value in step with the other fields.
' Saving passes through VerificarDataAnoLetivo, which may ask for confirmation and log the choice,
' and then through Gravar, which validates, checks for a duplicate line, writes the fields onto
' the line, closes the form and raises the event.
Imports Gizmox.WebGUI.Forms
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Services.Agendas


Public Class JEditarLinhaAgendaQuantidade
    Inherits MilaLia.Core.Web.FormBase

    ''' <summary>
    ''' Filled in PopulateForm from the "IdentificacaoCnnStr" connection string.
    ''' </summary>
    Dim CnnIdent As String = ""

    ''' <summary>
    ''' Raised only at the end of a successful Gravar, after the form is closed. It carries the
    ''' edited line and the grouped list exactly as PopulateForm received it.
    ''' </summary>
    Public Event GravouDados(Linha As LinhaAgenda, LinhasAgr As List(Of LinhaAgenda))

    ''' <summary>
    ''' Replaced by the line given to PopulateForm. Gravar writes the edited values onto this
    ''' instance, which the event then hands back.
    ''' </summary>
    Dim LinhaAgenda As New LinhaAgenda
    Public Novo As Boolean = False
    ''' <summary>
    ''' Set to True only when Gravar reaches the end, so GravarComValidacaoDataProduto writes its
    ''' log only for a save that went through.
    ''' </summary>
    Private GravouLinha As Boolean = False

    Dim ApiAgenda As AgendaService
    Dim Agenda As Agenda
    ''' <summary>
    ''' Turned off while PopulateForm fills the controls, so loading values does not count as an
    ''' edit. The Load handler ties it to BtGravar.
    ''' </summary>
    Private dirtyWarning As New WarningOnDirty

    'Lista de todas as linhas que foram agrupadas ao gerar novas linhas de agenda
    Private LinhasAgendaAgrupadas As List(Of LinhaAgenda)


    Public Sub PopulateForm(Agenda As Agenda, LinhaAgenda As LinhaAgenda, LinhasAgr As List(Of LinhaAgenda))

        ' Warnings stay off until the end of this method, so none of the assignments below mark
        ' the form as changed.
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        CnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString

        ApiAgenda = New AgendaService()

        TxtValorUnitario.Validator = Utils.PositiveDecimal
        TxtDesconto.Validator = Utils.PositiveDecimal
        TxtValorFinal.Validator = Utils.PositiveDecimal
        txtQuantidade.Validator = Utils.PositiveIntegerComVazios

        Me.Agenda = Agenda
        Me.LinhaAgenda = LinhaAgenda

        Me.LinhasAgendaAgrupadas = LinhasAgr

        Dim ApiArtigos As New API.V1.ArtigosServicos(CnnIdent)

        ' The second argument is True when the line's ID is 0.
        SelecaoProduto1.PopulateForm(AddressOf Produtos_SelectedValueChanged, LinhaAgenda.ID = 0)

        TxtDescricao.Text = LinhaAgenda.Descricao
        SelecaoProduto1.SetProdutoSelecionado(LinhaAgenda.IdProduto)

        ' Defaults to today. A stored expected billing date replaces it, unless it is still
        ' Date.MinValue.
        TxtDataFaturacao.Text = Date.Now.ToString("dd-MM-yyyy")

        If (LinhaAgenda.DataFaturacaoEsperada <> Date.MinValue) Then
            TxtDataFaturacao.Text = LinhaAgenda.DataFaturacaoEsperada.ToString("dd-MM-yyyy")
        End If

        TxtAplicavelAte.Text = LinhaAgenda.DataAplicavel.ToString("dd-MM-yyyy")

        TxtValorUnitario.Text = LinhaAgenda.PrecoUnitario.ToString("0.00")

        ' Both discount boxes start with the stored percentage. In amount mode, CalculaDesconto
        ' reads TxtDesconto as an amount instead.
        TxtDescontoPercent.Text = LinhaAgenda.Desconto.ToString("0.0000")

        TxtDesconto.Text = LinhaAgenda.Desconto.ToString("0.0000")
        txtQuantidade.Text = LinhaAgenda.Quantidade.ToString

        TxtValorFinal.Text = LinhaAgenda.Valor.ToString("0.00")

        dirtyWarning.SetWarningsToEnableTo(True)

    End Sub

    ''' <summary>
    ''' Validates the form, rejects a duplicate line, copies the form values onto LinhaAgenda, then
    ''' closes the form and raises GravouDados. Any failed check shows a warning or just returns,
    ''' and the form stays open.
    ''' </summary>
    Private Sub Gravar()

        Dim PrecoUnitario As String = TxtValorUnitario.Text
        Dim Preco As String = TxtValorFinal.Text
        Dim DescontoTXT As String = TxtDesconto.Text
        Dim DescontoPercentagem As String = TxtDescontoPercent.Text

        'Para validar os preços e desconto, pois quando esta ação é alterada
        'o preço/desconto também sofre alterações.
        CalculaDesconto()
        ' If re-running CalculaDesconto changed any of the four snapshotted boxes, the shown
        ' values were out of step, so the save stops silently and the user sees the corrected
        ' values. Example: quantity 3, unit 10.00, no discount and a typed final of 20.00 is
        ' recalculated to 30.00, so nothing is saved.
        If TxtValorUnitario.Text <> PrecoUnitario Then
            Exit Sub
        End If
        If TxtValorFinal.Text <> Preco Then
            Exit Sub
        End If
        If TxtDesconto.Text <> DescontoTXT Then
            Exit Sub
        End If
        If TxtDescontoPercent.Text <> DescontoPercentagem Then
            Exit Sub
        End If

        Dim produto As Artigos = SelecaoProduto1.GetProdutoSelecionado
        If produto Is Nothing Then
            MyMsg.W("Indique o Produto")
            Exit Sub
        End If

        Dim IdProduto As Integer = produto.Id

        If String.IsNullOrWhiteSpace(TxtDescricao.Text) Then
            MyMsg.W("Indique a Descrição do Produto")
            Exit Sub
        End If
        ' A description of a single non-blank character is rejected here. An all-blank one was
        ' caught above.
        If TxtDescricao.Text.Length < 2 Then
            MyMsg.W("A Descrição do Produto deve ter no mínimo duas letras")
            Exit Sub
        End If

        ' The quantity validator accepts an empty box, and an empty box fails here.
        If Not IsNumeric(txtQuantidade.Text) Then
            MyMsg.W("A quantidade não é válida")
            Exit Sub
        End If

        If Not IsDate(TxtDataFaturacao.Text) Then
            MyMsg.W("A Data de Faturação é inválida")
            Exit Sub
        End If

        If Not IsDate(TxtAplicavelAte.Text) Then
            MyMsg.W("A Data de Aplicabilidade é inválida")
            Exit Sub
        End If

        Dim DataFaturacao As Date = CDate(TxtDataFaturacao.Text)

        ' The two dates may be equal. Only an applicable-until date earlier than the billing date
        ' is refused.
        If CDate(TxtAplicavelAte.Text) < DataFaturacao Then
            MyMsg.W("A data Aplicacável até deve ser superior ou igual à data prevista de Faturação")
            Exit Sub

        End If

        'Validação que impede o utilizador de criar um agendamento 
        'do mesmo tipo/produto, para a mesma data. 
        Dim LinhasAgrup As List(Of LinhaAgenda) = ApiAgenda.GetLinhasAgendas(Agenda.ID)
        ' The product is set before the duplicate check, so the line carries the newly chosen
        ' product.
        LinhaAgenda.IdProduto = IdProduto 'associar id artigo selecionado 
        Dim ExisteMesmaLinha As Boolean = False
        ' When a responsible is set, the duplicate check also matches on IdResponsavel. Otherwise
        ' the overload without it is used. Both pass the line's own ID.
        If LinhaAgenda.IdResponsavel > 0 Then
            ExisteMesmaLinha = ApiAgenda.ExisteLinhaAgenda(LinhaAgenda.AgendaID _
                                                            , LinhaAgenda.IdPlano _
                                                            , IdProduto _
                                                            , DataFaturacao _
                                                            , LinhaAgenda.IdResponsavel _
                                                            , LinhaAgenda.ID)
        Else
            ExisteMesmaLinha = ApiAgenda.ExisteLinhaAgenda(LinhaAgenda.AgendaID _
                                                            , LinhaAgenda.IdPlano _
                                                            , IdProduto _
                                                            , DataFaturacao _
                                                            , LinhaAgenda.ID)
        End If

        If ExisteMesmaLinha Then
            MyMsg.W("Já existe uma Linha de agenda com o mesmo plano Produto e Data")
            Exit Sub
        End If


        'alterado por causa da nota de credito
        Dim PrecoUnit As Double = 0
        ' A non-numeric box becomes 0 here rather than stopping the save.
        If IsNumeric(TxtValorUnitario.Text) Then
            PrecoUnit = CDbl(TxtValorUnitario.Text)
        End If

        Dim Descontoper As Double = 0
        If IsNumeric(TxtDescontoPercent.Text) Then
            Descontoper = CDbl(TxtDescontoPercent.Text)
        End If

        Dim PrecoFinal As Double = 0
        If IsNumeric(TxtValorFinal.Text) Then
            PrecoFinal = CDbl(TxtValorFinal.Text)
        End If


        'alterado por causa da nota de crédito
        ResetValoresNotaCredito()

        'Alterado por causa das alterações efetuadas no preço e desconto da agenda
        'de acordo com a última data de alteração destes campos.
        LinhaAgenda.Descricao = TxtDescricao.Text
        LinhaAgenda.IdProduto = IdProduto
        LinhaAgenda.DataAplicavel = CDate(TxtAplicavelAte.Text)
        LinhaAgenda.DataFaturacaoEsperada = CDate(TxtDataFaturacao.Text)
        LinhaAgenda.Valor = PrecoFinal
        LinhaAgenda.NomeProd = produto.Descricao
        LinhaAgenda.Desconto = Descontoper
        ' PrSD and PrecoUnitario both receive the same unit price.
        LinhaAgenda.PrSD = PrecoUnit
        LinhaAgenda.Referencia = produto.Referencia
        LinhaAgenda.NC = False
        LinhaAgenda.Quantidade = CDbl(txtQuantidade.Text)
        LinhaAgenda.PrecoUnitario = PrecoUnit
        ' Lines saved from this form are always marked with a variable quantity.
        LinhaAgenda.QuantVariavel = True
        GravouLinha = True

        ' The form is closed and disposed before the event is raised, so handlers should use only
        ' the event arguments and not this form's controls.
        Close()

        Dispose()

        RaiseEvent GravouDados(LinhaAgenda, LinhasAgendaAgrupadas)

    End Sub


    ''' <summary>
    ''' Saving always goes through the school-year check first.
    ''' </summary>
    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        VerificarDataAnoLetivo()
    End Sub

    ''' <summary>
    ''' Runs when the user accepts a billing date outside the agenda's school year. The log entry is
    ''' written only if Gravar went on to save.
    ''' </summary>
    Private Sub GravarComValidacaoDataProduto()
        Dim Utilizador As String = SessionHelper.PKUtilizador.ToString
        Dim NomeUtilizador As String = Utils.DaNomeUtilizador()
        Dim Logs As New Logs.LogsService

        Dim Descricao As String = "Gravou produto(s) com data de faturação " & TxtDataFaturacao.Text & " que não pertence ao ano letivo " & Agenda.AnoLetivo & " da agenda"
        Gravar()
        If GravouLinha Then Logs.GravaLogGravarProdutoComDataForaAnoLetivoAgenda(Utilizador, "JEditarLinhaAgendaQuantidade ()=> GravarComValidacaoDataProduto", Agenda.ID, Agenda.GetType().Name, Descricao, NomeUtilizador)
    End Sub

    ''' <summary>
    ''' The school year starts in September. A billing date in March of year Y belongs to year Y-1,
    ''' and one in September of Y belongs to Y. A mismatch with Agenda.AnoLetivo hands
    ''' GravarComValidacaoDataProduto to the yes/no prompt and stops. Otherwise Gravar runs
    ''' directly.
    ''' </summary>
    Private Sub VerificarDataAnoLetivo()
        If Not IsDate(TxtDataFaturacao.Text) Then
            MyMsg.W("A Data de Faturação é inválida")
            Exit Sub
        End If
        Dim dt As Date = CDate(TxtDataFaturacao.Text)
        Dim AnoLet As Integer = dt.Year
        'Quando o mês de data faturação é menor que Setembro pertence ao ano letivo anterior
        If dt.Month < 9 Then
            AnoLet = dt.Year - 1
        End If

        If Agenda.AnoLetivo <> AnoLet Then
            MyMsg.YN("O produto que pretente adicionar/alterar na agenda do ano letivo " & Agenda.AnoLetivo & " tem data de faturação que não pertence a esse ano letivo. Deseja continuar?", AddressOf GravarComValidacaoDataProduto)
            Exit Sub
        End If
        Gravar()
    End Sub

    ''' <summary>
    ''' Turns TxtDesconto into the percentage in TxtDescontoPercent and then recomputes the final
    ''' value. In amount mode the local PrecoFinal holds the discount amount, not a price.
    ''' </summary>
    Private Sub CalculaDesconto()
        Dim PrecoUnit As Decimal = 0
        If IsNumeric(TxtValorUnitario.Text) Then
            PrecoUnit = CDec(TxtValorUnitario.Text)
        End If

        Dim PrecoFinal As Decimal = 0
        If IsNumeric(TxtDesconto.Text) Then
            PrecoFinal = CDec(TxtDesconto.Text)
        End If
        Dim Desconto As Decimal = 0

        ' In amount mode the percentage is the amount over the unit price, so the amount acts per
        ' unit. Example: quantity 2, unit 20.00 and amount 5 give 25.0000%, and the final value is
        ' 40.00 - 10.00 = 30.00. An amount above the unit price resets both boxes to zero and
        ' leaves the final value untouched. A unit price of 0 gives 0%.
        If RdDescValor.Checked Then
            Desconto = PrecoUnit - PrecoFinal
            If Desconto < 0 Then
                MyMsg.W("O valor de desconto não pode ser superior ao preço")
                TxtDesconto.Text = CDec("0").ToString("0.00")
                TxtDescontoPercent.Text = CDec("0").ToString("0.00")
                Exit Sub
            End If
            Dim DescontoPerc As Decimal = 0
            If PrecoUnit <> 0 Then
                DescontoPerc = Utils.Arredonda((PrecoFinal * 100) / PrecoUnit, 4)
            End If
            TxtDescontoPercent.Text = DescontoPerc.ToString("0.0000")
            CalculaValorFinal()
        Else
            ' In percentage mode values above 100 are capped at 100, and the box is copied into
            ' TxtDescontoPercent as typed.
            If PrecoFinal > 100 Then
                PrecoFinal = 100
                TxtDesconto.Text = "100"
            End If
            TxtDescontoPercent.Text = TxtDesconto.Text
            CalculaValorFinal()
        End If
    End Sub

    Private Sub JEditarLinhaAgendaQuantidade_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(BtGravar)
        ' Every control on the form is watched for edits.
        dirtyWarning.SetControlsToHandlerWhenDirty(New Control() {Me})
    End Sub

    Private Sub TxtDesconto_LostFocus(sender As Object, e As EventArgs) Handles TxtDesconto.LostFocus
        CalculaDesconto()
    End Sub


    ''' <summary>
    ''' Runs only while the product combo has focus, so prices and description are replaced only by
    ''' a choice the user makes there.
    ''' </summary>
    Private Sub Produtos_SelectedValueChanged(produto As Artigos)
        If SelecaoProduto1.cmbProdutos.Focused = False Then
            Exit Sub
        End If

        If produto Is Nothing Then
            TxtValorUnitario.Text = ""
            TxtValorFinal.Text = ""
            TxtDescricao.Text = ""
            TxtDesconto.Text = ""
        Else
            ' The new price goes to both unit and final value without reapplying the discount.
            ' LinhaAgenda.Valor changes at once, before any save.
            TxtValorUnitario.Text = produto.Preco.ToString("0.00")
            TxtValorFinal.Text = produto.Preco.ToString("0.00")
            TxtDescricao.Text = produto.Descricao

            'alterações valores nota de crédito
            LinhaAgenda.Valor = produto.Preco
        End If
    End Sub

    Private Sub TxtDesconto_EnterKeyDown(objSender As Object, objArgs As KeyEventArgs) Handles TxtDesconto.EnterKeyDown
        CalculaDesconto()
    End Sub

    ''' <summary>
    ''' Each radio handler acts only for the button that became checked, so a switch recalculates
    ''' once.
    ''' </summary>
    Private Sub RdDescValor_CheckedChanged(sender As Object, e As EventArgs) Handles RdDescValor.CheckedChanged
        If Not RdDescValor.Checked Then Exit Sub
        TxtDesconto.MaxLength = 15
        CalculaDesconto()
    End Sub

    Private Sub RdDescPercent_CheckedChanged(sender As Object, e As EventArgs) Handles RdDescPercent.CheckedChanged
        If Not RdDescPercent.Checked Then Exit Sub
        TxtDesconto.MaxLength = 7
        CalculaDesconto()
    End Sub

    ''' <summary>
    ''' Only the final value is recomputed here. In amount mode the percentage still reflects the
    ''' old unit price until CalculaDesconto runs, which Gravar does before saving.
    ''' </summary>
    Private Sub TxtValorUnitario_EnterKeyDown(objSender As Object, objArgs As KeyEventArgs) Handles TxtValorUnitario.EnterKeyDown
        CalculaValorFinal()
    End Sub

    ''' <summary>
    ''' Gravar calls this on every save, so the credit-note fields always go back to this fixed date
    ''' and to zero.
    ''' </summary>
    Private Sub ResetValoresNotaCredito()
        LinhaAgenda.DataPrevNC = New DateTime(1900, 1, 1)
        LinhaAgenda.ValorNC = 0
        LinhaAgenda.TxDescontoNC = 0
    End Sub

    ''' <summary>
    ''' Final value = round(quantity × unit, 2) minus round(that total × percent / 100, 2), rounded
    ''' again. Example: 3 × 12.50 = 37.50, a 10% discount of 3.75 gives 33.75. An empty or
    ''' non-numeric quantity counts as 0, so the final value becomes 0.00.
    ''' </summary>
    Private Sub CalculaValorFinal()
        Dim QuantidadePRODUTO As Decimal = 0
        If IsNumeric(txtQuantidade.Text) Then
            QuantidadePRODUTO = CDec(txtQuantidade.Text)
        End If
        Dim PrecoUnit As Decimal = 0
        If IsNumeric(TxtValorUnitario.Text) Then
            PrecoUnit = CDec(TxtValorUnitario.Text)
        End If
        Dim PrecoTotal As Decimal = Utils.Arredonda(QuantidadePRODUTO * PrecoUnit, 2)

        Dim Desconto As Decimal = 0
        If IsNumeric(TxtDescontoPercent.Text) Then
            Desconto = CDec(TxtDescontoPercent.Text)
        End If

        If Desconto > 0 Then
            Dim DescontoPercent As Decimal = Utils.Arredonda(PrecoTotal * (Desconto / 100), 2)
            PrecoTotal = Utils.Arredonda(PrecoTotal - DescontoPercent, 2)
        End If
        TxtValorFinal.Text = PrecoTotal.ToString("0.00")

    End Sub
    ''' <summary>
    ''' Pressing Enter in the quantity box updates the final value but not the discount percentage.
    ''' </summary>
    Private Sub txtQuantidade_EnterKeyDown(objSender As Object, objArgs As KeyEventArgs) Handles txtQuantidade.EnterKeyDown
        CalculaValorFinal()
    End Sub
    Private Sub SelecaoProduto1_Load(sender As Object, e As EventArgs) Handles SelecaoProduto1.Load

    End Sub
End Class
