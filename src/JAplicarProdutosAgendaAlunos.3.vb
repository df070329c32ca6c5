Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Models.Artigos
Imports Faturacao.DBASE.Models.Clientes
Imports Faturacao.DBASE.Models.Vendas
Imports MilaLia.Core.Extensions
Imports MilaLia.Core.Extensions.Collections
Imports Faturacao.Web.Faturacao.Web.CSE
Imports Faturacao.ExternalServices.Domain

Partial Public Class JAplicarProdutosAgendaAlunos
    Inherits MilaLia.Core.Web.FormBase

    Private Sub Preenche(Lst As List(Of Agenda))
        Dim Anoletivo As Integer = CInt(CmbAnoLetivo.SelectedValue)
        If Lst Is Nothing Then
            LstAgendas = APIAgenda.GetAgendasAnoLetivo(Anoletivo)
            Lst = LstAgendas
            AcrescentaAlunosAgenda()

            ' Only a full reload (Lst is Nothing) resets DcDados, clearing all ticks. Filter-only
            ' refreshes reuse it, so selections survive changes to the search or filters.
            DcDados = New Dictionary(Of Integer, DadosLista)()
        End If

        DGAlunos.Rows.Clear()
        Dim Filtro As String = txtAluno.Text.ToUpper()

        ' Splitting on single spaces can yield empty words. The set drops duplicates.
        Dim Filtros As String() = Filtro.Split(" "c)
        Dim FlrFiltros As New HashSet(Of String)
        For Each itm As String In Filtros
            FlrFiltros.Add(itm.Trim)
        Next

        For Each Itm As Agenda In Lst
            '*******************************************************
            If Itm.IdAluno = 0 Or String.IsNullOrEmpty(Itm.NIF) Or Itm.NIF = "0" Then Continue For
            '*******************************************************
            Dim n As String = ""
            Dim p As String = ""
            Dim s As String = ""
            ' Students without year data keep empty name, process and status.
            If _DcIdAlunoDadosAnoLetivo.ContainsKey(Itm.IdAluno) Then
                Dim o As DadosAluno = _DcIdAlunoDadosAnoLetivo(Itm.IdAluno)
                n = o.Nome
                p = o.NumProcesso.ToString
                s = o.SituacaoAbr
                ' Date.MinValue is treated like no date. Otherwise the date follows the status
                ' after a space, as dd-MM-yyyy.
                If o.DataSituacao.HasValue AndAlso o.DataSituacao.Value <> Date.MinValue Then
                    s &= " " & o.DataSituacao.Value.ToString("dd-MM-yyyy")
                End If
            End If
            ' Existing entries are kept as they are, which preserves their Selecionado flag across
            ' refreshes.
            If Not DcDados.ContainsKey(Itm.IdAluno) Then
                DcDados.Add(Itm.IdAluno, New DadosLista(Itm, p, Itm.NIF, n, False, s))
            End If
        Next
        '****************************************************************************************************************************************************

        DcDados = DcDados.
        OrderBy(Function(x) x.Value.Nome).
        ToDictionary(Function(x) x.Key, Function(y) y.Value)

        Dim rows As IEnumerable(Of KeyValuePair(Of Integer, DadosLista))
        ' Search words and the NIF and name are all upper-cased, so the match ignores case.
        rows = DcDados.Where(Function(x) x.Value.Nif.Trim.ToUpper.ContainsAny(FlrFiltros.ToArray) OrElse x.Value.Nome.Trim.ToUpper.ContainsAny(FlrFiltros.ToArray))

        Dim lst2 As List(Of DadosLista) = rows.Select(Function(x) x.Value).ToList()
        '*******************************************

        If lstAnos.Any() OrElse lstTurmas.Any() OrElse lstSituacao.Any() Then
            Dim lstAno As IEnumerable(Of DadosAluno)

            lstAno = _DcIdAlunoDadosAnoLetivo.Values.Select(Function(x) x)
            If lstAnos.Any() Then
                lstAno = lstAno.Where(Function(x) x.AnoEscolarDescricao.IsIn(lstAnos.ToArray))
            End If
            '*********************************************************************************
            If lstTurmas.Any() Then
                lstAno = lstAno.Where(Function(x) x.Turma.IsIn(lstTurmas.ToArray))
            End If
            '*********************************************************************************
            If lstSituacao.Any() Then
                lstAno = lstAno.Where(Function(x) x.SituacaoAbr.IsIn(lstSituacao.ToArray))
            End If
            '*********************************************************************************
            Dim lstProc As List(Of String) = lstAno.Select(Function(x) x.NumProcesso.ToString).Distinct().ToList()

            Dim l As List(Of KeyValuePair(Of Integer, DadosLista))
            l = DcDados.Where(Function(x) lstProc.Contains(x.Value.Agenda.NumProcesso)).ToList()

            lst2 = l.Select(Function(x) x.Value).ToList()
        End If
        '*******************************************

        Dim n1 As Integer = 0
        Periodicidade = CInt(cmbPeriodicidade.SelectedValue)
        ' Zero means no billing-frequency filter.
        If Periodicidade > 0 Then
            lst2 = lst2.FindAll(AddressOf ComparaPeriodicidade)
        End If

        For Each itm In lst2
            If Not _dicAlunosIrmaos Is Nothing Then
                ' The sibling filter applies only when sibling data is loaded and a count above
                ' zero is chosen.
                If Not cmbNumIrmaos.SelectedItem Is Nothing AndAlso CInt(cmbNumIrmaos.SelectedValue) > 0 Then
                    If Not _dicAlunosIrmaos.ContainsKey(itm.Agenda.IdAluno) Then Continue For
                    Dim Opr As Integer = CInt(cmbNumIrmaos.SelectedValue)
                    Dim lstIrmaos As List(Of Integer) = _dicAlunosIrmaos(itm.Agenda.IdAluno)
                    ' The sibling count must equal the chosen number exactly, and students with no
                    ' siblings are excluded.
                    If lstIrmaos.Count = 0 OrElse Not (Opr = lstIrmaos.Count) Then Continue For
                    If itm.Situacao <> "X" Then Continue For

                    n1 = DGAlunos.Rows.Add(itm.NumProcesso, itm.Nif, itm.Nome, itm.Situacao)

                    DGAlunos.Rows(n1).Tag = itm
                    DGAlunos.Rows(n1).Cells(dgChkAplicar.Index).Value = itm.Selecionado
                    Continue For
                End If
            End If

            n1 = DGAlunos.Rows.Add(itm.NumProcesso, itm.Nif, itm.Nome, itm.Situacao)

            DGAlunos.Rows(n1).Tag = itm
            DGAlunos.Rows(n1).Cells(dgChkAplicar.Index).Value = itm.Selecionado
        Next

        PosicionaCtrl(DGAlunos, dgChkAplicar.Index, ChkSelTodos, 6)
    End Sub

    Private Sub PreencheSel()
        DGAlunosSel.Rows.Clear()

        Dim lstItems As Dictionary(Of Integer, DadosLista)
        ' Built from DcDados, not from the visible grid, so selected students hidden by the
        ' current filter are still listed.
        lstItems = DcDados.
            Where(Function(x) x.Value.Selecionado).
            ToDictionary(Function(x) x.Key, Function(y) y.Value)

        '*****************************************************
        For Each Id As Integer In lstItems.Keys()
            Dim itm As DadosLista = lstItems(Id)

            Dim n As Integer = DGAlunosSel.Rows.Add(itm.NumProcesso, itm.Nif, itm.Nome)

            DGAlunosSel.Rows(n).Tag = itm
            DGAlunosSel.Rows(n).Cells(dgchkAlunoSel.Index).Value = itm.Selecionado
        Next
    End Sub

    Private Sub PreencheComboAnoLetivo()
        Utils.PreencheComboAnoLetivo(CmbAnoLetivo, _ListaAnosLetivos, SessionHelper.NIFEscola)
    End Sub

    Private Sub txtAluno_EnterKeyDown(objSender As Object, objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtAluno.EnterKeyDown
        Preenche(LstAgendas)
    End Sub

    Private Sub ChkSelTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSelTodos.CheckedChanged
        ' Only a user click on the box acts. Programmatic changes to Checked must not tick or
        ' untick every row.
        If Not ChkSelTodos.Focused Then Exit Sub
        DGAlunos.Visible = False
        ' Only rows shown under the current filter are changed.
        For Each itm As Gizmox.WebGUI.Forms.DataGridViewRow In DGAlunos.Rows
            Dim Vo As DadosLista = TryCast(itm.Tag, DadosLista)
            If Vo Is Nothing Then Continue For
            Vo.Selecionado = ChkSelTodos.Checked
            itm.Cells(dgChkAplicar.Index).Value = ChkSelTodos.Checked
        Next
        DGAlunos.Visible = True
        PreencheSel()
    End Sub

    Public Sub PreencheAnosCurriculares()
        Dim lstAnosStr As List(Of String)

        lstAnosStr = _DcIdAlunoDadosAnoLetivo.Values.
            Where(Function(x) Not String.IsNullOrEmpty(x.AnoEscolarDescricao)).
            Select(Function(x) x.AnoEscolarDescricao).
            Distinct().
            OrderBy(Function(y) y.PadLeft(9, "0"c)).ToList()

        For Each itm As String In lstAnosStr
            If itm Is Nothing Then Continue For
            ckLstAnos.Items.Add(itm)
        Next
    End Sub

    Public Sub PreencheTurmas()
        Dim listaTurmasStr As List(Of String)

        listaTurmasStr = _DcIdAlunoDadosAnoLetivo.Values.
            Where(Function(x) x.AnoEscolarDescricao.IsIn(lstAnos.ToArray())).
            Select(Function(x) x.Turma).
            Distinct().
            ToList()

        For Each itm As String In listaTurmasStr
            ckLstTurmas.Items.Add(itm)
        Next

        ' Passing Nothing reloads agendas from the service and discards current selections.
        Preenche(Nothing)
    End Sub

    Public Sub PreencheSituacao()
        Dim listaSituacaoStr As List(Of String)

        listaSituacaoStr = _DcIdAlunoDadosAnoLetivo.Values.
            Select(Function(x) x.SituacaoAbr).
            Distinct().
            ToList()

        For Each itm As String In listaSituacaoStr
            ckLstSituacao.Items.Add(itm)
        Next

        ' Passing Nothing reloads agendas from the service and discards current selections.
        Preenche(Nothing)
    End Sub

    Private Function GetAgendasAplicar() As List(Of Agenda)
        Dim LstRes As New List(Of Agenda)
        For Each row As Gizmox.WebGUI.Forms.DataGridViewRow In DGAlunosSel.Rows
            ' The tick in the selected-students grid decides inclusion. Unticking here leaves the
            ' DcDados flag unchanged.
            Dim Selec As Boolean = CBool(row.Cells(dgchkAlunoSel.Index).Value)
            If Not Selec Then Continue For
            Dim dadosLista As DadosLista = TryCast(row.Tag, DadosLista)
            If dadosLista Is Nothing Then Continue For

            Dim Vo As Agenda = dadosLista.Agenda
            If Vo Is Nothing Then Continue For

            LstRes.Add(Vo)
        Next
        Return LstRes
    End Function

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        Dim UnitarioSemDesconto As String = TxtValorUnitario.Text
        Dim ValorFinal As String = TxtValorFinal.Text
        Dim Vdesconto As String = TxtDesconto.Text
        Dim VdescontoPercent As String = TxtDescontoPercent.Text
        ' Snapshot the four price fields, then recalculate. If recalculation changes any of them,
        ' stop so staff see the corrected figures before anything is confirmed.
        CalculaDesconto()
        '****************************************************************
        If TxtValorUnitario.Text <> UnitarioSemDesconto Then Exit Sub
        If TxtValorFinal.Text <> ValorFinal Then Exit Sub
        If TxtDesconto.Text <> Vdesconto Then Exit Sub
        If TxtDescontoPercent.Text <> VdescontoPercent Then Exit Sub
        '****************************************************************
        If ApplicationHelper.EstaAGerarDocumentoAgenda Then
            MyMsg.W("Não pode continuar porque outro utilizador já está a gerar documentos.")
            Exit Sub
        End If
        Dim Vo As Artigos = selecaoProduto.GetProdutoSelecionado()
        If Vo Is Nothing Then
            MyMsg.W("Indique o Produto")
            Exit Sub
        End If
        '**************************************************
        If Not IsNumeric(txtQuantidade.Text) Then
            MyMsg.W("A quantidade não é válida")
            Exit Sub
        End If
        '**************************************************
        LstAgendasAplicar = GetAgendasAplicar()
        '***********************************************
        linhasAgenda = RecolheLinhasParaCriar()
        ' Exits without a message when there are no lines to create.
        If linhasAgenda.Count = 0 Then Exit Sub
        '***********************************************
        If LstAgendasAplicar.Count = 0 Then
            MyMsg.W("Indique um ou mais alunos para aplicar agenda")
            Exit Sub
        End If
        '**************************************************************************
        Dim Vliq As Double = If(IsNumeric(TxtValorFinal.Text), CDbl(TxtValorFinal.Text), 0.0)
        Dim Msg As String
        Msg = $"O produto {TxtDescricao.Text} no valor de {Vliq.ToString("n")} vai ser adicionado à agenda de {LstAgendasAplicar.Count} aluno(s). Pretende continuar?"
        ' Lines are generated only after the user answers Yes.
        MyMsg.YN(Msg, Sub() Call callprogressbar())

    End Sub
End Class
