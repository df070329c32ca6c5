' Loads invoice-type documents from the billing web service for a date range, keeps only those
' recognised as fines, links each fine to its originating document, and lets the user print, email
' or permanently record that link. PopulateForm prepares the form, and the refresh button runs
' CarregaDados on a progress-bar task that rebuilds listaDocumentos. The completion callback then
' passes that list through Filtra to Preenche, which builds grid rows whose Tag holds each
' InfoDocumentoAgenda. Printing and correction read the checked rows back through that Tag. Bulk
' printing shares its merged PDF and error text with its completion callback through the pdf and
' _erroBarraProgressoTodasDocs fields.
Imports MilaLia.Core.Web
Imports MilaLia.Core.Extensions.Collections.Dictionaries
Imports MilaLia.Core.Dates
Imports Gizmox.WebGUI.Forms
Imports Milalia.Core.Extensions.Collections.Lists
Imports Faturacao.ExternalServices.Domain

Public Class JRelacaoDocumentosMultas
    Inherits MilaLia.Core.Web.FormBase

    ''' <summary>
    ''' Row model for one fine. DocOrig is the document the fine refers to, or Nothing when none was
    ''' found in the loaded range. MultaJaAssociada is True only when that origin came from the
    ''' stored fine-to-origin table rather than from line text.
    ''' </summary>
    Private Class InfoDocumentoAgenda
        Public Property Aluno As DadosAluno
        Public Property Documento As ExtratoDocumentosContaCorrente
        Public Property IsMulta As Boolean
        Public Property DocOrig As ExtratoDocumentosContaCorrente
        Public Property MultaJaAssociada As Boolean
        Public Sub New(aluno As DadosAluno, documento As ExtratoDocumentosContaCorrente, isMulta As Boolean, docOrig As ExtratoDocumentosContaCorrente, multaJaAssociada As Boolean)
            Me.Aluno = aluno
            Me.Documento = documento
            Me.IsMulta = isMulta
            Me.DocOrig = docOrig
            Me.MultaJaAssociada = multaJaAssociada
        End Sub
    End Class

    ''' <summary>
    ''' Set in PopulateForm and used by every web service call and by Preenche, so PopulateForm must
    ''' run before anything else.
    ''' </summary>
    Dim dadosAcesso As AcessoServico
    ''' <summary>
    ''' Fines found by the last load; Filtra always starts from this full list, never from the rows
    ''' currently shown.
    ''' </summary>
    Dim listaDocumentos As New List(Of InfoDocumentoAgenda)
    Dim dcNifsAlunos As New Dictionary(Of String, DadosAluno)
    Dim alunosServ As New Services.AlunosService

    Dim ApiAgenda As Faturacao.DBASE.Services.Agendas.AgendaService

    Dim _NIFEscola As String = ""


    ''' <summary>
    ''' Email settings from the session, passed to Utils.EnviaEmail for each recipient.
    ''' </summary>
    Dim dadosEmail As DadosEmailAlunos


    Dim cnnIdent As String
    Dim IDUtilizador As String = ""
    Dim _Utilizador As String = ""
    ''' <summary>
    ''' Accumulates per-period load errors from the worker task; ConcluiuCarregarDados shows it once
    ''' loading ends.
    ''' </summary>
    Dim _erroBarraProgresso As String = ""
    Dim _dataInicio As Date
    Dim _dataFim As Date
    Dim dcDocsCliente As New Dictionary(Of String, List(Of Documento))
    ''' <summary>
    ''' Merged PDF written by ExecutarImprimirTodas on the progress task and read by
    ''' ConcluiuImprimirTodas afterwards.
    ''' </summary>
    Dim pdf As Byte()
    Dim _erroBarraProgressoTodasDocs As String
    ''' <summary>
    ''' Document lines keyed by document id, searched for the fine description text when no stored
    ''' origin exists.
    ''' </summary>
    Private _dcIdDocLinhasDoc As New Dictionary(Of String, List(Of LinhaPendentes))
    Dim PBar As TaskBarEx.FrmProgressBar
    ''' <summary>
    ''' Captured in ImprimirDoc before the options dialog opens, so ConfirmouImprimir uses the rate
    ''' current at that moment.
    ''' </summary>
    Dim taxaCambio As Double

    Dim _LinhaSelecionada As InfoDocumentoAgenda
    Dim _ReciboSelecionado As DocumentoLiquidacao

    Public Sub New()
        InitializeComponent()
        ' Routes CellClick to this handler, so a click anywhere in a cell triggers it, not only a
        ' click on its content.
        AddHandler DGDocumentos.CellClick, AddressOf DGDocumentos_CellContentClick
    End Sub

    ''' <summary>
    ''' Sets defaults and shows an empty grid. Because listaDocumentos is still empty here, Preenche
    ''' clears the rows and shows a total of 0.00 plus the currency. dadosAcesso is assigned before
    ''' Preenche because Preenche reads its document types.
    ''' </summary>
    Public Sub PopulateForm(acesso As AcessoServico)
        dadosEmail = SessionHelper.DadosEmailAlunos


        Dim data = Now.Date

        ' Defaults the range to the whole current month; for a day mid-month, start becomes day 1
        ' and end the month's last day.
        DpDataInicio.Value = data.FirstOfMonth
        DpDataFim.Value = data.LastOfMonth

        cnnIdent = ApplicationHelper.CnnIdent

        BtRefrescar.Image = MyResources.GetIcon(MyResourcesIcons.Refrescar)


        dadosAcesso = acesso
        _NIFEscola = SessionHelper.NIFEscola
        ApiAgenda = New Faturacao.DBASE.Services.Agendas.AgendaService

        Dim ser As New Faturacao.Services.MultasServices(cnnIdent)


        Preenche(listaDocumentos)
        AlteraNomesControlos()

        IDUtilizador = SessionHelper.PKUtilizador.ToString
        _Utilizador = Utils.DaNomeUtilizador

        BtImprimirTodas.Image = MyResources.GetIcon(MyResourcesIcons.printer)
        BtImprimirTodas.Text = ""
    End Sub

    Private Sub AlteraNomesControlos()
        Dim nome = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
        dgtContribuinte.HeaderText = nome
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the given list and sums the displayed values into TxtTotal.
    ''' </summary>
    Private Sub Preenche(Lista As List(Of InfoDocumentoAgenda))
        Dim Imagem = MyResources.GetIcon(MyResourcesIcons.printer)
        DGDocumentos.Rows.Clear()
        Dim total As Decimal = 0
        ' Receipt-invoice and credit-note type codes, whose totals are shown as absolute values.
        Dim tiposNegativos = dadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = ExternalServices.TipoDoc.FaturaRecibo OrElse x.TipoIdent = ExternalServices.TipoDoc.NotaCredito).Select(Function(x) x.CodTipoDoc).ToList
        Dim moeda = ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)

        For Each Doc In Lista
            Dim Nproc = ""
            Dim doc1 = Doc.Documento
            If Not Doc.Aluno Is Nothing Then
                If Doc.Aluno.NumProcesso > 0 Then Nproc = Doc.Aluno.NumProcesso.ToString
            End If


            Dim Foto = Imagem
            Dim valor As Double
            valor = Doc.Documento.Total

            ' For example, a credit note with Total -25.5 shows 25.50 and adds +25.50 to the
            ' total, so the footer adds magnitudes rather than signed amounts.
            If tiposNegativos.Contains(Doc.Documento.TipoDoc) Then valor = Math.Abs(valor)

            total += CDec(valor)


            Dim DocOrig = ""
            Dim descrOrig As String = ""
            If Not Doc.DocOrig Is Nothing Then
                DocOrig = Doc.DocOrig.Documento
                descrOrig = Doc.DocOrig.Nif & " " & Doc.DocOrig.NomeCliente
            End If
            ' Cell order must match the grid's column order: unchecked selection box, process
            ' number, document, date, customer name, NIF, value with currency, origin document,
            ' origin NIF and name, print icon.
            Dim i As Integer = DGDocumentos.Rows.Add(New Object() {False, Nproc, doc1.Documento, doc1.DataDoc.ToString("dd-MM-yyyy"),
                                                               doc1.NomeCliente, doc1.Nif, valor.ToString("0.00") & " " & moeda, DocOrig, descrOrig, Foto})

            DGDocumentos.Rows(i).Cells(dgImgImprimir.Index).ToolTipText = "Imprimir"
            ' Every other handler reads the model back from this Tag with TryCast, so rows without
            ' it are ignored.
            DGDocumentos.Rows(i).Tag = Doc
            ' Red marks fines without a stored link; these are the rows that Corrigir can persist.
            If Doc.IsMulta AndAlso Not Doc.MultaJaAssociada Then
                DGDocumentos.Rows(i).DefaultCellStyle.ForeColor = Drawing.Color.Red
            End If
        Next
        TxtTotal.Text = total.ToString("0.00") & " " & moeda
    End Sub


    ''' <summary>
    ''' Opens the print options dialog for one document. The entity code is filled with the NIF, and
    ''' the dialog's Imprimiu event calls back into ConfirmouImprimir.
    ''' </summary>
    Private Sub ImprimirDoc(ByVal Info As InfoDocumentoAgenda)
        Dim frm = New JOcoesImpressao
        Dim lst As New List(Of InfoDocGerado)
        Dim Gerado As New InfoDocGerado

        Gerado.IDdoc = Info.Documento.IdDoc
        Gerado.TipoDoc = Info.Documento.TipoDoc
        Gerado.Numero = Info.Documento.Numero
        Gerado.Serie = Info.Documento.Serie
        Gerado.NifEntidade = Info.Documento.Nif
        Gerado.CodigoEntidade = Info.Documento.Nif

        lst.Add(Gerado)

        taxaCambio = ApplicationHelper.TaxaEuroMeticais
        frm.PopulateForm(Gerado.IDdoc, lst)
        AddHandler frm.Imprimiu, AddressOf ConfirmouImprimir
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Generates the PDF through the web service, downloads it as Documento.pdf, and then emails it
    ''' to each recipient in turn if requested.
    ''' </summary>
    Private Sub ConfirmouImprimir(IdDoc As String, TipoDoc As String, IdVia As Integer, EnviarEmail As Boolean, EmailDe As String, LstEmailPara As List(Of String), Assunto As String, Mensagem As String, PapelA5 As Boolean, ComLogotipo As Boolean, ByVal NIF As String)
        Dim wsFatG As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(dadosAcesso)
        Dim Doc As New Documento
        Doc.IDdoc = IdDoc
        Doc.TipoDocumento = TipoDoc
        Doc.Cliente.NIFFaturacao = NIF

        Dim TextoIBAN = Utils.TextoParaIBAN(dadosAcesso)
        Dim Erro = ""
        Dim Imagem = wsFatG.ImprimirDocumentos(Doc, PapelA5, ComLogotipo, TextoIBAN, cnnIdent, IdVia, taxaCambio, Erro)
        ' A Nothing result means generation failed; the service error text is appended to the
        ' warning, and no download or email happens.
        If Imagem Is Nothing Then
            MyMsg.W("Erro ao imprimir documento. Por favor aguarde uns segundos e tente novamente. Erro: " & Erro)
            Exit Sub
        End If

        Dim Nome As String = "Documento.pdf"
        Me.SendFile(Imagem, Nome, MilaLia.Core.Shared.DownloadContentType.Pdf)

        If Not Imagem Is Nothing Then
            If EnviarEmail Then
                For Each EmailPara In LstEmailPara
                    ' EnviaEmail reports each recipient's result itself; an exception here stops
                    ' the loop, so later recipients are not tried.
                    Try
                        EnviaEmail(Imagem, EmailDe, EmailPara, Assunto, Mensagem)
                    Catch ex As Exception
                        MyMsg.W("Erro ao enviar E-Mail: " & EmailPara)
                        Exit Sub
                    End Try
                Next
            End If

        End If
    End Sub

    ''' <summary>
    ''' Shows a wait cursor while sending and restores it in Finally, even when Utils.EnviaEmail
    ''' throws. The exception still reaches the caller's Catch.
    ''' </summary>
    Private Sub EnviaEmail(ByVal Doc As Byte(), ByVal EmailDe As String, ByVal EmailPara As String, ByVal Assunto As String, ByVal Mensagem As String)
        Me.Cursor = Cursors.WaitCursor

        Dim servico As New EmailService(dadosEmail)
        Dim Retornou As String
        Try
            Retornou = Utils.EnviaEmail(Doc, EmailDe, EmailPara, Assunto, Mensagem, "Documento.pdf", dadosAcesso, dadosEmail)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        ' An empty return string from Utils.EnviaEmail means the send succeeded; any other text is
        ' treated as failure.
        If Retornou = "" Then
            MyMsg.W("Email Enviado")
        Else
            MyMsg.W("Erro ao enviar E-Mail: " & EmailPara)
        End If
    End Sub

#Region " Refrescar "

    Private Sub BtRefrescar_Click(sender As Object, e As EventArgs) Handles BtRefrescar.Click

        CallProgressBarCarregarDados()

    End Sub


    ''' <summary>
    ''' Completion callback of the load task. It shows any accumulated period errors, then refreshes
    ''' the grid through the current filter.
    ''' </summary>
    Private Sub ConcluiuCarregarDados()
        If _erroBarraProgresso <> "" Then
            Dim fA = New JAvisos
            fA.PopulateForm(New List(Of String)(New String() {_erroBarraProgresso}))
            fA.ShowDialog()
        End If
        Filtra()
    End Sub

    ''' <summary>
    ''' Matches the upper-cased filter text against several fields: NIF prefix, upper-cased name
    ''' prefix, exact process number, or exact MB reference with or without its spaces. With empty
    ''' text, StartsWith always matches, so every loaded fine is shown. Because Or is used, all
    ''' conditions are evaluated for each item.
    ''' </summary>
    Private Sub Filtra()
        Dim numCliente As String = txtCliente.Text.ToUpper
        Dim SoMultas = listaDocumentos.FindAll(Function(x) x.IsMulta)
        Dim LstFiltrada = listaDocumentos.FindAll(Function(x) x.Documento.Nif.StartsWith(numCliente) Or
                                    x.Documento.NomeCliente.ToUpper.StartsWith(numCliente) Or
                                   CStr(x.Aluno.NumProcesso) = numCliente Or
                                   x.Documento.ReferenciaMB = numCliente Or
                                   x.Documento.ReferenciaMB.Replace(" ", "") = numCliente)

        Preenche(LstFiltrada)
    End Sub
    ''' <summary>
    ''' Pressing Enter re-filters the already loaded list without calling the services again.
    ''' </summary>
    Private Sub txtCliente_EnterKeyDown(ByVal objSender As Object, ByVal objArgs As KeyEventArgs) Handles txtCliente.EnterKeyDown
        Filtra()
    End Sub

    ''' <summary>
    ''' Copies the NIF and dates into fields before starting the task, so the worker reads fixed
    ''' values even if the pickers change meanwhile.
    ''' </summary>
    Private Sub CallProgressBarCarregarDados()
        _NIFEscola = SessionHelper.NIFEscola
        _dataInicio = DpDataInicio.Value
        _dataFim = DpDataFim.Value

        _erroBarraProgresso = ""

        ' The GUID gives each progress form a unique name, so repeated refreshes do not collide.
        PBar = New TaskBarEx.FrmProgressBar("JRelacaoDcoumentos" & Guid.NewGuid().ToString, True)
        PBar.SetTitle("Carregar dados")
        PBar.Terminou(AddressOf ConcluiuCarregarDados)
        Try

            PBar.RunTask(AddressOf CarregaDados)

        Catch ex As Exception
            ' Catches only exceptions thrown while starting the task; errors inside CarregaDados
            ' are collected per period instead.
            _erroBarraProgresso = ex.ToString
        End Try
    End Sub

    ''' <summary>
    ''' Fetches documents period by period, removes duplicates, keeps invoice types, decides which
    ''' are fines and which origin each refers to, and replaces listaDocumentos.
    ''' </summary>
    Private Sub CarregaDados()
        Dim fat = New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(dadosAcesso)
        Dim msgErrListaDocsCab As String = ""
        Dim listaPeriodos = Faturacao.Helpers.Utils.GetSplittedListDatasPorMes(_dataInicio, _dataFim)
        ' One step per period plus one for final processing; if the helper returns three periods,
        ' progress runs from 1 to 4.
        Dim passos As Integer = listaPeriodos.Count + 1
        PBar.SetMinMaxProgressBar(1, passos)
        PBar.ReportProgress(1, "", "Carregar dados...")


        Dim ListaExtratoDocs As New List(Of ExtratoDocumentosContaCorrente)
        Dim HashDocs As New HashSet(Of String)
        Dim lPassos As Integer = 0
        For Each periodo In listaPeriodos
            ' The error text comes back by reference; it is appended with the period's dates and
            ' then reset, so one period's error is not repeated for the next.
            Dim docs = fat.GetExtratoDocumentosContaCorrente("", periodo.DataInicio, periodo.DataFim, msgErrListaDocsCab, True, False)
            If msgErrListaDocsCab <> "" Then
                _erroBarraProgresso &= periodo.DataInicio.ToString("dd-MM-yyyy") & " - " & periodo.DataFim.ToString("dd-MM-yyyy") & ": " & msgErrListaDocsCab & vbCrLf
                msgErrListaDocsCab = ""
            End If
            For Each d In docs
                ' The key is the id plus the cancelled flag, so the same document returned by two
                ' periods is kept once. A copy with a different cancelled state counts as a
                ' separate entry.
                Dim Cod = d.IdDoc & "_" & d.Anulado
                If HashDocs.Contains(Cod) = False Then
                    ListaExtratoDocs.Add(d)
                    HashDocs.Add(Cod)
                End If
            Next

            lPassos += 1
            PBar.ReportProgress(lPassos, "", "Processados " & lPassos & " de " & listaPeriodos.Count)
        Next


        PBar.ReportProgress(passos - 1, "", "A finalizar carregamento")

        ListaExtratoDocs = ListaExtratoDocs.FindAll(Function(x) dadosAcesso.GetTiposDocsFaturas.Contains(x.TipoDoc))
        ListaExtratoDocs = ListaExtratoDocs.OrderBy(Function(x) x.DataDoc).ThenBy(Function(y) y.Numero).ToList
        'input ListaExtratoDocs é necessario ter vindo no sentido ascendente de datas.


        Dim listaIDUnica = ApiAgenda.GetIdsAlunosComAgenda()

        ' NIF-to-student map limited to students that have an agenda, used to attach a process
        ' number to each document.
        dcNifsAlunos = alunosServ.GetDcNifsAlunos(listaIDUnica, _NIFEscola)
        listaDocumentos = New List(Of InfoDocumentoAgenda)


        Dim idsDocOrig = ListaExtratoDocs.Select(Function(x) x.IdDoc).Distinct.ToList
        Dim dcMultasDocOriginal As New Dictionary(Of String, String)

        Dim fs As New Faturacao.Services.FaturacaoService

        Dim idsMultas As New HashSet(Of String)
        ' Skips both lookups when nothing was loaded, leaving an empty fine set and an empty
        ' origin map.
        If idsDocOrig.Count > 0 Then
            ' Ids the service flags as fines, plus a stored map from fine id to origin document
            ' id.
            idsMultas = fs.GetIdsDocumentosMultas(dadosAcesso, idsDocOrig)
            Dim daoVenda = New Faturacao.DBASE.Services.Documentos.DocumentosVendaService
            dcMultasDocOriginal = daoVenda.GetDictIdMulta_IdDocOrigem(idsDocOrig)
        End If

        _dcIdDocLinhasDoc = fs.GetDcIdDocLinhasDocumento(_dataInicio, _dataFim, ApplicationHelper.GetCnnStrIdent)
        ' Lookups by id and by document number; if numbers repeat, the later document in date
        ' order overwrites the earlier one.
        Dim dcNumDocs As New Dictionary(Of String, ExtratoDocumentosContaCorrente)
        Dim dcIdDocs As New Dictionary(Of String, ExtratoDocumentosContaCorrente)
        For Each doc In ListaExtratoDocs
            dcIdDocs(doc.IdDoc) = doc
            dcNumDocs(doc.Documento) = doc
        Next
        For Each doc In ListaExtratoDocs
            Dim NIF = doc.Nif
            ' Placeholder student with process number 0 for NIFs not in the map, so Aluno is never
            ' Nothing and Preenche leaves the process column blank.
            Dim a As New DadosAluno(0, "", "", "", "", "", "", 0, "", "", "")
            Dim aluno = dcNifsAlunos.Try(NIF, a)

            Dim idDoc = doc.IdDoc
            Dim isMulta = idsMultas.Contains(idDoc)

            Dim MultasJaAssociadas As Boolean = False
            Dim docOrig As ExtratoDocumentosContaCorrente = Nothing
            ' A stored link takes priority. If the origin lies outside the loaded range, docOrig
            ' stays Nothing and the row counts as unassociated, while isMulta stays as the service
            ' reported it.
            If dcMultasDocOriginal.ContainsKey(doc.IdDoc) Then
                Dim IdDocOrigem = dcMultasDocOriginal(doc.IdDoc)
                If dcIdDocs.ContainsKey(IdDocOrigem) Then
                    docOrig = dcIdDocs(IdDocOrigem)
                    MultasJaAssociadas = True
                End If
            Else
                ' Fallback when no link is stored: a line reading "Multa referente ao documento FT
                ' A/12" yields "FT A/12". If that number was loaded, the document becomes a fine
                ' with that origin, even when the service did not flag it. When several lines
                ' match, the last one wins.
                If _dcIdDocLinhasDoc.ContainsKey(idDoc) Then

                    Dim linhas = _dcIdDocLinhasDoc(idDoc)
                    For Each L In linhas
                        Dim txtPref = "Multa referente ao documento "
                        If L.Descricao.StartsWith(txtPref) Then

                            Dim numDoc = L.Descricao.Replace(txtPref, "")
                            If dcNumDocs.ContainsKey(numDoc) Then
                                docOrig = dcNumDocs(numDoc)
                                isMulta = True
                            End If

                        End If

                    Next

                End If
            End If
            ' Documents that are neither flagged nor matched by line text are left out of the
            ' list.
            If isMulta = False Then
                Continue For
            End If
            listaDocumentos.Add(New InfoDocumentoAgenda(aluno, doc, isMulta, docOrig, MultasJaAssociadas))
        Next

        PBar.ReportProgress(passos, "", "Concluido")
    End Sub

    ''' <summary>
    ''' Returns the models behind the current grid rows in display order, skipping rows without a
    ''' tagged model.
    ''' </summary>
    Private Function GetDocsGrid() As List(Of JRelacaoDocumentosMultas.InfoDocumentoAgenda)
        Dim lst As New List(Of InfoDocumentoAgenda)
        For Each Row As DataGridViewRow In DGDocumentos.Rows
            Dim Doc = TryCast(Row.Tag, InfoDocumentoAgenda)
            If Doc Is Nothing Then Continue For
            lst.Add(Doc)
        Next
        Return lst
    End Function


#End Region

#Region " Imprimir documentos selecionados "

    ''' <summary>
    ''' Counts checked rows that have a model and a non-empty id, and opens the confirmation dialog
    ''' only if at least one exists.
    ''' </summary>
    Private Sub BtImprimirTodas_Click(sender As Object, e As EventArgs) Handles BtImprimirTodas.Click
        If DGDocumentos.Rows.Count = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Exit Sub
        End If

        Dim ndocs As Integer = 0

        For Each DGRow As DataGridViewRow In DGDocumentos.Rows

            If CBool(DGRow.Cells(dgChkSelDoc.Index).Value) = False Then Continue For

            Dim Info = TryCast(DGRow.Tag, InfoDocumentoAgenda)
            If Info Is Nothing Then
                Continue For
            End If

            Dim IdDoc As String = Info.Documento.IdDoc
            If String.IsNullOrEmpty(IdDoc) Then
                Continue For
            End If

            ndocs += 1

        Next

        If ndocs = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Exit Sub
        End If

        Dim fJC As New JConfirmaEnvioEmail
        ' The dialog calls ConfirmouImprimirTodos with the chosen print copy, A5 option and logo
        ' option.
        fJC.PopulateForm(AddressOf ConfirmouImprimirTodos, dcDocsCliente)
        fJC.ShowDialog()
    End Sub

    ''' <summary>
    ''' Rebuilds the selection with the same filters as the count, this time taking the billing NIF
    ''' from each document.
    ''' </summary>
    Private Sub ConfirmouImprimirTodos(IdVia As Integer, folhaA5 As Boolean, comLogotipo As Boolean)

        'Guarda todos o documentos
        Dim listaTodosDocs As New List(Of ExternalServices.Domain.Documento)
        For Each DGRow As DataGridViewRow In DGDocumentos.Rows

            If CBool(DGRow.Cells(dgChkSelDoc.Index).Value) = False Then Continue For

            Dim Info = TryCast(DGRow.Tag, InfoDocumentoAgenda)
            If Info Is Nothing Then
                Continue For
            End If

            Dim IdDoc As String = Info.Documento.IdDoc
            If String.IsNullOrEmpty(IdDoc) Then
                Continue For
            End If

            Dim doc = New ExternalServices.Domain.Documento
            doc.IDdoc = Info.Documento.IdDoc
            doc.TipoDocumento = Info.Documento.TipoDoc
            doc.Cliente.NIFFaturacao = Info.Documento.NIFFaturacao
            listaTodosDocs.Add(doc)

        Next

        If listaTodosDocs.Count = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Exit Sub
        End If

        _NIFEscola = SessionHelper.NIFEscola
        Dim cnnString As String = ApplicationHelper.GetCnnStrIdent

        Dim pbar As New TaskBarEx.FrmProgressBar(Guid.NewGuid().ToString, "A processar")
        ' The print runs on the progress form, and ConcluiuImprimirTodas is called once it
        ' finishes.
        pbar.Run(Sub() ExecutarImprimirTodas(listaTodosDocs, IdVia, folhaA5, comLogotipo, cnnString, pbar), Sub() ConcluiuImprimirTodas())
        pbar.ShowDialog()
    End Sub

    ''' <summary>
    ''' The cnnIdent parameter here shadows the form field and receives the GetCnnStrIdent string,
    ''' not ApplicationHelper.CnnIdent.
    ''' </summary>
    Private Sub ExecutarImprimirTodas(todosDocumentos As List(Of ExternalServices.Domain.Documento), idVia As Integer, folhaA5 As Boolean, comLogotipo As Boolean, cnnIdent As String, pbar As TaskBarEx.FrmProgressBar)
        _erroBarraProgressoTodasDocs = ""
        pdf = Nothing
        Dim passos As Integer = 2
        pbar.SetMinMaxProgressBar(0, passos)
        pbar.ReportProgress(0)

        Try
            Dim fG = New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(dadosAcesso)
            Dim output As System.IO.Stream

            If todosDocumentos.Count > 0 Then
                Dim TextoIBAN = Utils.TextoParaIBAN(dadosAcesso)

                ' Progress runs from 0 to count+1; the extra step is reached in Finally after
                ' merging.
                passos = todosDocumentos.Count + 1
                pbar.SetMinMaxProgressBar(0, passos)
                pbar.ReportProgress(0)

                Dim n As Integer = 0

                Dim lstStremsToJoin As New List(Of System.IO.Stream)

                For Each Documento In todosDocumentos

                    Dim Erros = ""
                    Dim Imagem As Byte() = fG.ImprimirDocumentos(Documento, folhaA5, comLogotipo, TextoIBAN, cnnIdent, idVia, ApplicationHelper.TaxaEuroMeticais, Erros)
                    ' One failed document aborts the whole batch; the message is stored for
                    ' ConcluiuImprimirTodas, and pdf stays Nothing.
                    If Imagem Is Nothing Then
                        Throw New Exception("O ocorreu um erro ao imprimir. A impressão será cancelada, por favor tente novamente.")
                    Else


                        output = New System.IO.MemoryStream(Imagem)
                        lstStremsToJoin.Add(output)

                        n += 1
                        pbar.ReportProgress(n)
                    End If

                Next

                If lstStremsToJoin.Count > 0 Then
                    ' Combines all generated PDFs, in selection order, into one file.
                    pdf = Utils.JuntarVariosPDFsNumSo(lstStremsToJoin)
                End If

            End If
        Catch ex As Exception
            _erroBarraProgressoTodasDocs = ex.Message
        Finally
            ' Reported even on failure, so the bar always reaches its end.
            pbar.ReportProgress(passos)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a stored batch error first; otherwise it downloads Documentos.pdf, or warns when no
    ''' PDF was produced.
    ''' </summary>
    Private Sub ConcluiuImprimirTodas()
        If Not _erroBarraProgressoTodasDocs = "" Then
            Dim fA = New JAvisos
            fA.PopulateForm(New List(Of String)(New String() {_erroBarraProgressoTodasDocs}))
            fA.ShowDialog()
        Else
            If pdf Is Nothing Then
                MyMsg.W("Não foi possivel imprimir o documento. Por favor aguarde uns segundos e tente novamente.")

            Else
                Dim Nome As String = "Documentos.pdf"
                Me.SendFile(pdf, Nome, MilaLia.Core.Shared.DownloadContentType.Pdf)

            End If
        End If
    End Sub
#End Region

    Private Sub chkMarcarDocs_CheckedChanged(sender As Object, e As EventArgs) Handles chkMarcarDocs.CheckedChanged
        ' Acts only on user clicks, so setting Checked from code does not tick or untick every
        ' row.
        If Not chkMarcarDocs.Focused Then
            Exit Sub
        End If
        ' Hiding the grid during the loop avoids a repaint for each changed cell.
        DGDocumentos.Visible = False
        For Each Row As DataGridViewRow In DGDocumentos.Rows
            Row.Cells(dgChkSelDoc.Index).Value = chkMarcarDocs.Checked
        Next
        DGDocumentos.Visible = True
    End Sub


#Region " Corrigir documentos selecionados "
    ''' <summary>
    ''' Collects checked rows with a model and an id, then asks for confirmation before Corrigir
    ''' runs.
    ''' </summary>
    Private Sub btCorrigirSelecionados_Click(sender As Object, e As EventArgs) Handles btCorrigirSelecionados.Click

        Dim lstDocumentos As New List(Of InfoDocumentoAgenda)
        For Each DGRow As DataGridViewRow In DGDocumentos.Rows

            If CBool(DGRow.Cells(dgChkSelDoc.Index).Value) = False Then Continue For

            Dim Info = TryCast(DGRow.Tag, InfoDocumentoAgenda)
            If Info Is Nothing Then
                Continue For
            End If

            Dim IdDoc As String = Info.Documento.IdDoc
            If String.IsNullOrEmpty(IdDoc) Then
                Continue For
            End If

            lstDocumentos.Add(Info)

        Next
        If lstDocumentos.Count = 0 Then
            MyMsg.W("Não há documentos para corrigir")
            Exit Sub
        End If
        MyMsg.YN("Corrigir registos selecionados?", Sub() Corrigir(lstDocumentos))

    End Sub
    ''' <summary>
    ''' Stores a fine-to-origin link for each selected fine whose origin was found, skipping pairs
    ''' that already exist. A new record has id 0 and is tagged with the form name. The grid is not
    ''' reloaded here; after a refresh, fines whose origin is in range show as associated and are no
    ''' longer red.
    ''' </summary>
    Private Sub Corrigir(lst As List(Of InfoDocumentoAgenda))

        Dim dao As New Faturacao.DBASE.Services.Documentos.DocumentosVendaService

        For Each L In lst
            If L.DocOrig Is Nothing OrElse String.IsNullOrEmpty(L.DocOrig.IdDoc) Then
                Continue For
            End If

            Dim existe As Boolean = dao.ExisteDocMultaOrig(L.Documento.IdDoc, L.DocOrig.IdDoc)
            If Not existe Then
                Dim DocMulta As New Faturacao.DBASE.Models.Documentos.DocumentoMulta(0, L.DocOrig.IdDoc, L.Documento.IdDoc)
                dao.SaveDocumentoMulta(DocMulta, "JRelacaoDocumentosMultas")

            End If

        Next
        MyMsg.W("Concluido. Deve refrescar a lista para visualizar se tem mais situações a corrigir")
    End Sub

#End Region

End Class
