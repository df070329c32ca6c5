' Lets the user link each extra activity of the current school year to a payment plan through a
' combo column in the grid, and saves only the rows whose plan changed. PopulateForm must run
' before the form is shown. It loads the access data, the activities and the plan list, then fills
' the combo and the grid. On save, the changed rows go to the service, and two callbacks receive
' the full updated list and the activities moved between plans.
Imports MilaLia.Core
Imports MilaLia.Reporting
Imports Faturacao.DTOs

Public Class JConfAtividadesExtraPlano
    Private _dadosAcesso As AcessoServico
    Private dirtyWarning As New WarningOnDirty()

    Public Gravou As Action(Of List(Of AtividadeExtraPlano))
    Public Property PlanosAlterados As Action(Of Dictionary(Of Integer, AtividadeExtraPlano))

    Public Sub PopulateForm()
        dirtyWarning.SetOriginalWarningControlTemplate()
        ' Warnings stay off while the grid is filled, so loading does not mark the form dirty.
        ' They are switched back on at the end.
        dirtyWarning.SetWarningsToEnableTo(False)


        Dim appService As New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent())

        _dadosAcesso = appService.Get(1)

        ' This must run first, because the combo and the grid both read the two collections it
        ' loads.
        CarregaDados()
        PreencheComboPlano()
        PreencheGrid()
        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private _lstAtividades As New List(Of AtividadeExtraPlano)
    Private _servAtiv As New Faturacao.DBASE.Services.AtividadesExtraService
    Private _dcIdPlanoDescricao As New Dictionary(Of Integer, String)
    Private Sub CarregaDados()
        _lstAtividades = _servAtiv.GetAtividadesAssociadasPlano(SessionHelper.AnoLetivoInteiro)
        Dim appService As New API.V1.PlanosDePagamento(ApplicationHelper.GetCnnStrIdent())
        _dcIdPlanoDescricao = appService.GetDictIdPlanoDescricao(SessionHelper.AnoLetivoInteiro)
    End Sub

    Private Sub JConfAtividadesExtraPlano_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(btGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty(New Gizmox.WebGUI.Forms.Control() {DGDados})
    End Sub

    Private Sub PreencheGrid()
        DGDados.Rows.Clear()
        For Each it As AtividadeExtraPlano In _lstAtividades
            ' A plan missing from the dictionary is shown as 0, the blank entry, so the cell never
            ' holds a value the combo cannot display.
            Dim planoAtividade As Integer = 0
            If _dcIdPlanoDescricao.ContainsKey(it.FkPlano) Then
                planoAtividade = it.FkPlano
            End If
            Dim rowI As Integer = DGDados.Rows.Add({it.DescricaoAtividade, planoAtividade})
            ' The row keeps the original object so saving can compare its stored plan with the
            ' selected one.
            DGDados.Rows(rowI).Tag = it
        Next
    End Sub


    Private Sub DGDados_CellContentClick(sender As System.Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGDados.CellContentClick
        If e.RowIndex < 0 Then Return

    End Sub

    Private Sub PreencheComboPlano()
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        ' ID 0 with an empty description stands for "no plan".
        dt.Rows.Add(New Object() {0, ""})

        For Each kvp As KeyValuePair(Of Integer, String) In _dcIdPlanoDescricao
            dt.Rows.Add(New Object() {kvp.Key, kvp.Value})
        Next

        dt.AcceptChanges()
        dgCmbPlano.DataSource = dt
        dgCmbPlano.DisplayMember = "Descricao"
        dgCmbPlano.ValueMember = "ID"
    End Sub


    Private Sub btGravar_Click(sender As System.Object, e As System.EventArgs) Handles btGravar.Click
        ' With no activities, nothing is saved and the form stays open.
        If _lstAtividades.Count = 0 Then Return

        Dim lst As New List(Of AtividadeExtraPlano)
        Dim dcPlanoAntigo As New Dictionary(Of Integer, AtividadeExtraPlano)

        For Each row As Gizmox.WebGUI.Forms.DataGridViewRow In DGDados.Rows
            Dim aep As AtividadeExtraPlano = row.Tag
            Dim planoSelect As Integer = CInt(row.Cells(dgCmbPlano.Index).Value)

            ' Unchanged rows are skipped, so only real changes reach the service.
            If aep.FkPlano = planoSelect Then Continue For

            ' Only moves from one real plan to another are recorded. For example, plan 3 changed
            ' to 5 gives an entry with plan 5 and FkPlanoAntigo 3. A change from or to 0 is saved
            ' but not recorded here.
            If aep.FkPlano > 0 AndAlso planoSelect > 0 Then
                Dim aep2 As New AtividadeExtraPlano(aep.FkAtividade, planoSelect, aep.DescricaoAtividade)
                aep2.FkPlanoAntigo = aep.FkPlano
                dcPlanoAntigo(aep.FkAtividade) = aep2
            End If

            ' This changes the same object held in _lstAtividades, so Gravou receives the updated
            ' plans.
            aep.FkPlano = planoSelect
            lst.Add(aep)
        Next

        _servAtiv.SaveConfAtividadePlano(SessionHelper.AnoLetivoInteiro, lst, Utils.DaNomeUtilizador())

        If Gravou IsNot Nothing Then Gravou.Invoke(_lstAtividades)
        'Alterar QL

        If Me.PlanosAlterados IsNot Nothing Then Me.PlanosAlterados.Invoke(dcPlanoAntigo)

        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub btConfigurar_Click(sender As System.Object, e As System.EventArgs) Handles btConfigurar.Click
        Dim cfgR As New JListaPlanoRepeticoes()
        cfgR.PopulateForm()
        cfgR.ShowDialog()
    End Sub

    Private Sub btVerLogs_Click(sender As System.Object, e As System.EventArgs) Handles btVerLogs.Click
        Dim listalog As New JLogAtividadesExtra()
        listalog.PopulateForm()
        listalog.ShowDialog()
    End Sub
End Class
