' A product picker. PopulateForm takes the references already chosen and loads every article along
' with the family and subfamily descriptions. It then fills the two filter combos and the grid.
' When OK is pressed, the form raises EscolheuDados with the chosen references in upper case. The
' chosen references live in _lstRefsProdutos and not only in the grid, because each filter change
' clears the rows. GuardaMarcacoes copies the grid's ticks into that list before every rebuild and
' before the selection is read. In single-choice mode the tick column is hidden, the current row
' is the choice, and a double-click acts as OK.
Imports Faturacao.Services
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Forms
Imports InovarMais.ConfiguracoesEscola
Imports Faturacao.ExternalServices

Public Class JEscolherProdutos
    Inherits MilaLia.Core.Web.FormBase

    Private _cnnIdent As String = ""

    ''' <summary>
    ''' Full catalogue sorted by description. Filtra and GetSel read from this list, never from the
    ''' grid rows.
    ''' </summary>
    Private _lstProdutos As New List(Of Artigos)
    ''' <summary>
    ''' Upper-cased references of ticked products. It survives grid rebuilds and is matched against
    ''' art.Referencia.ToUpper().
    ''' </summary>
    Private _lstRefsProdutos As List(Of String)
    Private dirtyWarning As New WarningOnDirty

    Public Event EscolheuDados(ByVal LstRefsProdutos As List(Of String))

    ''' <summary>
    ''' Maps a code to its description. A code that is not here is shown as the raw code.
    ''' </summary>
    Private _dcFam As New Dictionary(Of String, String)
    Private _dcSubFam As New Dictionary(Of String, String)
    Private _permiteSoEscolherUm As Boolean = False

    Public Sub PopulateForm(ByVal lstRefsProdutos As List(Of String), ByVal permiteSoEscolherUm As Boolean)
        ' Copied, so that ticking or unticking never changes the list the caller passed in.
        _lstRefsProdutos = New List(Of String)(lstRefsProdutos)
        ' The warning stays disabled while the form is loading, so filling the controls is not
        ' treated as a user change.
        dirtyWarning.SetWarningsToEnableTo(False)
        dirtyWarning.SetOriginalWarningControlTemplate()
        _cnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        _permiteSoEscolherUm = permiteSoEscolherUm
        If _permiteSoEscolherUm Then
            chkSelTodos.Visible = False
            dgChkUsar.Visible = False
            ' The description column takes over the width of the hidden tick column.
            dgtDescricao.Width += dgChkUsar.Width
        End If
        ' Must run before the combos are filled, because GetFamilias reads _lstProdutos and the
        ' labels come from _dcFam.
        CarregaDados()
        pnlFamilia.Visible = True
        dgtFamilia.Visible = True
        dgtSubfamilia.Visible = True
        PreencheComboFamilias()
        ' cmbFamilia's value is "" at this point, so subfamilies from every family are listed.
        PreencheComboSubFamilias(cmbFamilia.SelectedValue)

        If FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola) Then
            dgtSubfamilia.Visible = False
            lblSubFamilia.Visible = False
            cmbSubFamilia.Visible = False
        End If

        PreencheGrid(Filtra)
        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private Sub CarregaDados()
        Dim insArtigos As New API.V1.ArtigosServicos(_cnnIdent)
        _lstProdutos = (From artigo In insArtigos.Get(False)
                        Order By artigo.Descricao).ToList

        Dim insFam As New API.V2.APIFamilias(_cnnIdent)
        Dim lstFamilias = (From fam In insFam.GetFamilias()
                           Order By fam.Descricao).ToList
        Dim lstSubFamilias = (From fam In insFam.GetSubFamilias()
                              Order By fam.Descricao).ToList

        ' If two entries share a code, the indexer assignment keeps the later description instead
        ' of throwing.
        _dcFam = New Dictionary(Of String, String)
        _dcSubFam = New Dictionary(Of String, String)
        For Each fam In lstFamilias
            _dcFam(fam.Familia) = fam.Descricao
        Next
        For Each fam In lstSubFamilias
            _dcSubFam(fam.SubFamilia) = fam.Descricao
        Next
    End Sub

    Private Sub PreencheGrid(lista As List(Of Artigos))
        ' Ticks made on the current rows are stored in the list before the rebuild.
        GuardaMarcacoes()
        DGProdutos.Rows.Clear()
        For Each art In lista
            Dim ell = _lstRefsProdutos.Contains(art.Referencia.ToUpper())
            ' Example: code "01" mapped to "Papelaria" shows "Papelaria". An unmapped "99" shows
            ' "99", and Nothing shows an empty cell.
            Dim fam = If(art.Familia IsNot Nothing AndAlso _dcFam.ContainsKey(art.Familia), _dcFam(art.Familia), art.Familia)
            Dim sf = If(art.SubFamilia IsNot Nothing AndAlso _dcSubFam.ContainsKey(art.SubFamilia), _dcSubFam(art.SubFamilia), art.SubFamilia)
            ' The value order must match the grid's column order: reference, description, family,
            ' subfamily, tick.
            Dim i = DGProdutos.Rows.Add(art.Referencia.ToUpper(), art.Descricao, fam, sf, ell)
            Dim row = DGProdutos.Rows(i)
            ' The Tag lets GuardaMarcacoes and GetSel map a row back to its article.
            row.Tag = art
        Next
    End Sub

    ''' <summary>
    ''' Only rows currently in the grid are synced, so products filtered out keep their earlier
    ''' state. Example: tick A, filter A out, untick B; the list keeps A and drops B.
    ''' </summary>
    Private Sub GuardaMarcacoes()
        For Each row As DataGridViewRow In DGProdutos.Rows
            Dim art = TryCast(row.Tag, Artigos)
            If art Is Nothing Then Continue For
            Dim ref = art.Referencia.ToUpper()
            ' CBool(Nothing) is False, so a tick cell never set counts as unticked.
            If CBool(row.Cells(dgChkUsar.Index).Value) Then
                If Not _lstRefsProdutos.Contains(ref) Then _lstRefsProdutos.Add(ref)
            Else
                _lstRefsProdutos.RemoveAll(Function(x) x = ref)
            End If
        Next
    End Sub

    ''' <summary>
    ''' In single mode, returns the current row's article, or an empty list if there is no current
    ''' row. Otherwise, returns the ticked articles in catalogue order.
    ''' </summary>
    Private Function GetSel() As List(Of Artigos)
        Dim lstToReturn As New List(Of Artigos)
        If _permiteSoEscolherUm Then
            If DGProdutos.CurrentRow IsNot Nothing Then
                Dim row = DGProdutos.CurrentRow
                Dim art = TryCast(row.Tag, Artigos)
                lstToReturn.Add(art)
            End If
        Else
            GuardaMarcacoes()
            lstToReturn = _lstProdutos.FindAll(Function(x) _lstRefsProdutos.Contains(x.Referencia.ToUpper()))
        End If

        Return lstToReturn
    End Function

    Private Sub JEscolherAnoLetivoPlano_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(BtOk)
        dirtyWarning.SetControlsToHandlerWhenDirty(BtOk)
    End Sub

    Private Sub chkSelTodos_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkSelTodos.CheckedChanged
        ' The grid is hidden during the bulk change so it is not redrawn for every row. Only the
        ' rows shown by the current filter are changed.
        DGProdutos.Visible = False
        For Each row As DataGridViewRow In DGProdutos.Rows
            row.Cells(dgChkUsar.Index).Value = chkSelTodos.Checked
        Next
        DGProdutos.Visible = True
    End Sub

    Private Sub BtOk_Click(sender As Object, e As System.EventArgs) Handles BtOk.Click
        ' GetSel is read before Close and Dispose, while the grid still exists.
        Dim lst = GetSel()
        Me.Close()
        Me.Dispose()

        ' Distinct folds duplicate references in the catalogue into one entry.
        RaiseEvent EscolheuDados((From x In lst
                                  Select x.Referencia.ToUpper()).Distinct.ToList)
    End Sub

    Private Sub JEscolherProdutos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Every close disposes the form. Closing without OK raises no event.
        Me.Dispose()
    End Sub

    Private Sub txtProcurar_EnterKeyDown(ByVal objSender As Object, ByVal objArgs As KeyEventArgs) Handles txtProcurar.EnterKeyDown
        PreencheGrid(Filtra)
    End Sub

    ''' <summary>
    ''' The search text matches a reference prefix or a substring of the description, ignoring case
    ''' through ToUpper. Empty text matches everything. Example: "CAN" matches reference "CAN01" and
    ''' description "Caneta azul".
    ''' </summary>
    Private Function Filtra() As List(Of Artigos)
        Dim comparaColunasProcurar = txtProcurar.Text.ToUpper()

        Dim listaToReturn As List(Of Artigos) = _lstProdutos.FindAll(Function(x) x.Referencia.ToUpper.StartsWith(comparaColunasProcurar) OrElse
                                                                        x.Descricao.ToUpper.Contains(comparaColunasProcurar))

        ' In VB, Nothing compares equal to "", so the "<Todas>" row and a combo with no selection
        ' both apply no filter.
        Dim fam As String = CStr(cmbFamilia.SelectedValue)
        Dim sf As String = CStr(cmbSubFamilia.SelectedValue)
        If fam <> "" Then listaToReturn = listaToReturn.FindAll(Function(x) x.Familia = fam)
        If sf <> "" Then listaToReturn = listaToReturn.FindAll(Function(x) x.SubFamilia = sf)

        Return listaToReturn
    End Function

    ''' <summary>
    ''' Lists only families used by some product, not every family loaded from the API.
    ''' </summary>
    Private Function GetFamilias() As List(Of String)
        Dim lstProds = _lstProdutos.FindAll(Function(x) Not String.IsNullOrEmpty(x.Familia))
        Dim lstToRet = (From x In lstProds
                        Select x.Familia).Distinct.ToList
        Return lstToRet
    End Function

    ''' <summary>
    ''' The result is narrowed to the given family unless that family is "".
    ''' </summary>
    Private Function GetSubFamilias(ByVal familia As String) As List(Of String)
        Dim lstProds = _lstProdutos.FindAll(Function(x) Not String.IsNullOrEmpty(x.SubFamilia))
        If familia <> "" Then
            lstProds = lstProds.FindAll(Function(x) x.Familia = familia)
        End If
        Dim lstToRet = (From x In lstProds
                        Select x.SubFamilia).Distinct.ToList
        Return lstToRet
    End Function

    Private Sub PreencheComboFamilias()
        Dim table As New DataTable
        table.Columns.Add("ID", GetType(String))
        table.Columns.Add("Descricao", GetType(String))
        table.AcceptChanges()

        Dim lst = GetFamilias()

        ' The "<Todas>" row has ID "", which Filtra reads as no filter.
        table.Rows.Add("", "<Todas>")
        For Each fam In lst
            Dim desc = If(_dcFam.ContainsKey(fam), _dcFam(fam), fam)
            table.Rows.Add(fam, desc)
        Next
        table.AcceptChanges()

        cmbFamilia.DataSource = table
        cmbFamilia.DisplayMember = "Descricao"
        cmbFamilia.ValueMember = "ID"
        cmbFamilia.SelectedValue = ""
    End Sub

    Private Sub PreencheComboSubFamilias(ByVal familia As String)
        Dim table As New DataTable
        table.Columns.Add("ID", GetType(String))
        table.Columns.Add("Descricao", GetType(String))
        table.AcceptChanges()

        Dim lst = GetSubFamilias(familia)

        table.Rows.Add("", "<Todas>")
        For Each fam In lst
            Dim desc = If(_dcSubFam.ContainsKey(fam), _dcSubFam(fam), fam)
            table.Rows.Add(fam, desc)
        Next
        table.AcceptChanges()

        cmbSubFamilia.DataSource = table
        cmbSubFamilia.DisplayMember = "Descricao"
        cmbSubFamilia.ValueMember = "ID"
        cmbSubFamilia.SelectedValue = ""
    End Sub


    Private Sub cmbFamilia_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbFamilia.SelectedValueChanged
        ' Setting DataSource or SelectedValue in code also fires this event. The focus check keeps
        ' those programmatic changes from rebuilding the grid.
        If Not cmbFamilia.Focused Then
            Exit Sub
        End If
        ' The subfamily combo is reset to "<Todas>", so a subfamily left over from the old family
        ' cannot empty the grid.
        PreencheComboSubFamilias(cmbFamilia.SelectedValue)
        PreencheGrid(Filtra())
    End Sub

    Private Sub cmbSubFamilia_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbSubFamilia.SelectedValueChanged
        If Not cmbSubFamilia.Focused Then
            Exit Sub
        End If
        PreencheGrid(Filtra())
    End Sub

    Private Sub DGProdutos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGProdutos.CellDoubleClick
        If Not _permiteSoEscolherUm Then
            Exit Sub
        End If

        ' Double-clicking the header gives a RowIndex of -1.
        If e.RowIndex < 0 Then
            Exit Sub
        End If

        ' A double-click confirms through the same path as the OK button.
        BtOk.PerformClick()
    End Sub
End Class
