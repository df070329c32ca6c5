Imports Faturacao.Web.Base
Imports Faturacao.DBASE.Models.Documentos
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.DBASE.Models.Configuracao
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports MilaLia.Core.WebGUI.Forms
Imports Faturacao.Web.Forms
Imports MilaLia.Core.Web.Attributes

Partial Public Class JRecebimentos
    Inherits MilaLia.Core.Web.FormBase

#Region "Variáveis"

    Public Delegate Sub ErroConcurrencialEventHandler()
    Public Delegate Sub GravouDadosEventHandler(LstResul As List(Of ResultadosFaturacao))
    Public Delegate Sub GravouReciboEventHandler()

#End Region

#Region "Recebimentos Adiantamentos"

    ''' <summary>
    ''' Returns an empty string on success and a message otherwise. The permission check uses the
    ''' _usaAdiantamentos field, not the parameter.
    ''' </summary>
    Private Function CriaDocumentoReciboAdiantamento(cliente As DadosCliente, dataDocumento As Date, tipoDocumento As String, serie As String, total As Double, modoPag As String, codIva As String, idUtilizador As String, temAcessoAdiantamentos As Boolean, utilizador As String, contaBancaria As String, idBanco As String) As String

        Dim msg As String = ""
        If cliente Is Nothing Then
            msg = "O Cliente não está definido"
            Return msg
        End If

        If Not _usaAdiantamentos Then
            msg = "Não tem permissões para fazer adiantamentos"
            Return msg
        End If

        If String.IsNullOrEmpty(tipoDocumento) Then
            msg = "Não está configurado o tipo de recibo de adiantamento"
            Return msg
        End If

        'Criar documento de Adiantamento
        Dim svDocsCC As New DocumentosPendentesCCService
        Dim LOG As New Faturacao.Logs.LogsService

        Try

            'Constituir as linhas do documento
            Dim listaLinhas As New List(Of LinhasDocumento)
            ' A single line for the whole amount. For example, a total of 25.5 gives "Adiantamento
            ' no valor 25.50", with the current culture's decimal separator.
            Dim lin = New LinhasDocumento("", "Adiantamento no valor " & total.ToString("0.00"), total, 0, 0, 1, True, total)
            lin.CodigoIva = codIva
            listaLinhas.Add(lin)

            'Criar o objeto PW
            Dim dadosPW As New Documento(cliente, listaLinhas)
            dadosPW.TipoDocumento = tipoDocumento
            ' A new GUID on each call. The pending record stores it to link back to this request.
            dadosPW.DocGuid = Guid.NewGuid().ToString()
            ' Agenda must be set before this call.
            dadosPW.AnoEconomico = Agenda.AnoLetivo.ToString
            dadosPW.DataDoc = dataDocumento

            'Contrui a chamada aos webservices
            Dim svDocsWs As New WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)

            dadosPW.ModoPag = modoPag
            dadosPW.ContaBanc = contaBancaria
            dadosPW.IdBanco = idBanco
            dadosPW.Serie = serie

            'Gera o documento de abono nas contas correntes
            Dim msgErro As String = ""

            'Trazer o Abono para as contas correntes
            Dim dadosDocGerado = svDocsWs.CriaDocumentoTesouraria(dadosPW, msgErro)
            If dadosDocGerado Is Nothing Then
                ' A failed creation is still added to the results list, with blank and zero
                ' fields, so the outcome shows the customer.
                ListaResultados.Add(New ResultadosFaturacao("", "", False, msgErro, cliente.Nome, cliente.Nif, "", "", "", 0, "", cliente.Nif, "", 0))
                ' msg stays empty when the service gives no message.
                If msgErro IsNot Nothing Then msg = msgErro
                Return msg
            End If

            'Gravar Documento na ABONOS_TESOURARIA 
            Dim objDoc As New DocumentoPendenteCC(0, dadosDocGerado.IDdoc, dadosDocGerado.Cliente.CodEntidade, cliente.Nome,
                                                  cliente.Nif, dadosDocGerado.TipoDocumento, dadosDocGerado.TipoDocExterno,
                                                  dadosDocGerado.Serie, dadosDocGerado.Numero, dadosDocGerado.DataDoc,
                                                  dadosDocGerado.DataVencimento, dadosDocGerado.TotalDocumento, dadosDocGerado.Anulado, dadosDocGerado.CAE,
                                                  dadosPW.DocGuid, dadosDocGerado.ModoPag, dadosDocGerado.CondicoesPag, dadosDocGerado.DataGravacao,
                                                  dadosDocGerado.DataAtualizacao, Agenda.ID)

            svDocsCC.SaveDocumento(objDoc, utilizador)

            ' These run after the pending record is saved. They overwrite dadosPW with the
            ' generated document's identity and external type, so the log records the issued
            ' document rather than the request.
            dadosPW.IDdoc = dadosDocGerado.IDdoc
            dadosPW.Numero = dadosDocGerado.Numero
            dadosPW.Serie = dadosDocGerado.Serie
            dadosPW.TipoDocumento = dadosDocGerado.TipoDocExterno

            LOG.GravaLogDocumento(dadosPW, idUtilizador, "JRecebimento ()=> CriaReciboAdiantamento", utilizador, DadosAcesso)

            ' Math.Abs makes the reported amount positive whatever sign the service returns.
            ListaResultados.Add(New ResultadosFaturacao("", "", True, msgErro, cliente.Nome, cliente.Nif, objDoc.GetDescricaoDoc,
                                                    dadosDocGerado.IDdoc, dadosDocGerado.TipoDocumento, dadosDocGerado.Numero, dadosDocGerado.Serie,
                                                    dadosDocGerado.Cliente.CodEntidade, dadosDocGerado.TipoDocExterno, Math.Abs(dadosDocGerado.TotalDocumento)))

        Catch ex As Exception

            ' Any exception returns its full text as the message and adds no entry to
            ' ListaResultados. If it happens after SaveDocumento, the pending record stays saved.
            msg = ex.ToString()
        Finally

        End Try

        Return msg
    End Function


#End Region

End Class
