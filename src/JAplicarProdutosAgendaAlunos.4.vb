Imports Faturacao.APIAgenda
Imports MilaLia.Core.Extensions
Imports System.Data.SqlClient
Imports Faturacao.Logs
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.BLL
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Common.Interfaces
Imports Gizmox.WebGUI.Common.Resources
Imports Faturacao.Helpers
Imports Faturacao.ExternalServices.Domain
Imports TaskBarEx

Partial Public Class JAplicarProdutosAgendaAlunos
    Inherits MilaLia.Core.Web.FormBase

    ''' <summary>
    ''' Values are read from the controls before the run, and Executar receives them as parameters.
    ''' The description is logged as the product.
    ''' </summary>
    Private Sub callprogressbar()
        Dim pkUtilizador As String = ""
        Dim data As Date
        Dim opcaoMeses As Boolean
        Dim ValorFinal As Double
        Dim produtoId As Integer
        Dim Descricao As String = ""
        _NIFEscola = SessionHelper.NIFEscola
        pkUtilizador = SessionHelper.PKUtilizador
        data = dtpDataFaturacao.Value.Date
        ValorFinal = If(IsNumeric(TxtValorFinal.Text), CDbl(TxtValorFinal.Text), 0)
        opcaoMeses = cbxCriarPorMeses.Checked
        Descricao = TxtDescricao.Text
        Dim objProduto As Artigos = Me.selecaoProduto.GetProdutoSelecionado

        ' With no product selected, the method returns without any message.
        If objProduto Is Nothing Then Exit Sub
        produtoId = objProduto.Id
        Dim bar As New FrmProgressBar(Guid.NewGuid().ToString(), "A processar")

        bar.Run(Sub() Executar(pkUtilizador, data, ValorFinal, opcaoMeses, Descricao, produtoId, bar),
            Sub()
                Concluiu()
            End Sub)

        bar.ShowDialog()


    End Sub

    Private Function RecolheLinhasParaCriar() As List(Of LinhaAgenda)
        Dim Result As New List(Of LinhaAgenda)
        Dim vlUni As String = TxtValorUnitario.Text
        Dim vlFinal As String = TxtValorFinal.Text
        Dim Desc As String = TxtDesconto.Text
        Dim DescPercent As String = TxtDescontoPercent.Text

        ' CalculaDesconto may rewrite the price fields. If any of them changed, an empty list is
        ' returned so the user sees the corrected values before anything is saved; no message is
        ' shown.
        CalculaDesconto()
        If TxtValorUnitario.Text <> vlUni Then Return Result
        If TxtValorFinal.Text <> vlFinal Then Return Result

        If TxtDesconto.Text <> Desc Then Return Result
        If TxtDescontoPercent.Text <> DescPercent Then Return Result


        Dim objProduto As Artigos = Me.selecaoProduto.GetProdutoSelecionado
        Dim idProduto As Integer
        If objProduto Is Nothing Then
            MyMsg.W("Indique o Produto")
            Return Result
        Else
            idProduto = objProduto.Id
        End If
        If String.IsNullOrWhiteSpace(TxtDescricao.Text) Then
            MyMsg.W("Indique a Descrição do Produto")
            Return Result
        End If

        If Not ckbFatAntecipada.Checked Then
            If nUPInicio.Value > nupate.Value Then
                MyMsg.W("O dia Aplicacável até deve ser superior ou igual ao dia previsto de Faturação")
            End If
        Else

            If nUPInicio.Value < nupate.Value Then
                MyMsg.W("O dia de Faturação é inválido")

            End If
        End If


        If Not IsNumeric(txtQuantidade.Text) Then
            MyMsg.W("A quantidade não é válida")
            Return Result
        End If
        ' IsNumeric has already passed, so this implicit conversion from text succeeds.
        Dim Quantidade As Double = txtQuantidade.Text
        If Quantidade <= 0 Then
            MyMsg.W("A quantidade não é válida")
            Return Result
        End If


        Dim valor As Double = 0
        If IsNumeric(TxtValorFinal.Text) Then valor = TxtValorFinal.Text
        Dim PerDesc As Double = 0
        If IsNumeric(TxtDescontoPercent.Text) Then PerDesc = TxtDescontoPercent.Text
        ' Percentages over 100 are rejected here. CalculaDesconto caps them only in percentage
        ' mode.
        If PerDesc > 100 Then
            MyMsg.W("O desconto deve ser inferior ou igual a 100")
            Return Result
        End If
        Dim ValorUnitario As Double = 0
        If IsNumeric(TxtValorUnitario.Text) Then ValorUnitario = TxtValorUnitario.Text
        Dim diaPrevFaturacao As Integer = CInt(nUPInicio.Value)
        Dim diaFim As Integer = CInt(nupate.Value)
        Dim deltaMes As Integer = 0
        ' With advance billing, each line is dated one month before the chosen month.
        If ckbFatAntecipada.Checked Then deltaMes = -1
        Dim ValidonaoSonhoLogMessage As New List(Of String)()
        Dim CodAno As Integer = CInt(CmbAnoLetivo.SelectedValue)
        Dim produto As Artigos = ListaDeProdutos.FirstOrDefault(Function(x) x.Id = idProduto)

        Dim AlunoIsento As Boolean = False
        Dim MesFatu As Integer = 0
        Dim Valor_Aplicado As Double = 0
        Dim dataFim As DateTime = New DateTime(1900, 1, 1)
        If cbxCriarPorMeses.Checked Then
            Dim anos As New List(Of String)()
            For Each obj5 As Control In gbMeses.Controls
                If TypeOf obj5 Is CheckBox Then
                    Dim cbx1 As CheckBox = DirectCast(obj5, CheckBox)
                    If cbx1.Name = ckbTodos.Name Then Continue For
                    ' The checkbox Name is passed to DevolveMesNumero and appended to the
                    ' description, so these names must be month names that it recognises.
                    If cbx1.Checked Then anos.Add(cbx1.Name.ToString())
                End If
            Next
            If anos.Count = 0 Then
                MyMsg.W("Tem de selecionar um mês")
                Return Result
            End If
            ' Months from September onwards belong to the school year CodAno, and earlier months
            ' to CodAno + 1. With advance billing each line moves to the previous month, and
            ' January becomes December of CodAno. Example: February with advance billing gives
            ' January of CodAno + 1.
            For Each ano In anos
                Dim anoFatuAux As Integer = CodAno
                Dim anoAux As Integer = CodAno
                Dim mesFatuAux As Integer = Utils.DevolveMesNumero(ano)
                Dim mesAux As Integer = mesFatuAux + deltaMes
                If mesFatuAux = 1 AndAlso deltaMes = -1 Then
                    mesAux = 12
                ElseIf mesAux < 9 Then
                    anoAux = anoFatuAux + 1
                End If
                Dim DataFat As Date = Faturacao.Helpers.Utils.ValidaData(anoAux, mesAux, diaPrevFaturacao)
                Dim dataAte As Date = Faturacao.Helpers.Utils.ValidaData(anoAux, mesAux, diaFim)
                ' The month suffix keeps the descriptions of lines created in one run distinct
                ' from each other.
                Dim desca = TxtDescricao.Text & " (" & ano & ")"
                Result.Add(New LinhaAgenda(0, 0, 0, produto.Id, produto.Descricao, desca, produto.Referencia, produto.Iva, DataFat, valor, 0, dataAte, PerDesc, "", ValorUnitario, Quantidade, AlunoIsento, Valor_Aplicado, "", dataFim, False, "", "", MesFatu, False, "", "", "", Guid.NewGuid().ToString(), "", "", ValorUnitario, True))
            Next
        Else
            Dim desca = TxtDescricao.Text
            Dim DataFat As Date = Faturacao.Helpers.Utils.ValidaData(dtpDataFaturacao.Value.Year, dtpDataFaturacao.Value.Month, dtpDataFaturacao.Value.Day)
            Dim dataAte As Date = Faturacao.Helpers.Utils.ValidaData(dtpDataAplicavelAte.Value.Year, dtpDataAplicavelAte.Value.Month, dtpDataAplicavelAte.Value.Day)
            Result.Add(New LinhaAgenda(0, 0, 0, produto.Id, produto.Descricao, desca, produto.Referencia, produto.Iva, DataFat, valor, 0, dataAte, PerDesc, "", ValorUnitario, Quantidade, AlunoIsento, Valor_Aplicado, "", dataFim, False, "", "", MesFatu, False, "", "", "", Guid.NewGuid().ToString(), "", "", ValorUnitario, True))
        End If

        If ValidonaoSonhoLogMessage.Any Then
            MyMsg.W(String.Join(vbNewLine, ValidonaoSonhoLogMessage))
            Return New List(Of LinhaAgenda)
        End If

        Return Result
    End Function

    ''' <summary>
    ''' A failed line adds a message and the loop moves to the next line. An exception stops the
    ''' remaining lines for this agenda and adds its message. Nothing is thrown to the caller.
    ''' </summary>
    Private Function CriaLinhasNaAgenda(ByVal agenda As DBASE.Models.Agenda.Agenda, ByVal linhas As List(Of LinhaAgenda)) As List(Of String)


        Dim result As New List(Of String)
        Try

            ' The rate table depends on the agenda's discount and school year, so it is fetched
            ' once per agenda and not once per line.
            Dim DictIdProdutosTaxasTabela As Dictionary(Of Integer, Double) = APIAgenda.GetIdProdutosTaxasTabela(agenda.IdDesconto, DadosAcesso, agenda.AnoLetivo, CnnIdent)
            For Each LinhaAgenda In linhas
                ' AgendaID is set on the object returned by Clone, not on the template line that
                ' every agenda shares.
                Dim novaL As LinhaAgenda = LinhaAgenda.Clone(False)

                novaL.AgendaID = agenda.ID

                Dim okLin As Boolean = APIAgenda.AplicarLinhaAgenda(agenda, novaL, CnnIdent, _Utilizador, False, DictIdProdutosTaxasTabela, DadosAcesso)

                If Not okLin Then
                    result.Add("Ocorreu um erro. Não foi possivel aplicar na linha " & LinhaAgenda.Descricao)

                End If

            Next
        Catch ex As Exception
            result.Add(ex.Message)

        End Try


        Return result

    End Function

    Private Sub Executar(ByVal idUtilizador As String, ByVal dataFaturacao As Date, ByVal valor As Double, ByVal opcaoPorMeses As Boolean, ByVal produto As String, ByVal idProd As Integer, ByVal pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgresso = ""
        _ListaErros = New List(Of String)

        Dim LogSvs As LogsService = New LogsService()

        ' The extra step is reported in Finally, so the bar always reaches the end, even when
        ' agendas are skipped or an exception stops the loop.
        Dim maxPb = LstAgendasAplicar.Count + 1
        pbar.SetMinMaxProgressBar(0, maxPb)
        pbar.ReportProgress(0)
        Dim countPB = 0
        Try
            For Each AgendaOri In LstAgendasAplicar

                ' Agendas from another school year, or for students without data for the selected
                ' year, are skipped without any message.
                If AgendaOri.AnoLetivo <> CInt(CmbAnoLetivo.SelectedValue) Then
                    Continue For
                Else
                    If Not _DcIdAlunoDadosAnoLetivo.ContainsKey(AgendaOri.IdAluno) Then Continue For

                End If
                ' An unsaved agenda is saved first, so the new lines get a real AgendaID.
                If AgendaOri.ID = 0 Then
                    AgendaOri = APIAgenda.SaveAgenda(AgendaOri, _Utilizador)
                End If
                _ListaErros.AddRange(CriaLinhasNaAgenda(AgendaOri, linhasAgenda))
                countPB += 1
                pbar.ReportProgress(countPB)
            Next
            ' The summary log is written only if the loop finishes. On an exception, the exception
            ' text is logged instead.
            Dim listDatas As List(Of DateTime) = linhasAgenda.Select(Function(x) x.DataFaturacaoEsperada).Distinct().ToList
            Dim porMeses As String = If(opcaoPorMeses, "sim", "não")
            Dim message As String = $"Data fatu: {dataFaturacao}, valor: {valor.ToString("0.00")}, por meses: {porMeses}, produto: {produto}, idProd: {idProd}, datas: {String.Join(",", listDatas)}"
            LogSvs.GravaLogGeneralizado(idUtilizador, "JAplicarProdutosAgendaAlunos->Executar", "Aplicar produtos em agendas", message, _Utilizador)
        Catch ex As Exception
            _ErroBarraProgresso = ex.ToString
            LogSvs.GravaLogGeneralizado(idUtilizador, "JAplicarProdutosAgendaAlunos->Executar", "Aplicar produtos em agendas", _ErroBarraProgresso, _Utilizador)
        Finally
            pbar.ReportProgress(maxPb)
        End Try

        ' Per-line errors are logged as a separate entry, even when an exception also occurred.
        If _ListaErros.Count > 0 Then
            LogSvs.GravaLogGeneralizado(idUtilizador, "JAplicarProdutosAgendaAlunos->Executar", "Aplicar produtos em agendas", String.Join(vbNewLine, _ListaErros), _Utilizador)
        End If

    End Sub

    Private Sub CalculaDesconto()

        Dim valor As Decimal = 0
        If IsNumeric(TxtValorUnitario.Text) Then valor = CDec(TxtValorUnitario.Text)
        Dim Desconto As Decimal = 0
        Dim DescPercent As Decimal = 0
        Dim ValorFinal As Decimal = 0

        If IsNumeric(TxtDesconto.Text) Then Desconto = CDec(TxtDesconto.Text)

        If RdDescValor.Checked Then

            ValorFinal = valor - Desconto
            If ValorFinal < 0 Then
                MyMsg.W("O valor de desconto não pode ser superior ao preço")
                TxtDesconto.Text = CDec("0").ToString("0.00")
                TxtDescontoPercent.Text = CDec("0").ToString("0.00")
            Else

                ' In value mode the percentage is derived with 4 decimals, and the discount is
                ' then recomputed from that percentage. Example: price 30, discount 10 gives
                ' 33.3333%, discount 10.00 and final 20.00.
                Dim PercentDesc As Decimal = 0
                If valor <> 0 Then PercentDesc = Utils.Arredonda(Desconto * 100 / valor, 4)
                TxtDescontoPercent.Text = PercentDesc.ToString("0.0000")
                Dim ValorDesconto = Utils.Arredonda(valor * (PercentDesc / 100), 2)
                Dim VR As Decimal = Utils.Arredonda(valor - ValorDesconto, 2)
                TxtValorFinal.Text = (VR).ToString("0.00")

            End If

        Else
            ' In percentage mode the discount is capped at 100 and copied to the percentage field,
            ' and CalculaValorFinal computes the final value.
            If Desconto > 100 Then
                Desconto = 100
                TxtDesconto.Text = "100"
            End If
            TxtDescontoPercent.Text = TxtDesconto.Text
            CalculaValorFinal()
        End If

    End Sub

    Private Sub Concluiu()
        ' An exception is shown on its own. Per-line errors are listed and the form stays open.
        ' Only a run with no errors closes the form and raises GravouDados.
        If _ErroBarraProgresso <> "" Then
            Dim FrmAvisos As New JAvisos()
            FrmAvisos.PopulateForm(New List(Of String) From {_ErroBarraProgresso})
            FrmAvisos.ShowDialog()


        Else
            If _ListaErros.Count > 0 Then
                Dim FrmAvisos As New JAvisos()
                FrmAvisos.PopulateForm(_ListaErros)
                FrmAvisos.ShowDialog()

            Else
                Me.Close()
                Me.Dispose()
                RaiseEvent GravouDados()
            End If


        End If

    End Sub

    Private Sub DGAlunos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGAlunos.CellContentClick
        If e.RowIndex < 0 Then Exit Sub
        If e.ColumnIndex = dgChkAplicar.Index Then
            Dim R As DataGridViewRow = DGAlunos.Rows(e.RowIndex)
            ' Rows whose Tag is not a DadosLista are ignored.
            Dim dg As DadosLista = TryCast(R.Tag, DadosLista)
            If dg Is Nothing Then Exit Sub
            dg.Selecionado = CBool(R.Cells(dgChkAplicar.Index).Value)
        End If
        PreencheSel()

    End Sub

    Private Sub DGAlunosSel_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGAlunosSel.CellContentClick
        If e.RowIndex < 0 Then Exit Sub
        If e.ColumnIndex = dgchkAlunoSel.Index Then
            Dim R As DataGridViewRow = DGAlunosSel.Rows(e.RowIndex)
            Dim dg As DadosLista = TryCast(R.Tag, DadosLista)
            If dg Is Nothing Then Exit Sub
            dg.Selecionado = CBool(R.Cells(dgchkAlunoSel.Index).Value)
            ' Unticking a student removes the row, and the main grid is rebuilt from LstAgendas.
            If Not dg.Selecionado Then
                DGAlunosSel.Rows.Remove(R)
            End If
            DGAlunosSel.Update()
            Preenche(LstAgendas)
        End If
    End Sub


    ''' <summary>
    ''' The clicked item's new state is only in NewValue, so the loop skips that index and reads the
    ''' other items from their current state.
    ''' </summary>
    Private Sub ckLstAnos_ItemCheck(ByVal objSender As Object, ByVal objArgs As ItemCheckEventArgs) Handles ckLstAnos.ItemCheck
        ' Changing the years clears the chosen classes, because PreencheTurmas rebuilds that list.
        lstAnos.Clear()
        lstTurmas.Clear()
        ckLstTurmas.Items.Clear()
        If objArgs.NewValue = CheckState.Checked Then lstAnos.Add(ckLstAnos.Items(objArgs.Index).ToString())
        For nndx As Integer = 0 To ckLstAnos.Items.Count - 1
            If nndx <> objArgs.Index Then
                If ckLstAnos.GetItemCheckState(nndx) = CheckState.Checked Then
                    lstAnos.Add(ckLstAnos.Items(nndx).ToString())
                End If
            End If
        Next
        PreencheTurmas()
    End Sub

    Private Sub ckLstTurmas_ItemCheck(ByVal objSender As Object, ByVal objArgs As ItemCheckEventArgs) Handles ckLstTurmas.ItemCheck
        lstTurmas.Clear()
        If objArgs.NewValue = CheckState.Checked Then lstTurmas.Add(ckLstTurmas.Items(objArgs.Index).ToString())
        For nndx As Integer = 0 To ckLstTurmas.Items.Count - 1
            If nndx <> objArgs.Index Then
                If ckLstTurmas.GetItemCheckState(nndx) = CheckState.Checked Then
                    lstTurmas.Add(ckLstTurmas.Items(nndx).ToString())
                End If
            End If
        Next
        Preenche(Nothing)
    End Sub

    Private Sub cbxCriarPorMeses_CheckedChanged(sender As Object, e As EventArgs) Handles cbxCriarPorMeses.CheckedChanged
        gbMeses.Enabled = cbxCriarPorMeses.Checked
    End Sub

    Private Sub JAplicarProdutosAgendaAlunos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(BtGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty({Me})
    End Sub

    Private Sub ckbTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ckbTodos.CheckedChanged
        ' The Focused guard lets only a user click toggle every month. ckbTodos is itself in
        ' gbMeses, and setting it to its own state changes nothing.
        If Not ckbTodos.Focused Then Exit Sub
        ckbTodos.Text = IIf(ckbTodos.Checked, "Remover todas as seleções", "Selecionar todos").ToString()
        For Each obj4 As Control In gbMeses.Controls
            If TypeOf obj4 Is CheckBox Then Dim cbx1 As CheckBox = obj4 : cbx1.Checked = ckbTodos.Checked
        Next

    End Sub

    Private Sub ckLstSituacao_ItemCheck(ByVal objSender As Object, ByVal objArgs As ItemCheckEventArgs) Handles ckLstSituacao.ItemCheck
        lstSituacao.Clear()
        If objArgs.NewValue = CheckState.Checked Then lstSituacao.Add(ckLstSituacao.Items(objArgs.Index).ToString())
        For nndx As Integer = 0 To ckLstSituacao.Items.Count - 1
            If nndx <> objArgs.Index Then
                If ckLstSituacao.GetItemCheckState(nndx) = CheckState.Checked Then
                    lstSituacao.Add(ckLstSituacao.Items(nndx).ToString())
                End If
            End If
        Next
        Preenche(Nothing)
    End Sub

    ''' <summary>
    ''' The position is the sum of the widths of the visible columns before NumColuna, plus offsetX.
    ''' Example: widths 50, 80 (hidden) and 120, with NumColuna 3 and offsetX 5, give 175.
    ''' </summary>
    Private Sub PosicionaCtrl(DgView As DataGridView, NumColuna As Integer, Ctrl As Control, offsetX As Integer)
        Dim LeftPos As Integer = 0
        For ncol As Integer = 0 To NumColuna - 1
            Dim columnaActual As DataGridViewColumn = DgView.Columns(ncol)
            If columnaActual.Visible Then
                LeftPos += columnaActual.Width
            End If
        Next
        Ctrl.Left = LeftPos + offsetX

    End Sub

    Private Sub cmbPeriodicidade_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbPeriodicidade.SelectedValueChanged
        ' The Focused guard avoids reloading the grid when the value is set from code.
        If Not cmbPeriodicidade.Focused Then Exit Sub
        Preenche(LstAgendas)

    End Sub

    Private Sub cmbNumIrmaos_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbNumIrmaos.SelectedValueChanged
        If Not cmbNumIrmaos.Focused Then Exit Sub
        ' The sibling relations are loaded once, on the first change of this filter.
        If _dicAlunosIrmaos Is Nothing Then _dicAlunosIrmaos = AlunosServ.GetDictAlunosRelacaoIrmaos
        Preenche(LstAgendas)
    End Sub


    Private Sub TxtDesconto_LostFocus(sender As Object, e As EventArgs) Handles TxtDesconto.LostFocus
        CalculaDesconto()
    End Sub


    Private Sub TxtDesconto_EnterKeyDown(objSender As Object, objArgs As KeyEventArgs) Handles TxtDesconto.EnterKeyDown
        CalculaDesconto()
    End Sub


    Private Sub RdDescValor_CheckedChanged(sender As Object, e As EventArgs) Handles RdDescValor.CheckedChanged
        ' Both radio buttons raise CheckedChanged, and only the one becoming checked recalculates.
        If Not RdDescValor.Checked Then Exit Sub
        TxtDesconto.MaxLength = 15
        CalculaDesconto()
    End Sub

    Private Sub RdDescPercent_CheckedChanged(sender As Object, e As EventArgs) Handles RdDescPercent.CheckedChanged
        If Not RdDescPercent.Checked Then Exit Sub
        TxtDesconto.MaxLength = 7
        CalculaDesconto()

    End Sub

    Private Sub txtQuantidade_EnterKeyDown(objSender As Object, objArgs As KeyEventArgs) Handles txtQuantidade.EnterKeyDown
        CalculaValorFinal()
    End Sub

    Private Sub txtQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txtQuantidade.LostFocus
    End Sub

    ''' <summary>
    ''' The final value is quantity × unit price, minus the percentage discount, with each step
    ''' rounded to 2 places. Example: 3 × 12.50 = 37.50, a 10% discount is 3.75, and the final value
    ''' is 33.75.
    ''' </summary>
    Private Sub CalculaValorFinal()

        Dim Quant As Decimal = 0
        If IsNumeric(txtQuantidade.Text) Then Quant = txtQuantidade.Text
        Dim Valor As Decimal = 0
        If IsNumeric(TxtValorUnitario.Text) Then Valor = CDec(TxtValorUnitario.Text)
        Dim VUnitario As Decimal = Utils.Arredonda(Quant * Valor, 2)
        Dim PercentDesc As Decimal = 0
        If IsNumeric(TxtDescontoPercent.Text) Then PercentDesc = TxtDescontoPercent.Text
        Dim cem As Decimal = 100
        ' A zero or non-numeric percentage leaves the plain total.
        If PercentDesc > 0 Then
            Dim ValDesc As Decimal = Utils.Arredonda(VUnitario * (PercentDesc / 100), 2)
            VUnitario = Utils.Arredonda(VUnitario - ValDesc, 2)
        End If


        TxtValorFinal.Text = VUnitario.ToString("0.00")
    End Sub


    Private Sub TxtValorUnitario_EnterKeyDown(objSender As Object, objArgs As KeyEventArgs) Handles TxtValorUnitario.EnterKeyDown
        CalculaValorFinal()

    End Sub


    Partial Private Class DadosLista
        Property NumProcesso As String
        Property Nif As String
        Property Nome As String
        Property Selecionado As Boolean
    End Class

End Class
