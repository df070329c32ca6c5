' Edits one CAE's code and name and saves it through the invoicing documents web service.
' PopulateForm must run before saving: it fills the text boxes and loads the service access data
' Grava uses. The dirty warning is switched off while the fields are filled. A successful save
' closes and disposes the form, then raises GravouDados.
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.API.V1

Imports MilaLia.Core.Web

''' <summary>
''' Form para Gravação de um CAE
''' </summary>
Public Class JDadosCAE
    Inherits FormBase

#Region " Components "
    Private _cae As InfoCAE
    Dim dadosAcesso As AcessoServico
    Dim cnnIdent As String = ""
    Private dirtyWarning As New WarningOnDirty

#End Region


#Region "Evento que avisa que gravou os dados"
    Public Event GravouDados()
#End Region

#Region "Populate Form"

    Public Sub PopulateForm(cae As InfoCAE)


        'Inicializar o Objecto Dirty Warning
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        _cae = cae
        txtCodigo.Text = cae.Codigo
        txtDescricao.Text = cae.Nome

        cnnIdent = ApplicationHelper.GetCnnStrIdent()
        Dim srvAcessoServico = New AcessoAoServico(cnnIdent)
        ' Reads the access record with id 1; if none exists, an empty AcessoServico is used, so
        ' dadosAcesso is never Nothing afterwards.
        dadosAcesso = srvAcessoServico.Get(1)
        If dadosAcesso Is Nothing Then
            dadosAcesso = New AcessoServico
        End If

        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

#End Region

#Region "Save / Create"

    Private Sub btGravar_Click(sender As Object, e As EventArgs) Handles btGravar.Click

        ' Whitespace-only text counts as empty; the length of the code is not checked here.
        If String.IsNullOrWhiteSpace(txtCodigo.Text) Then
            MyMsg.W("Indique o código de 5 digitos")
        ElseIf String.IsNullOrWhiteSpace(txtDescricao.Text) Then
            MyMsg.W("Indique a descrião")
        Else
            Grava()
        End If


    End Sub

    Private Sub Grava()

        _cae.Nome = txtDescricao.Text
        _cae.Codigo = txtCodigo.Text

        Dim servicoDocumento = New WsFaturacaoDocumentosV2(dadosAcesso)
        Dim respostaGravaCAE = servicoDocumento.GravaCAE(_cae)
        ' On failure the form stays open, but _cae already holds the edited values.
        If Not respostaGravaCAE.Success Then
            MyMsg.W(respostaGravaCAE.Message)
            Exit Sub
        End If

        Me.Close()
        Me.Dispose()
        ' Raised after Dispose.
        RaiseEvent GravouDados()

    End Sub

#End Region

    Private Sub JDadosCAE_Load(sender As Object, e As EventArgs) Handles Me.Load

        dirtyWarning.SetWarningControl(btGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty(Me)

    End Sub

End Class
