' Exposes one shared dictionary of DadosAluno entries keyed by string.
Imports Faturacao.ExternalServices.Domain

Public Class VariaveisGlobais

    Public Shared DicNifTurma As Dictionary(Of String, DadosAluno)
End Class
