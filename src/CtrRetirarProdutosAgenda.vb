' Lets the user pick a school year, lists the distinct products in that year's agenda lines and
' deletes the checked products from those agendas. PopulateForm must run first: it creates the
' AgendaService, fills the year combo and leaves it with no selection. Picking a year by hand
' reloads the lines and rebuilds the grid, with each row's Tag holding the first LinhaAgenda found
' for that product. btApagar reads the checked rows and calls ApagaProdutosAgenda once per row,
' passing the selected year.
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Services.Agendas
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Web

Public Class CtrRetirarProdutosAgenda
    Inherits UserControlBase


    Public Event ErroConcurrencial()

    Private dirtyWarning As New WarningOnDirty
    Private ApiAgenda As AgendaService

    Private _lstAgenda As New List(Of Agenda)
    Private _linhasAgenda As New List(Of LinhaAgenda)
    Private _DadosAcesso As AcessoServico
    Private _Utilizador As String = ""

    Private _ListaAnosLetivos As List(Of Integer)

    Public Sub PopulateForm(ByVal ListaAnosLetivos As List(Of Integer))

        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        Dim alet As New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        _DadosAcesso = alet.Get(1)

        _ListaAnosLetivos = ListaAnosLetivos

        ApiAgenda = New AgendaService

        PrencheComboAnosLetivos()
        ' At this point the combo has just been cleared, so this call returns at once and nothing
        ' is loaded until the user picks a year.
        CarregaDadosAgenda()

        dirtyWarning.SetWarningsToEnableTo(True)
        _Utilizador = Utils.DaNomeUtilizador
    End Sub

    Private Sub CarregaDadosAgenda()
        ' With no year selected the method returns early, so both lists keep whatever they held
        ' before.
        If CmbAnoLetivo.SelectedItem Is Nothing Then
            Exit Sub
        End If

        Dim anoLetivo As Integer = CmbAnoLetivo.SelectedValue

        _lstAgenda = ApiAgenda.GetAgendasAnoLetivo(anoLetivo)
        ' The IDs of every agenda in the year are gathered so that all of their lines come back in
        ' a single call.
        Dim listaID As List(Of Integer) = _lstAgenda.Select(Function(x) x.ID).ToList
        _linhasAgenda = ApiAgenda.GetLinhasAgendas(listaID)
        'Elimina produtos que já estão associados a uma ficha frequencia
        _linhasAgenda = _linhasAgenda.FindAll(Function(x) String.IsNullOrEmpty(x.IDdoc) AndAlso x.IdPlano = 0)

    End Sub


    Private Sub PreencheGrid(lst As List(Of LinhaAgenda))

        DGAgenda.Rows.Clear()

        Dim listaProdutos As New HashSet(Of String)

        For Each item As LinhaAgenda In lst
            'Cria uma chave única para cada produto
            Dim chaveUnica As String = item.IdProduto & "_" & item.NomeProd & "_" & item.Descricao & "_" & item.Referencia

            'Verifica se já existe o produto na lista filtrada
            If listaProdutos.Contains(chaveUnica) Then
                Continue For
            End If

            'Adiciona o produto à lista filtrada
            listaProdutos.Add(chaveUnica)

            ' New rows take the current state of chkMarcar, so a rebuilt grid matches the
            ' select-all box.
            Dim indx As Integer = DGAgenda.Rows.Add(item.NomeProd, item.Descricao, chkMarcar.Checked)
            Dim row As DataGridViewRow = DGAgenda.Rows(indx)
            row.Tag = item
        Next

    End Sub


    Private Sub PrencheComboAnosLetivos()
        Utils.PreencheComboAnoLetivo(CmbAnoLetivo, _ListaAnosLetivos, SessionHelper.NIFEscola)
        CmbAnoLetivo.SelectedItem = Nothing
    End Sub

    Private Sub GravaLOG()

    End Sub

    Private Sub CmbAnoLetivo_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbAnoLetivo.SelectedValueChanged
        ' Only a change made while the combo has focus reloads, so the selection cleared during
        ' PopulateForm starts no load.
        If Not CmbAnoLetivo.Focused Then
            Exit Sub
        End If
        CarregaDadosAgenda()
        PreencheGrid(_linhasAgenda)
    End Sub

    Private Sub CtrRetirarProdutosAgenda_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btApagar_Click(sender As Object, e As EventArgs) Handles btApagar.Click

        If CmbAnoLetivo.SelectedItem Is Nothing Then
            MyMsg.W("Indique o ano letivo")
            Exit Sub
        End If

        Dim lstLinhaAg As List(Of LinhaAgenda) = GetSelecionados()

        If lstLinhaAg.Count = 0 Then
            MyMsg.W("Indique os produtos que pretende remover")
            Exit Sub
        End If

        Dim anoLetivo As Integer = CmbAnoLetivo.SelectedValue

        For Each item As LinhaAgenda In lstLinhaAg
            ' The call passes the year and the same product fields that form the grid key, not the
            ' ID of the tagged line.
            ApiAgenda.ApagaProdutosAgenda(anoLetivo, item.IdProduto, item.Referencia, item.NomeProd, item.Descricao)
        Next
        ' The grid is not rebuilt here, so deleted products stay listed until a year is picked
        ' again.
        MyMsg.W("Concluido")
    End Sub

    Private Function GetSelecionados() As List(Of LinhaAgenda)
        Dim _lst As New List(Of LinhaAgenda)
        For Each item As DataGridViewRow In DGAgenda.Rows
            ' Selection comes only from grid rows, so each distinct product is sent once, whatever
            ' number of lines it has.
            Dim c As Boolean = item.Cells(dgChkUsar.Index).Value
            If c Then
                Dim LinhaAg As LinhaAgenda = item.Tag
                _lst.Add(LinhaAg)
            End If
        Next
        Return _lst
    End Function

    Private Sub MarcarDesmarcarTodos()
        DGAgenda.Visible = False
        For Each item As DataGridViewRow In DGAgenda.Rows
            item.Cells(dgChkUsar.Index).Value = chkMarcar.Checked
        Next
        DGAgenda.Visible = True
    End Sub


    Private Sub chkMarcar_CheckedChanged(sender As Object, e As EventArgs) Handles chkMarcar.CheckedChanged
        ' The same focus guard keeps changes made in code from marking or unmarking every row.
        If Not chkMarcar.Focused Then
            Exit Sub
        End If
        MarcarDesmarcarTodos()
    End Sub
End Class
