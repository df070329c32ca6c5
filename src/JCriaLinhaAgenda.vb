' Builds one or more LinhaAgenda entries for a single Agenda and hands them to the caller through
' the GravouDados event; it does not store them itself. PopulateForm must run first, because it
' binds the agenda, the field validators and the product selector callback. Saving runs
' BtGravar_Click, then VerificarDataAnoLetivo, then Gravar. MyMsg.YN confirmations can interrupt
' that chain and resume it through a callback, and GravarComValidacaoDataProduto wraps Gravar when
' out-of-year billing dates are accepted. Lines come either from the two date pickers or from each
' ticked month checkbox, and an optional credit-note (NC) panel replaces the normal discount with
' a rate and a value.
Imports Faturacao.API.V1
Imports Faturacao.DBASE.Models
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.Helpers
Imports Faturacao.Logs
Imports Faturacao.Web.ApplicationHelper
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Extensions

Public Class JCriaLinhaAgenda

    ''' <summary>
    ''' Raised once per completed Gravar, after the form has already been closed and disposed,
    ''' carrying every line built in that save; nothing is persisted here.
    ''' </summary>
    Public Event GravouDados(l As List(Of Faturacao.DBASE.Models.Agenda.LinhaAgenda))
    Public Novo As Boolean = False
    Private CnnIdent As String = ""
    Dim ApiPlanos As PlanosDePagamento = New PlanosDePagamento(CnnIdent)
    Dim ApiAgenda As AgendaService = New AgendaService
    Private lMeses As New List(Of String)
    ''' <summary>
    ''' Set by PopulateForm and read for its ID and AnoLetivo by the date, duplicate and logging
    ''' code, so every save path needs PopulateForm to have run first.
    ''' </summary>
    Private agendaDoAluno As Faturacao.DBASE.Models.Agenda.Agenda
    ''' <summary>
    ''' Set only at the end of a Gravar that passed every check; GravarComValidacaoDataProduto reads
    ''' it right after calling Gravar to tell a completed save from one stopped by a warning.
    ''' </summary>
    Private GravouLinhas As Boolean = False


    Sub New()
        InitializeComponent()
    End Sub

    Sub PopulateForm(Agenda As Faturacao.DBASE.Models.Agenda.Agenda)

        CnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString

        TxtValor.Validator = Utils.PositiveDecimal
        TxtDesconto.Validator = Utils.PositiveDecimal()
        TxtValorSemDesconto.Validator = Utils.PositiveDecimal()
        txtValorNC.Validator = Utils.PositiveDecimal
        ' The credit-note rate gets an integer validator, matching TrataTaxaDescontoNC, which
        ' rounds the rate to a whole number.
        txtDescontoNC.Validator = Utils.PositiveIntegerComVazios

        agendaDoAluno = Agenda

        dtpDataFaturacao.Value = Now.Date
        dtpDataAplicavelAte.Value = Now.Date

        ' Registers Produtos_SelectedValueChanged as the callback that fills price and description
        ' when a product is chosen.
        selecaoProduto.PopulateForm(AddressOf Produtos_SelectedValueChanged, True)

        TxtDescricao.Text = ""
        TxtValor.Text = "0.00"
        TxtDesconto.Text = "0.0000"
        TxtDescontoPercent.Text = "0.0000"
        Dim nCusto As Double = 0
        TxtValorSemDesconto.Text = nCusto.ToString("0.00")

        txtValorNC.Text = 0.ToString("0.00")
        txtDataPrevNC.Text = Date.Today.ToString("dd-MM-yyyy")

        ' The credit-note checkbox and panel start hidden; only chkEmitirNC_CheckedChanged shows
        ' the panel, and only on a change made by the user.
        chkEmitirNC.Visible = False
        PnlNC.Visible = False


        ' When the box is unchecked this reset sets the rate to 0 and the value to 0.00, and also
        ' clears txtDataPrevNC, overwriting the date written just above.
        If Not chkEmitirNC.Checked Then
            ResetValoresNotaCredito()
        End If

    End Sub

    ''' <summary>
    ''' Returns the Name of each ticked checkbox in gbPorMes except ckbTodos, in the group's control
    ''' order. Those names are later passed as month names to GetDataFaturacao_Aplicavel and
    ''' appended to each line description. The list is empty when nothing is ticked, which both save
    ''' paths reject.
    ''' </summary>
    Private Function GetListaMesesSelecionados() As List(Of String)
        Dim listaMes As New List(Of String)



        For Each Item As Control In gbPorMes.Controls
            If TypeOf Item Is CheckBox Then
                Dim cbx As CheckBox = Item
                If cbx.Name = ckbTodos.Name Then
                    Continue For
                Else
                    If cbx.Checked = True Then
                        listaMes.Add(cbx.Name.ToString)
                    End If
                End If
            End If
        Next

        Return listaMes
    End Function

    ''' <summary>
    ''' Turns a month checkbox name plus two day numbers into the billing date and the
    ''' applicable-until date, both in the same month and year. Months 1-8 land in the year after
    ''' GetAnoLetivo's value and months 9-12 in that year itself, the same split
    ''' VerificarDataAnoLetivo uses. CorrigeMes is 0, or -1 for anticipated billing, which moves
    ''' both dates one month back.
    ''' </summary>
    Private Function GetDataFaturacao_Aplicavel(ByVal NomeMes As String, ByVal diaInicial As Integer, ByVal diaAte As Integer, ByVal CorrigeMes As Integer) As Tuple(Of Date, Date)
        Dim ano As Integer = Utils.GetAnoLetivo(agendaDoAluno.AnoLetivo)
        Dim anoAplicavel As Integer = ano

        Dim mes As Integer = Utils.DevolveMesNumero(NomeMes)
        Dim mesCorrigido As Integer = mes + CorrigeMes
        ' Example with GetAnoLetivo = A: month 3 with 0 gives month 3 of A+1; month 3 with -1
        ' gives month 2 of A+1; month 1 with -1 wraps to month 12 of A; month 9 with -1 gives
        ' month 8 of A, which VerificarDataAnoLetivo then reports as outside the school year.
        If mes = 1 AndAlso CorrigeMes = -1 Then
            mesCorrigido = 12
        ElseIf mes >= 1 AndAlso mes < 9 Then
            anoAplicavel = ano + 1
        End If

        If mesCorrigido >= 1 AndAlso mesCorrigido < 9 AndAlso mes < 9 Then
            anoAplicavel = ano + 1
        End If

        Dim dataFaturacao As Date = Global.Faturacao.Helpers.Utils.ValidaData(anoAplicavel, mesCorrigido, diaInicial)
        Dim dataAplicavelAte As Date = Global.Faturacao.Helpers.Utils.ValidaData(anoAplicavel, mesCorrigido, diaAte)

        Return Tuple.Create(dataFaturacao, dataAplicavelAte)
    End Function

    ''' <summary>
    ''' Validates the form, builds the LinhaAgenda list and, only when every check passes, closes
    ''' the form and raises GravouDados. Each failed check shows a MyMsg.W warning (or nothing, for
    ''' the rounding check) and leaves the form open with GravouLinhas still False.
    ''' </summary>
    Private Sub Gravar()
        Dim l As New List(Of DBASE.Models.Agenda.LinhaAgenda)

        Dim valor As String = TxtValor.Text
        Dim valorSemDesconto As String = TxtValorSemDesconto.Text
        Dim desconto As String = TxtDesconto.Text
        Dim descontoPercent As String = TxtDescontoPercent.Text
        ' Snapshots the four amount texts and then recalculates. If CalculaDesconto changed any of
        ' them, the save stops without a message, so the user sees the corrected figures and has
        ' to press save again.
        CalculaDesconto()

        'Controlo de erro de arredondamentos numericos
        If TxtValor.Text <> valor Then
            Return
        End If
        If TxtValorSemDesconto.Text <> valorSemDesconto Then
            Return
        End If
        If TxtDesconto.Text <> desconto Then
            Return
        End If
        If TxtDescontoPercent.Text <> descontoPercent Then
            Return
        End If

        Dim idProduto As Integer = 0

        Dim Produto As Artigos = selecaoProduto.GetProdutoSelecionado

        If Produto Is Nothing Then
            MyMsg.W("Indique o Produto")
            Exit Sub
        End If

        idProduto = Produto.Id

        If String.IsNullOrWhiteSpace(TxtDescricao.Text) Then
            MyMsg.W("Indique a Descrição do Produto")
            Exit Sub
        End If

        ' Normal billing needs the start day at or below the until day, e.g. 5 and 20. Anticipated
        ' billing needs the reverse: a start day below the until day is rejected.
        If Not ckbFatAntecipada.Checked Then
            If nUPInicio.Value > nupate.Value Then
                MyMsg.W("O dia Aplicacável até deve ser superior ou igual ao dia previsto de Faturação")
                Exit Sub
            End If
        Else
            If nUPInicio.Value < nupate.Value Then
                MyMsg.W("O dia de Faturação é inválido")
                Exit Sub
            End If
        End If


        Dim custo As Double = 0
        ' Non-numeric text falls back to 0 instead of failing; the implicit String-to-Double
        ' assignments rely on IsNumeric having passed.
        If IsNumeric(TxtValor.Text) Then
            custo = TxtValor.Text
        End If
        Dim desc As Double = 0
        If IsNumeric(TxtDescontoPercent.Text) Then
            desc = TxtDescontoPercent.Text
        End If

        ' Only values above 100 are rejected here.
        If desc > 100 Then
            MyMsg.W("O desconto deve ser inferior ou igual a 100")
            Exit Sub
        End If

        Dim custoSemDesc As Double = 0
        If IsNumeric(TxtValorSemDesconto.Text) Then
            custoSemDesc = TxtValorSemDesconto.Text
        End If

        ' #Valor NC
        If chkEmitirNC.Checked Then
            ' The credit-note checks require a rate between 0 and 100, a numeric value above 0 and
            ' no higher than custo, and a parseable forecast date. E.g. with custo 50.00 an NC
            ' value of 7.50 passes, while 60.00 or 0 is refused.
            If Not ValidoTaxaDescontoNC() Then
                Return
            End If

            Dim descontoNotaCredito As Double = CDbl(txtDescontoNC.Text)

            If Not IsNumeric(txtValorNC.Text) Then
                MyMsg.W("Indique um valor válido para a nota de crédito")
                Return
            End If

            Dim valorNotaCredito As Double = CDbl(txtValorNC.Text)

            If valorNotaCredito > custo Then
                MyMsg.W("O valor para a nota de crédito não pode ser superior ao valor do produto")
                Return
            ElseIf valorNotaCredito <= 0 Then
                MyMsg.W("O valor para a nota de crédito não pode ser 0")
                Return
            End If

            If Not IsDate(txtDataPrevNC.Text) Then
                MyMsg.W("A data prevista para a nota de crédito não é válida")
                Return
            End If

        Else
            ' Without a credit note the NC fields are zeroed and the date cleared, so the line
            ' gets rate 0, value 0 and the fallback date computed below.
            ResetValoresNotaCredito()
        End If


        Dim diaInicial As Integer = CType(nUPInicio.Value, Integer)
        Dim diaAte As Integer = CInt(nupate.Value)
        ' A value of -1 moves every per-month date one month earlier inside
        ' GetDataFaturacao_Aplicavel.
        Dim corrigeMes As Integer = 0
        If ckbFatAntecipada.Checked Then
            corrigeMes = -1
        End If
        Dim ListaMensagemEstado As New List(Of String)
        Dim emitirNC As Boolean = chkEmitirNC.Checked
        ' These fallbacks only take effect without a credit note, because the NC branch above
        ' already rejected non-numeric rate, non-numeric value and non-date text; the empty date
        ' left by the reset yields the fixed date in the If.
        Dim descontoNC As Double = If(IsNumeric(txtDescontoNC.Text), CDbl(txtDescontoNC.Text), 0)
        Dim valorNC As Double = If(IsNumeric(txtValorNC.Text), CDbl(txtValorNC.Text), 0)
        Dim dataPrevistaNC As Date = If(IsDate(txtDataPrevNC.Text), CType(txtDataPrevNC.Text, Date), New Date(1900, 1, 1))

        Dim linhasEditadas As New List(Of DBASE.Models.Agenda.LinhaAgenda)
        ' Existing lines of this agenda, fetched once per save for the duplicate check; the new
        ' lines in this batch are not compared with each other.
        linhasEditadas = ApiAgenda.GetLinhasAgendas(agendaDoAluno.ID)

        If cbxCriarPorMeses.Checked Then
            Dim listaMeses As List(Of String) = GetListaMesesSelecionados()
            If listaMeses.Count = 0 Then
                MyMsg.W("Tem de selecionar um mês")
                Exit Sub
            Else
                For Each mes As String In listaMeses
                    Dim resultDataFaturacao_aplicavel = GetDataFaturacao_Aplicavel(mes, diaInicial, diaAte, corrigeMes)
                    Dim dataFaturacao As Date = resultDataFaturacao_aplicavel.Item1
                    Dim dataAplicavelAte As Date = resultDataFaturacao_aplicavel.Item2
                    Dim Descricao_com_mes = TxtDescricao.Text & " (" & mes & ")"

                    '#VERIFICACAO - NAO PODE HAVER LINHAS DE AGENDA COM DATA FATURACAO IGUAIS E DESCRICAO IGUAL ENTRE PRODUTOS
                    If dataFaturacao <> Now.Date Then
                        Dim linhaEncontrada = linhasEditadas.Find(Function(x) x.DataFaturacaoEsperada = dataFaturacao And x.IdPlano = 0 And
                                                                                           x.IdProduto = idProduto)
                        If linhaEncontrada IsNot Nothing Then
                            '#inv-256 Não podem existir duas linhas com a mesma data de faturação e Descrição
                            ListaMensagemEstado.Add("Já existe uma Linha de agenda com o mesmo plano Produto e Data " & Descricao_com_mes)
                        End If
                    End If
                    '#FIM_VERIFICACAO

                    l.Add(New DBASE.Models.Agenda.LinhaAgenda(0, agendaDoAluno.ID, 0, Produto.Id, Produto.Descricao, Descricao_com_mes, Produto.Referencia,
                           Produto.Iva, dataFaturacao, custo, 0, dataAplicavelAte, desc, "",
                            custoSemDesc, 1, emitirNC, valorNC, "", dataPrevistaNC, False, "", "", descontoNC, False, "", "", "", Guid.NewGuid.ToString, "", "", 0, False))
                Next

            End If
        Else
            Dim dataFaturacao As Date = Global.Faturacao.Helpers.Utils.ValidaData(dtpDataFaturacao.Value.Year, dtpDataFaturacao.Value.Month, dtpDataFaturacao.Value.Day)
            Dim dataAplicavelAte As Date = Global.Faturacao.Helpers.Utils.ValidaData(dtpDataAplicavelAte.Value.Year, dtpDataAplicavelAte.Value.Month, dtpDataAplicavelAte.Value.Day)
            Dim Descricao_SemMes = TxtDescricao.Text


            Dim novaLinha = New DBASE.Models.Agenda.LinhaAgenda(0, agendaDoAluno.ID, 0, Produto.Id, Produto.Descricao, Descricao_SemMes, Produto.Referencia,
                       Produto.Iva, dataFaturacao, custo, 0, dataAplicavelAte, desc, "",
                        custoSemDesc, 1, emitirNC, valorNC, "", dataPrevistaNC, False, "", "", descontoNC, False, "", "", "", Guid.NewGuid.ToString, "", "", 0, False)

            '#VERIFICACAO - NAO PODE HAVER LINHAS DE AGENDA COM DATA FATURACAO IGUAIS E DESCRICAO IGUAL ENTRE PRODUTOS
            If dataFaturacao <> Now.Date Then
                Dim linhaEncontrada = linhasEditadas.Find(Function(x) x.DataFaturacaoEsperada = dataFaturacao And x.IdPlano = 0 And
                                                                                           x.IdProduto = idProduto)
                If linhaEncontrada IsNot Nothing Then
                    '#inv-256 Não podem existir duas linhas com a mesma data de faturação e Descrição
                    ListaMensagemEstado.Add("Já existe uma Linha de agenda com o mesmo plano Produto e Data " & Descricao_SemMes)
                End If
            End If
            '#FIM_VERIFICACAO
            l.Add(novaLinha)
        End If


        ' Any clash discards the whole batch: all messages are shown in one warning and no event
        ' is raised.
        If ListaMensagemEstado.Any Then
            MyMsg.W(String.Join(vbCrLf, ListaMensagemEstado))
            Exit Sub
        End If


        ' GravouLinhas has to be set here because GravarComValidacaoDataProduto checks it after
        ' Gravar returns. The list l is a local, so it still reaches the event handlers after the
        ' form is disposed.
        GravouLinhas = True
        Me.Close()
        Me.Dispose()

        RaiseEvent GravouDados(l)
    End Sub

    ''' <summary>
    ''' Starts the save chain. When the typed credit-note value differs from the computed one, the
    ''' user is asked first and VerificarDataAnoLetivo is handed to MyMsg.YN as the callback;
    ''' otherwise it is called directly. ExisteDiferencasNoCalculoNC also rewrites the NC rate text
    ''' as a side effect.
    ''' </summary>
    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        If chkEmitirNC.Checked Then
            If ExisteDiferencasNoCalculoNC() Then
                MyMsg.YN("A taxa de desconto aplicada na nota de crédito não satisfaz o cálculo do valor final. Deseja continuar?", AddressOf VerificarDataAnoLetivo)
                Exit Sub
            End If
        End If

        VerificarDataAnoLetivo()

    End Sub

    ''' <summary>
    ''' The log is written once Gravar completes, so nothing is recorded when Gravar stops on a
    ''' validation message.
    ''' </summary>
    Private Sub GravarComValidacaoDataProduto()

        ' Only reached as the MyMsg.YN callback from VerificarDataAnoLetivo, so the logged message
        ' always describes billing dates outside the agenda's school year.
        Dim UtilizadorPKString As String = SessionHelper.PKUtilizador.ToString
        Dim NomeUtilizador As String = Utils.DaNomeUtilizador()

        Dim logService = New LogsService
        Dim MessageLog As String = "Gravou produto(s) com data de faturação que não pertence ao ano letivo " & agendaDoAluno.AnoLetivo & " da agenda"

        Gravar()

        If GravouLinhas Then
            logService.GravaLogGravarProdutoComDataForaAnoLetivoAgenda(UtilizadorPKString, "JCriarLinhaAgenda ()=> GravarComValidacaoDataProduto", agendaDoAluno.ID, agendaDoAluno.GetType.Name, MessageLog, NomeUtilizador)
        End If
    End Sub

    ''' <summary>
    ''' Flags billing dates outside the agenda's school year. If any are found, it asks for
    ''' confirmation and continues through GravarComValidacaoDataProduto as the MyMsg.YN callback;
    ''' if all dates fit, it calls Gravar directly.
    ''' </summary>
    Private Sub VerificarDataAnoLetivo()

        ' 1.Validar data fora do ano letivo atual - Vai ter de validar em todos os Meses que pretende Adicionar
        If cbxCriarPorMeses.Checked = True Then

            Dim listaMeses As List(Of String) = GetListaMesesSelecionados()
            If listaMeses.Count = 0 Then
                MyMsg.W("Tem de selecionar um mês")
                Exit Sub
            Else
                Dim diaInicial As Integer = CType(nUPInicio.Value, Integer)
                Dim diaAte As Integer = CInt(nupate.Value)
                Dim corrigeMes As Integer = 0
                If ckbFatAntecipada.Checked Then
                    corrigeMes = -1
                End If
                Dim ListaMesesFora As New List(Of String)

                For Each mes As String In listaMeses
                    ' Recomputes the same dates Gravar will build. A date's school year is its
                    ' calendar year, minus one for months 1-8: month 8 of A+1 belongs to A, month
                    ' 9 of A+1 to A+1. Only the billing date is checked, not the until date.
                    Dim resultDataFaturacao_aplicavel = GetDataFaturacao_Aplicavel(mes, diaInicial, diaAte, corrigeMes)
                    Dim dataFaturacao As Date = resultDataFaturacao_aplicavel.Item1
                    Dim mesDataFaturacao As Integer = dataFaturacao.Month
                    Dim anoDataFaturacao As Integer = dataFaturacao.Year
                    If mesDataFaturacao < 9 Then
                        anoDataFaturacao = dataFaturacao.Year - 1
                    End If

                    If Not Utils.GetAnoLetivo(agendaDoAluno.AnoLetivo) = anoDataFaturacao Then
                        ListaMesesFora.Add(dataFaturacao.To_ddmmyyyy_ZeroPadded)
                    End If
                Next

                If ListaMesesFora.Count > 0 Then
                    MyMsg.YN("Existem meses que pretente adicionar à agenda do ano letivo " & Utils.GetAnoLetivoTexto(agendaDoAluno.AnoLetivo) & " que tem data de faturação que não pertence a esse ano letivo. Deseja continuar?", AddressOf GravarComValidacaoDataProduto)
                    Exit Sub
                End If
            End If
        Else
            ' 1.Validar data fora do ano letivo atual
            Dim dataFaturacao As Date = dtpDataFaturacao.Value.Date
            ' Single-line mode applies the same month-below-9 rule to the date picker value.
            Dim mesDataFaturacao As Integer = dataFaturacao.Month
            Dim anoDataFaturacao As Integer = dataFaturacao.Year
            If mesDataFaturacao < 9 Then
                anoDataFaturacao = dataFaturacao.Year - 1
            End If

            If Not Utils.GetAnoLetivo(agendaDoAluno.AnoLetivo) = anoDataFaturacao Then
                MyMsg.YN("O produto que pretente adicionar à agenda do ano letivo " & Utils.GetAnoLetivoTexto(agendaDoAluno.AnoLetivo) & " tem data de faturação que não pertence a esse ano letivo. Deseja continuar?", AddressOf GravarComValidacaoDataProduto)
                Exit Sub
            End If
        End If

        ' Reached only when every date is in range; the log in GravarComValidacaoDataProduto is
        ' skipped on this path.
        Gravar()
    End Sub

    ''' <summary>
    ''' Delegates to ApplicationHelper, which reads and rewrites the pre-discount, discount,
    ''' percentage and final-value boxes, with RdDescValor.Checked selecting the discount mode.
    ''' </summary>
    Private Sub CalculaDesconto()
        ApplicationHelper.CalculaDescontoAtualizaTextBox(TxtValorSemDesconto, TxtDesconto, TxtDescontoPercent, TxtValor, RdDescValor.Checked)
    End Sub

    Private Sub TxtDesconto_EnterKeyDown(objSender As Object, objArgs As KeyEventArgs) Handles TxtDesconto.EnterKeyDown
        CalculaDesconto()
    End Sub


    ''' <summary>
    ''' Callback registered with selecaoProduto in PopulateForm. Copies the product price into both
    ''' the final and pre-discount values and its description into TxtDescricao, leaving the
    ''' discount boxes untouched. Clearing the selection blanks those three boxes, which Gravar then
    ''' reads as 0.
    ''' </summary>
    Private Sub Produtos_SelectedValueChanged(Produto As Artigos)
        If Produto Is Nothing Then
            TxtValor.Text = ""
            TxtDescricao.Text = ""
            TxtValorSemDesconto.Text = ""
        Else
            TxtValor.Text = Produto.Preco.ToString("0.00")
            TxtDescricao.Text = Produto.Descricao
            TxtValorSemDesconto.Text = Produto.Preco.ToString("0.00")
        End If
    End Sub

    ''' <summary>
    ''' Both a user close and the Close call in Gravar pass through here, so the form is disposed
    ''' whenever it closes.
    ''' </summary>
    Private Sub JEditarLinhaPlano_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dispose()
    End Sub

    Private Sub TxtDesconto_LostFocus(sender As Object, e As EventArgs) Handles TxtDesconto.LostFocus
        CalculaDesconto()
    End Sub

    ''' <summary>
    ''' Both radio handlers fire on a switch; acting only in the one that became checked makes the
    ''' recalculation run once. MaxLength is 15 here against 7 in percent mode.
    ''' </summary>
    Private Sub RdDescValor_CheckedChanged(sender As Object, e As EventArgs) Handles RdDescValor.CheckedChanged
        If RdDescValor.Checked Then
            TxtDesconto.MaxLength = 15
            CalculaDesconto()
        End If
    End Sub

    Private Sub RdDescPercent_CheckedChanged(sender As Object, e As EventArgs) Handles RdDescPercent.CheckedChanged
        If RdDescPercent.Checked Then
            TxtDesconto.MaxLength = 7
            CalculaDesconto()
        End If
    End Sub

    ''' <summary>
    ''' Treats the typed TxtValor as a new undiscounted price: copies it to TxtValorSemDesconto,
    ''' zeroes both discount boxes and recalculates. So 40 with an old 10% discount becomes 40.00
    ''' with no discount, and non-numeric text yields 0.00.
    ''' </summary>
    Private Sub CalculaValorSemDesconto()


        Dim nValorSemDesconto As Double
        If IsNumeric(TxtValor.Text) Then
            nValorSemDesconto = CDbl(TxtValor.Text)
        End If

        TxtValorSemDesconto.Text = nValorSemDesconto.ToString("0.00")
        TxtDesconto.Text = CDbl("0").ToString("0.00")
        TxtDescontoPercent.Text = CDbl("0").ToString("0.00")

        CalculaDesconto()
    End Sub

    Private Sub TxtValor_EnterKeyDown(objSender As Object, objArgs As KeyEventArgs) Handles TxtValor.EnterKeyDown
        CalculaValorSemDesconto()
    End Sub

    Private Sub TxtValor_LostFocus(sender As Object, e As EventArgs) Handles TxtValor.LostFocus

    End Sub

    ''' <summary>
    ''' Sets every checkbox in gbPorMes, ckbTodos included (already in that state), to ckbTodos'
    ''' state; GetListaMesesSelecionados skips ckbTodos by name.
    ''' </summary>
    Private Sub ckbTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ckbTodos.CheckedChanged
        ckbTodos.Text = IIf(ckbTodos.Checked = True, "Remover todas as seleções", "Selecionar todos").ToString

        For Each Item As Control In gbPorMes.Controls
            If TypeOf Item Is CheckBox Then
                Dim cbx As CheckBox = Item
                cbx.Checked = ckbTodos.Checked
            End If
        Next
    End Sub

    Private Sub chkEmitirNC_CheckedChanged(sender As Object, e As EventArgs) Handles chkEmitirNC.CheckedChanged
        ' Acts only while the box has focus, so changes to Checked made from code do nothing here.
        If Not chkEmitirNC.Focused Then
            Exit Sub
        End If

        ' Turning the credit note on moves the normal percentage discount into the NC rate and
        ' bills the full price: price 50.00 with a 10% discount becomes TxtValor 50.00, NC rate 10
        ' and NC value 5.00. CInt turns a fractional percentage into a whole number.
        If chkEmitirNC.Checked Then
            Dim descontoNC As Integer = 0
            Dim valorNC As Double = 0

            If IsNumeric(TxtValorSemDesconto.Text) Then
                valorNC = CDbl(TxtValorSemDesconto.Text)
            End If
            If IsNumeric(TxtDescontoPercent.Text) Then
                descontoNC = CInt(TxtDescontoPercent.Text)
            End If

            txtDescontoNC.Text = descontoNC.ToString()
            TxtDesconto.Text = CDbl(0).ToString()
            TxtDescontoPercent.Text = CDbl(0).ToString()

            GrpBoxDesconto.Visible = False
            PnlNC.Visible = True

            TxtValorSemDesconto.Text = valorNC.ToString("0.00")
            TxtValor.Text = valorNC.ToString("0.00")


            CalculaDescontoNotaCredito()
            TxtValor.Enabled = False
        Else
            ' Turning it off shows the discount box again and resets the NC fields. The discount
            ' moved into the NC rate is not put back, so TxtDesconto and TxtDescontoPercent stay
            ' at 0.
            GrpBoxDesconto.Visible = True
            PnlNC.Visible = False
            TxtValor.Enabled = True


            ResetValoresNotaCredito()
        End If
    End Sub

    ''' <summary>
    ''' Returns the credit-note amount, price times rate / 100, rounded to 2 places. It first
    ''' normalises txtDescontoNC through TrataTaxaDescontoNC, so calling it rewrites that box.
    ''' Example: 50.00 at rate 15 gives 50.00 - 42.50 = 7.50.
    ''' </summary>
    Private Function GetDescontoNotaCredito() As Decimal
        TrataTaxaDescontoNC()

        Dim valorSemDesconto As Decimal = 0
        If IsNumeric(TxtValorSemDesconto.Text) Then
            valorSemDesconto = CDec(TxtValorSemDesconto.Text)
        End If


        Dim taxaDesconto As Decimal = 0
        If IsNumeric(txtDescontoNC.Text) Then
            taxaDesconto = CDec(txtDescontoNC.Text)
        End If

        Dim valorComDesconto As Decimal = 0
        valorComDesconto = valorSemDesconto - (valorSemDesconto * (taxaDesconto / 100))
        valorComDesconto = valorSemDesconto - valorComDesconto
        valorComDesconto = Utils.Arredonda(valorComDesconto, 2)
        Return valorComDesconto
    End Function

    Private Sub CalculaDescontoNotaCredito()
        txtValorNC.Text = GetDescontoNotaCredito().ToString("0.00")
    End Sub

    ''' <summary>
    ''' Sets rate 0, value 0.00 and an empty date; Gravar turns the empty date into its fallback
    ''' date.
    ''' </summary>
    Private Sub ResetValoresNotaCredito()
        txtDescontoNC.Text = "0"
        txtValorNC.Text = 0.ToString("0.00")
        txtDataPrevNC.Text = ""
    End Sub

    Private Sub txtDescontoNC_EnterKeyDown(objSender As Object, objArgs As KeyEventArgs) Handles txtDescontoNC.EnterKeyDown
        CalculaDescontoNotaCredito()
    End Sub

    Private Sub txtDescontoNC_LostFocus(sender As Object, e As EventArgs) Handles txtDescontoNC.LostFocus
        CalculaDescontoNotaCredito()
    End Sub

    ''' <summary>
    ''' Rounds the typed rate to a whole number and clamps it to 0-100, writing the result back: 150
    ''' becomes 100, -5 becomes 0, and non-numeric text becomes 0.
    ''' </summary>
    Private Sub TrataTaxaDescontoNC()
        Dim desconto As Double = 0
        If IsNumeric(txtDescontoNC.Text) Then
            desconto = CDbl(txtDescontoNC.Text)
        End If

        desconto = Utils.Arredonda(desconto, 0)

        If desconto < 0 Then
            desconto = 0
        End If

        If desconto > 100 Then
            desconto = 100
        End If

        txtDescontoNC.Text = desconto.ToString()
    End Sub

    ''' <summary>
    ''' Unlike TrataTaxaDescontoNC, it changes nothing. It only rejects non-numeric text or a rate
    ''' outside 0-100 with a warning, so fractional rates in range pass.
    ''' </summary>
    Private Function ValidoTaxaDescontoNC() As Boolean
        Dim desconto As Double = 0
        If Not IsNumeric(txtDescontoNC.Text) Then
            MyMsg.W("A taxa de desconto não é válida para a nota de crédito")
            Return False
        End If

        desconto = CDbl(txtDescontoNC.Text)

        If desconto < 0 Or desconto > 100 Then
            MyMsg.W("A taxa de desconto para a nota de crédito deve ser entre 0 e 100")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' True when the typed NC value differs from the one computed from price and rate, e.g. 8.00
    ''' typed against 7.50 computed. A non-numeric value or rate returns False, leaving those errors
    ''' to Gravar's own checks.
    ''' </summary>
    Private Function ExisteDiferencasNoCalculoNC() As Boolean
        If Not IsNumeric(txtValorNC.Text) Then
            Return False
        End If
        If Not IsNumeric(txtDescontoNC.Text) Then
            Return False
        End If

        Dim valorNotaCredito As Decimal = GetDescontoNotaCredito()
        Dim valorInsertadoNotaCredito As Double = CDbl(txtValorNC.Text)

        If Not valorInsertadoNotaCredito = valorNotaCredito Then
            Return True
        Else

            Return False
        End If
    End Function


    ''' <summary>
    ''' Only enables the month group; both save paths branch on this checkbox themselves.
    ''' </summary>
    Private Sub cbxCriarPorMeses_CheckedChanged(sender As Object, e As EventArgs) Handles cbxCriarPorMeses.CheckedChanged
        gbPorMes.Enabled = cbxCriarPorMeses.Checked
    End Sub
End Class
