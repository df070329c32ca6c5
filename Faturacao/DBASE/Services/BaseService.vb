' Data services of the invoicing (Faturacao.DBASE): the shared connection and table access on PostgreSQL.
' Data is read and written through the framework's SQL (MilaLia.Core.SQL), always with parameters.
Imports System.Collections.Generic
Imports System.Configuration
Imports System.Data
Imports System.Linq
Imports System.Reflection
Imports MilaLia.Core
Imports ServiceStack.Text

Namespace DBASE

    ''' <summary>
    ''' Connection used by the services built without arguments (New AgendaService, ...).
    ''' The menus call CheckConnection with the school's connection when they open.
    ''' </summary>
    Public Module BaseService

        ''' <summary>
        ''' Connection string kept by CheckConnection or filled lazily by CnnStr; services that pass
        ''' an empty connection to Bd end up using it.
        ''' </summary>
        Private _cnnStr As String

        ''' <summary>Keeps the connection and checks that the database answers.</summary>
        Public Sub CheckConnection(cnnStr As String)
            If String.IsNullOrEmpty(cnnStr) Then Throw New ArgumentException("Ligação à base de dados não definida.")
            ' The string is stored before the test query runs, so it stays stored even if the
            ' SELECT 1 that follows throws.
            _cnnStr = cnnStr
            ' The result is discarded; the call only makes an unreachable or invalid connection
            ' surface as an exception from the query.
            Bd.Q(cnnStr, "SELECT 1")
        End Sub

        ''' <summary>Current connection. Without CheckConnection, the configuration's IdentificacaoCnnStr is used.</summary>
        Public Function CnnStr() As String
            ' The configured value is cached in _cnnStr, so the configuration is read at most
            ' once; if IdentificacaoCnnStr is absent, Nothing is returned and later calls look
            ' again.
            If String.IsNullOrEmpty(_cnnStr) Then
                Dim cs = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr")
                If cs IsNot Nothing Then _cnnStr = cs.ConnectionString
            End If
            Return _cnnStr
        End Function

    End Module

    ''' <summary>
    ''' Table access: queries with parameters (name, value pairs), and records stored as
    ''' search columns plus the whole object as JSON (column dados).
    ''' </summary>
    Friend Module Bd

        ''' <summary>
        ''' Turns the flat name, value list into pairs; with an odd count the last name is ignored,
        ''' e.g. three items give only the pair at index 0 and 1.
        ''' </summary>
        Private Function Parametros(pares() As Object) As List(Of KeyValuePair(Of String, Object))
            Dim lista As New List(Of KeyValuePair(Of String, Object))
            If pares Is Nothing Then Return lista
            For i As Integer = 0 To pares.Length - 2 Step 2
                Dim v As Object = pares(i + 1)
                ' Nothing becomes DBNull.Value so the parameter is sent as SQL NULL.
                If v Is Nothing Then v = DBNull.Value
                ' Lists and hash sets of Integer or String are passed on as arrays; other
                ' collection types pass through unchanged.
                If TypeOf v Is List(Of Integer) Then v = DirectCast(v, List(Of Integer)).ToArray()
                If TypeOf v Is List(Of String) Then v = DirectCast(v, List(Of String)).ToArray()
                If TypeOf v Is HashSet(Of Integer) Then v = DirectCast(v, HashSet(Of Integer)).ToArray()
                If TypeOf v Is HashSet(Of String) Then v = DirectCast(v, HashSet(Of String)).ToArray()
                lista.Add(New KeyValuePair(Of String, Object)(CStr(pares(i)), v))
            Next
            Return lista
        End Function

        ''' <summary>Query. pares = "name", value, "name2", value2, ...</summary>
        Public Function Q(cnn As String, sql As String, ParamArray pares() As Object) As DataTable
            ' A service built before its caller knew the connection (cnn still "") reads it now.
            If String.IsNullOrEmpty(cnn) Then cnn = CnnStr()
            Dim lista = Parametros(pares)
            ' With no pairs, EmptyParam is passed instead of an empty parameter array.
            If lista.Count = 0 Then Return MilaLia.Core.SQL.Q(cnn, sql, MilaLia.Core.SQL.EmptyParam)
            Dim ps = lista.Select(Function(kv) MilaLia.Core.SQL.Parameter(kv.Key, kv.Value)).ToArray()
            Return MilaLia.Core.SQL.Q(cnn, sql, ps)
        End Function

        ''' <summary>Runs with no result. pares = "name", value, ...</summary>
        Public Sub X(cnn As String, sql As String, ParamArray pares() As Object)
            If String.IsNullOrEmpty(cnn) Then cnn = CnnStr()
            Dim lista = Parametros(pares)
            If lista.Count = 0 Then
                MilaLia.Core.SQL.X(cnn, sql, MilaLia.Core.SQL.EmptyParam)
                Exit Sub
            End If
            Dim ps = lista.Select(Function(kv) MilaLia.Core.SQL.Parameter(kv.Key, kv.Value)).ToArray()
            MilaLia.Core.SQL.X(cnn, sql, ps)
        End Sub

        ''' <summary>
        ''' Returns only the first column of the first row, or Nothing when there are no rows or
        ''' that value is NULL.
        ''' </summary>
        Public Function Escalar(cnn As String, sql As String, ParamArray pares() As Object) As Object
            Dim dt = Q(cnn, sql, pares)
            If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return Nothing
            Return dt.Rows(0)(0)
        End Function

        ''' <summary>
        ''' True when the query yields at least one row, whatever its contents.
        ''' </summary>
        Public Function Existe(cnn As String, sql As String, ParamArray pares() As Object) As Boolean
            Return Q(cnn, sql, pares).Rows.Count > 0
        End Function

        Public Function Texto(r As DataRow, coluna As String) As String
            ' A missing column or a NULL both read as "", so callers cannot tell them apart; a
            ' non-string value goes through CStr.
            If Not r.Table.Columns.Contains(coluna) OrElse IsDBNull(r(coluna)) Then Return ""
            Return CStr(r(coluna))
        End Function

        Public Function Inteiro(r As DataRow, coluna As String) As Integer
            ' A missing column or NULL reads as 0; a value CInt cannot convert throws.
            If Not r.Table.Columns.Contains(coluna) OrElse IsDBNull(r(coluna)) Then Return 0
            Return CInt(r(coluna))
        End Function

#Region "JSON"

        Public Function ParaJson(obj As Object) As String
            If obj Is Nothing Then Return Nothing
            ' Serializes with the runtime type, so properties of a derived class are written even
            ' when obj is typed as its base.
            Return JsonSerializer.SerializeToString(obj, obj.GetType())
        End Function

        Public Function DeJson(Of T)(json As String) As T
            ' Nothing or "" gives Nothing, which is the default of T (0 for Integer, for example).
            If String.IsNullOrEmpty(json) Then Return Nothing
            Return JsonSerializer.DeserializeFromString(Of T)(json)
        End Function

        ''' <summary>Deep copy of an object through JSON.</summary>
        Public Function Copia(Of T)(obj As T) As T
            If obj Is Nothing Then Return Nothing
            ' The copy shares no references with the original, but it holds only what survives a
            ' JSON round trip.
            Return DeJson(Of T)(ParaJson(obj))
        End Function

#End Region

#Region "Registos guardados em JSON"

        Private Function PropId(tipo As Type) As PropertyInfo
            ' Matches a public instance property named Id in any letter case.
            Return tipo.GetProperty("Id", BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
        End Function

        Public Function LeId(obj As Object) As Integer
            If obj Is Nothing Then Return 0
            Dim p = PropId(obj.GetType())
            If p Is Nothing Then Return 0
            Dim v = p.GetValue(obj, Nothing)
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return 0
            Dim n As Integer
            ' Goes through an invariant string, so Long 7 gives 7, while Decimal 7.5 ("7.5") or a
            ' non-numeric string gives 0.
            If Integer.TryParse(Convert.ToString(v, Globalization.CultureInfo.InvariantCulture), n) Then Return n
            Return 0
        End Function

        Public Sub DefineId(obj As Object, id As Integer)
            If obj Is Nothing Then Exit Sub
            Dim p = PropId(obj.GetType())
            ' A missing or read-only Id is skipped silently, leaving the object unchanged.
            If p Is Nothing OrElse Not p.CanWrite Then Exit Sub
            ' Unwraps Nullable, so Integer? receives the id as Integer, and Long or String
            ' properties get a converted value; an Object property gets the boxed Integer.
            Dim t = If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType)
            If t Is GetType(Object) Then
                p.SetValue(obj, id, Nothing)
            Else
                p.SetValue(obj, Convert.ChangeType(id, t, Globalization.CultureInfo.InvariantCulture), Nothing)
            End If
        End Sub

        ''' <summary>Reads the records (id, dados) of a table that match the filter.</summary>
        Public Function Ler(Of T)(cnn As String, tabela As String, filtro As String, ParamArray pares() As Object) As List(Of T)
            Dim sql = "SELECT id, dados FROM " & tabela
            ' The filter is appended as written; its @names are bound from pares.
            If Not String.IsNullOrEmpty(filtro) Then sql &= " WHERE " & filtro
            sql &= " ORDER BY id"
            Dim lista As New List(Of T)
            For Each r As DataRow In Q(cnn, sql, pares).Rows
                Dim obj As T = DeJson(Of T)(Texto(r, "dados"))
                ' Rows whose dados is empty deserialize to Nothing and are skipped.
                If obj Is Nothing Then Continue For
                ' The id column wins over any Id stored inside the JSON.
                DefineId(obj, CInt(r("id")))
                lista.Add(obj)
            Next
            Return lista
        End Function

        Public Function LerUm(Of T)(cnn As String, tabela As String, id As Integer) As T
            ' Returns Nothing (the default of T) when no row has that id.
            Return Ler(Of T)(cnn, tabela, "id = @id", "id", id).FirstOrDefault()
        End Function

        ''' <summary>
        ''' Saves the object: updates the record with its Id, or creates it (returning the new Id, which is set on the object).
        ''' colunas = "column", value, ... (search columns besides dados).
        ''' </summary>
        Public Function Gravar(cnn As String, tabela As String, obj As Object, ParamArray colunas() As Object) As Integer
            Dim id = LeId(obj)
            Dim nomes As New List(Of String)
            ' Column names are the items at even positions; as in Parametros, an unpaired last
            ' item is dropped.
            For i As Integer = 0 To colunas.Length - 2 Step 2
                nomes.Add(CStr(colunas(i)))
            Next
            ' pares starts as the caller's pairs so the same @names serve both the SET list and
            ' the VALUES list.
            Dim pares As New List(Of Object)(colunas)
            ' Updates only when the Id is positive and the row is present; a positive Id with no
            ' row falls through to an insert with that explicit id.
            If id > 0 AndAlso Existe(cnn, "SELECT 1 FROM " & tabela & " WHERE id = @id", "id", id) Then
                pares.Add("dados") : pares.Add(ParaJson(obj))
                pares.Add("id") : pares.Add(id)
                Dim sets = String.Join(", ", nomes.Select(Function(n) n & " = @" & n))
                ' With colunas "nome", "Ana" this runs UPDATE t SET nome = @nome, dados = @dados
                ' WHERE id = @id.
                X(cnn, "UPDATE " & tabela & " SET " & If(sets = "", "", sets & ", ") & "dados = @dados WHERE id = @id", pares.ToArray())
                Return id
            End If
            Dim cols As New List(Of String)(nomes)
            ' The single-line If applies all three statements to the condition, so the id column
            ' and its parameter are added together.
            If id > 0 Then cols.Add("id") : pares.Add("id") : pares.Add(id)
            cols.Add("dados")
            Dim sql = "INSERT INTO " & tabela & " (" & String.Join(", ", cols) & ") VALUES (" &
                      String.Join(", ", cols.Select(Function(n) "@" & n)) & ") RETURNING id"
            ' The JSON is built after the id is set.
            Dim novoId As Integer
            If id > 0 Then
                pares.Add("dados") : pares.Add(ParaJson(obj))
                novoId = CInt(Escalar(cnn, sql, pares.ToArray()))
                ' After an explicit id is inserted, the serial sequence is moved to MAX(id) so the
                ' ids the table generates afterwards start above it.
                X(cnn, "SELECT setval(pg_get_serial_sequence('" & tabela & "', 'id'), (SELECT MAX(id) FROM " & tabela & "))")
            Else
                pares.Add("dados") : pares.Add(ParaJson(obj))
                ' Here the object still has Id 0, so the JSON first stored holds that value.
                novoId = CInt(Escalar(cnn, sql, pares.ToArray()))
                DefineId(obj, novoId)
                ' Rewrites dados once the new Id is set on the object, so the stored JSON carries
                ' the same id as the row.
                X(cnn, "UPDATE " & tabela & " SET dados = @dados WHERE id = @id", "dados", ParaJson(obj), "id", novoId)
            End If
            ' Both branches leave the object holding the id returned by the INSERT.
            DefineId(obj, novoId)
            Return novoId
        End Function

        Public Sub Apagar(cnn As String, tabela As String, id As Integer)
            ' Removes the row by id through X, passing the id as a parameter.
            X(cnn, "DELETE FROM " & tabela & " WHERE id = @id", "id", id)
        End Sub

#End Region

    End Module

End Namespace
