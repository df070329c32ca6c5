' Replaces the SQL class of the MilaLia framework (MilaLia.Core.SQL): queries and commands on PostgreSQL through Npgsql.
Imports System.Configuration
Imports System.Data
Imports System.Text
Imports System.Text.RegularExpressions
Imports Npgsql

Namespace MilaLia.Core

    ''' <summary>
    ''' Database access: Q returns a DataTable, X executes. Parameters are @name, as in SQL Server. Text written
    ''' for SQL Server is translated (TraduzDialeto) before it goes to PostgreSQL.
    ''' </summary>
    Public NotInheritable Class SQL

        Private Sub New()
        End Sub

        ''' <summary>Empty parameter list.</summary>
        Public Shared ReadOnly Property EmptyParam As NpgsqlParameter()
            Get
                Return New NpgsqlParameter() {}
            End Get
        End Property

        ''' <summary>Parameter @name with the given value (Nothing becomes NULL).</summary>
        Public Shared Function Parameter(nome As String, valor As Object) As NpgsqlParameter
            Dim n = If(nome, "").TrimStart("@"c, ":"c)
            Return New NpgsqlParameter(n, If(valor, DBNull.Value))
        End Function

        ''' <summary>
        ''' Connection by name (or by the BdItem item): the connection string of that name in the configuration
        ''' file, or else the school's (IdentificacaoCnnStr).
        ''' </summary>
        Public Shared Function GetConnectionString(item As Object) As String
            Dim nome As String = If(item Is Nothing, "", item.ToString())
            Dim candidatos As New List(Of String) From {nome, nome & "CnnStr"}
            For Each c In candidatos
                If c = "" Then Continue For
                Dim cs = ConfigurationManager.ConnectionStrings(c)
                If cs IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(cs.ConnectionString) Then Return cs.ConnectionString
            Next
            Dim ident = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr")
            If ident Is Nothing Then Return ""
            Return ident.ConnectionString
        End Function

        ''' <summary>Query: returns the rows in a DataTable.</summary>
        Public Shared Function Q(cnnStr As String, sqlTexto As String, ParamArray parametros() As NpgsqlParameter) As DataTable
            Dim dt As New DataTable()
            Using cnn As New NpgsqlConnection(cnnStr)
                cnn.Open()
                Using cmd = CriaComando(cnn, sqlTexto, parametros)
                    Using rd = cmd.ExecuteReader()
                        dt.Load(rd)
                    End Using
                End Using
            End Using
            Return dt
        End Function

        ''' <summary>Runs a command with no result (INSERT, UPDATE, DELETE, CREATE ...).</summary>
        Public Shared Sub X(cnnStr As String, sqlTexto As String, ParamArray parametros() As NpgsqlParameter)
            Using cnn As New NpgsqlConnection(cnnStr)
                cnn.Open()
                Using cmd = CriaComando(cnn, sqlTexto, parametros)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Sub

        Private Shared Function CriaComando(cnn As NpgsqlConnection, sqlTexto As String, parametros() As NpgsqlParameter) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(TraduzDialeto(sqlTexto), cnn)
            If parametros IsNot Nothing Then
                For Each p In parametros
                    If p Is Nothing Then Continue For
                    ' The same parameter object cannot belong to two commands, so a copy always goes.
                    cmd.Parameters.Add(p.Clone())
                Next
            End If
            Return cmd
        End Function

#Region "Tradução do dialeto SQL Server"

        Private Shared ReadOnly RxDropSeExiste As New Regex(
            "IF\s+OBJECT_ID\s*\(\s*'(?:dbo\.)?([A-Za-z0-9_]+)'\s*,\s*'U'\s*\)\s+IS\s+NOT\s+NULL\s+BEGIN\s+DROP\s+TABLE\s+(?:dbo\.)?[A-Za-z0-9_]+\s*;?\s*END",
            RegexOptions.IgnoreCase)
        Private Shared ReadOnly RxTop As New Regex("^\s*SELECT\s+(DISTINCT\s+)?TOP\s*\(?\s*(\d+)\s*\)?\s+", RegexOptions.IgnoreCase)

        ''' <summary>
        ''' Translates the SQL Server parts the program's text uses: IF OBJECT_ID ... DROP TABLE, [names], dbo.,
        ''' ISNULL, GETDATE(), IDENTITY(1,1), WITH (NOLOCK), the comma before ) and SELECT TOP n. Quoted text stays as it is.
        ''' </summary>
        Friend Shared Function TraduzDialeto(sqlTexto As String) As String
            If String.IsNullOrEmpty(sqlTexto) Then Return sqlTexto
            Dim s = RxDropSeExiste.Replace(sqlTexto, "DROP TABLE IF EXISTS $1;")

            ' Only translate outside '...' literals
            Dim sb As New StringBuilder()
            Dim i = 0
            While i < s.Length
                Dim ini = s.IndexOf("'"c, i)
                If ini < 0 Then
                    sb.Append(TraduzTroco(s.Substring(i)))
                    Exit While
                End If
                sb.Append(TraduzTroco(s.Substring(i, ini - i)))
                Dim fim = ini + 1
                While fim < s.Length
                    If s(fim) = "'"c Then
                        If fim + 1 < s.Length AndAlso s(fim + 1) = "'"c Then
                            fim += 2
                            Continue While
                        End If
                        Exit While
                    End If
                    fim += 1
                End While
                fim = Math.Min(fim, s.Length - 1)
                sb.Append(s, ini, fim - ini + 1)
                i = fim + 1
            End While
            s = sb.ToString()

            Dim mTop = RxTop.Match(s)
            If mTop.Success AndAlso Not s.TrimEnd().TrimEnd(";"c).Contains(";") Then
                s = "SELECT " & mTop.Groups(1).Value & s.Substring(mTop.Length)
                s = s.TrimEnd().TrimEnd(";"c) & " LIMIT " & mTop.Groups(2).Value
            End If
            Return s
        End Function

        Private Shared Function TraduzTroco(t As String) As String
            If t = "" Then Return t
            t = Regex.Replace(t, "(?<![A-Za-z0-9_\]])\[([A-Za-z_][A-Za-z0-9_]*)\]", "$1")
            t = Regex.Replace(t, "\bdbo\.", "", RegexOptions.IgnoreCase)
            t = Regex.Replace(t, "\bISNULL\s*\(", "COALESCE(", RegexOptions.IgnoreCase)
            t = Regex.Replace(t, "\bGETDATE\s*\(\s*\)", "now()", RegexOptions.IgnoreCase)
            t = Regex.Replace(t, "\bIDENTITY\s*\(\s*1\s*,\s*1\s*\)", "GENERATED BY DEFAULT AS IDENTITY", RegexOptions.IgnoreCase)
            t = Regex.Replace(t, "\bWITH\s*\(\s*NOLOCK\s*\)", "", RegexOptions.IgnoreCase)
            ' SQL Server accepts a comma after the last column of CREATE TABLE
            t = Regex.Replace(t, ",(\s*\))", "$1")
            Return t
        End Function

#End Region

    End Class

End Namespace
