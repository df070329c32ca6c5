' Edits a payment mode's code and description and saves it through the invoicing web service.
' PopulateForm must run first, because it loads the service access data and stores the
' ModosPagamento object that Grava later updates. The Gravar button validates both fields and
' looks up the existing modes by code. On a match it asks for confirmation with Grava as the
' follow-up; otherwise it calls Grava directly. Grava writes the fields, saves them, and only on
' success closes the form and raises GravouDados.
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core

Public Class JEditarModoPagamento
    Inherits MilaLia.Core.Web.FormBase

    Dim CnnIdent As String = ""
    Private _Dados As ModosPagamento
    Dim DadosAcesso As AcessoServico

    Public Event GravouDados(ByVal Dados As ModosPagamento)

    Dim dirtyWarning As New WarningOnDirty()

    Public Sub PopulateForm(ByVal Dados As ModosPagamento)
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)


        CnnIdent = ApplicationHelper.GetCnnStrIdent()
        Dim acessoApi As New Faturacao.API.V1.AcessoAoServico(CnnIdent)
        Me.DadosAcesso = acessoApi.Get(1)
        ' A missing access record becomes an empty AcessoServico, so the web-service constructors
        ' never receive Nothing.
        If Me.DadosAcesso Is Nothing Then Me.DadosAcesso = New AcessoServico

        Me._Dados = Dados
        Me.txtCodMovimento.Text = _Dados.CodMov
        Me.txtDescricao.Text = _Dados.Desc

        dirtyWarning.SetWarningsToEnableTo(True)

    End Sub


    Private Sub BtGravar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtGravar.Click
        If String.IsNullOrWhiteSpace(Me.txtCodMovimento.Text) Then
            MyMsg.W("Indique o modo")
            Exit Sub
        End If

        If String.IsNullOrWhiteSpace(Me.txtDescricao.Text) Then
            MyMsg.W("Indique a descrição")
            Exit Sub
        End If

        'se já existir um modo com o mesmo nome, só mudamos a descrição
        Dim sUltimaAlteracao As String = ""
        Try
            Dim wsDocs As New WsFaturacaoDocumentosV2(DadosAcesso)
            Dim lstMovsExistentes = wsDocs.GetModosPagamento(sUltimaAlteracao, True)
            ' A mode counts as existing when its CodMov equals the typed code exactly.
            Dim dadosExistentes = lstMovsExistentes.Find(Function(x) x.CodMov = txtCodMovimento.Text)
            If dadosExistentes IsNot Nothing Then
                MyMsg.YN("Já existe um modo de pagamento com este nome. Se continuar, apenas a descrição será alterada. Pretende continuar?", AddressOf Grava)
            Else
                Grava()
            End If
        Catch ex As Exception
            MyMsg.W(ex.Message)
            Exit Sub
        End Try
    End Sub

    Private Sub Grava()
        ' The fields are written into _Dados before the save, so they stay there even if the save
        ' then fails.
        _Dados.CodMov = Me.txtCodMovimento.Text
        _Dados.Desc = Me.txtDescricao.Text
        Dim wsDocs As New WsFaturacaoDocumentosV3(DadosAcesso)
        Dim resp As APIResponse(Of ModosPagamento)
        Try
            resp = wsDocs.GravaModoPagamento(_Dados)

            ' On a failed response the message is shown and the form stays open for another
            ' attempt.
            If resp.Success = False Then
                MyMsg.W(resp.Message)
                Exit Sub
            End If
        Catch ex As Exception
            MyMsg.W(ex.Message)
            Exit Sub
        End Try
        Me.Close()
        Me.Dispose()
        RaiseEvent GravouDados(Me._Dados)
    End Sub

    Private Sub JEditarModoPagamento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        dirtyWarning.SetWarningControl(BtGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty(New Control() {Me})
    End Sub
End Class
