' The program's data types: Faturacao.Logs.Models (content of the log records: e-mails sent, invoicing notices, general logs).
' Only the members the screens (src/) use.
Imports System.Collections.Generic
Imports System.Linq

Namespace Logs.Models

    ''' <summary>Log with a model (the record's own data, stored as JSON).</summary>
    Public Class GenericLog(Of T)
        Public Property Data As Date
        Public Property FromMenu As String = ""
        Public Property IDUtilizador As String = ""
        Public Property Model As T
    End Class

    ''' <summary>Sending documents by e-mail (the log's model).</summary>
    Public Class EnvioDeEmail

        ''' <summary>Document sent.</summary>
        Public Class DocsEmail
            Public Property IDDoc As String = ""
            Public Property NumDoc As String = ""
        End Class

        Public Property Data As Date
        Public Property EmailPara As String = ""
        Public Property Estado As String = ""
        Public Property NIF As String = ""
        Public Property NomeCliente As String = ""
        Public Property Erro As String = ""
        Public Property IDUser As String = ""
        Public Property Documentos As New List(Of DocsEmail)

        ''' <summary>All the given documents are in this send.</summary>
        Public Function ExisteTodos(IdsDocs As HashSet(Of String)) As Boolean
            If IdsDocs Is Nothing OrElse IdsDocs.Count = 0 Then Return True
            If Documentos Is Nothing Then Return False
            Dim Enviados As New HashSet(Of String)(Documentos.Select(Function(x) x.IDDoc), StringComparer.OrdinalIgnoreCase)
            Return IdsDocs.All(Function(x) Enviados.Contains(x))
        End Function
    End Class

    ''' <summary>Invoicing notice e-mailed to a guardian (agenda lines notified).</summary>
    Public Class AvisosFaturacaoEmail
        Public Property CriadoEm As Date
        Public Property CriadoPor As String = ""
        Public Property FromMenu As String = ""
        Public Property Detalhes As String = ""
        Public Property IdAluno As Integer
        Public Property NumProcesso As String = ""
        Public Property NomeAluno As String = ""
        Public Property Responsavel As String = ""
        Public Property Email As String = ""
        Public Property IdsLinhaAg As New List(Of Integer)

        Public Function GetDescricaoParaLog() As String
            Return String.Format("Aviso de faturação enviado a {0} ({1}) do aluno {2} - proc. {3}", Responsavel, Email, NomeAluno, NumProcesso)
        End Function
    End Class

    ''' <summary>Record of the general log.</summary>
    Public Class LogGeral

        ''' <summary>Header of the record.</summary>
        Public Class InfoLog
            Public Property CreatedOn As Date
            Public Property CreatedBy As String = ""
            Public Property FromMenu As String = ""
            Public Property ActionDetailsDescription As String = ""
        End Class

        Public Property Log As New InfoLog
        Public Property DETALHESLOG As String = ""
    End Class

End Namespace
