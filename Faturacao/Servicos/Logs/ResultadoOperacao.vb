' Back end do produto (substitui a biblioteca Faturacao): Faturacao.Logs.ResultadoOperacao.
' Resultado de uma operação registada (sucesso e mensagem), p.ex. o envio de um aviso de faturação.
' (O FacLogService é o dos dados: Faturacao.DBASE.Services.Documentos.)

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
