' Edits a product family: PopulateForm loads the object into the text fields, and saving copies
' them back into that same object, raises gravou with it and closes the form.
Imports Gizmox.WebGUI.Forms
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.Persistence
Imports System
Imports Faturacao.Domain
Imports MilaLia.Core.Messaging.Persistence
Imports Faturacao.Services


Public Class FamiliaProdutos
    Inherits MilaLia.Core.Web.FormBase

    Public Event gravou ( familia As Familias)
    Dim familia As Familias
    Public Sub PopulateForm(_familia As Familias, isNew As Boolean)
        familia = _familia
        txtFamilia.Text = familia.Familia
        txtFamilia.Enabled = String.IsNullOrWhiteSpace(familia.Familia)
        txtDescricao.Text = familia.Descricao

        ' This replaces the enabled state set from the empty-name check above, so isNew alone
        ' decides editability.
        txtFamilia.Enabled = isNew

        ' The hidden code field is still copied back on save.
        If FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola) OrElse FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then
            txtFamilia.Visible = False
            lblFamilia.Visible = False
        End If

    End Sub

    Private Sub BtGravar_Click(sender As Object, e As System.EventArgs) Handles BtGravar.Click
        ' Requires PopulateForm to have run, since familia is assigned only there.
        familia.Familia = txtFamilia.Text
        familia.Descricao = txtDescricao.Text

        RaiseEvent gravou(familia)

        Me.Close()
    End Sub

End Class
