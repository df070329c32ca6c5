' Lets the user pick a multi-product entry type for the session's AnoLetivoInteiro, view that
' type's agenda lines in a grid, and hand the chosen lines and type ID to the EscolheuDados
' callback. PopulateForm must run first: it loads the types into _lstDesc, binds them to the combo
' and fills the grid from the service. Each grid row keeps its line object in Tag, and _lstLinhas
' holds those same objects, so the delete handler can match them. Deleting a line or a whole type
' goes to the service straight away, not when OK is pressed.
Imports MilaLia.Core.Web
Imports System.Data
Imports Gizmox.WebGUI.Forms
Imports Faturacao.DBASE.Models.Produto
Imports Faturacao.DTOs

Public Class JLancTipoMultiProduto
    Inherits FormBase
    Private _cnnIdent As String = ""
    Private dirtyWarning As WarningOnDirty = New WarningOnDirty()
    Private _serv As New DBASE.Services.ProdutosGeralService()
    Private _lstDesc As New List(Of LancTipoMultiProduto)

    ''' <summary>
    ''' Invoked by BtOk_Click after the form is closed, with the grid's lines and the combo's ID; if
    ''' it is unset, OK only closes the form.
    ''' </summary>
    Public EscolheuDados As Action(Of List(Of LinhasAgendaTipoMultiProduto), Integer)
    ''' <summary>
    ''' The list last fetched by GetLinhas; the grid row Tags point into it, and the delete handler
    ''' removes items from it.
    ''' </summary>
    Private _lstLinhas As New List(Of LinhasAgendaTipoMultiProduto)


    Public Sub PopulateForm()
        ' Warnings stay off while the controls are filled, so that loading does not count as a
        ' user edit; they are turned back on at the end.
        dirtyWarning.SetWarningsToEnableTo(False)
        dirtyWarning.SetOriginalWarningControlTemplate()

        _cnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString

        CarregaLancamentos()
        PreencheComboDescricao()
        ' The combo has no selection at this point, so CInt(Nothing) gives 0 and the lines for ID
        ' 0 are requested.
        PreencheGrid(GetLinhas())

        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private Sub CarregaLancamentos()
        _lstDesc = _serv.GetListaLancTipoMultiProduto(SessionHelper.AnoLetivoInteiro)
    End Sub

    Private Sub PreencheGrid(lst As List(Of LinhasAgendaTipoMultiProduto))
        DGDados.Rows.Clear()

        dgImgApagar.Image = MyResources.GetIcon(MyResourcesIcons.deleteX)
        For Each item In lst
            Dim newRowIndex = DGDados.Rows.Add({item.LinhaAg.Referencia, item.LinhaAg.NomeProd, item.LinhaAg.Quantidade})

            ' The Tag keeps the original object, so GetLinhasGrid and the delete handler get it
            ' back without rebuilding it from the cell values.
            DGDados.Rows(newRowIndex).Tag = item
        Next
    End Sub

    Private Sub JLancTipoMultiProduto_Load(sender As Object, e As EventArgs) Handles Me.Load
        dirtyWarning.SetWarningControl(BtOk)
        dirtyWarning.SetControlsToHandlerWhenDirty(New Control() {BtOk})
    End Sub

    Private Sub BtOk_Click(sender As Object, e As EventArgs) Handles BtOk.Click
        ' The lines and the ID are read before Close and Dispose, because the grid and combo are
        ' disposed along with the form.
        Dim lst As List(Of LinhasAgendaTipoMultiProduto) = GetLinhasGrid()
        Dim idTipo As Integer = CInt(cmbDescricao.SelectedValue)
        Me.Close()
        Me.Dispose()
        If EscolheuDados IsNot Nothing Then
            EscolheuDados.Invoke(lst, idTipo)
        End If
    End Sub

    Private Function GetLinhasGrid() As List(Of LinhasAgendaTipoMultiProduto)
        Dim lst As New List(Of LinhasAgendaTipoMultiProduto)

        For Each item As DataGridViewRow In DGDados.Rows
            lst.Add(item.Tag)
        Next

        Return lst
    End Function

    Private Sub PreencheComboDescricao()
        Dim dtReg As New DataTable
        dtReg.Columns.Add("ID", GetType(Integer))
        dtReg.Columns.Add("Descricao", GetType(String))
        dtReg.AcceptChanges()

        For Each item In _lstDesc
            dtReg.Rows.Add(item.ID, item.Descricao)
        Next
        dtReg.AcceptChanges()
        cmbDescricao.DataSource = dtReg
        cmbDescricao.DisplayMember = "Descricao"
        cmbDescricao.ValueMember = "ID"
        cmbDescricao.SelectedItem = Nothing
    End Sub

    Private Sub cmbDescricao_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbDescricao.SelectedValueChanged
        ' Only a change the user makes while the combo has focus reloads the grid. Changes made in
        ' code while focus is elsewhere, such as binding or clearing, do not.
        If cmbDescricao.Focused Then
            PreencheGrid(GetLinhas())
        End If
    End Sub

    Private Function GetLinhas() As List(Of LinhasAgendaTipoMultiProduto)
        Dim idTipo As Integer = CInt(cmbDescricao.SelectedValue)
        _lstLinhas = _serv.GetLinhasAgendaTipoMultiProduto(idTipo)
        Return _lstLinhas
    End Function

    Private Sub DGDados_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGDados.CellContentClick
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            Dim row = DGDados.Rows(e.RowIndex)
            Dim item = CType(row.Tag, LinhasAgendaTipoMultiProduto)

            'apagar
            If e.ColumnIndex = dgImgApagar.Index Then
                ' Only a successful removal from _lstLinhas leads to the row removal and the
                ' service delete, so a row whose Tag is not in that list is left untouched.
                If _lstLinhas.Remove(item) Then
                    DGDados.Rows.Remove(row)
                    _serv.RemoveLinhaTipoMultiProduto(item.Pk_LinhasTipoMultiProduto)
                End If
            End If
        End If
    End Sub

    Private Sub btApagar_Click(sender As Object, e As EventArgs) Handles btApagar.Click
        If cmbDescricao.SelectedItem Is Nothing Then
            MyMsg.W("Não está selecionado um lançamento tipo")
            Exit Sub
        End If
        Dim selectedId As Integer = CInt(cmbDescricao.SelectedValue)
        ' The ID is captured now, so the confirmation callback deletes the type that was selected
        ' when the question was asked.
        MyMsg.YN("Deseja apagar o lançamento tipo selecionado?", Sub() Apagar(selectedId))
    End Sub

    Private Sub Apagar(id As Integer)
        _serv.RemoveLancTipoMultiProduto(id)
        ' After the delete, the types are reloaded, the combo is rebuilt and cleared, and the grid
        ' is refilled with no selection (ID 0).
        CarregaLancamentos()
        PreencheComboDescricao()
        cmbDescricao.SelectedItem = Nothing
        PreencheGrid(GetLinhas())
    End Sub

End Class
