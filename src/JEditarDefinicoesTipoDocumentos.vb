' Edits the map settings of one document-type configuration. PopulateForm loads the values into
' the controls. Saving copies them back into the configuration, saves the access record through
' the service API, closes the form and raises GravouDados with the edited configuration.
' PopulateForm must run before saving, because it creates the API client and sets both data fields
' that saving uses.
Imports Faturacao.ExternalServices
Public Class JEditarDefinicoesTipoDocumentos
    Private CnnIdent As String = ""

    Public Event GravouDados(ByVal dados As ConfigTipoDoc)

    Private _dados As ConfigTipoDoc
    Private _dadosAcesso As AcessoServico

    Private dirtyWarning As New WarningOnDirty
    Private _apiAcesso As Faturacao.API.V1.AcessoAoServico
    Private _registoNovo As Boolean = True

    Public Sub PopulateForm(ByVal acesso As AcessoServico, ByVal dados As ConfigTipoDoc)
        ' The controls are filled between switching warnings off and back on, so these
        ' programmatic changes fall outside the period when warnings are enabled.
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        CnnIdent = ApplicationHelper.GetCnnStrIdent()
        _apiAcesso = New Faturacao.API.V1.AcessoAoServico(CnnIdent)


        _dadosAcesso = acesso
        _dados = dados

        Me.txtMensagemMapa.Text = _dados.MsgParaMapas
        Me.chkEscondeDadosEmpresaMapa.Checked = _dados.EscondeDadosEmpresaMapa
        Me.chkMostraDebitoClienteMapa.Checked = _dados.MostraDebitoMapa
        ' Only the habitual-register map type keeps the message and debit controls editable; the
        ' hide-company-data box stays enabled for every type.
        If dados.TipoIdent <> ExternalServices.TipoDoc.MAPAREGISTOHABITUAL Then
            Me.txtMensagemMapa.Enabled = False
            Me.chkMostraDebitoClienteMapa.Enabled = False
            ToolTip1.SetToolTip(txtMensagemMapa, "Não existe ainda esta configuração disponível para este tipo de mapa")
            ToolTip1.SetToolTip(chkMostraDebitoClienteMapa, "Não existe ainda esta configuração disponível para este tipo de mapa")
        End If

        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private Sub BtGravar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btGravar.Click
        ' An over-long message stops the save with a warning, leaving the form open and _dados
        ' unchanged.
        If txtMensagemMapa.Text.Length > txtMensagemMapa.MaxLength Then
            MyMsg.W("Ultrapassou o limite máximo de " & txtMensagemMapa.MaxLength & " caracteres")
            Exit Sub
        End If
        Grava()
    End Sub
    Private Sub Grava()
        _dados.MsgParaMapas = txtMensagemMapa.Text
        _dados.MostraDebitoMapa = chkMostraDebitoClienteMapa.Checked
        _dados.EscondeDadosEmpresaMapa = chkEscondeDadosEmpresaMapa.Checked
        _apiAcesso.Save(_dadosAcesso)
        MyMsg.W("Dados gravados com sucesso")
        Me.Close()
        Me.Dispose()
        RaiseEvent GravouDados(_dados)
    End Sub

    Private Sub JEditarDefinicoesTipoDocumentos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(btGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty(New Gizmox.WebGUI.Forms.Control() {Me})
    End Sub
End Class
