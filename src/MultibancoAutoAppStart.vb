' Connects the automatic Multibanco payment feed to billing. Start attaches
' TratarPagamentosRecebidos to MultibancoAutoStart.PagamentosRecebidos and then calls Init, under
' a shared lock and behind the Iniciado check. Each received batch is handled only when service
' access record 1 exists, has a student end-point and uses pre-registration references. For each
' payment, the candidacy reference is marked as paid and the pre-registration is updated through
' FaturacaoService. The response message is then logged together with any resulting document.
Imports Faturacao.DBASE.Services
Imports Faturacao.DBASE.Services.Multibanco
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.Multibanco
Imports Faturacao.ExternalServices.Multibanco.IFThenpayAPIservice
Imports Faturacao.Services
Imports MilaLia.Core
Imports MilaLia.Core.Extensions
Public Class MultibancoAutoAppStart
    ''' <summary>
    ''' The lock makes the Iniciado check, the handler subscription and Init run as one step for
    ''' callers on different threads.
    ''' </summary>
    Private Shared ReadOnly _gate As New Object

    Public Shared Sub Start()
        SyncLock _gate
            If MultibancoAutoStart.Iniciado Then Exit Sub

            ' Handler for received payments...
            AddHandler MultibancoAutoStart.PagamentosRecebidos, AddressOf MultibancoAutoAppStart.TratarPagamentosRecebidos

            ' The handler is attached before Init, so a batch raised during Init already reaches
            ' TratarPagamentosRecebidos.
            MultibancoAutoStart.Init()

        End SyncLock
    End Sub
    ''' <summary>
    ''' Runs once per received batch. The connection string and access settings are read once per
    ''' batch. If access record 1 is Nothing, the whole batch is ignored, and an empty list does
    ''' nothing.
    ''' </summary>
    Public Shared Sub TratarPagamentosRecebidos(pagamentos As List(Of Pagamento))
        Dim faturacaoService As New FaturacaoService
        Dim connStr As String = SQL.GetConnectionString(MilaLia.Core.[Shared].BdItem.Faturacao)
        Dim acessoAoServicoAPI As New API.V1.AcessoAoServico(connStr)
        Dim acessoServico As Domain.AcessoServico = acessoAoServicoAPI.Get(1)

        If Not acessoServico Is Nothing Then
            ' Se não tiver end-point configurado não procede...
            Dim logPagamentoMBService As New LogPagamentoMBService

            ' Both conditions are required. Otherwise no payment in the batch is marked, updated
            ' or logged.
            If Not String.IsNullOrWhiteSpace(acessoServico.EndPoint_Alunos) AndAlso acessoServico.UsaReferenciasPreInsc Then
                For Each pagamento As Pagamento In pagamentos
                    Dim referenciaMBCandidaturaService As New ReferenciaMBCandidaturaService
                    ' The reference is marked as paid before the pre-registration update is
                    ' attempted. The "pagmtoAuto" origin tag matches the one written to the log.
                    referenciaMBCandidaturaService.MarcarComoPago(pagamento.Referencia, pagamento.DtHrPagamento, "pagmtoAuto")

                    Dim action As APIAlunosResponse(Of Documento) = faturacaoService.AtualizaPreInscricaoPaga(connStr, pagamento.Referencia)
                    ' The document id and summary stay empty unless the response has a Value with
                    ' a non-empty IDdoc.
                    Dim documentoId = ""
                    Dim documentoResumo = ""
                    If Not action Is Nothing AndAlso Not action.Value Is Nothing Then
                        If Not String.IsNullOrEmpty(action.Value.IDdoc) Then
                            documentoId = action.Value.IDdoc
                            ' Builds the summary from type, series and number. For example,
                            ' TipoDocumento "FR", Serie "2" and Numero 15 give "FR 2/15".
                            documentoResumo = $"{action.Value.TipoDocumento} {action.Value.Serie}/{action.Value.Numero}"
                        End If
                    End If
                    Dim message As String = ""
                    ' A missing response or a Nothing Message both become "", which suppresses the
                    ' log entry.
                    If Not action Is Nothing Then message = If(action.Message, "")

                    Try
                        ' Nothing is logged when there is no response or no message. A failed save
                        ' is traced and does not stop the loop, so the remaining payments are still processed.
                        If message <> "" Then logPagamentoMBService.Save(pagamento.Referencia, pagamento.DtHrPagamento, pagamento.Valor, message, "pagmtoAuto", documentoId, documentoResumo)
                    Catch ex As Exception
                        Trace.TraceError($"Falha ao gravar o log do pagamento MB da referência {pagamento.Referencia} (documento '{documentoId}', {documentoResumo}), já marcada como paga: {ex}")
                    End Try

                Next
            End If

        End If

    End Sub

End Class
