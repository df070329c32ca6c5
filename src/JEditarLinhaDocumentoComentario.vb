' The project's own screen, missing from src (Faturacao.Web.JEditarLinhaDocumentoComentario): edits the
' text of a comment line of a document (credit note) and returns it in GravouDados.
Public Class JEditarLinhaDocumentoComentario
    Inherits MilaLia.Core.Web.FormBase

    Public Event GravouDados(linha As Global.Faturacao.ExternalServices.Domain.LinhasDocumento)

    Private _linha As Global.Faturacao.ExternalServices.Domain.LinhasDocumento

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub PopulateForm(linha As Global.Faturacao.ExternalServices.Domain.LinhasDocumento)
        _linha = If(linha, New Global.Faturacao.ExternalServices.Domain.LinhasDocumento())
        txtComentario.Text = _linha.Descricao
    End Sub

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        If String.IsNullOrWhiteSpace(txtComentario.Text) Then
            MyMsg.W("Indique o comentário")
            Exit Sub
        End If
        _linha.Descricao = txtComentario.Text.Trim()
        _linha.LinhaComentario = True
        Me.Close()
        RaiseEvent GravouDados(_linha)
    End Sub

End Class
