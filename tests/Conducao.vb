' Shared helpers for the tests that drive the screens: find controls by name, read fields, click buttons and read the database.
Imports System.Reflection
Imports WF = System.Windows.Forms

Friend Module Conducao

    ''' <summary>Raises an event of the control through its On... method (as the user's click would).</summary>
    Friend Sub Dispara(c As Object, metodo As String, e As EventArgs)
        Dim m = c.GetType().GetMethods(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).
            First(Function(x) x.Name = metodo AndAlso x.GetParameters().Length = 1 AndAlso x.GetParameters()(0).ParameterType.IsAssignableFrom(e.GetType()))
        ' The method is invoked on the control itself, so any override declared by the control's
        ' class takes part, as it would for a real event.
        m.Invoke(c, New Object() {e})
    End Sub

    ''' <summary>First control of type T (with the given name, if any) inside raiz.</summary>
    Friend Function Procura(Of T As WF.Control)(raiz As WF.Control, Optional nome As String = Nothing) As T
        ' The walk is depth-first: each child is tested before its own children, and siblings in
        ' Controls order, so the first match in that order wins. Nothing comes back when no
        ' control in the tree matches.
        For Each c As WF.Control In raiz.Controls
            If TypeOf c Is T AndAlso (nome Is Nothing OrElse c.Name = nome) Then Return CType(c, T)
            Dim r = Procura(Of T)(c, nome)
            If r IsNot Nothing Then Return r
        Next
        Return Nothing
    End Function

    Friend Function Campo(obj As Object, nome As String) As Object
        ' Looks for a field first and then a property, both matched case-insensitively and
        ' including non-public members, so designer fields such as grid columns are reachable by
        ' name. If neither exists, the property lookup yields Nothing and the GetValue call
        ' throws.
        Dim f = obj.GetType().GetField(nome, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.IgnoreCase)
        If f IsNot Nothing Then Return f.GetValue(obj)
        Return obj.GetType().GetProperty(nome, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.IgnoreCase).GetValue(obj)
    End Function

    ''' <summary>
    ''' Uses the same lookup as the untyped overload, with the value converted to T by CType.
    ''' </summary>
    Friend Function Campo(Of T)(obj As Object, nome As String) As T
        Dim f = obj.GetType().GetField(nome, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.IgnoreCase)
        If f IsNot Nothing Then Return CType(f.GetValue(obj), T)
        Return CType(obj.GetType().GetProperty(nome, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.IgnoreCase).GetValue(obj), T)
    End Function

    ''' <summary>Clicks a button as the user does (raises Click).</summary>
    Friend Sub Clica(botao As Object)
        ' OnClick is looked up on Control and invoked on botao, so the call reaches the click
        ' handlers directly. Nothing here checks Enabled or Visible, which is why callers that
        ' care about Enabled test it themselves.
        GetType(WF.Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(botao, New Object() {EventArgs.Empty})
    End Sub

    Friend Function TextoDe(c As WF.Control) As String
        ' Concatenates this control's text with that of every descendant, depth-first, each with a
        ' leading space. For example, a panel with text "A" holding a label "B" gives "A B". A
        ' control with empty text still adds its space.
        Dim s = c.Text
        For Each f As WF.Control In c.Controls
            s &= " " & TextoDe(f)
        Next
        Return s
    End Function

    ''' <summary>The text written on a PDF's pages (its streams, inflated), to look for names.</summary>
    Friend Function TextoDoPdf(caminho As String) As String
        ' Latin-1 maps each byte to one char and back, so binary stream data survives the round
        ' trip through a string, the regex and GetBytes unchanged.
        Dim latin1 = Text.Encoding.GetEncoding(28591)
        Dim sb As New Text.StringBuilder()
        ' Singleline lets . cross line breaks, and the lazy .*? stops at the first endstream, so
        ' each match holds one stream's raw body.
        For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(latin1.GetString(IO.File.ReadAllBytes(caminho)), "stream\r?\n(.*?)endstream", Text.RegularExpressions.RegexOptions.Singleline)
            Dim dados = latin1.GetBytes(m.Groups(1).Value)
            Try
                ' Starting at offset 2 skips the two-byte zlib header that Flate-encoded PDF
                ' streams carry, because DeflateStream reads raw deflate data. A body shorter than
                ' two bytes throws here and goes to the Catch.
                Using z As New IO.Compression.DeflateStream(New IO.MemoryStream(dados, 2, dados.Length - 2), IO.Compression.CompressionMode.Decompress), r As New IO.StreamReader(z, latin1)
                    sb.Append(r.ReadToEnd())
                End Using
            Catch ex As Exception
                ' A stream that does not inflate is appended as it is, so uncompressed page text
                ' is still searchable.
                sb.Append(m.Groups(1).Value)
            End Try
        Next
        Return sb.ToString()
    End Function

    Friend Function Escalar(sql As String, ParamArray valores As Object()) As Object
        ' Each call opens its own connection with no transaction, so every statement is committed
        ' before the next Escalar runs.
        Using c As New Npgsql.NpgsqlConnection(Faturacao.Web.ApplicationHelper.GetCnnStrIdent())
            c.Open()
            Using cmd As New Npgsql.NpgsqlCommand(sql, c)
                For i = 0 To valores.Length - 1
                    ' Values bind by position as p0, p1 and so on, matching @p0 and @p1 in the SQL
                    ' text.
                    cmd.Parameters.AddWithValue("p" & i, valores(i))
                Next
                ' Returns the first column of the first row. The result is Nothing when no row
                ' comes back and DBNull when the value is NULL; callers such as RepoeConfGerais
                ' rely on the Nothing case.
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

End Module
