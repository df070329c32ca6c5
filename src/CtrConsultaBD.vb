Imports System.Globalization
Imports Faturacao.API
Imports Faturacao.API.V1
Imports Faturacao.Domain
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Primavera
Imports Faturacao.Web.ApplicationHelper
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Shared

Public Class CtrConsultaBD
    Inherits MilaLia.Core.Web.UserControlBase

    Private _serv As New Helpers.WebAPIAtualizacao
    ''' <summary>
    ''' Holds the access settings loaded by PopulateForm. btExecutar_Click reads its Id, Nif, Secret
    ''' and flags, so PopulateForm must run before a query is executed.
    ''' </summary>
    Private _dadosAcesso As AcessoServico

    Public Sub PopulateForm()

        Dim _repoAcessoAoServico As New AcessoAoServico(GetCnnStrIdent)

        ' Only the record with key 1 is read. When there is none, an empty AcessoServico is used
        ' so the address box is still filled.
        _dadosAcesso = _repoAcessoAoServico.Get(1)
        If _dadosAcesso Is Nothing Then
            _dadosAcesso = New AcessoServico()
        End If

        txtEndereco.Text = _dadosAcesso.WsUrl

    End Sub

    Private Sub btExecutar_Click(sender As Object, e As EventArgs) Handles btExecutar.Click
        ' The password box must match a fixed text before any query is sent. On a mismatch only a
        ' warning is shown.
        If TxtPassword.Text <> "<ADMIN_PASSWORD>" Then
            MyMsg.W("Password incorrecta.")
            Return
        End If

        ' An empty query returns without any message.
        If txtquery.Text = "" Then Return

        ' The stored settings are reused, but the address comes from the text box, so an edited
        ' address applies to this query without being saved.
        Dim _acessoServico As New AcessoServico(_dadosAcesso.Id, _dadosAcesso.Nif, _dadosAcesso.Secret, txtEndereco.Text, _dadosAcesso.UsaProdutosExternos, _dadosAcesso.UsaFaturacaoPublica)
        Dim _wbService As New GeraisService(_acessoServico)
        Dim res = _wbService.GetConsultaBD(txtquery.Text)
        ' A non-empty message is shown even when Success is true. The grid is then filled with
        ' whatever Dados holds, and Nothing just leaves it cleared.
        If res.Message <> "" OrElse res.Success = False Then
            MyMsg.W(res.Message)
        End If
        PreencheGrid(res.Dados)

    End Sub

    Private Sub PreencheGrid(dados As List(Of ColunasLinhas))
        DGDados.Rows.Clear()

        DGDados.Columns.Clear()
        If dados Is Nothing OrElse dados.Count = 0 Then
            Return
        End If
        ' The first entry is the header row and later entries are data rows. For example, three
        ' entries of two values each give two columns and two rows.
        Dim primeiraLinha = dados.First()
        Dim nCols = primeiraLinha.Colunas.Count
        For i = 0 To nCols - 1
            Dim colunaText = primeiraLinha.Colunas(i).Coluna
            ' The index suffix keeps column names distinct when headers repeat: two "Nome" headers
            ' give "dgtNome_0" and "dgtNome_1".
            Dim colunaName = "dgt" & colunaText & "_" & i
            DGDados.Columns.Add(CriarColuna(colunaText, colunaName))
        Next
        If dados.Count > 1 Then
            For i = 1 To dados.Count - 1
                Dim text As String() = dados(i).Colunas.Select(Function(x) x.Coluna).ToArray
                DGDados.Rows.Add(text)
            Next
        End If
    End Sub

    Private Function CriarColuna(text As String, name As String) As DataGridViewTextBoxColumn
        Dim itmGeral As New DataGridViewTextBoxColumn
        Dim DataGridViewCellStyleCodigoItem As New DataGridViewCellStyle

        itmGeral.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyleCodigoItem.Alignment = DataGridViewContentAlignment.MiddleLeft
        ' Cells are formatted with the Portuguese (Portugal) culture.
        DataGridViewCellStyleCodigoItem.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        itmGeral.DefaultCellStyle = DataGridViewCellStyleCodigoItem

        itmGeral.HeaderText = text
        itmGeral.MinimumWidth = 70
        itmGeral.Name = name
        itmGeral.ReadOnly = False
        itmGeral.SortMode = DataGridViewColumnSortMode.NotSortable
        itmGeral.Width = 70
        itmGeral.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]

        Return itmGeral
    End Function


    Private Sub btExcel_Click(sender As Object, e As EventArgs) Handles btExcel.Click
        Dim dt As New DataTable
        ' verifica se os nomes dos cabeçalhos estão duplicados, caso estejam, adiciona o número do cabeçalho
        Dim hs As New HashSet(Of String)
        For i = 0 To DGDados.Columns.Count - 1
            Dim col = DGDados.Columns(i)
            Dim nome = col.HeaderText
            ' The set keeps the original header texts. So headers "A", "A", "B", "A" become "A",
            ' "A(1)", "B", "A(3)".
            If hs.Contains(nome) Then
                nome = nome & "(" & i & ")"
            End If
            dt.Columns.Add(nome, GetType(String))
            hs.Add(col.HeaderText)
        Next
        dt.AcceptChanges()
        For Each r As DataGridViewRow In DGDados.Rows
            Dim listVals As New List(Of String)
            For i = 0 To DGDados.Columns.Count - 1
                ' Values are copied by cell position, matching the column order built above.
                listVals.Add(r.Cells.Item(i).Value)
            Next
            dt.Rows.Add(listVals.ToArray)
        Next
        dt.AcceptChanges()
        ' The table is turned into .xlsx bytes and sent to the browser as the attachment
        ' ResultSQL.xlsx.
        Dim _file As Byte() = Helpers.Utils.ExportToNewByteArrayExcel2007(dt)
        SendFile(_file, "ResultSQL.xlsx", DownloadContentType.Attachment)

    End Sub
End Class
