Imports Faturacao.DBASE
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Models.Documentos
Imports Faturacao.DBASE.Services.Cobrancas
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.DBASE.Services.Multibanco
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Services
Imports Gizmox.WebGUI.Forms

Partial Public Class JGestaoDocumentos
    Inherits MilaLia.Core.Web.FormBase
    Implements ISecure

    ' Chave: IdDoc  -  Valor: IdDoc Referencia

    Private Function EmailsValidos(LstDocs As List(Of Documento)) As List(Of String)
        Return Utils.EmailsValidos(LstDocs, _NIFEscola)
    End Function

    Private Sub BtEnviarEmail_Click(sender As System.Object, e As System.EventArgs) Handles BtEnviarEmail.Click
        Dim lstErros As List(Of String) = New List(Of String)
        If chkIncluirNC_NP.Checked Then
            lstErros = PreencheDadosEnvioFaturasNotasPagamento(False, True)
        Else
            lstErros = PreencheDadosEnvioVendas(False, True)
        End If
        ' The same address error can repeat for several documents, so duplicates are collapsed
        ' before display.
        lstErros = lstErros.Distinct.ToList

        If lstErros.Count > 0 Then
            ' DcDocsCliente was rebuilt by the Preenche call above. An empty dictionary means no
            ' document has a usable recipient, so every error is shown and nothing is offered for
            ' sending.
            If DcDocsCliente.Count = 0 Then
                'Se não existirem documentos válidos(E-mail) -> mostra todos os erros
                MyMsg.W(String.Join(vbNewLine, lstErros), "Erros")
            Else
                'Tem erros e documentos válidos
                Dim msg As String = "Existe(m) e-mail(s) inválido(s) ou em falta. Verifique o(s) e-mail(s) do(s) destinatário(s) do(s) documento(s) selecionado(s)."
                ' The callback runs only on "yes". It then sends just to the recipients that
                ' survive the cleanup in EnviarEmailComOuSemErros.
                MyMsg.YN((msg & vbNewLine & "Pretende enviar para os restantes?"), "Erros de Email", Sub() EnviarEmailComOuSemErros(True))
            End If
        Else
            EnviarEmailComOuSemErros(False)
        End If
    End Sub

    Private Sub EnviarEmailComOuSemErros(comErros As Boolean)
        If (comErros) Then
            Dim keys As List(Of String) = New List(Of String)
            For Each k As String In DcDocsCliente.Keys
                Dim LstDocs = DcDocsCliente(k)
                For Each doc In LstDocs
                    doc.Cliente.ListaEmails.RemoveAll(Function(x) String.IsNullOrEmpty(x))
                Next
                ' Empty addresses are stripped first. Any document still without a primary Email
                ' is then dropped, and a customer left with no documents is queued for removal.
                LstDocs.RemoveAll(Function(x) String.IsNullOrEmpty(x.Cliente.Email))
                If LstDocs.Count = 0 Then
                    keys.Add(k)
                End If
            Next
            ' Keys are removed in a second pass because removing entries from a Dictionary while
            ' enumerating its Keys throws InvalidOperationException.
            For Each k In keys
                If DcDocsCliente.ContainsKey(k) Then
                    DcDocsCliente.Remove(k)
                End If
            Next

            If DcDocsCliente.Count = 0 Then
                MyMsg.W("Não existem emails válidos para enviar documentos")
                Return
            End If
        End If

        Dim api As New Faturacao.API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
        Dim dadosOrg = api.Get(1)
        Dim mailCfg As String = AcessoServico.GetMail(ConnIdent)
        Dim MsgMailDocsVenda As String = dadosOrg.MsgEmaiDocsVenda
        Dim assuntoMail As String = dadosOrg.AssuntoDocsVenda

        Dim f As JConfirmaEnvioEmail = New JConfirmaEnvioEmail
        f.PopulateForm(mailCfg, assuntoMail, MsgMailDocsVenda, AddressOf SetDataAndCallProgressBar, DcDocsCliente)
        f.ShowDialog()
    End Sub

    Public Function PreencheDadosEnvioVendas(VeTodos As Boolean, ValidaEmail As Boolean) As List(Of String)
        Dim lsErros As List(Of String) = New List(Of String)

        Dim lst As List(Of DocumentoGeral) = New List(Of DocumentoGeral)
        For i = 0 To DGDocumentos.Rows.Count - 1
            Dim row As DataGridViewRow = DGDocumentos.Rows(i)
            ' A ticked cell always selects the row. An unticked or unset cell selects it only when
            ' VeTodos is True.
            Dim SelRow As Boolean = If(row.Cells(dgChkSelDoc.Index).Value, True, VeTodos)
            If SelRow Then
                Dim doc = TryCast(row.Tag, DocumentoDeVenda)
                Dim DocItem = New DocumentoGeral(doc.ExternalIDdoc, doc.CodEntidade, doc.NomeEntidade, doc.NIFEntidade, doc.TipoDoc, doc.TipoDocExternal, doc.Serie, doc.Numero, False)
                lst.Add(DocItem)
            End If
        Next

        'Agrupa todos com mesmos email juntos
        DcDocsCliente = Utils.GetDadosEnvioEmailDocumentosV2(lst, DadosAcesso)
        ' This separates selected documents whose recipients could not be resolved from an empty
        ' selection.
        If DcDocsCliente.Count = 0 AndAlso ValidaEmail Then
            If lst.Count > 0 Then
                lsErros.Add("Não foi possivel determinar os destinatários de email dos documentos selecionados")
            Else
                lsErros.Add("Não existem documentos selecionados para enviar")
            End If
            Return lsErros
        End If

        If ValidaEmail Then
            Dim lstDocs = DcDocsCliente.SelectMany(Function(x) x.Value).ToList
            lsErros = EmailsValidos(lstDocs)
            If lsErros.Count > 0 Then
                Return lsErros
            End If
        End If

        Return lsErros
    End Function

    Private Function PreencheDadosEnvioFaturasNotasPagamento(veTodos As Boolean, validaEmail As Boolean) As List(Of String)
        Dim lsErros As List(Of String) = New List(Of String)
        Dim lst As List(Of DocumentoGeral) = New List(Of DocumentoGeral)

        Dim listaIdsDocsGeral As New List(Of String)
        Dim lstDocsGeral As New List(Of DocumentoGeral)
        For Each row As DataGridViewRow In DGDocumentos.Rows
            Dim SelRow As Boolean = If(row.Cells(dgChkSelDoc.Index).Value, True, veTodos)
            If SelRow Then
                Dim doc = TryCast(row.Tag, DocumentoDeVenda)
                listaIdsDocsGeral.Add(doc.ExternalIDdoc)
                lstDocsGeral.Add(New DocumentoGeral(doc.ExternalIDdoc, doc.CodEntidade, doc.NomeEntidade, doc.NIFEntidade, doc.TipoDoc, doc.TipoDocExternal, doc.Serie, doc.Numero, False))
            End If
        Next

        Dim hashDocAssociados As New HashSet(Of String)

        ' With nothing selected, lst stays empty, and the grouping below yields no recipients.
        If listaIdsDocsGeral.Count > 0 Then
            listaIdsDocsGeral = listaIdsDocsGeral.Distinct.ToList
            Dim ServNotaPagamento As New Faturacao.Services.NotasPagamentoService
            Dim GetDocumentosIds = ServNotaPagamento.GetDocumentosIds(listaIdsDocsGeral)


            ' COLOCAR AQUI OS DOCS DAS NOTAS E AS NOTAS DE PAGAMENTO
            For Each np In GetDocumentosIds
                For Each dadosDoc In np.Documentos
                    lst.Add(New DocumentoGeral(dadosDoc.IdDoc, dadosDoc.Entidade, dadosDoc.NomeEntidade, dadosDoc.NIFEntidade, dadosDoc.TipoDoc, dadosDoc.TipoDocExt, dadosDoc.Serie, dadosDoc.Numero, False))
                    hashDocAssociados.Add(dadosDoc.IdDoc)
                Next
                ' The payment note itself is added with the last flag True, after the documents it
                ' covers.
                lst.Add(New DocumentoGeral(np.RefIDdoc, np.CodigoCli, np.NomeCliente, np.NifFaturacao, np.RefTipoDoc, np.RefTipoDoc, np.RefSerieDoc, np.RefNumDoc, True))
            Next

            For Each dg As DocumentoGeral In lstDocsGeral
                ' A selected document already sent as part of a payment note is not added a second
                ' time on its own.
                If Not hashDocAssociados.Contains(dg.ExternalIDdoc) Then
                    lst.Add(dg)
                End If
            Next

        End If

        'Agrupa todos com mesmos email juntos
        DcDocsCliente = Utils.GetDadosEnvioEmailDocumentosV2(lst, DadosAcesso)
        ' In this path a single message covers both "nothing selected" and "selected but no
        ' recipients".
        If DcDocsCliente.Count = 0 AndAlso validaEmail Then
            lsErros.Add("Não existem documentos selecionados para enviar")
            Return lsErros
        End If

        If validaEmail Then
            Dim lstDocs = DcDocsCliente.SelectMany(Function(x) x.Value).ToList
            lsErros = EmailsValidos(lstDocs)
            If lsErros.Count > 0 Then
                Return lsErros
            End If
        End If

        Return lsErros
    End Function

    Private Sub AbreObservacao(IdDoc As String, descrDoc As String, row As DataGridViewRow)
        Dim fo As JObservacoesInternas = New JObservacoesInternas()
        fo.PopulateForm(IdDoc, descrDoc)
        ' The lambda captures this row, so only it gets the notes icon after a save.
        AddHandler fo.GravouDados, Sub() GravouObs(row)
        fo.ShowDialog()
    End Sub

    Private Sub GravouObs(row As DataGridViewRow)
        row.Cells(colObsInt.Index).Value = MyResources.GetIcon(MyResourcesIcons.Notas)
    End Sub

    Private Sub txtCliente_EnterKeyDown(objSender As Object, objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtCliente.EnterKeyDown
        FiltraPreenche()
    End Sub

    Private Sub FiltraPreenche()
        Dim TipoVenda As String = CmbTipoVenda.SelectedValue
        Dim txtNome As String = txtCliente.Text.ToUpper

        ' Only the date part is compared, and both ends are inclusive.
        Dim LstFilter As List(Of DocumentoDeVenda) = _ListaVendas.FindAll(Function(x) x.DataDocumento.Value.Date >= DpDataInicio.Value.Date AndAlso x.DataDocumento.Value.Date <= DpDataFim.Value.Date)
        ' The search text is upper-cased before the case-sensitive Contains match on NomeEntidade.
        LstFilter = LstFilter.FindAll(Function(x) String.IsNullOrEmpty(txtNome) OrElse x.NomeEntidade.Contains(txtNome))
        If TipoVenda <> "T" Then
            ' Choosing Mensalidade also matches Novas_Mensalidades documents.
            LstFilter = LstFilter.FindAll(Function(x) CInt(x.TipoVenda) = CInt(TipoVenda) OrElse (CInt(TipoVenda) = CInt(TipoVendaEnum.Mensalidade) AndAlso CInt(x.TipoVenda) = CInt(TipoVendaEnum.Novas_Mensalidades)))
        End If

        If chkDD.Checked Then
            LstFilter = LstFilter.FindAll(Function(x) x.ModoPag = "DD")
        End If
        If chkNaoEnviadosPorEmail.Checked Then
            'Obtem todos os externalIdDoc que não constam no dicionario e adiciona-os
            Dim hashExIdDoc As HashSet(Of String) = New HashSet(Of String)
            For Each doc In LstFilter
                ' Documents with no send record at all are also treated as not emailed.
                If Not DicIdDocDetalheEnvio.ContainsKey(doc.ExternalIDdoc) Then
                    hashExIdDoc.Add(doc.ExternalIDdoc)
                End If
            Next
            For Each kv As KeyValuePair(Of String, DetalhesEnvioDocEmail) In DicIdDocDetalheEnvio
                Dim det As DetalhesEnvioDocEmail = kv.Value
                Dim key As String = kv.Key

                If det.NumEnvios = 0 Then
                    hashExIdDoc.Add(key)
                    Continue For
                End If

                ' A document counts as not yet emailed while every send so far has failed. Once
                ' any send succeeds (fewer errors than sends), it is left out of the set.
                If det.Erros.Count < det.NumEnvios Then
                    Continue For
                End If

                hashExIdDoc.Add(key)
            Next
            ' When the set ends up empty, the list stays unfiltered rather than being emptied.
            If hashExIdDoc.Count > 0 Then
                LstFilter = LstFilter.FindAll(Function(x) hashExIdDoc.Contains(x.ExternalIDdoc))
            End If
        End If

        PreencheGrid(LstFilter)
        VerificaRefreshTabs()

    End Sub

    Private Sub CarregaDados(ForceReload As Boolean)
        Dim cfgSrv As New Faturacao.API.V1.APIDocumentoObservacoes(ApplicationHelper.GetCnnStrIdent)
        _hashDocsComNotas = cfgSrv.GetIdsDocComObservacoes

        ' With a student set, loading is delegated entirely, and the period cache fields are left
        ' untouched.
        If _IdAluno > 0 Then
            CarregaDadosAluno(ForceReload)
        Else
            Dim DocService As DocumentosVendaService = New DocumentosVendaService
            Dim DocServGeral As DocumentosGeralService = New DocumentosGeralService

            ' The server is queried only when forced, on first load, or when the chosen period
            ' reaches outside the range last fetched. Narrowing the period is filtered in memory.
            If ForceReload OrElse _LstAgenda Is Nothing OrElse DpDataInicio.Value.Date < _DataFiltroInicio OrElse DpDataFim.Value.Date > _DataFiltroFim Then

                ' Only document types whose code starts with CodDocSD_SE are fetched. If none
                ' match, an empty code list is passed.
                Dim LstTpDocs As List(Of ConfigTipoDoc) = DadosAcesso.TipoDocs.FindAll(Function(x) x.CodTipoDoc.StartsWith(CodDocSD_SE))
                Dim CodTiposDocs As New List(Of String)
                If LstTpDocs.Count > 0 Then
                    CodTiposDocs.AddRange(LstTpDocs.Select(Function(x) x.CodTipoDoc))
                End If

                _LstIdsAgenda = DocServGeral.GetIdsAgendasDocumentosNoPeriodo(DpDataInicio.Value.Date, DpDataFim.Value.Date)

                _ListaVendas = DocService.GetDocumentosAgenda(DpDataInicio.Value.Date, DpDataFim.Value.Date, CodTiposDocs)
                _ListaVendas = _ListaVendas.OrderBy(Function(x) x.ModifiedOnExternal).ToList

                _LstAgenda = ApiAgenda.GetAgendasLstIds(_LstIdsAgenda)

                Dim lstIdsAlunos As List(Of Integer) = _LstAgenda.Select(Function(x) x.IdAluno).Distinct.ToList
                ListaAlunos = AlunosServ.GetAlunos(lstIdsAlunos, SessionHelper.NIFEscola)

                _dcAlunoProcesso = New Dictionary(Of String, String)
                For Each al In ListaAlunos
                    ' Item assignment overwrites duplicates, so the last student with a given NIF
                    ' wins instead of throwing.
                    _dcAlunoProcesso.Item(al.Nif) = al.NumProcesso.ToString
                Next

                ' Fresh data invalidates every dependent tab, so each is flagged for reload.
                _NeedRefreshNotasCredito = True
                _NeedRefreshNotasDebito = True
                _NeedRefreshLiquidacoes = True
                _NeedRefreshNotasLancamento = True
                _NeedRefreshNotasPagamento = True

                Dim Srv As New Faturacao.Services.FaturacaoService
                DicIdDocDetalheEnvio = Srv.GetDicIdDocDetalhesEnvioEmail

                ' These record the fetched range that drives the reload test above.
                ' _DataDocInicio/_DataDocFim below record the range shown.
                _DataFiltroInicio = DpDataInicio.Value.Date
                _DataFiltroFim = DpDataFim.Value.Date

                Dim servconfig As New ConfigMultibancoService
                'Carregar referencias de MB
                Dim servMBClient = servconfig.GetService
                ' MB references are reloaded only when a Multibanco service is configured.
                ' Otherwise _hashIdsDocsReferencias keeps whatever it held before.
                If servMBClient IsNot Nothing Then
                    CarregaReferencias()
                End If
            End If

            _DataDocInicio = DpDataInicio.Value.Date
            _DataDocFim = DpDataFim.Value.Date

            VerificaRefreshTabs()
        End If
    End Sub

    Private Sub CarregaReferencias()
        Dim lstDocsOrigem As List(Of String) = _ListaVendas.Select(Function(x) x.ExternalIDdoc).Distinct.ToList

        Dim ServRef = New ReferenciasDocService
        _hashIdsDocsReferencias = ServRef.DaDicIdDocReferenciaMBDoDocumento(lstDocsOrigem)


    End Sub

    Private Sub CmbTipoVenda_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbTipoVenda.SelectedValueChanged

        ' Only a change made by the user, while the combo has focus, refilters. Programmatic
        ' changes such as loading items do not.
        If Not CmbTipoVenda.Focused Then
            Exit Sub
        End If
        FiltraPreenche()
    End Sub

End Class
