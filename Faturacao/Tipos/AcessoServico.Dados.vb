' The program's data types: Faturacao.ExternalServices.Domain.AcessoServico, the part that reads the saved access record
' (through API.V1.AcessoAoServico): the school's e-mail, series.
Imports System.Collections.Generic

Namespace ExternalServices.Domain

    Partial Public Class AcessoServico

        ''' <summary>The school's access record (id 1) saved in the given database; Nothing if it does not exist yet.</summary>
        Public Shared Function Carregar(CnnIdent As String) As AcessoServico
            Return New API.V1.AcessoAoServico(CnnIdent).Get(1)
        End Function

        ''' <summary>Series of the invoicing program's document types.</summary>
        Public Shared Function CarregarSeries(CnnIdent As String) As List(Of SeriesDocs)
            Return New API.V1.AcessoAoServico(CnnIdent).GetListaSeries()
        End Function

        ''' <summary>The school's e-mail kept in the access record ("" if none).</summary>
        Public Shared Function GetMail(CnnIdent As String) As String
            Dim Acesso = Carregar(CnnIdent)
            If Acesso Is Nothing Then Return ""
            Return If(Acesso.EmailEscola, "")
        End Function

        ''' <summary>
        ''' Makes sure the school's access record exists: if missing, creates it with the default document (and current-account) types.
        ''' If it has no e-mail and the school's program handed one over, saves it. Returns the e-mail in use.
        ''' </summary>
        Public Shared Function CheckMail(CnnIdent As String, EmailEscola As String) As String
            Dim Api As New API.V1.AcessoAoServico(CnnIdent)
            Dim Acesso = Api.Get(1)
            Dim Novo As Boolean = Acesso Is Nothing
            If Novo Then Acesso = New AcessoServico With {.Id = 1, .TipoDocs = TiposDocsPorDefeito(), .TipoDocsCC = TiposDocsCCPorDefeito()}
            Dim Atual As String = If(Acesso.EmailEscola, "")
            If String.IsNullOrWhiteSpace(Atual) AndAlso Not String.IsNullOrWhiteSpace(EmailEscola) Then
                Acesso.EmailEscola = EmailEscola.Trim()
                Api.Save(Acesso)
            ElseIf Novo Then
                Api.Save(Acesso)
            End If
            Return If(Acesso.EmailEscola, "")
        End Function

    End Class

End Namespace
