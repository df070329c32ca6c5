' Substitui MilaLia.Core.Extensions da framework MilaLia: extensões de texto, datas e coleções.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Namespace MilaLia.Core.Extensions

    Public Module Extensoes

        ''' <summary>Verdadeiro se o texto é Nothing ou vazio.</summary>
        <Extension>
        Public Function NullOrEmpty(texto As String) As Boolean
            Return String.IsNullOrEmpty(texto)
        End Function

        ''' <summary>Verdadeiro se o texto contém algum dos valores dados.</summary>
        <Extension>
        Public Function ContainsAny(texto As String, ParamArray valores() As String) As Boolean
            If texto Is Nothing OrElse valores Is Nothing Then Return False
            Return valores.Any(Function(v) v IsNot Nothing AndAlso texto.Contains(v))
        End Function

        ''' <summary>Texto pronto a ir entre plicas num SQL (as plicas são duplicadas).</summary>
        <Extension>
        Public Function EscapeToSql(texto As String) As String
            If texto Is Nothing Then Return ""
            Return texto.Replace("'", "''")
        End Function

        ''' <summary>Valores separados por vírgulas.</summary>
        <Extension>
        Public Function ToCsv(valores As IEnumerable(Of String)) As String
            If valores Is Nothing Then Return ""
            Return String.Join(",", valores.Where(Function(v) Not String.IsNullOrEmpty(v)))
        End Function

        ''' <summary>Data como dd/MM/yyyy (dia e mês com dois dígitos).</summary>
        <Extension>
        Public Function To_ddmmyyyy_ZeroPadded(data As Date) As String
            Return data.ToString("dd\/MM\/yyyy")
        End Function

        ''' <summary>Data e hora como dd/MM/yyyy HH:mm:ss.</summary>
        <Extension>
        Public Function To_ddmmyyyyhhmmss(data As Date) As String
            Return data.ToString("dd\/MM\/yyyy HH:mm:ss")
        End Function

        ''' <summary>String.Format com o texto como formato (a receção é Object para ceder à do ServiceStack.Text quando ambas estão importadas).</summary>
        <Extension>
        Public Function FormatWith(formato As Object, ParamArray args() As Object) As String
            Return String.Format(If(formato, "").ToString(), args)
        End Function

        ''' <summary>O texto do atributo Description do valor do enumerado; sem atributo, o nome do valor.</summary>
        <Extension>
        Public Function GetDescription(valor As [Enum]) As String
            If valor Is Nothing Then Return ""
            Dim campo = valor.GetType().GetField(valor.ToString())
            If campo IsNot Nothing Then
                Dim atr = CType(Attribute.GetCustomAttribute(campo, GetType(DescriptionAttribute)), DescriptionAttribute)
                If atr IsNot Nothing Then Return atr.Description
            End If
            Return valor.ToString()
        End Function

        ''' <summary>Dicionário em que, para chaves repetidas, fica o último valor.</summary>
        <Extension>
        Public Function ToDictionaryKeepLast(Of T, K, V)(origem As IEnumerable(Of T), chave As Func(Of T, K), valor As Func(Of T, V)) As Dictionary(Of K, V)
            Dim dc As New Dictionary(Of K, V)
            If origem Is Nothing Then Return dc
            For Each item In origem
                dc(chave(item)) = valor(item)
            Next
            Return dc
        End Function

    End Module

End Namespace
