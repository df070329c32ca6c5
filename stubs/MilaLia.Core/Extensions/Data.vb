' Replaces MilaLia.Core.Extensions.Data of the MilaLia framework: DataRow reads, distinct values and Excel export of a DataTable.
Imports System.Data
Imports System.Globalization
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Security
Imports System.Text

Namespace MilaLia.Core.Extensions.Data

    ''' <summary>Reads a row's columns without throwing.</summary>
    Public Module DataRows

        ''' <summary>
        ''' The column value converted to the type of the default value. If the column is missing, NULL or
        ''' does not convert, the default value.
        ''' </summary>
        <Extension>
        Public Function [Try](Of T)(linha As DataRow, coluna As String, Optional porOmissao As T = Nothing) As T
            If linha Is Nothing OrElse linha.Table Is Nothing OrElse Not linha.Table.Columns.Contains(coluna) Then Return porOmissao
            Dim valor = linha(coluna)
            If valor Is Nothing OrElse valor Is DBNull.Value Then Return porOmissao
            If TypeOf valor Is T Then Return DirectCast(valor, T)
            Try
                Dim destino = GetType(T)
                Dim nulavel = Nullable.GetUnderlyingType(destino)
                If nulavel IsNot Nothing Then destino = nulavel
                If destino Is GetType(Object) Then Return CType(valor, T)
                If destino Is GetType(String) Then Return CType(CObj(Convert.ToString(valor, CultureInfo.CurrentCulture)), T)
                If destino.IsEnum Then Return CType([Enum].ToObject(destino, Convert.ToInt64(valor)), T)
                If destino Is GetType(Boolean) AndAlso TypeOf valor Is String Then
                    Dim s = CStr(valor).Trim()
                    Return CType(CObj(s = "1" OrElse s.Equals("true", StringComparison.OrdinalIgnoreCase) OrElse s.Equals("S", StringComparison.OrdinalIgnoreCase)), T)
                End If
                Return CType(Convert.ChangeType(valor, destino, CultureInfo.CurrentCulture), T)
            Catch
                Return porOmissao
            End Try
        End Function

    End Module

    ''' <summary>Table export.</summary>
    Public Module DataTables

        ''' <summary>
        ''' Writes the table to the stream as an Excel workbook (XML Spreadsheet 2003, opens as .xls): a header
        ''' row with the column names and one row per record.
        ''' </summary>
        <Extension>
        Public Sub ToExcelStream(tabela As DataTable, fluxo As Stream)
            Dim sb As New StringBuilder()
            sb.AppendLine("<?xml version=""1.0"" encoding=""utf-8""?>")
            sb.AppendLine("<?mso-application progid=""Excel.Sheet""?>")
            sb.AppendLine("<Workbook xmlns=""urn:schemas-microsoft-com:office:spreadsheet"" xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet"">")
            Dim nome = If(tabela Is Nothing OrElse String.IsNullOrEmpty(tabela.TableName), "Folha1", tabela.TableName)
            If nome.Length > 31 Then nome = nome.Substring(0, 31)
            sb.AppendLine("<Worksheet ss:Name=""" & SecurityElement.Escape(nome) & """><Table>")
            If tabela IsNot Nothing Then
                sb.Append("<Row>")
                For Each c As DataColumn In tabela.Columns
                    sb.Append("<Cell><Data ss:Type=""String"">" & SecurityElement.Escape(c.ColumnName) & "</Data></Cell>")
                Next
                sb.AppendLine("</Row>")
                For Each r As DataRow In tabela.Rows
                    sb.Append("<Row>")
                    For Each c As DataColumn In tabela.Columns
                        Dim v = r(c)
                        If v Is Nothing OrElse v Is DBNull.Value Then
                            sb.Append("<Cell/>")
                        ElseIf TypeOf v Is Integer OrElse TypeOf v Is Long OrElse TypeOf v Is Short OrElse TypeOf v Is Decimal OrElse TypeOf v Is Double OrElse TypeOf v Is Single Then
                            sb.Append("<Cell><Data ss:Type=""Number"">" & Convert.ToDecimal(v).ToString(CultureInfo.InvariantCulture) & "</Data></Cell>")
                        ElseIf TypeOf v Is Date Then
                            Dim d = CDate(v)
                            sb.Append("<Cell><Data ss:Type=""String"">" & d.ToString(If(d.TimeOfDay.Ticks = 0, "dd-MM-yyyy", "dd-MM-yyyy HH:mm:ss")) & "</Data></Cell>")
                        Else
                            sb.Append("<Cell><Data ss:Type=""String"">" & SecurityElement.Escape(v.ToString()) & "</Data></Cell>")
                        End If
                    Next
                    sb.AppendLine("</Row>")
                Next
            End If
            sb.AppendLine("</Table></Worksheet></Workbook>")
            Dim bytes = New UTF8Encoding(False).GetBytes(sb.ToString())
            fluxo.Write(bytes, 0, bytes.Length)
            fluxo.Flush()
        End Sub

        ''' <summary>The distinct integer values of the column (no NULL), in order of appearance.</summary>
        <Extension>
        Public Function Distinct(tabela As DataTable, coluna As String) As List(Of Integer)
            Dim lst As New List(Of Integer)
            If tabela Is Nothing OrElse Not tabela.Columns.Contains(coluna) Then Return lst
            Dim vistos As New HashSet(Of Integer)
            For Each r As DataRow In tabela.Rows
                Dim v = r(coluna)
                If v Is DBNull.Value OrElse v Is Nothing Then Continue For
                Dim n As Integer
                Try
                    n = Convert.ToInt32(v, CultureInfo.InvariantCulture)
                Catch
                    Continue For
                End Try
                If vistos.Add(n) Then lst.Add(n)
            Next
            Return lst
        End Function

    End Module

End Namespace
