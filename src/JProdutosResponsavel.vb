' Lets the user pick which catalogue products belong to a Responsavel and returns the choice
' through the Seleccionou event. PopulateForm must run first: it seeds the tick set from the
' Responsavel's product ids, loads the full catalogue and the payment plans, and fills the grid.
' The text, plan and applied-only filters rebuild the grid from the full catalogue through Filtra
' and Preenche. Tick clicks keep _hashIdProdAplicados in step, so ticks survive rows being
' filtered out. BtAplicar merges the visible ticks with the hidden ones and writes the result
' back.
Imports Gizmox.WebGUI.Forms

Public Class JProdutosResponsavel

    Inherits MilaLia.Core.Web.FormBase
    Dim ApiAcesso As API.V1.AcessoAoServico
    ''' <summary>
    ''' Full catalogue keyed by product id; every filter starts from it, so narrowing the grid never
    ''' drops products from later searches.
    ''' </summary>
    Dim DicIdProduto As Dictionary(Of Integer, Artigos)
    Dim _resp As Responsavel
    Public Event Seleccionou(resp As Responsavel)
    ''' <summary>
    ''' Ids ticked so far, including products the current filter hides; Preenche uses it to restore
    ''' tick marks and BtAplicar to keep hidden choices.
    ''' </summary>
    Dim _hashIdProdAplicados As New HashSet(Of Integer)

    ''' <summary>
    ''' Plans listed in cmbPlanos, kept so Filtra can find the selected plan's product lines by id.
    ''' </summary>
    Private _lstPlanos As List(Of PlanoPagamento)

    Public Sub PopulateForm(resp As Responsavel)
        Dim cnnIdent As String
        cnnIdent = ApplicationHelper.GetCnnStrIdent

        _resp = resp
        Dim ApiArtigo As API.V1.ArtigosServicos
        ApiArtigo = New API.V1.ArtigosServicos(cnnIdent)

        ' The set is a copy of the list, so grid ticks leave the Responsavel's own list unchanged
        ' until Aplicar is pressed.
        _hashIdProdAplicados = New HashSet(Of Integer)(_resp.IdsProdutos)
        DicIdProduto = ApiArtigo.GetDcArtigos(True)

        PreencheComboPlanos()
        Preenche(DicIdProduto)

    End Sub

    Private Sub Preenche(ByVal Dados As Dictionary(Of Integer, Artigos))
        DGProdutos.Rows.Clear()
        For Each IdArt In Dados.Keys
            Dim prod = Dados(IdArt)
            Dim _aplicado As Boolean = False
            If _hashIdProdAplicados.Contains(IdArt) Then
                _aplicado = True
            End If
            ' Values follow the grid column order, with the tick cell last; the product goes in
            ' Tag so the handlers can read its Id from any row.
            Dim iRow = DGProdutos.Rows.Add(prod.Referencia, prod.Descricao, prod.Preco.ToString("F"), _aplicado)
            DGProdutos.Rows(iRow).Tag = prod
        Next

    End Sub

    Private Sub BtAplicar_Click(sender As Object, e As EventArgs) Handles BtAplicar.Click
        Dim lstIds As New List(Of Integer)
        Dim hashIdVisiveis As New HashSet(Of Integer)
        ' Rows now in the grid are read from their tick cells; ticked products hidden by the last
        ' filter are taken from _hashIdProdAplicados.
        For Each row As DataGridViewRow In DGProdutos.Rows()
            Dim prod As Artigos
            prod = row.Tag
            hashIdVisiveis.Add(prod.Id)
            Dim Selected As Boolean
            Selected = row.Cells(dgChkSel.Index).Value
            If Selected Then
                lstIds.Add(prod.Id)
            End If

        Next
        lstIds.AddRange(_hashIdProdAplicados.Where(Function(id) Not hashIdVisiveis.Contains(id)))
        _resp.IdsProdutos = lstIds

        Me.Close()
        Me.Dispose()

        RaiseEvent Seleccionou(_resp)
    End Sub

#Region "FILTROS"
    Private Function Filtra() As Dictionary(Of Integer, Artigos)
        Dim s_filtroGenerico As String
        ' Descricao and Referencia are compared in upper case. Text "ab" therefore finds
        ' "Caderno abc" and reference "ab12". Empty text matches every
        ' product.
        s_filtroGenerico = txtProcurar.Text.ToUpper


        Dim qry As IEnumerable(Of KeyValuePair(Of Integer, Artigos))

        ' Applied-only mode tests _resp.IdsProdutos, which holds the list as opened, not the ticks
        ' made since.
        If chkMostrarAplicados.Checked Then

            qry = From x In DicIdProduto
                  Where (x.Value.Descricao.ToUpper.Contains(s_filtroGenerico) _
                      OrElse x.Value.Referencia.ToUpper.StartsWith(s_filtroGenerico)) _
                          AndAlso _resp.IdsProdutos.Contains(x.Value.Id)

        Else

            qry = From x In DicIdProduto
                  Where x.Value.Descricao.ToUpper.Contains(s_filtroGenerico) _
                      OrElse x.Value.Referencia.ToUpper.StartsWith(s_filtroGenerico)
        End If

        Dim idPlano As Integer
        idPlano = cmbPlanos.SelectedValue

        If idPlano > 0 Then
            Dim plano As PlanoPagamento
            plano = _lstPlanos.Find(Function(x) x.Id = idPlano)

            Dim hashIdProdutos = New HashSet(Of Integer)(plano.LinhasPlano.Select(Function(x) x.IdProduto))

            If plano IsNot Nothing Then
                qry = qry.Where(Function(x) hashIdProdutos.Contains(x.Value.Id))
            End If
        End If

        Return qry.ToDictionary(Function(x) x.Key, Function(y) y.Value)
    End Function


    Private Sub txtProcurar_EnterKeyDown(ByVal objSender As System.Object, ByVal objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtProcurar.EnterKeyDown
        Preenche(Filtra)
    End Sub

    Private Sub chkMostrarAplicados_CheckedChanged(sender As Object, e As EventArgs) Handles chkMostrarAplicados.CheckedChanged
        ' Only user changes refilter the grid; a change made from code, while the box is
        ' unfocused, is ignored.
        If Me.chkMostrarAplicados.Focused = False Then Exit Sub
        Preenche(Filtra)
    End Sub

#End Region


    Private Sub chkMarcar_CheckedChanged(sender As Object, e As EventArgs) Handles chkMarcar.CheckedChanged
        If Me.chkMarcar.Focused = False Then Exit Sub

        Me.DGProdutos.Visible = False
        ' The set is rebuilt from the rows now shown. Ticking all keeps only visible products, and
        ' unticking all also clears ticks on hidden products.
        _hashIdProdAplicados = New HashSet(Of Integer)

        For Each row As DataGridViewRow In DGProdutos.Rows()
            row.Cells(dgChkSel.Index).Value = Me.chkMarcar.Checked

            Dim prod As Artigos
            prod = row.Tag

            If Me.chkMarcar.Checked Then
                _hashIdProdAplicados.Add(prod.Id)
            End If
        Next

        Me.DGProdutos.Visible = True
    End Sub

    'catalogos
    Private Sub PreencheComboPlanos()
        '----------------------------------------------
        '---------- PREENCHE COMBO PLANOS -------------
        '----------------------------------------------
        Dim ApiPlanoPagamento As API.V1.PlanosDePagamento
        ApiPlanoPagamento = New API.V1.PlanosDePagamento(ApplicationHelper.GetCnnStrIdent)

        ' Only plans of the session's school year are offered, sorted by name for the combo.
        _lstPlanos = ApiPlanoPagamento.GetAnoLetivo(SessionHelper.AnoLetivoInteiro)
        _lstPlanos = (From plano In _lstPlanos Order By plano.Nome Ascending).ToList()

        Dim t2 As New DataTable
        t2.Columns.Add("ID", GetType(Integer))
        t2.Columns.Add("Descricao", GetType(String))
        t2.AcceptChanges()

        ' First entry with id 0, which Filtra reads as "no plan filter".
        t2.Rows.Add(0, "<Todos os produtos>")

        For Each Plano In _lstPlanos
            t2.Rows.Add(Plano.Id, Plano.Nome)
        Next

        t2.AcceptChanges()

        Me.cmbPlanos.DataSource = t2
        Me.cmbPlanos.DisplayMember = "Descricao"
        Me.cmbPlanos.ValueMember = "ID"
    End Sub

    Private Sub cmbPlanos_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbPlanos.SelectedValueChanged
        ' Setting DataSource in PreencheComboPlanos can raise this event while the combo is
        ' unfocused; the Focused test skips that case.
        If Me.cmbPlanos.Focused = False Then Exit Sub
        Preenche(Filtra)
    End Sub

    Private Sub DGProdutos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGProdutos.CellContentClick
        ' A negative row index means the header row was clicked.
        If e.RowIndex < 0 Then Exit Sub

        Dim row As DataGridViewRow
        row = DGProdutos.Rows.Item(e.RowIndex)

        If e.ColumnIndex = Me.dgChkSel.Index Then

            Dim prod As Artigos
            prod = row.Tag

            ' Mirrors the tick cell into the set so the choice outlasts later filtering and
            ' reaches BtAplicar.
            If row.Cells(dgChkSel.Index).Value Then
                _hashIdProdAplicados.Add(prod.Id)
            Else
                If _hashIdProdAplicados.Contains(prod.Id) Then
                    _hashIdProdAplicados.Remove(prod.Id)
                End If
            End If
        End If
    End Sub
End Class
