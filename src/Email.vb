' Edits the e-mail sending settings kept in one service-access record and a list of students tied
' to institutional e-mail. PopulateForm must run first: it loads the record into Ac, copies it
' into the controls and fills the grid from the client service. Saving, and the save offered after
' a successful test send, copy the controls back into Ac and save it through APIAcesso. The grid
' handlers add, flag and remove student records right away through ClienteService, and then reload
' or trim the grid.
Imports Faturacao.DBASE.Models
Imports Gizmox.WebGUI.Forms


Public Class Email


#Region "Variáveis membro"
    Private EmailDaEscola As String = ""
    Private dirtyWarning As New WarningOnDirty
    ''' <summary>
    ''' Created in PopulateForm and reused by GravarConfEmail to save the record it loaded.
    ''' </summary>
    Dim APIAcesso As API.V1.AcessoAoServico
    ''' <summary>
    ''' Record with key 1, read in PopulateForm. PreencheDadosEmail fills the controls from it and
    ''' GravarConfEmail writes the controls back into it.
    ''' </summary>
    Private Ac As AcessoServico
    ''' <summary>
    ''' Students passed to the selection list opened by btAdicionarAlunoEmailInst_Click.
    ''' </summary>
    Private _DcAlunos As Dictionary(Of Integer, DadosAluno)
    ''' <summary>
    ''' Replaced as a whole on each CarregaDadosEmailInstitucional call; PreencheDGEmailInst builds
    ''' one grid row per item.
    ''' </summary>
    Private _LstAlunoEmailInstitucional As New List(Of DBASE.Models.Cliente.AlunoEmailInstitucional)
#End Region

#Region "Métodos públicos"
    ''' <summary>
    ''' Must be called before the form is used, because every handler that reads or saves settings
    ''' uses Ac and APIAcesso, which are only set here.
    ''' </summary>
    Public Sub PopulateForm(ByVal EmailDaEscola As String, ByVal DcAlunos As Dictionary(Of Integer, DadosAluno))
        ' Dirty warnings are off while the controls are filled from stored data, so loading does
        ' not count as a user change; they are turned back on once the grid is filled.
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)
        APIAcesso = New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        Ac = APIAcesso.Get(1)
        Me.EmailDaEscola = EmailDaEscola
        Me._DcAlunos = DcAlunos
        ' The list must be loaded before PreencheDGEmailInst builds rows from it.
        CarregaDadosEmailInstitucional()
        PreencheDadosEmail()
        PreencheDGEmailInst()
        dirtyWarning.SetWarningsToEnableTo(True)
        txtPortaEmail.Validator = Utils.PositiveIntegerComVazios
        btAtualizarListaInstitucional.Image = MyResources.GetIcon(MyResourcesIcons.Refrescar)
        btApagarEmailInst.Image = MyResources.GetIcon(MyResourcesIcons.deleteX)

        ' Billing-notice settings are shown for the user type flagged in SessionHelper, or when
        ' notices are in use for the current school's tax number.
        gpAvisosFaturacao.Visible = SessionHelper.TipoUtilizadorInovar OrElse Web.ApplicationHelper.UsaAvisosFaturacao(SessionHelper.NIFEscola)
        btMensagensEmail.Visible = True
        gbEnderecoCopia.Visible = True
    End Sub


#End Region

#Region "Métodos privados"
    Private Sub CarregaDadosEmailInstitucional()
        Dim MgrClientes As New DBASE.Services.Cliente.ClienteService
        _LstAlunoEmailInstitucional = MgrClientes.GetAlunosEmailInstitucional
    End Sub
    Private Sub BtGravarConfEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtGravarConfEmail.Click
        ' Nothing is saved unless every check in DadosValidosEmail passes.
        If Not DadosValidosEmail() Then Exit Sub
        Dim GravouSucesso As Boolean = GravarConfEmail()
        If GravouSucesso Then
            MyMsg.W("Gravado com sucesso")
        End If
    End Sub

    ''' <summary>
    ''' Sends a real message using the values on screen, unsaved ones included. Only if no error
    ''' comes back does it offer to save them.
    ''' </summary>
    Private Sub btTestarEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btTestarEmail.Click
        If Not DadosValidosEmail() Then Exit Sub
        If txtEmailDe.Text = "" Then
            MyMsg.W("Indique o Email do emissor")
            txtEmailDe.Focus()
            Exit Sub
        End If
        If txtEmailPara.Text = "" Then
            MyMsg.W("Indique o Email para quem pretende enviar")
            txtEmailPara.Focus()
            Exit Sub
        End If
        ' A separate object carries the screen values to the sender, so Ac keeps the stored values
        ' until the user confirms the save.
        Dim MgEmailEnvio As New AcessoServico
        MgEmailEnvio.EmailPass = txtPasswordEmail.Text
        MgEmailEnvio.EmailPorta = txtPortaEmail.Text
        MgEmailEnvio.EmailSMTP = txtSMTP.Text
        MgEmailEnvio.EmailSSL = ChkSSL.Checked
        MgEmailEnvio.EmailLogin = txtLoginEmail.Text
        MgEmailEnvio.MsgEmailCC = txtEmailMsgCC.Text
        MgEmailEnvio.MsgEmaiDocsVenda = txtEmailMsgDocs.Text
        MgEmailEnvio.AssuntoDocsVenda = txtAssuntoDocumentosDeVenda.Text
        MgEmailEnvio.AssuntoContaCorrente = txtAssuntoContaCorrente.Text
        MgEmailEnvio.EmailCopia = txtEmailCopia.Text

        Dim ConteudoAnexo As String = "Este E-mail foi enviado como teste"
        ' The attachment is the 34 ASCII bytes of the message text, sent as AnexoTeste.txt.
        Dim ByteArrayAnexo() As Byte = System.Text.Encoding.ASCII.GetBytes(ConteudoAnexo)

        Dim MsgErro As String = Utils.EnviaEmail(ByteArrayAnexo, txtEmailDe.Text, txtEmailPara.Text, "Teste de envio de E-mail com Anexo", ConteudoAnexo, "AnexoTeste.txt", MgEmailEnvio, SessionHelper.DadosEmailAlunos)
        ' EnviaEmail reports success with an empty string; any other text is shown as the error.
        If MsgErro = "" Then
            MyMsg.YN("Não foi detectado nenhum problema de envio. Deseja gravar configuração de E-mail?", AddressOf ConfirmouGravarConfEmail)
        Else
            MyMsg.W(MsgErro)
        End If
    End Sub
    ''' <summary>
    ''' Called from the yes/no prompt after a successful test send.
    ''' </summary>
    Private Sub ConfirmouGravarConfEmail()
        Dim GravouSucesso As Boolean = GravarConfEmail()
        If GravouSucesso Then
            MyMsg.W("Gravado com sucesso")
        End If
    End Sub
    ''' <summary>
    ''' Returns False and shows the exception message if the save throws; the fields of Ac have
    ''' already been changed from the controls either way.
    ''' </summary>
    Private Function GravarConfEmail() As Boolean
        ' Must run before the Ac fields are overwritten, because it compares the stored flag with
        ' the checkbox to detect a change.
        GravaLogConfEmail()
        Ac.EmailPass = txtPasswordEmail.Text
        Ac.EmailPorta = txtPortaEmail.Text
        Ac.AssuntoDocsVenda = txtAssuntoDocumentosDeVenda.Text
        Ac.AssuntoContaCorrente = txtAssuntoContaCorrente.Text
        Ac.EmailSMTP = txtSMTP.Text
        Ac.EmailSSL = ChkSSL.Checked
        Ac.EmailLogin = txtLoginEmail.Text
        Ac.MsgEmailCC = txtEmailMsgCC.Text
        Ac.MsgEmaiDocsVenda = txtEmailMsgDocs.Text
        Ac.EmailEscola = txtEmissor.Text
        Ac.EnviaEmailRespDoc = chkEnvioEmailResponsavel.Checked
        Ac.AssuntoDocsPend = txtAssuntoPendentes.Text
        Ac.MsgEmaiDocsPend = txtMsgEmailPendentes.Text
        Ac.AssuntoDocsRecib = txtAssuntoRecibos.Text
        Ac.MsgEmaiDocsRecib = txtMsgEmailRecibos.Text
        Ac.AssuntoAvisosFat = txtAssuntoAvisoFaturacao.Text
        Ac.MsgAvisosFat = txtMensagemAvisoFaturacao.Text
        Ac.EmailCopia = txtEmailCopia.Text
        Try
            APIAcesso.Save(Ac)
            Return True
        Catch ex As Exception
            MyMsg.W(ex.Message)
            Return False
        End Try
    End Function

    Private Sub GravaLogConfEmail()
        ' A log entry is written only when the send-to-financially-responsible flag changes. For
        ' example, stored True and unchecked gives "'Envia' para 'Não envia'".
        If Ac.EnviaEmailRespDoc = chkEnvioEmailResponsavel.Checked Then Exit Sub
        Dim EnviaEmailRespDocAtual As String = If(Ac.EnviaEmailRespDoc, "Envia", "Não envia")
        Dim EnviaEmailRespDocNovo As String = If(chkEnvioEmailResponsavel.Checked, "Envia", "Não envia")
        Dim MgLog As New Logs.LogsService
        Dim MsgLog As String = "Alterou configuração enviar email resp. financeiro de '" & EnviaEmailRespDocAtual & "' para '" & EnviaEmailRespDocNovo & "'"
        MgLog.GravaLogGeneralizado(SessionHelper.PKUtilizador, "Email ()=> GravaLogConfEmail", "Alterou configuração enviar email resp. financeiro", MsgLog, Utils.DaNomeUtilizador)
    End Sub

    ''' <summary>
    ''' The sender field shows the school address passed to PopulateForm, not a value from Ac. The
    ''' port is shown as text because it is stored as a number.
    ''' </summary>
    Private Sub PreencheDadosEmail()
        txtEmailDe.Text = EmailDaEscola
        txtAssuntoContaCorrente.Text = Ac.AssuntoContaCorrente
        txtAssuntoDocumentosDeVenda.Text = Ac.AssuntoDocsVenda
        txtPasswordEmail.Text = Ac.EmailPass
        txtPortaEmail.Text = Ac.EmailPorta.ToString
        txtSMTP.Text = Ac.EmailSMTP
        ChkSSL.Checked = Ac.EmailSSL
        txtLoginEmail.Text = Ac.EmailLogin
        txtEmailMsgCC.Text = Ac.MsgEmailCC
        txtEmailMsgDocs.Text = Ac.MsgEmaiDocsVenda
        txtEmissor.Text = Ac.EmailEscola
        chkEnvioEmailResponsavel.Checked = Ac.EnviaEmailRespDoc
        txtAssuntoPendentes.Text = Ac.AssuntoDocsPend
        txtMsgEmailPendentes.Text = Ac.MsgEmaiDocsPend
        txtAssuntoRecibos.Text = Ac.AssuntoDocsRecib
        txtMsgEmailRecibos.Text = Ac.MsgEmaiDocsRecib
        txtAssuntoAvisoFaturacao.Text = Ac.AssuntoAvisosFat
        txtMensagemAvisoFaturacao.Text = Ac.MsgAvisosFat
        txtEmailCopia.Text = Ac.EmailCopia
    End Sub
    ''' <summary>
    ''' Checks run in order, and the first failure shows its message and returns False. The port
    ''' must pass IsNumeric, and each message text may have at most 300 characters, so 300 is
    ''' accepted and 301 is refused.
    ''' </summary>
    Private Function DadosValidosEmail() As Boolean
        If txtSMTP.Text = "" Then
            MyMsg.W("Indique o servidor SMTP")
            Return False
        End If
        If txtLoginEmail.Text = "" Then
            MyMsg.W("Indique o login")
            Return False
        End If
        If Not IsNumeric(txtPortaEmail.Text) Then
            MyMsg.W("O nº da porta que indicou não é válido")
            Return False
        End If

        If txtEmailMsgDocs.Text.Length > 300 Then
            MyMsg.W("Só é permitido no máximo 300 caracteres para " & lbMsgDocsVenda.Text)
            Return False
        End If

        If txtEmailMsgCC.Text.Length > 300 Then
            MyMsg.W("Só é permitido no máximo 300 caracteres para " & lbMsgDocsCC.Text)
            Return False
        End If

        If txtMsgEmailPendentes.Text.Length > 300 Then
            MyMsg.W("Só é permitido no máximo 300 caracteres para " & lbMsgDocsPend.Text)
            Return False
        End If

        If txtMsgEmailRecibos.Text.Length > 300 Then
            MyMsg.W("Só é permitido no máximo 300 caracteres para " & lbMsgDocsRecibos.Text)
            Return False
        End If

        If txtMensagemAvisoFaturacao.Text.Length > 300 Then
            MyMsg.W("Só é permitido no máximo 300 caracteres para a mensagem de avisos de faturação")
            Return False
        End If

        ' The copy address is optional. It is validated only when its group is visible and the
        ' field is not empty.
        If gbEnderecoCopia.Visible AndAlso txtEmailCopia.Text <> "" Then
            If Not Utils.IsValidEmail(txtEmailCopia.Text) Then
                MyMsg.W("O endereço para envio de cópia de e-mail, não é válido")
                Return False
            End If
        End If

        Return True
    End Function


    ''' <summary>
    ''' The list form raises Seleccionou with the chosen students, which AlunoSeleccionado handles.
    ''' </summary>
    Private Sub btAdicionarAlunoEmailInst_Click(sender As Object, e As EventArgs) Handles btAdicionarAlunoEmailInst.Click
        Dim FrmListaAlunos As New JListaAlunosV2
        FrmListaAlunos.PopulateForm(_DcAlunos)
        AddHandler FrmListaAlunos.Seleccionou, AddressOf AlunoSeleccionado
        FrmListaAlunos.ShowDialog()
    End Sub

    ''' <summary>
    ''' An empty selection does nothing and shows no message. Each student is saved as a new record
    ''' with ID 0, the dual-send flag off and an empty institutional address. The grid is then
    ''' rebuilt from a fresh load.
    ''' </summary>
    Private Sub AlunoSeleccionado(LstAlunos As List(Of DadosAluno))
        If LstAlunos.Count = 0 Then Exit Sub
        Dim MgrClientes As New DBASE.Services.Cliente.ClienteService
        Dim NomeUtilizador As String = Utils.DaNomeUtilizador
        For Each DadosAluno In LstAlunos
            Dim Registo As New DBASE.Models.Cliente.AlunoEmailInstitucional(0, DadosAluno.IdAluno, False, DadosAluno.NumProcesso, DadosAluno.Nome, "")
            MgrClientes.SaveAlunoEmailInstitucional(Registo, NomeUtilizador)
        Next
        CarregaDadosEmailInstitucional()
        PreencheDGEmailInst()
        MyMsg.W("Registo gravado")
    End Sub

    ''' <summary>
    ''' Each row's Tag holds its record, so the click and delete handlers can get back to the object
    ''' behind the row. Cell values follow the column order: process number, name, institutional
    ''' address, dual-send flag.
    ''' </summary>
    Private Sub PreencheDGEmailInst()
        DGConfigEmailInstitucional.Rows.Clear()
        dgImgRemover.Image = MyResources.GetIcon(MyResourcesIcons.deleteX)
        For Each Reg In _LstAlunoEmailInstitucional
            Dim Index As Integer = DGConfigEmailInstitucional.Rows.Add(New Object() {Reg.NumProcesso, Reg.NomeAluno, Reg.EmailInstitucional, Reg.EnvAmbos})
            Dim DGRow As DataGridViewRow = DGConfigEmailInstitucional.Rows(Index)
            DGRow.Tag = Reg
            DGRow.Cells(dgChkAmbos.Index).ToolTipText = "Clique para atualizar e gravar"
        Next
    End Sub

    ''' <summary>
    ''' Negative row indexes, such as header clicks, are ignored. Delete asks for confirmation and
    ''' passes the row to RemoverEmailInst. The dual-send checkbox is copied into the row's record
    ''' and saved at once.
    ''' </summary>
    Private Sub DGConfigEmailInstitucional_CellContentClick(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGConfigEmailInstitucional.CellContentClick
        If e.RowIndex < 0 Then Exit Sub
        Dim DGRow As DataGridViewRow = DGConfigEmailInstitucional.Rows(e.RowIndex)
        Dim DadosDoRegisto As DBASE.Models.Cliente.AlunoEmailInstitucional = TryCast(DGRow.Tag, DBASE.Models.Cliente.AlunoEmailInstitucional)
        If e.ColumnIndex = dgImgRemover.Index Then
            'Remover
            MyMsg.YN("Deseja remover este registo?", AddressOf RemoverEmailInst, DGRow)
        ElseIf e.ColumnIndex = dgChkAmbos.Index Then
            DadosDoRegisto.EnvAmbos = DGRow.Cells(dgChkAmbos.Index).Value
            Dim MgrClientes As New DBASE.Services.Cliente.ClienteService
            MgrClientes.SaveAlunoEmailInstitucional(DadosDoRegisto, Utils.DaNomeUtilizador)
        End If
    End Sub
    ''' <summary>
    ''' Removes one record from storage, from the local list and from the grid, without reloading
    ''' from the service. Any missing or wrong-typed argument ends the method quietly.
    ''' </summary>
    Private Sub RemoverEmailInst(Par As Object)
        If Par Is Nothing Then Exit Sub
        Dim DGRow As DataGridViewRow = TryCast(Par, DataGridViewRow)
        If DGRow Is Nothing Then Exit Sub
        Dim DadosDoRegisto As DBASE.Models.Cliente.AlunoEmailInstitucional = TryCast(DGRow.Tag, DBASE.Models.Cliente.AlunoEmailInstitucional)
        If DadosDoRegisto Is Nothing Then Exit Sub
        Dim MgrClientes As New DBASE.Services.Cliente.ClienteService
        MgrClientes.RemoveAlunoEmailInstitucional(DadosDoRegisto.ID)
        _LstAlunoEmailInstitucional.Remove(DadosDoRegisto)
        DGConfigEmailInstitucional.Rows.Remove(DGRow)
    End Sub

    ''' <summary>
    ''' Reloads from the service, which drops any selection ticks made in the grid.
    ''' </summary>
    Private Sub btAtualizarListaInstitucional_Click(sender As Object, e As EventArgs) Handles btAtualizarListaInstitucional.Click
        CarregaDadosEmailInstitucional()
        PreencheDGEmailInst()
    End Sub

    ''' <summary>
    ''' Collects the records of rows whose selection cell is ticked, in grid order.
    ''' </summary>
    Private Function GetSelecionados() As List(Of DBASE.Models.Cliente.AlunoEmailInstitucional)
        Dim LstRegSeleccionados As New List(Of DBASE.Models.Cliente.AlunoEmailInstitucional)
        For Each DGRow As DataGridViewRow In DGConfigEmailInstitucional.Rows
            If DGRow.Cells(dgChkSel.Index).Value Then
                LstRegSeleccionados.Add(TryCast(DGRow.Tag, DBASE.Models.Cliente.AlunoEmailInstitucional))
            End If
        Next
        Return LstRegSeleccionados
    End Function

    Private Sub chkSelTodos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelTodos.CheckedChanged
        ' Runs only while the checkbox has focus, so code that changes its state does not tick or
        ' clear every row. The grid is hidden while the cells are set and shown again afterwards.
        If Not chkSelTodos.Focused Then Exit Sub
        DGConfigEmailInstitucional.Visible = False
        For Each DGRow As DataGridViewRow In DGConfigEmailInstitucional.Rows
            DGRow.Cells(dgChkSel.Index).Value = chkSelTodos.Checked
        Next
        DGConfigEmailInstitucional.Visible = True
    End Sub

    ''' <summary>
    ''' An empty selection shows a warning. Otherwise the selected records go to
    ''' RemoverEmailInstSelecionados through the confirmation prompt.
    ''' </summary>
    Private Sub btApagarEmailInst_Click(sender As Object, e As EventArgs) Handles btApagarEmailInst.Click
        Dim LstRegSeleccionados As List(Of DBASE.Models.Cliente.AlunoEmailInstitucional) = GetSelecionados()
        If LstRegSeleccionados.Count = 0 Then
            MyMsg.W("Indique os registos que pretende eliminar")
            Exit Sub
        End If
        MyMsg.YN("Deseja remover os registos selecionados?", AddressOf RemoverEmailInstSelecionados, LstRegSeleccionados)
    End Sub

    ''' <summary>
    ''' Each selected record is removed by ID, then the list and grid are reloaded from the service
    ''' rather than trimmed row by row.
    ''' </summary>
    Private Sub RemoverEmailInstSelecionados(Par As Object)
        If Par Is Nothing Then Exit Sub
        Dim LstRegSeleccionados As List(Of DBASE.Models.Cliente.AlunoEmailInstitucional) = TryCast(Par, List(Of DBASE.Models.Cliente.AlunoEmailInstitucional))
        If LstRegSeleccionados Is Nothing Then Exit Sub
        Dim MgrClientes As New DBASE.Services.Cliente.ClienteService
        For Each Reg In LstRegSeleccionados
            MgrClientes.RemoveAlunoEmailInstitucional(Reg.ID)
        Next
        CarregaDadosEmailInstitucional()
        PreencheDGEmailInst()
        MyMsg.W("Registos removidos")
    End Sub


    ''' <summary>
    ''' The tooltip counts characters against the same 300 limit that DadosValidosEmail enforces;
    ''' the next three handlers do the same for their fields.
    ''' </summary>
    Private Sub txtEmailMsgDocs_TextChanged(sender As Object, e As EventArgs) Handles txtEmailMsgDocs.TextChanged
        ToolTip1.SetToolTip(txtEmailMsgDocs, "Total de caracteres permitidos: 300. Número atual: " & txtEmailMsgDocs.Text.Length)
    End Sub

    Private Sub txtEmailMsgCC_TextChanged(sender As Object, e As EventArgs) Handles txtEmailMsgCC.TextChanged
        ToolTip1.SetToolTip(txtEmailMsgCC, "Total de caracteres permitidos: 300. Número atual: " & txtEmailMsgCC.Text.Length)
    End Sub

    Private Sub txtMsgEmailPendentes_TextChanged(sender As Object, e As EventArgs) Handles txtMsgEmailPendentes.TextChanged
        ToolTip1.SetToolTip(txtMsgEmailPendentes, "Total de caracteres permitidos: 300. Número atual: " & txtMsgEmailPendentes.Text.Length)
    End Sub

    Private Sub txtMsgEmailRecibos_TextChanged(sender As Object, e As EventArgs) Handles txtMsgEmailRecibos.TextChanged
        ToolTip1.SetToolTip(txtMsgEmailRecibos, "Total de caracteres permitidos: 300. Número atual: " & txtMsgEmailRecibos.Text.Length)
    End Sub


#End Region

    ''' <summary>
    ''' Registers the save button as the warning control and attaches change tracking to every
    ''' control of the form; the tracking stays off until PopulateForm turns it on.
    ''' </summary>
    Private Sub Email_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(BtGravarConfEmail)
        dirtyWarning.SetControlsToHandlerWhenDirty(Me)
    End Sub

    ''' <summary>
    ''' Passes the loaded record Ac to the per-document message editor.
    ''' </summary>
    Private Sub btMensagensEmail_Click(sender As Object, e As EventArgs) Handles btMensagensEmail.Click
        Dim FormMsgEmail As New JConfigEmailTipoDocumentos
        FormMsgEmail.PopulateForm(Ac)
        FormMsgEmail.ShowDialog()
    End Sub
End Class
