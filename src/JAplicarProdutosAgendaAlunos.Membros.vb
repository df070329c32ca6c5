' Members of JAplicarProdutosAgendaAlunos that the screen calls and that were missing from src:
' filtering the student list by the periodicity chosen in the combo.

Partial Public Class JAplicarProdutosAgendaAlunos

    ''' <summary>
    ''' Periodicity chosen in the combo (0 = no filter), used by ComparaPeriodicidade.
    ''' </summary>
    Private Periodicidade As Integer

    ''' <summary>
    ''' Whether the agenda of the row's student has the chosen periodicity.
    ''' </summary>
    Private Function ComparaPeriodicidade(ByVal Item As DadosLista) As Boolean
        If Item Is Nothing OrElse Item.Agenda Is Nothing Then Return False
        Return Item.Agenda.Periodicidade = Periodicidade
    End Function

End Class
