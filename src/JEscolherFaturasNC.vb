' Lets the user pick pending lines from a client's invoices in a date range and passes them, with
' one reference comment line each, to whoever handles the selection event. PopulateForm fills the
' client combo and the grid from LinhasComFaturas. The refresh button reloads through a progress
' dialog that runs CarregaFaturas: it joins the service's account statement with the pending lines
' from the database, maps article references to product ids, and drops cancelled, wrong-type and
' finished documents. On copy, the selected lines are checked against the service for lines
' already used in another document, and any match blocks the selection.
Imports Gizmox.WebGUI.Forms
Imports Faturacao.API.V1
Imports Faturacao.Helpers
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.Services

Public Class JEscolherFaturasNC

    ''' <summary>
    ''' The only client offered in the combo; its Nif also filters the statement query in
    ''' CarregaFaturas.
    ''' </summary>
    Private Cli As ExternalServices.Domain.DadosCliente

    Public Event GravouDados(Msg As String, Documento As String, Total As Double)

    ''' <summary>
    ''' Documents that have pending lines, rebuilt on each load; Preenche, CriaLinhasComentarios and
    ''' BtCopiar_Click look documents up here by IDdoc.
    ''' </summary>
    Dim LinhasComFaturas As New List(Of ExternalServices.Domain.Documento)

    ''' <summary>
    ''' Raised by BtCopiar_Click only after the form has closed, with the selected lines and their
    ''' matching comment lines.
    ''' </summary>
    Public Event Seleccionu(Linhas As List(Of LinhasDocumento), LinhasComentarios As List(Of LinhasDocumento))

    ''' <summary>
    ''' Keyed by IdCabecDoc; any document whose id is a key here is removed from LinhasComFaturas.
    ''' </summary>
    Dim DcIdDocsEstado As New Dictionary(Of String, EstadoDocumento)

    ''' <summary>
    ''' Variável que é usada para colocar o erro que ocorra na Barra de Progresso
    ''' Pode ser usada para mostrar mais tarde se algo correu mal
    ''' </summary>
    ''' <remarks></remarks>
    Dim _ErroBarraProgresso As String = ""

    ' indica que quero abrir o utente para inserir
    ' suposto ter passado o codigo utente por parametro tmb
    Public CodCli As String = Nothing

    ''' <summary>
    ''' Cli must be set before PreencheComboClientes reads it, and CodCli must be assigned before
    ''' this call to lock the combo.
    ''' </summary>
    Public Sub PopulateForm(ByVal Cliente As DadosCliente)
        DpDataInicio.Value = Date.Today
        DpDataFim.Value = Date.Today

        Cli = Cliente
        AlteraNomesControlos()
        PreencheComboClientes()
        If CodCli IsNot Nothing Then '<----------- INDICAR O UTENTE
            CmbClientes.SelectedValue = CodCli
            CmbClientes.Enabled = False
        End If
        ' Called directly because the combo handler ignores changes made while the combo is not
        ' focused; LinhasComFaturas is still empty here, so the grid stays empty until a refresh.
        Preenche()
    End Sub

    Private Sub AlteraNomesControlos()
        lblCli.Text = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
    End Sub

    Private Sub PreencheComboClientes()
        Dim Dt As New DataTable
        Dt.Columns.Add("ID", GetType(String))
        Dt.Columns.Add("Descricao", GetType(String))
        Dt.AcceptChanges()
        ' The table has a single row, so the combo value is always Cli's NIF, which Preenche uses
        ' as its filter.
        Dt.Rows.Add(Cli.Nif, Cli.Nome)
        CmbClientes.DataSource = Dt
        CmbClientes.DisplayMember = "Descricao"
        CmbClientes.ValueMember = "ID"

    End Sub

    Private Sub CallProgressBarCarregarDados()

        ' The background work reads these fields rather than the pickers, and
        ' BtAtualizarPesquisa_Click compares against them to decide whether to reload.
        _DataInicio = DpDataInicio.Value
        _DataFim = DpDataFim.Value

        ' Inicializar FRMProgressBar()
        Dim pbar1 As TaskBarEx.FrmProgressBar = New TaskBarEx.FrmProgressBar(Guid.NewGuid().ToString(), "A processar")
        ' Iniciar a Run() com as respectivas Funções 
        pbar1.Run(Sub() ExecutarCarregarDados(pbar1),
                  Sub() ConcluiuCarregarDados())
        ' Run receives the load work and the completion callback; ExecutarCarregarDados reports
        ' progress through pbar1.
        pbar1.ShowDialog()


    End Sub

    ''' <summary>
    ''' Last loaded range; both start at Date's default value, so the first refresh with real dates
    ''' always reloads.
    ''' </summary>
    Private _DataInicio As Date
    Private _DataFim As Date


    ''' <summary>
    ''' Preencher a barra de progresso 
    ''' </summary>
    ''' <param name="pbar">Objeto que retorna o resultado da indicação de progresso</param>
    ''' <remarks></remarks>
    Private Sub ExecutarCarregarDados(ByVal pbar As TaskBarEx.FrmProgressBar)

        ' Cleared so that ConcluiuCarregarDados reports only this run's failure.
        _ErroBarraProgresso = ""


        ' Two steps: 1 before the load, and 2 in Finally, so the bar reaches its end even when the
        ' load throws.
        Dim TotalBar As Integer = 2
        pbar.SetMinMaxProgressBar(0, TotalBar)

        pbar.ReportProgress(1)

        Try
            CarregaFaturas()
        Catch ex As Exception
            ' The exception is kept as text instead of being propagated; ConcluiuCarregarDados
            ' shows it.
            _ErroBarraProgresso = ex.ToString
        Finally
            pbar.ReportProgress(TotalBar)
        End Try
    End Sub

    ''' <summary>
    ''' Se aconteceu algum erro então informa
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ConcluiuCarregarDados()
        ' The grid is refilled even after an error; if the failure came from
        ' GetDocsAnuladosOuTerminados, the list was cleared and the grid ends up empty.
        If _ErroBarraProgresso <> "" Then
            Dim frm As New JAvisos
            frm.PopulateForm(New List(Of String)({_ErroBarraProgresso}))
            frm.ShowDialog()
        End If
        Preenche()
    End Sub

    Private Sub CarregaFaturas()

        ' ir buscar as faturas ao datamart

        Dim Cnn = ApplicationHelper.GetCnnStrIdent
        Dim Ws = New Faturacao.API.V1.AcessoAoServico(Cnn)
        Dim AP = Ws.Get(1)

        Dim Srv = New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(AP)

        Dim TotalPagina As String = ""

        ' The accepted types, invoice-receipt and invoice, are applied later by the RemoveAll
        ' filter.
        Dim ListaTiposDocs = AP.GetTiposDocs(New List(Of TipoDoc)({TipoDoc.Fatura_Recibo, TipoDoc.Fatura}))

        Dim Fat1 As List(Of ExtratoDocumentosContaCorrente) = Srv.GetExtratoDocumentosContaCorrente(Cli.Nif, _DataInicio, _DataFim, TotalPagina, True, False)

        ' para cada (fatura ao datamart) , verifica se tem linhas pendentes de uma fatura
        Dim FServ As New FaturacaoService
        ' IdDoc maps to that document's pending lines for the range; statement documents missing
        ' from it are skipped below.
        Dim Dc_IdDoc_Linhas As Dictionary(Of String, List(Of LinhaPendentes)) = FServ.GetDcIdDocLinhasDocumento(_DataInicio, _DataFim, Cnn)

        Dim ArtigosSrv = New ArtigosServicos(Cnn)
        Dim DcArtigosRef = ArtigosSrv.GetDcArtigosReferencia(False)

        ' Upper-case copy for case-insensitive reference lookup; two references differing only in
        ' case would make Add throw.
        Dim DcArtigosRefMaiusculas As New Dictionary(Of String, Integer)
        For Each Ref In DcArtigosRef.Keys
            DcArtigosRefMaiusculas.Add(Ref.ToUpper, DcArtigosRef(Ref).Id)
        Next

        LinhasComFaturas = New List(Of ExternalServices.Domain.Documento)

        For Each Faturas In Fat1
            ' Se o documento não tiver linhas 
            ' ignorar documento
            If Not Dc_IdDoc_Linhas.ContainsKey(Faturas.IdDoc) Then
                Continue For
            End If
            ' tem linhas pendentes
            ' criar objeto documento
            Dim LinhasPendentes As List(Of LinhaPendentes) = Dc_IdDoc_Linhas.Item(Faturas.IdDoc)

            Dim LinhasDoc As New List(Of ExternalServices.Domain.LinhasDocumento)

            ' Each pending line becomes a document line with VAT included, rate 0 and quantity 1;
            ' for example, a TotalLinha of 12.5 gives PrSD, Valor and RefLinhaAgenda.Valor all
            ' equal to 12.5.
            For Each LP In LinhasPendentes
                Dim LinhaDoc As New Domain.LinhasDocumento
                LinhaDoc.Descricao = LP.Descricao
                LinhaDoc.IDDoc = LP.IdDoc
                LinhaDoc.IvaIncluido = True
                LinhaDoc.PrSD = LP.TotalLinha
                LinhaDoc.Quantidade = 1
                LinhaDoc.Referencia = LP.Referencia
                LinhaDoc.Iva = 0
                LinhaDoc.Valor = LinhaDoc.PrSD
                LinhaDoc.RefLinhaAgenda = New LinhaAgenda
                LinhaDoc.RefLinhaAgenda.Valor = LinhaDoc.Valor
                ' A trimmed, upper-cased match sets IdProduto; without a match IdProduto keeps its
                ' default.
                If DcArtigosRefMaiusculas.ContainsKey(LinhaDoc.Referencia.Trim.ToUpper) Then
                    LinhaDoc.RefLinhaAgenda.IdProduto = DcArtigosRefMaiusculas.Item(LinhaDoc.Referencia.Trim.ToUpper)
                End If
                LinhasDoc.Add(LinhaDoc)
            Next

            ' The client comes from the statement row, not from Cli; Preenche filters on this Nif.
            Dim Cliente As New ExternalServices.Domain.DadosCliente
            Cliente.Nif = Faturas.Nif
            Cliente.Nome = Faturas.NomeCliente

            Dim DOc As New ExternalServices.Domain.Documento(Cliente, LinhasDoc)
            DOc.IDdoc = Faturas.IdDoc
            DOc.TipoDocumento = Faturas.TipoDoc
            DOc.Serie = Faturas.Serie
            DOc.Numero = Faturas.Numero
            DOc.Anulado = Faturas.Anulado
            DOc.TotalDocumento = Faturas.Total
            LinhasComFaturas.Add(DOc)
        Next
        ' Sumir com Documentos Anulados ou terminados
        Call GetDocsAnuladosOuTerminados(LinhasComFaturas)


        ' Removes a document when it is cancelled, when its type is not in ListaTiposDocs, or when
        ' its id has a state entry; for example, a non-cancelled Fatura with an entry in
        ' DcIdDocsEstado is removed.
        LinhasComFaturas.RemoveAll(Function(x) Not (Not x.Anulado AndAlso ListaTiposDocs.Contains(x.TipoDocumento)) OrElse DcIdDocsEstado.ContainsKey(x.IDdoc))

    End Sub

    ''' <summary>
    ''' Builds DcIdDocsEstado from the service. For a list, it sends distinct non-empty ids in the
    ''' lists returned by Utils.GetSplittedList with 1000, one call each. For Nothing, it asks the
    ''' V2 service without ids. CarregaFaturas always passes a list.
    ''' </summary>
    Private Sub GetDocsAnuladosOuTerminados(linhas As List(Of Documento))

        Dim Msg = ""

        ' confirmar se documento está anulado ou terminado
        Dim Cnn = ApplicationHelper.GetCnnStrIdent
        Dim Ws = New Faturacao.API.V1.AcessoAoServico(Cnn)
        Dim AP = Ws.Get(1)

        Dim LtEstadosDocs As New List(Of EstadoDocumento)


        If linhas IsNot Nothing Then
            Dim LstIdsDoc = linhas _
                   .FindAll(Function(x) Not String.IsNullOrEmpty(x.IDdoc)) _
                   .Select(Function(x) x.IDdoc) _
                   .Distinct _
                   .ToList

            If LstIdsDoc.Count > 0 Then
                Dim Srv = New WsFaturacaoDocumentosV3(AP)
                Dim LstSLit = Utils.GetSplittedList(LstIdsDoc, 1000)

                For Each Lst In LstSLit
                    LtEstadosDocs.AddRange(Srv.GetDocsAnuladosOuTerminados(Lst, Msg))
                    ' A non-empty service message clears the caller's list and throws;
                    ' ExecutarCarregarDados catches it and shows the text.
                    If Msg <> "" Then
                        linhas.Clear()
                        Throw New Exception(Msg)
                    End If
                Next

            End If
        Else

            Dim Srv = New WsFaturacaoDocumentosV2(AP)
            LtEstadosDocs = Srv.GetDocsAnuladosOuTerminados(Msg)

        End If

        ' Rebuilt on every call; when an IdCabecDoc repeats, the first state returned is kept.
        DcIdDocsEstado = New Dictionary(Of String, EstadoDocumento)

        For Each ED In LtEstadosDocs
            If Not DcIdDocsEstado.ContainsKey(ED.IdCabecDoc) Then
                DcIdDocsEstado.Add(ED.IdCabecDoc, ED)
            End If
        Next

    End Sub


    ''' <summary>
    ''' An empty or Nothing NIF shows every document, since Nothing compares equal to "" in VB. Each
    ''' line becomes a row tagged with its LinhasDocumento and starts unchecked, so the total shows
    ''' 0.00 after a refill.
    ''' </summary>
    Private Sub Preenche()


        Dim NIF As String = CmbClientes.SelectedValue
        TxtNIF.Text = NIF
        Dim FatNif = LinhasComFaturas
        If NIF <> "" Then
            FatNif = LinhasComFaturas.FindAll(Function(x) x.Cliente.Nif = NIF)
        End If

        DGLinhas.Rows.Clear()

        For Each Doc In FatNif
            Dim TipoNumeroSerie As String = Doc.TipoDocumento & " " & Doc.Serie & "/" & Doc.Numero
            For Each L In Doc.LinhasDoc
                ' Columns: type, series and number label; description; empty cell; VAT; value with
                ' two decimals and currency; processing checkbox.
                Dim nr = DGLinhas.Rows.Add(TipoNumeroSerie, L.Descricao, "", L.Iva, (L.Valor).ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola), False)
                DGLinhas.Rows(nr).Tag = L
            Next
        Next


        TxtTotal.Text = DevTotalLinhas.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
    End Sub

    ''' <summary>
    ''' Sums Valor over checked rows that carry a LinhasDocumento tag; for example, checked rows of
    ''' 10.00 and 2.50 give 12.50.
    ''' </summary>
    Private Function DevTotalLinhas() As Double
        DevTotalLinhas = 0
        For I = 0 To DGLinhas.Rows.Count - 1
            Dim Row As DataGridViewRow = DGLinhas.Rows(I)
            Dim Lin = TryCast(Row.Tag, LinhasDocumento)
            If Lin Is Nothing Then Continue For
            If Row.Cells(dgChkProcessar.Name).Value Then
                DevTotalLinhas += Lin.Valor
            End If
        Next
    End Function

    ''' <summary>
    ''' Same row filter as DevTotalLinhas; returns the tagged line objects in grid order.
    ''' </summary>
    Private Function GetLinhasSelecionadas() As List(Of LinhasDocumento)

        GetLinhasSelecionadas = New List(Of LinhasDocumento)
        For I = 0 To DGLinhas.Rows.Count - 1
            Dim Row As DataGridViewRow = DGLinhas.Rows(I)
            Dim Lin = TryCast(Row.Tag, LinhasDocumento)
            If Lin Is Nothing Then Continue For
            If Row.Cells(dgChkProcessar.Name).Value Then
                GetLinhasSelecionadas.Add(Lin)
            End If
        Next

    End Function

    Private Sub CmbClientes_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbClientes.SelectedValueChanged
        ' Only user changes refresh the grid; programmatic changes, such as the one in
        ' PopulateForm, are ignored.
        If Not CmbClientes.Focused Then Exit Sub
        Preenche()
    End Sub

    Private Sub DGLinhas_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DGLinhas.CellValueChanged

        Dim Dg As DataGridView = sender
        Dim C = TryCast(Dg.Columns(e.ColumnIndex), DataGridViewCheckBoxColumn)
        ' Only checkbox cells in data rows are handled, and only the dgChkProcessar column
        ' recalculates the total.
        If C IsNot Nothing AndAlso e.RowIndex >= 0 Then
            ' é checkbox
            Dim Row = DGLinhas.CurrentRow
            Select Case e.ColumnIndex
                Case dgChkProcessar.Index ' selecionar 
                    TxtTotal.Text = DevTotalLinhas.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Returns an empty dictionary when no ids remain, Nothing when the response or its data is
    ''' missing, or otherwise the returned lines grouped by IdDoc. BtCopiar_Click treats Nothing as
    ''' "could not verify" and an empty dictionary as "nothing reused".
    ''' </summary>
    Private Function GetDcLinhasTranformadas(ByVal LstIdsDoc As List(Of String)) As Dictionary(Of String, List(Of LinhaPendentes))

        ' Se o nr . de linhas a transformar for Zero, Tratar Dic de devolver Dic Vazio
        Dim Msg As String = ""

        LstIdsDoc = LstIdsDoc _
                   .FindAll(Function(y) Not String.IsNullOrEmpty(y)) _
                   .Select(Function(x) x) _
                   .Distinct _
                   .ToList


        Dim NewDic As New Dictionary(Of String, List(Of LinhaPendentes))

        If LstIdsDoc.Count = 0 Then
            Return NewDic
        Else
            ' fazer a verificação

            Dim Cnn = ApplicationHelper.GetCnnStrIdent
            Dim Ws = New Faturacao.API.V1.AcessoAoServico(Cnn)
            Dim AP = Ws.Get(1)

            Dim Srv2 = New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV3(AP)

            Dim RespLins As APIResponse(Of List(Of LinhaPendentes)) = Srv2.GetLinhasForamTranformadas(LstIdsDoc)

            ' Verificar se linhas a transformar foram por alguma razão transformadas manualmente 
            If RespLins Is Nothing OrElse RespLins.Dados Is Nothing Then
                Return Nothing
            End If

            For Each LP In RespLins.Dados
                If Not NewDic.ContainsKey(LP.IdDoc) Then
                    NewDic.Add(LP.IdDoc, New List(Of LinhaPendentes))
                End If
                NewDic(LP.IdDoc).Add(LP)
            Next
            Return NewDic

        End If



    End Function

    ''' <summary>
    ''' Needs at least one selected line. If any selected line was already used elsewhere, the
    ''' warnings are shown and the form stays open; otherwise the selection is sent out.
    ''' </summary>
    Private Sub BtCopiar_Click(sender As Object, e As EventArgs) Handles BtCopiar.Click

        Dim Linhas As List(Of LinhasDocumento) = GetLinhasSelecionadas()

        If Linhas.Count = 0 Then
            MyMsg.W("Não indicou as linhas que pretende copiar")
            Exit Sub
        End If

        Dim LstID = Linhas.FindAll(Function(x) Not String.IsNullOrEmpty(x.IDDoc)).Select(Function(x) x.IDDoc).Distinct.ToList
        Dim DicIdDocNewLinhas As Dictionary(Of String, List(Of LinhaPendentes)) = GetDcLinhasTranformadas(LstID)
        If DicIdDocNewLinhas Is Nothing Then
            MyMsg.W("Não foi possível verificar se as linhas já foram utilizadas noutro documento")
            Exit Sub
        End If

        Dim LstAvisos As New List(Of String)

        For Each L In Linhas

            If Not DicIdDocNewLinhas.ContainsKey(L.IDDoc) Then
                Continue For
            End If

            Dim ListPend As List(Of LinhaPendentes) = DicIdDocNewLinhas.Item(L.IDDoc)

            ' Matches on the same IdDoc plus case-insensitive reference and description; a
            ' selected "ABC"/"Aula" matches a returned "abc"/"AULA".
            Dim MatchL As LinhaPendentes = ListPend.Find(Function(x) x.Referencia.ToUpper = L.Referencia.ToUpper AndAlso x.Descricao.ToUpper = L.Descricao.ToUpper)
            If MatchL IsNot Nothing Then
                Dim DocMatching = LinhasComFaturas.Find(Function(x) x.IDdoc = L.IDDoc)
                Dim TDoc = If(DocMatching IsNot Nothing, DocMatching.TipoDocumento & " " & DocMatching.Serie & "/" & DocMatching.Numero, "")
                Dim TDocMatch As String = MatchL.TipoDoc & " " & MatchL.Serie & "/" & MatchL.NumDoc

                LstAvisos.Add("O produto " & L.Descricao & " do documento " & TDoc & " já foi utilizado no documento " & TDocMatch)
            End If


        Next

        If LstAvisos.Count > 0 Then
            Dim Aviso As New JAvisos
            Aviso.PopulateForm(LstAvisos)
            Aviso.ShowDialog()
        Else
            ' Comment lines are built before Close and Dispose, and the event is raised only after
            ' the form has closed.
            Dim LinhasComentario = CriaLinhasComentarios(Linhas)
            Close()
            Dispose()

            RaiseEvent Seleccionu(Linhas, LinhasComentario)
        End If


    End Sub

    ''' <summary>
    ''' One zero-value comment line, "Ref.Doc. " plus type, series and number, per selected line
    ''' whose document is still in LinhasComFaturas. Two lines from the same document give two
    ''' identical comment lines.
    ''' </summary>
    Private Function CriaLinhasComentarios(Linhas As List(Of LinhasDocumento)) As List(Of LinhasDocumento)

        CriaLinhasComentarios = New List(Of LinhasDocumento)

        For Each Linha In Linhas
            Dim LinhaComentarios = New LinhasDocumento
            LinhaComentarios.LinhaComentario = True
            LinhaComentarios.RefLinhaAgenda = New LinhaAgenda With {
                    .Valor = 0
                }

            Dim IddocX = Linha.IDDoc
            Dim DocMacth = LinhasComFaturas.Find(Function(x) x.IDdoc = IddocX)

            If DocMacth Is Nothing Then
                Continue For
            End If

            Dim TipoNumeroSerie As String = DocMacth.TipoDocumento & " " & DocMacth.Serie & "/" & DocMacth.Numero
            LinhaComentarios.Descricao = "Ref.Doc. " & TipoNumeroSerie


            CriaLinhasComentarios.Add(LinhaComentarios)

        Next
    End Function

    Private Sub JEscolherFaturasNC_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Every close disposes the form, including the Close in BtCopiar_Click.
        Me.Dispose()
    End Sub

    Private Sub BtAtualizarPesquisa_Click(sender As Object, e As EventArgs) Handles BtAtualizarPesquisa.Click
        ' Reloads only when a picker date differs from the last loaded range; clicking again with
        ' the same range does nothing.
        If _DataInicio <> DpDataInicio.Value.Date OrElse _DataFim <> DpDataFim.Value.Date Then
            CallProgressBarCarregarDados()
        End If

    End Sub

End Class
