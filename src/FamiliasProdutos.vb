' A user control that lists product families in one grid and, for the clicked family, its
' sub-families in a second grid, with add, edit and delete through the service built in
' PopulateForm. PopulateForm must run first, since every grid load and save goes through the
' service field it sets. Add and edit open a dialog whose gravou event calls GravaFamilias or
' GravaSubFamilias, which save and then reload the matching grid. Delete clicks store the row's
' object in familia or subf, then ask for confirmation; the delete callbacks act on that stored
' object.
Imports Faturacao.Services
Imports Faturacao.ExternalServices
Imports MilaLia.Core.Web
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Web.Helpers
Imports Gizmox.WebGUI.Forms
Imports System.Web
Imports Gizmox.WebGUI.Common

Public Class FamiliasProdutos
    Inherits UserControlBase
    Private service As FamiliasService
    ''' <summary>
    ''' Set by the cell-click handlers, these hold the row object last clicked in each grid so the
    ''' confirmation callbacks know what to delete.
    ''' </summary>
    Private familia As ExternalServices.Domain.Familias
    Private subf As ExternalServices.Domain.SubFamilias


    Public Sub PopulateForm(cnnIdent As String)
        service = New FamiliasService(cnnIdent)
        PopulateGridFamilias()
        ' For a school whose NIF uses either integration, the sub-family grid and its add button
        ' are hidden; the families grid still loads.
        If Faturacao.Services.FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola) OrElse
            Faturacao.Services.FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then
            dgSubFamilias.Visible = False
            btnbAddSubFamilia.Visible = False
        End If
    End Sub

    Private Sub PopulateGridFamilias()
        colApagar.Image = StylerInit.ImgDeleteCellDG
        dgcEditarFamilias.Image = StylerInit.ImgEditCellDG
        Dim fs As List(Of Familias) = service.GetFamilias()
        dgFamilias.Rows.Clear()
        For Each f As Familias In fs
            dgFamilias.Rows.Add(f.Familia, f.Descricao)
            ' The row's Tag keeps the whole Familias object, so click handlers recover it from the
            ' row instead of from the cell text.
            dgFamilias.LastRow.Tag = f
            dgFamilias.LastRow.Cells(Me.colApagar.Index).ToolTipText = "Remover família do produto"
            dgFamilias.LastRow.Cells(Me.dgcEditarFamilias.Index).ToolTipText = "Editar família do produto"
        Next
    End Sub

    Private Sub PopulateGridSubFamilias()
        colApagarSub.Image = StylerInit.ImgDeleteCellDG
        dgcEditarSubFamilia.Image = StylerInit.ImgEditCellDG
        ' Reads the current row of the families grid. If that row has no Familias tag, the method
        ' exits before clearing, so the sub-family grid keeps its old rows.
        Dim fam As Familias = dgFamilias.Rows(dgFamilias.CurrentRow.Index).Tag
        If fam Is Nothing Then Exit Sub
        Dim subs As List(Of ExternalServices.Domain.SubFamilias) = service.GetSubFamilias(fam.Familia)
        dgSubFamilias.Rows.Clear()
        For Each f As ExternalServices.Domain.SubFamilias In subs
            dgSubFamilias.Rows.Add(f.SubFamilia, f.Descricao)
            dgSubFamilias.LastRow.Tag = f
            dgSubFamilias.LastRow.Cells(Me.colApagarSub.Index).ToolTipText = "Remover sub família do produto"
            dgSubFamilias.LastRow.Cells(Me.dgcEditarSubFamilia.Index).ToolTipText = "Editar sub família do produto"
        Next
    End Sub

    Private Sub BtGravarConfEmail_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub ADDFamilia(f As Familias, isNew As Boolean)
        Dim ad As FamiliaProdutos = New FamiliaProdutos()
        ad.PopulateForm(f, isNew)
        ' The save happens here, in this control, once the dialog raises gravou with the edited
        ' object.
        AddHandler ad.gravou, AddressOf GravaFamilias
        ad.ShowDialog()
    End Sub

    Private Sub ADDSUBFamilia(sf As ExternalServices.Domain.SubFamilias, isNew As Boolean)
        Dim ad As SubFamilias = New SubFamilias()
        ad.PopulateForm(sf, isNew)
        AddHandler ad.gravou, AddressOf GravaSubFamilias
        ad.ShowDialog()
    End Sub

    Private Sub btnAddFamilia_Click(sender As Object, e As EventArgs) Handles btnAddFamilia.Click
        ADDFamilia(New Familias, True)
    End Sub

    Private Sub btnbAddSubFamilia_Click(sender As Object, e As EventArgs) Handles btnbAddSubFamilia.Click
        Dim fam As Familias = Nothing
        ' Only a selected data row with a non-negative index can supply the parent family.
        If dgFamilias.CurrentRow IsNot Nothing AndAlso dgFamilias.CurrentRow.Index >= 0 Then fam = dgFamilias.Rows(dgFamilias.CurrentRow.Index).Tag
        If fam Is Nothing Then
            MyMsg.W("Para criar uma nova sub família de produto é obrigatório selecinar uma familia.")
            Exit Sub
        End If

        Dim f As New ExternalServices.Domain.SubFamilias
        ' The new sub-family is tied to the selected family's code before the dialog opens.
        f.Familia = fam.Familia
        ADDSUBFamilia(f, True)

    End Sub

    Private Sub dgFamilias_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgFamilias.CellClick
        ' A row index of -1 means the header was clicked, which has no tagged object.
        If e.RowIndex = -1 Then Exit Sub
        familia = dgFamilias.Rows(e.RowIndex).Tag
        If familia Is Nothing Then Exit Sub
        If e.ColumnIndex = colApagar.Index Then
            MyMsg.YN("Tem a certeza que deseja apagar a família de produto?", AddressOf ApagaFamilias)

        ElseIf e.ColumnIndex = dgcEditarFamilias.Index Then
            ADDFamilia(familia, False)
        Else
            ' A click on any other column selects the family and loads its sub-families.
            PopulateGridSubFamilias()
        End If
    End Sub

    Private Sub dgSubFamilias_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgSubFamilias.CellClick
        If e.RowIndex = -1 Then Exit Sub
        Dim fam As ExternalServices.Domain.SubFamilias = dgSubFamilias.Rows(e.RowIndex).Tag
        If fam Is Nothing Then Exit Sub
        subf = fam
        If e.ColumnIndex = colApagarSub.Index Then
            MyMsg.YN("Tem a certeza que deseja apagar a sub família de produto?", AddressOf ApagaSubFamilias)

        ElseIf e.ColumnIndex = dgcEditarSubFamilia.Index Then
            ADDSUBFamilia(fam, False)

        End If
    End Sub

    Private Sub GravaSubFamilias(s As ExternalServices.Domain.SubFamilias)
        Dim ret As String = service.GravaSubFamilia(s)
        ' The service returns message text on failure; a null, empty or whitespace result counts
        ' as success and triggers the reload.
        If Not String.IsNullOrWhiteSpace(ret) Then
            MyMsg.W(ret)
        Else
            PopulateGridSubFamilias()
        End If
    End Sub

    Private Sub GravaFamilias(f As ExternalServices.Domain.Familias)
        Dim ret As String = service.GravaFamilia(f)
        If Not String.IsNullOrWhiteSpace(ret) Then
            MyMsg.W(ret)
        Else
            PopulateGridFamilias()
        End If
    End Sub

    Private Sub ApagaSubFamilias()
        service.ApagarSubFamilia(subf)
        PopulateGridSubFamilias()
    End Sub

    Private Sub ApagaFamilias()
        service.ApagarFamilia(familia)
        ' Cleared because it may still list sub-families of the family just deleted.
        dgSubFamilias.Rows.Clear()
        PopulateGridFamilias()
    End Sub

End Class
