' Membros de JRecebimentos que o ecrã chama e que faltavam no src: os dados da sessão que a tarefa
' de criação do recibo recebe (DoCriarRecibo) e o critério das linhas que passam à lista de
' avisos de cobrança por concluir (documentos pendentes de conta corrente).
Imports System.Web
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.DBASE.Models.Documentos

Partial Public Class JRecebimentos

    ' A criação do recibo corre fora do pedido web (sem sessão): os dados da sessão que a tarefa
    ' recebe são lidos quando o ecrã abre.
    Private _IDSessao As String = ""
    Private _NumCasasDec As Integer = 2

    Private Sub JRecebimentos_LeDadosSessao(sender As Object, e As EventArgs) Handles MyBase.Load
        If HttpContext.Current IsNot Nothing AndAlso HttpContext.Current.Session IsNot Nothing Then _IDSessao = HttpContext.Current.Session.SessionID
        _NumCasasDec = ApplicationHelper.DaNumCasasDecimaisArredProdutos(SessionHelper.NIFEscola)
    End Sub

    ''' <summary>
    ''' Identificador da sessão web de quem cria o recibo ("" sem sessão).
    ''' </summary>
    Private ReadOnly Property IDSessao As String
        Get
            Return _IDSessao
        End Get
    End Property

    ''' <summary>
    ''' Casas decimais com que a escola arredonda os valores (as mesmas do total a regularizar).
    ''' </summary>
    Private ReadOnly Property NumCasasDec As Integer
        Get
            Return _NumCasasDec
        End Get
    End Property

    ''' <summary>
    ''' Verdadeiro quando todos os documentos a pagar são de consumidor final.
    ''' </summary>
    Private ReadOnly Property bConsumidorFinal As Boolean
        Get
            If LstDoc Is Nothing OrElse LstDoc.Count = 0 Then Return False
            Return LstDoc.All(Function(d)
                                  Dim Nif As String = If(d.Cliente.Nif, "").Trim
                                  If Nif = "999999990" Then Return True
                                  Return DcNifs.ContainsKey(Nif) AndAlso DcNifs(Nif).ConsumidorFinal
                              End Function)
        End Get
    End Property

    ''' <summary>
    ''' Trabalho da barra de progresso: recebe os dados da sessão e do ecrã lidos antes de a
    ''' tarefa arrancar (sessão, casas decimais, consumidor final, acesso, configuração geral,
    ''' NIF da escola) e cria o recibo (e o recibo de adiantamento do excesso) com Executar.
    ''' </summary>
    Private Sub DoCriarRecibo(ByVal idSessao As String, ByVal numCasasDec As Integer, ByVal consumidorFinal As Boolean,
                              ByVal dadosAcesso As AcessoServico, ByVal confGeral As ExternalServices.Domain.ConfiguracoesGerais, ByVal nifEscola As String,
                              ByVal valorExcesso As Double, ByVal criaReciboAdiantamento As Boolean, ByVal tipoRAD As String,
                              ByVal numCheque As String, ByVal bancoCheque As String, ByVal idBanco As String, ByVal contaBancaria As String)
        Me.DadosAcesso = dadosAcesso
        Me._ConfGeral = confGeral
        ' O excesso entregue fica com as casas decimais da escola.
        Executar(Utils.Arredonda(valorExcesso, numCasasDec), criaReciboAdiantamento, tipoRAD, numCheque, bancoCheque, idBanco, contaBancaria)
    End Sub

    ''' <summary>
    ''' Uma linha do recibo entra na lista de avisos por concluir quando liquida um aviso de
    ''' cobrança (tipo de documento de origem configurado como aviso de cobrança) com valor recebido.
    ''' </summary>
    Private Function PodeEntrarListaAVConclusao(ByVal Linha As LinhaDocumentoDeLiquidacao) As Boolean
        If Linha Is Nothing OrElse Linha.ValorRecebido = 0 Then Return False
        Dim TiposAviso As HashSet(Of String) = DadosAcesso.GetTiposDocs(New List(Of Global.Faturacao.ExternalServices.TipoDoc) From {Global.Faturacao.ExternalServices.TipoDoc.AvisoCobranca})
        Return TiposAviso.Contains(Linha.TipoDocOrig)
    End Function

End Class
