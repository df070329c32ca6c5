' Replaces the external (certified) invoicing program: access to the database where this replacement keeps its data.
Imports System.Configuration
Imports System.Globalization

Namespace ExternalServices.BdExterna

    ''' <summary>
    ''' Access to the external invoicing program's ws_* tables, through the framework's SQL (MilaLia.Core.SQL).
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

        ' Reading a row's values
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

        ''' <summary>Value of a setting of the external program (ws_config table).</summary>
        Friend Function Config(chave As String, Optional omissao As String = "") As String
            Dim dt = BdQ("SELECT valor FROM ws_config WHERE chave = @chave", Par("chave", chave))
            If dt.Rows.Count = 0 Then Return omissao
            Return LeS(dt.Rows(0), "valor")
        End Function

        Friend Sub GravaConfig(chave As String, valor As String)
            BdX("INSERT INTO ws_config (chave, valor) VALUES (@chave, @valor) ON CONFLICT (chave) DO UPDATE SET valor = EXCLUDED.valor",
              Par("chave", chave), Par("valor", If(valor, "")))
        End Sub

        ''' <summary>Value of an application setting (App.config), for the addresses of the external services.</summary>
        Friend Function Definicao(chave As String, Optional omissao As String = "") As String
            Dim v = ConfigurationManager.AppSettings(chave)
            If String.IsNullOrEmpty(v) Then Return omissao
            Return v
        End Function

        ''' <summary>Reads a member of an object of unknown type (access data comes from several places).</summary>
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
