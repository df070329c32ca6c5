' Shows one group of pending documents in a grid, one row per document, with amounts to two
' decimals and that document's email addresses joined by commas, then sizes the control to the row
' count. PopulateForm stores the list that GetNifEntidade later reads, so until it runs with a
' non-empty list the NIF is an empty string.
Imports Faturacao.ExternalServices.Domain

Partial Public Class GrupoLinhaPendentes
    Inherits MilaLia.Core.Web.UserControlBase

    Private LstAgrupada As List(Of DocumentosPendentes)

    Public Function GetNifEntidade() As String
        If LstAgrupada Is Nothing OrElse LstAgrupada.Count = 0 Then Return ""
        ' Takes the NIF from the first document of the stored list only.
        Return LstAgrupada.First.Nif
    End Function

    Public Sub PopulateForm(ByVal ListaAgrupada As List(Of DocumentosPendentes), ByVal dcIdDocEmails As Dictionary(Of String, List(Of String)))
        LstAgrupada = ListaAgrupada
        Me.DGListaPendentes.Rows.Clear()
        If LstAgrupada Is Nothing Then
            Me.Height = 42
        Else
            For Each iLinha As DocumentosPendentes In LstAgrupada
                Dim strEmail As String = ""
                ' A document with no dictionary entry gets an empty email cell.
                If dcIdDocEmails.ContainsKey(iLinha.IdDoc) Then
                    strEmail = String.Join(", ", dcIdDocEmails(iLinha.IdDoc))
                End If
                Dim idx As Integer = DGListaPendentes.Rows.Add({iLinha.Documento, iLinha.Serie, iLinha.DataDocStr, iLinha.DataVencStr, iLinha.Total.ToString("0.00"), iLinha.Pendente.ToString("0.00"), strEmail})
                ' The row keeps its whole document object in Tag, so it can be read back from the
                ' row.
                DGListaPendentes.Rows(idx).Tag = iLinha
                If iLinha.Incobravel = True Then
                    DGListaPendentes.Rows(idx).DefaultCellStyle.ForeColor = System.Drawing.Color.Red
                    DGListaPendentes.Rows(idx).Cells(Me.dgtDocumento.Index).ToolTipText = "Incobrável"
                    DGListaPendentes.Rows(idx).Cells(Me.dgtSerie.Index).ToolTipText = "Incobrável"
                    DGListaPendentes.Rows(idx).Cells(Me.dgtValorTotal.Index).ToolTipText = "Incobrável"
                End If
            Next
            If ListaAgrupada.Count > 100 Then
                Me.Height = 2345
            Else
                ' For example, 3 documents give 3 * 23 + 45 = 114; exactly 100 give 2345, the same
                ' height used as the cap above 100.
                Me.Height = Me.LstAgrupada.Count * 23 + 45
            End If
        End If
    End Sub

End Class
