' Substitui o programa de faturação externo (certificado): acesso à base de dados onde este substituto guarda os seus dados.
Imports System.Configuration
Imports System.Globalization

Namespace ExternalServices.BdExterna

    ''' <summary>
    ''' Acesso às tabelas ws_* do programa de faturação externo, através do SQL da framework (MilaLia.Core.SQL).
    ''' </summary>
    Friend Module BaseDadosExterna

        Friend Function Cnn() As String
            Dim cs = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr")
            If cs Is Nothing Then Return ""
            Return cs.ConnectionString
        End Function

        Friend Function BdQ(sql As String, ParamArray parametros() As Object) As DataTable
            Return MilaLia.Core.SQL.Q(Cnn(), sql, Converte(parametros))
        End Function

        Friend Sub BdX(sql As String, ParamArray parametros() As Object)
            MilaLia.Core.SQL.X(Cnn(), sql, Converte(parametros))
        End Sub

        Friend Function Par(nome As String, valor As Object) As Object
            If valor Is Nothing Then valor = DBNull.Value
            Return MilaLia.Core.SQL.Parameter(nome, valor)
        End Function

        Private Function Converte(parametros() As Object) As Npgsql.NpgsqlParameter()
            If parametros Is Nothing Then Return New Npgsql.NpgsqlParameter() {}
            Return parametros.Select(Function(x) CType(x, Npgsql.NpgsqlParameter)).ToArray()
        End Function

        ' Leitura dos valores de uma linha
        Friend Function LeS(r As DataRow, col As String) As String
            If r.IsNull(col) Then Return ""
            Return r(col).ToString()
        End Function

        Friend Function LeD(r As DataRow, col As String) As Decimal
            If r.IsNull(col) Then Return 0D
            Return Convert.ToDecimal(r(col))
        End Function

        Friend Function LeI(r As DataRow, col As String) As Integer
            If r.IsNull(col) Then Return 0
            Return Convert.ToInt32(r(col))
        End Function

        Friend Function LeB(r As DataRow, col As String) As Boolean
            If r.IsNull(col) Then Return False
            Return Convert.ToBoolean(r(col))
        End Function

        Friend Function LeDt(r As DataRow, col As String) As Date
            If r.IsNull(col) Then Return Date.MinValue
            Return Convert.ToDateTime(r(col))
        End Function

        Friend Function Arred(v As Decimal) As Decimal
            Return Math.Round(v, 2, MidpointRounding.AwayFromZero)
        End Function

        Friend Function NumTexto(v As Decimal) As String
            Return v.ToString("0.00", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Valor de uma configuração do programa externo (tabela ws_config).</summary>
        Friend Function Config(chave As String, Optional omissao As String = "") As String
            Dim dt = BdQ("SELECT valor FROM ws_config WHERE chave = @chave", Par("chave", chave))
            If dt.Rows.Count = 0 Then Return omissao
            Return LeS(dt.Rows(0), "valor")
        End Function

        Friend Sub GravaConfig(chave As String, valor As String)
            BdX("INSERT INTO ws_config (chave, valor) VALUES (@chave, @valor) ON CONFLICT (chave) DO UPDATE SET valor = EXCLUDED.valor",
              Par("chave", chave), Par("valor", If(valor, "")))
        End Sub

        ''' <summary>Valor de uma definição da aplicação (App.config), para os endereços dos serviços externos.</summary>
        Friend Function Definicao(chave As String, Optional omissao As String = "") As String
            Dim v = ConfigurationManager.AppSettings(chave)
            If String.IsNullOrEmpty(v) Then Return omissao
            Return v
        End Function

        ''' <summary>Lê um membro de um objeto sem conhecer o seu tipo (dados de acesso vindos de várias partes).</summary>
        Friend Function Membro(obj As Object, nome As String) As Object
            If obj Is Nothing Then Return Nothing
            Try
                Return CallByName(obj, nome, CallType.Get)
            Catch
                Return Nothing
            End Try
        End Function

    End Module

End Namespace
