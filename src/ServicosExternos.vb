' A user control that loads stored external-service access settings into its text boxes and check
' boxes, and writes them back. PopulateForm fills the fields from ApplicationHelper.DadosAcesso
' with the dirty warnings turned off until it finishes. Both buttons go through Guardar. Guardar
' copies the form into the shared Acesso object, saves it through AcessoAoServico and then calls
' ApplicationHelper.SetDadosAcesso. The test button saves first, then clears SAGEHelper.DadosToken
' before calling Utils.TestarLigacao.
Imports System.Configuration
Imports Faturacao
Imports MilaLia.Forms.Web
Imports Faturacao.API.V1
Partial Public Class ServicosExternos
    Inherits MilaLia.Core.Web.UserControlBase
    ''' <summary>
    ''' Shared between PopulateForm and Guardar: it is loaded once, then either updated in place or
    ''' created on the first save and kept for later saves.
    ''' </summary>
    Private Acesso As AcessoServico
    Private CnnIdent As String = ""
    Private dirtyWarningServExt As New WarningOnDirty
    Private Nif As String

    Public Sub PopulateForm()
        dirtyWarningServExt.SetOriginalWarningControlTemplate()
        dirtyWarningServExt.SetWarningsToEnableTo(False)
        Nif = Nif
        ' CnnIdent is set only here, so Guardar needs PopulateForm to have run first; otherwise
        ' AcessoAoServico receives the empty initial string.
        CnnIdent = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        Acesso = ApplicationHelper.DadosAcesso
        ' With no stored settings the fields keep their current values, and Guardar later builds a
        ' new AcessoServico.
        If Not Acesso Is Nothing Then
            TxtSecret.Text = Acesso.Secret
            TxtServidor.Text = Acesso.WsUrl
            txtNIF.Text = Acesso.Nif
            ckbContabilidadePublica.Checked = Acesso.UsaFaturacaoPublica
            ckbUsaProdutosExternos.Checked = Acesso.UsaProdutosExternos
            txtUrlimprimir.Text = Acesso.UrlImprimir
            txtUsername.Text = Acesso.Username
            txtPassword.Text = Acesso.Password
            txtUrlFaturarAlt.Text = Acesso.UrlFaturar
            txtSecretAlternativo.Text = Acesso.SecretAlt

        End If
        pnlInovar.Visible = SessionHelper.TipoUtilizadorInovar
        dirtyWarningServExt.SetWarningsToEnableTo(True)

    End Sub

    Private Sub BtTestar_Click(sender As Object, e As EventArgs) Handles BtTestar.Click
        Guardar()
        Dim pb As String = ""

        ExternalServices.WebServiceFaturacao.SAGE.SAGEHelper.DadosToken = Nothing

        ' pb holds the text shown when the test fails; on success a fixed message is shown
        ' instead.
        If Not Utils.TestarLigacao(pb) Then
            MyMsg.W(pb)
        Else
            MyMsg.W("Ligado com Sucesso")
        End If
    End Sub

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        Guardar()
    End Sub

    Private Sub Guardar()
        ' A blank or whitespace NIF stops the save with a message, and nothing is written.
        If String.IsNullOrWhiteSpace(txtNIF.Text) Then
            MyMsg.W("Indique o NIF")
            Exit Sub
        End If
        ' Both branches set Id to 1 and copy every form field. The constructor takes the first six
        ' fields and the remaining ones are assigned afterwards.
        If Acesso Is Nothing Then
            Acesso = New AcessoServico(1, txtNIF.Text, TxtSecret.Text, TxtServidor.Text, ckbUsaProdutosExternos.Checked, ckbContabilidadePublica.Checked)
            Acesso.UrlImprimir = txtUrlimprimir.Text
            Acesso.Username = txtUsername.Text
            Acesso.Password = txtPassword.Text
            Acesso.UrlFaturar = txtUrlFaturarAlt.Text
            Acesso.SecretAlt = txtSecretAlternativo.Text
        Else
            Acesso.Id = 1
            Acesso.Nif = txtNIF.Text
            Acesso.Secret = TxtSecret.Text
            Acesso.WsUrl = TxtServidor.Text
            Acesso.UsaFaturacaoPublica = ckbContabilidadePublica.Checked
            Acesso.UsaProdutosExternos = ckbUsaProdutosExternos.Checked
            Acesso.UrlImprimir = txtUrlimprimir.Text
            Acesso.Username = txtUsername.Text
            Acesso.Password = txtPassword.Text
            Acesso.UrlFaturar = txtUrlFaturarAlt.Text
            Acesso.SecretAlt = txtSecretAlternativo.Text
        End If
        Dim AcessoServico As New AcessoAoServico(CnnIdent)
        AcessoServico.Save(Acesso)
        ApplicationHelper.SetDadosAcesso()
    End Sub



End Class
