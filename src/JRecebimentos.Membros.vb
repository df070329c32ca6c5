' Members of JRecebimentos that the screen calls and that were missing from src: the session data the
' receipt creation task takes (DoCriarRecibo) and the rule for the lines that go to the list of open
' collection notices (pending current account documents).
Imports System.Web
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.DBASE.Models.Documentos

Partial Public Class JRecebimentos

    ' Receipt creation runs outside the web request (no session), so the session data the task takes
    ' are read when the screen opens.
    Private _IDSessao As String = ""
    Private _NumCasasDec As Integer = 2

    Private Sub JRecebimentos_LeDadosSessao(sender As Object, e As EventArgs) Handles MyBase.Load
        If HttpContext.Current IsNot Nothing AndAlso HttpContext.Current.Session IsNot Nothing Then _IDSessao = HttpContext.Current.Session.SessionID
        _NumCasasDec = ApplicationHelper.DaNumCasasDecimaisArredProdutos(SessionHelper.NIFEscola)
    End Sub

    ''' <summary>
    ''' Id of the web session of whoever creates the receipt ("" without a session).
    ''' </summary>
    Private ReadOnly Property IDSessao As String
        Get
            Return _IDSessao
        End Get
    End Property

    ''' <summary>
    ''' Decimal places the school rounds amounts to (the same as the total to settle).
    ''' </summary>
    Private ReadOnly Property NumCasasDec As Integer
        Get
            Return _NumCasasDec
        End Get
    End Property

    ''' <summary>
    ''' True when all the documents to pay are for the final consumer.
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
    ''' Work of the progress bar: takes the session and screen data read before the task starts
    ''' (session, decimal places, final consumer, access, general settings, school NIF) and creates
    ''' the receipt (and the advance receipt for any excess) with Executar.
    ''' </summary>
    Private Sub DoCriarRecibo(ByVal idSessao As String, ByVal numCasasDec As Integer, ByVal consumidorFinal As Boolean,
                              ByVal dadosAcesso As AcessoServico, ByVal confGeral As ExternalServices.Domain.ConfiguracoesGerais, ByVal nifEscola As String,
                              ByVal valorExcesso As Double, ByVal criaReciboAdiantamento As Boolean, ByVal tipoRAD As String,
                              ByVal numCheque As String, ByVal bancoCheque As String, ByVal idBanco As String, ByVal contaBancaria As String)
        Me.DadosAcesso = dadosAcesso
        Me._ConfGeral = confGeral
        ' The excess paid keeps the school's decimal places.
        Executar(Utils.Arredonda(valorExcesso, numCasasDec), criaReciboAdiantamento, tipoRAD, numCheque, bancoCheque, idBanco, contaBancaria)
    End Sub

    ''' <summary>
    ''' A receipt line goes to the list of open notices when it settles a collection notice (source
    ''' document type set up as a collection notice) with an amount received.
    ''' </summary>
    Private Function PodeEntrarListaAVConclusao(ByVal Linha As LinhaDocumentoDeLiquidacao) As Boolean
        If Linha Is Nothing OrElse Linha.ValorRecebido = 0 Then Return False
        Dim TiposAviso As HashSet(Of String) = DadosAcesso.GetTiposDocs(New List(Of Global.Faturacao.ExternalServices.TipoDoc) From {Global.Faturacao.ExternalServices.TipoDoc.AvisoCobranca})
        Return TiposAviso.Contains(Linha.TipoDocOrig)
    End Function

End Class
