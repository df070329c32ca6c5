' A user control that fetches sales and settlement documents for the given students over a date
' range, then narrows them in memory by student, school year, class, series, CAE, products or
' payment plans. PopulateForm must run first, since it stores the students, builds the services
' and fills the combos. Server loads go only through CallProgressBarCarregarDados,
' ExecutarCarregarDados, CarregaInformacao and ConcluiuCarregarDados, which share the snapshot
' fields _DataInicial, _DataFinal, _FiltroLiquidacao and _CAE. Every other filter change just
' reruns FiltraDados over LstDocumentos. Opening the product picker clears the chosen plans and
' opening the plan picker clears the chosen products.
Imports Faturacao.API.V1
Imports Faturacao.DBASE.Models
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.Services
Imports System.Diagnostics.CodeAnalysis
Imports System.Drawing
Imports TaskBarEx

Public Class AnaliseVendasLiquidacao
    Inherits MilaLia.Core.Web.UserControlBase

    Private CnnIdent As String = ""
    Private ApiAgenda As AgendaService
    Private DadosAcesso As AcessoServico
    Private ListaAnos As List(Of String)
    Private ListaTurmas As List(Of String)
    Private DcProdutos As Dictionary(Of Int32, Artigos)

    Private AlunoSel As DadosAluno
    Private DcAlunos As Dictionary(Of Int32, DadosAluno)
    Private PopupResultados As New JResultadosFaturacao
    Private _NIFEscola As String = ""
    Private FatServ As New FaturacaoService
    Private IsNifMocambique As Boolean
    ''' <summary>
    ''' Holds the documents from the last server load. It starts empty, so the grid filled by
    ''' PopulateForm shows nothing until a search runs. It is replaced only when a load succeeds.
    ''' </summary>
    Private LstDocumentos As New List(Of AnaliseVendasLiq)

    Private _ErroBarraProgresso As String = ""
    Private DescCodEnt As String = "NIF"
    ''' <summary>
    ''' Product references picked in JEscolherProdutos. FiltraDados compares them upper-cased, and
    ''' btProcPlanos_Click empties this list.
    ''' </summary>
    Private LstReferenciasProdutosEscolhidos As New List(Of String)

    ''' <summary>
    ''' Plans picked in JEscolherPlanos. FiltraDados matches documents against the references of the
    ''' plans' lines, and btProcProduto_Click empties this list.
    ''' </summary>
    Private _lstPlanosEscolhidos As New List(Of PlanoPagamento)

    Private _AnoLetivo As Int32
    ''' <summary>
    ''' _DataInicial, _DataFinal, _FiltroLiquidacao and _CAE record the values used by the last
    ''' load. Until the first load, _DataInicial holds the default Date, so the first search click
    ''' differs from it and fetches data.
    ''' </summary>
    Private _DataInicial As Date
    Private _DataFinal As Date
    Private ApiAcesso As AcessoAoServico
    Private _FiltroLiquidacao As Boolean = False
    Private _CAE As String
    Private Class InfoLinhaAgenda
        Property IdAluno As Int32
        Property IdAgenda As Int32
        Property LinhaAgenda As LinhaAgenda

        Sub New(IdAl As Int32, LinhaAg As LinhaAgenda, IdAgenda As Int32)
            Me.IdAgenda = IdAgenda
            Me.IdAluno = IdAl
            Me.LinhaAgenda = LinhaAg
        End Sub

    End Class

    ''' <summary>
    ''' Order matters: CnnIdent must exist before the services that take it. ApiAcesso is needed by
    ''' PreencheComboSeries. DcAlunos must be set before the year and class lists are built from it.
    ''' </summary>
    Public Sub PopulateForm(DcAlunos As Dictionary(Of Int32, DadosAluno), AnoLetivo As Int32)
        Me.DcAlunos = DcAlunos
        Me._AnoLetivo = AnoLetivo

        ' The embedded grid raises TotaisCalculados with its totals, and TotaisCalculados copies
        ' them into the total text boxes.
        AddHandler GrelhaAnaliseVendasLiquidacao1.TotaisCalculados, AddressOf TotaisCalculados
        BtAtualizarPesquisa.Image = MyResources.GetIcon(MyResourcesIcons.Find)
        btVerALiquidar.Image = MyResources.GetIcon(MyResourcesIcons.Find)
        btVerAnulados.Image = MyResources.GetIcon(MyResourcesIcons.Find)
        btVerAnulados.Image = MyResources.GetIcon(MyResourcesIcons.Find)
        btVerLiquidado.Image = MyResources.GetIcon(MyResourcesIcons.Find)
        BtVerNC.Image = MyResources.GetIcon(MyResourcesIcons.Find)

        CnnIdent = ApplicationHelper.GetCnnStrIdent()
        ApiAgenda = New AgendaService()
        ApiAcesso = New AcessoAoServico(CnnIdent)
        Dim ApiArtigos As New ArtigosServicos(CnnIdent)
        DadosAcesso = ApiAcesso.[Get](1)
        ' When Get(1) returns Nothing, an empty AcessoServico is used, so later calls always
        ' receive an object.
        If DadosAcesso Is Nothing Then DadosAcesso = New AcessoServico

        ' The start date becomes the first day of the current month, so opening the control on the
        ' 17th gives a range starting on the 1st.
        DpDataInicio.Value = New DateTime(Date.Now.Year, Date.Now.Month, 1)
        DcProdutos = ApiArtigos.GetDcArtigos(False)
        ' Years and classes come only from the given students, in dictionary order and without
        ' sorting. This means any student's AnoEscolar and Turma is always present in the combos.
        ListaAnos = DcAlunos.Select(Function(x) x.Value.AnoEscolar).Distinct().ToList()
        ListaTurmas = DcAlunos.Select(Function(x) x.Value.Turma).Distinct().ToList()
        _NIFEscola = SessionHelper.NIFEscola

        PreencheComboSeries()
        PreencheComboAnos()
        PreencheComboTurmas()
        PreencheComboCAES()
        PreencheLista()
    End Sub

    Private Sub CarregaInformacao()
        Dim FatServ As New Services.MapasService
        'Informação Financeira
        LstDocumentos = FatServ.GetAnaliseVendasLiquidacoes(DcAlunos, _DataInicial, _DataFinal, _NIFEscola, _CAE, _FiltroLiquidacao)
    End Sub

    ''' <summary>
    ''' The "-1" row is the no-filter choice, and FiltraDados skips the year filter when it is
    ''' selected. PreencheComboTurmas and PreencheComboSeries use the same convention.
    ''' </summary>
    Private Sub PreencheComboAnos()
        Dim tbAnos As New DataTable
        tbAnos.Columns.Add("ID", GetType(String))
        tbAnos.Columns.Add("Descricao", GetType(String))
        tbAnos.AcceptChanges()
        tbAnos.Rows.Add("-1", "<Ano>")

        For Each Ano As String In ListaAnos
            tbAnos.Rows.Add(Ano, Ano)
        Next

        tbAnos.AcceptChanges()

        CmbAno.DataSource = tbAnos
        CmbAno.DisplayMember = "Descricao"
        CmbAno.ValueMember = "ID"
    End Sub

    Private Sub PreencheComboTurmas()
        Dim tbTurmaes As New DataTable
        tbTurmaes.Columns.Add("ID", GetType(String))
        tbTurmaes.Columns.Add("Descricao", GetType(String))
        tbTurmaes.AcceptChanges()
        tbTurmaes.Rows.Add("-1", "<Turmas>")

        For Each Turma As String In ListaTurmas
            tbTurmaes.Rows.Add(Turma, Turma)
        Next

        tbTurmaes.AcceptChanges()

        CmbTurma.DataSource = tbTurmaes
        CmbTurma.DisplayMember = "Descricao"
        CmbTurma.ValueMember = "ID"
    End Sub

    Private Sub PreencheComboSeries()
        Dim tbSeries As New DataTable
        tbSeries.Columns.Add("ID", GetType(String))
        tbSeries.Columns.Add("Descricao", GetType(String))
        tbSeries.AcceptChanges()
        tbSeries.Rows.Add("-1", "<Todas>")

        ' Series are requested for the years of the two date pickers, so a range that crosses a
        ' year end asks for both years. This is why the date handlers rebuild this combo.
        Dim LstSeries As List(Of SeriesDocs) = ApiAcesso.GetListaSeries(DpDataInicio.Value.Year, DpDataFim.Value.Year)
        Dim LstSeriesAlterado As New List(Of String)
        For Each Serie As SeriesDocs In LstSeries
            ' Series with an empty code are skipped, a missing description falls back to the code,
            ' and only the first entry for each code is added.
            If String.IsNullOrEmpty(Serie.Serie) = True Then Continue For
            If String.IsNullOrEmpty(Serie.DescricaoSerie) = True Then Serie.DescricaoSerie = Serie.Serie
            If LstSeriesAlterado.Contains(Serie.Serie) = False Then
                LstSeriesAlterado.Add(Serie.Serie)
                tbSeries.Rows.Add(Serie.Serie, Serie.DescricaoSerie)
            End If
        Next
        tbSeries.AcceptChanges()

        cmbSeries.DataSource = tbSeries
        cmbSeries.DisplayMember = "Descricao"
        cmbSeries.ValueMember = "ID"
    End Sub

    Private Sub PreencheComboCAES()
        Dim ws As New WsFaturacaoDocumentosV2(DadosAcesso)
        Dim msgErro As String = "" 'Neste método antigo nao é necessário a utilização da mensagem de erro, pois o método antigo só ira retornar o último CAE que foi utilizado e não todos
        ' Each CAE returned is used as both value and text. The extra "" row means all CAEs, and
        ' FiltraDados and the search button treat "" that way.
        Dim lst = ws.GetCAE(msgErro)
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()
        dt.Rows.Add("", "<Todos>")
        For Each itm In lst
            dt.Rows.Add(itm, itm)
        Next
        dt.AcceptChanges
        cmbCAE.DataSource = dt
        cmbCAE.DisplayMember = "Descricao"
        cmbCAE.ValueMember = "ID"
    End Sub

    ''' <summary>
    ''' Filters only what is already in LstDocumentos and never contacts the server. The CAE and the
    ''' date mode are passed along so the grid can use them too.
    ''' </summary>
    Private Sub PreencheLista()
        Dim datainicio = DpDataInicio.Value
        Dim DataFim = DpDataFim.Value
        Dim lstFiltrados = FiltraDados()

        GrelhaAnaliseVendasLiquidacao1.PopulateForm(lstFiltrados, datainicio, DataFim, DadosAcesso, DcAlunos, cmbCAE.SelectedValue, chkProcDataLiq.Checked)
    End Sub

    ''' <summary>
    ''' Starts with an inclusive date range on DataLiq when chkProcDataLiq is checked, or on Data
    ''' otherwise. It then narrows in turn by student, CAE, year, class, series, product references
    ''' and plan references. Each step is skipped when its choice is empty or set to the no-filter
    ''' row.
    ''' </summary>
    Private Function FiltraDados() As List(Of AnaliseVendasLiq)
        Dim lstNew As List(Of AnaliseVendasLiq) = LstDocumentos
        If chkProcDataLiq.Checked = True Then
            ' Only the date parts are compared, so with a range ending on the 31st, a document
            ' settled on the 31st at 15:00 is kept.
            lstNew = LstDocumentos.FindAll(Function(x) x.DataLiq.Date >= DpDataInicio.Value.Date And x.DataLiq.Date <= DpDataFim.Value.Date)
        Else
            lstNew = LstDocumentos.FindAll(Function(x) x.Data.Date >= DpDataInicio.Value.Date And x.Data.Date <= DpDataFim.Value.Date)
        End If

        If AlunoSel IsNot Nothing Then
            lstNew = lstNew.FindAll(Function(x) x.IdAluno = AlunoSel.IdAluno)
        End If

        Dim CAE As String = cmbCAE.SelectedValue
        If CAE <> "" Then
            lstNew = lstNew.FindAll(Function(x) x.CAE = CAE)
        End If

        Dim Ano As String = CmbAno.SelectedValue
        If Ano <> "-1" Then
            lstNew = lstNew.FindAll(Function(x) x.Ano = Ano)
        End If

        Dim Turma As String = CmbTurma.SelectedValue
        If Turma <> "-1" Then
            lstNew = lstNew.FindAll(Function(x) x.Turma = Turma)
        End If

        Dim Serie As String = cmbSeries.SelectedValue
        If Serie <> "-1" Then
            lstNew = lstNew.FindAll(Function(x) x.Serie = Serie)
        End If

        ' The chosen references are upper-cased, as is each document's Referencia before
        ' lookup, so matching ignores case. An empty choice applies no product filter.
        Dim DcRefs As Dictionary(Of String, String) = (From itm In LstReferenciasProdutosEscolhidos
                                                       Select itm = itm.ToUpper()
                                                       Distinct).ToDictionary(Function(x) x, Function(y) y)
        If DcRefs.Count > 0 Then
            lstNew = lstNew.FindAll(Function(x) DcRefs.ContainsKey(x.Referencia.ToUpper()))
        End If

        'Filtro Planos

        Dim LstReferenciasPlanos = _lstPlanosEscolhidos.SelectMany(Function(x) x.LinhasPlano).ToList()
        ' Collects the upper-cased references of every line of every chosen plan. An empty set,
        ' for example when no plan is chosen, leaves the list unfiltered.
        Dim DcRefsPlanos As New HashSet(Of String)(From itm In LstReferenciasPlanos
                                                   Select itm.Referencia.ToUpper())
        If DcRefsPlanos.Count > 0 Then
            lstNew = lstNew.FindAll(Function(x) DcRefsPlanos.Contains(x.Referencia.ToUpper()))
        End If


        Return lstNew
    End Function

    ''' <summary>
    ''' The totals arrive from the grid as ready-made strings and are shown without further
    ''' formatting.
    ''' </summary>
    Private Sub TotaisCalculados(TotalAnulado As String, TotalNC As String, TotalLiquidado As String, TotalALiquidar As String)
        'Totais
        txtTotalNC.Text = TotalNC
        TxtTotalLiquidado.Text = TotalLiquidado
        TxtTotalALiquidar.Text = TotalALiquidar
        txtTotalAnulado.Text = TotalAnulado
    End Sub

    Private Sub CmbAno_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbAno.SelectedValueChanged
        If CmbAno.Focused = False Then Return
    End Sub

    ''' <summary>
    ''' The picked student comes back through the Seleccionou event and is handled by
    ''' AlunoSeleccionado.
    ''' </summary>
    Private Sub BtProcesso_Click(sender As Object, e As EventArgs) Handles BtProcesso.Click
        If DcAlunos Is Nothing Then Return
        Dim popProcesso As New JListaAlunos
        popProcesso.PopulateForm(DcAlunos)
        AddHandler popProcesso.Seleccionou, AddressOf AlunoSeleccionado
        popProcesso.ShowDialog()
    End Sub

    ''' <summary>
    ''' Setting the year and class combos to the student's values keeps those filters consistent
    ''' with the student filter. The search is then run through the button's click, so it may fetch
    ''' from the server or only refilter.
    ''' </summary>
    Private Sub AlunoSeleccionado(Aluno As DadosAluno)
        If Aluno Is Nothing Then Return
        TxtProcesso.Text = Aluno.NumProcesso.ToString()
        AlunoSel = Aluno
        CmbAno.SelectedValue = AlunoSel.AnoEscolar
        CmbTurma.SelectedValue = AlunoSel.Turma
        BtAtualizarPesquisa.PerformClick()
    End Sub

    ''' <summary>
    ''' The Focused check means only user typing acts here, not the text set by AlunoSeleccionado.
    ''' Non-numeric text becomes -1, so FirstOrDefault yields an empty pair whose Value is Nothing,
    ''' which clears AlunoSel and drops the student filter. Any exception is swallowed.
    ''' </summary>
    Private Sub TxtProcesso_TextChanged(sender As Object, e As EventArgs) Handles TxtProcesso.TextChanged
        If DcAlunos Is Nothing Then Return
        If TxtProcesso.Focused = False Then Return
        Try
            Dim idAluno = -1
            If IsNumeric(TxtProcesso.Text) = True Then
                idAluno = CInt(TxtProcesso.Text)
            End If
            AlunoSel = DcAlunos.Where(Function(x) x.Value.NumProcesso = idAluno).FirstOrDefault().Value
            If AlunoSel Is Nothing = False Then
                CmbAno.SelectedValue = AlunoSel.AnoEscolar
                CmbTurma.SelectedValue = AlunoSel.Turma
            End If
            BtAtualizarPesquisa.PerformClick()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies the current filters into the snapshot fields before loading, so CarregaInformacao
    ''' uses the same values that BtAtualizarPesquisa_Click_1 later compares against. The progress
    ''' bar is given the load step and the completion step, then shown as a dialog.
    ''' </summary>
    Private Sub CallProgressBarCarregarDados()
        _NIFEscola = SessionHelper.NIFEscola
        _DataInicial = DpDataInicio.Value.Date
        _DataFinal = DpDataFim.Value.Date
        _FiltroLiquidacao = chkProcDataLiq.Checked
        _CAE = cmbCAE.SelectedValue
        Dim barra As New FrmProgressBar(Guid.NewGuid.ToString, "A processar")
        barra.Run(Sub() Me.ExecutarCarregarDados(barra), Sub() ConcluiuCarregarDados())
        barra.ShowDialog
    End Sub

    Private Sub BtAtualizarPesquisa_Click_1(sender As Object, e As EventArgs) Handles BtAtualizarPesquisa.Click
        ' When dates, date mode and CAE all match the last load, only the local filters run. A
        ' change to the year, class, series or student alone therefore never triggers a download.
        If _DataInicial = DpDataInicio.Value.Date AndAlso _DataFinal = DpDataFim.Value.Date AndAlso _FiltroLiquidacao = chkProcDataLiq.Checked AndAlso _CAE = CStr(cmbCAE.SelectedValue) Then
            'Nenhum dos itens filtro mudou, por conseguinte não será necessário efetuar o download dos dados do servidor
            PreencheLista()
            Exit Sub
        End If
        CallProgressBarCarregarDados()
    End Sub

    ''' <summary>
    ''' The bar runs from 0 to 2: it reports 1 before the load and 2 in Finally, even on failure.
    ''' Errors are stored as text, not rethrown, so that ConcluiuCarregarDados can show them.
    ''' </summary>
    Private Sub ExecutarCarregarDados(pbar As FrmProgressBar)
        _ErroBarraProgresso = ""
        Dim tProgress As Int32 = 2
        pbar.SetMinMaxProgressBar(0, tProgress)
        pbar.ReportProgress(1)
        Try
            Try
                CarregaInformacao()
            Catch ex As Exception
                _ErroBarraProgresso = ex.ToString()
            End Try
        Finally
            pbar.ReportProgress(tProgress)
        End Try
    End Sub

    ''' <summary>
    ''' After an error, LstDocumentos still holds the previous list because the failed call never
    ''' assigned it. The list is still refreshed from that previous data.
    ''' </summary>
    Private Sub ConcluiuCarregarDados()
        If _ErroBarraProgresso <> "" Then
            Dim jAv As New JAvisos
            jAv.PopulateForm(New List(Of String)({_ErroBarraProgresso}))
            jAv.ShowDialog()
        End If
        PreencheLista()
    End Sub

    ''' <summary>
    ''' Choosing products replaces any plan filter, so the two never apply together from the
    ''' pickers. The current references are passed in for the picker to start from.
    ''' </summary>
    Private Sub btProcProduto_Click(sender As Object, e As EventArgs) Handles btProcProduto.Click
        _lstPlanosEscolhidos.Clear()
        Dim jEscolher As New JEscolherProdutos
        AddHandler jEscolher.EscolheuDados, AddressOf AtualizarListagemProdutosFiltrar
        jEscolher.PopulateForm(LstReferenciasProdutosEscolhidos, False)
        jEscolher.ShowDialog
    End Sub

    Private Sub AtualizarListagemProdutosFiltrar(LstRefsProdutos As List(Of String))
        LstReferenciasProdutosEscolhidos = LstRefsProdutos
        PreencheLista()
    End Sub

    ''' <summary>
    ''' The pop-up lists reuse all current filters and then keep only rows with the matching flag or
    ''' amount.
    ''' </summary>
    Private Sub btVerAnulados_Click(sender As Object, e As EventArgs) Handles btVerAnulados.Click
        Dim lstFiltrada = FiltraDados()
        Dim lstGrelha = lstFiltrada.Where(Function(x) x.Anulado).ToList

        AbreJanela(lstGrelha)
    End Sub

    Private Sub BtVerNC_Click(sender As Object, e As EventArgs) Handles BtVerNC.Click

        Dim lstFiltrada = FiltraDados()
        Dim lstGrelha = lstFiltrada.Where(Function(x) x.NC).ToList

        AbreJanela(lstGrelha)
    End Sub

    Private Sub btVerLiquidado_Click(sender As Object, e As EventArgs) Handles btVerLiquidado.Click
        Dim lstFiltrada = FiltraDados()
        ' Liquidado is converted to Decimal, and only positive amounts are kept, so zero and
        ' negative amounts are left out.
        Dim lstGrelha = lstFiltrada.Where(Function(x) CType(x.Liquidado, Decimal) > 0).ToList

        AbreJanela(lstGrelha)
    End Sub

    Private Sub btVerALiquidar_Click(sender As Object, e As EventArgs) Handles btVerALiquidar.Click
        Dim lstFiltrada = FiltraDados()
        Dim lstGrelha = lstFiltrada.Where(Function(x) CType(x.PorLiquidar, Decimal) > 0).ToList

        AbreJanela(lstGrelha)
    End Sub

    Private Sub AbreJanela(lst As List(Of AnaliseVendasLiq))
        Dim datainicio = DpDataInicio.Value.Date
        Dim DataFim = DpDataFim.Value.Date
        Dim jGrelha As New JGrelhaAnaliseVendasLiquidacao
        jGrelha.PopulateForm(lst, datainicio, DataFim, DadosAcesso, DcAlunos, cmbCAE.SelectedValue, chkProcDataLiq.Checked)
        jGrelha.ShowDialog()
    End Sub

    ''' <summary>
    ''' Only a date the user changes rebuilds the series combo, since the available series depend on
    ''' the years covered by the range.
    ''' </summary>
    Private Sub DpDataInicio_ValueChanged(sender As Object, e As EventArgs) Handles DpDataInicio.ValueChanged
        If DpDataInicio.Focused = False Then Return
        PreencheComboSeries()
    End Sub

    Private Sub DpDataFim_ValueChanged(sender As Object, e As EventArgs) Handles DpDataFim.ValueChanged
        If DpDataFim.Focused = False Then Return
        PreencheComboSeries()
    End Sub

    ''' <summary>
    ''' Choosing plans replaces any product filter. The ids of the plans already chosen are passed
    ''' in for the picker to start from.
    ''' </summary>
    Private Sub btProcPlanos_Click(sender As Object, e As EventArgs) Handles btProcPlanos.Click
        LstReferenciasProdutosEscolhidos.Clear()

        Dim jEscolher As New JEscolherPlanos
        AddHandler jEscolher.EscolheuDados, AddressOf AtualizarListagemPlanosFiltrar
        Dim lstIdsPlanos = _lstPlanosEscolhidos.Select(Function(x) x.Id).ToList
        jEscolher.PopulateForm(SessionHelper.AnoLetivoInteiro, lstIdsPlanos)
        jEscolher.ShowDialog
    End Sub

    Private Sub AtualizarListagemPlanosFiltrar(lstPlanos As List(Of PlanoPagamento))
        _lstPlanosEscolhidos = lstPlanos
        PreencheLista()
    End Sub
End Class
