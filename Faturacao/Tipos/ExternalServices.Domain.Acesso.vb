' Tipos de dados do programa: Faturacao.ExternalServices.Domain, parte da configuração de acesso ao serviço de faturação
' (AcessoServico com os tipos de documento, e-mails, séries, modos de pagamento, contas bancárias) e os enumerados dessa configuração.
' Só os membros que os ecrãs (src/) usam.
Imports System.Collections.Generic
Imports System.Linq
Imports Faturacao.ExternalServices

Namespace ExternalServices.Domain

    ''' <summary>Módulo da faturação a que pertence um tipo de documento.</summary>
    Public Enum ModuloFaturacao
        Nenhum = 0
        Venda = 1
        Vendas = 1
        Recibo = 2
        Escola = 3
    End Enum

    ''' <summary>Como se aplicam os descontos de alunos num ano letivo.</summary>
    Public Enum TipoDescontoAplicacao
        PorPlano = 0
        PorPlanoUnico = 1
        PorTabela = 2
        Tabela = 2
    End Enum

    ''' <summary>Perfil de acesso de um utilizador às entradas do programa.</summary>
    Public Enum TipoPerfilAcesso
        SemAcesso = 0
        AcessoTotal = 1
    End Enum

    ''' <summary>Funcionalidades com permissão por funcionário.</summary>
    Public Enum TipoFuncionalidade
        EmitirFa = 1
        AnularFa = 2
        AnularFac = 3
        EmitirNc = 4
        AnularNc = 5
        EmitirRc = 6
        AnularRc = 7
        AnularDocumento = 8
        NotasCredito = 9
        NotasDebito = 10
        FaturacaoNotasDeCredito = 11
        FaturacaoNotasEDeLancamento = 12
        FaturacaoVendas_AnularFatura = 13
        FaturacaoVendas_AnularRecibo = 14
        fac_notasDeLancamento = 15
        Consultas_Liquidacoes = 16
    End Enum

    ''' <summary>Agrupamento das refeições do SIGE na faturação: por tipo de refeição ou por escalão.</summary>
    Public Enum AgrupamentoRefeicoesSIGE
        TipoRefeicao = 0
        Escalao = 1
    End Enum

    ''' <summary>Títulos e descrições dos agrupamentos de refeições do SIGE.</summary>
    Public Module AgrupamentosRefeicoesSIGE

        Public ReadOnly Property GetDcAgrupamentos As Dictionary(Of AgrupamentoRefeicoesSIGE, String)
            Get
                Return New Dictionary(Of AgrupamentoRefeicoesSIGE, String) From {
                    {AgrupamentoRefeicoesSIGE.TipoRefeicao, "Por tipo de refeição"},
                    {AgrupamentoRefeicoesSIGE.Escalao, "Por escalão"}}
            End Get
        End Property

        Public Function GetTitulo(Agrupamento As AgrupamentoRefeicoesSIGE) As String
            If Agrupamento = AgrupamentoRefeicoesSIGE.Escalao Then Return "Escalão"
            Return "Tipo de refeição"
        End Function

        Public Function GetDescricao(Agrupamento As AgrupamentoRefeicoesSIGE) As String
            If Agrupamento = AgrupamentoRefeicoesSIGE.Escalao Then Return "escalão"
            Return "tipo de refeição"
        End Function

    End Module

    ''' <summary>Registos de acesso ao serviço (AcessoAoServico.Get(Tipo)).</summary>
    Public Class AcessosServicos
        Public Enum Tipo
            Tabelas = 1
        End Enum
    End Class

    ''' <summary>
    ''' Dados de acesso ao serviço de faturação da escola e a sua configuração: endereço e credenciais do serviço,
    ''' tipos de documento, e-mails, séries, pré-inscrições, pagamentos, SIGE.
    ''' </summary>
    Partial Public Class AcessoServico

        Public Property Id As Integer
        Public Property Nif As String = ""
        Public Property Secret As String = ""
        Public Property SecretAlt As String = ""
        Public Property WsUrl As String = ""
        Public Property UrlFaturar As String = ""
        Public Property UrlImprimir As String = ""
        Public Property Username As String = ""
        Public Property Password As String = ""
        Public Property UsaProdutosExternos As Boolean
        Public Property UsaFaturacaoPublica As Boolean
        Public Property EndPoint_Alunos As String = ""

        ' Tipos de documento
        Public Property TipoDocs As New List(Of ConfigTipoDoc)
        Public Property TipoDocsCC As New List(Of TipoDocNatureza)
        Public Property TipoConfEmail As New List(Of ConfigTipoDocEmail)
        Public Property TipoDocPorDefeito As String = ""
        Public Property OcultarTipoFAC_RGC As Boolean
        Public Property UsaDocsAdiantamentos As Boolean

        ' E-mail
        Public Property EmailEscola As String = ""
        Public Property EmailCopia As String = ""
        Public Property EmailLogin As String = ""
        Public Property EmailPass As String = ""
        Public Property EmailPorta As String = ""
        Public Property EmailSMTP As String = ""
        Public Property EmailSSL As Boolean
        Public Property EnviaEmailRespDoc As Boolean
        Public Property AssuntoAvisosFat As String = ""
        Public Property MsgAvisosFat As String = ""
        Public Property OutrasNotasAvisosFat As String = ""
        Public Property AssuntoContaCorrente As String = ""
        Public Property MsgEmailCC As String = ""
        Public Property AssuntoDocsPend As String = ""
        Public Property MsgEmaiDocsPend As String = ""
        Public Property AssuntoDocsRecib As String = ""
        Public Property MsgEmaiDocsRecib As String = ""
        Public Property AssuntoDocsVenda As String = ""
        Public Property MsgEmaiDocsVenda As String = ""

        ' Documentos
        Public Property MostraNumProcDocs As Boolean
        Public Property MostrarAnoTurmaDocs As Boolean
        Public Property NaoIncluirObsRespNoDoc As Boolean
        Public Property ExigirContaBancariaNoDoc As Boolean
        Public Property UsarProcessoCodCliente As Boolean
        Public Property GeraCobrancaDD As Boolean
        Public Property IBANdedicado As String = ""
        Public Property UtilizaIBANdedicado As Boolean

        ' Pré-inscrições
        Public Property UsaReferenciasPreInsc As Boolean
        Public Property TipoDocPreInsc As String = ""
        Public Property SeriePreInsc As String = ""
        Public Property ModoPagPreInsc As String = ""
        Public Property IdProdPreInsc As Integer

        ' Pagamentos (MB Way, IZIpay) e comunicação de séries à AT
        Public Property MBWayAtivo As Boolean
        Public Property MBwayKey As String = ""
        Public Property IZIativo As Boolean
        Public Property IZIappId As String = ""
        Public Property IZIappSecret As String = ""
        Public Property IZIentidade As String = ""
        Public Property IZIsubEntidade As String = ""
        Public Property ATserieUser As String = ""
        Public Property ATseriePass As String = ""

        ' SIGE (refeições)
        Public Property SIGE3Url As String = ""
        Public Property SincRefeiMarcadasSIGE As Boolean
        Public Property AgrupamentoRefeicoesSIGE As AgrupamentoRefeicoesSIGE

        ''' <summary>
        ''' Tipo de aplicação de descontos de cada ano letivo, guardado como texto "ano=valor;ano=valor"
        ''' (ver GetTipoDescAplicAnoLetivo / SetDescAplicAnoLetivo).
        ''' </summary>
        Public Property DescAplicAnosLetivos As String = ""

        Public Sub New()
        End Sub

        Public Sub New(Id As Integer, Nif As String, Secret As String, WsUrl As String, UsaProdutosExternos As Boolean, UsaFaturacaoPublica As Boolean)
            Me.Id = Id
            Me.Nif = Nif
            Me.Secret = Secret
            Me.WsUrl = WsUrl
            Me.UsaProdutosExternos = UsaProdutosExternos
            Me.UsaFaturacaoPublica = UsaFaturacaoPublica
        End Sub

#Region "Tipos de documento"

        ' Grupos de identidades de tipo de documento.
        Private Shared ReadOnly IdentFaturas As TipoDoc() = {TipoDoc.Fatura, TipoDoc.FaturaSimplificada}
        Private Shared ReadOnly IdentFaturasRecibo As TipoDoc() = {TipoDoc.FaturaRecibo, TipoDoc.FaturaRecibo_Credito}
        Private Shared ReadOnly IdentNotasCredito As TipoDoc() = {TipoDoc.NotaCredito, TipoDoc.NotaDeCreditoCTSIMP, TipoDoc.NotaCreditoRecibo}
        Private Shared ReadOnly IdentNotasDebito As TipoDoc() = {TipoDoc.NotaDebito}
        Private Shared ReadOnly IdentProformas As TipoDoc() = {TipoDoc.Prof, TipoDoc.PedidoOrcamento, TipoDoc.PedidoOrcamentoCVY}

        ''' <summary>Códigos dos tipos de documento configurados cuja identidade está na lista (sem lista: todos).</summary>
        Public Function GetTiposDocs(Optional Tipos As List(Of TipoDoc) = Nothing) As HashSet(Of String)
            Dim Res As New HashSet(Of String)
            For Each Cfg In TiposDocsOuVazio()
                If Tipos Is Nothing OrElse Tipos.Contains(Cfg.TipoIdent) Then Res.Add(Cfg.CodTipoDoc)
            Next
            Return Res
        End Function

        ''' <summary>Códigos dos tipos de documento de fatura (faturas e faturas simplificadas).</summary>
        Public Function GetTiposDocsFaturas() As HashSet(Of String)
            Return GetTiposDocs(IdentFaturas.ToList())
        End Function

        Public Function GetTiposDocsFaturasRecibo() As HashSet(Of String)
            Return GetTiposDocs(IdentFaturasRecibo.ToList())
        End Function

        Public Function GetTiposDocsNotaCredito() As HashSet(Of String)
            Return GetTiposDocs(IdentNotasCredito.ToList())
        End Function

        Public Function GetTiposDocsNotaDebito() As HashSet(Of String)
            Return GetTiposDocs(IdentNotasDebito.ToList())
        End Function

        Public Function GetTiposDocsProformas() As HashSet(Of String)
            Return GetTiposDocs(IdentProformas.ToList())
        End Function

        ''' <summary>Códigos dos tipos de documento de venda: faturas, faturas-recibo e notas de débito.</summary>
        Public Function GetTiposDocsVendas() As HashSet(Of String)
            Return GetTiposDocs(IdentFaturas.Concat(IdentFaturasRecibo).Concat(IdentNotasDebito).ToList())
        End Function

        ''' <summary>Tipos de documento configurados (código e descrição) cuja identidade está na lista.</summary>
        Public Function GetTiposDocsInfo(Tipos As List(Of TipoDoc)) As List(Of ConfigTipoDoc)
            Return TiposDocsOuVazio().FindAll(Function(x) Tipos Is Nothing OrElse Tipos.Contains(x.TipoIdent))
        End Function

        ''' <summary>Código do primeiro tipo de documento configurado com esta identidade (ativo de preferência); "" se não há.</summary>
        Public Function GetPrimeiroTipoDoc(Tipo As TipoDoc) As String
            Dim Lista = TiposDocsOuVazio().FindAll(Function(x) x.TipoIdent = Tipo)
            If Lista.Count = 0 Then Return ""
            Dim Ativo = Lista.Find(Function(x) x.Ativo)
            Return If(Ativo, Lista(0)).CodTipoDoc
        End Function

        Private Function TiposDocsOuVazio() As List(Of ConfigTipoDoc)
            If TipoDocs Is Nothing Then TipoDocs = New List(Of ConfigTipoDoc)
            Return TipoDocs
        End Function

        ' TipoDocumento dos tipos de venda: 1 = cobrável por débito direto, 2 = pagável por Multibanco, 0 = nenhum (o JDadosFaturar compara-o com 1 e 2).
        ''' <summary>
        ''' Tipos de documento de uma configuração nova: os tipos que o programa de faturação conhece,
        ''' com a identidade, o módulo e a natureza de cada um.
        ''' </summary>
        Public Shared Function TiposDocsPorDefeito() As List(Of ConfigTipoDoc)
            Return New List(Of ConfigTipoDoc) From {
                New ConfigTipoDoc("FA", "Fatura", "FA", "1", ModuloFaturacao.Venda, TipoDoc.Fatura, "D", True),
                New ConfigTipoDoc("FS", "Fatura Simplificada", "FS", "0", ModuloFaturacao.Venda, TipoDoc.FaturaSimplificada, "D", True),
                New ConfigTipoDoc("FR", "Fatura-Recibo", "FR", "2", ModuloFaturacao.Venda, TipoDoc.FaturaRecibo, "D", True),
                New ConfigTipoDoc("ND", "Nota de Débito", "ND", "0", ModuloFaturacao.Venda, TipoDoc.NotaDebito, "D", True),
                New ConfigTipoDoc("NC", "Nota de Crédito", "NC", "0", ModuloFaturacao.Venda, TipoDoc.NotaCredito, "C", True),
                New ConfigTipoDoc("FAD", "Fatura de Adiantamento", "FAD", "0", ModuloFaturacao.Venda, TipoDoc.Adiantamentos, "D", True),
                New ConfigTipoDoc("PF", "Pró-Forma", "PF", "PF", ModuloFaturacao.Escola, TipoDoc.Prof, "D", True),
                New ConfigTipoDoc("REC", "Recibo", "REC", "REC", ModuloFaturacao.Recibo, TipoDoc.Recibo, "C", True),
                New ConfigTipoDoc("RA", "Recibo de Adiantamento", "RA", "RA", ModuloFaturacao.Recibo, TipoDoc.RecibosAdiantamento, "C", True),
                New ConfigTipoDoc("NL", "Nota de Lançamento", "NL", "0", ModuloFaturacao.Venda, TipoDoc.Documentos_de_terceiros, "D", True)}
        End Function

        ''' <summary>Tipos de documento de conta corrente de uma configuração nova (pendentes lançados à mão), com a natureza de cada um.</summary>
        Public Shared Function TiposDocsCCPorDefeito() As List(Of TipoDocNatureza)
            Return New List(Of TipoDocNatureza) From {
                New TipoDocNatureza With {.Documento = "NL", .Descricao = "Nota de Lançamento", .TipoDocumento = "NL", .Natureza = "D"},
                New TipoDocNatureza With {.Documento = "ND", .Descricao = "Nota de Débito", .TipoDocumento = "ND", .Natureza = "D"},
                New TipoDocNatureza With {.Documento = "NC", .Descricao = "Nota de Crédito", .TipoDocumento = "NC", .Natureza = "C"}}
        End Function

#End Region

#Region "Descontos por ano letivo"

        Private Function LeDescAplic() As Dictionary(Of Integer, TipoDescontoAplicacao)
            Dim Dc As New Dictionary(Of Integer, TipoDescontoAplicacao)
            If String.IsNullOrEmpty(DescAplicAnosLetivos) Then Return Dc
            For Each Par In DescAplicAnosLetivos.Split(";"c)
                Dim Partes = Par.Split("="c)
                Dim Ano, Valor As Integer
                If Partes.Length = 2 AndAlso Integer.TryParse(Partes(0), Ano) AndAlso Integer.TryParse(Partes(1), Valor) Then
                    Dc(Ano) = CType(Valor, TipoDescontoAplicacao)
                End If
            Next
            Return Dc
        End Function

        ''' <summary>Tipo de aplicação de descontos do ano letivo (por defeito: por plano).</summary>
        Public Function GetTipoDescAplicAnoLetivo(AnoLetivo As Integer) As TipoDescontoAplicacao
            Dim Dc = LeDescAplic()
            If Dc.ContainsKey(AnoLetivo) Then Return Dc(AnoLetivo)
            Return TipoDescontoAplicacao.PorPlano
        End Function

        Public Sub SetDescAplicAnoLetivo(AnoLetivo As Integer, Tipo As TipoDescontoAplicacao)
            Dim Dc = LeDescAplic()
            Dc(AnoLetivo) = Tipo
            DescAplicAnosLetivos = String.Join(";", Dc.OrderBy(Function(x) x.Key).Select(Function(x) x.Key.ToString & "=" & CInt(x.Value).ToString))
        End Sub

#End Region

    End Class

    ''' <summary>Configuração de um tipo de documento da escola.</summary>
    Public Class ConfigTipoDoc
        ''' <summary>Código do tipo de documento (por exemplo "FA").</summary>
        Public Property CodTipoDoc As String = ""
        Public Property Descr As String = ""
        ''' <summary>Tipo (código mostrado nas listas da escola; vazio usa o código).</summary>
        Public Property Tipo As String = ""
        ''' <summary>Código do tipo no programa de faturação.</summary>
        Public Property TipoDocumento As String = ""
        Public Property Modulo As ModuloFaturacao
        Public Property TipoIdent As TipoDoc
        ''' <summary>"D" débito ou "C" crédito.</summary>
        Public Property Natureza As String = "D"
        Public Property Ativo As Boolean = True
        ''' <summary>Série usada por defeito neste tipo de documento.</summary>
        Public Property SeriePorDefeito As String = ""
        ''' <summary>Documentos deste tipo não entram na lista de vendas (são recibos).</summary>
        Public Property TipoDocRec As Boolean
        ' Definições dos mapas
        Public Property EscondeDadosEmpresaMapa As Boolean
        Public Property MostraDebitoMapa As Boolean
        Public Property MsgParaMapas As String = ""

        Public Sub New()
        End Sub

        Public Sub New(CodTipoDoc As String, Descr As String, Tipo As String, TipoDocumento As String, Modulo As ModuloFaturacao,
                       TipoIdent As TipoDoc, Natureza As String, Ativo As Boolean)
            Me.CodTipoDoc = CodTipoDoc
            Me.Descr = Descr
            Me.Tipo = Tipo
            Me.TipoDocumento = TipoDocumento
            Me.Modulo = Modulo
            Me.TipoIdent = TipoIdent
            Me.Natureza = Natureza
            Me.Ativo = Ativo
        End Sub

        ''' <summary>É o tipo de documento indicado e é uma fatura (fatura, simplificada ou fatura-recibo).</summary>
        Public Function IsFactura(Codigo As String) As Boolean
            Return CodTipoDoc = Codigo AndAlso
                (TipoIdent = TipoDoc.Fatura OrElse TipoIdent = TipoDoc.FaturaSimplificada OrElse
                 TipoIdent = TipoDoc.FaturaRecibo OrElse TipoIdent = TipoDoc.FaturaRecibo_Credito)
        End Function

        ''' <summary>É o tipo de documento indicado e movimenta dinheiro (recibos e pagamentos).</summary>
        Public Function IsBanco(Codigo As String) As Boolean
            Return CodTipoDoc = Codigo AndAlso
                (TipoIdent = TipoDoc.Recibo OrElse TipoIdent = TipoDoc.RecibosAdiantamento OrElse
                 TipoIdent = TipoDoc.RG OrElse TipoIdent = TipoDoc.FP OrElse TipoIdent = TipoDoc.ReciboSimplificado)
        End Function
    End Class

    ''' <summary>Assunto e mensagem do e-mail de envio de um tipo de documento.</summary>
    Public Class ConfigTipoDocEmail
        Public Property TipoDoc As TipoDoc
        Public Property Assunto As String = ""
        Public Property Mensagem As String = ""

        Public Sub New()
        End Sub

        Public Sub New(TipoDoc As TipoDoc, Assunto As String, Mensagem As String)
            Me.TipoDoc = TipoDoc
            Me.Assunto = Assunto
            Me.Mensagem = Mensagem
        End Sub
    End Class

    ''' <summary>Tipo de documento da conta corrente e a sua natureza ("D" débito, "C" crédito).</summary>
    Public Class TipoDocNatureza
        Public Property Documento As String = ""
        Public Property Descricao As String = ""
        Public Property TipoDocumento As String = ""
        Public Property Natureza As String = "D"
        Public Property Clientes As Boolean = True
        Public Property OutrosDevedores As Boolean
    End Class

    ''' <summary>Configurações gerais da faturação da escola.</summary>
    Public Class ConfiguracoesGerais
        Public Property ModoPagPorDefeito As String = ""
        Public Property LstIBANs As New List(Of InfoIban)
        ''' <summary>Conta bancária de cada modo de pagamento.</summary>
        Public Property MovsBanc As New List(Of MovimentoBancConta)
        ''' <summary>Faturas só podem ser anuladas no mês em que foram emitidas.</summary>
        Public Property PermitirAnularFASoNoMes As Boolean
        ''' <summary>Ordem dos modos de pagamento nas listas (códigos).</summary>
        Public Property OrdModoPag As New List(Of String)
        ''' <summary>Modos de pagamento que não aparecem nas listas (códigos).</summary>
        Public Property ModosPagOcultar As New List(Of String)
        ''' <summary>Casas decimais de arredondamento (Nothing: as do programa).</summary>
        Public Property DecArred As Integer?
    End Class

    ''' <summary>IBAN (e banco) mostrado nos documentos.</summary>
    Public Class InfoIban
        Public Property Iban As String = ""
        Public Property Banco As String = ""

        Public Sub New()
        End Sub

        Public Sub New(Iban As String, Banco As String)
            Me.Iban = Iban
            Me.Banco = Banco
        End Sub
    End Class

    ''' <summary>Conta bancária associada a um modo de pagamento (movimento).</summary>
    Public Class MovimentoBancConta
        Public Property CodMov As String = ""
        Public Property ContaBanc As String = ""
        Public Property CodTipoDoc As String = ""

        Public Sub New()
        End Sub

        Public Sub New(CodMov As String, ContaBanc As String)
            Me.CodMov = CodMov
            Me.ContaBanc = ContaBanc
        End Sub
    End Class

    ''' <summary>Modo de pagamento do programa de faturação.</summary>
    Public Class ModosPagamento
        Public Property CodMov As String = ""
        Public Property Desc As String = ""
        Public Property ContaBanc As String = ""
        ''' <summary>Tipo do modo (0 numerário/outros, 1 banco, 2 multibanco, ...).</summary>
        Public Property Tipo As Integer

        Public Sub New()
        End Sub

        Public Sub New(CodMov As String, Desc As String, ContaBanc As String)
            Me.CodMov = CodMov
            Me.Desc = Desc
            Me.ContaBanc = ContaBanc
        End Sub
    End Class

    ''' <summary>Conta bancária do programa de faturação (conta de um banco).</summary>
    Public Class ContasBancarias
        Public Property IdBanco As String = ""
        Public Property Conta As String = ""
        Public Property Descr As String = ""

        Private Const Separador As String = "|"

        ''' <summary>Identificador da conta para listas: banco e conta juntos ("banco|conta").</summary>
        Public Function GetId(Optional Acesso As AcessoServico = Nothing) As String
            Return IdBanco & Separador & Conta
        End Function

        Public Shared Function GetIdBancoFromHash(Hash As String) As String
            If String.IsNullOrEmpty(Hash) Then Return ""
            Dim i = Hash.IndexOf(Separador)
            Return If(i < 0, "", Hash.Substring(0, i))
        End Function

        Public Shared Function GetIdContaFromHash(Hash As String) As String
            If String.IsNullOrEmpty(Hash) Then Return ""
            Dim i = Hash.IndexOf(Separador)
            Return If(i < 0, Hash, Hash.Substring(i + 1))
        End Function
    End Class

    ''' <summary>Série de um tipo de documento, com o estado da comunicação à AT.</summary>
    Public Class SeriesDocs

        ''' <summary>Estado da comunicação da série à AT.</summary>
        Public Enum EstadoComunicacao
            NaoComunicada = 0
            Comunicada = 1
            Anulada = 2
            Finalizada = 3
            ComErro = 4
        End Enum

        Public Property IdExterno As String = ""
        Public Property TipoDoc As String = ""
        Public Property Serie As String = ""
        Public Property Descricao As String = ""
        Public Property DescricaoSerie As String = ""
        Public Property DescricaoFiscal As String = ""
        Public Property DataInicial As Date
        Public Property DataFinal As Date
        Public Property Inativa As Boolean
        Public Property CAEsugerido As String = ""
        Public Property Modulo As String = ""
        Public Property CodigoAT As String = ""
        Public Property EstadoCom As EstadoComunicacao
        Public Property RespostaComAT As String = ""

        Public Shared Function GetEstadosComunicacao() As Dictionary(Of EstadoComunicacao, String)
            Return New Dictionary(Of EstadoComunicacao, String) From {
                {EstadoComunicacao.NaoComunicada, "Não comunicada"},
                {EstadoComunicacao.Comunicada, "Comunicada"},
                {EstadoComunicacao.Anulada, "Anulada"},
                {EstadoComunicacao.Finalizada, "Finalizada"},
                {EstadoComunicacao.ComErro, "Com erro"}}
        End Function

        Public Function GetDescricaoEstadoComunicacao() As String
            Dim Dc = GetEstadosComunicacao()
            Return If(Dc.ContainsKey(EstadoCom), Dc(EstadoCom), "")
        End Function

        ''' <summary>Cópia da série (para a associar a um plano sem partilhar o objeto).</summary>
        Public Function Copia() As SeriesDocs
            Return DirectCast(Me.MemberwiseClone(), SeriesDocs)
        End Function
    End Class

    ''' <summary>Série a comunicar à AT.</summary>
    Public Class DocSerie
        Public Property IdExterno As String = ""
        Public Property TipoDoc As String = ""
        Public Property TipoDocInovar As String = ""
        Public Property Serie As String = ""
        Public Property DataInicio As Date
        Public Property Modulo As String = ""
    End Class

    ''' <summary>Data (e série) do último documento de um tipo.</summary>
    Public Class DataUltimoDocumento
        Public Property Serie As String = ""
        Public Property Data As String = ""
    End Class

End Namespace
