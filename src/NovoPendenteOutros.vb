' Builds a pending document for a client picked from a client list. The user adds lines through an
' edit dialog, then picks a document type and date and confirms. Lines are kept in LinhasDoc and
' redrawn into the grid by Preenche, which also sums the total including VAT. On confirmation,
' BtCriarDoc_Click validates the input, CriarDocumento checks the connection and copies the client
' and lines into fields, and callprogressbar runs Executar in the background followed by
' ConcluiuTarefa. Executar sets a shared application flag while the billing web service creates
' the document, and passes any error to ConcluiuTarefa through _ErroBarraProgresso.
Imports TaskBarEx
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Web
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Services

Partial Public Class NovoPendenteOutros
    Inherits UserControlBase

    Private CnnIdent As String = ""

    ''' <summary>
    ''' Billing service access data loaded in PopulateForm; it supplies the combo's document types
    ''' and is passed to both web service clients, so PopulateForm must run before the combo is used
    ''' or a document is created.
    ''' </summary>
    Private DadosAcesso As AcessoServico

    Private NomeCliente As String
    Private NIF As String
    Private LinhasDoc As List(Of LinhasDocumento) = New List(Of LinhasDocumento)
    ''' <summary>
    ''' Selected client, set by EscolheuCliente and set to Nothing after a successful creation, so
    ''' BtCriarDoc_Click refuses until a client is chosen again.
    ''' </summary>
    Private Cliente As New DadosCliente

    Private dirtyWarning As New WarningOnDirty

    Public Event ErroConcurrencial()
    ''' <summary>
    ''' Results of a creation run; CriarDocumento replaces it before each run and Executar appends
    ''' one entry per attempt.
    ''' </summary>
    Dim ListaResultados As New List(Of ResultadosFaturacao)
    Public Event GravouPendentes()

    Dim PopupResultados As New JResultadosFaturacao

    Dim EmailDaEscola As String = ""

    ''' <summary>
    ''' Dirty warnings are off while the controls are filled and turned back on at the end, so
    ''' setting up the form does not count as an edit. The access data is loaded with id 1 before
    ''' the combo is filled, because PreencheComboTipoDoc reads it.
    ''' </summary>
    Public Sub PopulateForm()

        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        CnnIdent = ApplicationHelper.CnnIdent()

        Dim AcessoAoServico As New API.V1.AcessoAoServico(CnnIdent)
        DadosAcesso = AcessoAoServico.Get(1)

        Me.NomeCliente = NomeCliente
        Me.NIF = NIF

        TxtCliente.Text = NomeCliente
        txtNIF.Text = NIF

        Cliente = New DadosCliente

        AlteraNomesControlos()

        PreencheComboTipoDoc()

        dirtyWarning.SetWarningsToEnableTo(True)

    End Sub

    Private Sub AlteraNomesControlos()
        lblCli.Text = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from LinhasDoc; each row keeps its LinhasDocumento in Tag so edit and
    ''' delete clicks can get the object back. A line's total is Valor + Iva/100*Valor, e.g. Valor
    ''' 100 and Iva 23 give 23 of VAT and 123.00 shown, which is added to the running total.
    ''' </summary>
    Public Sub Preenche()

        dgImgEditar.Image = StylerInit.ImgEditCellDG
        dgImgApagar.Image = StylerInit.ImgDeleteCellDG

        DGLinhasDoc.Rows.Clear()

        Dim Total As Double = 0.0
        For Each L As LinhasDocumento In LinhasDoc
            Dim Valor As Double = L.Valor
            Dim iva As Double = L.Iva
            Dim ValorIva = iva / 100 * Valor
            Dim ValorTotal = Valor + ValorIva
            Total += ValorTotal

            Dim i As Integer = DGLinhasDoc.Rows.Add(L.Descricao, L.Valor.ToString("F"), L.Iva, (ValorTotal).ToString("F") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola))

            DGLinhasDoc.Rows(i).Tag = L
            DGLinhasDoc.Rows(i).Cells(dgTDescricao.Index).ToolTipText = L.Descricao
            DGLinhasDoc.Rows(i).Cells(dgImgEditar.Index).ToolTipText = "Editar linha"
            DGLinhasDoc.Rows(i).Cells(dgImgApagar.Index).ToolTipText = "Remover linha"

        Next
        TxtTotal.Text = Total.ToString("F") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)

    End Sub

    ''' <summary>
    ''' The combo's ID column is the document code that callprogressbar reads through SelectedValue.
    ''' Third-party types are added unless the access data hides them, with RGC skipped for an
    ''' Angolan NIF; advance-payment types are added only with access to advances; current-account
    ''' types are always appended.
    ''' </summary>
    Private Sub PreencheComboTipoDoc()

        Dim DtTipoDoc As New DataTable

        DtTipoDoc.Columns.Add("ID", GetType(String))
        DtTipoDoc.Columns.Add("Descricao", GetType(String))

        DtTipoDoc.AcceptChanges()

        If Not DadosAcesso.OcultarTipoFAC_RGC Then
            Dim QueryTipoDoc = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.Documentos_de_terceiros)

            For Each Tipo In QueryTipoDoc
                If ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola) AndAlso Tipo.CodTipoDoc = "RGC" Then
                    Continue For
                End If

                DtTipoDoc.Rows.Add(Tipo.CodTipoDoc, Tipo.Descr)
            Next
        End If

        If ApplicationHelper.TemAcessoAdiantamentos(SessionHelper.NIFEscola, DadosAcesso) Then

            Dim QueryTipoDocAdiantamento = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.Adiantamentos_a_fornecedores)
            For Each Tipo In QueryTipoDocAdiantamento
                DtTipoDoc.Rows.Add(Tipo.CodTipoDoc, Tipo.Descr)
            Next
        End If

        For Each Tipo In DadosAcesso.TipoDocsCC
            DtTipoDoc.Rows.Add(Tipo.Documento, Tipo.Descricao)
        Next

        DtTipoDoc.AcceptChanges()

        CmbTipoDoc.DataSource = DtTipoDoc
        CmbTipoDoc.DisplayMember = "Descricao"
        CmbTipoDoc.ValueMember = "ID"

    End Sub

    ''' <summary>
    ''' The dialog edits a new, empty line; its GravouDados event hands the saved line to
    ''' InseriuLinha.
    ''' </summary>
    Private Sub btAdicionar_Click(sender As Object, e As EventArgs) Handles btAdicionar.Click
        Dim EditarLinha As New JEditarLinhaDocumentoPen
        EditarLinha.PopulateForm(New LinhasDocumento)
        AddHandler EditarLinha.GravouDados, AddressOf InseriuLinha
        EditarLinha.ShowDialog()
    End Sub

    Private Sub InseriuLinha(ByVal Linha As LinhasDocumento)
        LinhasDoc.Add(Linha)
        Preenche()
        ' Adding a line marks the form as having unsaved changes.
        dirtyWarning.IsInEditMode = True
    End Sub

    Private Sub DGLinhasDoc_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGLinhasDoc.CellContentClick

        Dim senderGrid = DirectCast(sender, DataGridView)

        ' Only image-column clicks on data rows are acted on; a RowIndex of -1 is the header.
        If TypeOf senderGrid.Columns(e.ColumnIndex) Is DataGridViewImageColumn AndAlso e.RowIndex >= 0 Then

            Dim Row As DataGridViewRow = DGLinhasDoc.CurrentRow
            Dim Linha As LinhasDocumento = TryCast(Row.Tag, LinhasDocumento)
            If e.ColumnIndex = dgImgEditar.Index Then
                Dim EditarLinha As New JEditarLinhaDocumentoPen
                EditarLinha.PopulateForm(Linha)
                ' The dialog edits the same object held in LinhasDoc, so AtualizouLinha only needs
                ' to redraw.
                AddHandler EditarLinha.GravouDados, AddressOf AtualizouLinha
                EditarLinha.ShowDialog()
            End If

            If e.ColumnIndex = dgImgApagar.Index Then
                ' The grid row is dropped and the total recomputed only when the tagged object was
                ' actually removed from LinhasDoc.
                If LinhasDoc.Remove(Linha) = True Then
                    DGLinhasDoc.Rows.Remove(Row)
                    Preenche()
                End If
            End If

        End If

    End Sub

    Private Sub AtualizouLinha(ByVal Linha As LinhasDocumento)
        Preenche()
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure: a document type is chosen, there is at
    ''' least one line, a client is set, no document generation is in progress, and the client
    ''' exists in the external service. Only then does it ask for confirmation, with CriarDocumento
    ''' called on yes.
    ''' </summary>
    Private Sub BtCriarDoc_Click(sender As Object, e As EventArgs) Handles BtCriarDoc.Click

        Dim TextoEntidade As String = "NIF"
        ' With a process number or client code, no entity label is added to the message.
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then TextoEntidade = ""

        If CmbTipoDoc.SelectedItem Is Nothing Then
            MyMsg.W("Indique o tipo de documento")
            Exit Sub
        End If

        If LinhasDoc.Count = 0 Then
            MyMsg.W("Não existem linhas para criar o documento")
            Exit Sub

        End If

        If Cliente Is Nothing Then
            MyMsg.W("Cliente " & TextoEntidade & " " & NIF & " Inválido ou inexistente")
            Exit Sub
        End If

        If ApplicationHelper.EstaAGerarDocumentoAgenda Then
            MyMsg.W("Neste momento não é possivel criar documento porque outros documentos estão a ser emitidos por parte de outro utilizador.")
            Exit Sub
        End If

        Dim TemCliente = VerificaSeClienteExisteNosServicosExternos()
        If Not TemCliente Then
            MyMsg.W("O Cliente não existe.")
            Exit Sub
        End If

        MyMsg.YN("Deseja criar documento?", AddressOf CriarDocumento)

    End Sub
    ''' <summary>
    ''' Values captured on the UI thread before the background run, so Executar reads fields and not
    ''' controls.
    ''' </summary>
    Dim DataDocumento As Date = Date.Today
    Dim TipoDocumento As String = ""

    Dim DCliente As New DadosCliente

    Dim LinhasDocumento As New List(Of LinhasDocumento)

    Private Sub callprogressbar()

        DataDocumento = DpDataDoc.Value.Date
        TipoDocumento = CmbTipoDoc.SelectedValue

        Dim frmprogbr As New FrmProgressBar(Guid.NewGuid().ToString(), "A processar")

        ' Executar runs under the progress form, and ConcluiuTarefa is called when it finishes.
        frmprogbr.Run(Sub() Executar(frmprogbr), Sub() ConcluiuTarefa())

        frmprogbr.ShowDialog()

    End Sub


    Private _ErroBarraProgresso As String = ""

    ''' <summary>
    ''' Two-step progress: step 1 at the start and the maximum on every exit path, so the progress
    ''' form can close. An empty _ErroBarraProgresso at the end means success.
    ''' </summary>
    Private Sub Executar(ByVal pbar As FrmProgressBar)

        _ErroBarraProgresso = ""

        Dim Max_Numero_Passos As Integer = 2

        pbar.SetMinMaxProgressBar(0, Max_Numero_Passos)

        pbar.ReportProgress(1)

        If DCliente Is Nothing Then
            _ErroBarraProgresso = "O Cliente não está definido"
            pbar.ReportProgress(Max_Numero_Passos)
            Exit Sub
        End If

        Dim DocGUID As String = Guid.NewGuid().ToString()

        Try

            ' While this flag is set, BtCriarDoc_Click refuses to start another creation; the
            ' Finally block clears it on every path, including the early Exit Sub below.
            ApplicationHelper.EstaAGerarDocumentoAgenda = True

            Dim documento As Domain.Documento

            documento = New Domain.Documento(DCliente, LinhasDoc)
            documento.TipoDocumento = TipoDocumento
            documento.DocGuid = DocGUID
            ' The fiscal year is taken from the year of the chosen document date.
            documento.AnoEconomico = DataDocumento.Year.ToString
            documento.DataDoc = DataDocumento

            Dim _WsFatDocumentosV2 As New WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)
            Dim obs = ""

            ' A Nothing result means failure; obs is read afterwards as the service's message and
            ' replaced by a generic text when empty.
            Dim NovoPendente = _WsFatDocumentosV2.CriaPendente(documento, obs)

            If NovoPendente Is Nothing Then


                ListaResultados.Add(New ResultadosFaturacao("", "", False, obs, DCliente.Nome, DCliente.Nif, "", "", "", 0, "", DCliente.CodEntidade, "", False))

                If Not String.IsNullOrEmpty(obs) Then
                    _ErroBarraProgresso = obs
                Else
                    _ErroBarraProgresso = "Não foi possível criar o documento."
                End If

                Exit Sub

            Else


                ' On success the external reference is recorded as "TipoDocExterno Serie/Numero".
                ListaResultados.Add(New ResultadosFaturacao("", "", True, obs, DCliente.Nome, DCliente.Nif, NovoPendente.TipoDocExterno & " " & NovoPendente.Serie & "/" & NovoPendente.Numero, NovoPendente.IDdoc, NovoPendente.TipoDocumento, NovoPendente.Numero, NovoPendente.Serie, NovoPendente.Cliente.CodEntidade, NovoPendente.TipoDocExterno, False))

            End If

        Catch ex As Exception

            ApplicationHelper.EstaAGerarDocumentoAgenda = False

            ' The exception text and stack trace are shown to the user through the warnings dialog
            ' in ConcluiuTarefa.
            _ErroBarraProgresso = ex.Message.ToString() & vbNewLine & vbNewLine & ex.StackTrace.ToString()

        Finally
            ApplicationHelper.EstaAGerarDocumentoAgenda = False
            pbar.ReportProgress(Max_Numero_Passos)
        End Try

        ApplicationHelper.EstaAGerarDocumentoAgenda = False

    End Sub


    ''' <summary>
    ''' On error, shows the message in a warnings dialog. On success, resets the form: clears the
    ''' client, lines and grid and sets the total to 0.00 with the currency.
    ''' </summary>
    Private Sub ConcluiuTarefa()

        If Not _ErroBarraProgresso = "" Then

            Dim AvisosApresentar As New JAvisos
            AvisosApresentar.PopulateForm(New List(Of String) From {_ErroBarraProgresso})
            AvisosApresentar.ShowDialog()

        Else

            MyMsg.W("Documento criado com sucesso")
            Cliente = Nothing
            LinhasDoc = New List(Of LinhasDocumento)
            DGLinhasDoc.Rows.Clear()
            TxtCliente.Text = ""
            txtNIF.Text = ""
            TxtTotal.Text = 0.ToString("F") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)

        End If

    End Sub


    ''' <summary>
    ''' Tests the connection first and shows its message on failure; otherwise it hands the client
    ''' and lines to the fields read by the background run and starts a fresh result list.
    ''' </summary>
    Private Sub CriarDocumento()

        If Cliente Is Nothing Then
            Exit Sub
        End If

        Dim msgerro = ""

        Dim TudoOK As Boolean = Utils.TestarLigacao(msgerro)

        If Not TudoOK Then

            MyMsg.W(msgerro)

        Else

            DCliente = Cliente
            LinhasDocumento = LinhasDoc

            ListaResultados = New List(Of ResultadosFaturacao)

            callprogressbar()

        End If

    End Sub

    ''' <summary>
    ''' Grid changes count as edits, and the create button is the control that shows the warning.
    ''' </summary>
    Private Sub JNovoPendente_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dirtyWarning.SetControlsToHandlerWhenDirty(New Control() {DGLinhasDoc})

        dirtyWarning.SetWarningControl(BtCriarDoc)
    End Sub

    Private Sub BtProcesso_Click(sender As Object, e As EventArgs) Handles BtProcesso.Click
        ' The client list allows adding a new client; the chosen one comes back through
        ' Seleccionou.
        Dim ListaClientes As New JListaClientes
        ListaClientes.PopulateForm(True)
        ListaClientes.btAdicionarCliente.Visible = True
        AddHandler ListaClientes.Seleccionou, AddressOf EscolheuCliente
        ListaClientes.ShowDialog()
    End Sub

    ''' <summary>
    ''' A Nothing selection clears Cliente but leaves the text boxes showing the previous client.
    ''' </summary>
    Private Sub EscolheuCliente(ByVal _Cliente As DadosCliente)

        Cliente = _Cliente

        If Cliente IsNot Nothing Then
            TxtCliente.Text = Cliente.Nome
            txtNIF.Text = Cliente.Nif
        End If

    End Sub

    ''' <summary>
    ''' Looks the client up by entity code when the school uses Inovar SIGE, otherwise by NIF. A
    ''' Nothing list means the call failed, and OBS is shown when it has text. The client counts as
    ''' existing only if its NIF is among the returned NIFs, so a lookup by code that returns a
    ''' different NIF fails.
    ''' </summary>
    Private Function VerificaSeClienteExisteNosServicosExternos() As Boolean

        Dim TextoEntidade As String = "NIF"
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then TextoEntidade = "Entidade"

        Dim _ServicoFat As New WebServiceFaturacao.Clientes.WsFaturacaoClientes(DadosAcesso)

        Dim campos As New List(Of String)
        If FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola) Then

            campos.Add(Cliente.CodEntidade)

        Else

            campos.Add(Cliente.Nif)

        End If
        Dim OBS As String = ""

        Dim ListaClientes = _ServicoFat.GetClientesListaIds(campos, OBS)

        If ListaClientes Is Nothing Then
            MyMsg.W(If(String.IsNullOrEmpty(OBS), "Não foi possível verificar o cliente.", OBS))
            Return False
        End If

        Dim Lista As List(Of String) = ListaClientes.Select(Function(x) x.Nif).Distinct.ToList

        Dim TextoFinal As String = ""

        If Not Lista.Contains(Cliente.Nif) Then
            TextoFinal &= "O Cliente " & Cliente.Nome & ", " & TextoEntidade & " : " & Cliente.Nif & " não existe e não pode ser criado o documento" & vbNewLine
            If Not String.IsNullOrEmpty(OBS) Then TextoFinal &= OBS & vbNewLine
            MyMsg.W(TextoFinal)
            Return False
        End If

        Return True

    End Function


End Class
