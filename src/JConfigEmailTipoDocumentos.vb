' Lets the user edit the email subject and message stored per document type inside an
' AcessoServico object. PopulateForm must run first: it builds the service client from the
' connection identifier, fills the type combo and loads the texts for the selected type. Saving
' validates the fields, updates or adds the matching ConfigTipoDocEmail, saves the whole
' AcessoServico, closes the form and raises GravouDados.
Imports Faturacao.API.V1
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices

Public Class JConfigEmailTipoDocumentos

    Public Event GravouDados()
    Private _cnnIdent As String = ""
    Private _dadosAcesso As AcessoServico
    Private dirtyWarning As New WarningOnDirty()
    Private _apiAcesso As AcessoAoServico

    Public Sub New()
        ' This call is required by the Web Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Public Sub PopulateForm(ByVal acesso As AcessoServico)

        ' Warnings stay off while the fields are filled in code, so loading does not count as an
        ' edit; they are turned back on at the end.
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)
        _cnnIdent = ApplicationHelper.GetCnnStrIdent()
        _apiAcesso = New AcessoAoServico(_cnnIdent)

        _dadosAcesso = acesso

        PreencheComboTipoDoc()
        PreencheDados()
        txtAssunto.Focus()

        dirtyWarning.SetWarningsToEnableTo(True)

    End Sub

    Private Sub PreencheComboTipoDoc()

        Dim table = New DataTable()
        ' The ID column holds TipoDoc values, so SelectedValue can be cast straight back to
        ' TipoDoc when loading and saving.
        table.Columns.Add("ID", GetType(TipoDoc))
        table.Columns.Add("Descricao", GetType(String))
        table.AcceptChanges()

        Dim dados = _apiAcesso.GetTiposDocsFaturacao()

        For Each td As TipoDoc In dados.Keys
            ' Of the types the service returns, only RegulaSaft and Pagamento are offered.
            If ({TipoDoc.RegulaSaft, TipoDoc.Pagamento}.Contains(td)) Then
                table.Rows.Add(td, dados(td))
            End If
        Next

        table.AcceptChanges()

        cmbTipo.DataSource = table
        cmbTipo.DisplayMember = "Descricao"
        cmbTipo.ValueMember = "ID"
    End Sub

    Private Sub PreencheDados()

        txtAssunto.Text = ""
        txtEmailMsg.Text = ""
        ' If the combo is empty, nothing is selected and both fields stay blank.
        If cmbTipo.SelectedItem Is Nothing Then Exit Sub
        Dim tipo As TipoDoc = CType(cmbTipo.SelectedValue, TipoDoc)
        ' Find returns Nothing when this type has no saved configuration yet.
        Dim confEmail As ConfigTipoDocEmail =
            _dadosAcesso.TipoConfEmail.Find(Function(x) x.TipoDoc = tipo)
        If Not confEmail Is Nothing Then
            txtAssunto.Text = confEmail.Assunto
            txtEmailMsg.Text = confEmail.Mensagem
        End If
    End Sub

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles btGravar.Click
        If Not DadosValidosEmail() Then Exit Sub
        Grava()
    End Sub

    Private Sub Grava()
        Dim tipo As TipoDoc = CType(cmbTipo.SelectedValue, TipoDoc)
        Dim confEmail As ConfigTipoDocEmail =
            _dadosAcesso.TipoConfEmail.Find(Function(x) x.TipoDoc = tipo)
        ' A missing entry is added to TipoConfEmail so that the Save call below includes it.
        If confEmail Is Nothing Then
            confEmail = New ConfigTipoDocEmail(tipo, txtAssunto.Text, txtEmailMsg.Text)
            _dadosAcesso.TipoConfEmail.Add(confEmail)
        End If
        ' These assignments matter for an existing entry; for a new one they repeat the
        ' constructor values.
        confEmail.Assunto = txtAssunto.Text
        confEmail.Mensagem = txtEmailMsg.Text
        _apiAcesso.Save(_dadosAcesso)
        Me.Close()
        Me.Dispose()
        RaiseEvent GravouDados()
    End Sub

    Private Sub JConfigEmailTipoDocumentos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(btGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty(New Gizmox.WebGUI.Forms.Control() {Me})
    End Sub

    Private Function DadosValidosEmail() As Boolean
        If cmbTipo.SelectedItem Is Nothing Then
            MyMsg.W("Não selecionou o tipo de documento")
            Return False
        End If
        If txtAssunto.Text = "" Then
            MyMsg.W("Indique o assunto")
            Return False
        End If
        If txtEmailMsg.Text = "" Then
            MyMsg.W("Indique a mensagem")
            Return False
        End If
        ' The 300-character limit matches the counter shown in the tooltip.
        If txtEmailMsg.Text.Length > 300 Then
            MyMsg.W("Só é permitido no máximo 300 caracteres para a mensagem")
            Return False
        End If
        Return True
    End Function

    Private Sub txtEmailMsg_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtEmailMsg.TextChanged
        ToolTip1.SetToolTip(txtEmailMsg, "Total de caracteres permitidos: 300. Número atual: " & txtEmailMsg.Text.Length)
    End Sub

    Private Sub cmbTipo_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbTipo.SelectedValueChanged
        ' Value changes made while the combo is bound do not happen under focus, so they are
        ' ignored here; PopulateForm loads the first entry itself.
        If Not cmbTipo.Focused Then Exit Sub
        PreencheDados()
    End Sub

End Class
