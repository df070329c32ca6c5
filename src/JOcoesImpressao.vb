' A print-options dialog for already generated documents, which gathers the choices and hands them
' to the caller through the Imprimiu event. GetDadosDocumentos loads history records for the
' listed documents into _dcIdDoc. SetListaEmailClientes and PreencheComboDocs then prefer those
' records over the basic list data when building recipient emails and combo labels. Choosing a
' document fills the NIF, subject and recipients from _dcIdDocEmail. The print button checks the
' email fields, closes the form and raises the event with the chosen document, copy number and
' options.
Imports MilaLia.Core.Web
Imports MilaLia.Core
Imports Faturacao.Services
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices

Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.DBASE.Agendas

Partial Public Class JOcoesImpressao
    Inherits FormBase

#Region "Atributos"

    ''' <summary>
    ''' ID do Doc que Deve ser Imprimido
    ''' </summary>
    ''' <remarks></remarks>
    Private _idDoc As String

    ''' <summary>
    ''' guarda informação dos documentos que foram processados, contém a informacao sobre o ID Dos Documentos Processados
    ''' </summary>
    ''' <remarks></remarks>
    Private _lstDocs As List(Of InfoDocGerado)


    ''' <summary>
    ''' Contem Uma Lista de Emails Associados a 
    '''  a)Todos os Clientes que Compraram os documentos Com a chave ID Documento, Ou seja para Cada Documento tenho uma Lista de Emails associados
    ''' </summary>
    ''' <remarks></remarks>
    Private _dcIdDocEmail As New Dictionary(Of String, List(Of String))

    ''' <summary>
    ''' Access data passed to the email lookup in SetListaEmailClientes.
    ''' </summary>
    Private _dadosAcesso As AcessoServico

    '''<summary>
    ''' Informações sobre os Documentos, Dicionário com Chave lstDocs -> IDdoc -> Algumas Informações que Preciso DocsHistorico
    ''' </summary>
    ''' <remarks></remarks>
    Private _dcIdDoc As New Dictionary(Of String, DocumentosHistorico)

#End Region

#Region "Construtor"

    Public Sub New()

        ' Esta chamada é requerida pelo Windows Form Designer.
        InitializeComponent()

        ' Adicione qualquer inicialização depois da chamada InitializeComponent().

    End Sub

#End Region

#Region "Eventos EAs"

    ''' <summary>
    ''' Documento ID Imprimido
    ''' </summary>
    ''' <param name="EnviarEmail"></param>
    ''' <param name="EmailDe"></param>
    ''' <param name="ListEmailPara"></param>
    ''' <param name="Assunto"></param>
    ''' <param name="Mensagem"></param>
    ''' <remarks></remarks>
    Public Event Imprimiu(IdDoc As String, TipoDoc As String, IdVia As Integer, EnviarEmail As Boolean, EmailDe As String, ListEmailPara As List(Of String), Assunto As String, Mensagem As String, PapelA5 As Boolean, ComLogotipo As Boolean, NIF As String)

#End Region

#Region "Metodos Privados"

    Private Sub GetDadosDocumentos()
        ' Without a document list there is nothing to look up, so _dcIdDoc keeps its current
        ' contents.
        If _lstDocs Is Nothing Then Return
        ' Distinct ensures each ID is sent to the service once, even when the same document
        ' appears several times in the list.
        Dim lstId = _lstDocs.Select(Function(x) x.IDdoc).Distinct.ToList

        If Not String.IsNullOrEmpty(_idDoc) Then
            ' The single document ID is included even when it is not part of the list, so its
            ' history is loaded as well.
            If Not lstId.Contains(_idDoc) Then lstId.Add(_idDoc)
        End If

        If lstId.Count = 0 Then Return

        Dim FS As New FaturacaoService
        ' The returned dictionary replaces _dcIdDoc. SetListaEmailClientes and PreencheComboDocs
        ' read it, so they use history data only if this runs first.
        _dcIdDoc = FS.GetDicIdDocDocumentosHistorico(ApplicationHelper.GetCnnStrIdent, New DadosFiltro(lstId))
    End Sub


    ''' <summary>
    ''' Devolve o Nome Relativo ao NIF da Escola Ou Supervisor.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AlteraNomesControlos()
        ' The label shows the entity text that ApplicationHelper derives from the school NIF held
        ' in the session.
        Me.lblCli.Text = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
    End Sub

    Private Sub SetListaEmailClientes()
        Dim lstDocEmail As New List(Of DocumentoGeral)
        ' _lstDocs must not be Nothing here, because iterating Nothing throws.
        For Each info In _lstDocs
            Dim TipoDoc As String = info.TipoDoc
            Dim CodEntidade As String = info.CodigoEntidade
            Dim NifEntidade As String = info.NifEntidade
            Dim NomeEntidade As String = info.NomeCliente
            ' When history exists for the document, its type, entity code, name and NIF override
            ' the values carried in the list entry.
            If _dcIdDoc.ContainsKey(info.IDdoc) Then
                Dim doc = _dcIdDoc(info.IDdoc)
                TipoDoc = doc.TipoDoc
                CodEntidade = doc.Entidade
                NomeEntidade = doc.NomeEnt
                NifEntidade = doc.NIF
            End If

            lstDocEmail.Add(New DocumentoGeral(info.IDdoc, CodEntidade, NomeEntidade, NifEntidade, TipoDoc, TipoDoc, info.Serie, info.Numero, False))
        Next

        ' The result is keyed by document ID, which is how CmbDocumento_SelectedValueChanged looks
        ' up the recipients for the chosen document.
        _dcIdDocEmail = Utils.GetEmailsDocumentosPorNifEnt(lstDocEmail, _dadosAcesso)
    End Sub

    Private Sub PreencheComboDocs()
        '
        ' COMBO DOCUMENTOS
        '
        Dim cmbDTable = New DataTable
        cmbDTable.Columns.Add("ID", GetType(String))
        cmbDTable.Columns.Add("Valor", GetType(String))
        cmbDTable.AcceptChanges()

        For Each info In _lstDocs
            ' Fallback label built from the list entry, for example type "FT", series "A" and
            ' number 12 give "FT A/12".
            Dim nomeDoc = info.TipoDoc + " " + info.Serie + "/" & info.Numero
            If _dcIdDoc.ContainsKey(info.IDdoc) Then
                ' The history record supplies its own label whenever one was loaded.
                nomeDoc = (_dcIdDoc(info.IDdoc)).GetNomeDoc()
            End If
            ' Each row stores the document ID as the value and the label as the display text, and
            ' the print button reads that ID back through SelectedValue.
            cmbDTable.Rows.Add(New Object() {info.IDdoc, nomeDoc})
        Next
        cmbDTable.AcceptChanges()

        cmbDocumento.DataSource = cmbDTable
        cmbDocumento.DisplayMember = cmbDTable.Columns(1).ColumnName
        cmbDocumento.ValueMember = cmbDTable.Columns(0).ColumnName

    End Sub

    Private Sub PreencheComboVias()
        '
        ' COMBO VIAS
        '
        Dim cmbTable = New DataTable
        cmbTable.Columns.Add("ID", GetType(Integer))
        cmbTable.Columns.Add("Valor", GetType(String))
        cmbTable.AcceptChanges()

        ' The IDs 1 to 3 are the copy numbers passed on as IdVia.
        cmbTable.Rows.Add(New Object() {1, "Original"})
        cmbTable.Rows.Add(New Object() {2, "Duplicado"})
        cmbTable.Rows.Add(New Object() {3, "Triplicado"})

        cmbTable.AcceptChanges()

        cmbVias.DataSource = cmbTable
        cmbVias.DisplayMember = cmbTable.Columns(1).ColumnName
        cmbVias.ValueMember = cmbTable.Columns(0).ColumnName
    End Sub

    Private Sub BtImprimir_Click(sender As Object, e As EventArgs) Handles BtImprimir.Click
        '
        ' Obtem o Numero de Vias a Imprimir
        '
        If cmbVias.SelectedItem Is Nothing Then Return
        ' The copy number comes from the vias combo, unless the second-copy box is ticked, in
        ' which case it becomes 0.
        Dim indice As Integer = CType(cmbVias.SelectedValue, Integer)
        If chk2Via.Checked Then indice = 0

        Dim TipoDoc As String = ""
        Dim NifEntidade As String = ""
        Dim Documento As InfoDocGerado
        If _lstDocs IsNot Nothing Then
            If cmbDocumento.SelectedItem IsNot Nothing Then
                ' Choosing a document in the combo overwrites _idDoc. Type and NIF stay empty if
                ' the ID is not found in the list.
                _idDoc = CType(cmbDocumento.SelectedValue, String)
                Documento = _lstDocs.Find(Function(x) x.IDdoc = _idDoc)
                If Documento IsNot Nothing Then
                    TipoDoc = Documento.TipoDoc
                    NifEntidade = Documento.NifEntidade
                End If
            End If
        End If


        Dim ListDestinatarios As New List(Of String)
        If ChkEnviarEmail.Checked Then
            If String.IsNullOrWhiteSpace(TxtDE.Text) Then
                MyMsg.W("Indique o E-Mail do Emissor")
                Return
            End If

            Dim separadores() As String = {vbCrLf}
            ' Recipients are one per line. Splitting always yields at least one entry, and an
            ' empty box yields a single empty string.
            Dim ArrEmails = TxtPara.Text.Split(separadores, StringSplitOptions.None)
            If ArrEmails.Length = 0 Then
                MyMsg.W("Indique o(s) E-Mail(s) de destino")
                Return
            End If

            For i = 0 To ArrEmails.Length - 1
                ListDestinatarios.Add(ArrEmails(i).Trim)
            Next

            ' Empty entries, including the one left by a trailing line break such as the one the
            ' add button appends, stop the print with a warning.
            If ListDestinatarios.Exists(Function(x) String.IsNullOrEmpty(x)) Then
                MyMsg.W("Existem destinatários sem email preenchido")
                Return
            End If
        End If

        ' The form closes and is disposed before the event is raised, and the handler receives
        ' every choice as an argument.
        Me.Close()

        Me.Dispose()
        RaiseEvent Imprimiu(_idDoc, TipoDoc, indice, ChkEnviarEmail.Checked, TxtDE.Text, ListDestinatarios, TxtAssunto.Text, TxtMensagem.Text, chkA5.Checked, chkComLogotipo.Checked, NifEntidade)

    End Sub

    Private Sub Chk2Via_Click(sender As Object, e As EventArgs) Handles Chk2Via.Click
        ' A ticked second-copy box overrides the copy choice, so the combo is disabled.
        cmbVias.Enabled = Not chk2Via.Checked
    End Sub

    Private Sub ChkEnviarEmail_Click(sender As Object, e As EventArgs) Handles ChkEnviarEmail.Click
        PanelEmail.Visible = ChkEnviarEmail.Checked
    End Sub

    Private Sub CmbDocumento_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbDocumento.SelectedValueChanged
        ' Only a change made while the user has focus on the combo is handled. Setting DataSource
        ' in PreencheComboDocs also raises this event, and the check ignores it.
        If Not cmbDocumento.Focused Then Return

        Dim IdSelected = CType(cmbDocumento.SelectedValue, String)
        Dim Documento = _lstDocs.Find(Function(x) x.IDdoc = IdSelected)
        If Documento Is Nothing Then
            Return
        End If


        TxtNIF.Text = Documento.NifEntidade
        ' The subject is built from the displayed document label.
        TxtAssunto.Text = "Documento Emitido - " + cmbDocumento.Text

        Dim svc As New AgendaService

        '
        ' Da Lista de .dcIdDocEmail.. Obtem os emails associados ao documento Documento.IDdoc
        '
        Dim lstEmails As New List(Of String)

        If _dcIdDocEmail.ContainsKey(Documento.IDdoc) Then
            ' Duplicate addresses are removed and the rest are written one per line, matching the
            ' split done by the print button.
            lstEmails = _dcIdDocEmail(Documento.IDdoc).Distinct.ToList
            TxtPara.Text = String.Join(vbCrLf, lstEmails)
        Else
            TxtPara.Text = String.Empty
        End If

        If lstEmails.Count > 1 Then
            ' With several recipients the box is expanded to show them, without adding a blank
            ' line.
            MudaTxtParaMultiline(False)
        End If
        CheckMostraPanelA5(Documento.TipoDoc)
    End Sub

    Private Sub btAdicionarDestinatarios_Click(sender As Object, e As EventArgs) Handles btAdicionarDestinatarios.Click
        ' Recipients can only be added after at least one is typed, so the list cannot start with
        ' a blank line.
        If TxtPara.Text.Length = 0 Then Return
        MudaTxtParaMultiline(True)
    End Sub

    ''' <summary>
    ''' Turns the recipient box into a 42-pixel multiline field with a vertical scrollbar. It
    ''' optionally appends a line break so the next address can be typed.
    ''' </summary>
    Private Sub MudaTxtParaMultiline(adicionaLinhaVazia As Boolean)
        TxtPara.Multiline = True
        TxtPara.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        TxtPara.Height = 42
        If adicionaLinhaVazia Then TxtPara.AppendText(vbCrLf)

        ' The caret goes after the last character; with no text that is position 0.
        TxtPara.SelectionStart = TxtPara.Text.Length
        TxtPara.SelectionLength = 0
        ' The tooltip explains that recipients go one per line, entered with ENTER or through the
        ' add button.
        ToolTip1.SetToolTip(TxtPara, "Indique os vários destinatários separados pela tecla ENTER ou utilize o botão adicionar")

    End Sub
#End Region

End Class
