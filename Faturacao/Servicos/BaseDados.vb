' The product's back end (replaces the Faturacao library): database access for the business services.
' Runs SQL on PostgreSQL through the framework's SQL (MilaLia.Core.SQL), values always as parameters (@p0, @p1, ...).
Imports System.Data
Imports Npgsql

Namespace Servicos

    Friend Module BaseDados

        ''' <summary>Default connection (IdentificacaoCnnStr of the configuration file).</summary>
        Public Function CnnPorDefeito() As String
            Dim cs = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr")
            If cs Is Nothing Then Return "Host=127.0.0.1;Database=faturacao;Username=faturacao;Password=faturacao"
            Return cs.ConnectionString
        End Function

        Private Function Ligacao(cnn As String) As String
            If String.IsNullOrWhiteSpace(cnn) Then Return CnnPorDefeito()
            ' Only PostgreSQL connection strings are used. Anything else (e.g. a connection name) falls back to the default connection.
            If Not cnn.ToLower.Contains("host=") AndAlso Not cnn.ToLower.Contains("server=") Then Return CnnPorDefeito()
            Return cnn
        End Function

        ''' <summary>Parameters @p0, @p1, ... of the framework's SQL with the given values.</summary>
        Private Function Parametros(valores As Object()) As NpgsqlParameter()
            If valores Is Nothing Then Return MilaLia.Core.SQL.EmptyParam
            ' A String() passed alone arrives here as the parameter list itself. It is a single value (an array).
            If valores.GetType() IsNot GetType(Object()) Then valores = New Object() {valores}
            Dim ps(valores.Length - 1) As NpgsqlParameter
            For i = 0 To valores.Length - 1
                ps(i) = MilaLia.Core.SQL.Parameter("p" & i, valores(i))
            Next
            Return ps
        End Function

        ''' <summary>Query (MilaLia.Core.SQL.Q): returns the rows in a DataTable.</summary>
        Public Function Q(cnn As String, sql As String, ParamArray valores As Object()) As DataTable
            Return MilaLia.Core.SQL.Q(Ligacao(cnn), sql, Parametros(valores))
        End Function

        ''' <summary>Runs a command (MilaLia.Core.SQL.X).</summary>
        Public Sub X(cnn As String, sql As String, ParamArray valores As Object())
            MilaLia.Core.SQL.X(Ligacao(cnn), sql, Parametros(valores))
        End Sub

        ''' <summary>Returns the first value of the first row (Nothing if there is none).</summary>
        Public Function Escalar(cnn As String, sql As String, ParamArray valores As Object()) As Object
            Dim dt = Q(cnn, sql, valores)
            If dt.Rows.Count = 0 OrElse dt.Columns.Count = 0 OrElse dt.Rows(0).IsNull(0) Then Return Nothing
            Return dt.Rows(0)(0)
        End Function

        ''' <summary>Value of a column, with a default when it is null or missing.</summary>
        Public Function Val(Of T)(r As DataRow, coluna As String, porDefeito As T) As T
            If r Is Nothing OrElse Not r.Table.Columns.Contains(coluna) OrElse r.IsNull(coluna) Then Return porDefeito
            Try
                Return CType(Convert.ChangeType(r(coluna), GetType(T)), T)
            Catch
                Return porDefeito
            End Try
        End Function

        ''' <summary>Sets a property by name (ignored if the type lacks it), converting the value to the property's type.</summary>
        Public Sub Atribui(obj As Object, propriedade As String, valor As Object)
            If obj Is Nothing Then Exit Sub
            Dim p = obj.GetType().GetProperty(propriedade, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase)
            If p Is Nothing OrElse Not p.CanWrite Then Exit Sub
            Try
                If valor Is Nothing OrElse valor Is DBNull.Value Then
                    If Not p.PropertyType.IsValueType Then p.SetValue(obj, Nothing)
                    Exit Sub
                End If
                Dim alvo = If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType)
                If alvo.IsInstanceOfType(valor) Then
                    p.SetValue(obj, valor)
                ElseIf alvo.IsEnum Then
                    If TypeOf valor Is String Then
                        p.SetValue(obj, [Enum].Parse(alvo, CStr(valor), True))
                    Else
                        p.SetValue(obj, [Enum].ToObject(alvo, valor))
                    End If
                ElseIf alvo Is GetType(Object) Then
                    p.SetValue(obj, valor)
                Else
                    p.SetValue(obj, Convert.ChangeType(valor, alvo, Globalization.CultureInfo.InvariantCulture))
                End If
            Catch
                ' A value that does not convert to the property's type leaves the old value.
            End Try
        End Sub

        ''' <summary>Reads a property by name. Returns porDefeito if the type lacks it.</summary>
        Public Function Le(obj As Object, propriedade As String, Optional porDefeito As Object = Nothing) As Object
            If obj Is Nothing Then Return porDefeito
            Dim p = obj.GetType().GetProperty(propriedade, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase)
            If p Is Nothing OrElse Not p.CanRead Then Return porDefeito
            Dim v = p.GetValue(obj)
            If v Is Nothing Then Return porDefeito
            Return v
        End Function

        Public Function LeTexto(obj As Object, propriedade As String) As String
            Dim v = Le(obj, propriedade, "")
            Return If(v Is Nothing, "", v.ToString())
        End Function

        Public Function LeDecimal(obj As Object, propriedade As String) As Decimal
            Dim v = Le(obj, propriedade, 0D)
            Try
                Return Convert.ToDecimal(v)
            Catch
                Return 0D
            End Try
        End Function

        ''' <summary>Value from a dictionary, or the default if the key is missing.</summary>
        <System.Runtime.CompilerServices.Extension>
        Public Function ValorOu(Of TK, TV)(dic As Dictionary(Of TK, TV), chave As TK, porDefeito As TV) As TV
            If dic Is Nothing OrElse chave Is Nothing Then Return porDefeito
            Dim v As TV = Nothing
            If dic.TryGetValue(chave, v) Then Return v
            Return porDefeito
        End Function

        ''' <summary>Creates an object of the given type, with the parameterless constructor or else the one with fewest parameters (default values).</summary>
        Public Function NovoObjeto(tipo As Type) As Object
            Dim ctor = tipo.GetConstructor(Type.EmptyTypes)
            If ctor IsNot Nothing Then Return ctor.Invoke(Nothing)
            Dim ctores = tipo.GetConstructors().OrderBy(Function(c) c.GetParameters().Length).ToList()
            If ctores.Count = 0 Then Return Activator.CreateInstance(tipo)
            Dim ps = ctores(0).GetParameters()
            Dim args(ps.Length - 1) As Object
            For i = 0 To ps.Length - 1
                args(i) = If(ps(i).ParameterType.IsValueType, Activator.CreateInstance(ps(i).ParameterType), Nothing)
            Next
            Return ctores(0).Invoke(args)
        End Function

        Public Function Novo(Of T)() As T
            Return CType(NovoObjeto(GetType(T)), T)
        End Function

        ''' <summary>Creates a service of another part of the back end by its full type name (Nothing if it does not exist yet).
        ''' A (String) constructor gets the default connection.</summary>
        Public Function CriaServico(nomeTipo As String) As Object
            Dim t = GetType(BaseDados).Assembly.GetType(nomeTipo, False, True)
            If t Is Nothing Then Return Nothing
            If t.GetConstructor(Type.EmptyTypes) IsNot Nothing Then Return Activator.CreateInstance(t)
            If t.GetConstructor({GetType(String)}) IsNot Nothing Then Return Activator.CreateInstance(t, CnnPorDefeito())
            Return Nothing
        End Function

    End Module

End Namespace
