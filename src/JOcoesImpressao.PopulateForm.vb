' Missing members of the JOcoesImpressao class: PopulateForm takes the document to print and the list of
' generated documents, reads the history and the clients' e-mails, and fills the combos and the e-mail.
' CheckMostraPanelA5 shows the A5 paper option only for receipts.
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain

Partial Public Class JOcoesImpressao

    Public Sub PopulateForm(idDoc As String, lstDocs As List(Of InfoDocGerado))
        _idDoc = idDoc
        _lstDocs = If(lstDocs, New List(Of InfoDocGerado))
        _dadosAcesso = ApplicationHelper.DadosAcesso()

        AlteraNomesControlos()
        GetDadosDocumentos()
        SetListaEmailClientes()
        PreencheComboVias()
        PreencheComboDocs()

        TxtDE.Text = AcessoServico.GetMail(ApplicationHelper.CnnIdent())
        If _dadosAcesso IsNot Nothing Then TxtMensagem.Text = _dadosAcesso.MsgEmaiDocsVenda
        PanelEmail.Visible = ChkEnviarEmail.Checked

        If String.IsNullOrEmpty(_idDoc) AndAlso _lstDocs.Count > 0 Then _idDoc = _lstDocs(0).IDdoc
        Dim documento = _lstDocs.Find(Function(x) x.IDdoc = _idDoc)
        If documento Is Nothing Then
            CheckMostraPanelA5("")
            Exit Sub
        End If

        cmbDocumento.SelectedValue = documento.IDdoc
        TxtNIF.Text = documento.NifEntidade
        TxtAssunto.Text = "Documento Emitido - " & cmbDocumento.Text
        If _dcIdDocEmail.ContainsKey(documento.IDdoc) Then
            Dim lstEmails = _dcIdDocEmail(documento.IDdoc).Distinct().ToList()
            TxtPara.Text = String.Join(vbCrLf, lstEmails)
            If lstEmails.Count > 1 Then MudaTxtParaMultiline(False)
        End If
        CheckMostraPanelA5(documento.TipoDoc)
    End Sub

    ''' <summary>
    ''' A5 paper exists only for receipts (receipt module types).
    ''' </summary>
    Private Sub CheckMostraPanelA5(tipoDoc As String)
        Dim mostra As Boolean = False
        If _dadosAcesso IsNot Nothing AndAlso _dadosAcesso.TipoDocs IsNot Nothing AndAlso Not String.IsNullOrEmpty(tipoDoc) Then
            Dim conf = _dadosAcesso.TipoDocs.Find(Function(x) x.CodTipoDoc = tipoDoc)
            mostra = conf IsNot Nothing AndAlso conf.Modulo = ModuloFaturacao.Recibo
        End If
        PnlA5.Visible = mostra
        If Not mostra Then chkA5.Checked = False
    End Sub

End Class
