' Shows a dialog for choosing one of several payment notes to print and, optionally, to email.
' PopulateForm loads the service access settings and builds a map from each note's document
' reference to its recipient addresses. It then fills the document combo and pre-fills the email
' fields for the first note. When the user picks another note, the NIF, subject and recipients are
' refilled from the same map. On print, the recipient box is split by line breaks and checked if
' email is on, then the form closes and raises Imprimiu. PopulateForm must run before either
' handler, since both rely on LstDocs and the map.
Imports Faturacao.API.V1
Imports Faturacao.ExternalServices.Domain

Public Class JOcoesImpressaoNotasPag
    Inherits MilaLia.Core.Web.FormBase

    ''' <summary>
    ''' Raised once per accepted print click; ListEmailPara is empty when EnviarEmail is False.
    ''' </summary>
    Public Event Imprimiu(ByVal Doc As NotaPagamento, ByVal EnviarEmail As Boolean, ByVal EmailDe As String, ByVal ListEmailPara As List(Of String), ByVal Assunto As String, ByVal Mensagem As String)
    Dim LstDocs As List(Of NotaPagamento)
    ''' <summary>
    ''' Keyed by a note's RefIDdoc; each value lists the addresses found for that document, possibly
    ''' repeated, so readers apply Distinct.
    ''' </summary>
    Dim _dcIdDocEmail As Dictionary(Of String, List(Of String)) = New Dictionary(Of String, List(Of String))
    Dim DadosAcesso As AcessoServico

    ''' <summary>
    ''' Order matters: DadosAcesso is loaded before SetListaEmailClientes passes it to the email
    ''' lookup, and LstDocs is set before the map and combo are built.
    ''' </summary>
    Sub PopulateForm(ByVal LstDocs As List(Of NotaPagamento))
        Dim SERVICO As AcessoAoServico = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        DadosAcesso = SERVICO.Get(1)
        ' If record 1 is not found, a blank settings object is used so that MsgEmaiDocsVenda can
        ' be read below without a null check.
        If (DadosAcesso Is Nothing) Then
            DadosAcesso = New AcessoServico
        End If
        Dim EmailFaturacao As String = AcessoServico.GetMail(ApplicationHelper.CnnIdent)

        Me.LstDocs = LstDocs
        SetListaEmailClientes()

        AlteraNomesControlos()
        PnlDoc.Visible = True
        PreencheComboDocs()
        ' With an empty list the combo stays empty and only the sender and message fields are
        ' filled.
        If LstDocs.Count > 0 Then
            Dim aser As Faturacao.DBASE.Services.Agendas.AgendaService = New Faturacao.DBASE.Services.Agendas.AgendaService
            Dim Doc As NotaPagamento = LstDocs.FirstOrDefault
            ' This selection is set in code while the combo has no focus, so the
            ' SelectedValueChanged handler ignores it and the same fill is done inline here.
            Me.CmbDocumento.SelectedValue = Doc.IDReferencia
            ' The field shows the client code or the billing NIF, depending on the school NIF in
            ' the session; the combo handler applies the same rule.
            TxtNIF.Text = If(ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola), Doc.CodigoCli, Doc.NifFaturacao)
            TxtAssunto.Text = "Documento Emitido - " & Doc.NomeDoc
            TxtPara.Text = ""

            Dim LstEmailClientes As List(Of String) = New List(Of String)
            If _dcIdDocEmail.ContainsKey(Doc.RefIDdoc) Then
                LstEmailClientes = _dcIdDocEmail.Item(Doc.RefIDdoc).Distinct.ToList
                TxtPara.Text = String.Join(vbCrLf, LstEmailClientes)
            End If

            ' One address fits the single-line box; two or more, joined by CR LF, need the
            ' multiline box.
            If LstEmailClientes.Count > 1 Then
                MudaTxtParaMultiline(False)
            End If
        End If
        TxtDE.Text = EmailFaturacao
        TxtMensagem.Text = DadosAcesso.MsgEmaiDocsVenda

    End Sub

    ''' <summary>
    ''' Callers only reach this with non-empty text, so SelectionStart is never negative.
    ''' </summary>
    Private Sub MudaTxtParaMultiline(ByVal adicionaLinhaVazia As Boolean)
        TxtPara.Multiline = True
        TxtPara.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        TxtPara.Height = 42
        If adicionaLinhaVazia Then
            TxtPara.AppendText(vbCrLf)
        End If
        TxtPara.SelectionStart = TxtPara.Text.Length - 1
        TxtPara.SelectionLength = 0
        ToolTip1.SetToolTip(TxtPara, "Indique os vários destinatários separados pela tecla ENTER ou utilize o botão adicionar")
    End Sub

    Private Sub AlteraNomesControlos()
        lblCli.Text = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
    End Sub

    Private Sub SetListaEmailClientes()
        Dim LstDocsGerais As List(Of DocumentoGeral) = New List(Of DocumentoGeral)
        For Each Doc As NotaPagamento In LstDocs
            ' RefTipoDoc is passed to two consecutive constructor parameters.
            LstDocsGerais.Add(New DocumentoGeral(Doc.RefIDdoc, Doc.CodigoCli, Doc.NomeCliente, Doc.NifFaturacao, Doc.RefTipoDoc, Doc.RefTipoDoc, Doc.RefSerieDoc, Doc.RefNumDoc, True))
        Next

        _dcIdDocEmail = Utils.GetEmailsDocumentosPorNifEnt(LstDocsGerais, DadosAcesso)

    End Sub

    Private Sub PreencheComboDocs()
        ' Each row pairs IDReferencia as the value with NomeDoc as the shown text; the handlers
        ' read the value back as String.
        Dim Dt As System.Data.DataTable = New System.Data.DataTable
        Dt.Columns.Add("ID", GetType(String))
        Dt.Columns.Add("Valor", GetType(String))
        Dt.AcceptChanges()
        For Each Doc As NotaPagamento In LstDocs
            Dt.Rows.Add(Doc.IDReferencia, Doc.NomeDoc)
        Next
        Dt.AcceptChanges()
        Me.CmbDocumento.DataSource = Dt
        Me.CmbDocumento.DisplayMember = "Valor"
        Me.CmbDocumento.ValueMember = "ID"
    End Sub

    Private Sub BtImprimir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtImprimir.Click
        Dim Msg As String = ""
        ' Stays an empty note when there is no list or selection; Find returns Nothing if no
        ' IDReferencia matches.
        Dim Doc As NotaPagamento = New NotaPagamento
        If Not IsNothing(LstDocs) Then
            If Not IsNothing(CmbDocumento.SelectedItem) Then
                Dim IDDoc As String = CType(Me.CmbDocumento.SelectedValue, String)
                Doc = LstDocs.Find(Function(x) x.IDReferencia = IDDoc)
            End If
        End If

        Dim LstEmails As List(Of String) = New List(Of String)
        If Me.ChkEnviarEmail.Checked Then

            If String.IsNullOrWhiteSpace(Me.TxtDE.Text) Then
                MyMsg.W("Indique o E-Mail do Emissor")
                Exit Sub
            End If

            Dim splited As String() = Me.TxtPara.Text.Split(New String() {vbCrLf}, StringSplitOptions.None)
            If splited.Length = 0 Then
                MyMsg.W("Indique o(s) E-Mail(s) de destino")
                Exit Sub
            Else
                For i As Integer = 0 To splited.Length - 1
                    LstEmails.Add(splited(i).Trim)
                Next

                If LstEmails.Exists(Function(x) String.IsNullOrEmpty(x)) Then
                    MyMsg.W("Existem destinatários sem email preenchido")
                    Exit Sub
                End If
            End If

        End If

        MyBase.Close()
        Me.Dispose()

        ' The arguments are read from the controls at this point, after closing.
        RaiseEvent Imprimiu(Doc, Me.ChkEnviarEmail.Checked, Me.TxtDE.Text, LstEmails, Me.TxtAssunto.Text, Me.TxtMensagem.Text)

    End Sub

    Private Sub ChkEnviarEmail_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ChkEnviarEmail.Click
        ' The email panel's visibility follows the checkbox on each click.
        PanelEmail.Visible = ChkEnviarEmail.Checked
    End Sub

    Private Sub CmbDocumento_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CmbDocumento.SelectedValueChanged
        ' Only user selections refill the fields; changes made while binding the DataSource or
        ' from PopulateForm are skipped.
        If Not (Me.CmbDocumento.Focused) Then
            Exit Sub
        End If
        Dim IDDoc As String = CType(Me.CmbDocumento.SelectedValue, String)
        Dim Doc As NotaPagamento = LstDocs.Find(Function(x) x.IDReferencia = IDDoc)
        If Not IsNothing(Doc) Then
            TxtNIF.Text = If(ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola), Doc.CodigoCli, Doc.NifFaturacao)
            TxtAssunto.Text = "Documento Emitido - " & CmbDocumento.Text
            TxtPara.Text = ""
            Dim LstEmailClientes As List(Of String) = New List(Of String)
            If _dcIdDocEmail.ContainsKey(Doc.RefIDdoc) Then
                LstEmailClientes = _dcIdDocEmail.Item(Doc.RefIDdoc).Distinct.ToList
                TxtPara.Text = String.Join(vbCrLf, LstEmailClientes)
            End If

            If LstEmailClientes.Count > 1 Then
                MudaTxtParaMultiline(False)
            End If
        End If
    End Sub


    Private Sub btAdicionarDestinatarios_Click(sender As Object, e As EventArgs) Handles btAdicionarDestinatarios.Click
        ' An empty box gets no new line, so an address must be typed before adding another one.
        If TxtPara.Text.Length = 0 Then
            Exit Sub
        End If

        TxtPara.Multiline = True
        TxtPara.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        TxtPara.Height = 42
        ' The appended CR LF opens an empty line for the next address; if it is left empty,
        ' BtImprimir_Click rejects it.
        TxtPara.AppendText(vbCrLf)
        TxtPara.SelectionStart = TxtPara.Text.Length - 1
        TxtPara.SelectionLength = 0
        ToolTip1.SetToolTip(TxtPara, "Indique os vários destinatários separados pela tecla ENTER ou utilize o botão adicionar")

    End Sub

End Class
