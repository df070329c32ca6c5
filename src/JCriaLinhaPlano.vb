' Builds new payment-plan lines for one product across the months ticked on the form, then closes
' and hands the caller's list back through GravouDados. PopulateForm must run first: it reads the
' connection string, loads and filters the product dictionary, fills the combo and resets the
' value, discount and credit-note fields. A save starts in BtGravar_Click. It may first ask about
' a credit-note mismatch, then VerificarDataAnoLetivo may ask about dates outside the plan's
' school year, and finally Gravar validates the inputs and appends one line per month. The
' discount text boxes are kept consistent by CalculaDesconto, and the credit-note value by
' GetDescontoNotaCredito.
Imports Gizmox.WebGUI.Forms
Imports Faturacao.Helpers
Imports Faturacao.Web.DBase
Imports Faturacao.DBASE.Services.Agendas
Imports Infrastructure.Web
Imports MilaLia.Core.Extensions
Imports MilaLia.Core.Extensions.Collections

Public Class JCriaLinhaPlano
    Inherits MilaLia.Core.Web.FormBase

    ''' <summary>
    ''' Set in PopulateForm from the IdentificacaoCnnStr connection string, and ApiProdutos is built
    ''' from it right after.
    ''' </summary>
    Dim CnnIdent As String = ""

    ''' <summary>
    ''' Keyed by product id. PopulateForm replaces it with the API result and filters it; it then
    ''' feeds the combo, the default price and description, and the Referencia copied into each new
    ''' line.
    ''' </summary>
    Dim DcProdutos As New Dictionary(Of Integer, Artigos)
    ''' <summary>
    ''' Holds the list object passed to PopulateForm. Gravar appends to that same list and raises
    ''' GravouDados with it, so the caller's lines are included alongside the new ones.
    ''' </summary>
    Private LinhasPlano As New List(Of LinhasPlano)
    Public Event GravouDados(ByVal linhasPlano As List(Of LinhasPlano))
    Public Novo As Boolean = False

    Dim ApiPlanos As New API.V1.PlanosDePagamento(CnnIdent)
    Dim ApiAgenda As New AgendaService()

    Dim ApiProdutos As API.V1.ArtigosServicos

    Dim Plano As PlanoPagamento

    Dim lMeses As New List(Of String)

    ''' <summary>
    ''' Becomes True only when Gravar gets past every validation, which is how
    ''' GravarComValidacaoDataProduto knows whether to write its log.
    ''' </summary>
    Private GravouLinhas As Boolean = False



    Public Sub PopulateForm(ByVal Plano As PlanoPagamento, ByVal LinhasPlano As List(Of LinhasPlano))

        CnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString

        Me.TxtValor.Validator = Utils.PositiveDecimal()
        Me.TxtDesconto.Validator = Utils.PositiveDecimal()
        Me.TxtValorSemDesconto.Validator = Utils.PositiveDecimal()
        txtValorNC.Validator = Utils.PositiveDecimal()
        txtDescontoNC.Validator = Utils.PositiveIntegerComVazios()

        Me.ApiProdutos = New API.V1.ArtigosServicos(CnnIdent)

        Me.Plano = Plano
        Me.DcProdutos = Me.DcProdutos
        ' Must be assigned before CheckProdutosComboBox runs, because the filter keeps cancelled
        ' products that these lines still use.
        Me.LinhasPlano = LinhasPlano


        ' Loads the articles and immediately narrows them, so the combo is filled from the
        ' filtered dictionary.
        Me.DcProdutos = Me.ApiProdutos.GetDcArtigos(False)
        Me.CheckProdutosComboBox()

        Me.PreencheComboProdutos()
        TxtDescricao.Text = ""
        Me.CmbProdutos.SelectedValue = 0

        ' Amounts are shown with two decimals and discounts with four, matching the formats the
        ' discount calculation writes back.
        Me.TxtValor.Text = "0.00"

        Me.TxtDesconto.Text = "0.0000"
        Me.TxtDescontoPercent.Text = "0.0000"

        Dim ValorSemDesconto As Double = 0
        Me.TxtValorSemDesconto.Text = ValorSemDesconto.ToString("0.00")

        Me.txtValorNC.Text = CDbl(0).ToString("0.00")
        Me.txtDataPrevNC.Text = Date.Today.ToString("dd-MM-yyyy")

        chkEmitirNC.Visible = False
        PnlNC.Visible = False

        'Apenas utilizadores do fornecedor podem determinar registo de notas de credito
        If SessionHelper.TipoUtilizadorInovar Or ApplicationHelper.IsNIFMocambique(SessionHelper.NIFEscola) Then
            chkEmitirNC.Visible = True

            If chkEmitirNC.Checked Then
                PnlNC.Visible = True
                GrpBoxDesconto.Visible = False
                TxtValor.Enabled = False


            End If

        End If


        ' With the credit note off, the credit-note fields are cleared, so a later save never
        ' picks up stale rate or value text.
        If chkEmitirNC.Checked = False Then
            ResetValoresNotaCredito()
        End If


    End Sub


    ''' <summary>
    ''' Keeps every product not marked Anulado, plus any cancelled product still referenced by a
    ''' line in LinhasPlano. For example, cancelled product 7 used by a line stays, while cancelled
    ''' product 8 with no line is dropped. Line product ids missing from DcProdutos are ignored.
    ''' </summary>
    Private Sub CheckProdutosComboBox()
        ''Remover os produtos anulados que não estão presentes nas linhas de plano

        Dim dcTemp2 As Dictionary(Of Integer, Artigos) = DcProdutos.Where(Function(x) x.Value.Anulado = False).ToDictionary(Function(x) x.Key, Function(y) y.Value)

        For Each lp As LinhasPlano In Me.LinhasPlano
            If Me.DcProdutos.ContainsKey(lp.IdProduto) Then
                Dim art As Artigos = Me.DcProdutos.Item(lp.IdProduto)

                If dcTemp2.ContainsKey(lp.IdProduto) = False Then
                    dcTemp2.Add(lp.IdProduto, art)
                End If
            End If
        Next


        Me.DcProdutos = dcTemp2


    End Sub


    ''' <summary>
    ''' Binds the dictionary through a two-column table so the combo shows Descricao and
    ''' SelectedValue returns the integer key that Gravar and CmbProdutos_SelectedValueChanged look
    ''' up.
    ''' </summary>
    Private Sub PreencheComboProdutos()
        Dim Dt As New DataTable

        Dt.Columns.Add("ID", GetType(Integer))
        Dt.Columns.Add("Valor", GetType(String))

        Dt.AcceptChanges()
        For Each aks In Me.DcProdutos
            Dt.Rows.Add(aks.Key, aks.Value.Descricao)
        Next

        Dt.AcceptChanges()
        Me.CmbProdutos.DataSource = Dt
        Me.CmbProdutos.DisplayMember = "Valor"
        Me.CmbProdutos.ValueMember = "ID"

    End Sub


    ''' <summary>
    ''' Month checkboxes are identified by their control Name. That name is later passed to
    ''' Utils.DevolveMesNumero and appended to each line description, so renaming a checkbox changes
    ''' both. The ckbTodos box is skipped.
    ''' </summary>
    Private Function GetListaMesesSelecionados() As List(Of String)

        Dim listaMeses As New List(Of String)

        For Each CtrlCurrent As Control In Me.GroupBox2.Controls
            'Test controls to see what type they are
            If TypeOf CtrlCurrent Is CheckBox Then ' If  it is a checkbox, check for it's checked status
                Dim chk As CheckBox = CType(CtrlCurrent, CheckBox) 'Cast the control as a checkbox
                If chk.Name = ckbTodos.Name Then
                    Continue For

                End If


                If chk.Checked Then

                    listaMeses.Add(chk.Name.ToString)
                End If

            End If
        Next

        Return listaMeses


    End Function

    ''' <summary>
    ''' Maps a month of the plan's school year to a billing start date and an until date in the same
    ''' calendar month. Months 1 to 8 fall in the year after the one GetAnoLetivo returns, and
    ''' CorrigeMes of -1 moves billing to the previous month. With Ano 2023: month 3 with -1 gives
    ''' month 2 of 2024; month 1 with -1 gives month 12 of 2023; month 9 with -1 gives month 8 of
    ''' 2023.
    ''' </summary>
    Private Function GetDataFaturacao_Aplicavel(ByVal NomeMes As String, ByVal diaInicial As Integer, ByVal diaAte As Integer, ByVal CorrigeMes As Integer) As Tuple(Of DateTime, DateTime)


        Dim Ano As Integer = Utils.GetAnoLetivo(Me.Plano.AnoLetivo)

        Dim AnoDataFat As Integer = Ano

        Dim MesNum As Integer = Utils.DevolveMesNumero(NomeMes)

        Dim mesCorrigido As Integer = MesNum + CorrigeMes

        ' The January case is handled apart, because 1 - 1 would give month 0. Taking this branch
        ' also skips the ElseIf, so the year stays Ano for December.
        If MesNum = 1 AndAlso CorrigeMes = -1 Then
            mesCorrigido = 12


        ElseIf MesNum >= 1 AndAlso MesNum < 9 Then
            AnoDataFat = Ano + 1

        End If

        'Acertar ano no caso de o mês corrigido ser entre janeiro e agosto
        If mesCorrigido >= 1 AndAlso mesCorrigido < 9 AndAlso MesNum < 9 Then
            AnoDataFat = Ano + 1
        End If

        ' Both dates share the year and month; only the day differs, coming from the two numeric
        ' up-downs.
        Dim DataInicio As DateTime = Faturacao.Helpers.Utils.ValidaData(AnoDataFat, mesCorrigido, diaInicial)
        Dim DataFim As DateTime = Faturacao.Helpers.Utils.ValidaData(AnoDataFat, mesCorrigido, diaAte)


        Return Tuple.Create(Of DateTime, DateTime)(DataInicio, DataFim)

    End Function

    Private Sub Gravar()


        ' Snapshots the four discount fields and recalculates. If the recalculation changes any of
        ' them, the save stops silently so the user sees the corrected figures and must press save
        ' again.
        Dim prodSaved = TxtValor.Text
        Dim descontoSaved = TxtValorSemDesconto.Text
        Dim valorSaved = TxtDesconto.Text
        Dim percentSaved = TxtDescontoPercent.Text


        CalculaDesconto()

        If TxtValor.Text <> prodSaved Then
            Return
        End If
        If TxtValorSemDesconto.Text <> descontoSaved Then
            Return
        End If

        If TxtDesconto.Text <> valorSaved Then
            Return
        End If

        If TxtDescontoPercent.Text <> percentSaved Then
            Return
        End If


        If Me.CmbProdutos.SelectedItem Is Nothing Then
            MyMsg.W("Indique o Produto")
            Return
        End If

        Dim idProduto As Integer = CmbProdutos.SelectedValue
        If String.IsNullOrWhiteSpace(TxtDescricao.Text) Then
            MyMsg.W("Indique a Descrição do Produto")
            Return
        End If


        'Verificar dia de faturação antecipada e dia previsto de faturação

        If ckbFatAntecipada.Checked = False Then
            If nUPInicio.Value > nupate.Value Then
                MyMsg.W("O dia Aplicacável até deve ser superior ou igual ao dia previsto de Faturação")
                Return
            End If
        Else
            If nUPInicio.Value < nupate.Value Then
                MyMsg.W("O dia de Faturação é inválido")
                Return
            End If
        End If


        ' Non-numeric value, percentage or base text falls back to 0 here rather than blocking the
        ' save. Only a percentage above 100 is rejected.
        Dim Valor As Double = 0
        If IsNumeric(TxtValor.Text) Then
            Valor = CDbl(TxtValor.Text)
        End If

        Dim Desconto As Double = 0

        If IsNumeric(TxtDescontoPercent.Text) Then
            Desconto = CDbl(TxtDescontoPercent.Text)

        End If

        If Desconto > 100 Then
            MyMsg.W("O desconto deve ser inferior ou igual a 100")
            Return
        End If


        Dim ValorSD As Double = 0
        If IsNumeric(TxtValorSemDesconto.Text) Then
            ValorSD = CDbl(TxtValorSemDesconto.Text)

        End If


        ' Checked again even though VerificarDataAnoLetivo already did, because Gravar is also
        ' reached through the confirmation callbacks.
        Dim meses As List(Of String) = GetListaMesesSelecionados()
        If meses.Count = 0 Then
            MyMsg.W("Tem de selecionar um mês")
            Return
        End If


        'Informações Nota de crédito
        Dim DescontoNC As Double = 0
        Dim DataPrevNC As Date

        Dim ValorNC As Double = 0.0


        ' For a credit note, the rate must be 0 to 100, and the value must be numeric, above 0 and
        ' not above the line value. For example, Valor 50 with ValorNC 60 is refused. The date
        ' must also parse.
        If chkEmitirNC.Checked Then

            If ValidoTaxaDescontoNC() = False Then
                Exit Sub
            End If


            ' Safe to convert, because ValidoTaxaDescontoNC has already confirmed the text is
            ' numeric.
            DescontoNC = CDbl(txtDescontoNC.Text)

            If IsNumeric(txtValorNC.Text) = False Then
                MyMsg.W("Indique um valor válido para a nota de crédito")
                Return
            Else
                ValorNC = CDbl(txtValorNC.Text)
            End If

            If ValorNC > Valor Then
                MyMsg.W("O valor para a nota de crédito não pode ser superior ao valor do produto")
                Return
            End If

            If ValorNC <= 0 Then
                MyMsg.W("O valor para a nota de crédito não pode ser 0")
                Return
            End If

            If IsDate(txtDataPrevNC.Text) = False Then
                MyMsg.W("A data prevista para a nota de crédito não é válida")
                Return
            Else
                DataPrevNC = CDate(txtDataPrevNC.Text)
            End If

        Else
            ResetValoresNotaCredito()
        End If

        Dim InicioAplicacavel As Integer = Convert.ToInt32(nUPInicio.Value)
        Dim DataAteAplicacavel As Integer = Convert.ToInt32(nupate.Value)
        Dim corrigeMes As Integer = 0

        ' Must match the correction used in VerificarDataAnoLetivo so both compute the same
        ' billing dates.
        If ckbFatAntecipada.Checked Then
            corrigeMes = -1

        End If


        ' Looked up once outside the loop; only its Referencia is copied into each line.
        Dim ArtigoDetalhe As Artigos = DcProdutos.Try(idProduto, Nothing)

        Dim _ver As LinhasPlano
        Dim _best As Tuple(Of DateTime, DateTime)
        Dim DataEsperada As DateTime
        Dim ApplAti As DateTime

        For Each mes As String In meses
            _best = GetDataFaturacao_Aplicavel(mes, InicioAplicacavel, DataAteAplicacavel, corrigeMes)

            DataEsperada = _best.Item1
            ApplAti = _best.Item2

            ' Duplicates are checked against the plan's own LinhasPlano, not the list being built.
            ' A clash warns and skips only that month, while the other months still get lines.
            _ver = Me.Plano.LinhasPlano.Find(Function(x)
                                                 Return (x.DataFaturacaoEsperada = DataEsperada And x.IdPlano = Me.Plano.Id And x.IdProduto = idProduto)
                                             End Function)

            If Not _ver Is Nothing Then
                MyMsg.W("Já existe uma Linha de plano com o mesmo Produto e Data")
                Continue For
            End If

            Dim Linha As New LinhasPlano
            ' The month name is appended in parentheses, so lines for different months stay
            ' distinguishable.
            Linha.Descricao = Me.TxtDescricao.Text & " (" & mes & ")"
            Linha.IdProduto = idProduto
            Linha.AplicavelAte = ApplAti
            Linha.DataFaturacaoEsperada = DataEsperada
            Linha.Valor = Valor
            Linha.NomeProduto = Me.CmbProdutos.GetItemText(Me.CmbProdutos.SelectedItem)
            Linha.Desconto = Desconto
            Linha.IdPlano = Me.Plano.Id
            Linha.PrSD = ValorSD
            Linha.Referencia = ArtigoDetalhe.Referencia

            Linha.NotaCredito = chkEmitirNC.Checked
            Linha.NotaDebito = False

            ' The credit-note fields are read again from the text boxes. An unparseable date gets
            ' a fixed placeholder date instead of failing.
            If Linha.NotaCredito Then
                If IsNumeric(Me.txtDescontoNC.Text) Then
                    Linha.TxDescontoNC = CDbl(Me.txtDescontoNC.Text)

                End If


                If IsNumeric(Me.txtValorNC.Text) Then
                    Dim vlrNC As Double = CDbl(Me.txtValorNC.Text)
                    Linha.ValorNC = vlrNC

                End If

                If IsDate(Me.txtDataPrevNC.Text) Then
                    Linha.DataPrevNC = CDate(Me.txtDataPrevNC.Text)

                Else
                    Linha.DataPrevNC = New DateTime(1900, 1, 1)
                End If

            End If

            Me.LinhasPlano.Add(Linha)

        Next

        ' The flag is set first, then the form is closed and disposed, and only then is the event
        ' raised. Handlers therefore run after the form is gone and should rely only on the list
        ' they receive.
        GravouLinhas = True
        Me.Close()
        Me.Dispose()
        RaiseEvent GravouDados(LinhasPlano)

    End Sub

    ''' <summary>
    ''' When the typed credit-note value differs from the computed one, the user is asked first;
    ''' answering yes continues into VerificarDataAnoLetivo. Otherwise the school-year check runs
    ''' directly.
    ''' </summary>
    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click

        If (chkEmitirNC.Checked = True AndAlso ExisteDiferencasNoCalculoNC()) Then
            MyMsg.YN("A taxa de desconto aplicada na nota de crédito não satisfaz o cálculo do valor final. Deseja continuar?", AddressOf VerificarDataAnoLetivo)
            Return

        End If
        VerificarDataAnoLetivo()

    End Sub

    ''' <summary>
    ''' Writes a log entry once the save completes, and is reached only after the user accepts dates outside
    ''' the school year.
    ''' </summary>
    Private Sub GravarComValidacaoDataProduto()
        ' The log details are gathered before Gravar runs, because Gravar disposes the form when
        ' it succeeds.
        Dim idUtilizador = SessionHelper.PKUtilizador.ToString

        Dim nomeUtilizador As String = Utils.DaNomeUtilizador()
        Dim _log As New Logs.LogsService

        Dim Detalhe As String = "Gravou produto(s) com data de faturação que não pertence ao ano letivo " & Me.Plano.AnoLetivo & " do Plano"
        Gravar()

        ' Stays False when Gravar returned early on a validation message, so nothing is logged
        ' then.
        If GravouLinhas Then
            _log.GravaLogGravarProdutoComDataForaAnoLetivoAgenda(idUtilizador.ToString, "JCriarLinhaPlano ()=> GravarComValidacaoDataProduto", Me.Plano.Id, Me.Plano.[GetType].Name, Detalhe, nomeUtilizador)
        End If
    End Sub

    ''' <summary>
    ''' Repeats Gravar's date computation and maps each expected billing date to its school-year
    ''' start, where months before 9 belong to the previous year, then compares with the plan's
    ''' year. For example, with year 2023, month 9 billed in advance gives month 8 of 2023, which
    ''' maps to 2022 and counts as outside.
    ''' </summary>
    Private Sub VerificarDataAnoLetivo()
        Dim meses As List(Of String) = GetListaMesesSelecionados()

        If meses.Count = 0 Then
            MyMsg.W("Tem de selecionar um mês")
            Return
        End If

        Dim InicioAplicacavel As Integer = Convert.ToInt32(nUPInicio.Value)
        Dim DataAteAplicacavel As Integer = Convert.ToInt32(nupate.Value)
        Dim corrigeMes As Integer = 0

        If ckbFatAntecipada.Checked Then
            corrigeMes = -1

        End If


        'Validar se o utilizador quer adicionar os meses que não pertencem ao ano letivo
        Dim mesesFora As New List(Of String)
        For Each mes As String In meses
            Dim faturacaoData = GetDataFaturacao_Aplicavel(mes, InicioAplicacavel, DataAteAplicacavel, corrigeMes)

            Dim DataEsperada As DateTime = faturacaoData.Item1
            Dim AnoAnoFat As Integer = DataEsperada.Year

            If DataEsperada.Month < 9 Then
                AnoAnoFat = DataEsperada.Year - 1
            End If

            If Not Utils.GetAnoLetivo(Me.Plano.AnoLetivo) = AnoAnoFat Then
                mesesFora.Add(DataEsperada.To_ddmmyyyy_ZeroPadded)
            End If
        Next

        If mesesFora.Count > 0 Then
            ' Answering yes goes through GravarComValidacaoDataProduto, which saves and logs; when
            ' no month is outside, Gravar runs without a log.
            MyMsg.YN("Existem meses que pretente adicionar ao plano do ano letivo " & Utils.GetAnoLetivoTexto(Me.Plano.AnoLetivo) & " que tem data de faturação que não pertence a esse ano letivo. Deseja continuar?", AddressOf GravarComValidacaoDataProduto)
            Return
        End If

        Gravar()
    End Sub

    ''' <summary>
    ''' The last argument tells the helper whether the discount was typed as an amount (RdDescValor)
    ''' or as a percentage.
    ''' </summary>
    Private Sub CalculaDesconto()
        ApplicationHelper.CalculaDescontoAtualizaTextBox(Me.TxtValorSemDesconto, Me.TxtDesconto, Me.TxtDescontoPercent, Me.TxtValor, Me.RdDescValor.Checked)
    End Sub

    Private Sub TxtDesconto_EnterKeyDown(objSender As Object, objArgs As KeyEventArgs) Handles TxtDesconto.EnterKeyDown
        Me.CalculaDesconto()
    End Sub

    Private Sub CmbProdutos_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbProdutos.SelectedValueChanged
        ' Ignores changes the user did not make, such as the data binding and the SelectedValue
        ' assignment in PopulateForm, so they do not overwrite the fields.
        If Me.CmbProdutos.Focused = False Then
            Exit Sub
        End If

        If Me.CmbProdutos.SelectedItem Is Nothing Then
            Exit Sub
        End If

        Dim idProduto As Integer = Me.CmbProdutos.SelectedValue

        Dim _ver As Artigos = DcProdutos.Try(idProduto, Nothing)
        If _ver Is Nothing Then
            Exit Sub
        End If

        ' Picking a product resets both the price and the base to its Preco without recalculating
        ' the discount; Gravar recalculates before saving.
        Me.TxtValor.Text = _ver.Preco.ToString("0.00")
        Me.TxtDescricao.Text = _ver.Descricao
        Me.TxtValorSemDesconto.Text = _ver.Preco.ToString("0.00")
    End Sub

    Private Sub JEditarLinhaPlano_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()

    End Sub

    Private Sub TxtDesconto_LostFocus(sender As Object, e As EventArgs) Handles TxtDesconto.LostFocus
        Me.CalculaDesconto()
    End Sub

    Private Sub RdDescValor_CheckedChanged(sender As Object, e As EventArgs) Handles RdDescValor.CheckedChanged
        ' Acts only on the newly checked radio, so switching mode recalculates once. The amount
        ' mode allows up to 15 characters and the percentage mode 7.
        If RdDescValor.Checked = True Then
            TxtDesconto.MaxLength = 15
            Me.CalculaDesconto()
        End If
    End Sub

    Private Sub RdDescPercent_CheckedChanged(sender As Object, e As EventArgs) Handles RdDescPercent.CheckedChanged
        If RdDescPercent.Checked = True Then
            TxtDesconto.MaxLength = 7

            Me.CalculaDesconto()
        End If
    End Sub

    ''' <summary>
    ''' A newly typed price becomes the base value, and both discounts are zeroed before
    ''' recalculating. Non-numeric text becomes 0.00.
    ''' </summary>
    Private Sub CalculaValorSemDesconto()
        Dim ValorSemDesconto As Double

        If IsNumeric(TxtValor.Text) Then
            ValorSemDesconto = CDbl(TxtValor.Text)
        End If

        Me.TxtValorSemDesconto.Text = ValorSemDesconto.ToString("0.00")

        Me.TxtDesconto.Text = CDbl("0").ToString("0.00")
        Me.TxtDescontoPercent.Text = CDbl("0").ToString("0.00")
        Me.CalculaDesconto()
    End Sub

    Private Sub TxtValor_EnterKeyDown(objSender As Object, objArgs As KeyEventArgs) Handles TxtValor.EnterKeyDown
        Me.CalculaValorSemDesconto()
    End Sub

    Private Sub TxtValor_LostFocus(sender As Object, e As EventArgs) Handles TxtValor.LostFocus

    End Sub

    ''' <summary>
    ''' The loop also visits ckbTodos itself, which simply reassigns its current state.
    ''' </summary>
    Private Sub ckbTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ckbTodos.CheckedChanged

        Me.ckbTodos.Text = IIf(ckbTodos.Checked, "Remover todas as seleções", "Selecionar todos").ToString

        For Each CtrlCurrent As Control In Me.GroupBox2.Controls
            'Test controls to see what type they are
            If TypeOf CtrlCurrent Is CheckBox Then ' If  it is a checkbox, check for it's checked status
                Dim chk As CheckBox = CType(CtrlCurrent, CheckBox) 'Cast the control as a checkbox

                chk.Checked = ckbTodos.Checked


            End If
        Next
    End Sub

    Private Sub chkEmitirNC_CheckedChanged(sender As Object, e As EventArgs) Handles chkEmitirNC.CheckedChanged

        ' Reacts only to user clicks, not to programmatic changes of Checked.
        If chkEmitirNC.Focused = False Then Exit Sub


        ' Moves the ordinary percentage discount into the credit-note rate, whole numbers only
        ' through CInt. It then zeroes the ordinary discount, sets the price back to the
        ' undiscounted base and locks it. For example, base 200 and 10% gives rate 10, value
        ' 200.00 and a credit note of 20.00.
        If chkEmitirNC.Checked = True Then
            ''Preencher taxa desconto com valor existente
            Dim DescontoPercent As Integer = 0
            Dim ValorSembDesconto As Double = 0
            If IsNumeric(TxtValorSemDesconto.Text) Then
                ValorSembDesconto = CDbl(TxtValorSemDesconto.Text)
            End If
            If IsNumeric(TxtDescontoPercent.Text) Then
                DescontoPercent = CInt(TxtDescontoPercent.Text)
            End If
            txtDescontoNC.Text = DescontoPercent.ToString()

            TxtDesconto.Text = CDbl(0).ToString()
            TxtDescontoPercent.Text = CDbl(0).ToString()


            GrpBoxDesconto.Visible = False
            PnlNC.Visible = True

            TxtValorSemDesconto.Text = ValorSembDesconto.ToString("0.00")
            TxtValor.Text = ValorSembDesconto.ToString("0.00")


            Me.CalculaDescontoNotaCredito()
            TxtValor.Enabled = False

        Else
            ' Unchecking shows the discount group again but clears the credit-note fields without
            ' restoring the earlier discount.
            GrpBoxDesconto.Visible = True
            PnlNC.Visible = False
            TxtValor.Enabled = True
            ResetValoresNotaCredito()

        End If
    End Sub

    ''' <summary>
    ''' Normalizes the rate first, and this writes it back into txtDescontoNC. It then returns the
    ''' base times the rate, rounded to two places. For example, base 199.99 at 15% gives 29.9985,
    ''' which becomes 30.00.
    ''' </summary>
    Private Function GetDescontoNotaCredito() As Decimal

        TrataTaxaDescontoNC()

        'Acautelar a coerência dos valores entre taxas de desconto e valores finais
        'Calcular desconto para nota de crédito automática
        Dim ValorOriginal As Decimal = 0

        If IsNumeric(TxtValorSemDesconto.Text) Then
            ValorOriginal = CDec(TxtValorSemDesconto.Text)
        End If

        Dim TaxaDesconto As Decimal = 0

        If IsNumeric(txtDescontoNC.Text) Then
            TaxaDesconto = CDec(txtDescontoNC.Text)
        End If

        Dim ValorComDesconto As Decimal = 0

        ValorComDesconto = ValorOriginal - (ValorOriginal * (TaxaDesconto / 100))

        Dim ValorDesconto As Decimal


        ValorDesconto = ValorOriginal - ValorComDesconto

        Dim Resultado As Decimal = Utils.Arredonda(ValorDesconto, 2)

        Return Resultado

    End Function

    Private Sub CalculaDescontoNotaCredito()
        txtValorNC.Text = GetDescontoNotaCredito().ToString("0.00")


    End Sub

    Private Sub ResetValoresNotaCredito()
        txtDescontoNC.Text = "0"
        txtValorNC.Text = CDbl(0).ToString("0.00")
        txtDataPrevNC.Text = ""

    End Sub

    Private Sub txtDescontoNC_EnterKeyDown(objSender As Object, objArgs As KeyEventArgs) Handles txtDescontoNC.EnterKeyDown
        CalculaDescontoNotaCredito()
    End Sub

    Private Sub txtDescontoNC_LostFocus(sender As Object, e As EventArgs) Handles txtDescontoNC.LostFocus
        CalculaDescontoNotaCredito()
    End Sub

    ''' <summary>
    ''' Non-numeric text becomes 0. The rate is rounded to a whole number and clamped to 0 to 100,
    ''' so "-5" becomes 0, "120" becomes 100 and "12.6" becomes 13.
    ''' </summary>
    Private Sub TrataTaxaDescontoNC()
        Dim taxaDesconto As Double = 0

        If IsNumeric(txtDescontoNC.Text) Then
            taxaDesconto = CDbl(txtDescontoNC.Text)
        End If

        taxaDesconto = Utils.Arredonda(taxaDesconto, 0)

        If taxaDesconto < 0 Then
            taxaDesconto = 0
        End If

        If taxaDesconto > 100 Then
            taxaDesconto = 100
        End If

        txtDescontoNC.Text = taxaDesconto.ToString()

    End Sub

    ''' <summary>
    ''' Only checks the rate and reports the problem; unlike TrataTaxaDescontoNC, it does not change
    ''' the text.
    ''' </summary>
    Private Function ValidoTaxaDescontoNC() As Boolean

        'Validar taxa de desconto NC
        Dim taxaDesconto As Double = 0

        If IsNumeric(txtDescontoNC.Text) = False Then
            MyMsg.W("A taxa de desconto não é válida para a nota de crédito")
            Return False
        Else
            taxaDesconto = CDbl(txtDescontoNC.Text)
            If taxaDesconto < 0 Or taxaDesconto > 100 Then
                MyMsg.W("A taxa de desconto para a nota de crédito deve ser entre 0 e 100")
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Non-numeric text counts as no difference, leaving Gravar to report it. The call to
    ''' GetDescontoNotaCredito also normalizes txtDescontoNC before the save reads it. For example,
    ''' base 100, rate 10 and a typed 12.00 against a computed 10.00 returns True.
    ''' </summary>
    Private Function ExisteDiferencasNoCalculoNC() As Boolean

        If Not IsNumeric(txtValorNC.Text) Then Return False

        If Not IsNumeric(txtDescontoNC.Text) Then Return False


        Dim valorCalculadoNota As Decimal = GetDescontoNotaCredito()
        Dim ValorNotaInsert As Double = CDbl(txtValorNC.Text)

        If ValorNotaInsert <> CDbl(valorCalculadoNota) Then
            Return True
        End If

        Return False
    End Function


End Class
