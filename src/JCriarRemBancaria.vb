' Lists bank remittance lines loaded from ApiRemessa, lets the user tick some of them and choose a
' new collection date, and then builds a new direct-debit remittance and its SEPA file from the
' ticked rows. PopulateForm loads the mandate dictionaries and the lines, fills the message filter
' and the grid, and Preenche shows only lines whose mandate leads to a NIF with an active mandate.
' The create button turns ticked rows into Documento objects and asks for confirmation. It then
' validates bank accounts, the collection date and a preview SEPA XML in that order. Only an empty
' validation result reaches callprogressbar, which runs CriaCobranca under a progress dialog;
' Concluiu then closes the form and raises GravouDados.
Imports System.Web
Imports System.Web.UI.WebControls
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Common
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.API
Imports Faturacao.DBASE.Domain.Agendas


Public Class JCriarRemBancaria
    Inherits MilaLia.Core.Web.FormBase

    ''' <summary>
    ''' Kept from PopulateForm and passed to both remittance builders: the in-memory one used for
    ''' validation and the one used in CriaCobranca.
    ''' </summary>
    Private DadosAcesso As AcessoServico
    ''' <summary>
    ''' Watches the grid for edits and flags BtCriarCobranca; PopulateForm turns it off while
    ''' filling so that loading does not count as an edit.
    ''' </summary>
    Private dirtyWarning As New WarningOnDirty()
    Private ApiAgenda As AgendaService
    Private ApiRemessa As API.V2.RemessasBanco
    ''' <summary>
    ''' Full unfiltered set of lines; Filtra always filters from this list and
    ''' PreencheComboMensagems reads its codes from it.
    ''' </summary>
    Private ListaLinhasRemessas As New List(Of LinhasRemessasBanc)
    Private DcIdsRemessas As New Dictionary(Of Integer, RemessaBancaria)
    Private PhysicalPath As String
    Private CnnIdent As String
    ''' <summary>
    ''' Empty means success; Executar fills it with message and stack trace on failure, and Concluiu
    ''' reads it after the progress dialog ends.
    ''' </summary>
    Private _ErroBarraProgresso As String = ""
    ''' <summary>
    ''' Set on the create click and read again later by the validation and by CriaCobranca, so it
    ''' must not be rebuilt between confirmation and processing.
    ''' </summary>
    Private ListaDocumentosCobrar As New List(Of ExternalServices.Domain.Documento)
    ''' <summary>
    ''' Read again in callprogressbar, so CriaCobranca uses the date shown when processing starts.
    ''' </summary>
    Private DataCobranca As Date
    Public Event GravouDados()
    ''' <summary>
    ''' Keyed by NIF; holds the mandate used for display and for NifResponsavel.
    ''' </summary>
    Private DcMandatosAtivos As Dictionary(Of String, Mandatos) = New Dictionary(Of String, Mandatos)
    ''' <summary>
    ''' Keyed by the mandate id string stored in LinhasRemessasBanc.Mandato; gives the NIF that is
    ''' then looked up in DcMandatosAtivos.
    ''' </summary>
    Private DcMandatos As Dictionary(Of String, Mandatos) = New Dictionary(Of String, Mandatos)
    ''' <summary>
    ''' Built again in PopulateForm once CnnIdent is set; Preenche saves mandates through the
    ''' rebuilt instance.
    ''' </summary>
    Private APIMandatos As New API.V2.MandatosCliente(CnnIdent)
    Private _nifEscola As String


    ''' <summary>
    ''' Must run before the form is used. The mandate dictionaries are loaded before Preenche
    ''' because every row looks them up, and the combo is filled first from the same line list.
    ''' </summary>
    Public Sub PopulateForm(ByVal Acesso As AcessoServico)
        _nifEscola = SessionHelper.NIFEscola
        dirtyWarning.SetOriginalWarningControlTemplate()
        'para que não existam avisos no início
        dirtyWarning.SetWarningsToEnableTo(False)
        DadosAcesso = Acesso
        PhysicalPath = Utils.GetPhysicalWebPath(Me)
        CnnIdent = ApplicationHelper.GetCnnStrIdent
        ApiAgenda = New AgendaService()
        ApiRemessa = New API.V2.RemessasBanco(ApplicationHelper.GetCnnStrIdent)
        APIMandatos = New API.V2.MandatosCliente(CnnIdent)
        DcMandatos = APIMandatos.GetDcIdStrMandato()
        DcMandatosAtivos = APIMandatos.GetDcNifsAtivos()
        ' Filtered copies of this list go to Preenche; the list itself is never replaced after
        ' this.
        ListaLinhasRemessas = ApiRemessa.GetLinhasDocsRejeitadosNaCobrancas(True)
        PreencheComboMensagems()
        Dim APIFichSEPA As New Faturacao.API.V2.FichSEPA(ApplicationHelper.GetCnnStrIdent)
        AlteraNomesControlos()

        ' Shows every loaded line with an active mandate, because no filter is applied yet.
        Preenche(ListaLinhasRemessas)

        'calcula Periodo Válido de envio
        CalculaPeriodoValidoEnvio()

        'para que possa sugerir os avisos
        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private Sub AlteraNomesControlos()
        dgtNIF.HeaderText = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
    End Sub

    Private Sub Filtra()
        Dim lista = ListaLinhasRemessas
        Dim CodMensagem As String = CStr(CmbMensagem.SelectedValue)
        If CodMensagem <> "" Then
            lista = ListaLinhasRemessas.FindAll(Function(x)
                                                    Return (x.CodigoReversao = CodMensagem)
                                                End Function)
        End If
        Preenche(lista)
    End Sub

    Private Sub PreencheComboMensagems()
        Dim DtMensagens = New DataTable
        DtMensagens.Columns.Add("ID", GetType(String))
        DtMensagens.Columns.Add("Descricao", GetType(String))
        DtMensagens.AcceptChanges()
        DtMensagens.Rows.Add("", "<Todos>")

        Dim dc As New Dictionary(Of String, String)
        For Each [rem] As LinhasRemessasBanc In ListaLinhasRemessas
            If Not dc.ContainsKey([rem].CodigoReversao) AndAlso [rem].CodigoReversao <> "" Then
                DtMensagens.Rows.Add([rem].CodigoReversao, [rem].DescricaoReversao)
                dc.Add([rem].CodigoReversao, [rem].DescricaoReversao)
            End If
        Next
        DtMensagens.AcceptChanges()
        CmbMensagem.DataSource = DtMensagens
        CmbMensagem.ValueMember = "ID"
        CmbMensagem.DisplayMember = "Descricao"
    End Sub

    ''' <summary>
    ''' Clears and rebuilds the grid. A line is skipped silently when its mandate id is not in
    ''' DcMandatos or when that mandate's NIF has no active mandate. Mandate text, IBAN, BIC and
    ''' state come from the active mandate, not from the line's own mandate.
    ''' </summary>
    Public Sub Preenche(Lista As List(Of LinhasRemessasBanc))
        DGListaDocumentos.Rows.Clear()
        'esta mandatoRef é a coluna id
        For Each Linha As LinhasRemessasBanc In Lista
            If DcMandatos.ContainsKey(Linha.Mandato) Then
                Dim Mandato = DcMandatos.Item(Linha.Mandato)
                Dim nifEscola = DcMandatos.Item(Linha.Mandato).NIF

                If DcMandatosAtivos.ContainsKey(nifEscola) Then
                    Dim MandatoAtivo = DcMandatosAtivos.Item(nifEscola)
                    Dim id_Mandato As Integer = MandatoAtivo.Id

                    ' Side effect during display: for code RS03 the active mandate is set to FRST
                    ' and saved straight away, and this happens again each time Preenche runs,
                    ' including when filtering.
                    If Linha.CodigoReversao = "RS03" Then
                        MandatoAtivo.EstadoEnvio = "FRST"
                        APIMandatos.Save(MandatoAtivo)
                    End If

                    ' Values must follow the grid's column order. The checkbox column dgChkUsar
                    ' gets no value here, so every row starts unticked.
                    Dim rowID = DGListaDocumentos.Rows.Add(Linha.NomeCliente, Linha.NIF,
                                                           Linha.TipoDocOrig & " " & Linha.SerieOrig & "/" & Linha.NumeroOrig,
                                                           Linha.Mandato,
                                                           MandatoAtivo.GetMandatoStr, MandatoAtivo.IBAN, MandatoAtivo.BIC,
                                           Linha.DescricaoReversao, MandatoAtivo.EstadoEnvio,
                                                           Linha.TotalDocumento.ToString("0.00"))

                    ' The line object in Tag is what the totals and GetDocsLinhasCobrancas read
                    ' back; rows without it are ignored there.
                    DGListaDocumentos.Rows(rowID).Tag = Linha
                End If
            End If


        Next
        'preenche valor total do grid jTotalSel
        txtTotalNovaRemessa.Text = GetValorTotalSelecionados.ToString("0.00")
        ' Counts the displayed rows, not the ticked ones.
        txtNumDocs.Text = DGListaDocumentos.Rows.Count.ToString
    End Sub

    Private Sub JCriarRemBancaria_Load(sender As Object, e As EventArgs) Handles Me.Load
        'eventhandler para quando modificar dados
        dirtyWarning.SetWarningControl(BtCriarCobranca)
        dirtyWarning.SetControlsToHandlerWhenDirty(New Control() {DGListaDocumentos})
    End Sub

    ''' <summary>
    ''' Adds TotalDocumento of ticked rows that carry a line in Tag. An empty checkbox cell converts
    ''' to False, so it counts as unticked. Example: ticked rows of 10.50 and 4.50 give 15, shown as
    ''' "15.00".
    ''' </summary>
    Public Function GetValorTotalSelecionados() As Double
        Dim sum As Double = 0
        For Each Row As DataGridViewRow In DGListaDocumentos.Rows

            Dim Linha As LinhasRemessasBanc = TryCast(Row.Tag, LinhasRemessasBanc)
            If Linha Is Nothing Then
                Continue For
            End If

            Dim status As Boolean = Row.Cells(dgChkUsar.Index).Value
            If status Then
                sum += Linha.TotalDocumento
            End If
        Next

        Return sum
    End Function

    ''' <summary>
    ''' Counts ticked rows by the same rule as GetValorTotalSelecionados; the count is returned as a
    ''' Double.
    ''' </summary>
    Public Function GetNumSelecionados() As Double
        Dim Total As Double = 0
        For Each Row As DataGridViewRow In DGListaDocumentos.Rows

            Dim Linha As LinhasRemessasBanc = TryCast(Row.Tag, LinhasRemessasBanc)
            If Linha Is Nothing Then
                Continue For
            End If

            Dim status As Boolean = Row.Cells(dgChkUsar.Index).Value
            If status Then
                Total += 1
            End If
        Next

        Return Total
    End Function

    ''' <summary>
    ''' Header clicks come with row index -1 and are ignored. Only clicks in the checkbox column
    ''' refresh the total.
    ''' </summary>
    Private Sub DGListaDocumentos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGListaDocumentos.CellContentClick
        Dim Row = e.RowIndex
        If Row < 0 Then
            Exit Sub
        End If

        Dim column = e.ColumnIndex
        If column = dgChkUsar.Index Then
            'preenche valor total do grid 
            txtTotalNovaRemessa.Text = GetValorTotalSelecionados.ToString("0.00")
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order: an empty grid, then nothing ticked, then a zero total. Only after that
    ''' is the document list built, and ProcessaCobranca runs only if the user answers yes.
    ''' </summary>
    Private Sub BtCriarCobranca_Click(sender As Object, e As EventArgs) Handles BtCriarCobranca.Click
        If DGListaDocumentos.Rows.Count = 0 Then
            MyMsg.W("Não há documentos para gerar cobrança.")
        ElseIf GetNumSelecionados() = 0 Then
            MyMsg.W("Não há documentos selecionados para gerar cobrança.")
        ElseIf GetValorTotalSelecionados() <= 0 Then
            MyMsg.W("O valor deve ser superior a zero.")
        Else
            DataCobranca = dtDataNovaCobranca.Value.Date
            ListaDocumentosCobrar = GetDocsLinhasCobrancas(DataCobranca)
            If ListaDocumentosCobrar.Count = 0 Then
                MyMsg.W("Não há documentos selecionados para gerar cobrança.")
            Else
                ' GetDocsLinhasCobrancas always sets ModoPag to "DD", so this filter in fact drops
                ' only documents with an empty IDdoc. Example: three ticked rows, one without an
                ' original document id, give a prompt for 2 documents.
                ListaDocumentosCobrar = ListaDocumentosCobrar.FindAll(Function(x) (x.ModoPag = "DD" And Not String.IsNullOrEmpty(x.IDdoc)))
                If ListaDocumentosCobrar.Count = 0 Then
                    MyMsg.W("Não há documentos selecionados para gerar cobrança.")
                Else
                    Dim SumValor As Double = ListaDocumentosCobrar.Sum(Function(x) x.TotalDocumento)
                    MyMsg.YN("Deseja criar nova cobrança com " & ListaDocumentosCobrar.Count & " documentos no valor de " & SumValor.ToString("0.00"), AddressOf ProcessaCobranca)
                End If
            End If
        End If
    End Sub

    Private Sub ProcessaCobranca()
        ProcessaValidaSEPAXmlTesteInicial()
    End Sub

    ''' <summary>
    ''' Sets the checkbox of every displayed row, filtered or not; the caller refreshes the total.
    ''' </summary>
    Private Sub SelTodos(Estado As Boolean)
        For i As Integer = 0 To DGListaDocumentos.Rows.Count - 1
            Dim Linha As DataGridViewRow = DGListaDocumentos.Rows(i)
            Linha.Cells(dgChkUsar.Index).Value = Estado
        Next
    End Sub

    Private Sub ChkTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ChkTodos.CheckedChanged
        ' Only a change made by the user, who has focus on the checkbox, selects or clears all
        ' rows.
        If Not ChkTodos.Focused Then
            Exit Sub
        End If
        SelTodos(ChkTodos.Checked)
        'preenche valor total do grid jTotalSel
        txtTotalNovaRemessa.Text = GetValorTotalSelecionados.ToString("0.00")
    End Sub

    ''' <summary>
    ''' Repeats Preenche's mandate checks on each row, so only lines still backed by an active
    ''' mandate are billed. Each ticked row becomes one direct-debit document due on the new date,
    ''' with the mandate's NIF as the responsible NIF.
    ''' </summary>
    Private Function GetDocsLinhasCobrancas(NovaDataCobranca As Date) As List(Of ExternalServices.Domain.Documento)
        Dim ListagmDocs As New List(Of ExternalServices.Domain.Documento)

        For Each Row As DataGridViewRow In DGListaDocumentos.Rows
            Dim Linha As LinhasRemessasBanc = TryCast(Row.Tag, LinhasRemessasBanc)
            If Linha Is Nothing Then
                Continue For
            End If
            If Not DcMandatos.ContainsKey(Linha.Mandato) Then
                Continue For
            End If
            Dim nifEscola = DcMandatos.Item(Linha.Mandato).NIF
            If Not DcMandatosAtivos.ContainsKey(nifEscola) Then
                Continue For
            End If

            Dim status As Boolean = Row.Cells(dgChkUsar.Index).Value
            If status Then
                Dim OrigemDoc As New ExternalServices.Domain.Documento
                OrigemDoc.IDdoc = Linha.IDDocOrig
                OrigemDoc.TipoDocumento = Linha.TipoDocOrig
                OrigemDoc.Serie = Linha.SerieOrig
                OrigemDoc.Numero = Linha.NumeroOrig
                OrigemDoc.TotalDocumento = Linha.TotalDocumento
                OrigemDoc.Cliente.Nif = Linha.NIF
                OrigemDoc.Cliente.Nome = Linha.NomeCliente
                OrigemDoc.DataVencimento = NovaDataCobranca

                OrigemDoc.ModoPag = "DD"
                OrigemDoc.IdCobrancaBancaria = 0
                OrigemDoc.NifResponsavel = nifEscola
                ' One line carrying the whole document total, so the document's value equals the
                ' original line total.
                OrigemDoc.LinhasDoc.Add(New ExternalServices.Domain.LinhasDocumento("", "", OrigemDoc.TotalDocumento, 0, 0, 1, True, 0))
                ListagmDocs.Add(OrigemDoc)
            End If
        Next

        Return ListagmDocs
    End Function

    ''' <summary>
    ''' Refreshes the date, NIF and path just before running. Run takes Executar as the work and
    ''' Concluiu as the completion step, and the dialog stays modal until both finish.
    ''' </summary>
    Private Sub callprogressbar()
        'chamar aqui criação da reqmessa e da cobrança

        DataCobranca = dtDataNovaCobranca.Value.Date
        _nifEscola = SessionHelper.NIFEscola
        PhysicalPath = Utils.GetPhysicalWebPath(Me)

        Dim pbar As New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString(), "A processar")
        pbar.Run(Sub() Executar(pbar), Sub() Concluiu())
        pbar.ShowDialog()
    End Sub

    ''' <summary>
    ''' Progress runs from 0 to 4, one step each for building, saving, the SEPA file and the mandate
    ''' update. An empty document list jumps straight to 4 and creates nothing.
    ''' </summary>
    Private Sub CriaCobranca(pbar As TaskBarEx.FrmProgressBar)
        Dim n_etapas As Integer = 4
        pbar.SetMinMaxProgressBar(0, n_etapas)
        pbar.ReportProgress(0)

        If ListaDocumentosCobrar.Count = 0 Then
            pbar.ReportProgress(n_etapas)
            Exit Sub
        End If

        'Criar remessa
        Dim Remessa As RemessaBancaria = ApiRemessa.ProcessaRemBancariaAgendaDocs(Date.Today.Year, ListaDocumentosCobrar, DataCobranca, DadosAcesso)
        pbar.ReportProgress(1)

        'guardar remessa 
        Remessa = ApiRemessa.Save(Remessa)
        pbar.ReportProgress(2)

        'ficheiro SEPA
        Dim FaturacaoService As New Faturacao.Services.FaturacaoService
        Dim FichSEPA As FicheiroSEPA = FaturacaoService.GerarSepaCobranca(Remessa, PhysicalPath,
               CnnIdent, _nifEscola)
        pbar.ReportProgress(3)

        'MUDAR MANDATO COMO COBRADO
        Dim ListaMandatos As New List(Of Integer)
        ' Only numeric mandate ids are collected; any other value is skipped and its mandate state
        ' is left as it was.
        For Each Linha As LinhasRemessasBanc In Remessa.LinhasRem
            If IsNumeric(Linha.Mandato) Then
                ListaMandatos.Add(Linha.Mandato)
            End If
        Next
        Dim apiMandato As New API.V2.MandatosCliente(CnnIdent)
        apiMandato.MudaEstadoTipoCobranca(ListaMandatos)

        pbar.ReportProgress(n_etapas)
    End Sub

    ''' <summary>
    ''' Any exception from CriaCobranca is kept for Concluiu, and the bar is moved to its maximum so
    ''' the dialog can finish; steps already done before the failure stay done.
    ''' </summary>
    Private Sub Executar(pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgresso = ""
        Try
            CriaCobranca(pbar)
        Catch ex As Exception
            _ErroBarraProgresso = ex.Message.ToString & vbCrLf & vbCrLf & ex.StackTrace.ToString
            If pbar.GetProgressBar() IsNot Nothing Then
                pbar.ReportProgress(pbar.GetProgressBar().Maximum)
            End If
            Exit Try
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Runs after success or failure alike: it shows the error if there is one, then closes and
    ''' disposes the form and still raises GravouDados.
    ''' </summary>
    Private Sub Concluiu()
        If _ErroBarraProgresso <> "" Then
            Dim Aviso As New JAvisos
            Aviso.PopulateForm(New List(Of String)({_ErroBarraProgresso}))
            Aviso.ShowDialog()
        End If
        Me.Close()
        Me.Dispose()
        'atualiza dados
        RaiseEvent GravouDados()
    End Sub

    ''' <summary>
    ''' Three checks, each stopping at the first failure. Bank accounts are checked per distinct
    ''' responsible NIF, then the collection date on an in-memory remittance, then the preview SEPA
    ''' XML. If there are no NIFs it exits with no message.
    ''' </summary>
    Private Sub ProcessaValidaSEPAXmlTesteInicial()
        Dim cnnstring = ApplicationHelper.GetCnnStrIdent()
        Dim FacturacaoS As New Faturacao.Services.FaturacaoService
        'Verificar se os documentos para cobrar têm modo de pagametno débitos diretos
        Dim ListaCobrancas = ListaDocumentosCobrar.FindAll(Function(x) x.ModoPag = "DD")

        '**************************************************************
        ' VALIDADOR ANTES DE CONFIRMAR CRIAÇÃO REMESSA
        '**************************************************************

        'Validar se existem os dados todos da conta BANCARIA DEBITADA
        Dim ListaErros As List(Of String)

        Dim ListaNIFs = ListaCobrancas.Select(Function(x) x.NifResponsavel).Distinct.ToList

        If ListaNIFs.Count = 0 Then
            Exit Sub
        End If
        ListaErros = FacturacaoS.ValidaContasBancarias(ListaNIFs, cnnstring)
        If ListaErros.Count > 0 Then
            'existem erros, apresentar a lista e sair

            Dim ListaMsg As New List(Of String)
            ListaMsg.Add("Existem erros na validação dos débitos diretos.")
            ListaMsg.Add("De seguida mostra os erros encontrados." & vbCrLf)
            ListaMsg.AddRange(ListaErros)

            Dim Fo As New JAvisos
            Fo.PopulateForm(ListaMsg)
            Fo.ShowDialog()
        Else
            '*************************************************************************
            '   após verificação dos documentos e antes de gerar a cobrança
            ' AQUI PODEMOS FAZER APENAS A REMESSA, POIS NÃO ESTÁ CRIADA A COBRANÇA 
            '*************************************************************************

            Dim remessa = FacturacaoS.CriaRemessaComBaseDocumentos(ListaDocumentosCobrar, Date.Now.Year, cnnstring, DadosAcesso)

            '===================================================================================

            '***************************************************************************************************************
            '
            ' 26-05-2020 - Nova API para validar conjunto de cobranças
            ' 
            '***************************************************************************************************************
            'Para a criação da cobrança é obrigatória valida  se a data de cobrança está ; 10 < data-vencimento +2 >= 14
            Dim docsInvalidos As New List(Of String)
            ListaErros = FacturacaoS.ValidaDataCobranca(remessa, cnnstring, docsInvalidos)

            If ListaErros.Count > 0 Then
                Dim ListaMsg As New List(Of String)
                ListaMsg.Add("Existem erros na validação dos débitos diretos.")
                ListaMsg.Add("De seguida mostra os erros encontrados." & vbCrLf)
                ListaMsg.AddRange(ListaErros)

                Dim Fo As New JAvisos
                Fo.PopulateForm(ListaMsg)
                Fo.ShowDialog()

                Exit Sub
            End If

            '-----------------------------------------
            'GERAR SEPA DEBITOS DIRETOS
            '------------------------------------------
            Dim SepaCobrancaPrevisao = FacturacaoS.GerarSepaXMLCobrancaPrevisao(remessa, cnnstring, SessionHelper.NIFEscola)
            'para gerar a cobrança SEPA validamos antes o Mandato na API
            '=============================================================================
            ' VALIDA SEPA
            '=============================================================================
            Dim SepaValidator = New Faturacao.Services.SEPAValidator
            ' The result of the check arrives only through this event, so MostraValidacaoSEPA
            ' decides whether the remittance is actually created.
            AddHandler SepaValidator.MostraResultados, AddressOf MostraValidacaoSEPA

            SepaValidator.ValidarSEPA_XML(SepaCobrancaPrevisao) 'indirectamente chama MostraValidacaoSEPA apresentado todos os erros de validação schema.

        End If

    End Sub

    ''' <summary>
    ''' sender carries the validation text. Nothing means validation could not run, a non-empty text
    ''' lists the schema errors, and only an empty string goes on to callprogressbar.
    ''' </summary>
    Private Sub MostraValidacaoSEPA(sender As Object, e As EventArgs)
        Dim Result As String = TryCast(sender, String)

        If Result Is Nothing Then
            MyMsg.W("Não foi possivel validar os dados para o ficheiro SEPA")
        ElseIf Result <> "" Then
            Dim Fo As New JAvisos
            Dim ListaMsg As New List(Of String)
            ListaMsg.Add("Existem erros na validação dos débitos diretos.")
            ListaMsg.Add("De seguida mostra os erros encontrados." & vbCrLf)

            '(VbCrLf, vbnewline, enter)
            ListaMsg.AddRange(Result.Split(CType(vbCr, Char)).ToList)
            Fo.PopulateForm(ListaMsg)
            Fo.ShowDialog()
        Else
            callprogressbar()
        End If
    End Sub

    ''' <summary>
    ''' The valid sending window runs from 14 to 10 days before the collection date. Example:
    ''' collection on day 30 of a month gives a window from day 16 to day 20. The text is also set
    ''' as the tooltip on the date picker and its label, and the function name is used as the return
    ''' variable.
    ''' </summary>
    Private Function CalculaPeriodoValidoEnvio() As String
        Dim DataIniValida = dtDataNovaCobranca.Value.Date.AddDays(-14)
        Dim DataFimValida = dtDataNovaCobranca.Value.Date.AddDays(-10)
        CalculaPeriodoValidoEnvio = "Com base na Data de Cobrança deve submeter o ficheiro SEPA entre " & DataIniValida & " e " & DataFimValida
        ToolTip1.SetToolTip(dtDataNovaCobranca, CalculaPeriodoValidoEnvio)
        ToolTip1.SetToolTip(Label4, CalculaPeriodoValidoEnvio)
    End Function

    ''' <summary>
    ''' Each date change shows the new sending window to the user.
    ''' </summary>
    Private Sub dtDataNovaCobranca_ValueChanged(sender As Object, e As EventArgs) Handles dtDataNovaCobranca.ValueChanged
        Dim msg = CalculaPeriodoValidoEnvio()
        MyMsg.W(msg)
    End Sub

    Private Sub CmbMensagem_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbMensagem.SelectedValueChanged
        ' Binding the combo's DataSource in PopulateForm also raises this event; the focus check
        ' keeps that from filtering.
        If Not CmbMensagem.Focused Then
            Exit Sub
        End If
        Filtra()
    End Sub
End Class
