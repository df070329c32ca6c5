' Lists the historical documents handed to PopulateForm, lets the user tick rows, and shows the
' ticked total and what remains of the document under check once that total is subtracted. On
' confirmation it passes the amount back through EscolheuDados. It can also print one document or
' receipt through an options dialog and the invoicing web service, or merge every ticked document
' into a single PDF on a progress bar task. Each grid row's Tag holds its DocumentosHistorico, and
' selection, totals and printing all read it. PopulateForm must run first, because Preenche and
' CalculaTotais read _docVerificar.
Imports Faturacao.Business
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Gizmox.WebGUI.Common.Resources
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core
Imports MilaLia.Core.Extensions.Collections
Imports MilaLia.Core.Shared

Public Class JDocsDescontarCobrancasBanc
    Private _dadosAcesso As AcessoServico
    Private _listaDocumentos As New List(Of DocumentosHistorico)
    Private _NIFEscola As String = ""
    Private _dadosEmail As DadosEmailAlunos
    Private _dcNifClientes As Dictionary(Of String, String)
    Private _cnnIdent As String

    Private _IDUtilizador As String = ""
    Private _Utilizador As String = ""

    Private _erroBarraProgresso As String = ""
    Private _dataInicio As Date
    Private _dataFim As Date
    ''' <summary>
    ''' Handed to the bulk print confirmation dialog in btImprimirTodas_Click.
    ''' </summary>
    Private ReadOnly _dcDocsCliente As New Dictionary(Of String, List(Of Documento))
    Private _pdf As Byte()
    Private _erroBarraProgressoTodasDocs As String
    Private _pBar As TaskBarEx.FrmProgressBar
    Private _taxaCambio As Double
    ''' <summary>
    ''' Must hold the row being printed before ConfirmouImprimirRecibo runs; while it is Nothing,
    ''' that callback does nothing.
    ''' </summary>
    Private _linhaSelecionada As DocumentosHistorico

    ''' <summary>
    ''' Receives the absolute value of the ticked total and the document under check, just before
    ''' the form closes.
    ''' </summary>
    Public EscolheuDados As Action(Of Double, Documento) = Nothing
    Private _docVerificar As Documento = Nothing

    Public Sub New()
        InitializeComponent()
        ' Every cell click, not only clicks on cell content, is routed to
        ' DGDocumentos_CellContentClick.
        AddHandler DGDocumentos.CellClick, AddressOf DGDocumentos_CellContentClick
    End Sub

    Public Sub PopulateForm(ByVal acesso As AcessoServico, ByVal docVerificar As Documento, ByVal listaDocs As List(Of DocumentosHistorico), Optional ByVal dcNifClientes As Dictionary(Of String, String) = Nothing)
        _docVerificar = docVerificar
        _dadosEmail = SessionHelper.DadosEmailAlunos
        _dcNifClientes = dcNifClientes

        ' The date pickers default to the current month, and CallProgressBarCarregarDados later
        ' copies them into _dataInicio and _dataFim.
        Dim hoje As Date = Now.Date
        DpDataInicio.Value = UiExtensions.FirstOfMonth(hoje)
        DpDataFim.Value = UiExtensions.LastOfMonth(hoje)

        _cnnIdent = ApplicationHelper.CnnIdent()
        btRefrescar.Image = MyResources.GetIcon(MyResourcesIcons.Refrescar)

        _dadosAcesso = acesso
        _NIFEscola = SessionHelper.NIFEscola
        _listaDocumentos = listaDocs
        ' _docVerificar is assigned above, before this call, because Preenche reads its
        ' TotalDocumento.
        Preenche(_listaDocumentos)
        AlteraNomesControlos()

        _IDUtilizador = SessionHelper.PKUtilizador.ToString
        _Utilizador = Utils.DaNomeUtilizador()

        btImprimirTodas.Image = MyResources.GetIcon(MyResourcesIcons.printer)
        btImprimirTodas.Text = ""
    End Sub

    Private Sub AlteraNomesControlos()                                                          'MUDA NOMES DAS COLUNAS 
        Dim TxtEntidade = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)

        dgtContribuinte.HeaderText = TxtEntidade
    End Sub

    Private Sub Preenche(ByVal lista As List(Of DocumentosHistorico))
        Dim ImgPrint = MyResources.GetIcon(MyResourcesIcons.printer)
        Me.DGDocumentos.Rows.Clear()
        Dim Totalm As Decimal = 0

        Dim Moeda = ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)

        For Each Info As DocumentosHistorico In lista
            Dim Imagem As AssemblyResourceHandle = ImgPrint

            Dim ValorT = Info.ValorTotal
            Totalm += CDec(ValorT)

            ' A pending value of 12.5 shows as "12.50" plus the currency text, and zero shows as
            ' an empty cell.
            Dim DValorP As String = Info.ValorPendente.ToString("0.00") & " " & Moeda
            If Info.ValorPendente = 0 Then DValorP = ""

            ' The value order must match the grid's column order, and the selection checkbox
            ' always starts unticked.
            Dim intN As Integer = Me.DGDocumentos.Rows.Add(New Object() {False, Info.GetNomeDoc, Info.DataDoc.ToString("dd-MM-yyyy"), Info.NomeEnt, Info.NIF,
                                                                         DValorP, ValorT.ToString("0.00") & " " & Moeda, Info.Anulado, Imagem
                                                                         })
            Me.DGDocumentos.Rows(intN).Cells(dgImgImprimir.Index).ToolTipText = "Imprimir"
            Me.DGDocumentos.Rows(intN).Tag = Info
        Next

        TxtTotal.Text = Totalm.ToString("0.00") & " " & Moeda
        ' _docVerificar must not be Nothing here.
        txtTotalInicial.Text = _docVerificar.TotalDocumento.ToString("0.00") & " " & Moeda
        ' Refilling leaves every row unticked, so the ticked total becomes 0 and the final total
        ' equals the initial total.
        CalculaTotais()
    End Sub

    Private Sub ImprimirDoc(ByVal Info As DocumentosHistorico)
        Dim Opcoes As New JOcoesImpressao
        Dim DocSelecionados As New List(Of InfoDocGerado)
        Dim DocSelecionado As New InfoDocGerado With {
            .IDdoc = Info.Iddoc,
            .TipoDoc = Info.TipoDoc,
            .Numero = Info.NumDoc,
            .Serie = Info.Serie,
            .NifEntidade = Info.NIF,
            .CodigoEntidade = Info.NIF
        }
        DocSelecionados.Add(DocSelecionado)
        ' The exchange rate is kept in a field because ConfirmouImprimir runs later, as a
        ' callback, and passes it to the service.
        _taxaCambio = ApplicationHelper.TaxaEuroMeticais
        Opcoes.PopulateForm(DocSelecionado.IDdoc, DocSelecionados)
        ' The handler is attached before the modal dialog opens, so the dialog's Imprimiu event
        ' reaches ConfirmouImprimir.
        AddHandler Opcoes.Imprimiu, AddressOf ConfirmouImprimir

        Opcoes.ShowDialog()
    End Sub

    Private Sub ConfirmouImprimir(ByVal IdDoc As String, ByVal TipoDoc As String, ByVal IdVia As Integer, ByVal EnviarEmail As Boolean, ByVal EmailDe As String, ByVal LstEmailPara As List(Of String),
                                  ByVal Assunto As String, ByVal Mensagem As String, ByVal PapelA5 As Boolean, ByVal ComLogotipo As Boolean, ByVal NIF As String)
        Dim WsFatura As New WsFaturacaoDocumentosV2(_dadosAcesso)
        Dim DocImp As New Domain.Documento With {
            .IDdoc = IdDoc,
            .TipoDocumento = TipoDoc
        }
        DocImp.Cliente.NIFFaturacao = NIF
        Dim IBAN = Utils.TextoParaIBAN(_dadosAcesso)
        Dim Econtrato As String = ""
        Dim pdf() As Byte = WsFatura.ImprimirDocumentos(DocImp, PapelA5, ComLogotipo, IBAN, _cnnIdent, IdVia, _taxaCambio, Econtrato)

        ' When the service returns no bytes, the user is warned with the Econtrato text and
        ' nothing is downloaded or emailed.
        If pdf Is Nothing Then
            MyMsg.W("Erro ao imprimir documento. Por favor aguarde uns segundos e tente novamente. Erro: " & Econtrato)
            Return
        End If

        Dim strNome As String = "Documento.pdf"

        Me.SendFile(pdf, strNome, DownloadContentType.ApplicationPDF)

        If pdf IsNot Nothing Then
            If EnviarEmail Then

                ' The first address that throws stops the loop, and later addresses are not tried.
                ' Failures that EnviaEmail reports through its return text do not stop the loop.
                For Each sEmail In LstEmailPara
                    Try
                        EnviaEmail(pdf, EmailDe, sEmail, Assunto, Mensagem)
                    Catch ex As Exception
                        MyMsg.W("Erro ao enviar E-Mail: " & sEmail)
                        Exit For
                    End Try
                Next

            End If
        End If
    End Sub

    Private Sub EnviaEmail(ByVal Doc As Byte(), ByVal EmailDe As String, ByVal EmailPara As String, ByVal Assunto As String, ByVal Mensagem As String)
        ' The Finally block restores the cursor even when Utils.EnviaEmail throws. The exception
        ' still propagates to the caller's Catch.
        Me.Cursor = Cursors.WaitCursor

        Dim svc As New EmailService(_dadosEmail)

        Dim Texto As String
        Try
            Texto = Utils.EnviaEmail(Doc, EmailDe, EmailPara, Assunto, Mensagem, "Documento.pdf", _dadosAcesso, _dadosEmail)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        ' An empty string from Utils.EnviaEmail is treated as success, and any other text as
        ' failure.
        If Texto = "" Then
            MyMsg.W("Email Enviado")
        Else
            MyMsg.W("Erro ao enviar E-Mail: " & EmailPara)
        End If
    End Sub

    Private Sub BtRefrescar_Click(sender As Object, e As EventArgs) Handles btRefrescar.Click
        CallProgressBarCarregarDados()
    End Sub

    Private Sub ConcluiuCarregarDados()
        ' Any load error is shown first, but the grid is still refilled from _listaDocumentos
        ' afterwards.
        If _erroBarraProgresso <> "" Then
            Dim jAviso = New JAvisos
            jAviso.PopulateForm(New List(Of String)({_erroBarraProgresso}))
            jAviso.ShowDialog()
        End If

        Filtra()
    End Sub

    Private Sub ImprimirRecibo(ByVal Info As DocumentosHistorico)
        Dim Opcoes As New JOcoesImpressao
        Dim DocSelecionados As New List(Of InfoDocGerado)
        Dim DocSelecionado As New InfoDocGerado With {
            .IDdoc = Info.Iddoc,
            .TipoDoc = Info.TipoDoc,
            .Numero = Info.NumDoc,
            .Serie = Info.Serie,
            .NifEntidade = Info.NIF,
            .CodigoEntidade = Info.NIF
        }
        DocSelecionados.Add(DocSelecionado)

        Opcoes.PopulateForm(Info.Iddoc, DocSelecionados)
        AddHandler Opcoes.Imprimiu, AddressOf ConfirmouImprimirRecibo

        Opcoes.ShowDialog()
    End Sub

    Private Sub ConfirmouImprimirRecibo(ByVal IdDoc As String, ByVal TipoDoc As String, ByVal IdVia As Integer, ByVal EnviarEmail As Boolean, ByVal EmailDe As String, ByVal LstEmailPara As List(Of String),
                                        ByVal Assunto As String, ByVal Mensagem As String, ByVal PapelA5 As Boolean, ByVal ComLogotipo As Boolean, ByVal NIF As String)
        ' Both guards make sure the callback belongs to the currently selected row, so a callback
        ' for a different IdDoc is ignored.
        If _linhaSelecionada Is Nothing Then Return
        If _linhaSelecionada.Iddoc <> IdDoc Then Return

        Dim Recibo As New Recibos With {
            .Id = IdDoc,
            .TipoDoc = TipoDoc,
            .NifEntidade = NIF
        }

        Dim WsFatura As New WsFaturacaoDocumentosV2(_dadosAcesso)

        Dim pdf() As Byte = WsFatura.ImprimirRecibo(Recibo, PapelA5, ComLogotipo, IdVia)

        If pdf Is Nothing Then
            MyMsg.W("Erro ao imprimir recibo. Por favor aguarde uns segundos e tente novamente.")
            Return
        End If

        Dim linha = _linhaSelecionada
        ' The file name joins row fields. For NIF "123", TipoDoc "FT", Serie "A" and NumDoc "7" it
        ' gives "123-FTA7.pdf".
        Dim strNome As String = linha.NIF & "-" & linha.TipoDoc & linha.Serie & linha.NumDoc & ".pdf"

        Me.SendFile(pdf, strNome, DownloadContentType.ApplicationPDF)

        If pdf IsNot Nothing Then
            If EnviarEmail Then

                For Each sEmail In LstEmailPara
                    Try
                        EnviaEmail(pdf, EmailDe, sEmail, Assunto, Mensagem)
                    Catch ex As Exception
                        MyMsg.W("Erro ao enviar E-Mail: " & sEmail)
                        Exit For
                    End Try
                Next

            End If
        End If
    End Sub

    Private Sub Filtra()
        Preenche(_listaDocumentos)
    End Sub

    Private Sub CallProgressBarCarregarDados()
        ' The session NIF and the picker dates are copied into fields before the task starts, so
        ' CarregaDados reads these fields and not the controls.
        _NIFEscola = SessionHelper.NIFEscola
        _dataInicio = DpDataInicio.Value
        _dataFim = DpDataFim.Value

        _erroBarraProgresso = ""

        ' The GUID suffix gives each progress bar run a distinct name.
        _pBar = New TaskBarEx.FrmProgressBar("JDocsDescontarCobrancasBanc" & Guid.NewGuid.ToString, True)
        _pBar.SetTitle("Carregar dados")
        ' The completion callback is registered before RunTask, so ConcluiuCarregarDados shows any
        ' error and then refills the grid.
        _pBar.Terminou(AddressOf ConcluiuCarregarDados)

        Try
            _pBar.RunTask(AddressOf CarregaDados)
        Catch ex As Exception
            ' This text is what ConcluiuCarregarDados displays in JAvisos.
            _erroBarraProgresso = ex.ToString
        End Try
    End Sub

    Private Sub btImprimirTodas_Click(sender As Object, e As EventArgs) Handles btImprimirTodas.Click
        If DGDocumentos.Rows.Count = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Return
        End If

        'Validar que há documentos selecionados
        Dim docSel As Integer = 0
        ' A row counts only when it is ticked, its Tag is a DocumentosHistorico and its Iddoc is
        ' not empty. ConfirmouImprimirTodos applies the same filter.
        For Each linha As DataGridViewRow In DGDocumentos.Rows
            If Not CBool(linha.Cells(dgChkSelDoc.Index).Value) Then Continue For

            Dim linhaInfo = TryCast(linha.Tag, DocumentosHistorico)
            If linhaInfo Is Nothing Then Continue For
            If String.IsNullOrEmpty(linhaInfo.Iddoc) Then Continue For

            docSel += 1
        Next
        If docSel = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Return
        End If

        Dim jConfirma As New JConfirmaEnvioEmail
        jConfirma.PopulateForm(AddressOf ConfirmouImprimirTodos, _dcDocsCliente)
        jConfirma.ShowDialog()
    End Sub

    ''' <summary>
    ''' The selection is read again here, after the modal confirmation closes, with the same filter
    ''' as btImprimirTodas_Click.
    ''' </summary>
    Private Sub ConfirmouImprimirTodos(ByVal IdVia As Integer, ByVal folhaA5 As Boolean, ByVal comLogotipo As Boolean)
        Dim todosDocumentos As New List(Of Documento)
        For Each linha As DataGridViewRow In DGDocumentos.Rows
            If Not CBool(linha.Cells(dgChkSelDoc.Index).Value) Then Continue For

            Dim linhaInfo = TryCast(linha.Tag, DocumentosHistorico)
            If linhaInfo Is Nothing Then Continue For
            If String.IsNullOrEmpty(linhaInfo.Iddoc) Then Continue For


            Dim doc As New Documento With {
                .IDdoc = linhaInfo.Iddoc,
                .TipoDocumento = linhaInfo.TipoDoc
            }
            doc.Cliente.NIFFaturacao = linhaInfo.NIF
            todosDocumentos.Add(doc)
        Next

        If todosDocumentos.Count = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Return
        End If
        _NIFEscola = SessionHelper.NIFEscola

        ' The work runs through the progress bar, ConcluiuImprimirTodas runs as its completion
        ' step, and the modal ShowDialog blocks the form meanwhile.
        Dim pbar As New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString, "A processar")
        pbar.Run(Sub() Me.ExecutarImprimirTodas(todosDocumentos, IdVia, folhaA5, comLogotipo, _cnnIdent, pbar), Sub() ConcluiuImprimirTodas())
        pbar.ShowDialog()
    End Sub

    Private Sub ExecutarImprimirTodas(ByVal todosDocumentos As List(Of Documento), ByVal idVia As Integer, ByVal folhaA5 As Boolean, ByVal comLogotipo As Boolean, ByVal cnnIdent As String, ByVal pbar As TaskBarEx.FrmProgressBar)
        ' Both results are reset at the start, so an earlier run's PDF or error cannot leak into
        ' ConcluiuImprimirTodas.
        _erroBarraProgressoTodasDocs = ""
        _pdf = Nothing

        ' The bar range is document count plus one, with the extra step marking the merge. With 3
        ' documents the maximum is 4: progress goes 1, 2, 3 in the loop and 4 in the Finally
        ' block.
        Dim total As Integer = 2
        pbar.SetMinMaxProgressBar(0, total)
        pbar.ReportProgress(0)

        Try
            Try
                Dim WsFatura As New WsFaturacaoDocumentosV2(_dadosAcesso)

                If todosDocumentos.Count > 0 Then
                    Dim IBAN = Utils.TextoParaIBAN(_dadosAcesso)

                    total = todosDocumentos.Count + 1
                    pbar.SetMinMaxProgressBar(0, total)
                    pbar.ReportProgress(0)

                    Dim contador As Integer = 0
                    Dim lstPdfs As New List(Of IO.Stream)
                    For Each doc As Documento In todosDocumentos
                        Dim erro As String = ""
                        Dim pdf() As Byte = WsFatura.ImprimirDocumentos(doc, folhaA5, comLogotipo, IBAN, cnnIdent, idVia, ApplicationHelper.TaxaEuroMeticais, erro)
                        ' One missing PDF aborts the whole batch. The streams gathered so far are
                        ' discarded, _pdf stays Nothing, and the message lands in
                        ' _erroBarraProgressoTodasDocs.
                        If pdf Is Nothing Then Throw New Exception("O ocorreu um erro ao imprimir. A impressão será cancelada, por favor tente novamente.")

                        Dim ms As IO.Stream = New IO.MemoryStream(pdf)
                        lstPdfs.Add(ms)

                        contador += 1
                        pbar.ReportProgress(contador)
                    Next

                    If lstPdfs.Count > 0 Then _pdf = Utils.JuntarVariosPDFsNumSo(lstPdfs)
                End If
            Catch ex As Exception
                ' Only the message is kept, and ConcluiuImprimirTodas shows it.
                _erroBarraProgressoTodasDocs = ex.Message
            End Try
        Finally
            ' Reporting the maximum in Finally fills the bar whether the batch succeeded or
            ' failed.
            pbar.ReportProgress(total)
        End Try
    End Sub

    Private Sub ConcluiuImprimirTodas()
        ' A stored error takes precedence. Without one, a Nothing _pdf means no merged file was
        ' produced.
        If _erroBarraProgressoTodasDocs <> "" Then
            Dim jAviso = New JAvisos
            jAviso.PopulateForm(New List(Of String)({_erroBarraProgressoTodasDocs}))
            jAviso.ShowDialog()
        Else
            If _pdf Is Nothing Then
                MyMsg.W("Não foi possivel imprimir o documento. Por favor aguarde uns segundos e tente novamente.")
            Else
                Me.SendFile(_pdf, "Documentos.pdf", DownloadContentType.ApplicationPDF)
            End If
        End If
    End Sub

    Private Sub chkMarcarDocs_CheckedChanged(sender As Object, e As EventArgs) Handles chkMarcarDocs.CheckedChanged
        ' The Focused check reacts only to the user's own click, so programmatic changes to the
        ' checkbox do not retick every row.
        If Not chkMarcarDocs.Focused Then Return

        ' The grid is hidden while every checkbox is set, then shown again.
        Me.DGDocumentos.Visible = False
        For Each linha As DataGridViewRow In DGDocumentos.Rows
            linha.Cells(dgChkSelDoc.Index).Value = chkMarcarDocs.Checked
        Next
        Me.DGDocumentos.Visible = True
        ' Setting cell values here does not recompute the totals by itself, so CalculaTotais is
        ' called explicitly.
        CalculaTotais()
    End Sub

    Private Sub CalculaTotais()
        Dim total As Double = 0

        For Each linha As DataGridViewRow In DGDocumentos.Rows
            ' The ticked ValorTotal values are summed with their signs, and every row filled by
            ' Preenche carries a DocumentosHistorico Tag for the cast.
            If CBool(linha.Cells(dgChkSelDoc.Index).Value) Then total += CDbl(CType(linha.Tag, DocumentosHistorico).ValorTotal)
        Next
        Dim Moeda = ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
        txtTotalSel.Text = total.ToString("0.00") & " " & Moeda


        ' The magnitude of the ticked total is subtracted. With TotalDocumento 100 and ticked rows
        ' of 50 and -80, the sum is -30, so 70 is shown.
        txtTotalFinal.Text = (_docVerificar.TotalDocumento - Math.Abs(total)).ToString("0.00") & " " & Moeda
    End Sub

    Private Sub btUsarValores_Click(sender As Object, e As EventArgs) Handles btUsarValores.Click
        Dim valorTaSel As Double = 0

        ' The selected value is parsed back from the displayed text, taking the part before the
        ' first space. If that part is not numeric, 0 is used.
        Dim textoSel As String = txtTotalSel.Text.Split(" "c)(0)
        If IsNumeric(textoSel) Then
            valorTaSel = Math.Abs(CDbl(textoSel))
        End If

        ' With TotalDocumento 100 and a ticked total of 120, the result is -20, which is rejected
        ' below.
        Dim valorFinal As Double = Utils.Arredonda(_docVerificar.TotalDocumento - valorTaSel, 2)

        If valorFinal < 0 Then
            MyMsg.W("Com base nos documentos selecionados, dá origem a um valor negativo para o documento")
            Return
        End If

        ' The caller is notified before the form closes and disposes itself.
        If EscolheuDados IsNot Nothing Then EscolheuDados.Invoke(valorTaSel, _docVerificar)
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Collects the Tag of every ticked row, without the Iddoc filter used by the print paths.
    ''' </summary>
    Private Function GetSelecionados() As List(Of DocumentosHistorico)
        Dim res As New List(Of DocumentosHistorico)
        For Each linha As DataGridViewRow In DGDocumentos.Rows
            If CBool(linha.Cells(dgChkSelDoc.Index).Value) Then res.Add(CType(linha.Tag, DocumentosHistorico))
        Next
        Return res
    End Function
End Class
