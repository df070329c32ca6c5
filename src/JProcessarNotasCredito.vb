' Lets the user pick invoiced agenda lines and issue credit notes for a typed amount, one document
' per entity and agenda. PopulateForm loads the access data and keeps only lines with a document
' id. CarregaDados then builds _lstDados from the invoice history, leaving out cancelled or
' finished documents, and Preenche shows it through Filtra. BtGravar validates the selection,
' rejects lines already used elsewhere, builds the documents and warns when financial responsibles
' differ. After the preview is confirmed, CriarDocumento runs Executar under a progress bar, which
' saves each document and links the agenda lines; ConcluiuTarefa then shows the results and
' empties the grid.
Imports MilaLia.Core.Web
Imports Gizmox.WebGUI.Forms
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.Helpers
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.DBASE.GeneralEnums
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports TaskBarEx
Imports Faturacao.DBASE.Models.Documentos
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.DBASE.Services.Documentos
Imports Excel
Imports Faturacao.Services
Imports Faturacao.API.V1

Partial Public Class JProcessarNotasCredito
    Inherits FormBase

    ''' <summary>
    ''' Agenda lines being worked on. PopulateForm keeps only lines with a document id, CarregaDados
    ''' narrows them to lines with invoice history, and ConcluiuTarefa clears them after a creation
    ''' run.
    ''' </summary>
    Private _linhasAgenda As New List(Of LinhaAgenda)
    Public Event GravouDados(ByVal Msg As String, ByVal Documento As String, ByVal Total As Double)
    Public Event Seleccionu(ByVal Linhas As List(Of LinhaAgenda), LinhasComentarios As List(Of LinhasDocumento))
    ''' <summary>
    ''' Keyed by header document id and filled by GetDocsAnuladosOuTerminados. Lines whose document
    ''' appears here are kept out of _lstDados and so out of the grid.
    ''' </summary>
    Dim DcIdDocsEstado As New Dictionary(Of String, EstadoDocumento)
    ''' <summary>
    ''' Maps a document id to its history record, holding only documents whose type is an invoice
    ''' kind. CarregaDados uses it to build rows and CriaLinhasComentarios uses it to name the
    ''' original document.
    ''' </summary>
    Dim DcIdDocHistorico As New Dictionary(Of String, DocumentosHistorico)
    Dim ServAgenda As New AgendaService
    ''' <summary>
    ''' Access record read with Get(1) in PopulateForm and read again in PreencheComboSerie. It
    ''' supplies TipoDocs and is passed to every web service client.
    ''' </summary>
    Dim DadosAcesso As AcessoServico
    Dim DcIdDocProdutos As New Dictionary(Of String, List(Of LinhaPendentes))
    ''' <summary>
    ''' Outcome of a creation run. CriarDocumento resets it, Executar appends one entry per
    ''' document, and ConcluiuTarefa shows it.
    ''' </summary>
    Dim ListaResultados As New List(Of ResultadosFaturacao)
    ''' <summary>
    ''' Message and stack trace of an exception thrown in Executar. An empty string means the run
    ''' had no exception; ConcluiuTarefa shows it when it is set.
    ''' </summary>
    Dim _erroBarraProgresso As String
    ''' <summary>
    ''' A single results form, reused on every run.
    ''' </summary>
    Dim PopupResultados As New JResultadosFaturacao

    ''' <summary>
    ''' Entry point. The order of calls matters: the series combo reads the selected note type, the
    ''' client and responsible combos read _lstDados, and Filtra reads both combos.
    ''' </summary>
    Public Sub PopulateForm(linhasAgenda As List(Of LinhaAgenda))
        Dim srvAcesso As New AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        DadosAcesso = srvAcesso.Get(1)
        txtValor.Validator = Utils.PositiveDecimal
        ' Null or empty IDdoc values are dropped because every later lookup and web call is keyed
        ' on IDdoc.
        _linhasAgenda = linhasAgenda.FindAll(Function(x) Not String.IsNullOrEmpty(x.IDdoc))

        AlteraNomesControlos()
        PreencheComboTipoNotas()
        PreencheComboSerie()
        ' Must run before PreencheComboCliente and PreencheComboResp, since both list values taken
        ' from _lstDados.
        CarregaDados()
        PreencheComboCliente()
        PreencheComboResp()
        Preenche(Filtra())


    End Sub

    Private Sub AlteraNomesControlos()

    End Sub
    ''' <summary>
    ''' Asks the documents service which of the agenda's documents are cancelled or finished. Ids go
    ''' in chunks of at most 1000, so 2500 distinct ids make three calls of 1000, 1000 and 500. The
    ''' loop stops at the first chunk after which comMsg is not empty.
    ''' </summary>
    Private Sub GetDocsAnuladosOuTerminados()

        Dim LstDocs As New List(Of EstadoDocumento)

        Dim comMsg As String = ""
        If _linhasAgenda.Count > 0 Then
            Dim lstIdDocsCab = _linhasAgenda.Select(Function(x) x.IDdoc).Distinct.ToList
            If lstIdDocsCab.Count > 0 Then
                Dim WsDocs As New WsFaturacaoDocumentosV3(DadosAcesso)
                Dim lstQuebradaDocsCC = Faturacao.Helpers.Utils.GetSplittedList(Of String)(lstIdDocsCab, 1000)
                For Each Lst As List(Of String) In lstQuebradaDocsCC
                    LstDocs.AddRange(WsDocs.GetDocsAnuladosOuTerminados(Lst, comMsg))
                    If comMsg <> "" Then Exit For
                Next
            End If
        End If

        ' On a service message the user is warned and _linhasAgenda is emptied, so CarregaDados
        ' returns early and the grid stays empty. DcIdDocsEstado is not rebuilt on this path.
        If comMsg <> "" Then
            MyMsg.W(comMsg)
            _linhasAgenda = New List(Of LinhaAgenda)
            Exit Sub
        End If

        DcIdDocsEstado = New Dictionary(Of String, EstadoDocumento)

        ' When IdCabecDoc repeats, the first record is kept and later ones are ignored.
        For Each doc In LstDocs
            If Not DcIdDocsEstado.ContainsKey(doc.IdCabecDoc) Then
                DcIdDocsEstado.Add(doc.IdCabecDoc, doc)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Returns a map from header document id to the lines of that document already turned into
    ''' another document. An empty input gives an empty dictionary, while a failed check gives
    ''' Nothing, so the caller can tell "nothing used" apart from "could not check".
    ''' </summary>
    Private Function GetDcLinhasTranformadas(LstIdsDoc As List(Of String)) As Dictionary(Of String, List(Of LinhaPendentes))

        ' Removes null or empty ids and duplicates before calling the service.
        LstIdsDoc = LstIdsDoc.FindAll(Function(y) Not String.IsNullOrEmpty(y)).Select(Function(x) x).Distinct().ToList

        Dim DcCabDocPendentes As New Dictionary(Of String, List(Of LinhaPendentes))

        If LstIdsDoc.Count = 0 Then
            Return DcCabDocPendentes
        End If

        Dim Documentos As New WsFaturacaoDocumentosV3(DadosAcesso)

        Dim Pendentes As APIResponse(Of List(Of LinhaPendentes)) = Documentos.GetLinhasForamTranformadas(LstIdsDoc)

        ' With no data returned the check failed, and Nothing is returned.
        If Pendentes.Dados Is Nothing Then
            Return Nothing
        End If

        ' Groups the returned lines by IdDoc; for example, lines with IdDoc A, A, B give A with
        ' two lines and B with one.
        For Each linha In Pendentes.Dados
            If Not DcCabDocPendentes.ContainsKey(linha.IdDoc) Then
                DcCabDocPendentes.Add(linha.IdDoc, New List(Of LinhaPendentes))
            End If
            DcCabDocPendentes(linha.IdDoc).Add(linha)
        Next

        Return DcCabDocPendentes

    End Function
    ''' <summary>
    ''' Builds _lstDados, one Dados per agenda line whose document is an invoice in the history and
    ''' is neither cancelled nor finished, with the responsible's name and percentage attached.
    ''' </summary>
    Private Sub CarregaDados()

        ' When the service reports a problem this empties _linhasAgenda, so the check below ends
        ' the load with _lstDados unchanged.
        GetDocsAnuladosOuTerminados()

        Dim lstWsDocsCC = _linhasAgenda.Select(Function(x) x.IDdoc).Distinct.ToList
        If lstWsDocsCC.Count = 0 Then Return

        ' Codes of the document types classed as invoices; history entries of any other type are
        ' ignored.
        Dim Tipos = DadosAcesso.GetTiposDocs((New Faturacao.ExternalServices.TipoDoc() {Faturacao.ExternalServices.TipoDoc.Fatura}).ToList)

        DcIdDocHistorico = New Dictionary(Of String, DocumentosHistorico)

        Dim Fact As New Faturacao.Services.FaturacaoService
        ' History is fetched in chunks of 1000 ids per call, the same limit used for the status
        ' check.
        Dim lstQuebradaDocs = Faturacao.Helpers.Utils.GetSplittedList(Of String)(lstWsDocsCC, 1000)
        For Each Lst As List(Of String) In lstQuebradaDocs
            Dim dc = Fact.GetDicIdDocDocumentosHistorico(ApplicationHelper.GetCnnStrIdent, New DadosFiltro(Lst))

            For Each key In dc.Keys
                If Not Tipos.Contains(dc(key).TipoDoc) Then Continue For
                ' Assigning by key overwrites instead of throwing if the same id comes back in
                ' more than one chunk.
                DcIdDocHistorico(key) = dc(key)
            Next
        Next
        ' Lines without an invoice in the history are dropped for good, not just hidden.
        _linhasAgenda = _linhasAgenda.FindAll(Function(x) DcIdDocHistorico.ContainsKey(x.IDdoc))

        _dcResponsaveis = New Dictionary(Of Integer, Responsavel)
        ' The responsibles dictionary is fetched only when some line has IdResponsavel above zero.
        ' Otherwise it stays empty, and every row gets an empty name and a percentage of 0.
        If _linhasAgenda.Exists(Function(x) x.IdResponsavel > 0) Then
            Dim SrvRespFin As New API.V1.ResponsaveisFinanceiros(ApplicationHelper.GetCnnStrIdent)
            _dcResponsaveis = SrvRespFin.GetDc
        End If

        _lstDados = New List(Of Dados)
        For Each linha In _linhasAgenda
            If Not DcIdDocHistorico.ContainsKey(linha.IDdoc) Then Continue For
            ' Cancelled or finished documents are left out of the grid but stay in _linhasAgenda.
            If DcIdDocsEstado.ContainsKey(linha.IDdoc) Then Continue For
            Dim doc = DcIdDocHistorico(linha.IDdoc)

            Dim perc As Double = 0
            Dim nome As String = ""
            If _dcResponsaveis.ContainsKey(linha.IdResponsavel) Then
                Dim resp = _dcResponsaveis(linha.IdResponsavel)
                perc = resp.ContribuicaoPerc
                nome = resp.NomeResponsavel
            End If

            _lstDados.Add(New Dados(linha, doc, nome, perc))
        Next

        ' Sorted by entity name; Filtra keeps this order, so it is also the grid order.
        _lstDados = _lstDados.OrderBy(Function(x) x.Doc.NomeEnt).ToList()
    End Sub
    ''' <summary>
    ''' Source list for the grid and for both filter combos.
    ''' </summary>
    Private _lstDados As New List(Of Dados)
    Private _dcResponsaveis As New Dictionary(Of Integer, Responsavel)

    ''' <summary>
    ''' One grid row: the agenda line, the invoice history it came from, and the financial
    ''' responsible's name and contribution percentage.
    ''' </summary>
    Public Class Dados
        Public Property Linha As LinhaAgenda
        Public Property Doc As DocumentosHistorico
        Public Property NomeResp As String
        Public Property Perc As Double

        Public Sub New(linha As LinhaAgenda, doc As DocumentosHistorico, nomeResp As String, perc As Double)
            Me.Linha = linha
            Me.Doc = doc
            Me.NomeResp = nomeResp
            Me.Perc = perc
        End Sub

    End Class

    ''' <summary>
    ''' Rebuilds the grid from the given list. The values must follow the grid's column order, and
    ''' the final False leaves the process checkbox unchecked. The amount gets two decimals plus the
    ''' school's currency, so 12.5 shows as "12.50" followed by the currency.
    ''' </summary>
    Private Sub Preenche(lst As List(Of Dados))
        DGLinhas.Rows.Clear()
        For Each dado In lst
            Dim Linha = dado.Linha
            Dim Documento As String = dado.Doc.GetNomeDoc()

            Dim idx As Integer = DGLinhas.Rows.Add(New Object() {
                                                    Documento,
                                                   dado.Doc.Entidade,
                                                   dado.Doc.NomeEnt,
                                                   dado.NomeResp,
                                                   Linha.Descricao,
                                                   Linha.Valor.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola),
                                               False})

            Dim NewRow As DataGridViewRow = DGLinhas.Rows(idx)

            ' The row keeps its Dados in Tag, which is how GetLinhasSelecionadas reads the
            ' selection back.
            NewRow.Tag = dado

            ' Lines already used in a credit note, or failing that in a debit note, get a tooltip
            ' and blue text. The credit-note text wins when both are set. This marking is only
            ' visual; the blocking check is done in BtGravar.
            If Not String.IsNullOrEmpty(Linha.DescrNC) Then
                Dim msg = "Utilizado em " & Linha.DescrNC
                NewRow.Cells(dgtDocumento.Index).ToolTipText = msg
                NewRow.Cells(dgTDescricao.Index).ToolTipText = msg

                NewRow.DefaultCellStyle.ForeColor = Drawing.Color.CornflowerBlue
            ElseIf Not String.IsNullOrEmpty(Linha.DescrND) Then
                Dim msg = "Utilizado em " & Linha.DescrND
                NewRow.Cells(dgtDocumento.Index).ToolTipText = msg
                NewRow.Cells(dgTDescricao.Index).ToolTipText = msg

                NewRow.DefaultCellStyle.ForeColor = Drawing.Color.CornflowerBlue
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sums Valor over the rows whose process checkbox is ticked and rounds to two decimals; for
    ''' example, ticked rows of 10.25 and 4.5 give 14.75.
    ''' </summary>
    Private Function DevTotalLinhas() As Double
        Dim Total As Double = 0
        For i As Integer = 0 To DGLinhas.Rows.Count - 1
            Dim rw As DataGridViewRow = DGLinhas.Rows(i)

            Dim dad = TryCast(rw.Tag, Dados)
            Dim lin = dad.Linha
            If lin Is Nothing Then Continue For
            If CBool(rw.Cells(dgChkProcessar.Name).Value) Then
                Total += lin.Valor
            End If
        Next
        Return Utils.Arredonda(Total, 2)
    End Function
    ''' <summary>
    ''' Returns the Dados of the ticked rows in grid order, skipping rows whose Tag holds no Dados.
    ''' </summary>
    Private Function GetLinhasSelecionadas() As List(Of Dados)
        Dim Lst As New List(Of Dados)

        For i As Integer = 0 To DGLinhas.Rows.Count - 1
            Dim rw As DataGridViewRow = DGLinhas.Rows(i)
            Dim dado = TryCast(rw.Tag, Dados)
            If dado Is Nothing Then Continue For

            If CBool(rw.Cells(dgChkProcessar.Name).Value) Then
                Lst.Add(dado)

            End If
        Next

        Return Lst
    End Function
    Private Sub DGLinhas_CellValueChanged(ByVal sender As System.Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGLinhas.CellValueChanged
        If e.RowIndex < 0 Then Return
    End Sub
    ''' <summary>
    ''' Validates in order: selection, amount, series chosen, series valid, and lines not already
    ''' used. The first failure warns and stops before any document is built.
    ''' </summary>
    Private Sub BtGravar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtGravar.Click
        Dim Lst = GetLinhasSelecionadas()

        If Lst.Count = 0 Then
            MyMsg.W("Não indicou as linhas que pretende criar notas de crédito")
            Return
        End If

        ' txtValor also has a positive-decimal validator set in PopulateForm.
        If Not IsNumeric(txtValor.Text) Then
            MyMsg.W("O valor não é válido")
            Return
        End If

        If cmbSerie.SelectedItem Is Nothing Then
            MyMsg.W("Indique a série")
            Return
        End If

        ' SeriesValidas(True) shows the message itself; the panel offers series configuration.
        If Not SeriesValidas(True) Then
            pnlSeriesInvalidas.Visible = True
            Return
        End If

        Dim LstSelectedIdsAgenda = Lst.FindAll(Function(y) Not String.IsNullOrEmpty(y.Linha.IDdoc)).Select(Function(x) x.Linha.IDdoc).Distinct.ToList
        ' Nothing means the service check failed, so saving is refused; an empty dictionary means
        ' no selected line was used before.
        Dim dcDocs As Dictionary(Of String, List(Of LinhaPendentes)) = GetDcLinhasTranformadas(LstSelectedIdsAgenda)
        If dcDocs Is Nothing Then
            MyMsg.W("Não foi possível verificar se as linhas já foram utilizadas noutro documento")
            Return
        End If

        Dim Erros As New List(Of String)
        ' Maps each entity to the set of responsible ids among the selected lines. An entity with
        ' lines for responsibles 3 and 5 gets {3, 5}, and any set larger than one triggers the
        ' warning further down.
        Dim dcRespFinanceiro As New Dictionary(Of String, HashSet(Of Integer))
        For Each Item In Lst
            If Not dcRespFinanceiro.ContainsKey(Item.Doc.Entidade) Then
                dcRespFinanceiro.Add(Item.Doc.Entidade, New HashSet(Of Integer))
            End If
            dcRespFinanceiro(Item.Doc.Entidade).Add(Item.Linha.IdResponsavel)

            If Not dcDocs.ContainsKey(Item.Linha.IDdoc) Then Continue For

            Dim LstPendentes As List(Of LinhaPendentes) = dcDocs(Item.Linha.IDdoc)
            ' A line counts as already used when a returned line of the same document matches both
            ' its reference and its description, ignoring case. All such errors are gathered and
            ' shown together in JAvisos, and nothing is created.
            Dim PendJaTranf = LstPendentes.Find(Function(x) x.Referencia.ToUpper = Item.Linha.Referencia.ToUpper AndAlso x.Descricao.ToUpper = Item.Linha.Descricao.ToUpper)
            If PendJaTranf IsNot Nothing Then
                Dim DescDoc As String = Item.Linha.DescricaoDocumento
                Dim DescDocNC As String = PendJaTranf.TipoDoc & " " & PendJaTranf.Serie & "/" & PendJaTranf.NumDoc
                Erros.Add("O produto " & Item.Linha.Descricao & " do documento " & DescDoc & " já foi utilizado no documento " & DescDocNC)
                Continue For
            End If

        Next

        If Erros.Count > 0 Then
            Dim frm As New JAvisos
            frm.PopulateForm(Erros)
            frm.ShowDialog()
            Return
        End If


        Dim lstDados As New List(Of Documento)
        ' Documents are grouped by entity and agenda id. Selected lines for (E1, agenda 7), (E1,
        ' agenda 7) and (E1, agenda 9) give two documents.
        Dim lstIds = Lst.Select(Function(x) x.Doc.Entidade & "#" & x.Linha.AgendaID).Distinct.ToList
        ' The typed amount, converted implicitly from the text.
        Dim Total As Double = txtValor.Text
        Dim Arredonda = Faturacao.Services.FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola)

        For Each id In lstIds
            Dim LinhasDocT As List(Of Dados) = Lst.FindAll(Function(x) x.Doc.Entidade & "#" & x.Linha.AgendaID = id)

            If LinhasDocT.Count = 0 Then Continue For

            Dim cli As New DadosCliente
            Dim item = LinhasDocT.First()
            cli.CodEntidade = item.Doc.Entidade
            cli.Nome = item.Doc.NomeEnt
            cli.Nif = item.Doc.NIF

            cli.NIFFaturacao = item.Doc.NIF

            Dim LstLin As New List(Of LinhasDocumento)
            Dim LstLinAgenda As New List(Of LinhaAgenda)

            For Each linhaDado In LinhasDocT
                LstLinAgenda.Add(linhaDado.Linha)

                Dim Referencia As String = linhaDado.Linha.Referencia

                ' Clone(False) leaves the original agenda line's Valor untouched. The clone takes
                ' the typed amount, so the amount applies to each selected line and not once per
                ' document. The original line is kept in RefLinhaAgenda so Executar can write the
                ' new document back to it.
                Dim LinhaClone As LinhaAgenda = linhaDado.Linha.Clone(False)
                LinhaClone.Valor = Total

                Dim lin As LinhasDocumento = LinhaClone.ConvertLinhaDocumento(Referencia, Arredonda)

                lin.IDDoc = linhaDado.Linha.IDdoc
                lin.RefLinhaAgenda = linhaDado.Linha
                lin.Referencia = Referencia

                LstLin.Add(lin)
            Next

            ' Comment lines are appended after the product lines, one per distinct original
            ' document. The total below sums every line in LstLin.
            Dim LstComentarios As List(Of LinhasDocumento) = CriaLinhasComentarios(LstLinAgenda)
            LstLin.AddRange(LstComentarios)

            Dim doc As New Documento(cli, LstLin)
            doc.TotalDocumento = Utils.Arredonda(LstLin.Sum(Function(x) x.Valor), 2)
            ' All lines in the group share this AgendaID by construction of the key, so taking it
            ' from the first line is enough.
            doc.RefIdAgenda = item.Linha.AgendaID
            lstDados.Add(doc)
        Next

        'Detecta se temos responsável financeiro diferente
        If dcRespFinanceiro.Count > 0 Then
            Dim ents As New List(Of String)
            Dim Items As List(Of Dados) = Lst.FindAll(Function(x) dcRespFinanceiro.ContainsKey(x.Doc.Entidade))
            For Each kvp In dcRespFinanceiro
                If kvp.Value.Count > 1 Then
                    Dim itensEntidade = Items.FindAll(Function(x) x.Doc.Entidade = kvp.Key AndAlso kvp.Value.Contains(x.Linha.IdResponsavel))

                    Dim res As New HashSet(Of String)
                    res.Add("Entidade: " & kvp.Key)

                    If itensEntidade.Count > 0 Then
                        For Each item In itensEntidade
                            res.Add("Ent." & item.Doc.Entidade & ", Doc. " & item.Doc.GetNomeDoc() & ", Resp." & item.NomeResp & ", Cli." & item.Doc.NomeEnt)
                        Next
                    End If
                    ents.AddRange(res)
                End If
            Next

            If ents.Count > 0 Then
                MyMsg.YN("Existem documentos selecionados com responsáveis financeiros diferentes. Deseja continuar com a gravação?", Sub()
                                                                                                                                        GravaLogPrevisualiza(lstDados, ents)
                                                                                                                                    End Sub)
                Return
            End If
        End If

        Previsualizar(lstDados)

    End Sub
    ''' <summary>
    ''' Logs the confirmation with the joined list, cut to 8000 characters, then opens the preview.
    ''' </summary>
    Private Sub GravaLogPrevisualiza(lst As List(Of Documento), listaErros As List(Of String))
        Dim LogSrv As New Faturacao.Logs.LogsService
        Dim falha As String = String.Join(vbNewLine, listaErros)
        If falha.Length > 8000 Then
            falha = falha.Substring(0, 8000)
        End If
        LogSrv.GravaLogGeneralizado(SessionHelper.PKUtilizador, NameOf(JProcessarNotasCredito), "Confirmou Faturas Resp. Diferentes", falha, Utils.DaNomeUtilizador)
        Previsualizar(lst)
    End Sub
    ''' <summary>
    ''' Tests the connection before anything is created, then clears earlier results so the run
    ''' reports only its own documents.
    ''' </summary>
    Private Sub CriarDocumento(lista As List(Of Documento))
        Dim comMsg As String = ""
        If Not Utils.TestarLigacao(comMsg) Then
            MyMsg.W(comMsg)
            Exit Sub
        End If

        ListaResultados = New List(Of ResultadosFaturacao)

        callprogressbar(lista)

    End Sub
    ''' <summary>
    ''' Reads every form value on the calling thread and passes the values as parameters to
    ''' Executar, which runs through RunTask. An unknown type code makes it return without any
    ''' message.
    ''' </summary>
    Private Sub callprogressbar(lstDocs As List(Of Documento))
        Dim codTipoDoc As String = Nothing
        Dim tpIdnt As ConfigTipoDoc = Nothing

        Dim dataDoc As Date
        Dim serieDoc As String
        Dim obs As String
        Dim utilizador As String

        dataDoc = DpDataDoc.Value

        ' A document date equal to today is replaced by Now so that it carries the current time.
        If dataDoc = Date.Today Then
            dataDoc = Now
        End If

        serieDoc = cmbSerie.SelectedValue
        obs = txtObs.Text
        utilizador = Utils.DaNomeUtilizador

        codTipoDoc = cmbTipoDocumento.SelectedValue
        tpIdnt = DadosAcesso.TipoDocs.Find(Function(x) x.CodTipoDoc = codTipoDoc)
        If tpIdnt Is Nothing Then Exit Sub

        Dim pbar As New FrmProgressBar(NameOf(JProcessarNotasCredito), True)
        pbar.SetTitle("Criar documentos")
        ' The completion callback is registered before the task starts, so ConcluiuTarefa runs
        ' once the task ends.
        pbar.Terminou(Sub() ConcluiuTarefa())
        pbar.RunTask(Sub() Executar(codTipoDoc, tpIdnt.TipoIdent, dataDoc, serieDoc, obs, utilizador, lstDocs, pbar))

    End Sub
    ''' <summary>
    ''' Creates each document through the service, saves a local copy, and writes the new document's
    ''' id and description back to its agenda lines. The bar's maximum is the count plus one, so the
    ''' final ReportProgress(Total) marks completion past the last document.
    ''' </summary>
    Private Sub Executar(codTipoDoc As String, tipoIdent As Faturacao.ExternalServices.TipoDoc, dataDoc As Date, serieDoc As String, obs As String, utilizador As String, lstDocs As List(Of Documento), pbar As FrmProgressBar)
        Dim Total As Integer = lstDocs.Count + 1
        pbar.SetMinMaxProgressBar(0, Total)
        pbar.ReportProgress(0)
        _erroBarraProgresso = ""

        ' One Guid is shared by every document of the run, both on the Documento and on the
        ' locally saved record.
        Dim Guid As String = System.Guid.NewGuid.ToString
        Dim servDoc As New DocumentosVendaService
        Try
            ' The flag stays set for the whole run and is cleared on every exit path, including
            ' the catch and finally blocks.
            ApplicationHelper.EstaAGerarDocumentoAgenda = True

            Dim Executados As Integer = 0

            For Each item In lstDocs
                item.TipoDocumento = codTipoDoc
                item.DataDoc = dataDoc

                If Date.Compare(dataDoc.Date, Date.Today) = 0 Then
                    item.DataDoc = Date.Now
                End If

                item.DocGuid = Guid
                item.Serie = serieDoc
                item.Obs = obs

                item.CAE = ""

                ' The agenda is read for each document; its AnoLetivo becomes the document's
                ' AnoEconomico, and it is saved again after its lines.
                Dim ag As Faturacao.DBASE.Models.Agenda.Agenda = ServAgenda.GetAgenda(item.RefIdAgenda)

                item.AnoEconomico = ag.AnoLetivo.ToString()

                Dim cliente As DadosCliente = item.Cliente

                Dim Service As New WsFaturacaoDocumentosV2(DadosAcesso)

                Dim ResultRdoc As APIResponse(Of Documento) = Service.CriaDocumento(item, ApplicationHelper.GetCnnStrIdent, utilizador)
                Dim rdoc As Documento = ResultRdoc.Dados

                ' When the service returns no document, a failed result with the service message
                ' is recorded and nothing is saved locally; the run moves on to the next document.
                If rdoc Is Nothing Then
                    ListaResultados.Add(New ResultadosFaturacao("", "", False, ResultRdoc.Message, cliente.Nome, cliente.Nif, "", "", "", 0, "", cliente.CodEntidade, "", False))
                    Continue For
                End If

                Dim NewDoc As New DocumentoDeVenda(
                    0, rdoc.IDdoc, rdoc.Cliente.CodEntidade, cliente.Nome, cliente.Nif,
                rdoc.TipoDocumento, rdoc.TipoDocExterno, rdoc.Serie,
                rdoc.Numero, rdoc.DataDoc, rdoc.DataVencimento, rdoc.TotalDocumento, rdoc.Anulado, rdoc.CAE, Guid, rdoc.ModoPag, rdoc.CondicoesPag,
                rdoc.DataGravacao, rdoc.DataAtualizacao, ag.ID,
                item.CDU_ANO, item.CDU_TURMA, item.NotaPagamento)

                servDoc.SaveDocumento(NewDoc, utilizador)

                Dim LstLinhasAgenda As New List(Of LinhaAgenda)

                ' Only product lines carry RefLinhaAgenda, so comment lines are skipped. Depending
                ' on the type's kind, the agenda line gets the credit-note or debit-note id and a
                ' description such as type, serie, "/" and number.
                For Each linha In item.LinhasDoc

                    If linha.RefLinhaAgenda Is Nothing Then Continue For
                    Dim tpDoc = rdoc.TipoDocumento

                    If tipoIdent = Faturacao.ExternalServices.TipoDoc.NotaCredito Then
                        linha.RefLinhaAgenda.IdDocNC = rdoc.IDdoc
                        linha.RefLinhaAgenda.DescrNC = tpDoc & " " & rdoc.Serie & "/" & rdoc.Numero
                    ElseIf tipoIdent = Faturacao.ExternalServices.TipoDoc.NotaDebito Then
                        linha.RefLinhaAgenda.IdDocND = rdoc.IDdoc
                        linha.RefLinhaAgenda.DescrND = tpDoc & " " & rdoc.Serie & "/" & rdoc.Numero
                    End If
                    LstLinhasAgenda.Add(linha.RefLinhaAgenda)
                Next

                For Each Linha In LstLinhasAgenda
                    ServAgenda.SaveLinhaAgenda(Linha, utilizador)
                Next
                ag = ServAgenda.SaveAgenda(ag, utilizador)

                ListaResultados.Add(New ResultadosFaturacao("", "", True, ResultRdoc.Message, cliente.Nome, cliente.Nif, NewDoc.GetDescricaoDoc(), rdoc.IDdoc, rdoc.TipoDocumento, rdoc.Numero, rdoc.Serie, rdoc.Cliente.CodEntidade, rdoc.TipoDocExterno, False))

                Executados = Executados + 1
                pbar.ReportProgress(Executados)

            Next
            pbar.ReportProgress(Total)
        Catch ex As Exception
            ApplicationHelper.EstaAGerarDocumentoAgenda = False
            _erroBarraProgresso = ex.Message.ToString + vbNewLine + vbNewLine + ex.StackTrace.ToString
        Finally
            ApplicationHelper.EstaAGerarDocumentoAgenda = False
            pbar.ReportProgress(Total)
        End Try

        ApplicationHelper.EstaAGerarDocumentoAgenda = False
    End Sub
    ''' <summary>
    ''' Shows any run error first, adds a placeholder result when there are none, and shows the
    ''' results. It then clears both lists, so the grid comes back empty and the combos are not
    ''' refilled.
    ''' </summary>
    Private Sub ConcluiuTarefa()
        If Not _erroBarraProgresso = "" Then
            Dim FrmCriarAvisos As New JAvisos
            FrmCriarAvisos.PopulateForm(New List(Of String)(New String() {_erroBarraProgresso}))
            FrmCriarAvisos.ShowDialog()
        End If

        If ListaResultados.Count = 0 Then
            ListaResultados.Add(New ResultadosFaturacao("", "", True, "Não há resultados", "", "", "", "", "", 0, "", "", "", False))
        End If

        PopupResultados.PopulateForm(ListaResultados, DadosAcesso)
        PopupResultados.ShowDialog()

        _lstDados.Clear()
        _linhasAgenda.Clear()
        Preenche(Filtra)
    End Sub
    ''' <summary>
    ''' Builds one comment line "Ref.Doc. " plus the name for each distinct original document among
    ''' the lines. Lines whose document has no history add nothing.
    ''' </summary>
    Private Function CriaLinhasComentarios(Linhas As List(Of LinhaAgenda)) As List(Of LinhasDocumento)
        Dim LstLinCom As New List(Of LinhasDocumento)

        Dim LstDocs As New List(Of String)

        For Each Li In Linhas
            Dim Lin As New LinhasDocumento
            Lin.LinhaComentario = True


            If Not DcIdDocHistorico.ContainsKey(Li.IDdoc) Then Continue For
            Dim DocOriginal As String = DcIdDocHistorico(Li.IDdoc).GetNomeDoc
            If Not LstDocs.Contains(DocOriginal) Then
                LstDocs.Add(DocOriginal)
                Lin.Descricao = "Ref.Doc. " & DocOriginal
                LstLinCom.Add(Lin)
            End If
        Next

        Return LstLinCom

    End Function

    Private Sub JProcessarNotasCredito_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dispose()
    End Sub


    Private Sub DGLinhas_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGLinhas.ColumnHeaderMouseClick
        If e.ColumnIndex <> dgtDocumento.Index Then Return
    End Sub

    ''' <summary>
    ''' Lists only the document types whose kind is credit note, showing the code as the value and
    ''' Descr as the text.
    ''' </summary>
    Private Sub PreencheComboTipoNotas()
        Dim Dt As New DataTable
        Dt.Columns.Add("ID", GetType(String))
        Dt.Columns.Add("Descricao", GetType(String))
        Dt.AcceptChanges()

        For Each tpDoc In DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = Faturacao.ExternalServices.TipoDoc.NotaCredito)
            Dt.Rows.Add(New Object() {tpDoc.CodTipoDoc, tpDoc.Descr})
        Next

        cmbTipoDocumento.DisplayMember = "Descricao"
        cmbTipoDocumento.ValueMember = "ID"
        cmbTipoDocumento.DataSource = Dt
    End Sub
    ''' <summary>
    ''' Lists the series whose TipoDoc equals the selected type code and selects the service's
    ''' default series for that type. DadosAcesso is read again before the default is asked for. The
    ''' invalid-series panel is updated without a popup.
    ''' </summary>
    Private Sub PreencheComboSerie()
        Dim srvAcesso As New AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        Dim series = srvAcesso.GetListaSeries
        Dim tipo As String = cmbTipoDocumento.SelectedValue
        Dim series_tipo = series.FindAll(Function(x) x.TipoDoc = tipo)
        Dim Dt As New DataTable
        Dt.Columns.Add("ID", GetType(String))
        Dt.Columns.Add("Descricao", GetType(String))
        Dt.AcceptChanges()


        Dim ano = Date.Today.Year.ToString
        For Each itm In series_tipo
            Dt.Rows.Add(New Object() {itm.Serie, itm.Serie & " - " & itm.DescricaoSerie})
        Next
        Dt.AcceptChanges()

        cmbSerie.DataSource = Dt
        cmbSerie.DisplayMember = "Descricao"
        cmbSerie.ValueMember = "ID"

        'Seleciona a serie por defeito no combo da serie
        Dim srv As New FaturacaoService
        DadosAcesso = srvAcesso.Get(1)
        Dim SerPorDefeito As String = srv.GetSeriePorDefeito(DadosAcesso, tipo)
        cmbSerie.SelectedValue = SerPorDefeito

        pnlSeriesInvalidas.Visible = Not SeriesValidas(False)
    End Sub

    ''' <summary>
    ''' The Focused check lets only a user change refill the series; programmatic changes, such as
    ''' binding the DataSource, are ignored.
    ''' </summary>
    Private Sub cmbTipoDocumento_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbTipoDocumento.SelectedValueChanged
        If Not cmbTipoDocumento.Focused Then Return
        PreencheComboSerie()
    End Sub
    ''' <summary>
    ''' Checks in order that types and series exist, that the selected series belongs to the
    ''' selected type, that the document date falls inside the series range, and, from the cut-off
    ''' year on, that a series that must be communicated has a CodigoAT. Each failure sets
    ''' lbErrosSeries and returns False. MostrarErro only controls the popup, which the first check
    ''' never shows.
    ''' </summary>
    Private Function SeriesValidas(MostrarErro As Boolean) As Boolean

        Dim srvAcesso As New AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        Dim gDadosAcesso = srvAcesso.Get(1)
        Dim series = srvAcesso.GetListaSeries
        Dim Tipos = gDadosAcesso.TipoDocs
        Dim ano As Integer = DpDataDoc.Value.Year
        Dim erro As String = ""

        If Tipos.Count = 0 Or series.Count = 0 Then
            erro = "Não existem séries definidas para o ano " & ano
            lbErrosSeries.Text = erro
            Return False
        End If

        Dim tipo_sel As String = cmbTipoDocumento.SelectedValue
        Dim ti = Faturacao.ExternalServices.TipoDoc.NoTipo
        Dim tpc = gDadosAcesso.TipoDocs.FirstOrDefault(Function(x) x.CodTipoDoc = tipo_sel)
        If tpc IsNot Nothing Then
            ti = tpc.TipoIdent
        End If

        Dim serie_sel As String = cmbSerie.SelectedValue
        Dim s = series.Find(Function(x) x.TipoDoc = tipo_sel And x.Serie = serie_sel)

        If s Is Nothing Then
            erro = "A série '" & serie_sel & "' não é válida para o tipo de documento " & tipo_sel
            lbErrosSeries.Text = erro
            If MostrarErro Then MyMsg.W(erro)
            Return False
        End If

        Dim data = DpDataDoc.Value.Date
        ' Both ends of the range are inclusive: a document dated exactly on DataFinal passes.
        If Not (data >= s.DataInicial And data <= s.DataFinal) Then
            erro = "A série '" & serie_sel & "' não é válida para o tipo de documento " & tipo_sel
            lbErrosSeries.Text = erro
            If MostrarErro Then MyMsg.W(erro)
            Return False
        End If

        If data.Year >= 2023 Then

            Dim utilizaSerie = ApplicationHelper.ComunicaSerie(SessionHelper.NIFEscola, ti)

            If utilizaSerie AndAlso String.IsNullOrEmpty(s.CodigoAT) Then
                erro = "A série '" & serie_sel & "' não está comunicada para o tipo de documento " & tipo_sel
                lbErrosSeries.Text = erro
                If MostrarErro Then MyMsg.W(erro)
                Return False
            End If

        End If

        Return True
    End Function

    ''' <summary>
    ''' Opens series configuration; when series are configured, ConfigurouSeries refills the series
    ''' combo.
    ''' </summary>
    Private Sub btConfigurarSeries_Click(sender As Object, e As EventArgs) Handles btConfigurarSeries.Click
        Dim Frm As New JConfigurarTipoDocs
        AddHandler Frm.ConfigurouSeries, AddressOf ConfigurouSeries
        Frm.PopulateForm()
        Frm.ShowDialog()
    End Sub
    Private Sub ConfigurouSeries()
        PreencheComboSerie()
    End Sub

    Private Sub cmbSerie_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbSerie.SelectedValueChanged
        If Not cmbSerie.Focused Then Return
        pnlSeriesInvalidas.Visible = Not SeriesValidas(False)
    End Sub



    ''' <summary>
    ''' Shows name, entity and total for each document to be created. Confirming through Gravou
    ''' calls CriarDocumento with the same list; closing without confirming creates nothing.
    ''' </summary>
    Private Sub Previsualizar(lista As List(Of Documento))

        Dim Frm As New JListarGenerico

        Dim cols As New List(Of JListarGenerico.Coluna)
        cols.Add(New JListarGenerico.Coluna("Nome", 180, False, DataGridViewContentAlignment.MiddleLeft))
        cols.Add(New JListarGenerico.Coluna("Entidade", 90, False, DataGridViewContentAlignment.MiddleLeft))
        cols.Add(New JListarGenerico.Coluna("Total", 80, False, DataGridViewContentAlignment.MiddleRight))

        Dim Linhas As New List(Of JListarGenerico.Linha)

        For Each dc As Documento In lista
            Linhas.Add(New JListarGenerico.Linha(New Object() {dc.Cliente.Nome, dc.Cliente.CodEntidade, dc.TotalDocumento}))
        Next
        Dim dad As New JListarGenerico.DadosColuna(cols, Linhas)

        AddHandler Frm.Gravou, Sub() CriarDocumento(lista)
        Frm.PopulateForm(dad, "Documentos a criar")
        Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Ticks or unticks every row to match the check box, with the grid hidden while the loop runs.
    ''' Only a user click acts, because of the Focused check.
    ''' </summary>
    Private Sub chkMarcarDesmarcar_CheckedChanged(sender As Object, e As EventArgs) Handles chkMarcarDesmarcar.CheckedChanged

        If Not chkMarcarDesmarcar.Focused Then Return
        DGLinhas.Visible = False
        For Each item In DGLinhas.Rows
            CType(item, DataGridViewRow).Cells(dgChkProcessar.Index).Value = chkMarcarDesmarcar.Checked
        Next
        DGLinhas.Visible = True

    End Sub
    Private Sub PreencheComboCliente()

        Dim Dt As New DataTable
        Dt.Columns.Add("ID", GetType(String))
        Dt.Columns.Add("Valor", GetType(String))
        Dt.AcceptChanges()

        Dim res = _lstDados.Select(Function(x) x.Doc.NomeEnt).Distinct() _
                  .OrderBy(Function(x) x)

        Dt.Rows.Add(New Object() {"<Todos>", "<Todos>"})

        For Each item As String In res
            Dt.Rows.Add(New Object() {item, item})
        Next

        Dt.AcceptChanges()

        cmbNome.DataSource = Dt
        cmbNome.DisplayMember = "Valor"
        cmbNome.ValueMember = "ID"

    End Sub
    ''' <summary>
    ''' Same pattern for responsibles. Rows without a responsible have an empty NomeResp, which
    ''' shows up as an empty entry.
    ''' </summary>
    Private Sub PreencheComboResp()

        Dim Dt As New DataTable
        Dt.Columns.Add("ID", GetType(String))
        Dt.Columns.Add("Valor", GetType(String))
        Dt.AcceptChanges()

        Dim res = _lstDados.Select(Function(x) x.NomeResp).Distinct() _
                  .OrderBy(Function(x) x)

        Dt.Rows.Add(New Object() {"<Todos>", "<Todos>"})

        For Each item As String In res
            Dt.Rows.Add(New Object() {item, item})
        Next

        Dt.AcceptChanges()

        cmbResp.DataSource = Dt
        cmbResp.DisplayMember = "Valor"
        cmbResp.ValueMember = "ID"

    End Sub

    ''' <summary>
    ''' Refilters on a user change. Preenche rebuilds the rows, so any ticks made earlier are lost.
    ''' </summary>
    Private Sub cmbResp_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbResp.SelectedValueChanged

        If Not cmbResp.Focused Then Return

        Preenche(Filtra())

    End Sub

    Private Sub cmbNome_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbNome.SelectedValueChanged
        If Not cmbNome.Focused Then Return

        Preenche(Filtra())

    End Sub
    Private Function Filtra() As List(Of Dados)

        Dim nome As String
        Dim resp As String


        Dim lst As List(Of Dados) = _lstDados

        nome = cmbNome.SelectedValue
        If Not nome = "<Todos>" Then
            lst = lst.FindAll(Function(x) x.Doc.NomeEnt = nome)
        End If

        resp = cmbResp.SelectedValue
        If Not resp = "<Todos>" Then
            lst = lst.FindAll(Function(x) x.NomeResp = resp)
        End If


        Return lst

    End Function

End Class
