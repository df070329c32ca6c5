' Replaces MilaLia.Core.Extensions of the MilaLia framework: text, date and collection extensions.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Namespace MilaLia.Core.Extensions

    Public Module Extensoes

        ''' <summary>True if the text is Nothing or empty.</summary>
        <Extension>
        Public Function NullOrEmpty(texto As String) As Boolean
            Return String.IsNullOrEmpty(texto)
        End Function

        ''' <summary>True if the text contains any of the given values.</summary>
        <Extension>
        Public Function ContainsAny(texto As String, ParamArray valores() As String) As Boolean
            If texto Is Nothing OrElse valores Is Nothing Then Return False
            Return valores.Any(Function(v) v IsNot Nothing AndAlso texto.Contains(v))
        End Function

        ''' <summary>Text ready to go between quotes in SQL (quotes are doubled).</summary>
        <Extension>
        Public Function EscapeToSql(texto As String) As String
            If texto Is Nothing Then Return ""
            Return texto.Replace("'", "''")
        End Function

        ''' <summary>Comma-separated values.</summary>
        <Extension>
        Public Function ToCsv(valores As IEnumerable(Of String)) As String
            If valores Is Nothing Then Return ""
            Return String.Join(",", valores.Where(Function(v) Not String.IsNullOrEmpty(v)))
        End Function

        ''' <summary>Date as dd/MM/yyyy (two-digit day and month).</summary>
        <Extension>
        Public Function To_ddmmyyyy_ZeroPadded(data As Date) As String
            Return data.ToString("dd\/MM\/yyyy")
        End Function

        ''' <summary>Date and time as dd/MM/yyyy HH:mm:ss.</summary>
        <Extension>
        Public Function To_ddmmyyyyhhmmss(data As Date) As String
            Return data.ToString("dd\/MM\/yyyy HH:mm:ss")
        End Function

        ''' <summary>String.Format with the text as format. The receiver is Object so that ServiceStack.Text's one wins when both are imported.</summary>
        <Extension>
        Public Function FormatWith(formato As Object, ParamArray args() As Object) As String
            Return String.Format(If(formato, "").ToString(), args)
        End Function

        ''' <summary>The text of the enum value's Description attribute, or the value's name if it has none.</summary>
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

        ''' <summary>Dictionary where a repeated key keeps the last value.</summary>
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
