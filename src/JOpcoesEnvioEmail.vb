' Gathers the options for sending documents by email: A5 format, logo, which copy to issue,
' sender, subject and message. A caller first calls one of the PopulateForm overloads, which reads
' session email data and fills the copy list. The overloads also prefill the sender, subject and
' message, taking them either from the access settings or from the given text. Pressing OK checks
' the sender, closes the form and raises EscolheuOpcoes with the chosen values.
Imports MilaLia.Core
Imports Faturacao.ExternalServices.Domain

Public Class JOpcoesEnvioEmail
    Inherits MilaLia.Core.Web.FormBase

    Private dadosEmail As DadosEmailAlunos

    Private ConnIdent As String
    Private DadosAcesso As AcessoServico


    ''' <summary>
    ''' IdViaSel is 1 to 3 from the combo, or 0 when Chk2Via is ticked.
    ''' </summary>
    Public Event EscolheuOpcoes(ByVal FormatoA5 As Boolean, ByVal ComLogotipo As Boolean, ByVal IdViaSel As Integer, EmailDe As String, AssuntoEnvio As String, MensagemEnvio As String)

    Public Sub PopulateForm(ByVal Acesso As AcessoServico)

        dadosEmail = SessionHelper.DadosEmailAlunos
        DadosAcesso = Acesso
        ConnIdent = ApplicationHelper.CnnIdent

        PreencheComboVias()

        txtDe.Text = AcessoServico.GetMail(ConnIdent)
        txtMensagem.Text = Acesso.MsgEmaiDocsVenda
        txtAssunto.Text = Acesso.AssuntoDocsVenda

        ' Schools using Inovar_SAGE get Chk2Via hidden, so the copy comes only from the combo.
        If Faturacao.Services.FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then
            Me.Chk2Via.Visible = False
        End If

    End Sub

    Public Sub PopulateForm(ByVal Acesso As AcessoServico, Assunto As String, Mensagem As String)

        dadosEmail = SessionHelper.DadosEmailAlunos
        DadosAcesso = Acesso
        ConnIdent = ApplicationHelper.CnnIdent

        PreencheComboVias()

        txtDe.Text = AcessoServico.GetMail(ConnIdent)
        txtMensagem.Text = Mensagem
        txtAssunto.Text = Assunto

        If Faturacao.Services.FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then
            Me.Chk2Via.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Binds IDs 1 to 3 to their names, so SelectedValue returns the ID.
    ''' </summary>
    Private Sub PreencheComboVias()

        Dim DT As New DataTable

        DT.Columns.Add("ID", GetType(Integer))
        DT.Columns.Add("Valor", GetType(String))
        DT.AcceptChanges()

        DT.Rows.Add(1, "Original")
        DT.Rows.Add(2, "Duplicado")
        DT.Rows.Add(3, "Triplicado")

        DT.AcceptChanges()

        Me.CmbVias.DataSource = DT
        Me.CmbVias.DisplayMember = "Valor"
        Me.CmbVias.ValueMember = "ID"

    End Sub

    Private Sub JOpcoesEnvioEmail_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub BtOk_Click(sender As Object, e As EventArgs) Handles BtOk.Click

        Dim ViaSel = CInt(Me.CmbVias.SelectedValue)

        ' A ticked Chk2Via overrides the combo, so Duplicado (2) becomes 0.
        If Chk2Via.Checked = True Then

            ViaSel = 0

        End If

        ' An empty sender stops here and leaves the form open.
        If String.IsNullOrEmpty(txtDe.Text) Then
            MyMsg.W("Indique o email emissor")
            Exit Sub
        End If

        Me.Close()
        Me.Dispose()

        ' The event fires after Close and Dispose, carrying the values read from the controls.
        RaiseEvent EscolheuOpcoes(chkA5.Checked, chkComLogotipo.Checked, ViaSel, txtDe.Text, txtAssunto.Text, txtMensagem.Text)

    End Sub

End Class
