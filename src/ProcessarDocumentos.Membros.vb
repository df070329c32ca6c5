' Members of ProcessarDocumentos that the screen calls and that were missing from src: permissions
' (ISecure), assigning NIFs to agendas, filling the grid of agenda lines to invoice, and the handlers
' of the buttons, filters and grid (process, credit notes, annulments, warnings, created documents,
' repair, Excel).
Imports MilaLia.Core
Imports Gizmox.WebGUI.Forms
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Models.Documentos
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.Services

Partial Public Class ProcessarDocumentos

    Partial Public Class InfoProcessar
        ''' <summary>
        ''' Process number of the row's student.
        ''' </summary>
        Public Property NumProcesso As Int32
    End Class

#Region "Permissões e dados"

    ''' <summary>
    ''' Processing (issuing invoices) needs the issue-invoices permission when permissions are set up.
    ''' Inovar users, user 5, administrators and services always can.
    ''' </summary>
    Public Sub ConfiguraPermissoes() Implements ISecure.ConfiguraPermissoes
        ' Inovar users and user 5 get the button shown at once, and the permission lookup below is
        ' skipped for them.
        Dim IdUtil As Integer = SessionHelper.PKUtilizador
        If SessionHelper.TipoUtilizadorInovar OrElse IdUtil = 5 Then
            btProcessar.Visible = True
            Exit Sub
        End If

        ' With no permissions set up, the button stays as in the designer.
        If Not ApplicationHelper.TemPermissoesConfiguradas Then Exit Sub

        Dim Serv As New PermissoesService(ApplicationHelper.GetCnnStrIdent(), ApplicationHelper.CnnUtilizadores)
        Dim PermissoesUtilizador As FuncionarioPermissoes = Serv.GetFuncionarioConfiguracoes(IdUtil)
        ' PodeEmitir is True only when an EmitirFa entry exists and its Permite is set; a user
        ' with no such entry counts as not allowed.
        Dim Permissao As PermissaoFuncionario = PermissoesUtilizador.Permissoes.FirstOrDefault(Function(x) x.Funcionalidade = TipoFuncionalidade.EmitirFa)
        Dim PodeEmitir As Boolean = Permissao IsNot Nothing AndAlso Permissao.Permite

        ' This line can also hide the button. Administrators and services see it even without the
        ' permission, while for everyone else it follows PodeEmitir.
        btProcessar.Visible = PodeEmitir OrElse SessionHelper.TipoUtilizadorProgramaAdministrador OrElse SessionHelper.TipoUtilizadorServicos
    End Sub

    ''' <summary>
    ''' Before listing, gives agendas without a NIF the NIF (or the process number, in schools that
    ''' use it as client code) that the student has in the school's record.
    ''' </summary>
    Private Sub VerAtribNifs()
        Dim AlServ As New Services.AlunosService
        ' A failure is only shown as a warning and is not rethrown, so the listing goes on with
        ' the agendas that are still without a NIF.
        Try
            AlServ.AtribuiNifsAlunosAgendas(CnnIdent, _NIFEscola)
        Catch ex As Exception
            MyMsg.W("Não foi possivel atribuir os NIFs às agendas. Causa: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Whether the line is paid by direct debit: a document already issued paid by DD or, not yet
    ''' issued, the payer (guardian or agenda NIF) has an active mandate.
    ''' </summary>
    Private Function LinhaDebitoDireto(ByVal Linha As LinhaAgenda, ByVal AgendaLinha As Agenda) As Boolean
        ' A line that is already issued is judged only by whether its document id is in _hDocDD;
        ' the guardian and mandate checks below apply only to lines not yet issued.
        If Not String.IsNullOrEmpty(Linha.IDdoc) Then Return _hDocDD.Contains(Linha.IDdoc)
        ' A known guardian decides the answer. PagtmoDD set to False gives False; True or no value
        ' means the guardian's NIF must be a key of DcMandatosAtivos, with a Nothing NIF looked up
        ' as "".
        If Linha.IdResponsavel > 0 AndAlso DcResponsaveis.ContainsKey(Linha.IdResponsavel) Then
            Dim Resp As Responsavel = DcResponsaveis(Linha.IdResponsavel)
            If Resp.PagtmoDD.HasValue AndAlso Not Resp.PagtmoDD.Value Then Return False
            Return DcMandatosAtivos.ContainsKey(If(Resp.Nif, ""))
        End If
        ' With no known guardian, the agenda's NIF is checked instead, and a Nothing agenda gives
        ' False.
        Return AgendaLinha IsNot Nothing AndAlso DcMandatosAtivos.ContainsKey(If(AgendaLinha.NIF, ""))
    End Function

    ''' <summary>
    ''' Fills the grid with the loaded period's agenda lines that pass the filters (product, plan,
    ''' year, class, process number, processed, direct debits).
    ''' </summary>
    Private Sub PreencheLista()
        DGDocumentosProcessar.Rows.Clear()
        LinhasAgendaProcessar.Clear()
        ' LinhasAgendaProcessar, _DcLinhasAgendas and _DcAgendaAluno are rebuilt from the same
        ' lines the grid shows. An early exit leaves them empty.
        _DcLinhasAgendas = New Dictionary(Of Integer, List(Of LinhaAgenda))
        _DcAgendaAluno = New Dictionary(Of Integer, DadosAluno)
        If DcAlunos Is Nothing OrElse ListaAgendas Is Nothing Then Exit Sub

        ' An empty combo selection becomes -1 (or "-1") and means no filter. Products and plans
        ' only filter when the id is above 0, and year and class only when the value is not "-1".
        Dim IdProduto As Integer = If(CmbProduto.SelectedItem Is Nothing, -1, CInt(CmbProduto.SelectedValue))
        Dim IdPlano As Integer = If(CmbPlano.SelectedItem Is Nothing, -1, CInt(CmbPlano.SelectedValue))
        Dim Ano As String = If(CmbAno.SelectedItem Is Nothing, "-1", CStr(CmbAno.SelectedValue))
        Dim Turma As String = If(CmbTurma.SelectedItem Is Nothing, "-1", CStr(CmbTurma.SelectedValue))
        Dim NumProc As Integer = 0
        ' Text that is not numeric, or is empty, gives 0, and 0 turns off the process-number
        ' filter.
        If IsNumeric(TxtProcesso.Text) Then NumProc = CInt(TxtProcesso.Text)
        ' When RdProcSim is not ticked, lines already linked to a document (IDdoc set) are hidden.
        Dim MostrarProcessados As Boolean = RdProcSim.Checked

        Dim Lista As New List(Of InfoProcessar)
        For Each AgendaInfo As Agenda In ListaAgendas
            ' Agendas whose student is not loaded, or that have no lines in _DcIdAgendaLinhas, are
            ' skipped without any message.
            If Not DcAlunos.ContainsKey(AgendaInfo.IdAluno) Then Continue For
            If Not _DcIdAgendaLinhas.ContainsKey(AgendaInfo.ID) Then Continue For
            Dim Aluno As DadosAluno = DcAlunos(AgendaInfo.IdAluno)
            If Ano <> "-1" AndAlso Aluno.AnoEscolar <> Ano Then Continue For
            If Turma <> "-1" AndAlso Aluno.Turma <> Turma Then Continue For
            If NumProc > 0 AndAlso Aluno.NumProcesso <> NumProc Then Continue For

            For Each Linha As LinhaAgenda In _DcIdAgendaLinhas(AgendaInfo.ID)
                Dim Data As Date = Linha.DataFaturacaoEsperada.Date
                ' The period check compares dates only and includes both ends. With a period from
                ' day 1 to day 31, a line expected on day 31 is listed, but one on the next
                ' month's first day is not.
                If Data < DpDataInicio.Value.Date OrElse Data > DpDataFim.Value.Date Then Continue For
                If IdProduto > 0 AndAlso Linha.IdProduto <> IdProduto Then Continue For
                If IdPlano > 0 AndAlso Linha.IdPlano <> IdPlano Then Continue For
                If Not MostrarProcessados AndAlso Not String.IsNullOrEmpty(Linha.IDdoc) Then Continue For

                ' DD is worked out once per line and used both for the two direct-debit filters
                ' and for the grid's "Sim" column.
                Dim DD As Boolean = LinhaDebitoDireto(Linha, AgendaInfo)
                If chkApenasDD.Checked AndAlso Not DD Then Continue For
                If chkExcluirDD.Checked AndAlso DD Then Continue For

                Dim NomeResp As String = ""
                If Linha.IdResponsavel > 0 AndAlso DcResponsaveis.ContainsKey(Linha.IdResponsavel) Then NomeResp = DcResponsaveis(Linha.IdResponsavel).Nome

                ' One InfoProcessar is created per line that passes the filters; it carries the
                ' values the grid shows and the sort keys used below.
                Lista.Add(New InfoProcessar(Aluno.NumProcesso, Aluno.Nome, Aluno.AnoEscolar & " " & Aluno.Turma, NomeResp, If(DD, "Sim", ""),
                                            Linha.PrSD, Linha.Valor, Linha.Desconto, Aluno.IdAluno, AgendaInfo.ID, Linha))

                ' The lines are grouped by agenda and the student is remembered once per agenda,
                ' in the order the agendas and their lines are visited.
                If Not _DcLinhasAgendas.ContainsKey(AgendaInfo.ID) Then _DcLinhasAgendas.Add(AgendaInfo.ID, New List(Of LinhaAgenda))
                _DcLinhasAgendas(AgendaInfo.ID).Add(Linha)
                If Not _DcAgendaAluno.ContainsKey(AgendaInfo.ID) Then _DcAgendaAluno.Add(AgendaInfo.ID, Aluno)
                LinhasAgendaProcessar.Add(Linha)
            Next
        Next

        ' The grid follows this order rather than the agenda order: by process number then
        ' expected date, or by expected date then student name.
        If chkOrdenarPorNumProc.Checked Then
            Lista = Lista.OrderBy(Function(x) x.NumProcesso).ThenBy(Function(x) x.Linha.DataFaturacaoEsperada).ToList
        Else
            Lista = Lista.OrderBy(Function(x) x.Linha.DataFaturacaoEsperada).ThenBy(Function(x) x.NomeAluno).ToList
        End If

        dgImgEditar.Image = StylerInit.ImgEditCellDG
        For Each Info As InfoProcessar In Lista
            Dim Linha As LinhaAgenda = Info.Linha
            ' Rows.Add fills the cells in the grid's column order, so the values must stay in that
            ' order. Dates are shown as dd-MM-yyyy, amounts with two decimals, and the last False
            ' is the unticked Processar box.
            Dim Idx As Integer = DGDocumentosProcessar.Rows.Add(Linha.DataFaturacaoEsperada.ToString("dd-MM-yyyy"), Linha.NomeProd,
                                                                 Info.ValorInicial.ToString("0.00"), Info.Desconto.ToString("0.00"), Info.ValorFinal.ToString("0.00"),
                                                                 Linha.Iva, Info.NumProcesso & " - " & Info.NomeAluno, Info.AnoTurma, Info.NomeResp,
                                                                 Info.DebitoDireto, Linha.DescricaoDocumento, False)
            Dim Row As DataGridViewRow = DGDocumentosProcessar.Rows(Idx)
            ' The Tag holds the student id and the LinhaAgenda. The totals, the cell click and the
            ' processing handlers all read the row's line back from it.
            Row.Tag = New InfoLinhaAgenda(Info.IdAluno, Linha)
            Row.Cells(dgtAluno.Index).ToolTipText = Info.NomeAluno
            ' Lines with a document creation order and no answer (see Reparar).
            If String.IsNullOrEmpty(Linha.IDdoc) AndAlso Not String.IsNullOrEmpty(Linha.LinhaGuid) Then
                Row.DefaultCellStyle.BackColor = System.Drawing.Color.LightCoral
            End If
        Next

        ' Every new row starts unticked, so the select-all box is cleared and the totals are
        ' recomputed to match.
        ChkSelTodos.Checked = False
        AtualizaTotais()
    End Sub

    ''' <summary>
    ''' Grid totals: records, ticked lines and their values (without and with discount).
    ''' </summary>
    Private Sub AtualizaTotais()
        ' Only ticked rows count toward the amounts, while TxtTotalRegistos counts every row. For
        ' example, two ticked lines with PrSD 30 and 20 and Valor 27 and 20 show 50.00 and 47.00,
        ' each followed by the school's currency text.
        Dim Selecionadas As List(Of InfoLinhaAgenda) = GetAgendasSelecionadas()
        Dim Moeda As String = ApplicationHelper.GetMoeda(_NIFEscola)
        TxtTotalRegistos.Text = DGDocumentosProcessar.Rows.Count.ToString
        TxtNumeroProcessar.Text = Selecionadas.Count.ToString
        TxtPreco.Text = Selecionadas.Sum(Function(x) x.LinhaAgenda.PrSD).ToString("0.00") & " " & Moeda
        TxtPrecoFinal.Text = Selecionadas.Sum(Function(x) x.LinhaAgenda.Valor).ToString("0.00") & " " & Moeda
    End Sub

    ''' <summary>
    ''' Reloads the period's data and the combos (in PopulateForm's order) and lists again.
    ''' </summary>
    Private Sub RecarregaLista()
        ' Before the first load (DcAlunos is Nothing) nothing is reloaded.
        If DcAlunos Is Nothing Then Exit Sub
        CarregaDados()
        PreencheComboAnos()
        ' Classes depend on the year that was just refilled, and PreencheLista comes last so that
        ' it reads the refreshed combos.
        PreencheComboTurmas(CmbAno.SelectedValue)
        PreencheComboPlanos()
        PreencheComboProdutos()
        PreencheLista()
    End Sub

    Private Function GetLinhasSelecionadas() As List(Of LinhaAgenda)
        Return GetAgendasSelecionadas().Select(Function(x) x.LinhaAgenda).ToList
    End Function

#End Region

#Region "Eventos"

    Private Sub ProcessarDocumentos_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Default period: the current month (only before any data is loaded).
        If _DataInicial = Date.MinValue Then
            Dim Hoje As Date = Date.Today
            DpDataInicio.Value = New Date(Hoje.Year, Hoje.Month, 1)
            DpDataFim.Value = New Date(Hoje.Year, Hoje.Month, 1).AddMonths(1).AddDays(-1)
        End If
        ' The panel shows whenever the shared flag says documents are being generated.
        PnlProcessamento.Visible = ApplicationHelper.EstaAGerarDocumentoAgenda
    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click
        ' "Em Processamento ...": click to refresh the state.
        PnlProcessamento.Visible = ApplicationHelper.EstaAGerarDocumentoAgenda
        ' The list is only reloaded once the flag shows that processing has finished.
        If Not PnlProcessamento.Visible Then RecarregaLista()
    End Sub

    Private Sub BtAtualizarPesquisa_Click(sender As Object, e As EventArgs) Handles BtAtualizarPesquisa.Click
        ' Equal start and end dates are accepted; only an end date before the start date is
        ' refused.
        If DpDataFim.Value.Date < DpDataInicio.Value.Date Then
            MyMsg.W("A data fim deve ser superior ou igual à data início")
            Exit Sub
        End If
        RecarregaLista()
        PnlProcessamento.Visible = ApplicationHelper.EstaAGerarDocumentoAgenda
    End Sub

    Private Sub CmbAno_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbAno.SelectedValueChanged
        ' The Focused check means only a change made by the user refills the classes. Changes made
        ' while RecarregaLista fills the combos are ignored, because RecarregaLista refills the
        ' classes itself.
        If Not CmbAno.Focused OrElse DcAlunos Is Nothing Then Exit Sub
        PreencheComboTurmas(CmbAno.SelectedValue)
    End Sub

    Private Sub CmbPlano_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbPlano.SelectedValueChanged
        ' The same rule applies here: products are only refilled when the user changes the plan.
        If Not CmbPlano.Focused OrElse DcProdutos Is Nothing Then Exit Sub
        PreencheComboProdutos()
    End Sub

    Private Sub TxtProcesso_EnterKeyDown(objSender As Object, objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles TxtProcesso.EnterKeyDown
        PreencheLista()
    End Sub

    Private Sub TxtProcesso_TextChanged(sender As Object, e As EventArgs) Handles TxtProcesso.TextChanged
        ' With the process number cleared, the list of all students comes back.
        If TxtProcesso.Focused AndAlso String.IsNullOrWhiteSpace(TxtProcesso.Text) Then PreencheLista()
    End Sub

    Private Sub BtProcesso_Click(sender As Object, e As EventArgs) Handles BtProcesso.Click
        If DcAlunos Is Nothing Then Exit Sub
        Dim Frm As New JListaAlunos
        ' The chosen student comes back through the Seleccionou event, which calls EscolheuAluno.
        AddHandler Frm.Seleccionou, AddressOf EscolheuAluno
        Frm.PopulateForm(DcAlunos)
        Frm.ShowDialog()
    End Sub

    Private Sub EscolheuAluno(ByVal Aluno As DadosAluno)
        If Aluno Is Nothing Then Exit Sub
        AlunoSel = Aluno
        ' The process number set here is never blank, so the TextChanged handler does not relist;
        ' PreencheLista is called explicitly instead.
        TxtProcesso.Text = Aluno.NumProcesso.ToString
        PreencheLista()
    End Sub

    Private Sub chkApenasDD_CheckedChanged(sender As Object, e As EventArgs) Handles chkApenasDD.CheckedChanged
        ' "Apenas" and "Excluir" direct debits do not combine.
        If chkApenasDD.Checked Then chkExcluirDD.Checked = False
        ' The list is refilled both when the box is ticked and when it is unticked.
        PreencheLista()
    End Sub

    Private Sub chkOrdenarPorNumProc_CheckedChanged(sender As Object, e As EventArgs) Handles chkOrdenarPorNumProc.CheckedChanged
        PreencheLista()
    End Sub

    Private Sub ChkSelTodos_Click(sender As Object, e As EventArgs) Handles ChkSelTodos.Click
        For Each Row As DataGridViewRow In DGDocumentosProcessar.Rows
            ' Every row's Processar box is set to match the header box.
            Row.Cells(dgChkProcessar.Index).Value = ChkSelTodos.Checked
        Next
        AtualizaTotais()
    End Sub

    Private Sub DGDocumentosProcessar_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGDocumentosProcessar.CellContentClick
        If e.RowIndex < 0 Then Exit Sub
        Dim Info As InfoLinhaAgenda = TryCast(DGDocumentosProcessar.Rows(e.RowIndex).Tag, InfoLinhaAgenda)
        If Info Is Nothing Then Exit Sub

        ' Only the Processar box column and the edit image column react; clicks on other columns
        ' do nothing.
        If e.ColumnIndex = dgChkProcessar.Index Then
            AtualizaTotais()
        ElseIf e.ColumnIndex = dgImgEditar.Index Then
            ' Only lines not yet invoiced are edited.
            If Not String.IsNullOrEmpty(Info.LinhaAgenda.IDdoc) Then Exit Sub
            Dim AgendaLinha As Agenda = ListaAgendas.Find(Function(x) x.ID = Info.LinhaAgenda.AgendaID)
            Dim Frm As New JEditarLinhaFaturar
            AddHandler Frm.GravouDados, AddressOf GravouLinha
            Frm.PopulateForm(AgendaLinha, Info.LinhaAgenda)
            Frm.ShowDialog()
        End If
    End Sub

    Private Sub GravouLinha(ByVal Linha As LinhaAgenda)
        Dim AgendaLinha As Agenda = ListaAgendas.Find(Function(x) x.ID = Linha.AgendaID)
        ' When this check refuses, nothing is saved and the list is left as it was.
        If Not ApplicationHelper.VerificaSePodeGravarAgenda(AgendaLinha) Then
            MyMsg.W("Não pode continuar porque outro utilizador já está a gerar documentos.")
            Exit Sub
        End If
        ' The line is saved under the user's name, then the list is rebuilt to show it.
        ApiAgenda.SaveLinhaAgenda(Linha, Utils.DaNomeUtilizador())
        PreencheLista()
    End Sub

    Private Sub BtAvisos_Click(sender As Object, e As EventArgs) Handles BtAvisos.Click
        If AvisosNif.Count = 0 Then Exit Sub
        Dim Frm As New JAvisos
        ' The form gets a copy of AvisosNif, so clearing AvisosNif later in btProcessar_Click does
        ' not change a list the form already holds.
        Frm.PopulateForm(New List(Of String)(AvisosNif))
        Frm.ShowDialog()
    End Sub

    Private Sub BtDocumentosCriados_Click(sender As Object, e As EventArgs) Handles BtDocumentosCriados.Click
        If ListaResultados.Count = 0 Then
            MyMsg.W("Não há documentos criados")
            Exit Sub
        End If
        ' The form gets a copy of ListaResultados, so clearing it at the start of the next
        ' processing run does not change this list.
        PopupResultados.PopulateForm(New List(Of ResultadosFaturacao)(ListaResultados), DadosAcesso)
        PopupResultados.ShowDialog()
    End Sub

    Private Sub BtExcel_Click(sender As Object, e As EventArgs) Handles BtExcel.Click
        Dim Dt As New DataTable
        For Each Col As DataGridViewColumn In DGDocumentosProcessar.Columns
            ' The checkbox and edit-image columns are left out. Every other column is exported as
            ' text under its trimmed header, with an empty string for Nothing cells.
            If Col Is dgChkProcessar OrElse Col Is dgImgEditar Then Continue For
            Dt.Columns.Add(Col.HeaderText.Trim, GetType(String))
        Next
        For Each Row As DataGridViewRow In DGDocumentosProcessar.Rows
            Dim Valores As New List(Of Object)
            For Each Col As DataGridViewColumn In DGDocumentosProcessar.Columns
                If Col Is dgChkProcessar OrElse Col Is dgImgEditar Then Continue For
                Valores.Add(If(Row.Cells(Col.Index).Value, "").ToString)
            Next
            Dt.Rows.Add(Valores.ToArray)
        Next
        Dt.AcceptChanges()
        Me.SendFile(Utils.ExportToNewByteArrayExcel2007(Dt), "DocumentosProcessar.xlsx", MilaLia.Core.Shared.DownloadContentType.Attachment)
    End Sub

    Private Sub btAvisosFaturacao_Click(sender As Object, e As EventArgs) Handles btAvisosFaturacao.Click
        If DcAlunos Is Nothing Then Exit Sub
        ' The grid's students; the ticked lines (or all, if none is ticked).
        Dim Linhas As List(Of InfoLinhaAgenda) = GetAgendasSelecionadas()
        If Linhas.Count = 0 Then
            ' With no rows ticked, every row that has an InfoLinhaAgenda Tag is used.
            Linhas = DGDocumentosProcessar.Rows.Cast(Of DataGridViewRow).Select(Function(r) TryCast(r.Tag, InfoLinhaAgenda)).Where(Function(x) x IsNot Nothing).ToList
        End If
        Dim DcIds As New Dictionary(Of Integer, DadosAlunoSimplifcado)
        ' Distinct makes each student appear once, so the Add below never meets a duplicate key.
        ' Students missing from DcAlunos are skipped.
        For Each IdAluno As Integer In Linhas.Select(Function(x) x.IdAluno).Distinct
            If Not DcAlunos.ContainsKey(IdAluno) Then Continue For
            Dim Al As DadosAluno = DcAlunos(IdAluno)
            DcIds.Add(IdAluno, New DadosAlunoSimplifcado(Al.IdAluno, Al.Nome, Al.Email, Al.Nif, Al.NumProcesso, Al.NIFFaturacao))
        Next
        Dim Frm As New JAvisosFaturacao
        ' The form gets the screen's period and the ids of the chosen agenda lines.
        Frm.PopulateForm(DcIds, DadosAcesso, DpDataInicio.Value.Date, DpDataFim.Value.Date, New HashSet(Of Integer)(Linhas.Select(Function(x) x.LinhaAgenda.ID)))
        Frm.ShowDialog()
    End Sub

    Private Sub btNotasCredito_Click(sender As Object, e As EventArgs) Handles btNotasCredito.Click
        ' Credit notes on the ticked lines already invoiced.
        Dim Linhas As List(Of LinhaAgenda) = GetLinhasSelecionadas().FindAll(Function(x) Not String.IsNullOrEmpty(x.IDdoc))
        If Linhas.Count = 0 Then
            MyMsg.W("Selecione as linhas já processadas para as quais pretende emitir notas de crédito")
            Exit Sub
        End If
        Dim Frm As New JProcessarNotasCredito
        Frm.PopulateForm(Linhas)
        Frm.ShowDialog()
        ' The list is reloaded whenever the form closes, whatever was done in it.
        RecarregaLista()
    End Sub

    Private Sub btAnularDocumentos_Click(sender As Object, e As EventArgs) Handles btAnularDocumentos.Click
        Dim Linhas As List(Of LinhaAgenda) = GetLinhasSelecionadas().FindAll(Function(x) Not String.IsNullOrEmpty(x.IDdoc))
        If Linhas.Count = 0 Then
            MyMsg.W("Selecione as linhas já processadas cujos documentos pretende anular")
            Exit Sub
        End If
        Dim Frm As New JProcessarAnulacoesDoc
        Frm.PopulateForm(Linhas)
        Frm.ShowDialog()
        RecarregaLista()
    End Sub

    ''' <summary>
    ''' Lines that gave a document creation order (with a GUID) and were left without a document: if
    ''' the document with that GUID was recorded, the lines are linked to it; otherwise the GUID is
    ''' removed so the lines can be processed again.
    ''' </summary>
    Private Sub btReparar_Click(sender As Object, e As EventArgs) Handles btReparar.Click
        If ApplicationHelper.EstaAGerarDocumentoAgenda Then
            MyMsg.W("Não pode continuar porque outro utilizador já está a gerar documentos.")
            Exit Sub
        End If
        If _DcIdAgendaLinhas Is Nothing Then Exit Sub

        ' All loaded lines are scanned, not only the ones shown in the grid or ticked.
        Dim SemResposta As List(Of LinhaAgenda) = _DcIdAgendaLinhas.SelectMany(Function(x) x.Value).
            Where(Function(l) String.IsNullOrEmpty(l.IDdoc) AndAlso Not String.IsNullOrEmpty(l.LinhaGuid)).ToList
        If SemResposta.Count = 0 Then
            MyMsg.W("Não há linhas para reparar")
            Exit Sub
        End If

        Dim DocServ As New DocumentosVendaService
        ' The documents of all the affected agendas are fetched in a single call, before the loop.
        Dim Docs As List(Of DocumentoDeVenda) = DocServ.GetDocumentosAgenda(SemResposta.Select(Function(x) x.AgendaID).Distinct.ToList)
        Dim Utiliz As String = Utils.DaNomeUtilizador()
        Dim Ligadas As Integer = 0
        Dim Libertadas As Integer = 0

        ' Lines that share a GUID came from one creation order and are handled together. For
        ' example, three lines with GUID G and a document with LinhaGuid G that is not annulled
        ' are all linked, adding 3 to Ligadas. An annulled document does not match, so its lines
        ' are freed instead.
        For Each Grupo In SemResposta.GroupBy(Function(x) x.LinhaGuid)
            Dim Linhas As List(Of LinhaAgenda) = Grupo.ToList
            Dim Doc As DocumentoDeVenda = Docs.Find(Function(d) d.LinhaGuid = Grupo.Key AndAlso Not d.Anulado)
            If Doc IsNot Nothing Then
                ApiAgenda.AtualizaDadosDocumentoLinhasAgendaSemDocumento(Linhas, Doc.GetDescricaoDoc(), Doc.ExternalIDdoc, Utiliz)
                Ligadas += Linhas.Count
            Else
                ApiAgenda.RetiraLinhaGUIDLinhasAgendaSemDocumento(Linhas, Utiliz)
                Libertadas += Linhas.Count
            End If
        Next

        ' Both counts are reported, then the data are reloaded so the grid shows the linked and
        ' freed lines.
        MyMsg.W("Linhas ligadas ao documento: " & Ligadas & vbCrLf & "Linhas libertadas para processar: " & Libertadas)
        RecarregaLista()
    End Sub

#End Region

#Region "Processar"

    Private Sub btProcessar_Click(sender As Object, e As EventArgs) Handles btProcessar.Click
        If ApplicationHelper.EstaAGerarDocumentoAgenda Then
            PnlProcessamento.Visible = True
            MyMsg.W("Não pode continuar porque outro utilizador já está a gerar documentos.")
            Exit Sub
        End If

        ' Only ticked lines not yet invoiced.
        Dim Selecionadas As List(Of InfoLinhaAgenda) = GetAgendasSelecionadas().FindAll(Function(x) String.IsNullOrEmpty(x.LinhaAgenda.IDdoc) AndAlso String.IsNullOrEmpty(x.LinhaAgenda.LinhaGuid))
        If Selecionadas.Count = 0 Then
            MyMsg.W("Selecione as linhas que pretende processar")
            Exit Sub
        End If

        ' Invalid NIFs of the lines' students and guardians are available from the Avisos button.
        AvisosNif.Clear()
        AvisosNif.AddRange(GetAvisosNifsInvalidos())
        BtAvisos.Visible = AvisosNif.Count > 0

        Dim DcIdAgendaLinhas As New Dictionary(Of Integer, List(Of LinhaAgenda))
        Dim DcIdAgendaAluno As New Dictionary(Of Integer, DadosAluno)
        ' ListaIdsAgendaSeleccionados is shared with ConfirmouFaturarDocs, which reads it again to
        ' pick the agendas. Each agenda id is added once, in the order it is first seen.
        ListaIdsAgendaSeleccionados.Clear()
        For Each Info As InfoLinhaAgenda In Selecionadas
            Dim IdAgenda As Integer = Info.LinhaAgenda.AgendaID
            If Not DcIdAgendaLinhas.ContainsKey(IdAgenda) Then
                DcIdAgendaLinhas.Add(IdAgenda, New List(Of LinhaAgenda))
                ListaIdsAgendaSeleccionados.Add(IdAgenda)
            End If
            DcIdAgendaLinhas(IdAgenda).Add(Info.LinhaAgenda)
            ' The student is stored per agenda only if it is loaded in DcAlunos.
            If Not DcIdAgendaAluno.ContainsKey(IdAgenda) AndAlso DcAlunos.ContainsKey(Info.IdAluno) Then DcIdAgendaAluno.Add(IdAgenda, DcAlunos(Info.IdAluno))
        Next
        Dim LstAgendas As List(Of Agenda) = ListaAgendas.FindAll(Function(x) ListaIdsAgendaSeleccionados.Contains(x.ID))

        Dim Frm As New JDadosFaturar
        ' Processing continues only when the form raises ConfirmarFaturarDocs; closing the form
        ' without confirming does nothing.
        AddHandler Frm.ConfirmarFaturarDocs, AddressOf ConfirmouFaturarDocs
        ' _LNC goes to the form here and is set to Nothing after the run.
        Frm.PopulateForm(DcIdAgendaLinhas, DcIdAgendaAluno, LstAgendas, _LNC)
        Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Once the data are confirmed in JDadosFaturar: creates the agendas' documents (with the direct
    ''' debit collection, if asked) in a task with a progress bar and shows the results.
    ''' </summary>
    Private Sub ConfirmouFaturarDocs(ByVal Documentos As Object, ByVal GerarCobrancaDD As Boolean)
        ListaDocs = TryCast(Documentos, List(Of Documento))
        ' Anything other than a non-empty List(Of Documento) stops here without processing
        ' anything.
        If ListaDocs Is Nothing OrElse ListaDocs.Count = 0 Then Exit Sub

        Dim LstAgendas As List(Of Agenda) = ListaAgendas.FindAll(Function(x) ListaIdsAgendaSeleccionados.Contains(x.ID))
        Utilizador = Utils.DaNomeUtilizador()
        IDUtilizador = SessionHelper.PKUtilizador.ToString()
        PhysicalPath = Utils.GetPhysicalWebPath(Me)
        _ErroBarraProgresso = ""
        ListaResultados.Clear()

        ' The school NIF, access data and year are copied into locals before the task starts, and
        ' the task body uses these copies.
        Dim NIFEscola As String = _NIFEscola
        Dim Acesso As AcessoServico = DadosAcesso
        Dim Ano As Integer = AnoLetivo

        PBar = New TaskBarEx.FrmProgressBar("ProcessarDocumentosAgenda", True)
        PBar.SetTitle("Processar documentos")
        ' Terminou is registered before RunTask so that ConcluiuProcessamento runs when the task
        ' ends.
        PBar.Terminou(Sub() ConcluiuProcessamento())
        Try
            PBar.RunTask(Sub()
                             Try
                                 Dim DocServ As New DocumentosService
                                 ' The results are added to ListaResultados, which was cleared
                                 ' above. Any error's message is kept in _ErroBarraProgresso for
                                 ' ConcluiuProcessamento to show.
                                 ListaResultados.AddRange(DocServ.CriaDocumentoVendaAgenda(ListaDocs, LstAgendas, Acesso, Utilizador, IDUtilizador, Ano, PhysicalPath, PBar, NIFEscola, GerarCobrancaDD))
                             Catch ex As Exception
                                 _ErroBarraProgresso = ex.Message
                             Finally
                                 ' The shared flag is cleared whether or not the creation failed,
                                 ' and ConcluiuProcessamento clears it again.
                                 ApplicationHelper.EstaAGerarDocumentoAgenda = False
                             End Try
                         End Sub)
        Catch ex As Exception
            ' A failure while starting the task keeps the full exception text rather than just its
            ' message.
            _ErroBarraProgresso = ex.ToString()
        End Try
    End Sub

    ''' <summary>
    ''' The steps run in order: clear the flag and the panel, show any error, drop _LNC, and reload
    ''' so the grid shows the new documents. The results window opens only when there are results.
    ''' </summary>
    Private Sub ConcluiuProcessamento()
        ApplicationHelper.EstaAGerarDocumentoAgenda = False
        PnlProcessamento.Visible = False
        If _ErroBarraProgresso <> "" Then MyMsg.W(_ErroBarraProgresso)
        ' The credit notes included were already issued.
        _LNC = Nothing
        RecarregaLista()
        If ListaResultados.Count > 0 Then
            PopupResultados.PopulateForm(New List(Of ResultadosFaturacao)(ListaResultados), DadosAcesso)
            PopupResultados.ShowDialog()
        End If
    End Sub

#End Region

End Class
