' The product's back end (replaces the Faturacao library): Faturacao.Logs.ResultadoOperacao.
' Result of a logged operation (success and message), e.g. sending an invoicing notice.
' (FacLogService is the data one: Faturacao.DBASE.Services.Documentos.)

Namespace Logs

    Public Class ResultadoOperacao

        Public Property Sucesso As Boolean
        Public Property Mensagem As String

        Public Sub New(sucesso As Boolean, mensagem As String)
            Me.Sucesso = sucesso
            Me.Mensagem = mensagem
        End Sub

    End Class

End Namespace
