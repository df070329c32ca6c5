' Tipos de dados do programa: Faturacao.ExternalServices.Domain.AcessoServico, parte que lê o registo de acesso gravado
' (através de API.V1.AcessoAoServico): e-mail da escola, séries.
Imports System.Collections.Generic

Namespace ExternalServices.Domain

    Partial Public Class AcessoServico

        ''' <summary>Registo de acesso da escola (id 1) gravado na base de dados indicada; Nothing se ainda não existe.</summary>
        Public Shared Function Carregar(CnnIdent As String) As AcessoServico
            Return New API.V1.AcessoAoServico(CnnIdent).Get(1)
        End Function

        ''' <summary>Séries dos tipos de documento do programa de faturação.</summary>
        Public Shared Function CarregarSeries(CnnIdent As String) As List(Of SeriesDocs)
            Return New API.V1.AcessoAoServico(CnnIdent).GetListaSeries()
        End Function

        ''' <summary>E-mail da escola guardado no registo de acesso ("" se não há).</summary>
        Public Shared Function GetMail(CnnIdent As String) As String
            Dim Acesso = Carregar(CnnIdent)
            If Acesso Is Nothing Then Return ""
            Return If(Acesso.EmailEscola, "")
        End Function

        ''' <summary>
        ''' Confirma o registo de acesso da escola: se ainda não existe, cria-o com os tipos de documento (e de conta corrente) por defeito;
        ''' se não tem e-mail e o programa da escola entregou um, guarda-o. Devolve o e-mail em uso.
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
