' Membros de JAplicarProdutosAgendaAlunos que o ecrã chama e que faltavam no src:
' o filtro da lista de alunos pela periodicidade escolhida no combo.

Partial Public Class JAplicarProdutosAgendaAlunos

    ''' <summary>
    ''' Periodicidade escolhida no combo (0 = sem filtro); usada por ComparaPeriodicidade.
    ''' </summary>
    Private Periodicidade As Integer

    ''' <summary>
    ''' Indica se a agenda do aluno da linha tem a periodicidade escolhida.
    ''' </summary>
    Private Function ComparaPeriodicidade(ByVal Item As DadosLista) As Boolean
        If Item Is Nothing OrElse Item.Agenda Is Nothing Then Return False
        Return Item.Agenda.Periodicidade = Periodicidade
    End Function

End Class
