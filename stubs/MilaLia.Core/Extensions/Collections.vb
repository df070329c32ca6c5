' Substitui MilaLia.Core.Extensions.Collections da framework MilaLia: leitura segura de dicionários e extensões de listas.
Imports System.Runtime.CompilerServices

Namespace MilaLia.Core.Extensions.Collections

    ''' <summary>Leitura de dicionários sem exceção quando a chave não existe.</summary>
    Public Module Dictionaries

        ''' <summary>O valor da chave, ou o valor por omissão se a chave não existe (ou é Nothing).</summary>
        <Extension>
        Public Function [Try](Of K, V)(dc As IDictionary(Of K, V), chave As K, Optional porOmissao As V = Nothing) As V
            If dc Is Nothing OrElse chave Is Nothing Then Return porOmissao
            Dim valor As V = Nothing
            If dc.TryGetValue(chave, valor) Then Return valor
            Return porOmissao
        End Function

    End Module

    Public Module Extensoes

        ''' <summary>Verdadeiro se o valor é igual a algum dos dados.</summary>
        <Extension>
        Public Function IsIn(Of T)(valor As T, ParamArray lista() As T) As Boolean
            If lista Is Nothing Then Return False
            Return lista.Contains(valor)
        End Function

        ''' <summary>Os valores distintos da chave dada, pela ordem em que aparecem.</summary>
        <Extension>
        Public Function Distinct(Of T, K)(origem As IEnumerable(Of T), chave As Func(Of T, K)) As IEnumerable(Of K)
            If origem Is Nothing Then Return Enumerable.Empty(Of K)()
            Return Enumerable.Distinct(origem.Select(chave))
        End Function

    End Module

End Namespace
