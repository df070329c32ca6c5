' A form that edits a sub-family: PopulateForm loads the record into the fields, and the save
' button writes the edits back into that same object, raises gravou with it and closes the form.
Imports MilaLia.Core.Web
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain

Public Class SubFamilias

    Inherits FormBase

    Public Event gravou(ByVal subf As Faturacao.ExternalServices.Domain.SubFamilias)

    Private Subfamilia As Faturacao.ExternalServices.Domain.SubFamilias

    Public Sub PopulateForm(ByVal _Subfamilia As Faturacao.ExternalServices.Domain.SubFamilias, ByVal isNew As Boolean)
        Me.Subfamilia = _Subfamilia
        Me.lblFamilia.Text = Me.Subfamilia.Familia
        Me.txtDescricao.Text = Me.Subfamilia.Descricao
        Me.txtSubFamilia.Text = Me.Subfamilia.SubFamilia
        Me.txtSubFamilia.Enabled = String.IsNullOrWhiteSpace(Me.Subfamilia.SubFamilia)

        If (isNew = False) Then
            Me.txtSubFamilia.Enabled = False
        End If
    End Sub

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click

        ' Needs PopulateForm to have run first, since Subfamilia is only set there.
        Me.Subfamilia.Descricao = Me.txtDescricao.Text
        Me.Subfamilia.SubFamilia = Me.txtSubFamilia.Text

        RaiseEvent gravou(Me.Subfamilia)
        Me.Close()
    End Sub

End Class
