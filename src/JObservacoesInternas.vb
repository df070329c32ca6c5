' The project's own screen, missing from src (Faturacao.Web.JObservacoesInternas): reads and saves a
' document's internal note (the invoicing program's notes service).
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos

Public Class JObservacoesInternas
    Inherits MilaLia.Core.Web.FormBase

    Public Event GravouDados()

    Private _idDoc As String = ""
    ''' <summary>
    ''' Created only in PopulateForm and used again by the save button, so PopulateForm must run
    ''' before the form is shown.
    ''' </summary>
    Private _servico As DocumentosObservacoesService

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub PopulateForm(idDoc As String, descricaoDoc As String)
        ' A Nothing id is stored as "", which the check in BtGravar_Click then refuses.
        _idDoc = If(idDoc, "")
        lblDocumento.Text = descricaoDoc
        _servico = New DocumentosObservacoesService(ApplicationHelper.GetCnnStrIdent())
        Dim obs = _servico.GetObservacoes(_idDoc)
        ' When no note is stored for the document, the box starts empty.
        txtObservacao.Text = If(obs Is Nothing, "", obs.Observacao)
    End Sub

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        If String.IsNullOrEmpty(_idDoc) Then
            MyMsg.W("Não foi indicado o documento.")
            Exit Sub
        End If
        ' The note is trimmed before it is stored; the form closes before GravouDados is raised,
        ' so subscribers react once the dialog is gone.
        _servico.SaveObservacao(New ObservacaoDocumento With {.IdDoc = _idDoc, .Observacao = txtObservacao.Text.Trim()})
        Me.Close()
        RaiseEvent GravouDados()
    End Sub

End Class
