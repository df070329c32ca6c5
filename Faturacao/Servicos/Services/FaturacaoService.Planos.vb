' The product's back end (replaces the Faturacao library): Faturacao.Services.FaturacaoService, plans of extra activities.
' When the plan linked to an extracurricular activity changes, the agendas with the old plan get the new plan
' (the old plan's invoiced lines stay; the lines not yet invoiced are replaced by the new plan's).
Imports Faturacao.Servicos

Namespace Services

    ''' <summary>Result of a run: whether it went well (Ok) and the message.</summary>
    Public Class ResultadoProcessamento
        Public Property Ok As Boolean
        Public Property Message As String = ""
    End Class

    Partial Public Class FaturacaoService

        ''' <summary>Applies the activities' plan changes (activity id -> activity with FkPlano and FkPlanoAntigo)
        ''' to the agendas that have the old plan.</summary>
        Public Function ProcessaAlteracaoPlanoAtividadeExtra(Alteracoes As IDictionary, Utilizador As String) As ResultadoProcessamento
            Dim res As New ResultadoProcessamento With {.Ok = True}
            If Alteracoes Is Nothing OrElse Alteracoes.Count = 0 Then Return res
            Dim agendas As Object = CriaServico("Faturacao.DBASE.Services.Agendas.AgendaService")
            If agendas Is Nothing Then Return New ResultadoProcessamento With {.Ok = False, .Message = "O serviço das agendas não está disponível"}
            Dim cnn = CnnPorDefeito()
            Dim acesso As Object = New API.V1.AcessoAoServico(cnn).Get(1)
            Dim erros As New List(Of String)
            Dim alteradas = 0
            For Each chave In Alteracoes.Keys
                Dim atividade = Alteracoes(chave)
                Dim novo = CInt(LeDecimal(atividade, "FkPlano"))
                Dim antigo = CInt(LeDecimal(atividade, "FkPlanoAntigo"))
                If antigo <= 0 OrElse antigo = novo Then Continue For
                For Each agenda In CType(agendas.GetAgendasComPlano(antigo), IEnumerable)
                    Try
                        agendas.DeletePlanoAgendaManterFaturas(agenda, antigo, Nothing, Utilizador)
                        If novo > 0 Then
                            agendas.AplicarPlano(novo, CInt(LeDecimal(agenda, "IdAluno")), LeDecimal(agenda, "AnoLetivo"), Date.Today, LeTexto(agenda, "NIF"),
                                                 False, True, cnn, Utilizador, acesso)
                        End If
                        alteradas += 1
                    Catch ex As Exception
                        erros.Add("Agenda " & LeTexto(agenda, "ID") & " (" & LeTexto(atividade, "DescricaoAtividade") & "): " & If(ex.InnerException, ex).Message)
                    End Try
                Next
            Next
            res.Ok = erros.Count = 0
            res.Message = If(res.Ok, alteradas & " agenda(s) alterada(s).", String.Join(Environment.NewLine, erros))
            Return res
        End Function

    End Class

End Namespace
