' Membro em falta da classe DadosAluno (lido pelo mapa de pendentes de JMapaPendentes): o último
' ano letivo em que o aluno esteve matriculado (Nothing quando não é conhecido).
Partial Public Class DadosAluno

    Public Property UltimoAnoLetivoMatricula As Integer?

End Class
