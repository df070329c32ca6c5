' The project's own class (Faturacao.Web.ApplicationHelper), missing from src: connections, the session
' school's access data, per-school rules (by NIF) and the lock on document generation.
' Also called as Web.ApplicationHelper and Utils.ApplicationHelper (a property of Utils).
Imports System.Configuration
Imports System.Web
Imports Gizmox.WebGUI.Forms
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain

Public Class ApplicationHelper

#Region "Imagens das grelhas"
    ''' <summary>
    ''' The grids' shared images (StylerInit) are ready on the first use of this class, which every
    ''' menu makes when it opens.
    ''' </summary>
    Shared Sub New()
        Try
            InicializaImagens()
        Catch
        End Try
    End Sub

    Public Shared Sub InicializaImagens()
        StylerInit.ImgEditCellDG = MyResources.GetIcon(MyResourcesIcons.lapis)
        StylerInit.ImgDeleteCellDG = MyResources.GetIcon(MyResourcesIcons.delete)
        StylerInit.ImgCopyCellDG = MyResources.GetIcon(MyResourcesIcons.Copiar)
        StylerInit.ImgPrintCellDG = MyResources.GetIcon(MyResourcesIcons.printer)
        StylerInit.ImgErrorCellDG = MyResources.GetIcon(MyResourcesIcons.deleteX)
        StylerInit.ImgOkVerdeCellDG = MyResources.GetIcon(MyResourcesIcons.okVerde)
        StylerInit.ImgLupaProcurar = MyResources.GetIcon(MyResourcesIcons.Find)
        StylerInit.ImgNotas = MyResources.GetIcon(MyResourcesIcons.Notas)
    End Sub
#End Region

#Region "Sessão"
    ''' <summary>
    ''' Values kept in the current request's session. Without an HTTP request (tests, tasks) they go
    ''' in a dictionary shared by the process.
    ''' </summary>
    Private Shared ReadOnly _semSessao As New Dictionary(Of String, Object)
    Private Shared ReadOnly _lockSessao As New Object

    Private Shared Function LeSessao(chave As String) As Object
        If HttpContext.Current IsNot Nothing AndAlso HttpContext.Current.Session IsNot Nothing Then
            Return HttpContext.Current.Session(chave)
        End If
        SyncLock _lockSessao
            Dim valor As Object = Nothing
            _semSessao.TryGetValue(chave, valor)
            Return valor
        End SyncLock
    End Function

    Private Shared Sub GravaSessao(chave As String, valor As Object)
        If HttpContext.Current IsNot Nothing AndAlso HttpContext.Current.Session IsNot Nothing Then
            HttpContext.Current.Session(chave) = valor
            Exit Sub
        End If
        SyncLock _lockSessao
            _semSessao(chave) = valor
        End SyncLock
    End Sub
#End Region

#Region "Ligações"
    ''' <summary>
    ''' Connection to the school database (IdentificacaoCnnStr in the configuration file).
    ''' </summary>
    Public Shared Function GetCnnStrIdent() As String
        Dim cnn = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr")
        If cnn Is Nothing Then Return ""
        Return cnn.ConnectionString
    End Function

    Public Shared Function CnnIdent() As String
        Return GetCnnStrIdent()
    End Function

    ''' <summary>
    ''' Connection to the postal codes database (MISICnnStr), or else the school's.
    ''' </summary>
    Public Shared Function GetCnnStrMISI() As String
        Dim cnn = ConfigurationManager.ConnectionStrings("MISICnnStr")
        If cnn Is Nothing OrElse String.IsNullOrWhiteSpace(cnn.ConnectionString) Then Return GetCnnStrIdent()
        Return cnn.ConnectionString
    End Function

    ''' <summary>
    ''' Connection to the users database: the one the host program passes to the menus, or
    ''' UtilizadoresCnnStr in the configuration file if none was passed.
    ''' </summary>
    Public Shared Property CnnUtilizadores As String
        Get
            Dim valor = CStr(LeSessao("Faturacao_Session_CnnUtilizadores"))
            If Not String.IsNullOrWhiteSpace(valor) Then Return valor
            Dim cnn = ConfigurationManager.ConnectionStrings("UtilizadoresCnnStr")
            If cnn Is Nothing Then Return ""
            Return cnn.ConnectionString
        End Get
        Set(value As String)
            GravaSessao("Faturacao_Session_CnnUtilizadores", value)
        End Set
    End Property
#End Region

#Region "Dados de acesso"
    ''' <summary>
    ''' Access data of the session school's invoicing service (read from the database on the first
    ''' call or in SetDadosAcesso).
    ''' </summary>
    Public Shared Function DadosAcesso() As AcessoServico
        Dim acesso = TryCast(LeSessao("Faturacao_Session_DadosAcesso"), AcessoServico)
        If acesso Is Nothing Then
            SetDadosAcesso()
            acesso = TryCast(LeSessao("Faturacao_Session_DadosAcesso"), AcessoServico)
        End If
        Return acesso
    End Function

    ''' <summary>
    ''' Reads the access data again (after another screen saved it).
    ''' </summary>
    Public Shared Sub SetDadosAcesso()
        Dim api As New Global.Faturacao.API.V1.AcessoAoServico(GetCnnStrIdent())
        GravaSessao("Faturacao_Session_DadosAcesso", api.Get(1))
    End Sub

    ''' <summary>
    ''' Euro/metical exchange rate that the host program passes to the menus.
    ''' </summary>
    Public Shared Property TaxaEuroMeticais As Double
        Get
            Dim valor = LeSessao("Faturacao_Session_TaxaEuroMeticais")
            If valor Is Nothing Then Return 0
            Return CDbl(valor)
        End Get
        Set(value As Double)
            GravaSessao("Faturacao_Session_TaxaEuroMeticais", value)
        End Set
    End Property
#End Region

#Region "Bloqueio de geração de documentos"
    Private Shared _estaAGerarDocumentoAgenda As Boolean
    Private Shared ReadOnly _lockGeracao As New Object

    ''' <summary>
    ''' True while a user is issuing documents. Shared by all the application's sessions, so that
    ''' another user does not issue at the same time.
    ''' </summary>
    Public Shared Property EstaAGerarDocumentoAgenda As Boolean
        Get
            SyncLock _lockGeracao
                Return _estaAGerarDocumentoAgenda
            End SyncLock
        End Get
        Set(value As Boolean)
            SyncLock _lockGeracao
                _estaAGerarDocumentoAgenda = value
            End SyncLock
        End Set
    End Property

    ''' <summary>
    ''' An agenda cannot be saved while another user is generating documents, nor if it no longer
    ''' exists in the database.
    ''' </summary>
    Public Shared Function VerificaSePodeGravarAgenda(agenda As Global.Faturacao.DBASE.Models.Agenda.Agenda) As Boolean
        If agenda Is Nothing Then Return False
        If EstaAGerarDocumentoAgenda Then Return False
        If agenda.ID <= 0 Then Return True
        Dim srv As New Global.Faturacao.DBASE.Services.Agendas.AgendaService
        Return srv.GetAgenda(agenda.ID) IsNot Nothing
    End Function

    Public Shared Function VerificaSePodeGravarListaAgenda(agendas As IEnumerable(Of Global.Faturacao.DBASE.Models.Agenda.Agenda)) As Boolean
        If agendas Is Nothing Then Return True
        For Each ag In agendas
            If Not VerificaSePodeGravarAgenda(ag) Then Return False
        Next
        Return True
    End Function
#End Region

#Region "Escolas (NIF)"
    ''' <summary>
    ''' Checks whether the NIF is in the comma-separated list of the given setting.
    ''' </summary>
    Private Shared Function NifNaDefinicao(chave As String, nif As String) As Boolean
        If String.IsNullOrWhiteSpace(nif) Then Return False
        Dim lista = ConfigurationManager.AppSettings(chave)
        If String.IsNullOrWhiteSpace(lista) Then Return False
        Return lista.Split({","c, ";"c}, StringSplitOptions.RemoveEmptyEntries).Any(Function(x) x.Trim() = nif.Trim())
    End Function

    ''' <summary>
    ''' NIF of the session's school ("" without an HTTP request).
    ''' </summary>
    Friend Shared Function NifSessao() As String
        If HttpContext.Current Is Nothing OrElse HttpContext.Current.Session Is Nothing Then Return ""
        Return SessionHelper.NIFEscola
    End Function

    Public Shared Function IsNIFAngola(nif As String) As Boolean
        Return NifNaDefinicao("NIFsAngola", nif)
    End Function

    Public Shared Function IsNIFMocambique(nif As String) As Boolean
        Return NifNaDefinicao("NIFsMocambique", nif)
    End Function

    Public Shared Function IsNIFSaoTome(nif As String) As Boolean
        Return NifNaDefinicao("NIFsSaoTome", nif)
    End Function

    Public Shared Function IsNIFRalvoVan(nif As String) As Boolean
        Return NifNaDefinicao("NIFsRalvoVan", nif)
    End Function

    Public Shared Function IsNIFDorbezo(nif As String) As Boolean
        Return NifNaDefinicao("NIFsDorbezo", nif)
    End Function

    Public Shared Function IsNIFEvretix(nif As String) As Boolean
        Return NifNaDefinicao("NIFsEvretix", nif)
    End Function

    Public Shared Function IsNIFExtDratefen(nif As String) As Boolean
        Return NifNaDefinicao("NIFsExtDratefen", nif)
    End Function

    Public Shared Function IsNIFGaldenix(nif As String) As Boolean
        Return NifNaDefinicao("NIFsGaldenix", nif)
    End Function

    Public Shared Function IsNIFLanriRex(nif As String) As Boolean
        Return NifNaDefinicao("NIFsLanriRex", nif)
    End Function

    Public Shared Function IsNIFLordeTix(nif As String) As Boolean
        Return NifNaDefinicao("NIFsLordeTix", nif)
    End Function

    Public Shared Function IsNIF_FendaTo(nif As String) As Boolean
        Return NifNaDefinicao("NIFsFendaTo", nif)
    End Function

    Public Shared Function IsNIF_GaldeTo(nif As String) As Boolean
        Return NifNaDefinicao("NIFsGaldeTo", nif)
    End Function

    Public Shared Function IsNIF_Calbetix(Optional nif As String = Nothing) As Boolean
        Return NifNaDefinicao("NIFsCalbetix", If(nif, NifSessao()))
    End Function

    Public Shared Function IsNIF_Zalrerio(Optional nif As String = Nothing) As Boolean
        Return NifNaDefinicao("NIFsZalrerio", If(nif, NifSessao()))
    End Function

    Public Shared Function IsNIF_EvvoRa(Optional nif As String = Nothing) As Boolean
        Return NifNaDefinicao("NIFsEvvoRa", If(nif, NifSessao()))
    End Function

    ''' <summary>
    ''' Schools that use the student's process number as client code (instead of the NIF): those in
    ''' the setting or those that set it in the access data.
    ''' </summary>
    Public Shared Function IsNIF_NumProcessoCodigoCliente(nif As String) As Boolean
        If NifNaDefinicao("NIFsNumProcessoCodigoCliente", nif) Then Return True
        If String.IsNullOrWhiteSpace(nif) OrElse nif <> NifSessao() Then Return False
        Dim acesso = TryCast(LeSessao("Faturacao_Session_DadosAcesso"), AcessoServico)
        Return acesso IsNot Nothing AndAlso acesso.UsarProcessoCodCliente
    End Function

    ''' <summary>
    ''' Schools outside Portugal do not communicate series to the AT.
    ''' </summary>
    Private Shared Function EscolaEstrangeira(nif As String) As Boolean
        Return IsNIFAngola(nif) OrElse IsNIFMocambique(nif) OrElse IsNIFSaoTome(nif)
    End Function

    ''' <summary>
    ''' Currency of the school's documents.
    ''' </summary>
    Public Shared Function GetMoeda(nif As String) As String
        If IsNIFAngola(nif) Then Return "Kz"
        If IsNIFMocambique(nif) Then Return "MT"
        If IsNIFSaoTome(nif) Then Return "Db"
        Return "€"
    End Function

    ''' <summary>
    ''' Caption of the field that identifies the client (NIF, NUIT or entity code).
    ''' </summary>
    Public Shared Function GetTxtEntidade(nif As String) As String
        If IsNIF_NumProcessoCodigoCliente(nif) Then Return "Cód. Entidade"
        If IsNIFMocambique(nif) Then Return "NUIT"
        Return "NIF"
    End Function

    ''' <summary>
    ''' True when the document type's series must be communicated to the AT (Portuguese schools,
    ''' tax documents). TipoDoc.None asks whether the school communicates series.
    ''' </summary>
    Public Shared Function ComunicaSerie(nif As String, tipo As TipoDoc) As Boolean
        If EscolaEstrangeira(nif) Then Return False
        Select Case tipo
            Case TipoDoc.AvisoCobranca, TipoDoc.NotaPagamento, TipoDoc.PedidoOrcamento,
                 TipoDoc.Prof, TipoDoc.SaldosIniciais, TipoDoc.Anular
                Return False
        End Select
        Return True
    End Function

    Public Shared Function DaNumCasasDecimaisArredProdutos(nif As String) As Integer
        Dim valor = ConfigurationManager.AppSettings("CasasDecimaisArredProdutos")
        Dim n As Integer
        If Integer.TryParse(valor, n) AndAlso n >= 0 Then Return n
        Return 2
    End Function

    Public Shared Function EscolaComProprioPrimavera(nif As String) As Boolean
        Return NifNaDefinicao("NIFsProprioPrimavera", nif)
    End Function

    Public Shared Function UsaQuantidadesNasNotasDeCredito(nif As String) As Boolean
        Return NifNaDefinicao("NIFsQuantidadesNotasCredito", nif)
    End Function

    Public Shared Function MostraContaPagamentoCliente(nif As String) As Boolean
        Return NifNaDefinicao("NIFsContaPagamentoCliente", nif)
    End Function

    Public Shared Function UsaAvisosFaturacao(nif As String) As Boolean
        Return NifNaDefinicao("NIFsAvisosFaturacao", nif)
    End Function

    Public Shared Function TemAcessoContasCaixa(nif As String) As Boolean
        Return NifNaDefinicao("NIFsContasCaixa", nif)
    End Function

    Public Shared Function TemAcessoNovaConfiguracaoDesconto(nif As String) As Boolean
        Return NifNaDefinicao("NIFsNovaConfiguracaoDesconto", nif)
    End Function

    ''' <summary>
    ''' Advance documents: schools in the setting or that turned on the use of advances.
    ''' </summary>
    Public Shared Function TemAcessoAdiantamentos(nif As String, acesso As AcessoServico) As Boolean
        If NifNaDefinicao("NIFsAdiantamentos", nif) Then Return True
        Return acesso IsNot Nothing AndAlso acesso.UsaDocsAdiantamentos
    End Function
#End Region

#Region "Permissões"
    ''' <summary>
    ''' True once permissions were set for some staff member (someone has at least one permission
    ''' granted; the service always returns one entry per feature).
    ''' </summary>
    Public Shared Function TemPermissoesConfiguradas() As Boolean
        Dim srv As New Global.Faturacao.Services.PermissoesService(GetCnnStrIdent(), CnnUtilizadores)
        Dim lista = srv.GetAllPessoalConfiguracoes()
        If lista Is Nothing Then Return False
        Return lista.Any(Function(f) f.Permissoes IsNot Nothing AndAlso f.Permissoes.Any(Function(p) p.Permite))
    End Function
#End Region

#Region "Documentos"
    ''' <summary>
    ''' Active series of the given receipt document type.
    ''' </summary>
    Public Shared Function GetSeriesRecibo(codTipoDoc As String) As List(Of SeriesDocs)
        Dim api As New Global.Faturacao.API.V1.AcessoAoServico(GetCnnStrIdent())
        Dim series = api.GetListaSeries()
        If series Is Nothing Then Return New List(Of SeriesDocs)
        Return series.FindAll(Function(s) s.TipoDoc = codTipoDoc AndAlso Not s.Inativa)
    End Function

    ''' <summary>
    ''' Payment methods that fit the document type's side: a credit document (side "C") that is not
    ''' a receipt or payment (e.g. a credit note paying the client back) does not accept cheques
    ''' (Tipo 1); receipts and other types, and types not configured, accept all.
    ''' </summary>
    Public Shared Function FiltraModosPorNatureza(lista As List(Of ModosPagamento), codTipoDoc As String, acesso As AcessoServico) As List(Of ModosPagamento)
        If lista Is Nothing Then Return New List(Of ModosPagamento)
        If acesso Is Nothing OrElse acesso.TipoDocs Is Nothing Then Return lista.ToList()
        Dim conf = acesso.TipoDocs.Find(Function(x) x.CodTipoDoc = codTipoDoc)
        If conf Is Nothing OrElse String.IsNullOrWhiteSpace(conf.Natureza) Then Return lista.ToList()
        If conf.Natureza.Trim().ToUpper() = "C" AndAlso Not conf.IsBanco(codTipoDoc) Then
            Return lista.FindAll(Function(m) m.Tipo <> 1)
        End If
        Return lista.ToList()
    End Function

    ''' <summary>
    ''' False when the bank account is required (school with cash accounts and the "require bank
    ''' account on the document" option) and none was chosen.
    ''' </summary>
    Public Shared Function ValidaContaBancariaPreenchida(nif As String, modoPag As String, contaVisivel As Boolean, contaEscolhida As Boolean) As Boolean
        If Not contaVisivel OrElse contaEscolhida Then Return True
        If String.IsNullOrWhiteSpace(modoPag) Then Return True
        If Not TemAcessoContasCaixa(nif) Then Return True
        Dim acesso = DadosAcesso()
        Return Not (acesso IsNot Nothing AndAlso acesso.ExigirContaBancariaNoDoc)
    End Function

    ''' <summary>
    ''' In schools that use the process number as client code, students without a NIF (or with an
    ''' anonymized one) are identified by the process number.
    ''' </summary>
    Public Shared Sub VerificaTrocaNIFPorNumProcesso(nifEscola As String, dcAlunos As Dictionary(Of Integer, DadosAluno))
        If dcAlunos Is Nothing Then Exit Sub
        If Not IsNIF_NumProcessoCodigoCliente(nifEscola) Then Exit Sub
        For Each aluno In dcAlunos.Values
            If aluno Is Nothing OrElse aluno.NumProcesso <= 0 Then Continue For
            aluno.Nif = aluno.NumProcesso.ToString()
        Next
    End Sub
#End Region

#Region "Descontos"
    Private Shared Function LeValor(txt As TextBox) As Decimal
        ' Read as the line screens read these boxes when saving: a number in the program's culture, otherwise 0.
        If txt Is Nothing OrElse Not IsNumeric(txt.Text) Then Return 0
        Return CDec(txt.Text)
    End Function

    ''' <summary>
    ''' Recalculates a line's discount from what the user typed in txtDesconto: an amount gives
    ''' the percentage (4 places); a percentage is copied as typed. The value is the undiscounted
    ''' value less that percentage (2 places). The boxes get the forms' own formats ("0.0000",
    ''' "0.00"), so a second run leaves their text unchanged.
    ''' </summary>
    Public Shared Sub CalculaDescontoAtualizaTextBox(txtValorSemDesconto As TextBox, txtDesconto As TextBox, txtDescontoPercent As TextBox, txtValor As TextBox, descontoEmValor As Boolean)
        Dim semDesconto = LeValor(txtValorSemDesconto)
        Dim percentagem As Decimal
        If descontoEmValor Then
            percentagem = If(semDesconto = 0, 0, Utils.Arredonda(LeValor(txtDesconto) * 100 / semDesconto, 4))
            txtDescontoPercent.Text = percentagem.ToString("0.0000")
        Else
            percentagem = LeValor(txtDesconto)
            txtDescontoPercent.Text = txtDesconto.Text
        End If
        txtValor.Text = Utils.Arredonda(semDesconto - Utils.Arredonda(semDesconto * percentagem / 100, 2), 2).ToString("0.00")
    End Sub
#End Region

End Class
