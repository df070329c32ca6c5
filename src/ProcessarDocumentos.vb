' Lets the user pick schedule (agenda) lines to invoice within a date range, with filters for
' school year, class, payment plan and product. PopulateForm is the entry point. It calls
' VerificaLimpaDados to enable or reset the controls, builds the API clients, loads products,
' financial responsibles and active mandates, then runs CarregaDados and refills the combos from
' what it loaded. Grid rows carry an InfoLinhaAgenda in their Tag. GetAvisosNifsInvalidos reads
' the checked rows and returns a warning for each student or responsible with an invalid NIF. The
' nested InfoProcessar class holds the values shown for one row.
Imports Telerik.Reporting
Imports Telerik.Reporting.Processing
Imports ServiceStack
Imports MilaLia.Core
Imports Faturacao.API.V1
Imports RelatoriosFaturacao
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.DBASE.Models.Documentos
Imports Faturacao.DBASE.Models.Associacoes
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.Services
Imports Faturacao.DBASE.Models
Imports System.ComponentModel
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Web
Imports MilaLia.Reporting
Imports Faturacao.DBASE

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ProcessarDocumentos
    Inherits MilaLia.Core.Web.UserControlBase
    Implements ISecure

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposes the designer container only when called from Dispose(True) and only if designer
        ' components were created; the base class is disposed either way.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Web Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Variaveis"


    ''' <summary>
    ''' The API clients and service fields below stay Nothing until PopulateForm gets past its early
    ''' exit, so methods that use them must only run after a successful PopulateForm.
    ''' </summary>
    Dim ApiPlanos As Faturacao.API.V1.PlanosDePagamento

    Dim ApiAgenda As AgendaService

    Dim ApiResponsaveis As Faturacao.API.V1.ResponsaveisFinanceiros

    Dim DadosAcesso As AcessoServico

    ''' <summary>
    ''' Articles keyed by article Id, loaded once per PopulateForm and used by
    ''' PreencheComboProdutos.
    ''' </summary>
    Dim DcProdutos As Dictionary(Of Int32, Artigos)
    Dim AnoLetivo As Int32
    Dim AlunoSel As DadosAluno
    ''' <summary>
    ''' Set by VerificaLimpaDados; Nothing means there is no data. CarregaDados and
    ''' PreencheComboTurmas enumerate it, so they must not run while it is Nothing.
    ''' </summary>
    Dim DcAlunos As Dictionary(Of Int32, DadosAluno)


    Dim APIRemessa As API.V2.RemessasBanco
    Dim PhysicalPath As String
    Dim APIMandatos As API.V2.MandatosCliente

    Dim ListaDocs As List(Of Documento)

    Dim IDUtilizador As String
    Dim Utilizador As String
    Dim PBar As TaskBarEx.FrmProgressBar

    Private _DataInicial As DateTime
    Private _DataFinal As DateTime

    ''' <summary>
    ''' LISTA os produtos que estão na lista de produtos a repetir
    ''' </summary>
    Private _LstProdutosRepetidos As List(Of String)

    ''' <summary>
    ''' Lista as notas de credito para incluir no proceso da faturação
    ''' </summary>
    Private _LNC As List(Of Documento)
    Private DataNotaCredito As Date
    Private IsNifPublico As Boolean
#End Region


#Region "Variáveis"

    ''' <summary>
    ''' Filled in PopulateForm from the "IdentificacaoCnnStr" connection string and passed to every
    ''' API client built there.
    ''' </summary>
    Private CnnIdent As String = ""

    'Estes dados seriam carregados posteriormente com os alunos...

    Private ListaPlanos As New List(Of PlanoPagamento)
    Private ListaAgendas As New List(Of Agenda)
    ''' <summary>
    ''' Keyed by responsible Id. DeterminaNifsRespInvalidos indexes it directly, so every
    ''' IdResponsavel above zero on a selected line must be a key here.
    ''' </summary>
    Private DcResponsaveis As New Dictionary(Of Integer, Responsavel)
    Private ReadOnly LinhasAgendaProcessar As New List(Of LinhaAgenda)

    ''' <summary>
    ''' Not ReadOnly because CarregaDados replaces it with a sorted copy after refilling it.
    ''' </summary>
    Private ListaAnos As New List(Of String)
    ''' <summary>
    ''' Cleared and refilled in place by CarregaDados, in the order classes are first met in
    ''' DcAlunos, without sorting.
    ''' </summary>
    Private ReadOnly ListaTurmas As New List(Of String)
    Private ReadOnly AvisosNif As New List(Of String)

    Private ReadOnly ListaIdsAgendaSeleccionados As New List(Of Integer)

    Private ReadOnly ListaResultados As New List(Of ResultadosFaturacao)

    Private ReadOnly PopupResultados As New JResultadosFaturacao

    Private DcMandatosAtivos As New Dictionary(Of String, Mandatos)

    ''' <summary>
    ''' NIF da escola em causa
    ''' </summary>
    Private _NIFEscola As String = ""

    Private ReadOnly FatServ As New FaturacaoService

    ''' <summary>
    ''' Maps agenda Id to its schedule lines inside the date-picker range; rebuilt by CarregaDados.
    ''' </summary>
    Private _DcIdAgendaLinhas As New Dictionary(Of Integer, List(Of LinhaAgenda))

    Private _ErroBarraProgresso As String = ""

    'Controla Documentos já criados dela
    Private _hDocDD As New HashSet(Of String)

    'Linhas de Agenda possíveis de processar dado o intervalo e o plano de pagamentos em causa
    Private _DcLinhasAgendas As New Dictionary(Of Integer, List(Of LinhaAgenda))

#End Region

    Private _DcAgendaAluno As New Dictionary(Of Integer, DadosAluno)

    Private DescCodEnt As String = "NIF"

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Código do ContactesControl"

#Region "Private functions"

    ''' <summary>
    ''' Preenche o controlo com dados
    ''' </summary>
    Private Function VerificaLimpaDados(ByVal DcAlunos As Dictionary(Of Integer, DadosAluno)) As Boolean
        ' The assignment happens before the Nothing test, so passing Nothing also drops the
        ' previously held students.
        Me.DcAlunos = DcAlunos
        'Só devem carregar committments em causa....
        Dim Exists As Boolean = False
        ' With no students, every action button and filter is disabled and the totals are reset to
        ' "0", so no processing can start on empty data.
        If Me.DcAlunos Is Nothing Then
            btProcessar.Enabled = False
            BtAvisos.Enabled = False
            BtAtualizarPesquisa.Enabled = False
            BtProcesso.Enabled = False

            'Limpa Dados
            DGDocumentosProcessar.Rows.Clear()
            TxtNumeroProcessar.Text = ""

            TxtPreco.Text = "0"
            TxtPrecoFinal.Text = "0"
            TxtNumeroProcessar.Text = "0"
            TxtTotalRegistos.Text = "0"
            DpDataInicio.Enabled = False
            DpDataFim.Enabled = False
            CmbAno.Enabled = False
            CmbPlano.Enabled = False
            CmbProduto.Enabled = False
            CmbTurma.Enabled = False

            TxtProcesso.ReadOnly = True

            RdProcNao.Enabled = False
            RdProcSim.Enabled = False
            Exists = False
        Else
            btProcessar.Enabled = True
            BtAvisos.Enabled = True
            BtAtualizarPesquisa.Enabled = True
            BtProcesso.Enabled = True
            DpDataInicio.Enabled = True
            DpDataFim.Enabled = True
            CmbAno.Enabled = True
            CmbPlano.Enabled = True
            CmbProduto.Enabled = True
            CmbTurma.Enabled = True

            TxtProcesso.ReadOnly = False

            RdProcNao.Enabled = True
            RdProcSim.Enabled = True

            Exists = True
        End If
        ' The validator is set in both branches, so the process-number box always accepts only
        ' positive integers or blank.
        TxtProcesso.Validator = Utils.PositiveIntegerComVazios
        ' PopulateForm uses this result to decide whether to load anything.
        Return Exists
    End Function

    ''' <summary>
    ''' Método que indica o commitment a mostrar
    ''' </summary>
    Public Sub PopulateForm(ByVal AnoLetivo As Integer, ByVal DcAlunos As Dictionary(Of Integer, DadosAluno))

        ' Set before the early exit so the search button has its icon even when there is no data.
        BtAtualizarPesquisa.Image = StylerInit.ImgLupaProcurar

        ' On exit nothing is reloaded, and the grid was already cleared by VerificaLimpaDados.
        If Not VerificaLimpaDados(DcAlunos) Then
            Exit Sub
        End If

        ' ConfigurationManager returns Nothing for an unknown name, so this entry must exist in
        ' the configuration or the .ConnectionString read throws.
        CnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString

        ApiPlanos = New API.V1.PlanosDePagamento(CnnIdent)
        APIRemessa = New API.V2.RemessasBanco(CnnIdent)
        APIMandatos = New API.V2.MandatosCliente(CnnIdent)
        ApiResponsaveis = New API.V1.ResponsaveisFinanceiros(CnnIdent)
        ApiAgenda = New DBASE.Services.Agendas.AgendaService

        Dim ApiAcessoServico As New API.V1.AcessoAoServico(CnnIdent)
        Dim AServ As New API.V1.ArtigosServicos(CnnIdent)

        ' Reads the record with Id 1 and falls back to an empty AcessoServico, so later reads of
        ' DadosAcesso never meet Nothing.
        DadosAcesso = ApiAcessoServico.Get(1)
        If DadosAcesso Is Nothing Then DadosAcesso = New AcessoServico()
        DcProdutos = AServ.GetDcArtigos(False)

        DcResponsaveis = ApiResponsaveis.GetDc
        DcMandatosAtivos = APIMandatos.GetDcNifsAtivos()

        ' Order matters. CarregaDados fills ListaAnos, ListaTurmas and ListaPlanos before the
        ' combos read them. The years combo is filled before classes, which use
        ' CmbAno.SelectedValue. Plans are filled before products, which use
        ' CmbPlano.SelectedValue.
        Me.AnoLetivo = AnoLetivo
        _NIFEscola = SessionHelper.NIFEscola
        ConfiguraPermissoes()
        VerAtribNifs()
        CarregaDados()
        PreencheComboAnos()
        PreencheComboTurmas(CmbAno.SelectedValue)
        PreencheComboPlanos()
        PreencheComboProdutos()
        PreencheLista()

        BtExcel.Image = MyResources.GetIcon(MyResourcesIcons.Excel)

        ' The feature buttons are shown according to the user type and the school NIF held in the
        ' session.
        btAvisosFaturacao.Visible = (SessionHelper.TipoUtilizadorInovar OrElse ApplicationHelper.UsaAvisosFaturacao(SessionHelper.NIFEscola))

        btNotasCredito.Visible = Not FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola)
        btAnularDocumentos.Visible = (SessionHelper.TipoUtilizadorInovar OrElse ApplicationHelper.IsNIFRalvoVan(SessionHelper.NIFEscola))

    End Sub

#End Region

    ''' <summary>
    ''' Collects the InfoLinhaAgenda of each checked row. A checkbox value of Nothing converts to
    ''' False, and checked rows without that Tag are skipped.
    ''' </summary>
    Private Function GetAgendasSelecionadas() As List(Of InfoLinhaAgenda)
        Dim ListaInformacoes As New List(Of InfoLinhaAgenda)
        For Each Line As DataGridViewRow In DGDocumentosProcessar.Rows
            If CBool(Line.Cells(dgChkProcessar.Index).Value) Then
                Dim LinhaInfo As InfoLinhaAgenda = TryCast(Line.Tag, InfoLinhaAgenda)
                If LinhaInfo Is Nothing Then Continue For
                ListaInformacoes.Add(LinhaInfo)
            End If
        Next
        Return ListaInformacoes
    End Function

    ''' <summary>
    ''' Student Ids are taken distinct, so two selected lines for the same student give at most one
    ''' warning. Students missing from DcAlunos are silently skipped.
    ''' </summary>
    Private Function DeterminaNifsAlunosInvalidos(ByVal LinhasAgendaSel As List(Of InfoLinhaAgenda)) As List(Of String)
        'NIFs dos alunos
        Dim ListaIdsAluno As List(Of Integer) = LinhasAgendaSel.Select(Function(x) x.IdAluno).Distinct.ToList
        Dim LResult As New List(Of String)
        For Each IdAluno As Integer In ListaIdsAluno
            If Not DcAlunos.ContainsKey(IdAluno) Then Continue For
            Dim AlunoInfo As DadosAluno = DcAlunos(IdAluno)
            If Not Utils.ValidaNIF(AlunoInfo.Nif) Then LResult.Add("O Aluno " + AlunoInfo.Nome + ", NIF " + AlunoInfo.Nif + ", Processo Nº" + CStr(AlunoInfo.NumProcesso) + ", Tem o NIF inválido")
        Next
        Return LResult
    End Function
    ''' <summary>
    ''' Lines with IdResponsavel of zero or less have no responsible and are ignored. Each remaining
    ''' responsible is checked once, with the "PT" prefix, or "PRT" when the school uses
    ''' Inovar_SAGE.
    ''' </summary>
    Private Function DeterminaNifsRespInvalidos(ByVal LinhasAgendaSel As List(Of InfoLinhaAgenda)) As List(Of String)
        'Responsáveis das Linhas em causa...
        Dim ListaInfoRespNIF As List(Of InfoLinhaAgenda) = LinhasAgendaSel.FindAll(Function(x) x.LinhaAgenda.IdResponsavel > 0)
        Dim ListaIdRespNIF As List(Of Integer) = ListaInfoRespNIF.Select(Function(x) x.LinhaAgenda.IdResponsavel).Distinct.ToList
        Dim PrefixoPais = "PT"
        If FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then PrefixoPais = "PRT"
        Dim Results As List(Of String) = (From R As Integer In ListaIdRespNIF Where Not Utils.ValidaNIF(Me.DcResponsaveis(R).Nif, PrefixoPais) Select "O Responsável " & Me.DcResponsaveis(R).Nome & ", NIF " & Me.DcResponsaveis(R).Nif & ", Tem o NIF inválido").ToList
        Return Results
    End Function


    ''' <summary>
    ''' Student warnings come first, then responsible warnings, both built only from the currently
    ''' checked grid rows.
    ''' </summary>
    Private Function GetAvisosNifsInvalidos() As List(Of String)
        'Verifica a lista de Agendas seleccionadas
        ' e vai determinar as Agendas a faturar, quais os responsáveis e alunos envolvidos
        Dim Result As New List(Of String)

        Dim LinhasAgendaSel As List(Of InfoLinhaAgenda) = Me.GetAgendasSelecionadas
        Dim LstAvisosAlunos As List(Of String) = DeterminaNifsAlunosInvalidos(LinhasAgendaSel)

        Result.AddRange(LstAvisosAlunos)

        Dim LstAvisosResp = DeterminaNifsRespInvalidos(LinhasAgendaSel)

        Result.AddRange(LstAvisosResp)

        Return Result
    End Function


    ''' <summary>
    ''' Rebuilds the product combo while keeping the current selection when it is still listed.
    ''' </summary>
    Private Sub PreencheComboProdutos()

        Dim ValorProd As Integer = -1

        If Not CmbProduto.SelectedItem Is Nothing Then
            ValorProd = CmbProduto.SelectedValue
        End If

        Dim IdPlano As Integer = CmbPlano.SelectedValue

        Dim ListaArtigos As List(Of Artigos) = DcProdutos.Select(Function(x) x.Value).ToList

        ' When CmbPlano's value is not negative, only articles whose Id appears in the lines of
        ' the plans in ListaPlanos are offered.
        If (IdPlano >= 0) Then
            Dim LstIdProdPlano As HashSet(Of Integer) = New HashSet(Of Integer)(ListaPlanos.SelectMany(Function(x) x.LinhasPlano).Select(Function(x) x.IdProduto).Distinct)
            ListaArtigos = ListaArtigos.FindAll(Function(x) LstIdProdPlano.Contains(x.Id))
        End If

        Dim TableProduto As New DataTable
        TableProduto.Columns.Add("ID", GetType(Integer))
        TableProduto.Columns.Add("Descricao", GetType(String))
        TableProduto.AcceptChanges()

        ' The -1 placeholder row always comes first. CarregaDados treats any value not above zero
        ' as "no product filter".
        TableProduto.Rows.Add(-1, "<Produtos>")

        For Each ArtigoInfo As Artigos In ListaArtigos
            TableProduto.Rows.Add(ArtigoInfo.Id, ArtigoInfo.Descricao)
        Next
        TableProduto.AcceptChanges()
        CmbProduto.DataSource = TableProduto
        CmbProduto.DisplayMember = "Descricao"
        CmbProduto.ValueMember = "ID"

        ' If the earlier product is no longer offered, it is not restored and the combo keeps the
        ' selection it got from the new data source.
        If ListaArtigos.Exists(Function(x) x.Id = ValorProd) Then CmbProduto.SelectedValue = ValorProd

    End Sub

    ''' <summary>
    ''' Rebuilds the school-year combo from ListaAnos, using string Ids with "-1" as the
    ''' placeholder, and restores the earlier year when still present.
    ''' </summary>
    Private Sub PreencheComboAnos()

        Dim ValorAno As Object = CmbAno.SelectedValue

        Dim Table As New DataTable
        Table.Columns.Add("ID", GetType(String))
        Table.Columns.Add("Descricao", GetType(String))
        Table.AcceptChanges()

        Table.Rows.Add("-1", "<Ano>")

        For Each AnoS As String In ListaAnos
            Table.Rows.Add(AnoS, AnoS)
        Next
        Table.AcceptChanges()
        CmbAno.DataSource = Table
        CmbAno.DisplayMember = "Descricao"
        CmbAno.ValueMember = "ID"

        'Tentar colocar a Selecção igual ao já selecionado...
        If (Not ValorAno Is Nothing) AndAlso CStr(ValorAno) <> "-1" AndAlso ListaAnos.Contains(ValorAno) Then
            CmbAno.SelectedValue = ValorAno
        End If
    End Sub


    ''' <summary>
    ''' ValorAno here holds the previously selected plan Id, restored only if that plan is still in
    ''' ListaPlanos.
    ''' </summary>
    Private Sub PreencheComboPlanos()

        Dim ValorAno As Integer = -1

        If Not CmbPlano.SelectedItem Is Nothing Then
            ValorAno = CmbPlano.SelectedValue
        End If

        Dim TablePlano As New DataTable
        TablePlano.Columns.Add("ID", GetType(Integer))
        TablePlano.Columns.Add("Descricao", GetType(String))
        TablePlano.AcceptChanges()

        TablePlano.Rows.Add(-1, "<Planos>")

        For Each PlanoS As PlanoPagamento In ListaPlanos
            TablePlano.Rows.Add(PlanoS.Id, PlanoS.Nome)
        Next
        TablePlano.AcceptChanges()
        CmbPlano.DataSource = TablePlano
        CmbPlano.DisplayMember = "Descricao"
        CmbPlano.ValueMember = "ID"

        'Tentar colocar a Selecção igual ao já selecionado...
        If ListaPlanos.Exists(Function(x) x.Id = ValorAno) Then
            CmbPlano.SelectedValue = ValorAno
        End If
    End Sub

    ''' <summary>
    ''' Offers only the classes of students whose AnoEscolar equals the given year. With Nothing,
    ''' the set stays empty and only the placeholder is shown.
    ''' </summary>
    Private Sub PreencheComboTurmas(ByVal AnoEscolar As String)

        'Só Quando Muda o Ano Escolar...
        Dim ListaTurmasAno As New HashSet(Of String)
        If Not AnoEscolar Is Nothing Then
            ListaTurmasAno = New HashSet(Of String)((From DadosAl As KeyValuePair(Of Integer, DadosAluno) In DcAlunos Where DadosAl.Value.AnoEscolar = AnoEscolar Select DadosAl.Value.Turma))
        End If

        Dim ValorTurma As Object = CmbTurma.SelectedValue

        Dim Table As New DataTable
        Table.Columns.Add("ID", GetType(String))
        Table.Columns.Add("Descricao", GetType(String))
        Table.AcceptChanges()

        ' Filtering ListaTurmas by the set keeps the order of ListaTurmas and drops duplicates.
        Dim ListaTurmasMostrar As List(Of String) = ListaTurmas.FindAll(Function(x) ListaTurmasAno.Contains(x))
        Table.Rows.Add("-1", "<Turmas>")
        For Each TurmaS As String In ListaTurmasMostrar
            Table.Rows.Add(TurmaS, TurmaS)
        Next
        Table.AcceptChanges()
        CmbTurma.DataSource = Table
        CmbTurma.DisplayMember = "Descricao"
        CmbTurma.ValueMember = "ID"

        'Tentar colocar a Selecção igual ao já selecionado...
        If (Not ValorTurma Is Nothing) AndAlso CStr(ValorTurma) <> "-1" AndAlso ListaTurmasMostrar.Contains(ValorTurma) Then
            CmbTurma.SelectedValue = ValorTurma
        End If
    End Sub

    ''' <summary>
    ''' Reloads everything that depends on the date pickers and the product filter, and must run
    ''' before the combos are rebuilt.
    ''' </summary>
    Private Sub CarregaDados()

        'Vai carregar as Agendas...
        _DcIdAgendaLinhas = ApiAgenda.GetDicIdAgendaLinhasAgendaPeriodo(DpDataInicio.Value, DpDataFim.Value)

        'Os IDs Agenda com as linhas em causa...
        ListaAgendas = ApiAgenda.GetAgendasLstIds(_DcIdAgendaLinhas.Keys.ToList)

        ListaPlanos = ApiPlanos.GetPeriodo(DpDataInicio.Value, DpDataFim.Value)

        Dim IdProduto As Integer = CmbProduto.SelectedValue

        ' Example: agenda 5 has lines for articles 7 and 9 and agenda 6 only for article 9. With
        ' product 7 selected, only agenda 5 stays in ListaAgendas. _DcIdAgendaLinhas itself is
        ' left unfiltered.
        If (IdProduto > 0) Then

            'Mantém apenas os IDs das Agendas com linhas do produto...
            Dim ListaIdsAgenda As List(Of Integer) = _DcIdAgendaLinhas.SelectMany(Function(x) x.Value).Where(Function(z) z.IdArtigo = IdProduto).Select(Function(z) z.AgendaID).ToList

            'Limpar Agendas sem linhas do produto...
            ListaAgendas = ListaAgendas.FindAll(Function(x) ListaIdsAgenda.Contains(x.Id))
        End If


        ' Dados a carregar... Anos Lectivos e Turmas
        ListaAnos.Clear()
        ListaTurmas.Clear()

        For Each IdKeys As Integer In DcAlunos.Keys
            Dim Aluno As DadosAluno = DcAlunos(IdKeys)
            If Not Me.ListaAnos.Contains(Aluno.AnoEscolar) Then Me.ListaAnos.Add(Aluno.AnoEscolar)
            If Not Me.ListaTurmas.Contains(Aluno.Turma) Then Me.ListaTurmas.Add(Aluno.Turma)
        Next

        ' Ordering is by string comparison, so a year "10" sorts before "5".
        Me.ListaAnos = ListaAnos.OrderBy(Function(x) x).ToList

        'Documentos pagos por Débito Direto...

        Dim DocServ As New DocumentosGeralService
        ' Rebuilt on every load so the set reflects documents created since the last refresh.
        Dim LstDoc As List(Of DocumentoDeVenda) = DocServ.GetDocumentoVendasModoPagDebitoDireto()
        _hDocDD = New HashSet(Of String)(LstDoc.Select(Function(x) x.ExternalIDdoc))

        ' Only the date part is kept, so time-of-day on the pickers does not affect later range
        ' checks. These values are captured at the end, matching the range used for this load.
        _DataInicial = DpDataInicio.Value.Date
        _DataFinal = DpDataFim.Value.Date

    End Sub

#End Region

    Partial Public Class InfoProcessar

        ''' <summary>
        ''' Backing fields for one grid row: display texts, the initial and final values with
        ''' discount, and the ids and schedule line the row refers to.
        ''' </summary>
        Private _NomeAluno As String
        Private _AnoTurma As String
        Private _NomeResp As String
        Private _DebitoDireto As String

        Private _ValorInicial As Double
        Private _ValorFinal As Double

        Private _Desconto As Double
        Private _IdAluno As Int32

        Private _AgendaId As Int32
        Private _Linha As LinhaAgenda

        Public Property NomeAluno As String
            Get
                Return _NomeAluno
            End Get
            Set(value As String)
                _NomeAluno = value
            End Set
        End Property

        Public Property AnoTurma As String
            Get
                Return _AnoTurma
            End Get
            Set(value As String)
                _AnoTurma = value
            End Set
        End Property

        Public Property NomeResp As String
            Get
                Return _NomeResp
            End Get
            Set(value As String)
                _NomeResp = value
            End Set
        End Property

        Public Property DebitoDireto As String
            Get
                Return _DebitoDireto
            End Get
            Set(value As String)
                _DebitoDireto = value
            End Set
        End Property

        Public Property ValorInicial As Double
            Get
                Return _ValorInicial
            End Get
            Set(value As Double)
                _ValorInicial = value
            End Set
        End Property

        Public Property ValorFinal As Double
            Get
                Return _ValorFinal
            End Get
            Set(value As Double)
                _ValorFinal = value
            End Set
        End Property

        Public Property Desconto As Double
            Get
                Return _Desconto
            End Get
            Set(value As Double)
                _Desconto = value
            End Set
        End Property

        Public Property IdAluno As Int32
            Get
                Return _IdAluno
            End Get
            Set(value As Int32)
                _IdAluno = value
            End Set
        End Property

        Public Property AgendaId As Int32
            Get
                Return _AgendaId
            End Get
            Set(value As Int32)
                _AgendaId = value
            End Set
        End Property

        Public Property Linha As LinhaAgenda
            Get
                Return _Linha
            End Get
            Set(value As LinhaAgenda)
                _Linha = value
            End Set
        End Property

        ''' <summary>
        ''' Stores every argument through its property, with numpProc going to NumProcesso and linha
        ''' being the schedule line the row represents.
        ''' </summary>
        Public Sub New(ByVal numpProc As Int32,
                       ByVal nomeAluno As String,
                       ByVal anoTurma As String,
                       ByVal nomeResp As String,
                       ByVal debitoDireto As String,
                       ByVal valorInicial As Double,
                       ByVal valorFinal As Double,
                       ByVal desconto As Double,
                       ByVal idAluno As Int32,
                       ByVal agendaId As Int32,
                       ByVal linha As LinhaAgenda)

            Me.NumProcesso = numpProc
            Me.Linha = linha

            Me.NomeAluno = nomeAluno
            Me.AnoTurma = anoTurma
            Me.NomeResp = nomeResp
            Me.DebitoDireto = debitoDireto

            Me.ValorInicial = valorInicial
            Me.ValorFinal = valorFinal

            Me.Desconto = desconto
            Me.IdAluno = idAluno
            Me.AgendaId = agendaId

        End Sub
    End Class

End Class
