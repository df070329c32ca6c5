' Loads an .xlsx bank statement for a chosen date range, shows the resulting DadosMB payments in
' DG, and creates receipts for the checked rows. PopulateForm stores the access data.
' BtCarregarPagamentos_Click opens the file dialog, and OpenFileDialog1_FileOk has the service
' build _lstPagamentos before FillGrid draws it. btCriarRecibos_Click adds pending credit notes
' for the same NIFs and opens JReciboPagamentoMB; when that form raises GravouRecibos, Termina
' drops the sent payments, downloads the leftovers as a spreadsheet and redraws the grid. Each
' row's Tag holds its DadosMB, and CalculaTotal rereads the checked rows to keep TxtTotal current.
Option Strict On

Option Explicit On
Imports System.Drawing
Imports MilaLia.Core.Shared
Imports Faturacao.Services
Imports Faturacao.Helpers
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports MilaLia.Core.Helpers
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Common.Resources
Imports Faturacao.ExternalServices.WebServiceFaturacao.Clientes
Imports Faturacao.Design

Public Class CtrIBANdigital
    Inherits MilaLia.Core.Web.UserControlBase
    ''' <summary>
    ''' Set only by PopulateForm and passed to the service on file load, so PopulateForm must run
    ''' before a statement is loaded; receipt creation uses ApplicationHelper.DadosAcesso instead.
    ''' </summary>
    Private _dadosDeAcesso As AcessoServico
    Private _serv As New ExtratoBancarioService
    ''' <summary>
    ''' Source of every grid row; replaced whole on each file load and shrunk by Termina.
    ''' </summary>
    Private _lstPagamentos As New List(Of DadosMB)

    Public Sub PopulateForm(dados As AcessoServico)
        _dadosDeAcesso = dados
    End Sub

    ''' <summary>
    ''' Rebuilds all rows from _lstPagamentos, so any checks made earlier are lost.
    ''' </summary>
    Private Sub FillGrid()
        Dim iconSending As AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.Notas)
        DG.Rows.Clear()
        For Each item As DadosMB In _lstPagamentos

            Dim ValorPendente As Double = 0

            ' Starts at 0 rather than Nothing, so a payment without a document compares 0 with 0
            ' below and gets no orange marking.
            Dim ValorAcumulado As Nullable(Of Decimal) = 0

            Dim TotalDocumento As Double = 0

            If item.DocumentoPrimavera IsNot Nothing Then
                ValorPendente = item.DocumentoPrimavera.ValorPendente

                ValorAcumulado = item.DocumentoPrimavera.ValorPagar

                TotalDocumento = item.DocumentoPrimavera.TotalDocumento
            End If

            ' Cell values are positional, so their order must follow the column order of DG; the
            ' amounts are preformatted text with "n".
            Dim index As Integer = DG.Rows.Add(item.Processo, item.NomeCliente, item.NIF, item.Documento, item.Data.ToString("dd-MM-yyyy"), item.DataPagamento, item.Extrato.Montante.ToString("n"), iconSending, ValorPendente.ToString("n"), item.Valor, item.Extrato.MontanteRestante.ToString("n"))

            With DG.Rows(index)
                ' The Tag is how CalculaTotal, the select-all box, the click handler and receipt
                ' creation get back to the payment.
                .Tag = item

                Dim strToolTip As String = String.Format("{0}, {1}, montante: {2}", item.NomeCliente, item.Extrato.Descricao, item.Extrato.Montante.ToString("n"))

                .Cells(Me.dgtNome.Index).ToolTipText = strToolTip
                .Cells(dgtDocumento.Index).ToolTipText = strToolTip

                ' Orange marks a document whose amount to pay differs from its pending amount. For
                ' example, pending 100.00 with ValorPagar 60.00 turns both cells orange and adds
                ' the totals tooltip.
                If ValorAcumulado IsNot Nothing AndAlso ValorAcumulado <> ValorPendente Then
                    Dim strToolTipNota As String = String.Format("Total do documento: {0}, valor a liquidar: {1}, por liquidar: {2}", TotalDocumento.ToString("n"), item.Valor, ValorPendente.ToString("n"))

                    .Cells(Me.dgtLiquidar.Index).ToolTipText = strToolTipNota
                    .Cells(Me.dgtValorPendente.Index).ToolTipText = strToolTipNota

                    .Cells(Me.dgtLiquidar.Index).Style.ForeColor = Color.Orange
                    .Cells(Me.dgtValorPendente.Index).Style.ForeColor = Color.Orange
                End If

                ' Negative remaining amounts show red and positive ones orange, e.g. -5.00 red and
                ' 12.50 orange; exactly 0 keeps the default colour and gets no tooltip.
                If item.Extrato.MontanteRestante <> 0 Then

                    If item.Extrato.MontanteRestante < 0 Then
                        .Cells(Me.dgtMontanteRestante.Index).Style.ForeColor = Color.Red
                    Else
                        .Cells(Me.dgtMontanteRestante.Index).Style.ForeColor = Color.Orange
                    End If

                    .Cells(Me.dgtMontanteRestante.Index).ToolTipText = "Montante restante"
                End If

                ' A payment with no matched document cannot be checked, so it never reaches
                ' receipt creation or the total.
                If item.DocumentoPrimavera Is Nothing Then
                    .Cells(Me.dgcChecked.Index).ReadOnly = True
                End If

            End With
        Next

        CalculaTotal()
    End Sub

    Private Sub BtCarregarPagamentos_Click(sender As Object, e As EventArgs) Handles BtCarregarPagamentos.Click
        Dim dt As DateTime = Me.DpDataInicio.Value

        ' Only the years are compared: 2023-12-01 to 2024-01-15 is rejected, while the order of
        ' the two dates within one year is not checked here.
        If Me.dpDataFinal.Value.Year <> dt.Year Then
            MyMsg.W("O ano da data inicial tem que ser igual ao ano da data final")

        Else
            ' Loading continues in OpenFileDialog1_FileOk once a file is chosen.
            Me.OpenFileDialog1.ShowDialog()

        End If

    End Sub

    Private Sub btCriarRecibos_Click(sender As Object, e As EventArgs) Handles btCriarRecibos.Click
        Dim pagamentosParaRecibo As New List(Of DadosMB)

        ' Validar se há pagamentos selecionados
        For Each row As DataGridViewRow In DG.Rows
            ' A checkbox cell never touched holds Nothing, which CBool turns into False.
            Dim IsChecked As Boolean = CBool(row.Cells(dgcChecked.Name).Value)

            If Not IsChecked Then Continue For

            Dim pagamento As DadosMB = TryCast(row.Tag, DadosMB)

            ' Repeats the read-only rule from FillGrid, so only payments with a document are sent.
            If pagamento.DocumentoPrimavera Is Nothing Then
                Continue For
            End If

            pagamentosParaRecibo.Add(pagamento)


        Next

        If Not pagamentosParaRecibo.Any Then Exit Sub

        ' Criar documentos pendentes de recibos
        Dim hashClientes As HashSet(Of String) = New HashSet(Of String)(From z In pagamentosParaRecibo Select z.NIF)
        Dim hashDocs As HashSet(Of String) = New HashSet(Of String)(From z In pagamentosParaRecibo Select z.IDDocumento)

        Dim ws As New WsFaturacaoClientes(ApplicationHelper.DadosAcesso)
        Dim obs As String = String.Empty
        ' Pending documents are fetched from 1 Jan 2015 to 31 Dec of the current year.
        Dim docspendentes As List(Of DocumentosPendentes) = ws.GetPendentes(obs, New Date(2015, 1, 1), New Date(Date.Today.Year, 12, 31))
        ' Ir buscar notas de crédito
        Dim lstTiposDocNc = ApplicationHelper.DadosAcesso.GetTiposDocsNotaCredito

        ' Keeps only credit-note document types belonging to the selected NIFs.
        docspendentes = docspendentes.FindAll(Function(x) lstTiposDocNc.Contains(x.TipoDoc) AndAlso hashClientes.Contains(x.Nif))

        For Each doc In docspendentes
            ' Verificar se já existe pendente
            If hashDocs.Contains(doc.IdDoc) Then
                Continue For

            End If

            ' Wrapping the pending document as a Documento lets it travel in DocumentoPrimavera
            ' like the loaded payments.
            Dim docPosteriorParaValidação As New Documento(doc)

            Dim newPagamento As New DadosMB

            newPagamento.Data = doc.DataDoc
            newPagamento.Documento = doc.Documento
            newPagamento.Processo = doc.NumProcesso
            newPagamento.Referencia = ""
            newPagamento.IDDocumento = doc.IdDoc
            ' The pending amount becomes text with two decimals, e.g. 37.5 gives "37.50".
            newPagamento.Valor = doc.Pendente.ToString("0.00")
            newPagamento.NomeCliente = doc.NomeCliente
            newPagamento.NIF = doc.Nif
            newPagamento.DocumentoPrimavera = docPosteriorParaValidação

            pagamentosParaRecibo.Add(newPagamento)

        Next

        Dim frm As New JReciboPagamentoMB

        frm.PopulateForm(ApplicationHelper.DadosAcesso, pagamentosParaRecibo, True, True)

        ' Termina runs only if the receipt form raises GravouRecibos. The captured list also holds
        ' the added credit notes, which are not in _lstPagamentos, so removing them changes
        ' nothing.
        AddHandler frm.GravouRecibos, Sub() Termina(pagamentosParaRecibo)

        frm.ShowDialog()
    End Sub

    Private Sub Termina(pagamentosParaRecibo As List(Of DadosMB))
        ' Limpar itens
        For Each row As DadosMB In pagamentosParaRecibo
            _lstPagamentos.Remove(row)
        Next

        ' Only positive remaining amounts are exported; zero and negative ones are left out.
        Dim lista As List(Of DadosMB) = _lstPagamentos.FindAll(Function(x) x.Extrato.MontanteRestante > 0)

        ' Ir buscar montantes restantes e gerar excel
        Dim dt As New DataTable
        ' Mirrors the grid columns without the checkbox and icon; every column is text, so the
        ' formatted values go into the spreadsheet as shown.
        dt.Columns.Add("Processo", GetType(String))
        dt.Columns.Add("Nome", GetType(String))
        dt.Columns.Add("NIF", GetType(String))
        dt.Columns.Add("Documento", GetType(String))
        dt.Columns.Add("Data", GetType(String))
        dt.Columns.Add("Data Pag.", GetType(String))
        dt.Columns.Add("Montante", GetType(String))
        dt.Columns.Add("Pendente", GetType(String))
        dt.Columns.Add("Valor", GetType(String))
        dt.Columns.Add("Restante", GetType(String))

        For Each item In lista
            Dim ValorPendente As Double = 0

            Dim ValorAcumulado As Nullable(Of Decimal) = 0

            Dim TotalDocumento As Double = 0

            If item.DocumentoPrimavera IsNot Nothing Then
                ValorPendente = item.DocumentoPrimavera.ValorPendente

                ValorAcumulado = item.DocumentoPrimavera.ValorPagar

                TotalDocumento = item.DocumentoPrimavera.TotalDocumento
            End If

            dt.Rows.Add(item.Processo, item.NomeCliente, item.NIF, item.Documento, item.Data.ToString("dd-MM-yyyy"), item.DataPagamento, item.Extrato.Montante.ToString("n"), ValorPendente.ToString("n"), item.Valor, item.Extrato.MontanteRestante.ToString("n"))
        Next

        dt.AcceptChanges()
        ' The table is sent to the browser as a download named MontanteRestante.xlsx before the
        ' grid is redrawn.
        Dim byteArr As Byte() = Utils.ExportToNewByteArrayExcel2007(dt)
        Me.SendFile(byteArr, "MontanteRestante.xlsx", DownloadContentType.Attachment)

        ' Carregar grid
        FillGrid()

    End Sub

    ''' <summary>
    ''' Adds the Valor text of each checked row with CDec, e.g. "10.00" and "5.50" give 15.50, and
    ''' writes the sum to TxtTotal.
    ''' </summary>
    Private Sub CalculaTotal()
        Dim sum As Decimal = 0
        For Each row As DataGridViewRow In DG.Rows

            Dim IsChecked As Boolean = CBool(row.Cells(Me.dgcChecked.Name).Value)

            If Not IsChecked Then
                Continue For
            End If

            Dim item As DadosMB = TryCast(row.Tag, DadosMB)

            Dim value As Decimal = CDec(item.Valor)

            sum += value

        Next

        Me.TxtTotal.Text = sum.ToString

    End Sub

    Private Sub cbxSelectAll_CheckedChanged(sender As Object, e As EventArgs) Handles cbxSelectAll.CheckedChanged
        Dim ck As Boolean = cbxSelectAll.Checked
        For Each row As DataGridViewRow In DG.Rows

            ' Validar
            Dim item As DadosMB = TryCast(row.Tag, DadosMB)

            ' Rows without a document stay unchecked whatever the select-all state, matching the
            ' read-only rule in FillGrid.
            If row.Cells(Me.dgcChecked.Index).ReadOnly OrElse item.DocumentoPrimavera Is Nothing Then
                row.Cells(Me.dgcChecked.Index).Value = False
            Else
                row.Cells(Me.dgcChecked.Index).Value = ck
            End If
        Next

        ' The total is recalculated after the bulk change, because setting the values here does
        ' not go through DG_CellContentClick.
        CalculaTotal()

    End Sub

    Private Sub OpenFileDialog1_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        ' Checks the original file name in lower case, so ".XLSX" is accepted as well.
        If Not OpenFileDialog1.File.OriginalFileName.ToLower.EndsWith(".xlsx") Then
            MyMsg.W("O formato do ficheiro não é válido. Só é permitido ficheiros excel (.xlsx)")
        Else
            Dim dataTableExcel As DataTable = Utils.LerExcel(OpenFileDialog1.FileName, "xlsx")

            ' Both dates and the Excel table go to the service, and its result replaces the
            ' previous list completely.
            _lstPagamentos = _serv.GetListaPagamentosParaRecibo(Me.DpDataInicio.Value, dpDataFinal.Value, _dadosDeAcesso, dataTableExcel)
            FillGrid()

        End If
    End Sub


    Private Sub DG_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG.CellContentClick
        ' Header clicks report index -1 and have no row or payment behind them.
        If e.RowIndex < 0 Then
            Exit Sub

        End If

        If e.ColumnIndex < 0 Then
            Exit Sub

        End If

        Dim row As DataGridViewRow = DG.Rows.Item(e.RowIndex)

        Dim item As DadosMB = TryCast(row.Tag, DadosMB)

        ' Clicking the checkbox column recalculates the total; clicking the info icon column shows
        ' the statement details.
        If e.ColumnIndex = dgcChecked.Index Then
            CalculaTotal()
        ElseIf e.ColumnIndex = dgImgInfoExtrato.Index Then
            ' Rows without a statement show no details window.
            If item.Extrato Is Nothing Then
                Exit Sub

            End If

            Dim mylst As New List(Of String)
            mylst.Add(String.Format("Data Lançamento: {0}", item.Extrato.DataLancamento.ToString("dd-MM-yyyy")))
            ' DataValor is nullable, so a missing date is shown as empty text.
            Dim strdt As String = If(item.Extrato.DataValor.HasValue, item.Extrato.DataValor.Value.ToString("dd-MM-yyyy"), "")
            mylst.Add(String.Format("Data Valor: {0}", strdt))
            mylst.Add(String.Format("Descrição: {0}", item.Extrato.Descricao))
            mylst.Add(String.Format("Montante: {0}", item.Extrato.Montante))
            mylst.Add(String.Format("Saldo Contabilistico: {0}", item.Extrato.SaldoCont))
            mylst.Add(String.Format("Moeda: {0}", item.Extrato.Moeda))
            mylst.Add(String.Format("Notas: {0}", item.Extrato.Notas))
            Dim str As String = If(item.Extrato.Tratado, "Sim", "Não")
            mylst.Add(String.Format("Tratado: {0}", str))

            ' Visualizar

            Dim frm As New JGenerico()
            frm.Width = 500
            frm.Height = 300
            frm.Text = "EXTRATO"


            ' A multiline text box docked at the top of a 500x300 window shows one statement field
            ' per line.
            Dim txt As New TextBox()
            txt.Multiline = True
            txt.ScrollBars = ScrollBars.Both

            txt.Dock = DockStyle.Top
            txt.Text = String.Join(vbCrLf, mylst)

            frm.Controls.Add(txt)
            frm.ShowDialog()


        End If


    End Sub
End Class
