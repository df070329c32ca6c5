' Back end do produto (substitui a biblioteca Faturacao): acesso à base de dados dos serviços de negócio.
' Corre o SQL em PostgreSQL pelo SQL da framework (MilaLia.Core.SQL), com os valores sempre como parâmetros (@p0, @p1, ...).
Imports System.Data
Imports Npgsql

Namespace Servicos

    Friend Module BaseDados

        ''' <summary>Ligação por defeito (IdentificacaoCnnStr do ficheiro de configuração).</summary>
        Public Function CnnPorDefeito() As String
            Dim cs = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr")
            If cs Is Nothing Then Return "Host=127.0.0.1;Database=faturacao;Username=faturacao;Password=faturacao"
            Return cs.ConnectionString
        End Function

        Private Function Ligacao(cnn As String) As String
            If String.IsNullOrWhiteSpace(cnn) Then Return CnnPorDefeito()
            ' Só as cadeias do PostgreSQL servem; outra coisa (p.ex. o nome de uma ligação) leva à ligação por defeito.
            If Not cnn.ToLower.Contains("host=") AndAlso Not cnn.ToLower.Contains("server=") Then Return CnnPorDefeito()
            Return cnn
        End Function

        ''' <summary>Parâmetros @p0, @p1, ... do SQL da framework com os valores dados.</summary>
        Private Function Parametros(valores As Object()) As NpgsqlParameter()
            If valores Is Nothing Then Return MilaLia.Core.SQL.EmptyParam
            ' Um String() passado sozinho chega aqui como a própria lista de parâmetros: é um só valor (um array).
            If valores.GetType() IsNot GetType(Object()) Then valores = New Object() {valores}
            Dim ps(valores.Length - 1) As NpgsqlParameter
            For i = 0 To valores.Length - 1
                ps(i) = MilaLia.Core.SQL.Parameter("p" & i, valores(i))
            Next
            Return ps
        End Function

        ''' <summary>Consulta (MilaLia.Core.SQL.Q): devolve as linhas numa DataTable.</summary>
        Public Function Q(cnn As String, sql As String, ParamArray valores As Object()) As DataTable
            Return MilaLia.Core.SQL.Q(Ligacao(cnn), sql, Parametros(valores))
        End Function

        ''' <summary>Executa um comando (MilaLia.Core.SQL.X).</summary>
        Public Sub X(cnn As String, sql As String, ParamArray valores As Object())
            MilaLia.Core.SQL.X(Ligacao(cnn), sql, Parametros(valores))
        End Sub

        ''' <summary>Devolve o primeiro valor da primeira linha (Nothing se não houver).</summary>
        Public Function Escalar(cnn As String, sql As String, ParamArray valores As Object()) As Object
            Dim dt = Q(cnn, sql, valores)
            If dt.Rows.Count = 0 OrElse dt.Columns.Count = 0 OrElse dt.Rows(0).IsNull(0) Then Return Nothing
            Return dt.Rows(0)(0)
        End Function

        ''' <summary>Valor de uma coluna com valor por defeito quando é nula ou não existe.</summary>
        Public Function Val(Of T)(r As DataRow, coluna As String, porDefeito As T) As T
            If r Is Nothing OrElse Not r.Table.Columns.Contains(coluna) OrElse r.IsNull(coluna) Then Return porDefeito
            Try
                Return CType(Convert.ChangeType(r(coluna), GetType(T)), T)
            Catch
                Return porDefeito
            End Try
        End Function

        ''' <summary>Atribui uma propriedade por nome (ignora se o tipo não a tiver); converte o valor ao tipo da propriedade.</summary>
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
                ' Valor que não converte para o tipo da propriedade: fica o valor que tinha.
            End Try
        End Sub

        ''' <summary>Lê uma propriedade por nome; devolve porDefeito se o tipo não a tiver.</summary>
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

        ''' <summary>Valor de um dicionário, ou o valor por defeito se a chave não existir.</summary>
        <System.Runtime.CompilerServices.Extension>
        Public Function ValorOu(Of TK, TV)(dic As Dictionary(Of TK, TV), chave As TK, porDefeito As TV) As TV
            If dic Is Nothing OrElse chave Is Nothing Then Return porDefeito
            Dim v As TV = Nothing
            If dic.TryGetValue(chave, v) Then Return v
            Return porDefeito
        End Function

        ''' <summary>Cria um objeto do tipo indicado: com o construtor sem parâmetros ou, não havendo, com o de menos parâmetros (valores por defeito).</summary>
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

        ''' <summary>Cria um serviço de outra parte do back end pelo nome completo do tipo (Nothing se ainda não existir);
        ''' com construtor (String) recebe a ligação por defeito.</summary>
        Public Function CriaServico(nomeTipo As String) As Object
            Dim t = GetType(BaseDados).Assembly.GetType(nomeTipo, False, True)
            If t Is Nothing Then Return Nothing
            If t.GetConstructor(Type.EmptyTypes) IsNot Nothing Then Return Activator.CreateInstance(t)
            If t.GetConstructor({GetType(String)}) IsNot Nothing Then Return Activator.CreateInstance(t, CnnPorDefeito())
            Return Nothing
        End Function

    End Module

End Namespace
