' Lists multibanco payments between two dates in a grid, lets the user tick rows, shows the sum of
' the ticked values and opens a receipt dialog for the ticked items. PopulateForm should run
' first, because it stores the access data that FillGrid passes to the payment service. Each row
' keeps its DadosMB record in Tag, and the total, receipt and edit handlers read it back from
' there. When the receipt dialog raises GravouRecibos, the grid is reloaded.
Imports System.Linq
Imports Gizmox.WebGUI.Forms
Imports Faturacao.DBASE.Models.Multibanco
Imports Faturacao.DBASE.Services.Multibanco
Imports Faturacao.Dominio
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Services

Public Class IFTHENPAYoutros
    Inherits MilaLia.Core.Web.UserControlBase

    Dim idsAlunos As List(Of Integer)
    ''' <summary>
    ''' Set by PopulateForm and handed to GetListaPagamentosParaRecibo; it stays Nothing until then.
    ''' </summary>
    Private dadosDeAcesso As AcessoServico

    Public Sub PopulateForm(dados As AcessoServico)
        dgcEditar.Image = MyResources.GetIcon(MyResourcesIcons.lapis)

        dadosDeAcesso = dados
        Dim servicoDb As New ConfigMultibancoService

        ' The date filter group is hidden only when an active configuration exists under the type
        ' name of IZIpayConfig.
        Dim config As ConfigMultibanco = servicoDb.GetConfiguracaoAtiva((New ExternalServices.Multibanco.IZIpayConfig).GetType.Name)
        If config IsNot Nothing Then
            gbFiltroDatas.Visible = False

        End If


    End Sub
    Private Sub FillGrid()
        Dim dataini As Date = DpDataCobIni.Value
        Dim dataFim As Date = dpDataCobFinal.Value

        Dim Services As New ConfigMultibancoService

        Dim dados As New List(Of Faturacao.Services.DadosMB)
        ' If no service is returned, dados stays empty, so the grid is only cleared and the total
        ' shows 0.
        Dim service As ExternalServices.Multibanco.IReferenciasMultibanco = Services.GetService
        If service IsNot Nothing Then
            dados = service.GetListaPagamentosParaRecibo(dataini, dataFim, dadosDeAcesso)

        End If

        DG.Rows.Clear()
        For Each item As DadosMB In dados
            DG.Rows.Add(item.NomeCliente, item.NIF, item.Documento, item.Referencia, item.Data.ToString("dd-MM-yyyy"), item.DataPagamento, item.Valor)
            ' The source record rides on the row, so later handlers never parse cell text.
            DG.LastRow().Tag = item

        Next
        CalculaTotal()

    End Sub

    Private Sub BtImportarRelatorio_Click(sender As Object, e As EventArgs) Handles BtImportarRelatorio.Click

        Dim dataini As Date = DpDataCobIni.Value
        ' Only the years are compared, so 15-12-2023 to 10-01-2024 is refused.
        If dpDataCobFinal.Value.Year <> dataini.Year Then
            MyMsg.W("O ano da data inicial tem que ser igual ao ano da data final")
            Exit Sub
        End If

        FillGrid()

    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim itensSelecionados As New List(Of DadosMB)

        For Each Row As DataGridViewRow In DG.Rows

            With Row
                Dim Checked As Boolean = Row.Cells(dgcChecked.Name).Value

                If Not Checked Then Continue For
                Dim item As DadosMB = TryCast(Row.Tag, DadosMB)
                itensSelecionados.Add(item)

            End With
        Next
        ' With nothing ticked, no dialog opens.
        If Not itensSelecionados.Any Then
            Exit Sub
        End If


        Dim jRecibos As New JReciboPagamentoMB
        ' The dialog takes its access data from ApplicationHelper.DadosAcesso, not from the value
        ' stored by PopulateForm.
        jRecibos.PopulateForm(ApplicationHelper.DadosAcesso(), itensSelecionados, False, False)

        ' The handler is attached before the modal dialog opens, so a save reloads the grid, which
        ' drops every tick and resets the total.
        AddHandler jRecibos.GravouRecibos, AddressOf FillGrid
        jRecibos.ShowDialog()

    End Sub
    Private Sub CalculaTotal()
        Dim total As Decimal = 0
        For Each Row As DataGridViewRow In DG.Rows

            With Row
                Dim Checked As Boolean = Row.Cells(dgcChecked.Name).Value

                If Not Checked Then Continue For
                Dim item As DadosMB = TryCast(Row.Tag, DadosMB)

                Dim valor As Decimal = item.Valor
                total += valor


            End With
        Next
        ' Ticked values of 10.50 and 4.25 give 14.75.
        TxtTotalRemessas.Text = total.ToString()

    End Sub

    Private Sub DG_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG.CellClick
        If e.ColumnIndex = dgcChecked.Index Then
            ' A click can reach here before the tick is committed; DG_CellContentClick
            ' recalculates once more.
            CalculaTotal()
        ElseIf e.ColumnIndex = dgcEditar.Index AndAlso e.RowIndex >= 0 Then
            Dim row As DataGridViewRow = DG.Rows(e.RowIndex)
            Dim Dados As DadosMB = TryCast(row.Tag, DadosMB)
            ' The invoice dialog opens only when the row's NIF is a key of DicNifTurma; otherwise
            ' the click does nothing.
            If Not VariaveisGlobais.DicNifTurma.ContainsKey(Dados.NIF) Then
            Else
                Dim dadosAluno As DadosAluno = VariaveisGlobais.DicNifTurma(Dados.NIF)
                Dim jFatura As New JDadosFatura
                jFatura.PopulateForm(dadosAluno, Dados.DocumentoPrimavera)
                jFatura.ShowDialog()
            End If
        End If
    End Sub

    Private Sub DG_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG.CellContentClick
        ' The tick holds its new value only once its content click is handled.
        If e.ColumnIndex = dgcChecked.Index Then CalculaTotal()
    End Sub

    Private Sub cbxSelectAll_CheckedChanged(sender As Object, e As EventArgs) Handles cbxSelectAll.CheckedChanged

        Dim checked As Boolean = cbxSelectAll.Checked


        For Each row As DataGridViewRow In DG.Rows
            With row
                row.Cells(dgcChecked.Index).Value = checked
            End With
        Next
        ' All cells are set first, so the total is computed once rather than once per row.
        CalculaTotal()

    End Sub

End Class
