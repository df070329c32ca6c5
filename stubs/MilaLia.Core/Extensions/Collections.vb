' Replaces MilaLia.Core.Extensions.Collections of the MilaLia framework: safe dictionary reads and list extensions.
Imports System.Runtime.CompilerServices

Namespace MilaLia.Core.Extensions.Collections

    ''' <summary>Dictionary reads that do not throw when the key is missing.</summary>
    Public Module Dictionaries

        ''' <summary>The key's value, or the default value if the key is missing (or Nothing).</summary>
        <Extension>
        Public Function [Try](Of K, V)(dc As IDictionary(Of K, V), chave As K, Optional porOmissao As V = Nothing) As V
            If dc Is Nothing OrElse chave Is Nothing Then Return porOmissao
            Dim valor As V = Nothing
            If dc.TryGetValue(chave, valor) Then Return valor
            Return porOmissao
        End Function

    End Module

    Public Module Extensoes

        ''' <summary>True if the value equals any of the given ones.</summary>
        <Extension>
        Public Function IsIn(Of T)(valor As T, ParamArray lista() As T) As Boolean
            If lista Is Nothing Then Return False
            Return lista.Contains(valor)
        End Function

        ''' <summary>The distinct values of the given key, in order of appearance.</summary>
        <Extension>
        Public Function Distinct(Of T, K)(origem As IEnumerable(Of T), chave As Func(Of T, K)) As IEnumerable(Of K)
            If origem Is Nothing Then Return Enumerable.Empty(Of K)()
            Return Enumerable.Distinct(origem.Select(chave))
        End Function

    End Module

End Namespace
