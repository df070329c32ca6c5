' Edits one line of a payment plan in a Gizmox WebGUI form. PopulateForm loads the line's product,
' dates, amounts and credit-note fields into the controls. The save button then runs the
' school-year date check and Gravar, which validates the inputs, writes them back onto the
' LinhaPlano object and saves the whole plan through the plans API. PopulateForm has to run before
' any handler, because it sets the connection string, the API object, the plan, the line and the
' product dictionary that the handlers use. After a successful save the form raises GravouDados,
' then closes and disposes itself.
Imports System.Configuration
Imports Faturacao.Web.ApplicationHelper
Imports MilaLia.Core.Web


Partial Public Class JEditarLinhaPlanoV2
    Inherits FormBase

#Region "Declarações"
    ''' <summary>
    ''' Stays empty until PopulateForm reads the IdentificacaoCnnStr connection string from
    ''' configuration.
    ''' </summary>
    Private CnnIdent As String = ""
    ''' <summary>
    ''' Keyed by product id. PopulateForm replaces it, CheckProdutosComboBox narrows it, and the
    ''' combo and CmbProdutos_SelectedValueChanged read from it.
    ''' </summary>
    Private DcProdutos As New Dictionary(Of Integer, ExternalServices.Domain.Artigos)
    ''' <summary>
    ''' Gravar writes the edited values onto this same object before saving Plano.
    ''' </summary>
    Private LinhaPlano As New LinhasPlano

    Public Novo As Boolean = False
    ''' <summary>
    ''' Set only after ApiPlanos.Save has run inside Gravar. GravarComValidacaoDataProduto reads it
    ''' to decide whether to write its log entry.
    ''' </summary>
    Private GravouLinha As Boolean = False

    ''' <summary>
    ''' Raised after the plan is saved and before the form closes.
    ''' </summary>
    Public Event GravouDados()

    ''' <summary>
    ''' Built here with the still-empty CnnIdent. PopulateForm replaces it with one built from the
    ''' configured connection string.
    ''' </summary>
    Private ApiPlanos As New Faturacao.API.V1.PlanosDePagamento(CnnIdent)
    Private ApiAgenda As New Faturacao.DBASE.Services.Agendas.AgendaService


    ''' <summary>
    ''' Supplies Id, AnoLetivo and LinhasPlano for the checks in Gravar and VerificarDataAnoLetivo,
    ''' and is the object that gets saved.
    ''' </summary>
    Private Plano As PlanoPagamento


#End Region


    ''' <summary>
    ''' Order matters here: first the connection and API, then the validators and fields, then the
    ''' product list, and only then the controls, so that the combo already has its rows when the
    ''' line's product id is selected.
    ''' </summary>
    Public Sub PopulateForm(Plano As PlanoPagamento, LinhaPlano As LinhasPlano)
        CnnIdent = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        ApiPlanos = New Faturacao.API.V1.PlanosDePagamento(CnnIdent)

        TxtValor.Validator = Utils.PositiveDecimal
        TxtDesconto.Validator = Utils.PositiveDecimal
        TxtValorSemDesconto.Validator = Utils.PositiveDecimal
        txtValorNC.Validator = Utils.PositiveDecimal
        txtDescontoNC.Validator = Utils.PositiveIntegerComVazios

        Me.Plano = Plano
        Me.DcProdutos = DcProdutos
        Me.LinhaPlano = LinhaPlano


        'Cria lista de artigos válidos, ou seja, não anulados
        Dim servicoDeApi = New API.V1.ArtigosServicos(CnnIdent)
        Me.DcProdutos = servicoDeApi.GetDcArtigos(False)

        ' Filtering comes before filling, so the combo shows the narrowed dictionary plus the
        ' line's own product.
        CheckProdutosComboBox()
        PreencheComboProdutos()


        TxtDescricao.Text = LinhaPlano.Descricao
        ' Needs the DataTable from PreencheComboProdutos bound first, so that the id can match a
        ' row's ID value.
        CmbProdutos.SelectedValue = LinhaPlano.IdProduto

        ' Date.MinValue marks a line with no expected billing date; such a line defaults to today.
        TxtDataFaturacao.Text = Date.Now.ToString("dd-MM-yyyy")
        If LinhaPlano.DataFaturacaoEsperada <> Date.MinValue Then
            TxtDataFaturacao.Text = LinhaPlano.DataFaturacaoEsperada.ToString("dd-MM-yyyy")
        End If

        TxtAplicavelAte.Text = LinhaPlano.AplicavelAte.ToString("dd-MM-yyyy")
        TxtValor.Text = LinhaPlano.Valor.ToString("0.00")
        ' Both discount boxes start from the stored percentage with four decimals.
        TxtDesconto.Text = LinhaPlano.Desconto.ToString("0.0000")
        TxtDescontoPercent.Text = LinhaPlano.Desconto.ToString("0.0000")

        Dim ValorSemDesconto = LinhaPlano.Valor
        ' Derives the price before discount. For example, Valor 90 with Desconto 10 gives 90 / (1
        ' - 0.1) = 100. A discount that rounds to 100 would divide by zero, so the stored PrSD is
        ' used instead, and any positive PrSD takes precedence as well.
        If Utils.Arredonda(LinhaPlano.Desconto, 2) = 100 Or LinhaPlano.PrSD > 0 Then
            ValorSemDesconto = LinhaPlano.PrSD
        Else
            ValorSemDesconto = LinhaPlano.Valor / (1 - LinhaPlano.Desconto / 100)
        End If

        'Preenchimento dos valores referentes a uma nota de credito
        txtValorNC.Text = LinhaPlano.ValorNC.ToString("0.00")
        txtDataPrevNC.Text = LinhaPlano.DataPrevNC.ToString("dd-MM-yyyy")
        txtDescontoNC.Text = LinhaPlano.TxDescontoNC.ToString
        chkEmitirNC.Checked = LinhaPlano.NotaCredito

        'Apresenta o painel com os valores da nota crédito em funçaão do tipo de Utilizador
        chkEmitirNC.Visible = False
        PnlNC.Visible = False

        ' The credit-note checkbox appears when SessionHelper.TipoUtilizadorInovar is true or
        ' IsNIFMocambique accepts the school's NIF.
        If (SessionHelper.TipoUtilizadorInovar Or ApplicationHelper.IsNIFMocambique(SessionHelper.NIFEscola)) Then
            chkEmitirNC.Visible = True
            ' A line that already has a credit note opens in the same state
            ' chkEmitirNC_CheckedChanged produces: discount group hidden and TxtValor locked.
            If chkEmitirNC.Checked Then
                PnlNC.Visible = True
                GrpBoxDesconto.Visible = False
                TxtValor.Enabled = False
            End If
        End If

        TxtValorSemDesconto.Text = ValorSemDesconto.ToString("0.00")
        'Reset dos valores relacionados com NC caso esta não esteja autorizada
        If Not chkEmitirNC.Checked Then ResetValoresNotaCredito()

        ' 1900-01-01 is the date ResetValoresNotaCredito stores for "no credit-note date", so it
        ' is shown as an empty box.
        If LinhaPlano.DataPrevNC = New Date(1900, 1, 1) Then
            txtDataPrevNC.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Preenche a Combobox de produtos com todos os produtos válidos,
    ''' Se o produto da linha estiver anulado então é também adicionado ao dicionário
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CheckProdutosComboBox()
        ' Keeps the products that are not annulled. If the line's product is annulled, it is added
        ' back so an existing line can still show it: with product 7 annulled and on the line, the
        ' result is every active product plus 7.
        Dim produtosDict = (From x In DcProdutos Where x.Value.Anulado = False).ToDictionary(Function(x) x.Key, Function(y) y.Value)

        If DcProdutos.ContainsKey(LinhaPlano.IdProduto) Then

            Dim produtoDaLinha = DcProdutos.Item(LinhaPlano.IdProduto)

            If Not produtosDict.ContainsKey(LinhaPlano.IdProduto) Then
                produtosDict.Add(LinhaPlano.IdProduto, produtoDaLinha)
            End If
        End If

        ' Replaces the field, so later id lookups in CmbProdutos_SelectedValueChanged see only
        ' this filtered set.
        Me.DcProdutos = produtosDict


    End Sub

    ''' <summary>
    ''' Builds a two-column ID/Valor table from DcProdutos; the combo uses Valor as text and ID as
    ''' value.
    ''' </summary>
    Private Sub PreencheComboProdutos()

        ' Cria datasource para a listbox ****************************************************************
        Dim DsProdutos As New DataTable
        DsProdutos.Columns.Add("ID", GetType(Integer))
        DsProdutos.Columns.Add("Valor", GetType(String))
        DsProdutos.AcceptChanges()
        For Each produto In DcProdutos
            DsProdutos.Rows.Add(produto.Key, produto.Value.Descricao)
        Next
        DsProdutos.AcceptChanges()
        ' ***********************************************************************************************

        ' Mostra produtos na ListBox ********************************************************************
        CmbProdutos.DataSource = DsProdutos
        CmbProdutos.DisplayMember = "Valor"
        CmbProdutos.ValueMember = "ID"
        ' ***********************************************************************************************

    End Sub

    ''' <summary>
    ''' Gravar first reruns CalculaDesconto and compares the four discount boxes with their earlier
    ''' text. If the recalculation changed any of them, it returns without saving, so the user sees
    ''' the corrected figures and has to save again. Each validation after that shows MyMsg.W and
    ''' stops before the line is touched.
    ''' </summary>
    Private Sub Gravar()
        'Antes de gravar, verificar o desconto
        Dim TxtValorAux As String = TxtValor.Text
        Dim TxtValorSemDescontoAux As String = TxtValorSemDesconto.Text
        Dim TxtDescontoAux As String = TxtDesconto.Text
        Dim TxtDescontoPercentAux As String = TxtDescontoPercent.Text

        CalculaDesconto()

        If TxtValor.Text <> TxtValorAux Then
            Exit Sub
        End If
        If TxtValorSemDesconto.Text <> TxtValorSemDescontoAux Then
            Exit Sub
        End If
        If TxtDesconto.Text <> TxtDescontoAux Then
            Exit Sub
        End If
        If TxtDescontoPercent.Text <> TxtDescontoPercentAux Then
            Exit Sub
        End If

        ' **********************************************************************************************
        ' Grava as alterações feitas à linha de plano de pagamento seleccionada
        ' **********************************************************************************************
        If CmbProdutos.SelectedItem Is Nothing Then
            MyMsg.W("Indique o Produto")
            Exit Sub
        End If
        ' SelectedValue comes from the ID column, so it converts straight to the product id.
        Dim IdProduto As Integer = CInt(CmbProdutos.SelectedValue)
        If String.IsNullOrWhiteSpace(TxtDescricao.Text) Then
            MyMsg.W("Indique a Descrição do Produto")
            Exit Sub
        End If
        Dim DataFaturacao As Date
        If Not IsDate(TxtDataFaturacao.Text) Then
            MyMsg.W("A Data de Faturação é inválida")
            Exit Sub
        End If
        If Not IsDate(TxtAplicavelAte.Text) Then
            MyMsg.W("A Data de Aplicabilidade é inválida")
            Exit Sub
        End If

        ' An end date equal to the billing date passes; 01-09 against a billing date of 15-09 is
        ' rejected.
        If CDate(TxtAplicavelAte.Text) < CDate(TxtDataFaturacao.Text) Then
            MyMsg.W("A data Aplicacável até deve ser superior ou igual à data prevista de Faturação")
            Exit Sub
        Else
            DataFaturacao = CDate(TxtDataFaturacao.Text)
        End If

        'Valida se a data prevista de faturação já existe para a data prevista de faturação no plano, se estiver a ser alterada.
        If DataFaturacao <> LinhaPlano.DataFaturacaoEsperada Then
            Dim LinhaPlano As LinhasPlano = Me.Plano.LinhasPlano.Find(Function(x) x.DataFaturacaoEsperada = DataFaturacao And x.IdPlano = Plano.Id And x.IdProduto = IdProduto)
            If Not LinhaPlano Is Nothing Then
                MyMsg.W("Já existe uma Linha de plano com o mesmo Produto e Data")
                Exit Sub
            End If
        End If

        Dim Valor As Double = 0
        ' Text that is not numeric leaves the value at 0.
        If IsNumeric(TxtValor.Text) Then Valor = TxtValor.Text
        Dim Desconto As Double = 0
        ' The stored discount is read from the percentage box, not from TxtDesconto, so
        ' LinhaPlano.Desconto always holds a percentage.
        If IsNumeric(TxtDescontoPercent.Text) Then Desconto = TxtDescontoPercent.Text
        If Desconto > 100 Then
            MyMsg.W("O desconto deve ser inferior ou igual a 100")
            Exit Sub
        End If

        Dim ValorSemDesconto As Double = 0
        If IsNumeric(TxtValorSemDesconto.Text) Then ValorSemDesconto = TxtValorSemDesconto.Text
        '*********************************************************************************************

        ' *****************************************************************                 
        'Tratamento da informação da NC na linhas de Plano   
        ' *****************************************************************
        If chkEmitirNC.Checked = True Then
            ' The rate is validated first so that the CDbl conversion below receives numeric text.
            If Not ValidoTaxaDescontoNC() Then
                Exit Sub
            End If

            Dim Desconto_NC As Double = CDbl(txtDescontoNC.Text)

            If Not IsNumeric(txtValorNC.Text) Then
                MyMsg.W("Indique um valor válido para a nota de crédito")
                Exit Sub
            End If

            Dim ValorNC As Double = CDbl(txtValorNC.Text)
            ' Together with the next check this keeps 0 < ValorNC <= Valor. With Valor 50, 50
            ' passes, while 50.01 and 0 are rejected.
            If ValorNC > Valor Then
                MyMsg.W("O valor para a nota de crédito não pode ser superior ao valor do produto")
                Exit Sub
            End If
            If ValorNC <= 0 Then
                MyMsg.W("O valor para a nota de crédito não pode ser 0")
                Exit Sub
            End If

            Dim DataNC As Date
            If Not IsDate(txtDataPrevNC.Text) Then
                MyMsg.W("A data prevista para a nota de crédito não é válida")
                Exit Sub
            Else
                DataNC = CDate(txtDataPrevNC.Text)
            End If

            If (DataNC) < (TxtDataFaturacao.Text) Then
                MyMsg.W("A data prevista da nota de crédito deve ser superior ou igual à data prevista de Faturação")
                Exit Sub
            End If

            ' The three credit-note fields are written only after every credit-note check has
            ' passed.
            LinhaPlano.DataPrevNC = DataNC
            LinhaPlano.ValorNC = ValorNC
            LinhaPlano.TxDescontoNC = Desconto_NC
        Else
            ' With the checkbox cleared, the line's credit-note fields are reset before saving.
            ResetValoresNotaCredito()
        End If
        ' *****************************************************************
        ' *****************************************************************


        LinhaPlano.Descricao = TxtDescricao.Text
        LinhaPlano.IdProduto = IdProduto
        LinhaPlano.AplicavelAte = CDate(TxtAplicavelAte.Text)
        LinhaPlano.DataFaturacaoEsperada = CDate(TxtDataFaturacao.Text)
        LinhaPlano.Valor = Valor
        ' The display text is the product's Descricao taken from the combo's Valor column.
        LinhaPlano.NomeProduto = CmbProdutos.GetItemText(CmbProdutos.SelectedItem)
        LinhaPlano.Desconto = Desconto
        LinhaPlano.IdPlano = Plano.Id
        ' PopulateForm reads this back as the undiscounted price whenever it is positive.
        LinhaPlano.PrSD = ValorSemDesconto
        LinhaPlano.NotaCredito = chkEmitirNC.Checked
        ' *******************************************************************
        ' *******************************************************************


        ApiPlanos.Save(Plano)
        GravouLinha = True
        RaiseEvent GravouDados()
        Me.Close()
        Me.Dispose()
    End Sub

#Region "Handles"
    ''' <summary>
    ''' When the credit-note amount differs from the computed one, VerificarDataAnoLetivo is handed
    ''' to MyMsg.YN and the method returns, so in that case saving continues only through that
    ''' callback.
    ''' </summary>
    Private Sub BtGravar_Click(sender As System.Object, e As System.EventArgs) Handles BtGravar.Click
        If chkEmitirNC.Checked Then ' Nota Credito
            If ExisteDiferencasNoCalculoNC() Then
                MyMsg.YN("A taxa de desconto aplicada na nota de crédito não satisfaz o cálculo do valor final. Deseja continuar?", AddressOf Me.VerificarDataAnoLetivo)
                Exit Sub
            End If
        End If
        VerificarDataAnoLetivo()
    End Sub

    ''' <summary>
    ''' Continuation taken when the billing date falls outside the plan's school year; it saves and
    ''' then logs the exception.
    ''' </summary>
    Private Sub GravarComValidacaoDataProduto()
        Dim utilizadorId As String = SessionHelper.PKUtilizador.ToString()
        Dim nomeDeUtilizador As String = Utils.DaNomeUtilizador()
        Dim logServico = New Faturacao.Logs.LogsService()
        ' The message and user data are captured before Gravar closes and disposes the form.
        Dim msg As String = "Gravou produto(s) com data de faturação " & TxtDataFaturacao.Text & " que não pertence ao ano letivo " & Plano.AnoLetivo & " do plano"
        ' Logged once Gravar has saved, so no entry is written when the save stops on a
        ' validation message.
        Gravar()

        If GravouLinha Then logServico.GravaLogGravarProdutoComDataForaAnoLetivoAgenda(utilizadorId, "JEditarLinhaPlanoV2 ()=> GravarComValidacaoDataProduto", Plano.Id, Plano.[GetType]().Name, msg, nomeDeUtilizador)
    End Sub

    ''' <summary>
    ''' Valida se a data do produto pertence ao ano lectivo do plano
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub VerificarDataAnoLetivo()

        If Not IsDate(TxtDataFaturacao.Text) Then
            MyMsg.W("A Data de Faturação é inválida")
            Exit Sub
        End If

        Dim dataProduto = CDate(TxtDataFaturacao.Text)
        Dim anoDataProduto = dataProduto.Year

        ' The school year is numbered by the year it starts, in September. Billing on 15-03-2025
        ' gives 2024, and 10-09-2024 also gives 2024.
        If dataProduto.Month < 9 Then
            anoDataProduto = dataProduto.Year - 1
        End If

        ' A mismatch asks for confirmation, with GravarComValidacaoDataProduto as the continuation
        ' so that the save gets logged.
        If Plano.AnoLetivo <> anoDataProduto Then
            MyMsg.YN("O produto que pretente adicionar/editar no plano do ano letivo " & Plano.AnoLetivo & " tem data de faturação que não pertence a esse ano letivo. Deseja continuar?", AddressOf Me.GravarComValidacaoDataProduto)
            Exit Sub
        End If
        Gravar()
    End Sub

    ''' <summary>
    ''' Recomputes the four discount boxes together, passing whether RdDescValor is checked.
    ''' </summary>
    Private Sub CalculaDesconto()
        CalculaDescontoAtualizaTextBox(TxtValorSemDesconto, TxtDesconto, TxtDescontoPercent, TxtValor, Me.RdDescValor.Checked)
    End Sub

    Private Sub TxtDesconto_EnterKeyDown(ByVal objSender As Object, ByVal objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles TxtDesconto.EnterKeyDown
        CalculaDesconto()
    End Sub

    Private Sub CmbProdutos_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles CmbProdutos.SelectedValueChanged
        ' Without the focus guard, setting SelectedValue in PopulateForm would overwrite the
        ' stored price and description; only a change made by the user fills them in.
        If Not CmbProdutos.Focused Then Exit Sub
        If CmbProdutos.SelectedItem Is Nothing Then Exit Sub
        Dim ProdutoId As Integer = CInt(CmbProdutos.SelectedValue)
        ' Try returns Nothing for an id that is not in the filtered DcProdutos.
        Dim Artigo As Artigos = MilaLia.Core.Extensions.Collections.Dictionaries.Try(DcProdutos, ProdutoId, Nothing)
        If Artigo Is Nothing Then Exit Sub
        TxtValor.Text = Artigo.Preco.ToString("0.00")
        TxtDescricao.Text = Artigo.Descricao
        TxtValorSemDesconto.Text = Artigo.Preco.ToString("0.00")

        ' For a new line (IdProduto 0) the price is also stored on LinhaPlano. Existing lines keep
        ' their stored Valor until Gravar.
        If LinhaPlano.IdProduto = 0 Then LinhaPlano.Valor = Artigo.Preco

    End Sub

    Private Sub JEditarLinhaPlanoV2_FormClosing(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Gravar also calls Close and then Dispose, so this handler runs on that path too.
        Me.Dispose()
    End Sub

    Private Sub TxtDesconto_LostFocus(sender As System.Object, e As System.EventArgs) Handles TxtDesconto.LostFocus
        CalculaDesconto()
    End Sub

    Private Sub RdDescValor_CheckedChanged(ByVal objSender As Object, ByVal e As System.EventArgs) Handles RdDescValor.CheckedChanged
        If RdDescValor.Checked Then
            ' Switching the radio resizes the discount box and recalculates the discount in the
            ' new mode.
            TxtDesconto.MaxLength = 15
            CalculaDesconto()
        End If
    End Sub

    Private Sub RdDescPercent_CheckedChanged(ByVal objSender As Object, ByVal e As System.EventArgs) Handles RdDescPercent.CheckedChanged
        If RdDescPercent.Checked Then
            TxtDesconto.MaxLength = 7
            CalculaDesconto()
        End If
    End Sub

    ''' <summary>
    ''' Takes the typed value as the new undiscounted base and clears both discount boxes. Typing 80
    ''' gives ValorSemDesconto 80.00 and a discount of 0.00; text that is not numeric keeps
    ''' LinhaPlano.Valor.
    ''' </summary>
    Private Sub CalculaValorSemDesconto()
        Dim ValorSemDesconto As Double = LinhaPlano.Valor
        If IsNumeric(TxtValor.Text) Then ValorSemDesconto = CDbl(TxtValor.Text)
        LinhaPlano.Valor = ValorSemDesconto
        TxtValorSemDesconto.Text = ValorSemDesconto.ToString("0.00")
        TxtDesconto.Text = CDbl("0").ToString("0.00")
        TxtDescontoPercent.Text = CDbl("0").ToString("0.00")
        CalculaDesconto()
    End Sub
    Private Sub TxtValor_EnterKeyDown(ByVal objSender As Object, ByVal objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles TxtValor.EnterKeyDown
        CalculaValorSemDesconto()
    End Sub

    Private Sub TxtValor_LostFocus(sender As System.Object, e As System.EventArgs) Handles TxtValor.LostFocus
    End Sub

#End Region

#Region "Nota Crédito"
    ''' <summary>Exibe os paineis dos valores referentes a nota de credito</summary>
    Private Sub chkEmitirNC_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEmitirNC.CheckedChanged

        ' The focus guard stops this handler from running when PopulateForm sets Checked, which
        ' would overwrite the loaded values.
        If Not chkEmitirNC.Focused Then Exit Sub

        If chkEmitirNC.Checked Then
            ' Moves the ordinary discount into the credit note. The rate comes from the line's
            ' percentage, the normal discount is zeroed, and TxtValor shows the full base. With
            ' PrSD 100 and Desconto 20, the result is Valor 100.00 and txtValorNC 20.00.
            txtDescontoNC.Text = Utils.Arredonda(LinhaPlano.Desconto, 0).ToString
            TxtDesconto.Text = CDbl(0).ToString
            TxtDescontoPercent.Text = CDbl(0).ToString
            GrpBoxDesconto.Visible = False
            PnlNC.Visible = True
            Dim ValorBase As Double = LinhaPlano.PrSD
            If LinhaPlano.PrSD <= 0 AndAlso IsNumeric(TxtValorSemDesconto.Text) Then ValorBase = CDbl(TxtValorSemDesconto.Text)
            TxtValorSemDesconto.Text = ValorBase.ToString("0.00")
            TxtValor.Text = ValorBase.ToString("0.00")
            CalculaDescontoNotaCredito()
            TxtValor.Enabled = False
        Else
            GrpBoxDesconto.Visible = True
            PnlNC.Visible = False
            TxtValor.Enabled = True
            ' Unchecking clears the credit-note values both on the controls and on LinhaPlano.
            ResetValoresNotaCredito()
        End If

    End Sub

    ''' <summary>Retorna o desconto de num produto</summary>
    Private Function GetDescontoNotaCredito() As Decimal

        ' Normalizes txtDescontoNC in place before computing, so calling this also rewrites that
        ' box.
        TrataTaxaDescontoNC()

        'Calcula desconto
        Dim ValorProduto As Decimal = Nothing
        ' A Decimal set to Nothing is 0, so text that is not numeric yields a base or rate of 0.
        If IsNumeric(TxtValorSemDesconto.Text) Then ValorProduto = TxtValorSemDesconto.Text
        Dim TaxaDesconto As Decimal = Nothing
        If IsNumeric(txtDescontoNC.Text) Then TaxaDesconto = txtDescontoNC.Text
        Dim ValorDesconto As Decimal = Nothing
        ' The two steps reduce to ValorProduto * TaxaDesconto / 100. A base of 100 at rate 15
        ' gives 100 - 85 = 15.00.
        ValorDesconto = ValorProduto - ((ValorProduto * (TaxaDesconto / 100)))
        ValorDesconto = ValorProduto - ValorDesconto

        Return Utils.Arredonda(ValorDesconto, 2)

    End Function

    ''' <summary>Calcula o desconto de um produto e mostra ao utilizador</summary>
    Private Sub CalculaDescontoNotaCredito()
        txtValorNC.Text = GetDescontoNotaCredito().ToString("0.00")
    End Sub

    ''' <summary>
    ''' The 1900-01-01 date is the marker PopulateForm recognizes as "no date". Nothing stores 0 in
    ''' the numeric fields.
    ''' </summary>
    Private Sub ResetValoresNotaCredito()
        txtDescontoNC.Text = "0"
        txtValorNC.Text = CDbl(0).ToString("0.00")
        txtDataPrevNC.Text = ""

        LinhaPlano.DataPrevNC = New Date(1900, 1, 1)
        LinhaPlano.ValorNC = Nothing
        LinhaPlano.TxDescontoNC = Nothing
    End Sub

    Private Sub txtDescontoNC_EnterKeyDown(objSender As Object, objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtDescontoNC.EnterKeyDown
        CalculaDescontoNotaCredito()
    End Sub

    Private Sub txtDescontoNC_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtDescontoNC.LostFocus
        CalculaDescontoNotaCredito()
    End Sub

    ''' <summary>
    ''' Canonicaliza a taxa de desconto antes de calcular o desconto
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TrataTaxaDescontoNC()
        ' Rounds the rate with Utils.Arredonda to zero decimals and clamps it to 0..100: -5
        ' becomes 0, 150 becomes 100, and text that is not numeric becomes 0.
        Dim TaxaDesconto As Double = 0
        If IsNumeric(txtDescontoNC.Text) Then TaxaDesconto = CDbl(txtDescontoNC.Text)

        TaxaDesconto = Utils.Arredonda(TaxaDesconto, 0)
        If TaxaDesconto < 0 Then TaxaDesconto = 0
        If TaxaDesconto > 100 Then TaxaDesconto = 100
        txtDescontoNC.Text = TaxaDesconto.ToString

    End Sub

    ''' <summary>
    ''' Validação da taxa de desconto da nota de crédito
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ValidoTaxaDescontoNC() As Boolean
        ' Accepts any numeric rate from 0 to 100 inclusive. When called from Gravar,
        ' TrataTaxaDescontoNC may already have normalized the box.
        Dim TaxaDesconto As Double = 0
        If Not IsNumeric(txtDescontoNC.Text) Then
            MyMsg.W("A taxa de desconto não é válida para a nota de crédito")
            Return False
        Else
            TaxaDesconto = CDbl(txtDescontoNC.Text)
            If TaxaDesconto < 0 Or TaxaDesconto > 100 Then
                MyMsg.W("A taxa de desconto para a nota de crédito deve ser entre 0 e 100")
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Os calculos feitos pela aplicação diferem do control quando o user altera a taxa de desconto, isto pode levar a utilizadores distreitos
    ''' com a alteração do valor para a nota de crédito. Este teste informa o utilizador que pode estar a entrar em erro
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ExisteDiferencasNoCalculoNC() As Boolean
        ' Text that is not numeric returns False, so no prompt is shown and Gravar reports the
        ' error instead. With a base of 100, rate 15 and a typed amount of 20, the computed 15
        ' differs, so this returns True.
        If (Not IsNumeric(txtValorNC.Text) OrElse Not IsNumeric(txtDescontoNC.Text)) Then Return False

        Dim calculo As Decimal = GetDescontoNotaCredito()
        Dim ValorNC As Double = CDbl(txtValorNC.Text)

        If (Not ValorNC = Convert.ToDouble(calculo)) Then
            Return True
        End If
        Return False
    End Function

#End Region

End Class
