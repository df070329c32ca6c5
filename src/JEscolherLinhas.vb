' Lets the user pick invoiced lines of an agenda, optionally narrowed to one client, and passes
' copies of them to the caller through the Seleccionu event, along with one reference comment line
' per source document. PopulateForm must be called first. It loads the service access data that
' every web-service call here uses. CarregaDados then keeps only lines whose documents are of the
' allowed sale types and not cancelled or finished, the client combo is filled, and Preenche draws
' the grid. Each grid row keeps its LinhaAgenda in Tag, and both the running total and the
' selection read it back from there. Before raising the event, BtCopiar_Click checks with the
' service whether any chosen line was already used in another document, and cancels the whole copy
' if so.
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.Helpers
Imports Faturacao.Services
Imports System.Drawing
Imports Faturacao.DBASE.Models.Documentos
Imports Gizmox.WebGUI.Forms

Public Class JEscolherLinhas
    Public Event GravouDados(Msg As String, Documento As String, Total As Double)
    ''' <summary>
    ''' Raised by BtCopiar_Click after the form is closed and disposed. It carries copies of the
    ''' checked lines and one comment line per distinct source document.
    ''' </summary>
    Public Event Seleccionu(Linhas As List(Of LinhaAgenda), LinhasComentarios As List(Of LinhasDocumento))
    Private Agenda As Agenda
    ''' <summary>
    ''' Starts as every line of the agenda. CarregaDados narrows it to lines whose document is in
    ''' DcIdDocHistorico, or empties it when the status check fails.
    ''' </summary>
    Private LinhasComFaturas As New List(Of LinhaAgenda)
    ''' <summary>
    ''' Holds cancelled or finished documents, keyed by IdCabecDoc. Their ids are excluded from
    ''' DcIdDocHistorico.
    ''' </summary>
    Private DcIdDocsEstado As New Dictionary(Of String, EstadoDocumento)
    ''' <summary>
    ''' Holds the usable sale documents, keyed by ExternalIDdoc, which is matched against
    ''' LinhaAgenda.IDdoc. It drives filtering, client matching, date ordering and the document/CAE
    ''' columns.
    ''' </summary>
    Private DcIdDocHistorico As New Dictionary(Of String, DocumentoDeVenda)
    Private ServAgenda As New AgendaService
    ''' <summary>
    ''' Set at the start of PopulateForm, before any web-service object is built from it.
    ''' </summary>
    Private DadosAcesso As AcessoServico

    ''' <summary>
    ''' The access data is read before the Nothing check, so it is loaded even when no agenda is
    ''' given. The order that follows matters: CarregaDados must fill DcIdDocHistorico before
    ''' Preenche uses it, and the combo must be filled before CodCli can be selected in it.
    ''' </summary>
    Public Sub PopulateForm(Agenda As Agenda)

        Dim acesso As New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        DadosAcesso = acesso.Get(1)

        Me.Agenda = Agenda
        If Agenda Is Nothing Then Exit Sub
        LinhasComFaturas = ServAgenda.GetLinhasAgendas(Agenda.ID)
        AlteraNomesControlos()
        CarregaDados()
        PreencheComboClientes()
        ' A preset CodCli locks the grid to that client. Setting SelectedValue here does not
        ' trigger Preenche, because the combo has no focus, so Preenche is called explicitly
        ' below.
        If CodCli IsNot Nothing Then
            CmbClientes.SelectedValue = CodCli
            CmbClientes.Enabled = False
        End If
        Preenche()
    End Sub

    Private Sub AlteraNomesControlos()
        lblCli.Text = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
    End Sub

    Private Sub GetDocsAnuladosOuTerminados()
        Dim ErroValidar As String = ""

        Dim Res As New List(Of EstadoDocumento)
        If LinhasComFaturas IsNot Nothing Then
            ' Blank ids are skipped and duplicates removed, so each document is queried once.
            Dim LstIdsDoc As List(Of String) = LinhasComFaturas.FindAll(Function(x) String.IsNullOrEmpty(x.IDdoc) = False).Select(Function(x) x.IDdoc).Distinct.ToList
            If LstIdsDoc.Count > 0 Then

                Dim ServDocs As New WsFaturacaoDocumentosV3(DadosAcesso)

                ' The ids are sent in batches of 1000. Results from each batch are appended, and
                ' the first batch that reports an error stops the loop.
                For Each LstIdDividido In Utils.GetSplittedList(LstIdsDoc, 1000)
                    Res.AddRange(ServDocs.GetDocsAnuladosOuTerminados(LstIdDividido, ErroValidar))
                    If String.IsNullOrEmpty(ErroValidar) = False Then Exit For
                Next
            End If
        Else

            ' With no line list, this branch asks the older service version for its states without
            ' any id filter.
            Dim Serv As New WsFaturacaoDocumentosV2(DadosAcesso)
            Res = Serv.GetDocsAnuladosOuTerminados(ErroValidar)
        End If

        ' On error the user is warned and the line list is emptied, so the grid shows nothing.
        ' DcIdDocsEstado keeps its earlier content.
        If String.IsNullOrEmpty(ErroValidar) = False Then
            MyMsg.W(ErroValidar)
            LinhasComFaturas = New List(Of LinhaAgenda)
            Exit Sub
        End If

        DcIdDocsEstado = New Dictionary(Of String, EstadoDocumento)

        For Each Doc In Res
            ' For a repeated IdCabecDoc, only the first state returned is kept.
            If DcIdDocsEstado.ContainsKey(Doc.IdCabecDoc) = False Then
                DcIdDocsEstado.Add(Doc.IdCabecDoc, Doc)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Groups, per document id, the lines the service reports as already used in other documents.
    ''' It returns an empty dictionary when there are no ids to check, and Nothing only when the
    ''' service gave no data. Callers must tell these two cases apart.
    ''' </summary>
    Private Function GetDcLinhasTranformadas(LstIdsDoc As List(Of String)) As Dictionary(Of String, List(Of LinhaPendentes))
        LstIdsDoc = LstIdsDoc.FindAll(Function(y) String.IsNullOrEmpty(y) = False).Select(Function(x) x).Distinct.ToList


        Dim Res As New Dictionary(Of String, List(Of LinhaPendentes))

        If LstIdsDoc.Count = 0 Then
            Return Res
        End If

        Dim ServDocs As New WsFaturacaoDocumentosV3(DadosAcesso)
        Dim R As APIResponse(Of List(Of LinhaPendentes)) = ServDocs.GetLinhasForamTranformadas(LstIdsDoc)

        ' With no data the check failed, and Nothing is returned.
        If R.Dados Is Nothing Then
            Return Nothing
        End If

        For Each LinhaTrans In R.Dados
            If Res.ContainsKey(LinhaTrans.IdDoc) = False Then
                Res.Add(LinhaTrans.IdDoc, New List(Of LinhaPendentes))
            End If
            ' One document can hold several used lines, so each key maps to a list.
            Res(LinhaTrans.IdDoc).Add(LinhaTrans)
        Next

        Return Res
    End Function

    Private Sub PreencheComboClientes()
        Dim dtClientes As New DataTable
        dtClientes.Columns.Add("ID", GetType(String))
        dtClientes.Columns.Add("Descricao", GetType(String))
        dtClientes.AcceptChanges()

        Dim ServDocs As New DocumentosGeralService
        ' The flag is passed to the lookup and decides which client code, NIF or another code,
        ' keys the combo entries.
        Dim EhNIF As Boolean = ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola)

        Dim DcCliNome As Dictionary(Of String, String) = ServDocs.GetDcNIFNomesEmDocumentos(Agenda.ID, EhNIF)

        ' The "-1" row is the "all clients" placeholder. Preenche tests for this exact value.
        dtClientes.Rows.Add("-1", "<Clientes>")

        For Each NIF In DcCliNome.Keys
            Dim Nome As String = DcCliNome(NIF)
            dtClientes.Rows.Add(NIF, Nome)
        Next
        CmbClientes.DataSource = dtClientes
        CmbClientes.DisplayMember = "Descricao"
        CmbClientes.ValueMember = "ID"
    End Sub

    Private Sub CarregaDados()
        GetDocsAnuladosOuTerminados()

        Dim ServDocs As New DocumentosVendaService

        Dim LstIDDocs As List(Of String) = LinhasComFaturas.FindAll(Function(y) String.IsNullOrEmpty(y.IDdoc) = False).Select(Function(x) x.IDdoc).Distinct.ToList
        If LstIDDocs.Count = 0 Then Exit Sub

        ' Only documents of the types this access maps to VD and ND are kept. Lines from any other
        ' document type drop out below.
        Dim TiposUtilizar As HashSet(Of String) = DadosAcesso.GetTiposDocs({TipoDoc.VD, TipoDoc.ND}.ToList)

        ' A document is kept only if its type is allowed and its external id is not in the
        ' cancelled/finished dictionary built just above.
        Dim LstDocs As List(Of DocumentoDeVenda) = ServDocs.GetDocumentosAgenda(Agenda.ID).FindAll(Function(x) TiposUtilizar.Contains(x.TipoDoc) AndAlso DcIdDocsEstado.ContainsKey(x.ExternalIDdoc) = False)
        DcIdDocHistorico = New Dictionary(Of String, DocumentoDeVenda)

        For Each Doc In LstDocs
            ' For a repeated ExternalIDdoc, the first document from the agenda service wins.
            If DcIdDocHistorico.ContainsKey(Doc.ExternalIDdoc) = False Then
                DcIdDocHistorico.Add(Doc.ExternalIDdoc, Doc)
            End If
        Next

        ' Lines without a document, or whose document was excluded above, are removed. Sorting by
        ' document description gives the base order that Preenche's stable date sort keeps for
        ' documents with equal dates.
        LinhasComFaturas = LinhasComFaturas.
                    FindAll(Function(x) String.IsNullOrEmpty(x.IDdoc) = False AndAlso DcIdDocHistorico.ContainsKey(x.IDdoc)).
                    OrderBy(Function(x) x.DescricaoDocumento).
                    ToList

        Dim ServF As New FaturacaoService
        ' This is fetched for the ids collected before the filtering, so it may include documents
        ' whose lines were just removed.
        DcIdDocProdutos = ServF.GetDcIdDocLinhasDocumento(DadosAcesso, LstIDDocs)

        'Retirar a Iva das linhas com fatura, porque está a vir sempre vazia
        For Each LinhaAgenda In LinhasComFaturas
            If DcIdDocProdutos.ContainsKey(LinhaAgenda.IDdoc) = False Then
                Continue For
            End If

            Dim LinhasDoc As List(Of LinhaPendentes) = DcIdDocProdutos(LinhaAgenda.IDdoc)

            Dim RefProdFatura As String = LinhaAgenda.Referencia
            ' The first document line with the same Referencia supplies the rate. CInt rounds it
            ' to the nearest integer, with halves going to even, so 22.5 becomes 22 and 23 stays
            ' 23.
            Dim LinhaD As LinhaPendentes = LinhasDoc.Find(Function(x) x.Referencia = RefProdFatura)
            If LinhaD IsNot Nothing Then
                LinhaAgenda.Iva = CInt(LinhaD.TaxaIva)
            End If
        Next
    End Sub

    Private DcIdDocProdutos As New Dictionary(Of String, List(Of LinhaPendentes))
    ''' <summary>
    ''' Set by the caller before PopulateForm to preselect and lock a client. Preenche uses its own
    ''' local of the same name, read from the combo.
    ''' </summary>
    Public CodCli As String = Nothing

    Private Sub Preenche()
        ' This is the combo value, not the CodCli field. It is still "-1" when the combo shows the
        ' placeholder.
        Dim CodCli As String = CmbClientes.SelectedValue
        If CodCli = "-1" Then
            TxtNIF.Text = ""
        Else
            TxtNIF.Text = CodCli
        End If

        ' The grid is rebuilt from scratch each time, so every checkbox returns to unchecked.
        DGLinhas.Rows.Clear()



        Dim LstLinhas As List(Of LinhaAgenda) = LinhasComFaturas
        ' When DalraBex is in use, the combo value is swapped for the entity code the service
        ' returns, because the match below is on CodEntidade. If the lookup returns Nothing, the
        ' combo value is kept. TxtNIF already shows the unswapped value.
        If CodCli <> "-1" Then
            'Ir à API para saber o NIF se o SIGE estiver activo
            If FaturacaoService.UsaDalraBex(SessionHelper.NIFEscola) Then
                Dim ServClientes As New ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes(DadosAcesso)
                Dim ErroValidar1 As String = ""
                Dim Cli = ServClientes.GetClienteNif(CodCli, ErroValidar1)
                If Cli IsNot Nothing Then
                    CodCli = Cli.CodEntidade
                End If
            End If

            ' Only documents whose CodEntidade equals the (possibly swapped) code are kept. Their
            ' lines make up the grid.
            Dim IdsDocCliSelecionado As List(Of String) = DcIdDocHistorico.Values.Where(Function(x) x.CodEntidade = CodCli).Select(Function(x) x.ExternalIDdoc).ToList

            LstLinhas = LinhasComFaturas.FindAll(Function(x) IdsDocCliSelecionado.Contains(x.IDdoc))
        End If

        Dim LstTuplas As New List(Of Tuple(Of DateTime, LinhaAgenda))


        For Each LinhaAgenda In LstLinhas
            ' A line with no history document keeps DateTime.MinValue and sorts last.
            Dim Ordem As DateTime = DateTime.MinValue
            If DcIdDocHistorico.ContainsKey(LinhaAgenda.IDdoc) Then
                Dim Doc As DocumentoDeVenda = DcIdDocHistorico(LinhaAgenda.IDdoc)
                Ordem = Doc.CreatedOn
                ' When present, the external creation date overrides the local one for ordering.
                If Doc.CreatedOnExternal.HasValue = True Then
                    Ordem = Doc.CreatedOnExternal.Value
                End If
            End If

            LstTuplas.Add(Tuple.Create(Ordem, LinhaAgenda))
        Next

        ' The sort is newest first. OrderByDescending is stable, so two documents with the same
        ' date keep the DescricaoDocumento order set in CarregaDados.
        LstTuplas = LstTuplas.OrderByDescending(Function(x) x.Item1).ToList

        LstLinhas = LstTuplas.Select(Function(x) x.Item2).ToList

        For Each LinhaAgenda In LstLinhas
            Dim CAE As String = ""
            Dim Documento As String = ""


            If DcIdDocHistorico.ContainsKey(LinhaAgenda.IDdoc) Then
                CAE = DcIdDocHistorico(LinhaAgenda.IDdoc).CAE
                Dim Doc As DocumentoDeVenda = DcIdDocHistorico(LinhaAgenda.IDdoc)

                Documento = Doc.GetDescricaoDoc
            End If

            ' Column order must match the grid's column layout. The last value, False, starts each
            ' row unchecked.
            Dim IndexLinha As Integer = DGLinhas.Rows.Add(Documento, CAE,
                                      LinhaAgenda.NomeProd,
                                      LinhaAgenda.Descricao,
                                      LinhaAgenda.Iva,
                                      LinhaAgenda.Valor.ToString("0.00") & " " &
                                      ApplicationHelper.GetMoeda(SessionHelper.NIFEscola),
                                      False)

            Dim dgLinha As DataGridViewRow = DGLinhas.Rows(IndexLinha)
            ' DevTotalLinhas and GetLinhasSelecionadas find the line through this Tag. Rows
            ' without it are ignored.
            dgLinha.Tag = LinhaAgenda

            ' A line already used in a credit note is marked through DescrNC, which takes
            ' precedence over DescrND. Both cases set the same tooltip on three cells and the same
            ' blue text.
            If String.IsNullOrEmpty(LinhaAgenda.DescrNC) = False Then
                Dim texto As String = "Utilizado em " & LinhaAgenda.DescrNC

                dgLinha.Cells(dgtDocumento.Index).ToolTipText = texto
                dgLinha.Cells(dgtProduto.Index).ToolTipText = texto
                dgLinha.Cells(dgTDescricao.Index).ToolTipText = texto
                dgLinha.DefaultCellStyle.ForeColor = Color.CornflowerBlue
            ElseIf String.IsNullOrEmpty(LinhaAgenda.DescrND) = False Then
                Dim texto As String = "Utilizado em " & LinhaAgenda.DescrND

                dgLinha.Cells(dgtDocumento.Index).ToolTipText = texto
                dgLinha.Cells(dgtProduto.Index).ToolTipText = texto
                dgLinha.Cells(dgTDescricao.Index).ToolTipText = texto
                dgLinha.DefaultCellStyle.ForeColor = Color.CornflowerBlue
            End If


        Next

        ' Every row was just added unchecked, so this shows 0.00 followed by the currency.
        TxtTotal.Text = DevTotalLinhas.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
    End Sub

    Private Function DevTotalLinhas() As Double
        Dim TotalLinhas As Double = 0

        ' Adds Valor for every checked row that carries a LinhaAgenda. For example, checked rows
        ' of 10.50 and 4.25 plus an unchecked row of 3.00 give 14.75.
        For I As Integer = 0 To DGLinhas.Rows.Count - 1
            Dim Linha As DataGridViewRow = DGLinhas.Rows(I)
            Dim LinhaAgenda As LinhaAgenda = TryCast(Linha.Tag, LinhaAgenda)
            If LinhaAgenda Is Nothing Then Continue For

            If CBool(Linha.Cells(dgChkProcessar.Name).Value) Then
                TotalLinhas = TotalLinhas + LinhaAgenda.Valor
            End If
        Next

        Return TotalLinhas
    End Function

    Private Function GetLinhasSelecionadas() As List(Of LinhaAgenda)
        Dim Res As New List(Of LinhaAgenda)

        For I As Integer = 0 To DGLinhas.Rows.Count - 1
            Dim Linha As DataGridViewRow = DGLinhas.Rows(I)
            Dim LinhaAgenda As LinhaAgenda = TryCast(Linha.Tag, LinhaAgenda)
            If LinhaAgenda Is Nothing Then Continue For

            If CBool(Linha.Cells(dgChkProcessar.Name).Value) = True Then
                ' Returned lines are copies, so the receiver does not change the objects held in
                ' the grid rows. IDdoc and IdLinha are assigned explicitly, so each copy keeps its
                ' source document and line ids whatever Clone(False) carries over.
                Dim Copia As LinhaAgenda = LinhaAgenda.Clone(False)
                Copia.IDdoc = LinhaAgenda.IDdoc
                Copia.IdLinha = LinhaAgenda.IdLinha
                Res.Add(Copia)
            End If
        Next

        Return Res
    End Function

    Private Sub CmbClientes_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbClientes.SelectedValueChanged
        ' Only a change made by the user while the combo has focus refreshes the grid. Changes
        ' made in code, such as binding the data source or presetting CodCli, are skipped.
        If CmbClientes.Focused = False Then Exit Sub
        Preenche()
    End Sub


    Private Sub DGLinhas_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DGLinhas.CellValueChanged
        ' Header cells report row -1. Only a checkbox change recalculates the total.
        If e.RowIndex < 0 Then Exit Sub

        If e.ColumnIndex = dgChkProcessar.Index Then
            TxtTotal.Text = DevTotalLinhas.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
        End If
    End Sub

    Private Sub BtCopiar_Click(sender As Object, e As EventArgs) Handles BtCopiar.Click
        Dim LstLinhas As List(Of LinhaAgenda) = GetLinhasSelecionadas()


        If LstLinhas.Count = 0 Then
            MyMsg.W("Não indicou as linhas que pretende copiar")
            Exit Sub
        End If

        'Ir buscar todos os ids de doc selecionados para ver depois se os produtos já foram utilizados em Notas de credito ou débito

        Dim LstIdDoc As List(Of String) = LstLinhas.FindAll(Function(y) String.IsNullOrEmpty(y.IDdoc) = False).Select(Function(x) x.IDdoc).Distinct.ToList

        ' Nothing here means the check could not be made, and the copy is stopped. An empty
        ' dictionary means nothing was used before.
        Dim DcLinhasTranfem As Dictionary(Of String, List(Of LinhaPendentes)) = GetDcLinhasTranformadas(LstIdDoc)
        If DcLinhasTranfem Is Nothing Then
            MyMsg.W("Não foi possível verificar se as linhas já foram utilizadas noutro documento")
            Exit Sub
        End If

        'Retirar as linhas que já foram utilizadas
        Dim LinhasJaCopiadas As New List(Of String)
        For Each Linha In LstLinhas
            If DcLinhasTranfem.ContainsKey(Linha.IDdoc) = False Then Continue For

            Dim LinhasDoc As List(Of LinhaPendentes) = DcLinhasTranfem(Linha.IDdoc)

            ' A line counts as already used only when both Referencia and Descricao match,
            ' ignoring case, a line the service reported for the same document.
            Dim LinhaD As LinhaPendentes = LinhasDoc.Find(Function(x) x.Referencia.ToUpper = Linha.Referencia.ToUpper AndAlso x.Descricao.ToUpper = Linha.Descricao.ToUpper)
            If LinhaD IsNot Nothing Then
                Dim DescrDoc As String = Linha.DescricaoDocumento
                Dim DescrDocUtilizou As String = LinhaD.TipoDoc & " " & LinhaD.Serie & "/" & LinhaD.NumDoc

                LinhasJaCopiadas.Add("O produto " & Linha.Descricao & " do documento " & DescrDoc & " já foi utilizado no documento " & DescrDocUtilizou)
            End If
        Next

        ' A single used line blocks the whole copy. The user sees every conflict in one dialog,
        ' and nothing is sent.
        If LinhasJaCopiadas.Count > 0 Then
            Dim Av As New JAvisos

            Av.PopulateForm(LinhasJaCopiadas)
            Av.ShowDialog()
            Exit Sub
        End If

        ' The comment lines are built before Dispose, while DcIdDocHistorico is still filled. The
        ' event is raised last, with lists that are already complete.
        Dim LinhasComentarios As List(Of LinhasDocumento) = CriaLinhasComentarios(LstLinhas)
        Me.Close()
        Me.Dispose()
        RaiseEvent Seleccionu(LstLinhas, LinhasComentarios)
    End Sub

    ''' <summary>
    ''' Builds one "Ref.Doc." comment line per distinct document description, in the order the
    ''' documents first appear. For example, lines from documents A, A and B give two comment lines,
    ''' A then B. Lines whose document is not in DcIdDocHistorico add nothing.
    ''' </summary>
    Private Function CriaLinhasComentarios(Linhas As List(Of LinhaAgenda)) As List(Of LinhasDocumento)
        Dim Res As New List(Of LinhasDocumento)
        Dim LstRefs As New List(Of String)
        For Each Linha In Linhas

            Dim LinhaDoc As New LinhasDocumento
            LinhaDoc.LinhaComentario = True

            If DcIdDocHistorico.ContainsKey(Linha.IDdoc) = False Then Continue For

            Dim Ref As String = DcIdDocHistorico(Linha.IDdoc).GetDescricaoDoc
            If LstRefs.Contains(Ref) = False Then
                LstRefs.Add(Ref)
                LinhaDoc.Descricao = "Ref.Doc. " & Ref
                Res.Add(LinhaDoc)
            End If


        Next
        Return Res
    End Function

    Private Sub JEscolherLinhas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing the form by any route also disposes it.
        Me.Dispose()
    End Sub

    Private Sub DGLinhas_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGLinhas.ColumnHeaderMouseClick

        If e.ColumnIndex = dgtDocumento.Index Then

        End If
    End Sub
End Class
