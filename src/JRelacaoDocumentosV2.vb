' Lists a school's issued billing documents for a date range and lets the user filter them, print
' or email one as a PDF, export the list to Excel, or pick one to hand back to the caller.
' PopulateForm must run first: it stores the access data, session values and the NIF and
' document-type restrictions, sets the dates, then CarregaDados fetches into ListaDocumentos and
' Preenche draws a grid row per record, keeping the record in the row's Tag. Filtra draws a subset
' of ListaDocumentos without fetching again. Printing opens an options dialog whose Imprimiu event
' calls back into ConfirmouImprimir or ConfirmouImprimirRecibo. Excel export builds DTExcel in
' CriaExcel under a progress form and hands it, or an error text, to ConcluiuExportarExcel.
Imports Faturacao.Web.Services
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports System.IO
Imports Faturacao.ExternalServices.WebServiceFaturacao
Imports MilaLia.Core.UI.Days
Imports MilaLia.Core.Extensions.Collections
Imports MilaLia.Core.Web
Imports MilaLia.Core.Extensions.Data
Imports Gizmox.WebGUI.Forms

Public Class JRelacaoDocumentosV2

    Public Sub New()
        InitializeComponent()
        ' Hooked to CellClick rather than CellContentClick, so the handler runs for a click
        ' anywhere in a cell, not only on its content.
        AddHandler DGDocumentos.CellClick, AddressOf DGDocumentos_CellContentClick
    End Sub

    Private DadosAcesso As AcessoServico
    Private ErroBarraProgresso As String = ""
    Private TipoDocumento As String = ""
    ''' <summary>
    ''' Full result of the last fetch, after the NIF and type restrictions; Filtra, refresh and the
    ''' Excel export all read from it, while the grid may show only a subset.
    ''' </summary>
    Private ListaDocumentos As New List(Of DocumentosHistorico)
    Private EmailDaEscola As String = ""
    Private ApiAgenda As Faturacao.DBASE.Services.Agendas.AgendaService
    Private _NIFEscola As String = ""
    Private dadosEmail As DadosEmailAlunos
    ''' <summary>
    ''' An empty list means no NIF restriction in CarregaDados; the same holds for
    ''' _ListaTiposDocFiltrar.
    ''' </summary>
    Private _ListaNIFs As List(Of String)
    Private _ListaTiposDocFiltrar As List(Of String)
    Private _Angola As Boolean
    Private cnnIdent As String
    Private Pdf As Byte()
    ''' <summary>
    ''' Raised by btOk_Click with the record of the selected grid row.
    ''' </summary>
    Public Event EscolheuDocumento(ByVal Doc As DocumentosHistorico)

    ''' <summary>
    ''' Neither list may be Nothing, since RemoveAll and Count are called on them. The order of the
    ''' later calls matters: CarregaDados needs DadosAcesso, both lists and the date pickers set
    ''' first, and Preenche needs the list CarregaDados produces.
    ''' </summary>
    Public Sub PopulateForm(ByVal Acesso As AcessoServico, ByVal EmailEscola As String, ByVal ListaNIFs As List(Of String), ByVal ListaTiposDocFiltrar As List(Of String))

        dadosEmail = SessionHelper.DadosEmailAlunos
        _ListaNIFs = ListaNIFs
        ' Works on the caller's own list object, so its blank entries are removed there too; a
        ' list holding only blanks becomes empty and so stops acting as a filter.
        _ListaNIFs.RemoveAll(Function(x) String.IsNullOrEmpty(x))
        _ListaTiposDocFiltrar = ListaTiposDocFiltrar

        Dim dIni As Date = Now.Date

        ' The dates are set before the first load, so the first fetch in CarregaDados uses this
        ' range.
        DpDataInicio.Value = dIni.FirstOfMonth()
        DpDataFim.Value = dIni.LastOfMonth()

        cnnIdent = ApplicationHelper.CnnIdent()

        BtRefrescar.Image = MyResources.GetIcon(MyResourcesIcons.Refrescar)

        DadosAcesso = Acesso

        EmailDaEscola = EmailEscola

        _NIFEscola = SessionHelper.NIFEscola

        ApiAgenda = New Faturacao.DBASE.Services.Agendas.AgendaService

        _Angola = ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola)

        CarregaDados()

        PreencheComboTipoDocumentos()

        Preenche(ListaDocumentos)

        BtExportarDados.Image = MyResources.GetIcon(MyResourcesIcons.Excel)
        BtExportarDados.Text = ""

        AlteraNomesControlos()

    End Sub
    Private Sub AlteraNomesControlos()

        Dim txtEntity As String = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
        dgtContribuinte.HeaderText = txtEntity

    End Sub
    ''' <summary>
    ''' Clears and refills the grid from the given list and recomputes the total shown below it, so
    ''' after Filtra the total covers only the filtered rows.
    ''' </summary>
    Private Sub Preenche(ByVal Lista As List(Of DocumentosHistorico))

        Dim cIconPrint As Gizmox.WebGUI.Common.Resources.AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.printer)
        DGDocumentos.Rows.Clear()


        Dim TotalDocumentos As New Decimal
        TotalDocumentos = 0

        ' Codes of invoice and credit-note types; their values are shown and summed as absolute
        ' values.
        Dim ListaTiposDocNegativos = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.Fatura _
                 OrElse x.TipoIdent = TipoDoc.NotaCredito).Select(Function(x) x.CodTipoDoc).ToList

        For Each oInfo As DocumentosHistorico In Lista

            Dim NomeDoc As String = oInfo.GetNomeDoc()

            Dim TipoDoc As String = ""
            Dim Img As Gizmox.WebGUI.Common.Resources.AssemblyResourceHandle = cIconPrint

            Dim ValorTotal = oInfo.ValorTotal
            ' A stored value of -50 for one of these types is shown as 50.00 and adds +50 to the
            ' total, not -50.
            If ListaTiposDocNegativos.Contains(oInfo.TipoDoc) Then
                ValorTotal = Math.Abs(ValorTotal)
            End If

            TotalDocumentos += CDec(ValorTotal)
            Dim DataVenc = oInfo.DataVenc.ToString("dd-MM-yyyy")
            ' Both 1900-01-01 and Date.MinValue count as no date and leave the cell empty; the
            ' same rule applies to DataLiq below.
            If oInfo.DataVenc = New Date(1900, 1, 1) Or oInfo.DataVenc = Date.MinValue Then
                DataVenc = ""
            End If

            Dim DataLiq = oInfo.DataLiq.ToString("dd-MM-yyyy")
            If oInfo.DataLiq = New Date(1900, 1, 1) Or oInfo.DataLiq = Date.MinValue Then
                DataLiq = ""
            End If
            ' Shown with the school's currency suffix; an amount of exactly zero leaves the cell
            ' empty instead of showing 0.00.
            Dim ValorPendente = oInfo.ValorPendente.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
            If oInfo.ValorPendente = 0 Then
                ValorPendente = ""
            End If

            ' The value order must match the grid's column order; ValorTotal here is already the
            ' absolute value where the type requires it.
            Dim Indx As Integer = DGDocumentos.Rows.Add(New Object() {oInfo.GetNomeDoc(), oInfo.DataDoc.ToString("dd-MM-yyyy"), oInfo.NomeEnt, oInfo.NIF, DataVenc, DataLiq, ValorPendente, ValorTotal.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola), oInfo.ReferenciaMB, oInfo.Anulado, Img})
            DGDocumentos.Rows(Indx).Cells(dgImgImprimir.Index).ToolTipText = "Imprimir"

            ' The record is kept on the row so btOk_Click and ConfirmouImprimirRecibo can read it
            ' back from the current row.
            DGDocumentos.Rows(Indx).Tag = oInfo

        Next


        TxtTotal.Text = TotalDocumentos.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)

    End Sub
    Private Sub PreencheComboTipoDocumentos()
        Dim dtCombo As New DataTable
        dtCombo.Columns.Add("ID", GetType(String))
        dtCombo.Columns.Add("Descricao", GetType(String))
        dtCombo.AcceptChanges()

        dtCombo.Rows.Add("T", "Todos")

        Dim Lista = DadosAcesso.TipoDocs.FindAll(Function(x) x.Modulo = ModuloFaturacao.Recibo OrElse x.TipoIdent.IsIn(TipoDoc.Fatura, TipoDoc.NotaDebito))
        For Each odrDoc As ConfigTipoDoc In Lista
            dtCombo.Rows.Add(odrDoc.CodTipoDoc, odrDoc.Descr)
        Next

        If ApplicationHelper.TemAcessoAdiantamentos(SessionHelper.NIFEscola, DadosAcesso) Then
            Dim lstAdiantamentos = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent.IsIn(TipoDoc.AdiantamentoCliente, TipoDoc.AdiantamentoFornecedor))

            For Each oDoc As ConfigTipoDoc In lstAdiantamentos

                dtCombo.Rows.Add(oDoc.CodTipoDoc, oDoc.Descr)
            Next

        End If

        'Adicionar Notas de Credito
        Dim lstNotasCred As List(Of ConfigTipoDoc) = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.NotaCredito)
        For Each odrDoc As ConfigTipoDoc In lstNotasCred
            dtCombo.Rows.Add(odrDoc.CodTipoDoc, odrDoc.Descr)
        Next

        dtCombo.AcceptChanges()

        ' DataSource is set before DisplayMember and ValueMember; the resulting value change is
        ' ignored by CmbTipoVenda_SelectedValueChanged unless the combo has focus.
        CmbTipoVenda.DataSource = dtCombo
        CmbTipoVenda.DisplayMember = "Descricao"
        CmbTipoVenda.ValueMember = "ID"
    End Sub

    ''' <summary>
    ''' Wraps the one document in an InfoDocGerado list for the options dialog; the print itself
    ''' happens in ConfirmouImprimir when the dialog raises Imprimiu.
    ''' </summary>
    Private Sub ImprimirDoc(ByVal Info As DocumentosHistorico)
        Dim FrmOpcoesImpressao As New JOcoesImpressao

        Dim lstDocs As New List(Of InfoDocGerado)

        Dim InfoDoc As New InfoDocGerado
        InfoDoc.IDdoc = Info.Iddoc
        InfoDoc.TipoDoc = Info.TipoDoc
        InfoDoc.Numero = Info.NumDoc
        InfoDoc.Serie = Info.Serie
        InfoDoc.NifEntidade = Info.NIF
        InfoDoc.CodigoEntidade = Info.Entidade
        lstDocs.Add(InfoDoc)
        ' The exchange rate is read when the dialog opens and kept in the field, because
        ' ConfirmouImprimir passes it to ImprimirDocumentos later.
        taxaCambio = ApplicationHelper.TaxaEuroMeticais
        FrmOpcoesImpressao.PopulateForm(InfoDoc.IDdoc, lstDocs)

        ' A new dialog is made on each call, so the handler is attached once per dialog.
        AddHandler FrmOpcoesImpressao.Imprimiu, AddressOf ConfirmouImprimir

        FrmOpcoesImpressao.ShowDialog()
    End Sub
    Dim taxaCambio As Double
    ''' <summary>
    ''' Builds a minimal Documento from the callback's id, type and NIF and asks the service for the
    ''' PDF; Nothing means failure and erro carries the reason. On success the file is sent as
    ''' Documento.pdf, then emailed to each address if the user asked for it.
    ''' </summary>
    Private Sub ConfirmouImprimir(IdDoc As String, TipoDoc As String, IdVia As Integer, _
                         ByVal EnviarEmail As Boolean, ByVal EmailDe As String, _
                         ByVal LstEmailPara As List(Of String), _
                         ByVal Assunto As String, ByVal Mensagem As String, _
                         ByVal PapelA5 As Boolean, ByVal ComLogotipo As Boolean, NIF As String)

        Dim ServicoFat As New WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(Me.DadosAcesso)

        Dim Doc As New Documento
        Doc.IDdoc = IdDoc
        Doc.TipoDocumento = TipoDoc
        Doc.Cliente.NIFFaturacao = NIF

        Dim textoIBAN As String = Utils.TextoParaIBAN(DadosAcesso)
        Dim erro As String = ""

        Dim Pdf As Byte() = ServicoFat.ImprimirDocumentos(Doc, PapelA5, ComLogotipo, textoIBAN, cnnIdent, IdVia, taxaCambio, erro)
        If Pdf Is Nothing Then
            MyMsg.W("Erro ao imprimir documento. Por favor aguarde uns segundos e tente novamente. Erro: " & erro)
            Return
        End If

        Dim cVal As String = "Documento.pdf"

        SendFile(Pdf, cVal, MilaLia.Core.Shared.DownloadContentType.PDF)

        If Pdf IsNot Nothing Then
            If EnviarEmail Then
                ' Failures that EnviaEmail reports as an error text are shown there and the loop
                ' goes on; only an exception reaches this Catch, and Exit For then skips the
                ' remaining addresses.
                For Each Email In LstEmailPara
                    Try
                        EnviaEmail(Pdf, EmailDe, Email, Assunto, Mensagem)

                    Catch ex As Exception
                        MyMsg.W("Erro ao enviar E-Mail: " & Email)
                        Exit For
                    End Try
                Next
            End If
        End If

    End Sub
    ''' <summary>
    ''' Shows a wait cursor while sending; Finally restores it even when Utils.EnviaEmail throws,
    ''' and that exception then reaches the caller's Catch. An empty error text means success, and
    ''' one message is shown per address.
    ''' </summary>
    Private Sub EnviaEmail(ByVal Doc As Byte(), ByVal EmailDe As String, _
                        ByVal EmailPara As String, ByVal Assunto As String, ByVal Mensagem As String)

        Me.Cursor = Cursors.WaitCursor

        Dim ServEmail As New EmailService(dadosEmail)

        Dim erro As String
        Try
            erro = Utils.EnviaEmail(Doc, EmailDe, EmailPara, Assunto, Mensagem, "Documento.pdf", DadosAcesso, dadosEmail)
        Finally
            Me.Cursor = Cursors.Default
        End Try

        If erro = "" Then
            MyMsg.W("Email Enviado")
        Else
            MyMsg.W("Erro ao enviar E-Mail: " & EmailPara)
        End If

    End Sub
    ''' <summary>
    ''' Fetches again with the current date range and shows the full list; the text and type filters
    ''' in the controls are not reapplied until Filtra runs.
    ''' </summary>
    Private Sub BtRefrescar_Click(sender As Object, e As EventArgs) Handles BtRefrescar.Click
        CarregaDados()
        Preenche(ListaDocumentos)
    End Sub

    ''' <summary>
    ''' Same dialog flow as ImprimirDoc, but the callback is ConfirmouImprimirRecibo and no exchange
    ''' rate is set.
    ''' </summary>
    Private Sub ImprimirRecibo(ByVal Info As DocumentosHistorico)
        Dim FrmOpcoesImpressao As New JOcoesImpressao

        Dim lstDocs As New List(Of InfoDocGerado)

        Dim InfoDoc As New InfoDocGerado
        InfoDoc.IDdoc = Info.Iddoc
        InfoDoc.TipoDoc = Info.TipoDoc
        InfoDoc.Numero = Info.NumDoc
        InfoDoc.Serie = Info.Serie

        InfoDoc.NifEntidade = Info.NIF
        InfoDoc.CodigoEntidade = Info.Entidade

        lstDocs.Add(InfoDoc)

        FrmOpcoesImpressao.PopulateForm(Info.Iddoc, lstDocs)

        AddHandler FrmOpcoesImpressao.Imprimiu, AddressOf ConfirmouImprimirRecibo

        FrmOpcoesImpressao.ShowDialog()
    End Sub
    Private Sub ConfirmouImprimirRecibo(IdDoc As String, TipoDoc As String, IdVia As Integer, _
                                        ByVal EnviarEmail As Boolean, ByVal EmailDe As String, _
                                        ByVal LstEmailPara As List(Of String), _
                                        ByVal Assunto As String, ByVal Mensagem As String, _
                                        ByVal PapelA5 As Boolean, ByVal ComLogotipo As Boolean, NIF As String)

        ' Series and number come from the grid's current row, not from the callback, so nothing
        ' prints when no row is current; without a record in the Tag they stay unset.
        Dim Linha As DataGridViewRow = DGDocumentos.CurrentRow

        If Linha Is Nothing Then Exit Sub


        Dim Drw As DocumentosHistorico = TryCast(Linha.Tag, DocumentosHistorico)


        Dim objRecibo As New Recibos
        objRecibo.Id = IdDoc
        objRecibo.TipoDoc = TipoDoc
        objRecibo.NifEntidade = NIF
        If Drw IsNot Nothing Then
            objRecibo.Serie = Drw.Serie
            objRecibo.Numero = Drw.NumDoc
        End If

        Dim serv As New WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(Me.DadosAcesso)
        Dim pdf As Byte() = serv.ImprimirRecibo(objRecibo, PapelA5, ComLogotipo, IdVia)

        If pdf Is Nothing Then
            MyMsg.W("Erro ao imprimir recibo. Por favor aguarde uns segundos e tente novamente.")
            Return
        End If

        ' For example NIF 123, type RC, series A and number 7 give 123-RCA7.pdf; with no row
        ' record the name is 123-RC.pdf.
        Dim cVal = objRecibo.NifEntidade & "-" & objRecibo.TipoDoc & objRecibo.Serie & objRecibo.Numero & ".pdf"
        SendFile(pdf, cVal, MilaLia.Core.Shared.DownloadContentType.PDF)
        If pdf IsNot Nothing Then
            If EnviarEmail Then
                For Each Email In LstEmailPara
                    Try
                        EnviaEmail(pdf, EmailDe, Email, Assunto, Mensagem)

                    Catch ex As Exception
                        MyMsg.W("Erro ao enviar E-Mail: " & Email)
                        Exit For
                    End Try
                Next
            End If
        End If

    End Sub
    ''' <summary>
    ''' The text filter is a prefix match on the NIF, the upper-cased name or the MB reference. The
    ''' filter text is upper-cased but the NIF and reference are compared as stored, and an empty
    ''' text keeps every document.
    ''' </summary>
    Private Sub Filtra()

        Dim TipoVenda As String = CStr(CmbTipoVenda.SelectedValue)
        Dim Filtro As String = txtCliente.Text.ToUpper()


        Dim ListaFiltrada = ListaDocumentos.FindAll(Function(x) x.NIF.StartsWith(Filtro) Or x.NomeEnt.ToUpper.StartsWith(Filtro) Or If(x.ReferenciaMB, "").StartsWith(Filtro))

        ' For Angola, picking any invoice type keeps documents of every invoice type; otherwise
        ' only the exact selected code is kept.
        If TipoVenda <> "T" Then
            Dim lista = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.Fatura).Select(Function(x) x.CodTipoDoc).ToList

            If _Angola And lista.Contains(TipoVenda) Then
                ListaFiltrada = ListaFiltrada.FindAll(Function(x) lista.Contains(x.TipoDoc))
            Else
                ListaFiltrada = ListaFiltrada.FindAll(Function(x) x.TipoDoc = TipoVenda)
            End If
        End If


        Preenche(ListaFiltrada)
    End Sub
    Private Sub txtCliente_EnterKeyDown(ByVal objSender As Object, ByVal objArgs As KeyEventArgs) Handles txtCliente.EnterKeyDown
        Filtra()
    End Sub

    Private Sub CmbTipoVenda_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbTipoVenda.SelectedValueChanged
        ' Skips value changes that happen while the combo lacks focus, such as the one from
        ' binding its DataSource, so filtering runs only on user selection.
        If CmbTipoVenda.Focused = False Then Exit Sub
        Filtra()
    End Sub

    Private Sub txtCliente_LostFocus(sender As Object, e As EventArgs) Handles txtCliente.LostFocus

    End Sub

    ''' <summary>
    ''' Fetches the documents for the picker range. An error message is shown, but whatever list the
    ''' service returned is still used. The list is then cut to documents whose NIF or Entidade is
    ''' in _ListaNIFs, then to the allowed types; each step is skipped when its list is empty.
    ''' </summary>
    Private Sub CarregaDados()

        Dim ServFat As New WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(Me.DadosAcesso)
        Dim ErrMessage As String = ""
        ListaDocumentos = ServFat.GetDocumentosHistorico(ErrMessage, New DadosFiltro(New List(Of String), DpDataInicio.Value, DpDataFim.Value, True))
        If ErrMessage <> "" Then
            MyMsg.W("Erro ao carregar documentos: " & ErrMessage)
        End If

        If _ListaNIFs.Count > 0 Then
            ListaDocumentos = ListaDocumentos.FindAll(Function(x) _ListaNIFs.Contains(x.NIF) Or _ListaNIFs.Contains(x.Entidade))
        End If
        If _ListaTiposDocFiltrar.Count > 0 Then
            ListaDocumentos = ListaDocumentos.FindAll(Function(x) _ListaTiposDocFiltrar.Contains(x.TipoDoc))
        End If

    End Sub

    ''' <summary>
    ''' Runs as the progress form's work step. On an exception it keeps the full exception text for
    ''' ConcluiuExportarExcel and moves the bar to its maximum so the progress ends.
    ''' </summary>
    Private Sub ExecutarExportaExcel(pbar As TaskBarEx.FrmProgressBar)

        _ErroBarraProgressoExcel = ""

        Try

            CriaExcel(pbar)

        Catch ex As Exception

            _ErroBarraProgressoExcel = ex.ToString
            Dim Prgbar = pbar.GetProgressBar()
            If Prgbar IsNot Nothing Then
                pbar.ReportProgress(Prgbar.Maximum)
            End If

        Finally

        End Try
    End Sub
    Private _ErroBarraProgressoExcel As String = ""

    ''' <summary>
    ''' Exports the whole ListaDocumentos, not the filtered grid. Tot is one more than the count, so
    ''' with 10 documents the bar runs 1 to 10 in the loop and reaches 11 at the end.
    ''' </summary>
    Private Sub CriaExcel(pbar As TaskBarEx.FrmProgressBar)
        Dim Tot As Integer = ListaDocumentos.Count + 1

        pbar.SetMinMaxProgressBar(0, Tot)

        pbar.ReportProgress(0)

        ' The header for the entity column depends on the school, matching the header used in the
        ' grid.
        Dim TxtContribuinte As String = "NIF"

        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(_NIFEscola) Then
            TxtContribuinte = "Cod. Ent."
        End If

        DTExcel = New DataTable

        DTExcel.Columns.Add("Documento", GetType(String))
        DTExcel.Columns.Add("Descrição (Notas de lançamento)", GetType(String))
        DTExcel.Columns.Add("Data", GetType(String))
        DTExcel.Columns.Add("Nome", GetType(String))
        DTExcel.Columns.Add(TxtContribuinte, GetType(String))
        DTExcel.Columns.Add("Data Venc.", GetType(String))
        DTExcel.Columns.Add("Data Liq.", GetType(String))
        DTExcel.Columns.Add("Pendente", GetType(String))
        DTExcel.Columns.Add("Total", GetType(String))
        DTExcel.Columns.Add("Anulado", GetType(String))

        DTExcel.AcceptChanges()

        Dim ServExcel As New Global.Faturacao.Services.FaturacaoService

        ' Both dictionaries are keyed by document id, and their lines become detail rows after the
        ' matching document's row.
        Dim dczIdentPendentes As Dictionary(Of String, List(Of LinhaPendentes)) = ServExcel.GetDcIdDocLinhasPendendentes(ApplicationHelper.GetCnnStrIdent)
        ' Document lines are looked up from 1 Jan 2000 to 31 Dec of the current year, whatever
        ' range the pickers hold.
        Dim dczIdentLinhasDoc As Dictionary(Of String, List(Of LinhaPendentes)) = ServExcel.GetDcIdDocLinhasDocumento(New Date(2000, 1, 1), New Date(Date.Today.Year, 12, 31), ApplicationHelper.GetCnnStrIdent)

        Dim lstTiposDocNeg = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.Fatura _
                OrElse x.TipoIdent = TipoDoc.NotaCredito).Select(Function(x) x.CodTipoDoc).ToList

        Dim cont As Integer = 0
        For Each oInfo As DocumentosHistorico In ListaDocumentos

            Dim ValorTotal = oInfo.ValorTotal
            If lstTiposDocNeg.Contains(oInfo.TipoDoc) Then
                ValorTotal = Math.Abs(ValorTotal)
            End If

            Dim DataVenc = oInfo.DataVenc.ToString("dd-MM-yyyy")
            If oInfo.DataVenc = New Date(1900, 1, 1) Or oInfo.DataVenc = Date.MinValue Then
                DataVenc = ""
            End If
            Dim DataLiq = oInfo.DataLiq.ToString("dd-MM-yyyy")
            If oInfo.DataLiq = New Date(1900, 1, 1) Or oInfo.DataLiq = Date.MinValue Then
                DataLiq = ""
            End If
            Dim ValorPendente = oInfo.ValorPendente.ToString("0.00")
            If oInfo.ValorPendente = 0 Then
                ValorPendente = ""
            End If

            Dim Observacoes As String = ""
            Dim ValLinsAdicionar As DocumentosHistorico = oInfo
            Dim Anulado As String = If(oInfo.Anulado, "Sim", "Não")
            ' DataDoc is passed as a Date into a String column, so its text comes from that
            ' conversion rather than the dd-MM-yyyy used for the other dates.
            DTExcel.Rows.Add(oInfo.GetNomeDoc(), Observacoes, _
                             oInfo.DataDoc, _
                             oInfo.NomeEnt, _
                             oInfo.NIF, DataVenc, DataLiq, ValorPendente, ValorTotal.ToString("0.00"), Anulado)

            Dim Adicionou = False

            ' A detail row repeats the document name, puts the line description in the second
            ' column and the line total under Total, and leaves the rest empty.
            If dczIdentLinhasDoc.ContainsKey(oInfo.Iddoc) Then
                Dim ListAdi As List(Of Domain.LinhaPendentes) = dczIdentLinhasDoc(oInfo.Iddoc)
                For Each Lin In ListAdi
                    DTExcel.Rows.Add(oInfo.GetNomeDoc(), Lin.Descricao, _
                            "", _
                            "", _
                            "", "", "", "", Lin.TotalLinha.ToString("0.00"), "")
                Next
                Adicionou = True
            End If

            If dczIdentPendentes.ContainsKey(oInfo.Iddoc) Then
                Dim ListAdi As List(Of Domain.LinhaPendentes) = dczIdentPendentes(oInfo.Iddoc)
                For Each Lin In ListAdi
                    DTExcel.Rows.Add(oInfo.GetNomeDoc(), Lin.Descricao, _
                            "", _
                            "", _
                            "", "", "", "", Lin.TotalLinha.ToString("0.00"), "")
                Next
                Adicionou = True
            End If

            ' A blank separator row follows a document only when it got detail rows.
            If Adicionou Then
                DTExcel.Rows.Add(New Object() {"", "", "", "", "", "", "", "", "", ""})
            End If


            cont += 1
            pbar.ReportProgress(cont)

        Next

        DTExcel.AcceptChanges()

        pbar.ReportProgress(Tot)

    End Sub
    Private DTExcel As DataTable
    ''' <summary>
    ''' Runs after the work step. An error text takes priority and is shown in the warnings form;
    ''' DTExcel is Nothing until an export has built it.
    ''' </summary>
    Private Sub ConcluiuExportarExcel()

        If _ErroBarraProgressoExcel <> "" Then
            Dim Jav As New JAvisos
            Jav.PopulateForm(New List(Of String)({_ErroBarraProgressoExcel}))

            Jav.ShowDialog()
            Return
        End If

        If DTExcel Is Nothing Then
            MyMsg.W("Não foi possivel exportar para excel")
            Return
        End If

        Dim Ms As New System.IO.MemoryStream
        DTExcel.ToExcelStream(Ms)
        Dim Buffer As Byte() = Ms.ToArray()


        ' The stream is copied to a byte array and sent as a download named Documentos.xls.
        SendFile(Buffer, "Documentos.xls", MilaLia.Core.Shared.DownloadContentType.Excel)
    End Sub
    Private Sub BtExportarDados_Click(sender As Object, e As EventArgs) Handles BtExportarDados.Click

        ' Checks the full fetched list, not the filtered grid, which matches what CriaExcel
        ' exports.
        If ListaDocumentos.Count = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Exit Sub
        End If

        ' Refreshed from the session because CriaExcel reads it to choose the entity column
        ' header.
        _NIFEscola = SessionHelper.NIFEscola

        Dim pbar = New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString, "A processar")

        ' The first delegate does the work and the second runs after it to deliver the file or
        ' show the error.
        pbar.Run(Sub() Me.ExecutarExportaExcel(pbar), Sub() Me.ConcluiuExportarExcel())

        pbar.ShowDialog()
    End Sub

    Private Sub btOk_Click(sender As Object, e As EventArgs) Handles btOk.Click
        Dim Linha As DataGridViewRow = DGDocumentos.CurrentRow

        If Linha Is Nothing Then Exit Sub

        Dim Doc As ExternalServices.Domain.DocumentosHistorico = TryCast(Linha.Tag, ExternalServices.Domain.DocumentosHistorico)

        If Doc Is Nothing Then Exit Sub


        ' The record is held in a local variable, so the event still passes it after the form is
        ' closed and disposed.
        Me.Close()
        Me.Dispose()
        RaiseEvent EscolheuDocumento(Doc)
    End Sub
End Class
