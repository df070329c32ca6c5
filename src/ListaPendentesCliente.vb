' The project's own report, missing from src (Faturacao.Web.ListaPendentesCliente): the list of all
' clients' pending documents up to a date (MapasService.ImprimeMapaPendentes), as PDF through the report
' renderer (Telerik.Reporting).
Imports System.Data
Imports System.Globalization

''' <summary>
''' Dados is the report's input: NomeEscola, Titulo and DataImpresso make the title, LstDados gives
''' the rows, and TotalGeral and TotalPendente go into the last row exactly as set, without being
''' summed from the lines.
''' </summary>
Public Class ListaPendentesCliente

    Public Class Dados
        Public Property NomeEscola As Object
        Public Property Titulo As String = ""
        Public Property DataImpresso As String = ""
        Public Property Logotipo As Byte()
        Public Property TotalGeral As Double
        Public Property TotalPendente As Double
        Public Property LstDados As New List(Of Linha)

        Public Class Linha
            Public Property Nif As String = ""
            Public Property NomeCliente As String = ""
            Public Property Documento As String = ""
            Public Property TipoDoc As String = ""
            Public Property Serie As String = ""
            Public Property Numero As String = ""
            Public Property DataDoc As Object
            Public Property DataVenc As Object
            Public Property Total As Double
            Public Property Pendente As Double
        End Class
    End Class

    Private ReadOnly _dados As Dados

    Public Sub New(dados As Dados)
        ' A Nothing argument gives an empty Dados, so ToPDF still renders a table that holds only
        ' the totals row, with both totals at 0.
        _dados = If(dados, New Dados())
    End Sub

    ''' <summary>
    ''' One line per document (sorted by client and date) and the totals line.
    ''' </summary>
    Private Function TabelaDados() As DataTable
        Dim dt As New DataTable("Pendentes")
        For Each c In {"Cliente", "NIF", "Documento", "Data", "Vencimento", "Total", "Pendente"}
            dt.Columns.Add(c, GetType(String))
        Next
        ' A Nothing list counts as empty and Nothing lines are skipped. The rows are ordered by
        ' client name, and then by NIF when names are equal.
        Dim linhas = If(_dados.LstDados, New List(Of Dados.Linha)).Where(Function(l) l IsNot Nothing).
            OrderBy(Function(l) l.NomeCliente).ThenBy(Function(l) l.Nif).ToList()
        For Each l In linhas
            ' A blank Documento is built from its parts. For example, TipoDoc "FT", Serie "A" and
            ' Numero "12" give "FT A/12"; when all three parts are empty the cell is "/".
            Dim documento = If(String.IsNullOrWhiteSpace(l.Documento), (l.TipoDoc & " " & l.Serie & "/" & l.Numero).Trim(), l.Documento)
            dt.Rows.Add(l.NomeCliente, l.Nif, documento, Convert.ToString(l.DataDoc), Convert.ToString(l.DataVenc),
                        l.Total.ToString("N2", CultureInfo.CurrentCulture), l.Pendente.ToString("N2", CultureInfo.CurrentCulture))
        Next
        ' The closing row puts "Total" in the client column and leaves the NIF, document and date
        ' columns empty.
        dt.Rows.Add("Total", "", "", "", "", _dados.TotalGeral.ToString("N2", CultureInfo.CurrentCulture), _dados.TotalPendente.ToString("N2", CultureInfo.CurrentCulture))
        Return dt
    End Function

    Public Function ToPDF() As Byte()
        ' Blank parts are dropped so that no loose " - " separators are left. A Nothing NomeEscola
        ' becomes an empty string and is dropped too.
        Dim titulo = String.Join(" - ", {Convert.ToString(_dados.NomeEscola), _dados.Titulo, _dados.DataImpresso}.Where(Function(x) Not String.IsNullOrWhiteSpace(x)))
        Dim relatorio As New Telerik.Reporting.Report() With {.Title = titulo, .DataSource = TabelaDados()}
        Dim resultado = New Telerik.Reporting.Processing.ReportProcessor().RenderReport("PDF", New Telerik.Reporting.InstanceReportSource(relatorio))
        ' Only the first rendering error is thrown; when there are no errors, the PDF bytes are
        ' returned.
        If resultado.HasErrors AndAlso resultado.Errors IsNot Nothing AndAlso resultado.Errors.Length > 0 Then Throw resultado.Errors(0)
        Return resultado.DocumentBytes
    End Function

End Class
