Imports System.Configuration
Imports System.Text
Imports Faturacao.API.V1
Imports Faturacao.API.V2
Imports Faturacao.DBASE
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Services
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.Utils
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.Services
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core
Imports MilaLia.Core.Extensions.Collections
Imports MilaLia.Core.Web

Partial Public Class JDadosFaturar
    Inherits FormBase

    Public Shadows Sub PopulateForm(DcIdAgendaLinhasAgendas As Dictionary(Of Integer, List(Of LinhaAgenda)),
                                    DcIdAgendaAluno As Dictionary(Of Integer, DadosAluno),
                                    LstAgendas As List(Of Agenda),
                                    LstNotasCreditoProcessar As List(Of Documento))

        _temAcessoContasCaixa = ApplicationHelper.TemAcessoContasCaixa(SessionHelper.NIFEscola)

        Me.LstAgendas = LstAgendas
        dirtyWarning.SetOriginalWarningControlTemplate()
        ' Warnings stay off while the combos and grid are filled by code, and are switched back on
        ' only after the bank-account combo is filled.
        dirtyWarning.SetWarningsToEnableTo(False)

        DcAgendaAluno = DcIdAgendaAluno
        DcLinhasAgendas = DcIdAgendaLinhasAgendas

        DadosAcesso = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent).Get(1)
        ' An empty access object stands in when nothing is stored, so later reads of DadosAcesso
        ' do not hit Nothing.
        If DadosAcesso Is Nothing Then DadosAcesso = New AcessoServico

        _LstNotasCreditoProcessar = LstNotasCreditoProcessar
        Angola = ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola)

        TxtDias.Text = "0"
        TxtDias.Validator = Utils.PositiveIntegerComVazios
        _confGeral = (New ConfiguracoesGeraisService(ApplicationHelper.GetCnnStrIdent)).GetConfiguracoesGerais
        PreencheComboTipoDoc()
        PreencheComboSerie()
        Dim CnnStr As String = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        Dim APIRespFin As New ResponsaveisFinanceiros(CnnStr)
        Dim APIProdutos As New ArtigosServicos(CnnStr)

        ApiAgenda = New AgendaService

        APIMandatos = New MandatosCliente(CnnStr)
        DcNifsMandatos = APIMandatos.GetDcNifsAtivos

        DcProdutos = APIProdutos.GetDcArtigos(False)
        DcResponsaveis = APIRespFin.GetDc

        DcIdAgendaAno = ApiAgenda.GetDcIdAgendaAno()

        CarregaCAES()
        AlteraNomesControlos()

        ' This must run before BuscaDataUltimoDoc, because that method reads the series from
        ' ListaDocs, which CarregaDados builds.
        MostraResultados()

        CalculaPeriodoValidoEnvio()
        PreencheComboModoPagamento()

        If CmbTipoDoc.SelectedItem IsNot Nothing Then
            Dim tipoDoc As String = CmbTipoDoc.SelectedValue
            Dim temTipoDoc As Boolean = DadosAcesso.TipoDocs.Exists(Function(x) x.IsFactura(tipoDoc))
            Dim temTipoDocBanco As Boolean = DadosAcesso.TipoDocs.Exists(Function(x) x.IsBanco(tipoDoc))
            ' The payment panel is shown when the selected type is either an invoice type or a
            ' bank type.
            PanelModoPag.Visible = If(temTipoDoc, True, temTipoDocBanco)
        End If

        PreencheComboContaBancaria()

        dirtyWarning.SetWarningsToEnableTo(True)

        If CmbTipoDoc.SelectedItem IsNot Nothing Then
            BuscaDataUltimoDoc(CmbTipoDoc.SelectedValue)
        End If


        ' Setting the hour is offered only to this user type or to Mozambique NIFs, and it starts
        ' at the current time.
        If SessionHelper.TipoUtilizadorInovar OrElse ApplicationHelper.IsNIFMocambique(SessionHelper.NIFEscola) Then
            Me.chkDefinirHora.Visible = True
            Me.mskHora.Text = DateTime.Now.ToString("HH:mm")
        End If
        ' The CAE is suggested again here because CarregaCAES exits early when there are no codes.
        SugereCAE(cmbSerie.SelectedValue, CmbTipoDoc.SelectedValue)

        ' This reads the stored DD collection setting after the grid has been filled.
        chkGerarCobrancaDD.Checked = DadosAcesso.GeraCobrancaDD
    End Sub

    Private Sub PreencheComboContaBancaria()
        ' Without cash-account access the combo stays unbound.
        If Not ApplicationHelper.TemAcessoContasCaixa(SessionHelper.NIFEscola) Then Exit Sub
        Dim dt As New DataTable

        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        Dim Ws As New WsFaturacaoDocumentosV2(DadosAcesso)
        Dim LstContasBancarias As List(Of ExternalServices.Domain.ContasBancarias)
        Dim ErroObtemContas As String = ""

        LstContasBancarias = Ws.GetContasBancarias(ErroObtemContas)

        For Each ContaBancaria As ExternalServices.Domain.ContasBancarias In LstContasBancarias
            dt.Rows.Add(ContaBancaria.GetId(DadosAcesso), String.Concat(ContaBancaria.Conta, " - ", ContaBancaria.Descr))
        Next
        dt.AcceptChanges()

        CmbConta.DataSource = dt
        CmbConta.DisplayMember = "Descricao"
        CmbConta.ValueMember = "ID"

        ' No account is preselected, so the user must choose one.
        CmbConta.SelectedItem = Nothing

    End Sub

    Private Sub CarregaCAES()
        Dim Ws As New WsFaturacaoDocumentosV2(DadosAcesso)
        Dim ErroObtemCAES As String = ""

        Dim ListaCAES As List(Of String) = Ws.GetCAE(ErroObtemCAES)

        ' With no CAE codes, both CAE combos stay hidden.
        If ListaCAES.Count = 0 Then Exit Sub
        ' The service may return the same code twice, so duplicates are removed before binding.
        ListaCAES = (From Cae In ListaCAES Distinct).ToList
        cmbCAE.Visible = True
        lblCae.Visible = True

        lblCAENC.Visible = True
        cmbCAENC.Visible = True


        Dim dt As New DataTable

        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()
        For Each cae In ListaCAES
            dt.Rows.Add(cae, cae)
        Next
        dt.AcceptChanges()

        cmbCAE.DataSource = dt
        cmbCAE.DisplayMember = "Descricao"
        cmbCAE.ValueMember = "ID"

        ' The invoice and credit-note CAE combos list the same codes.
        cmbCAENC.DataSource = dt
        cmbCAENC.DisplayMember = "Descricao"
        cmbCAENC.ValueMember = "ID"

        SugereCAE(cmbSerie.SelectedValue, CmbTipoDoc.SelectedValue)
    End Sub

    Private Sub BuscaDataUltimoDoc(tipoDoc As String)

        Dim Ws As New WsFaturacaoDocumentosV2(DadosAcesso)
        Dim ErroObtemData As String = ""
        Dim LstDocSerie As New List(Of DocSerie)

        Dim LstSeries As IEnumerable(Of String) = (From x In ListaDocs Where x.TipoDoc = tipoDoc Select x.Serie).Distinct

        For Each serie As String In LstSeries

            LstDocSerie.Add(New DocSerie With {.Serie = serie,
                  .TipoDoc = tipoDoc})
        Next

        Dim LstDocSerieNotaCredito As New List(Of DocSerie)
        Dim TiposDocsNotaCredito = DadosAcesso.GetTiposDocsNotaCredito
        Dim LstSeriesNC As IEnumerable(Of String) = (From x In ListaDocs Where TiposDocsNotaCredito.Contains(x.TipoDoc) Select x.Serie).Distinct

        For Each serie As String In LstSeriesNC

            LstDocSerieNotaCredito.Add(New DocSerie With {.Serie = serie,
                  .TipoDoc = tipoDoc})
        Next

        LstDataUltimoDocFac = Ws.DaUltimaDataDocumento(ErroObtemData, LstDocSerie, tipoDoc)
        LstDataUltimoDocNC = Ws.DaUltimaDataDocumento(ErroObtemData, LstDocSerieNotaCredito, tipoDoc)

        ' With exactly one series, the date goes in the label. With several, or none, the list
        ' goes in the tooltip. For several, ProcessaListaDataUltimoDoc sets the label to "...".
        If LstDataUltimoDocFac.Count = 1 Then
            lblDataUltimoDoc.Text = ProcessaListaDataUltimoDoc(LstDataUltimoDocFac)
        Else
            ToolTip1.SetToolTip(lblDataUltimoDoc, ProcessaListaDataUltimoDoc(LstDataUltimoDocFac))
        End If
        If LstDataUltimoDocNC.Count = 1 Then
            lblDataDoUltimaNC.Text = ProcessaListaDataUltimoDoc(LstDataUltimoDocNC)
        Else
            ToolTip1.SetToolTip(lblDataDoUltimaNC, ProcessaListaDataUltimoDoc(LstDataUltimoDocNC))
        End If
    End Sub

    Private Function ProcessaListaDataUltimoDoc(lstDataUltimoDoc As List(Of DataUltimoDocumento)) As String

        Dim LstSeries As New StringBuilder
        Dim StrSerie As String = "Série: {0}, data: {1}"

        ' A single entry with a blank date reads "Sem documentos gerados". An empty list returns
        ' an empty string.
        If lstDataUltimoDoc.Any AndAlso lstDataUltimoDoc.Count = 1 Then
            Return If(String.IsNullOrWhiteSpace(lstDataUltimoDoc.First.Data), "Sem documentos gerados", lstDataUltimoDoc.First.Data).ToString
        Else
            If lstDataUltimoDoc.Count > 1 Then
                lblDataUltimoDoc.Text = "..."
                For Each data As DataUltimoDocumento In lstDataUltimoDoc
                    ' Two series give one line each, for example "Série: A, data: …" followed by
                    ' "Série: B, data: …".
                    LstSeries.AppendLine(String.Format(StrSerie, data.Serie, data.Data))
                Next
            End If
            Return LstSeries.ToString
        End If

    End Function
    Private Sub AlteraNomesControlos()
        Dim haS = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
        Me.dgtNif.HeaderText = haS
    End Sub


    Private Sub CarregaDados()
        Dim Agrupa As Boolean = ChkAgrupar.Checked
        Dim TipoDoc As String = ""
        If CmbTipoDoc.SelectedItem IsNot Nothing Then TipoDoc = CmbTipoDoc.SelectedValue
        Dim UsaNumProcCodcliente As Boolean = False
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then UsaNumProcCodcliente = True

        Dim IsAngola As Boolean = False
        If ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola) Then IsAngola = True

        ListaDocs = New List(Of Documento)

        Dim TiposDocsNotaCredito = DadosAcesso.GetTiposDocsNotaCredito
        Dim FatService As New FaturacaoService

        Dim LstIdAgenda As New List(Of Integer)
        For Each linha In DcLinhasAgendas
            Dim IdAgenda As Integer = linha.Key
            LstIdAgenda.Add(IdAgenda)
            Dim LstLinhasAgenda As List(Of LinhaAgenda) = linha.Value
            Dim Mensagem As String = ""
            ' An agenda missing from DcIdAgendaAno is generated with year 0.
            Dim ano As Integer = DcIdAgendaAno.Try(IdAgenda, 0)
            ' Agendas without student data produce no documents and are skipped without a message.
            If DcAgendaAluno.ContainsKey(IdAgenda) Then
                Dim Aluno As DadosAluno = DcAgendaAluno.Item(IdAgenda)
                If Agrupa Then
                    Dim FatDoc As List(Of Documento)

                    FatDoc = FatService.GeraListaDocumentosAgendaAgrupado(IdAgenda, ano, DadosAlunoUtils.
                        ConvertParaCliente(Aluno, SessionHelper.NIFEscola, DadosAcesso, Nothing), TipoDoc, Date.Now, Date.Now,
                                             DcProdutos, DcResponsaveis, LstLinhasAgenda, UsaNumProcCodcliente,
                                             ApplicationHelper.GetCnnStrIdent, IsAngola)
                    ListaDocs.AddRange(FatDoc)
                Else
                    Dim FatDoc As List(Of Documento) = FatService.GeraListaDocumentosAgendaIndividual(IdAgenda, ano, DadosAlunoUtils.
                        ConvertParaCliente(Aluno, SessionHelper.NIFEscola, DadosAcesso, Nothing), TipoDoc, Date.Now, Date.Now,
                                              DcProdutos, DcResponsaveis, LstLinhasAgenda,
                                                 UsaNumProcCodcliente, ApplicationHelper.GetCnnStrIdent, IsAngola)
                    ListaDocs.AddRange(FatDoc)
                End If
            End If
        Next

        ' Only for this one school NIF, grouped documents are split again by client, document type
        ' and series.
        If Agrupa AndAlso SessionHelper.NIFEscola = "600087611" Then
            'Aqui separar por cliente tipodoc e serie, /quando o nif é 600087611, adicionei esta nova regra/
            ListaDocs = FatService.AgrupaDocumentosPorClienteTipoSerie(ListaDocs)
        End If

        Dim tipoDocNc As String
        ' Credit notes are generated only when none were passed in. The result is kept in the
        ' field, so later reloads reuse the same list and a new DpDataNotaCredito is not applied
        ' to it.
        If _LstNotasCreditoProcessar Is Nothing Then
            tipoDocNc = DadosAcesso.GetPrimeiroTipoDoc(ExternalServices.TipoDoc.NotaCredito)
            ' If no credit-note document type is configured, no credit notes are generated.
            If Not String.IsNullOrEmpty(tipoDocNc) Then _LstNotasCreditoProcessar =
                (FatServ.GeraListaNotasDeCredito(DpDataNotaCredito.Value.Date,
                                                       LstAgendas, ApplicationHelper.GetCnnStrIdent,
                                                 ApplicationHelper.IsNIFMocambique(SessionHelper.NIFEscola),
                                                 tipoDocNc))
        End If

        If _LstNotasCreditoProcessar IsNot Nothing Then ListaDocs.AddRange(_LstNotasCreditoProcessar)

        Dim TiposDocsFaturas = DadosAcesso.GetTiposDocsFaturas
        For Each doc As Documento In ListaDocs
            ' The mode is reset on every load, so the DD marks follow the current type and
            ' mandates.
            doc.ModoPag = ""
            ' The DD mark needs two things. The client NIF or the responsible NIF must have an
            ' active mandate. The type chosen in the combo, not the document's own type, must be
            ' an invoice type.
            If (DcNifsMandatos.ContainsKey(doc.Cliente.Nif) OrElse DcNifsMandatos.ContainsKey(doc.NifResponsavel)) AndAlso _
                    TiposDocsFaturas.Contains(TipoDoc) Then
                ' The responsible must exist in DcResponsaveis. Otherwise the mandate alone does
                ' not set DD.
                If doc.RefIdResponsavel > 0 AndAlso DcResponsaveis.ContainsKey(doc.RefIdResponsavel) Then
                    Dim Responsavel As Responsavel = DcResponsaveis.Item(doc.RefIdResponsavel)
                    ' A responsible with no DD preference counts as DD. Only an explicit False
                    ' leaves the payment mode empty.
                    If Not Responsavel.PagtmoDD.HasValue Then
                        doc.ModoPag = "DD"
                    Else
                        If Responsavel.PagtmoDD.Value = True Then
                            doc.ModoPag = "DD"
                        End If
                    End If
                End If
            End If
        Next

        Dim TemNc As Boolean = ListaDocs.Exists(Function(x) TiposDocsNotaCredito.Contains(x.TipoDoc))
        If TemNc Then
            TabNotasCredito.Show()
        Else
            TabNotasCredito.Hide()
        End If

        If VerificaPodeMostrarCampoObs() Then
            MostraObservacoes(True)

        Else
            MostraObservacoes(False)
        End If

    End Sub
    Public Sub MostraResultados()
        CarregaDados()
        Preenche()
    End Sub

    Private Sub PreencheComboModoPagamento()
        Dim dt As New DataTable

        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        Dim Ws As New WsFaturacaoDocumentosV2(DadosAcesso)
        Dim LstModos As List(Of ModosPagamento)
        Dim ErroObtemModos As String = ""

        LstModos = Ws.GetModosPagamento(ErroObtemModos, False)

        ' DD is assigned per document from mandates in CarregaDados, so it is never offered as a
        ' manual choice.
        LstModos.RemoveAll(Function(x) x.CodMov = "DD")

        For Each mod_pag As ModosPagamento In LstModos
            dt.Rows.Add(mod_pag.CodMov, String.Concat(mod_pag.CodMov, " - ", mod_pag.Desc))
        Next
        dt.AcceptChanges()

        cmbModoPag.DataSource = dt
        cmbModoPag.DisplayMember = "Descricao"
        cmbModoPag.ValueMember = "ID"

        EscolheModo()
    End Sub

    Private Sub EscolheModo()
        Dim TipoDocSel As String = CmbTipoDoc.SelectedValue
        Dim TipoDoc As ConfigTipoDoc = DadosAcesso.TipoDocs.Find(Function(x) x.Tipo = TipoDocSel)
        ' An unknown document type leaves the combo unselected and the account visibility
        ' unchanged.
        If TipoDoc Is Nothing Then Exit Sub

        ' Angola: receipts (REC) default to NUM and every other type to MB. Elsewhere, the
        ' configured default is used, or NUM when that is empty.
        If Angola Then
            If TipoDocSel = "REC" Then
                cmbModoPag.SelectedValue = "NUM"
            Else
                cmbModoPag.SelectedValue = "MB"
            End If
        Else
            If Not String.IsNullOrEmpty(_confGeral.ModoPagPorDefeito) Then
                cmbModoPag.SelectedValue = _confGeral.ModoPagPorDefeito
            Else
                cmbModoPag.SelectedValue = "NUM"
            End If
        End If
        MudaVisibilidadeConta()

    End Sub

    Private Sub Preenche()
        DGResultados.Rows.Clear()
        Dim Index As Integer
        Dim Total As Double = 0
        Dim TemModoDD As Boolean = False
        Dim AnoActual = DateTime.Now.Year.ToString

        Dim TiposDocsNotaCredito = DadosAcesso.GetTiposDocsNotaCredito
        ' Credit notes are left out of this grid and its total. PreencheNC lists them.
        For Each doc As Documento In ListaDocs.FindAll(Function(x) Not TiposDocsNotaCredito.Contains(x.TipoDoc))
            ' The document value is the sum of its line values. For example, lines of 10.50 and
            ' 4.25 show as "14.75" followed by the currency.
            Dim Valor As Double = (From x In doc.LinhasDoc Select ValorLinha = x.Valor).Sum
            Total += Valor
            Dim ModoDD As String = ""
            If doc.ModoPag = "DD" Then
                ModoDD = "Sim"
                TemModoDD = True
            End If
            Dim linha_serie = doc.Serie
            Index = DGResultados.Rows.Add(doc.Cliente.Nome, doc.Cliente.Nif, ModoDD, linha_serie, Valor.ToString("0.00") + " " + ApplicationHelper.GetMoeda(SessionHelper.NIFEscola))

            ' The row keeps its Documento, so the selection can be mapped back to the document.
            DGResultados.Rows(Index).Tag = doc
            DGResultados.Rows(Index).Cells.Item(dgtEntidade.Index).ToolTipText = doc.Cliente.Nome
        Next
        TxtTotal.Text = Total.ToString("0.00") + " " + ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)

        ' While any document is DD and collection generation is checked, the document date is
        ' locked. When the box is unchecked, Enabled is left as it was.
        If chkGerarCobrancaDD.Checked Then
            DpDataDoc.Enabled = Not TemModoDD
        End If

        If TemModoDD AndAlso chkGerarCobrancaDD.Checked Then
            ToolTip1.SetToolTip(Me.DpDataDoc, "Não pode alterar porque tem documentos para Débitos Diretos")
        Else
            ToolTip1.SetToolTip(Me.DpDataDoc, "")
        End If
        PreencheNC()
        ' SeriesValidas returns True when the series are valid, so the panel shows only on False.
        Dim SeriesInvalidas As Boolean = SeriesValidas(False)
        pnlSeriesInvalidas.Visible = Not SeriesInvalidas

        ' The DD collection option appears only when at least one document is marked DD.
        chkGerarCobrancaDD.Visible = TemModoDD
    End Sub


End Class
