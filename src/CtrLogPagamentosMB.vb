' Lists payment log records for a chosen date range in a grid. PopulateForm sets both date pickers
' to today, and the search button asks LogPagamentoMBService for the records between the two
' picker values and adds one row per record.
Imports Faturacao.DBASE.Models.Multibanco
Imports Faturacao.DBASE.Services.Multibanco

Public Class CtrLogPagamentosMB

#Region " CONSTRUCTOR "
    Sub New()

        'This call is required by the designer.
        InitializeComponent()

    End Sub
#End Region

    Public Sub PopulateForm()
        dtDe.Value = Date.Today()
        dtAte.Value = Date.Today()
    End Sub

    Private Sub btPesquisar_Click(sender As Object, e As EventArgs) Handles btPesquisar.Click
        ' Clearing first makes each search replace the previous results, even when nothing comes
        ' back.
        DGLogs.Rows.Clear()

        With New LogPagamentoMBService
            Dim lista As List(Of LogPagamentoMB) = .GetByPeriodo(dtDe.Value, dtAte.Value)
            If lista IsNot Nothing AndAlso lista.Count > 0 Then
                For Each item As LogPagamentoMB In lista
                    ' A missing payment time shows as an empty cell rather than a default date.
                    Dim sDtHrPagamento As String = If(item.DtHrPagamento.HasValue, item.DtHrPagamento.Value.ToString("dd-MM-yyyy HH:mm:ss"), "")

                    ' Values must follow the grid's column order; null document ids and
                    ' descriptions become empty strings.
                    DGLogs.Rows.Add(New Object() {item.Referencia,
                                     sDtHrPagamento,
                                     item.Valor,
                                     item.Erro,
                                     item.CreatedOn.ToString("dd-MM-yyyy HH:mm:ss"),
                                     If(item.IDdoc, ""),
                                     If(item.DescricaoDoc, "")})
                Next
            End If
        End With
    End Sub

End Class
