' Lists the documents awaiting collection, shows each one's active direct-debit mandate, and turns
' the rows the user ticks into a saved bank remittance with a SEPA file. PopulateForm must run
' first: it creates the service objects, loads the mandate dictionaries and ListaDocumentos once,
' and then fills the grid through Filtra and Preenche, which store each Documento in its row's
' Tag. Totals, ticks and edits all work on those same Documento objects, so changes to them carry
' through to the collection. Creating a collection runs as a chain: button click, confirmation,
' bank-account, date and SEPA XML checks, then CriaCobranca inside a progress bar, and finally
' Concluiu closes the form and raises GravouDados.
Imports Faturacao.ExternalServices.Domain
Imports MilaLia.Core.Domain
Imports Faturacao.DBase
Imports Faturacao.API.V2
Imports Faturacao.QuickReports
Imports Faturacao.Services
Imports Gizmox.WebGUI.Forms

Public Class JCriarRemBancariaDocs
    Inherits MilaLia.Core.Web.FormBase

    ''' <summary>
    ''' Set by PopulateForm and passed on to every remittance and history call.
    ''' </summary>
    Private DadosAcesso As AcessoServico
    Private ApiAgenda As DBase.Services.Agendas.AgendaService
    Private ApiRemessa As RemessasBanco

    ''' <summary>
    ''' Loading turns its warnings off and then back on, so the initial grid fill does not count as
    ''' a user change.
    ''' </summary>
    Private dirtyWarning As New WarningOnDirty
    Private ListaDocumentos As New List(Of Documento)
    Private DcIdsRemessas As New Dictionary(Of Int32, RemessaBancaria)
    Private PhysicalPath As String
    Private CnnIdent As String
    ''' <summary>
    ''' Holds the error text from a progress-bar task (message plus stack trace) so the completion
    ''' callback can show it; an empty string means success.
    ''' </summary>
    Private _ErroBarraProgresso As String = ""
    ''' <summary>
    ''' Ticked documents captured by BtCriarCobranca_Click; the SEPA validation and CriaCobranca
    ''' both read this list, so it must be set before they run.
    ''' </summary>
    Private ListaDocumentosCobrar As New List(Of Documento)
    ''' <summary>
    ''' Collection date read from dtDataNovaCobranca when the button is clicked, and read again by
    ''' callprogressbar just before saving.
    ''' </summary>
    Private DataCobranca As Date
    Public Event GravouDados()
    ''' <summary>
    ''' Active mandates keyed by NIF; Preenche looks up the client's NIF first and the responsible
    ''' party's NIF second.
    ''' </summary>
    Private DcMandatosAtivos As New Dictionary(Of String, Mandatos)
    Private DcMandatos As New Dictionary(Of String, Mandatos)
    Private APIMandatos As MandatosCliente = New MandatosCliente(CnnIdent)
    Private _nifEscola As String
    ''' <summary>
    ''' Remittance built once from all of ListaDocumentos on the first FRST filter and reused after
    ''' that, so later date changes only change which of its lines are used.
    ''' </summary>
    Private _allRemessa As RemessaBancaria = Nothing
    Private _pBar As TaskBarEx.FrmProgressBar
    ''' <summary>
    ''' History documents looked up per client NIF; the Total column highlighting and the discount
    ''' dialog both read this list.
    ''' </summary>
    Private _listaDocumentosHist As List(Of DocumentosHistorico) = New List(Of DocumentosHistorico)

    ''' <summary>
    ''' Acesso is kept and reused for every remittance and history call, so it must not be Nothing.
    ''' </summary>
    Public Sub PopulateForm(ByVal Acesso As AcessoServico)

        ' Warnings stay disabled while the controls are filled and are enabled again at the end.
        Me.dirtyWarning.SetOriginalWarningControlTemplate()
        Me.dirtyWarning.SetWarningsToEnableTo(False)

        _nifEscola = SessionHelper.NIFEscola

        DadosAcesso = Acesso

        PhysicalPath = Utils.GetPhysicalWebPath(Me)
        CnnIdent = ApplicationHelper.GetCnnStrIdent()
        ApiAgenda = New DBase.Services.Agendas.AgendaService
        ApiRemessa = New RemessasBanco(ApplicationHelper.GetCnnStrIdent())

        APIMandatos = New MandatosCliente(CnnIdent)
        DcMandatos = APIMandatos.GetDcIdStrMandato()
        DcMandatosAtivos = APIMandatos.GetDcNifsAtivos()

        ' Loads the full document list once; the date and FRST filters narrow this list later
        ' without querying it again.
        ListaDocumentos = ApiRemessa.GetDocumentosParaCobrancas(DadosAcesso)

        ' Default filter range is the current month; for example, in a 30-day month it runs from
        ' day 1 to day 30. The date handlers ignore these assignments because the pickers are not
        ' focused at this point.
        dpDataInicio.Value = New Date(Date.Today.Year, Date.Today.Month, 1)
        Dim dia As Integer = Date.DaysInMonth(Date.Today.Year, Date.Today.Month)
        dpDataFim.Value = New Date(Date.Today.Year, Date.Today.Month, dia)

        Dim cbr As New Faturacao.API.V2.FichSEPA(ApplicationHelper.GetCnnStrIdent)

        AlteraNomesControlos()
        ' Preenche is called directly here because setting the picker values above does not run
        ' the filter.
        Preenche(Filtra())
        CalculaPeriodoValidoEnvio()

        dgImgVerDocs.Visible = True
        btProcDocsAlt.Visible = True

        ' Enabling warnings only after the grid is built means edits made from now on mark the
        ' form dirty.
        dirtyWarning.SetWarningsToEnableTo(True)

    End Sub

    Private Sub AlteraNomesControlos()
        dgtNIF.HeaderText = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
    End Sub

    ''' <summary>
    ''' Rebuilds every row from Lista; rows are recreated unticked, so the selection is lost each
    ''' time this runs.
    ''' </summary>
    Public Sub Preenche(ByVal Lista As List(Of Documento))
        DGListaDocumentos.Rows.Clear()
        Dim mand As Mandatos = Nothing

        dgImgVerDocs.Image = MyResources.GetIcon(MyResourcesIcons.Lista)

        For Each Doc In Lista
            Dim NifMandato As String = ""
            mand = Nothing

            ' The client's own NIF takes priority; the responsible party's NIF is used only when
            ' the client has no active mandate, and with neither NifMandato stays empty.
            If Not DcMandatosAtivos.ContainsKey(Doc.Cliente.Nif) Then
                If Not DcMandatosAtivos.ContainsKey(Doc.NifResponsavel) Then
                Else
                    NifMandato = Doc.NifResponsavel
                End If
            Else
                NifMandato = Doc.Cliente.Nif
            End If

            ' The second lookup turns the chosen NIF into the mandate object; an empty NifMandato
            ' leaves mand as Nothing.
            If Not DcMandatosAtivos.ContainsKey(NifMandato) Then
            Else
                mand = DcMandatosAtivos(NifMandato)
            End If

            Dim iban As String = ""
            Dim bic As String = ""
            Dim estado As String = ""
            Dim strmand As String = ""

            If mand IsNot Nothing Then
                strmand = mand.GetMandatoStr
                iban = mand.IBAN
                bic = mand.BIC
                estado = mand.EstadoEnvio
            End If

            ' Column order must match the grid's column order, and the total is formatted with two
            ' decimals.
            Dim rowindex As Integer = DGListaDocumentos.Rows.Add(Doc.Cliente.Nome,
                                                                 Doc.Cliente.Nif,
                                                                 Doc.TipoDocumento & " " & Doc.Serie & "/" & Doc.Numero,
                                                                 strmand,
                                                                 iban,
                                                                 bic,
                                                                 estado,
                                                                 Doc.TotalDocumento.ToString("0.00"))

            ' A row lacking a mandate, IBAN, BIC or send status gets a read-only tick box, so it
            ' cannot be chosen by hand, and SelTodos skips it when selecting all.
            If mand Is Nothing Or iban = "" Or bic = "" Or estado = "" Then
                DGListaDocumentos.Rows(rowindex).Cells(dgChkUsar.Index).ReadOnly = True
            End If

            ' The Tag is the link from a row back to its Documento, and every other method reads
            ' the document through it.
            DGListaDocumentos.Rows(rowindex).Tag = Doc

            DGListaDocumentos.Rows(rowindex).Cells(dgtMandatoAtivo.Index).ToolTipText = "Clique para alterar"


        Next

        ' The total is recalculated from the tick boxes, which are all unticked right after a
        ' rebuild.
        txtTotalNovaRemessa.Text = GetValorTotalSelecionados.ToString("0.00")
        txtNumDocs.Text = DGListaDocumentos.Rows.Count.ToString()
    End Sub

    ''' <summary>
    ''' Ties the dirty warning to the create button and watches the grid for changes.
    ''' </summary>
    Private Sub JCriarRemBancariaDocs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.dirtyWarning.SetWarningControl(Me.BtCriarCobranca)
        Me.dirtyWarning.SetControlsToHandlerWhenDirty(New Gizmox.WebGUI.Forms.Control() {Me.DGListaDocumentos})
    End Sub

    ''' <summary>
    ''' Sums TotalDocumento from the Documento objects, not from the cell text, so totals changed by
    ''' discounts or cell edits are counted; rows without a Documento tag are skipped.
    ''' </summary>
    Public Function GetValorTotalSelecionados() As Double
        Dim valor As Double = 0.0

        For Each rew As DataGridViewRow In DGListaDocumentos.Rows
            Dim doc As Documento = TryCast(rew.Tag, Documento)

            If doc Is Nothing Then
                Continue For
            End If

            If CBool(rew.Cells(dgChkUsar.Index).Value) Then
                valor += CDbl(doc.TotalDocumento)
            End If

        Next

        Return valor
    End Function

    ''' <summary>
    ''' Counts ticked rows that have a Documento tag, using the same checks as
    ''' GetValorTotalSelecionados.
    ''' </summary>
    Public Function GetNumSelecionados() As Double
        Dim num As Integer = 0
        For Each rew As DataGridViewRow In DGListaDocumentos.Rows
            Dim doc As Documento = TryCast(rew.Tag, Documento)

            If doc Is Nothing Then
                Continue For
            End If

            If CBool(rew.Cells(dgChkUsar.Index).Value) Then
                num += 1
            End If

        Next

        Return num
    End Function

    ''' <summary>
    ''' A click on the tick box refreshes the total, a click on the mandate column opens mandate
    ''' selection, and a click on the image column opens the discount dialog for that row's
    ''' document.
    ''' </summary>
    Private Sub DGListaDocumentos_CellContentClick(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGListaDocumentos.CellContentClick
        If e.RowIndex < 0 Then Exit Sub

        If e.ColumnIndex = dgChkUsar.Index Then
            txtTotalNovaRemessa.Text = GetValorTotalSelecionados.ToString("0.00")
        End If

        Dim Row As DataGridViewRow = DGListaDocumentos.Rows(e.RowIndex)
        Dim cnj As Documento = TryCast(Row.Tag, Documento)

        If e.ColumnIndex = dgtMandatoAtivo.Index Then
            Dim jescolhermandato As New JEscolherMandato()
            jescolhermandato.PopulateForm(cnj.RefIdAgenda, cnj)
            AddHandler jescolhermandato.EscolheuDados, AddressOf EscolheuMandato
            jescolhermandato.ShowDialog()
        ElseIf e.ColumnIndex = dgImgVerDocs.Index Then
            Dim nma As New Dictionary(Of String, String)
            nma(cnj.Cliente.CodEntidade) = cnj.Cliente.Nome

            ' Only history entries whose NIF matches the client's NIF are passed to the discount
            ' dialog.
            Dim listadoc As List(Of DocumentosHistorico) = _listaDocumentosHist.FindAll(Function(x) x.NIF = cnj.Cliente.Nif)
            Dim jdocs As New JDocsDescontarCobrancasBanc
            jdocs.PopulateForm(DadosAcesso, cnj, listadoc, nma)
            ' The dialog calls back EscolheuValorDescontar with the amount chosen and the same
            ' Documento.
            jdocs.EscolheuDados = AddressOf EscolheuValorDescontar
            jdocs.ShowDialog()
        End If


    End Sub

    ''' <summary>
    ''' Subtracts the chosen amount from the document and rounds to 2 places; for example, 100 minus
    ''' 30 gives 70, while 20 minus 30 gives -10 and is rejected with a warning.
    ''' </summary>
    Private Sub EscolheuValorDescontar(ByVal valor As Double, ByVal doc As Documento)
        Dim Total As Double = Utils.Arredonda(doc.TotalDocumento - valor, 2)

        If Total < 0 Then
            MyMsg.W("O total não pode ser negativo")
            Exit Sub
        End If

        ' Changing the object changes what GetValorTotalSelecionados and the collection will use.
        doc.TotalDocumento = Total

        ' The grid cell is refreshed only when history data has been loaded; otherwise only the
        ' Documento object changes.
        If _listaDocumentosHist Is Nothing OrElse _listaDocumentosHist.Count = 0 Then
            Return

        Else
            Dim EncontrouDocs As Boolean = False

            ' Finds the row whose document has the same IDdoc, writes the new total, greys it out
            ' as handled, and stops at the first match.
            For Each rew As DataGridViewRow In DGListaDocumentos.Rows
                Dim d As Documento = TryCast(rew.Tag, Documento)

                If d.IDdoc <> doc.IDdoc Then
                    Continue For
                End If

                rew.Cells(dgtTotal.Index).Value = doc.TotalDocumento

                rew.Cells(dgtTotal.Index).Style.ForeColor = System.Drawing.Color.Gray
                rew.Cells(dgtTotal.Index).ToolTipText = "Tratado"
                EncontrouDocs = True

                Exit For

            Next

            If EncontrouDocs Then
                DGListaDocumentos.Update()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets the responsible NIF to the chosen mandate's NIF. Because Preenche checks the client NIF
    ''' first, this only changes the displayed mandate when the client has no active mandate of its
    ''' own.
    ''' </summary>
    Private Sub EscolheuMandato(ByVal Mandato As Mandatos, ByVal Doc As Documento)
        Doc.NifResponsavel = Mandato.NIF
        ' Rebuilds from the full ListaDocumentos, not from Filtra, so the rows shown after this
        ' ignore the date and FRST filters.
        Preenche(ListaDocumentos)
    End Sub

    ''' <summary>
    ''' Runs its checks in order (rows exist, some are ticked, the total is above zero, valid
    ''' documents remain) and stops with a warning at the first that fails, before asking for
    ''' confirmation.
    ''' </summary>
    Private Sub BtCriarCobranca_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtCriarCobranca.Click

        If DGListaDocumentos.Rows.Count = 0 Then
            MyMsg.W("Não há documentos para gerar cobrança.")
            Exit Sub
        End If

        If GetNumSelecionados() = 0 Then
            MyMsg.W("Não há documentos selecionados para gerar cobrança.")
            Exit Sub
        End If

        Dim valor As Double = GetValorTotalSelecionados()

        If valor <= 0 Then
            MyMsg.W("O valor deve ser superior a zero.")
            Exit Sub
        End If

        DataCobranca = dtDataNovaCobranca.Value.Date

        ' Also stamps the collection date as DataVencimento on each selected document object.
        ListaDocumentosCobrar = GetDocsLinhasCobrancas(DataCobranca)

        If ListaDocumentosCobrar.Count = 0 Then
            MyMsg.W("Não há documentos selecionados para gerar cobrança.")
            Exit Sub
        End If

        ' Documents with a null or empty IDdoc are dropped, so the confirmation count and total
        ' can be lower than the ticked rows.
        ListaDocumentosCobrar = ListaDocumentosCobrar.FindAll(Function(x) Not String.IsNullOrEmpty(x.IDdoc))

        If ListaDocumentosCobrar.Count = 0 Then
            MyMsg.W("Não há documentos selecionados para gerar cobrança.")
            Exit Sub
        End If

        Dim Total = ListaDocumentosCobrar.Sum(Function(x) x.TotalDocumento)

        ' ProcessaCobranca runs only if the user answers yes.
        MyMsg.YN("Deseja criar nova cobrança com " & ListaDocumentosCobrar.Count & " documentos no valor de " & Total.ToString("0.00"), AddressOf ProcessaCobranca)

    End Sub

    Private Sub ProcessaCobranca()
        ProcessaValidaSEPAXmlTesteInicial()
    End Sub

    ''' <summary>
    ''' The grid is hidden while the values change and shown again afterwards. Selecting all skips
    ''' read-only rows, but deselecting clears every row.
    ''' </summary>
    Private Sub SelTodos(ByVal Estado As Boolean)
        DGListaDocumentos.Visible = False
        For I As Int32 = 0 To DGListaDocumentos.Rows.Count - 1
            Dim rew As DataGridViewRow = DGListaDocumentos.Rows(I)
            If Estado AndAlso rew.Cells(dgChkUsar.Index).ReadOnly Then
                Continue For
            End If
            rew.Cells(dgChkUsar.Index).Value = Estado
        Next
        DGListaDocumentos.Visible = True
    End Sub

    Private Sub ChkTodos_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ChkTodos.CheckedChanged
        ' The focus check limits this to user clicks, so a change made from code does not reselect
        ' the rows.
        If Me.ChkTodos.Focused Then
            SelTodos(ChkTodos.Checked)
            txtTotalNovaRemessa.Text = GetValorTotalSelecionados.ToString("0.00")
        End If
    End Sub

    ''' <summary>
    ''' Returns the ticked documents and sets their DataVencimento to the given date; these are the
    ''' same objects as in ListaDocumentos, so the change stays on them.
    ''' </summary>
    Private Function GetDocsLinhasCobrancas(ByVal NovaDataCobranca As Date) As List(Of Documento)
        Dim nlista As New List(Of Documento)

        For Each rew As DataGridViewRow In DGListaDocumentos.Rows
            Dim doc As Documento = TryCast(rew.Tag, Documento)

            If doc Is Nothing Then
                Continue For
            End If

            If CBool(rew.Cells(dgChkUsar.Index).Value) Then
                doc.DataVencimento = NovaDataCobranca
                nlista.Add(doc)
            End If

        Next
        Return nlista
    End Function


    ''' <summary>
    ''' Reads the date, path and NIF again, then runs Executar in the progress form with Concluiu as
    ''' its completion callback.
    ''' </summary>
    Private Sub callprogressbar()
        Me.DataCobranca = dtDataNovaCobranca.Value.Date
        Me.PhysicalPath = Utils.GetPhysicalWebPath(Me)
        _nifEscola = SessionHelper.NIFEscola

        Dim pbar As TaskBarEx.FrmProgressBar = New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString, "A processar")

        pbar.Run(Sub() Executar(pbar),
                 Sub() Concluiu())

        pbar.ShowDialog()
    End Sub

    ''' <summary>
    ''' Reports four steps: build the remittance, save it, generate the SEPA file, and update the
    ''' mandate status. An empty list jumps straight to the end.
    ''' </summary>
    Private Sub CriaCobranca(ByVal pbar As TaskBarEx.FrmProgressBar)
        Dim NumProcessos As Int32 = 4

        pbar.SetMinMaxProgressBar(0, NumProcessos)
        pbar.ReportProgress(0)

        If ListaDocumentosCobrar.Count = 0 Then
            pbar.ReportProgress(NumProcessos)
        Else

            ' The remittance is built for the current calendar year with the chosen collection
            ' date.
            Dim remessbancaria As RemessaBancaria = ApiRemessa.ProcessaRemBancariaAgendaDocs(Date.Today.Year,
                                                                                   ListaDocumentosCobrar,
                                                                                   DataCobranca,
                                                                                   DadosAcesso)
            pbar.ReportProgress(1)

            ' The saved object returned by Save replaces the local one, and the SEPA generation
            ' below uses it.
            remessbancaria = ApiRemessa.Save(remessbancaria)
            pbar.ReportProgress(2)

            Dim fserv As New Faturacao.Services.FaturacaoService()

            Dim ficheiro As FicheiroSEPA = fserv.GerarSepaCobranca(remessbancaria, Me.PhysicalPath, Me.CnnIdent, _nifEscola)

            ' Only mandate values that are numeric are collected; for example, "123" is converted
            ' and kept, while "ABC" is skipped.
            Dim lista As New List(Of Int32)

            For Each l As LinhasRemessasBanc In remessbancaria.LinhasRem
                If Not IsNumeric(l.Mandato) Then
                    Continue For
                End If

                lista.Add(CInt(l.Mandato))
            Next

            pbar.ReportProgress(3)

            ' Changes the collection type state of every mandate used in this remittance.
            Dim apiM As MandatosCliente = New MandatosCliente(CnnIdent)
            apiM.MudaEstadoTipoCobranca(lista)

            pbar.ReportProgress(NumProcessos)

        End If
    End Sub

    ''' <summary>
    ''' Catches any failure so the progress form can finish, and pushes the bar to its maximum so it
    ''' completes.
    ''' </summary>
    Private Sub Executar(ByVal pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgresso = ""
        Try
            CriaCobranca(pbar)
        Catch ex As Exception
            ' Message and stack trace are kept for Concluiu to display.
            _ErroBarraProgresso = ex.Message.ToString & vbNewLine & vbNewLine & ex.StackTrace.ToString
            If pbar.GetProgressBar IsNot Nothing Then
                pbar.ReportProgress(pbar.GetProgressBar.Maximum)
            End If
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Shows the error, if there is one, then always closes and disposes the form and raises
    ''' GravouDados, whether or not the save worked.
    ''' </summary>
    Private Sub Concluiu()

        If _ErroBarraProgresso <> "" Then
            Dim listamsg As New List(Of String)
            listamsg.Add(_ErroBarraProgresso)
            Dim jerros As New JListarMensagensTexto
            jerros.PopulateForm(listamsg, "")
            jerros.ShowDialog()
        End If

        Me.Close()
        Me.Dispose()

        RaiseEvent GravouDados()
    End Sub

    ''' <summary>
    ''' Runs three checks in order, and any messages stop the process with an error list: bank
    ''' accounts of the distinct responsible NIFs, then the remittance collection date, then a
    ''' preview SEPA XML checked by SEPAValidator.
    ''' </summary>
    Private Sub ProcessaValidaSEPAXmlTesteInicial()

        Dim CnnStr As String = ApplicationHelper.GetCnnStrIdent()

        Dim fService As New Faturacao.Services.FaturacaoService
        ' Distinct responsible NIFs, so each bank account is validated once.
        Dim Lista As List(Of String) = ListaDocumentosCobrar.Select(Function(x) x.NifResponsavel).Distinct.ToList

        ' With no NIFs, nothing is validated and the process ends without any message.
        If Lista.Count = 0 Then Exit Sub

        Dim ListaMensagens As List(Of String) = fService.ValidaContasBancarias(Lista, CnnStr)

        If ListaMensagens.Count > 0 Then

            Dim ListaStr As New List(Of String)
            ListaStr.Add("Existem erros na validação dos débitos diretos.")
            ListaStr.Add("De seguida mostra os erros encontrados." & vbNewLine)
            ListaStr.AddRange(ListaMensagens)

            Dim jerros As New JListarMensagensTexto
            jerros.PopulateForm(ListaStr, "")
            jerros.ShowDialog()

            Exit Sub
        End If

        ' Ciar RemessaBancaria
        Dim RemessaBancaria As RemessaBancaria = fService.CriaRemessaComBaseDocumentos(ListaDocumentosCobrar,
                                                                                       Date.Now.Year,
                                                                                       CnnStr,
                                                                                       DadosAcesso)
        ' Passed to ValidaDataCobranca together with the remittance built from the selected
        ' documents.
        Dim ListaMandatos As New List(Of String)
        ' Validar Mandatos

        ListaMensagens = fService.ValidaDataCobranca(RemessaBancaria, CnnStr, ListaMandatos)

        If ListaMensagens.Count > 0 Then
            Dim ListaStr As New List(Of String)
            ListaStr.Add("Existem erros na validação dos débitos diretos.")
            ListaStr.Add("De seguida mostra os erros encontrados." & vbNewLine)
            ListaStr.AddRange(ListaMensagens)

            Dim jerros As New JListarMensagensTexto
            jerros.PopulateForm(ListaStr, "")
            jerros.ShowDialog()

            Exit Sub
        End If

        ' Validar XML + verifica erros
        Dim ficheiroSEPA As String = fService.GerarSepaXMLCobrancaPrevisao(RemessaBancaria, CnnStr, SessionHelper.NIFEscola)

        ' The result comes back through the MostraResultados event, which decides whether saving
        ' goes ahead.
        Dim validator As New SEPAValidator()

        AddHandler validator.MostraResultados, AddressOf MostraValidacaoSEPA

        validator.ValidarSEPA_XML(ficheiroSEPA)

    End Sub

    ''' <summary>
    ''' The validator passes its result as sender: Nothing gives a warning, an empty string starts
    ''' the save through callprogressbar, and other text is split into lines and listed as errors.
    ''' </summary>
    Private Sub MostraValidacaoSEPA(sender As Object, e As EventArgs)
        Dim strL As String = TryCast(sender, String)

        If strL Is Nothing Then
            MyMsg.W("Não foi possivel validar os dados para o ficheiro SEPA")
            Exit Sub
        End If

        If strL <> "" Then
            Dim jerros As New JListarMensagensTexto
            Dim ListaStr As New List(Of String)
            ListaStr.Add("Existem erros na validação dos débitos diretos.")
            ListaStr.Add("De seguida mostra os erros encontrados." & vbNewLine)
            ListaStr.AddRange(strL.Split(vbNewLine).ToList)
            jerros.PopulateForm(ListaStr, "")
            jerros.ShowDialog()
        Else
            callprogressbar()
        End If

    End Sub

    ''' <summary>
    ''' The send window runs from 14 to 10 days before the collection date; for example, a
    ''' collection on day 20 gives a window from day 6 to day 10. The same text is used for both
    ''' tooltips.
    ''' </summary>
    Private Function CalculaPeriodoValidoEnvio() As String

        Dim datainicio As Date = dtDataNovaCobranca.Value.Date.AddDays(-14)
        Dim datafim As Date = dtDataNovaCobranca.Value.Date.AddDays(-10)

        Dim msg As String = "Com base na Data de Cobrança deve submeter o ficheiro SEPA entre " & datainicio & " e " & datafim

        ToolTip1.SetToolTip(dtDataNovaCobranca, msg)
        ToolTip1.SetToolTip(Label4, msg)

        Return msg

    End Function

    ''' <summary>
    ''' Shows the window warning on every change of the collection date, with no focus check.
    ''' </summary>
    Private Sub dtDataNovaCobranca_ValueChanged(sender As Object, e As EventArgs) Handles dtDataNovaCobranca.ValueChanged
        Dim msg As String = CalculaPeriodoValidoEnvio()

        MyMsg.W(msg)

    End Sub

    ''' <summary>
    ''' Filters again only when the change comes from the user, so the values set by PopulateForm do
    ''' not trigger this.
    ''' </summary>
    Private Sub dpDataInicio_ValueChanged(sender As Object, e As EventArgs) Handles dpDataInicio.ValueChanged
        If Not Me.dpDataInicio.Focused Then
            Exit Sub
        End If

        Preenche(Filtra())
    End Sub

    Private Sub dpDataFim_ValueChanged(sender As Object, e As EventArgs) Handles dpDataFim.ValueChanged
        If Not Me.dpDataFim.Focused Then
            Exit Sub
        End If

        Preenche(Filtra())
    End Sub

    ''' <summary>
    ''' Without FRST, it returns the documents whose DataDoc falls in the inclusive date range. With
    ''' FRST, it keeps only documents that have a line with status "FRST" in the cached remittance,
    ''' one document per mandate.
    ''' </summary>
    Private Function Filtra() As List(Of Documento)
        If chkFiltrarFRST.Checked Then
            If _allRemessa Is Nothing Then
                Dim srv As New Faturacao.Services.FaturacaoService
                _allRemessa = srv.CriaRemessaComBaseDocumentos(ListaDocumentos, Date.Now.Year, CnnIdent, DadosAcesso)
            End If

            Dim remF As RemessaBancaria = _allRemessa

            Dim dcDocs As Dictionary(Of String, Documento) = New Dictionary(Of String, Documento)

            ' Documents in range are indexed by IDdoc, and a later document with the same IDdoc
            ' replaces an earlier one.
            Dim lista As List(Of Documento) = ListaDocumentos.FindAll(Function(x) x.DataDoc.Date >= dpDataInicio.Value.Date AndAlso x.DataDoc.Date <= dpDataFim.Value.Date)

            For Each d In lista
                dcDocs(d.IDdoc) = d
            Next

            ' Keeps FRST lines whose source document is in the date range.
            Dim listalinhas As List(Of LinhasRemessasBanc) = remF.LinhasRem.FindAll(Function(x) x.EstadoCobranca = "FRST" AndAlso dcDocs.ContainsKey(x.IDDocOrig))

            Dim dclinhas As Dictionary(Of String, LinhasRemessasBanc) = New Dictionary(Of String, LinhasRemessasBanc)
            Dim dcDocsOrig As HashSet(Of String) = New HashSet(Of String)

            ' The first line seen for each mandate wins; for example, two FRST documents on
            ' mandate M produce only the first one.
            For Each lin In listalinhas
                If dclinhas.ContainsKey(lin.Mandato) Then
                    Continue For
                End If

                dcDocsOrig.Add(lin.IDDocOrig)
                dclinhas.Add(lin.Mandato, lin)
            Next

            Dim novolista As List(Of Documento) = New List(Of Documento)

            For Each k As String In dclinhas.Keys
                Dim item As LinhasRemessasBanc = dclinhas(k)
                If Not dcDocs.ContainsKey(item.IDDocOrig) Then
                    Continue For
                End If

                novolista.Add(dcDocs(item.IDDocOrig))
            Next

            Return novolista

        Else
            ' Both ends of the range are compared by date only, so documents dated on either end
            ' are included.
            Return ListaDocumentos.FindAll(Function(x) x.DataDoc.Date >= dpDataInicio.Value.Date AndAlso x.DataDoc.Date <= dpDataFim.Value.Date)

        End If
    End Function

    Private Sub chkFiltrarFRST_CheckedChanged(sender As Object, e As EventArgs) Handles chkFiltrarFRST.CheckedChanged
        If Me.chkFiltrarFRST.Focused Then
            Preenche(Filtra())
        End If

    End Sub

    Private Sub DGListaDocumentos_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DGListaDocumentos.CellBeginEdit
    End Sub

    ''' <summary>
    ''' When a Total cell is left, a non-numeric value is reset to the document's total. Periods are
    ''' replaced by commas before CDbl, so the conversion depends on a culture that uses a comma for
    ''' decimals, and the value is written back with two decimals.
    ''' </summary>
    Private Sub DGListaDocumentos_CellValidated(sender As Object, e As DataGridViewCellEventArgs) Handles DGListaDocumentos.CellValidated

        If e.RowIndex < 0 Then Exit Sub

        If e.ColumnIndex = dgtTotal.Index Then

            Dim Row As DataGridViewRow = DGListaDocumentos.Rows(e.RowIndex)
            Dim Doc As Documento = TryCast(Row.Tag, Documento)

            If Not IsNumeric(Row.Cells(e.ColumnIndex).Value) Then
                Row.Cells(e.ColumnIndex).Value = Doc.TotalDocumento
            End If

            Dim valOrig As String = CStr(Row.Cells(e.ColumnIndex).Value)
            Dim val As String = CDbl(valOrig.Replace(".", ",")).ToString("0.00")

            If val <> valOrig Then
                Row.Cells(e.ColumnIndex).Value = val
            End If

            ' The document object takes the edited total, so the selected sum and the collection
            ' use it.
            Doc.TotalDocumento = CDbl(val)

        End If

    End Sub

    ''' <summary>
    ''' Starts the history load for every row in the grid, not just the ticked ones.
    ''' </summary>
    Private Sub btProcDocsAlt_Click(sender As Object, e As EventArgs) Handles btProcDocsAlt.Click
        Dim lista As List(Of Documento) = GetDocsLinhas()

        If lista.Count = 0 Then
            MyMsg.W("Não existem documentos a processar")
            Exit Sub
        End If

        CallProgressBarCarregarDados(lista)
    End Sub

    ''' <summary>
    ''' Runs CarregaDados in a progress task and calls ConcluiuCarregarDados when it ends.
    ''' </summary>
    Private Sub CallProgressBarCarregarDados(ByVal lista As List(Of Documento))
        _nifEscola = SessionHelper.NIFEscola
        _ErroBarraProgresso = ""
        _pBar = New TaskBarEx.FrmProgressBar("JCriarRemBancDocs", True)

        _pBar.SetTitle("Carregar dados")

        _pBar.Terminou(AddressOf ConcluiuCarregarDados)

        ' The history range runs from 1 November of the previous year to 31 December of the start
        ' picker's year; for year Y this is 1 Nov Y-1 to 31 Dec Y.
        Dim DataInicio As Date = New Date(Me.dpDataInicio.Value.Year - 1, 11, 1)
        Dim DataFim As Date = New Date(Me.dpDataInicio.Value.Year, 12, 31)

        Try
            ' An error thrown while starting the task is saved for ConcluiuCarregarDados to show.
            _pBar.RunTask(Sub() CarregaDados(DataInicio, DataFim, lista))
        Catch ex As Exception
            _ErroBarraProgresso = ex.ToString
        End Try

    End Sub

    ''' <summary>
    ''' Rows whose client NIF has history entries are marked orange in the Total column; how many
    ''' are marked decides which message is shown.
    ''' </summary>
    Private Sub ConcluiuCarregarDados()

        If _ErroBarraProgresso <> "" Then
            Dim ja As New JAvisos
            ja.PopulateForm(New List(Of String)(New String() {_ErroBarraProgresso}))
            ja.ShowDialog()
        End If


        ' An empty history list gives a warning and leaves the grid unmarked.
        If _listaDocumentosHist.Count = 0 Then
            MyMsg.W("Não foram encontrados possiveis documentos que possam ser descontados no valor atual do documento")
            Exit Sub
        End If

        Dim nascontrar As Int32 = 0

        For Each rew As DataGridViewRow In DGListaDocumentos.Rows
            Dim doc As Documento = TryCast(rew.Tag, Documento)

            Dim ListaDocumentosHist As List(Of DocumentosHistorico) = _listaDocumentosHist.FindAll(Function(x) x.NIF = doc.Cliente.Nif)

            If ListaDocumentosHist.Count = 0 Then
                Continue For
            End If

            nascontrar += 1
            rew.Cells(dgtTotal.Index).Style.ForeColor = System.Drawing.Color.Orange
            rew.Cells(dgtTotal.Index).ToolTipText = "Possiveis documentos com valor para descontar"

        Next

        If nascontrar > 0 Then
            DGListaDocumentos.Update()
            MyMsg.W("Foram encontrados possíveis documentos que podem ser descontados no valor atual do documento. Estão marcados com a cor laranja na coluna 'Total'")
        Else
            MyMsg.W("Não foram encontrados possíveis documentos que possam ser descontados no valor atual do documento")
        End If

    End Sub

    ''' <summary>
    ''' Returns every row's Tag as a Documento, including Nothing for a row that has no Documento
    ''' tag.
    ''' </summary>
    Private Function GetDocsLinhas() As List(Of Documento)
        Dim nlista As New List(Of Documento)

        For Each rew As DataGridViewRow In DGListaDocumentos.Rows
            Dim d As Documento = TryCast(rew.Tag, Documento)
            nlista.Add(d)
        Next

        Return nlista
    End Function

End Class
