' Missing member of the JResultadosRecibos class: prints the receipt chosen in the options dialog
' (sends the PDF to the user) and, if asked, e-mails it to each recipient.
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos

Partial Public Class JResultadosRecibos

    ''' <summary>
    ''' One PDF is produced and reused: it is sent to the user first, then attached to each e-mail.
    ''' </summary>
    Private Sub ConfirmouImprimir(IdDoc As String, TipoDoc As String, IdVia As Integer, EnviarEmail As Boolean, EmailDe As String, LstEmailPara As List(Of String),
                                  Assunto As String, Mensagem As String, PapelA5 As Boolean, ComLogotipo As Boolean, NIF As String)
        Dim recibo As New Recibos With {.Id = IdDoc, .TipoDoc = TipoDoc, .NifEntidade = NIF}
        Dim ws As New WsFaturacaoDocumentosV2(_dadosAcesso)
        Dim pdf() As Byte = ws.ImprimirRecibo(recibo, PapelA5, ComLogotipo, IdVia)
        ' With no PDF there is neither a download nor an e-mail.
        If pdf Is Nothing Then
            MyMsg.W("Erro ao imprimir recibo. Por favor aguarde uns segundos e tente novamente.")
            Exit Sub
        End If

        ' The description and client name come from LinhaEscolhida only when it is this same
        ' document; otherwise the type code and an empty name are used.
        Dim nomeDoc = If(LinhaEscolhida IsNot Nothing AndAlso LinhaEscolhida.IdDoc = IdDoc, LinhaEscolhida.GetDescricaoDoc(), TipoDoc)
        Dim nomeCliente = If(LinhaEscolhida IsNot Nothing AndAlso LinhaEscolhida.IdDoc = IdDoc, LinhaEscolhida.NomeEntidade, "")
        ' Spaces and slashes are removed from the description, so NIF "500" with "Recibo A/15"
        ' gives "500-ReciboA15.pdf".
        SendFile(pdf, NIF & "-" & nomeDoc.Replace(" ", "").Replace("/", "") & ".pdf", MilaLia.Core.Shared.DownloadContentType.Pdf)

        ' The download has already happened even when no e-mail is asked for.
        If Not EnviarEmail OrElse LstEmailPara Is Nothing Then Exit Sub
        For Each emailPara In LstEmailPara
            Try
                EnviaEmail(pdf, EmailDe, emailPara, Assunto, Mensagem, NIF, nomeCliente, nomeDoc, IdDoc, Utils.DaNomeUtilizador())
            Catch ex As Exception
                MyMsg.W("Erro ao enviar E-Mail: " & emailPara)
                ' The first failed send stops the loop, so later recipients are not tried.
                Exit For
            End Try
        Next
    End Sub

End Class
