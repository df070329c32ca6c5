' Missing member of the DadosAluno class (read by the pending map of JMapaPendentes): the last
' school year the student was enrolled in (Nothing when unknown).
Partial Public Class DadosAluno

    Public Property UltimoAnoLetivoMatricula As Integer?

End Class
