''' <summary>
''' Loads the stored service access record and offers two ways to recycle an application pool
''' through that web service. PopulateForm fetches record 1 and copies its service URL into three
''' text boxes. Dirty-state warnings are kept off while the boxes are filled. Each button handler
''' builds its service object from the record that PopulateForm loaded.
''' </summary>
Public Class JOpcoesReciclar
    Inherits MilaLia.Core.Web.FormBase

    Private _cnnIdent As String = ""
    Private _dadosAcesso As AcessoServico
    Dim dirtyWarning As New WarningOnDirty

    Public Sub PopulateForm()
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        _cnnIdent = ApplicationHelper.GetCnnStrIdent()

        Dim acesso As Faturacao.API.V1.AcessoAoServico = New Faturacao.API.V1.AcessoAoServico(_cnnIdent)
        _dadosAcesso = acesso.Get(1)

        ' When Get returns Nothing, an empty record keeps the later WsUrl reads from hitting a
        ' null reference.
        If _dadosAcesso Is Nothing Then
            _dadosAcesso = New AcessoServico
        End If

        ' All three boxes start with the same URL, and the user may then edit each one separately.
        txtUrlReciclar.Text = _dadosAcesso.WsUrl
        txtUrlOrdemReciclar.Text = _dadosAcesso.WsUrl
        txtUrlPrincipal.Text = _dadosAcesso.WsUrl

        ' Volta a ativar os avisos no estado de formulário virgem
        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub


    Private Sub btGravarAtual_Click(sender As Object, e As EventArgs) Handles btGravarAtual.Click
        Dim gs As New ExternalServices.WebServiceFaturacao.Primavera.GeraisService(_dadosAcesso)

        ' This overload takes no text box values and relies only on the loaded record.
        Dim ok As Boolean = gs.RecicleAppPoolWebAPI()
        If ok = False Then
            MyMsg.W("Erro ao reciclar")
        Else
            MyMsg.W("Concluido")
        End If
    End Sub

    Private Sub JOpcoesReciclar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(btGravarAtual)
        dirtyWarning.SetControlsToHandlerWhenDirty(New Gizmox.WebGUI.Forms.Control() {Me})
    End Sub

    Private Sub btVerificar_Click(sender As Object, e As EventArgs) Handles btVerificar.Click
        Dim gs As New ExternalServices.WebServiceFaturacao.Primavera.GeraisService(_dadosAcesso)
        ' The looked-up name goes into txtAppPool, which btGravarOutro requires to be non-empty.
        Dim nome As String = gs.GetAppPoolNameWebAPI(txtUrlReciclar.Text)
        txtAppPool.Text = nome
    End Sub

    Private Sub btGravarOutro_Click(sender As Object, e As EventArgs) Handles btGravarOutro.Click
        ' Only an exact empty string is rejected, so text made only of spaces still reaches the
        ' service call.
        If txtUrlOrdemReciclar.Text = "" Then
            MyMsg.W("Indique o URL responsável por reciclar a app pool")
            Exit Sub
        End If
        If txtAppPool.Text = "" Then
            MyMsg.W("Indique a app pool")
            Exit Sub
        End If


        Dim gs As New ExternalServices.WebServiceFaturacao.Primavera.GeraisService(_dadosAcesso)

        Dim ok As Boolean = gs.RecicleAppPoolWebAPI(txtAppPool.Text, txtUrlOrdemReciclar.Text)
        If ok = False Then
            MyMsg.W("Erro ao reciclar")
        Else
            MyMsg.W("Concluido")
        End If
    End Sub
End Class
