' Lists payments returned by PagamentosMBService for a date range in a grid, keeps a running total
' of the ticked rows, and opens receipt or invoice-data dialogs from the grid. PopulateForm has to
' run first, because FillGrid uses the service it creates. Each row's Tag holds its source
' DadosMB, which the total, receipt and edit handlers read back. When the receipt dialog raises
' GravouRecibos, the grid is reloaded.
Imports MilaLia.Core.Web
Imports MilaLia.Infrastructure
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Common.Resources
Imports System.Linq
Imports System.Collections.Generic
Imports Faturacao.Services

Public Class IFTHENPAY
    Inherits UserControlBase

#Region " Declarations "

    Private pservice As PagamentosMBService
    Dim idsAlunos As List(Of Integer)
    Dim dadosDeAcesso As AcessoServico
#End Region
#Region " Commands "
    Public Sub PopulateForm(ByVal dados As AcessoServico)
        ' The service is built from the passed access data and the application's connection
        ' identifier.
        pservice = New PagamentosMBService(dados, ApplicationHelper.CnnIdent())
        Me.dgcEditar.Image = MyResources.GetIcon(MyResourcesIcons.lapis)
        dadosDeAcesso = dados
    End Sub
    Private Sub FillGrid()
        Dim dataIni As Date = DpDataCobIni.Value
        Dim dataFim As Date = dpDataCobFinal.Value

        Dim result = pservice.GetListaPagamentosParaRecibo(dataIni, dataFim)

        ' Clearing first keeps a reload after receipts are saved from duplicating rows.
        DG.Rows.Clear()
        For Each elem In result
            With DG.Rows
                .Add(elem.NomeCliente, elem.NIF, elem.Documento, elem.Referencia, elem.Data.ToString("dd-MM-yyyy"), elem.DataPagamento, elem.Valor)
            End With
            ' The whole item is kept on the row, so later handlers read Valor, NIF and document
            ' from it and not from the formatted cells.
            DG.LastRow().Tag = elem
        Next

        CalculaTotal()

    End Sub
    Private Sub BtImportarRelatorio_Click(sender As System.Object, e As System.EventArgs) Handles BtImportarRelatorio.Click
        Dim dataIni As Date = DpDataCobIni.Value
        Dim dataFim As Date = dpDataCobFinal.Value

        ' Only the years are compared, so 15-12 to 10-01 of the next year is rejected.
        If dataFim.Year <> dataIni.Year Then
            MyMsg.W("O ano da data inicial tem que ser igual ao ano da data final")
            Exit Sub
        End If

        FillGrid()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim receiptMenu As JReciboPagamentoMB
        Dim selected As New List(Of DadosMB)

        Dim row As Gizmox.WebGUI.Forms.DataGridViewRow
        For Each rowB As Gizmox.WebGUI.Forms.DataGridViewRow In DG.Rows
            row = rowB
            ' Only rows whose tick cell converts to True are passed to the receipt dialog.
            Dim insert As Boolean = CBool(rowB.Cells(dgcChecked.Name).Value)
            If Not insert Then Continue For
            Dim dados As DadosMB = TryCast(rowB.Tag, DadosMB)

            selected.Add(dados)
        Next

        ' With nothing ticked, no dialog opens.
        If Not selected.Any Then
            Exit Sub
        End If

        receiptMenu = New JReciboPagamentoMB
        receiptMenu.PopulateForm(ApplicationHelper.DadosAcesso(), selected)
        ' After this dialog saves its receipts, the grid is refetched for the same dates.
        AddHandler receiptMenu.GravouRecibos, AddressOf FillGrid
        receiptMenu.ShowDialog()
    End Sub

#End Region

    ''' <summary>
    ''' Sums the Valor of ticked rows from each row's Tag; for example, ticked rows of 10.50 and
    ''' 4.25 show 14.75.
    ''' </summary>
    Private Sub CalculaTotal()
        Dim total As Decimal = 0
        Dim insert As Boolean
        Dim row As Gizmox.WebGUI.Forms.DataGridViewRow
        For Each rowB As Gizmox.WebGUI.Forms.DataGridViewRow In DG.Rows
            row = rowB
            insert = CBool(rowB.Cells(dgcChecked.Name).Value)
            If Not insert Then Continue For

            Dim dados As DadosMB = TryCast(rowB.Tag, DadosMB)

            Dim val As Decimal = CDec(dados.Valor)
            total += val
        Next

        TxtTotalRemessas.Text = total.ToString()
    End Sub

    Private Sub DG_CellClick(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DG.CellClick
        ' A click on the tick column recalculates the total.
        If e.ColumnIndex = dgcChecked.Index Then
            CalculaTotal()
        ElseIf e.ColumnIndex = dgcEditar.Index AndAlso e.RowIndex >= 0 Then
            Dim row = DG.Rows(e.RowIndex)
            Dim dadosItem = TryCast(row.Tag, DadosMB)
            ' A row whose NIF has no entry in the global dictionary opens no dialog.
            If Not VariaveisGlobais.DicNifTurma.ContainsKey(dadosItem.NIF) Then
                Exit Sub
            End If

            Dim dadosAluno As DadosAluno = VariaveisGlobais.DicNifTurma(dadosItem.NIF)

            Dim iDadosFatura As New JDadosFatura
            iDadosFatura.PopulateForm(dadosAluno, dadosItem.DocumentoPrimavera)
            iDadosFatura.ShowDialog()
        End If
    End Sub

    Private Sub DG_CellContentClick(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DG.CellContentClick
        ' The tick holds its new value only once its content click is handled.
        If e.ColumnIndex = dgcChecked.Index Then CalculaTotal()
    End Sub

    Private Sub cbxSelectAll_CheckedChanged(sender As Object, e As EventArgs) Handles cbxSelectAll.CheckedChanged
        Dim chk As Boolean = cbxSelectAll.Checked
        Dim row As Gizmox.WebGUI.Forms.DataGridViewRow
        ' Every row takes the header box's state, and the total is then computed once.
        For Each rowB As Gizmox.WebGUI.Forms.DataGridViewRow In DG.Rows
            row = rowB
            rowB.Cells(dgcChecked.Index).Value = chk
        Next

        CalculaTotal()
    End Sub
End Class
