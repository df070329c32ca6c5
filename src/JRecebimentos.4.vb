Imports System.Drawing
Imports Gizmox.WebGUI.Forms
Imports Faturacao.ExternalServices.WebServiceFaturacao
Imports Faturacao.ExternalServices.WebServiceFaturacao.Clientes
Imports Faturacao.DBASE
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.Services
Imports MilaLia.Core.Web
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Common.Resources
Imports MilaLia.Core.Extensions
Imports MilaLia.Core.Extensions.Collections

Partial Public Class JRecebimentos
    Inherits FormBase

    ''' <summary>
    ''' The uncollectable checkbox is saved to the database at once, not on save. The other clicks
    ''' are handled only for rows that are not uncollectable.
    ''' </summary>
    Private Sub DGPendentes_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGPendentes.CellContentClick
        If e.RowIndex < 0 Then Exit Sub
        Dim Linha As DataGridViewRow = DGPendentes.Rows(e.RowIndex)
        Dim Pendente As ExternalServices.Domain.DocumentosPendentes = TryCast(Linha.Tag, ExternalServices.Domain.DocumentosPendentes)
        If e.ColumnIndex = dgchkIncobravel.Index Then
            Pendente.Incobravel = CType(Linha.Cells(dgchkIncobravel.Index).Value, Boolean)
            Dim DCoumentoServ As New DBASE.Services.Documentos.DocumentosGeralService
            If Pendente.Incobravel Then
                ' An existing record is not created again, which keeps repeated clicks from
                ' duplicating it.
                If Not DCoumentoServ.ExisteDocIncobravel(Pendente.TipoDoc, Pendente.Serie, Pendente.Numero) Then
                    Dim DoucmentoIncobravel = DCoumentoServ.SaveDocumentoIncobravel(Pendente.TipoDoc, Pendente.Serie,
                        Pendente.Numero, Utils.DaNomeUtilizador())
                    ' When the record could not be saved, the flag goes back to false so the
                    ' reload shows the stored state.
                    If DoucmentoIncobravel Is Nothing Then Pendente.Incobravel = False
                End If
            Else
                DCoumentoServ.RemoveDocIncobravel(Pendente.TipoDoc, Pendente.Serie, Pendente.Numero)
            End If
            Preenche()
        Else
            If Pendente.Incobravel Then Exit Sub
            If e.ColumnIndex = dgChkRegularizar.Index Then
                CalculaTotalARegularizar()
            End If

            If e.ColumnIndex = dgImgEditar.Index Then
                ' Direct debit documents keep their amount; the edit form is not opened.
                If Pendente.ModoPag = "DD" Then Exit Sub
                Dim frm As New JEditarValor
                frm.PopulateForm(Pendente)
                AddHandler frm.GravouDados, AddressOf AtualizouValor
                frm.ShowDialog()
            End If
        End If
    End Sub


    Private Sub CmbCliente_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles CmbCliente.SelectedValueChanged
        ' Only user changes reload the grid; changes made by code while the combo lacks focus are
        ' ignored.
        If Not CmbCliente.Focused Then Exit Sub
        LPendendes = Nothing
        txtNif.Text = CStr(CmbCliente.SelectedValue)
        PreencheGrid()
    End Sub

    Private Sub AtualizouValor(Pendente As ExternalServices.Domain.DocumentosPendentes)
        Preenche()
        ' Any edited amount marks the form dirty so that leaving it warns about unsaved changes.
        dirtyWarning.IsInEditMode = True
    End Sub
    ''' <summary>
    ''' Changes in the grid trigger the unsaved-changes warning, which is tied to the save button.
    ''' </summary>
    Private Sub JRecebimentos_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(BtGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty(DGPendentes)

    End Sub

    Private Sub CmbModoPag_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles CmbModoPag.SelectedValueChanged
        If Not CmbModoPag.Focused Then Exit Sub
        MudaVisibilidadeConta()
    End Sub

    ''' <summary>
    ''' The order matters. Cheque fields follow the payment mode first. The account is then
    ''' preselected from the bank movement mapping, before the Angola restriction and the
    ''' document-type rules decide whether it stays visible.
    ''' </summary>
    Private Sub MudaVisibilidadeConta()
        Dim UsaInovarSIGE As Boolean = FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola)
        Dim UsaInovarSAGE As Boolean = FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola)
        Dim ModoPag As String = CStr(CmbModoPag.SelectedValue)

        If UsaInovarSIGE OrElse UsaInovarSAGE Then
            Dim ModoPagamento = ListaModosPagamento.Find(Function(p) p.CodMov = ModoPag)
            ' Modes of type 1 show the cheque panel, and only the SAGE integration also shows the
            ' bank name field.
            If ModoPagamento IsNot Nothing AndAlso ModoPagamento.Tipo = 1 Then
                pnlCheque.Visible = True
                If UsaInovarSAGE Then
                    lblBancoCheque.Visible = True
                    txtBancoCheque.Visible = True
                End If
            Else
                pnlCheque.Visible = False
            End If
        End If


        If Not _temAcessoContasCaixa Then
            CmbConta.Visible = False
            Exit Sub
        End If

        Dim TipoDoc As String = CStr(cmbTipoDoc.SelectedValue)
        Dim ConfTipoDoc = DadosAcesso.TipoDocs.Find(Function(f) f.CodTipoDoc = TipoDoc)
        If ConfTipoDoc Is Nothing Then Exit Sub

        Dim MovimentoBancConta As ExternalServices.Domain.MovimentoBancConta
        ' A mode with no mapped account clears any account chosen for the previous mode.
        If _ConfGeral.MovsBanc IsNot Nothing AndAlso _ConfGeral.MovsBanc.Count > 0 Then
            MovimentoBancConta = _ConfGeral.MovsBanc.Find(Function(m) m.CodMov = ModoPag)
            If MovimentoBancConta IsNot Nothing Then
                CmbConta.SelectedValue = MovimentoBancConta.ContaBanc
            Else
                CmbConta.SelectedItem = Nothing
            End If
        End If

        ' In these configurations, modes outside ModoPagContaCaixa never carry an account, so the
        ' selection is cleared as well as hidden.
        If Angola OrElse _IxbeTor Then
            If Not ModoPagContaCaixa.Contains(ModoPag) Then
                CmbConta.Visible = False
                CmbConta.SelectedItem = Nothing
                Exit Sub
            End If
        End If


        If _temAcessoContasCaixa Then
            If ConfTipoDoc.TipoIdent.IsIn(ExternalServices.TipoDoc.FP) Then
                If UsaInovarSIGE Then
                    ' For SIGE the account combo appears only when the mapping above preselected
                    ' an account.
                    CmbConta.Visible = CmbConta.SelectedItem IsNot Nothing
                Else
                    CmbConta.Visible = True
                End If

            ElseIf ConfTipoDoc.TipoIdent = ExternalServices.TipoDoc.RG Then

                If ApplicationHelper.MostraContaPagamentoCliente(SessionHelper.NIFEscola) Then
                    CmbConta.Visible = True
                Else
                    CmbConta.Visible = False
                    CmbConta.SelectedItem = Nothing
                End If
            Else
                CmbConta.Visible = False
                CmbConta.SelectedItem = Nothing
            End If
        Else
            CmbConta.Visible = False
            CmbConta.SelectedItem = Nothing
        End If



    End Sub

    ''' <summary>
    ''' Returns True when the user has no access to cash accounts. Returns False for an unconfigured
    ''' document type or a missing account; only the FP case shows its own message here.
    ''' </summary>
    Private Function VerificaModoPagContaBancaria() As Boolean

        If Not _temAcessoContasCaixa Then Return True

        Dim ModoPag As String = CType(CmbModoPag.SelectedValue, String)
        Dim TipoDoc As String = CType(cmbTipoDoc.SelectedValue, String)
        Dim ConfTipoDoc = DadosAcesso.TipoDocs.Find(Function(f) f.CodTipoDoc = TipoDoc)
        If ConfTipoDoc Is Nothing Then Return False

        If Not ApplicationHelper.ValidaContaBancariaPreenchida(SessionHelper.NIFEscola, ModoPag, CmbConta.Visible, CmbConta.SelectedItem IsNot Nothing) Then
            Return False
        End If
        If ModoPagContaCaixa.Contains(ModoPag) And ConfTipoDoc.TipoIdent.IsIn(ExternalServices.TipoDoc.FP) Then
            If CmbConta.SelectedItem Is Nothing Then
                MyMsg.W("Indique a conta bancária")
                Return False
            End If
        End If
        Return True

    End Function

    ''' <summary>
    ''' The service is queried only when the pending list holds invoice-receipt (FR) types;
    ''' otherwise the dictionary is empty. LPendendes must be loaded before the call.
    ''' </summary>
    Private Function GetDcIdDocDescricaoLinhasPendendentes(Nif As String) As Dictionary(Of String, String)
        Dim TiposDocRec = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = ExternalServices.TipoDoc.FR).Select(Function(x) x.CodTipoDoc).ToList
        Dim TemFaturasRecibo = LPendendes.Exists(Function(x) TiposDocRec.Contains(x.TipoDoc))
        Dim DcIddocDescricaoLinhas As New Dictionary(Of String, String)
        If TemFaturasRecibo Then
            Dim FaturacaoService As New FaturacaoService
            DcIddocDescricaoLinhas = FaturacaoService.GetDcIdDocDescricaoLinhasPendendentes(ApplicationHelper.GetCnnStrIdent, Nif)
        End If
        Return DcIddocDescricaoLinhas

    End Function


    Private Sub PreencheGrid()
        If DeixaEditarValorPendente Then
            dgImgEditar.Image = StylerInit.ImgEditCellDG
        End If

        If CmbCliente.SelectedItem Is Nothing Then Exit Sub
        Dim Nif As String = CStr(CmbCliente.SelectedValue)
        Dim WSFat As New WsFaturacaoClientes(DadosAcesso)
        Dim MsgO As String = ""
        LPendendes = WSFat.GetPendentesCliente(Nif, "", MsgO)
        Dim DcIddocDescricaoLinhas As Dictionary(Of String, String) = GetDcIdDocDescricaoLinhasPendendentes(Nif)
        Dim LDatas = LPendendes
        Dim Image1 As AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.lapis)
        DGPendentes.Rows.Clear()
        Dim DcDocs As New Dictionary(Of String, String)
        Dim TiposDocRec As List(Of String) = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = ExternalServices.TipoDoc.FR).Select(Function(x) x.CodTipoDoc).ToList

        ' This must run before the loop, which reads _hDocsDebitoDireto to lock direct debit rows.
        CheckCarregamentoDocsInDD()
        For Each f In LDatas


            Dim Key As String = f.Documento
            ' Pending entries with the same Documento appear once; the first one wins.
            If Not DcDocs.ContainsKey(Key) Then
                Dim fila As Integer
                Dim MsgAnexa As String = ""
                If TiposDocRec.Contains(f.TipoDoc) Then
                    MsgAnexa = MilaLia.Core.Extensions.Collections.Dictionaries.Try(DcIddocDescricaoLinhas, f.IdDoc, "")
                End If

                ' Direct debit rows, by mode or by id, get "Sim", no edit image and a read-only
                ' edit cell.
                If f.ModoPag = "DD" OrElse _hDocsDebitoDireto.Contains(f.IdDoc) Then
                    fila = DGPendentes.Rows.Add(False, f.DataDocStr, f.Documento, f.Total.ToString("F"),
                                            f.Pendente.ToString("F"), f.Nif,
                                            f.Pendente.ToString("F"), "Sim", MsgAnexa, f.Incobravel, Nothing)
                    DGPendentes.Rows(fila).Cells(dgImgEditar.Index).ReadOnly = True
                Else
                    fila = DGPendentes.Rows.Add(False, f.DataDocStr, f.Documento, f.Total.ToString("F"),
                                            f.Pendente.ToString("F"), f.Nif,
                                            f.Pendente.ToString("F"), "", MsgAnexa, f.Incobravel, Image1)
                    DGPendentes.Rows(fila).Cells(dgImgEditar.Index).ReadOnly = False


                End If
                ' Every reload resets the amount to pay to the full pending value.
                f.ValorAPagar = f.Pendente

                Dim DgLinha As DataGridViewRow = DGPendentes.Rows(fila)
                DgLinha.Tag = f
                DgLinha.Cells(dgchkIncobravel.Index).ToolTipText = "Marcar/Desmarcar como incobrável"

                ' Uncollectable rows are shown in red and cannot be selected or edited, matching
                ' the skip in GetLinhasSelecionadas.
                If f.Incobravel Then
                    DgLinha.Cells(dgChkRegularizar.Index).ReadOnly = True
                    DgLinha.Cells(dgImgEditar.Index).ReadOnly = True
                    DgLinha.Cells(dgImgEditar.Index).Value = Nothing
                    DgLinha.DefaultCellStyle.ForeColor = Color.Red
                End If
                DgLinha.Tag = f
                DcDocs.Add(f.Documento, f.Documento)
            End If
        Next

        ' Saving needs at least one pending row.
        If DGPendentes.Rows.Count = 0 Then
            BtGravar.Enabled = False
        Else
            BtGravar.Enabled = True
        End If
        CalculaTotalARegularizar()

    End Sub

    Private Sub btNovoPendente_Click(sender As Object, e As System.EventArgs) Handles btNovoPendente.Click
        If CmbCliente.SelectedItem Is Nothing Then
            MyMsg.W("Indique o cliente")
            Exit Sub
        End If

        Dim Nif As String = CStr(CmbCliente.SelectedValue)
        ' A NIF that is not in DcNifs gives no message and opens no form.
        If Not DcNifs.ContainsKey(Nif) Then Exit Sub
        Dim dados As ExternalServices.Domain.DadosCliente = DcNifs(Nif)
        Dim frm As New JNovoPendente
        frm.PopulateForm(DadosAcesso, Agenda, dados.Nome, Nif, dados.CodEntidade)
        AddHandler frm.GravouPendentes, AddressOf Refresca
        frm.ShowDialog()


    End Sub

    Private Sub Refresca()
        ApiAgenda.GetAgenda(Agenda.ID)
        PreencheGrid()
    End Sub


    Private Sub PreencheComboSerie()
        Dim Servico As New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        Dim TipoDoc As String = CType(cmbTipoDoc.SelectedValue, String)

        Dim series As List(Of ExternalServices.Domain.SeriesDocs) = ApplicationHelper.GetSeriesRecibo(TipoDoc)


        Dim dt As New DataTable()
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        For Each ser In series
            dt.Rows.Add(ser.Serie, ser.Serie & " - " & ser.DescricaoSerie)
        Next
        dt.AcceptChanges()
        Me.cbSerie.DataSource = dt
        Me.cbSerie.DisplayMember = "Descricao"
        Me.cbSerie.ValueMember = "ID"


        Dim Svc As New FaturacaoService
        ' DadosAcesso is replaced here, so later lookups on the form use this fresh copy.
        DadosAcesso = Servico.Get(1)
        Dim serie As String = Svc.GetSeriePorDefeito(DadosAcesso, TipoDoc)
        cbSerie.SelectedValue = serie
        ' The warning panel shows whenever the chosen series fails validation.
        pnlSeriesInvalidas.Visible = Not SeriesValidas(False)

    End Sub

    Private Sub Label5_Click(sender As Object, e As System.EventArgs) Handles Label5.Click

    End Sub

    Private Sub cmbTipoDoc_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles cmbTipoDoc.SelectedValueChanged
        ' Modes are refiltered and the series reloaded before EscolheModo picks a mode for the new
        ' type.
        If Not cmbTipoDoc.Focused Then Exit Sub
        Dim ModosFiltrado = FiltraModosPag()
        PreencheComboModoPagamento(ModosFiltrado)
        PreencheComboSerie()
        EscolheModo()
    End Sub

    ''' <summary>
    ''' The nature filter applies everywhere. In Angola, FP and RG types instead get every mode
    ''' listed in ModoPagContaCaixa, and an unknown type keeps the nature filter.
    ''' </summary>
    Private Function FiltraModosPag() As List(Of ExternalServices.Domain.ModosPagamento)

        Dim LimodosFiltrados = ApplicationHelper.FiltraModosPorNatureza(ListaModosPagamento, CStr(cmbTipoDoc.SelectedValue), DadosAcesso)

        Dim TipoDocCod As String = CStr(cmbTipoDoc.SelectedValue)
        Dim ConfTipoDoc = DadosAcesso.TipoDocs.Find(Function(f) f.CodTipoDoc = TipoDocCod)

        If Angola Then
            If ConfTipoDoc Is Nothing Then Return LimodosFiltrados

            If ConfTipoDoc.TipoIdent.IsIn(ExternalServices.TipoDoc.FP, ExternalServices.TipoDoc.RG) Then
                LimodosFiltrados = ListaModosPagamento.FindAll(Function(x) ModoPagContaCaixa.Contains(x.CodMov))
            Else
            End If
        End If

        Return LimodosFiltrados
    End Function

    Private Sub btConfigurarSeries_Click(sender As Object, e As System.EventArgs) Handles btConfigurarSeries.Click
        Dim frm As New JConfigurarTipoDocs
        AddHandler frm.ConfigurouSeries, AddressOf ConfigurouSeries
        frm.PopulateForm()
        frm.ShowDialog()
    End Sub

    Private Sub ConfigurouSeries()
        PreencheComboSerie()
    End Sub

    ''' <summary>
    ''' Without an excess no advance receipt is made, so nothing is checked. Otherwise the advance
    ''' type must be configured, the selected series must exist for it, and the document date must
    ''' fall inside the series range, both ends included.
    ''' </summary>
    Private Function ValidaDadosReciboAdiantamento(valorExcesso As Double, tipoDoc As String) As Boolean

        If valorExcesso = 0.0 Then Return True

        Dim DadosErroMsg As String = "Foram encontrados erros para gerar um recibo de adiantamento de acordo com o valor em excesso de " & valorExcesso & "."

        If String.IsNullOrEmpty(tipoDoc) Then
            MyMsg.W(DadosErroMsg & vbNewLine & "Não está configurado o tipo de recibo de adiantamento")
            Return False
        End If

        Dim series = ApplicationHelper.GetSeriesRecibo(tipoDoc)
        Dim serie As String = CStr(cbSerie.SelectedValue)
        Dim serieObj = series.Find(Function(x) x.Serie = serie)
        If serieObj Is Nothing Then
            MyMsg.W(DadosErroMsg & vbNewLine & "A série '" & serie & "' não é válida para o tipo de documento " & tipoDoc)
            Return False
        End If

        ' Validar datas
        Dim data = Me.DpDataDoc.Value.Date
        If Not (data >= serieObj.DataInicial AndAlso data <= serieObj.DataFinal) Then
            MyMsg.W(DadosErroMsg & vbNewLine & "A série '" & serie & "' não é válida para o tipo de documento " & tipoDoc)
            Return False
        End If

        Return True
    End Function

    Private Sub cbSerie_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles cbSerie.SelectedValueChanged
        If Not cbSerie.Focused Then Exit Sub
        pnlSeriesInvalidas.Visible = Not SeriesValidas(False)
    End Sub

    ''' <summary>
    ''' Without access to advances the excess field stays empty.
    ''' </summary>
    Private Sub txtValorEntregue_TextChanged(sender As Object, e As System.EventArgs) Handles txtValorEntregue.TextChanged
        If Not ApplicationHelper.TemAcessoAdiantamentos(SessionHelper.NIFEscola, DadosAcesso) Then
            txtExcesso.Text = ""
        Else
            CalculaValorEmExcesso()
        End If
    End Sub

    Private Function CalculaValorEmExcesso() As Double

        _ValorExcesso = 0.0
        If Not ApplicationHelper.TemAcessoAdiantamentos(SessionHelper.NIFEscola, DadosAcesso) Then
            txtExcesso.Text = ""
            Return 0.0
        End If

        Dim NumCasasDecimais As Integer = ApplicationHelper.DaNumCasasDecimaisArredProdutos(SessionHelper.NIFEscola)

        Dim LinhasSeleccionadas = GetLinhasSelecionadas()
        Dim SomaSelecionado = LinhasSeleccionadas.Sum(Function(x) Utils.Arredonda(x.ValorARegularizar, NumCasasDecimais))

        Dim ValorLinhasArred = Utils.Arredonda(SomaSelecionado, 2)
        Dim deuValor As Double = SomaSelecionado

        If IsNumeric(txtValorEntregue.Text) Then
            deuValor = CDbl(txtValorEntregue.Text)
            txtValorEntregue.Text = deuValor.ToString("0.00")
        End If

        ' Underpayment is not allowed: a smaller amount is replaced by the selected total, so the
        ' excess is never negative.
        If Utils.Arredonda(deuValor, 2) < Utils.Arredonda(SomaSelecionado, 2) Then
            deuValor = SomaSelecionado
            txtValorEntregue.Text = SomaSelecionado.ToString("0.00")
        End If

        ' The 2-decimal check zeroes the excess, but the stored excess uses the product precision.
        ' With 3 decimals, selected 15.004 and 15.00 entered, the 2-decimal values are equal: no
        ' raise, no excess, even though the raw difference is -0.004.
        Dim CalculaExcesso As Double = Utils.Arredonda(CDbl(txtValorEntregue.Text) - ValorLinhasArred, 2)
        _ValorExcesso = Utils.Arredonda(deuValor - SomaSelecionado, NumCasasDecimais)
        If CalculaExcesso <= 0 Then
            _ValorExcesso = 0
        End If

        txtExcesso.Text = _ValorExcesso.ToString("0.00")


        Return _ValorExcesso
    End Function

    ''' <summary>
    ''' Uncollectable rows are skipped even when their selection box is checked.
    ''' </summary>
    Private Function GetLinhasSelecionadas() As List(Of ExternalServices.Domain.DocumentosPendentes)
        Dim RetPen As New List(Of ExternalServices.Domain.DocumentosPendentes)
        Dim LinhasGrid As Integer = DGPendentes.Rows.Count - 1
        For m = 0 To LinhasGrid
            Dim Linha As DataGridViewRow = DGPendentes.Rows(m)
            If CBool(Linha.Cells(dgchkIncobravel.Index).Value) Then Continue For
            If CBool(Linha.Cells(dgChkRegularizar.Index).Value) Then
                Dim PDados As ExternalServices.Domain.DocumentosPendentes = TryCast(Linha.Tag, ExternalServices.Domain.DocumentosPendentes)
                RetPen.Add(PDados)
            End If
        Next
        Return RetPen

    End Function

    Private Sub btAdicionarModo_Click(sender As Object, e As System.EventArgs) Handles btAdicionarModo.Click
        Dim Frm As New JEditarModoPagamento
        Dim ModoPag As New ExternalServices.Domain.ModosPagamento("", "", "")
        Frm.PopulateForm(ModoPag)
        AddHandler Frm.GravouDados, AddressOf GravouModoPagamento
        Frm.ShowDialog()
    End Sub

    Private Sub GravouModoPagamento(Dados As ExternalServices.Domain.ModosPagamento)
        CarregaModosPagamento()
        Dim ModosFiltrado = ApplicationHelper.FiltraModosPorNatureza(ListaModosPagamento, CStr(cmbTipoDoc.SelectedValue), DadosAcesso)
        PreencheComboModoPagamento(ModosFiltrado)
    End Sub

End Class
