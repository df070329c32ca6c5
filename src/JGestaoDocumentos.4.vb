Imports System.IO
Imports System.Net
Imports MilaLia.Core.Web
Imports MilaLia.Core.Shared
Imports Faturacao.Logs
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.DBASE.Services.Multibanco
Imports Faturacao.Services

Partial Public Class JGestaoDocumentos
    Inherits FormBase
    Implements ISecure

    'Lista de Agendas do Periodo sem Fisico ou Relatorio

    'Lista de Ids de Agenda do Periodo sem Fisico ou Relatorio

    'Dc de Id do Aluno e Responsável

    'Caso seje Inicio dos C não Faz reload das outras TABS

    'Forçar o Recarregamento dos Relatorio de Notas de Credito

    'Forçar o Recarregamento dos Relatorio de Notas de Debito

    'Forçar o Recarregamento dos Relatorio de Liquidacoes

    'Forçar o Recarregamento dos Relatorio de Notas de Lancamentos

    'Forçar o Recarregamento dos Relatorio de Recibos de Pagamento

    'Id de Documento e DAdos de Envio de Email

    ''' <summary>
    ''' Loads agenda, sales documents and pupils when needed. It then adds, in memory, the selected
    ''' pupil's and guardians' documents that exist in the billing service but not in the agenda.
    ''' </summary>
    Private Sub CarregaDadosAluno(ForceReload As Boolean)

        ' The cached lists are reloaded only on first use, on request, or when the picked range
        ' reaches outside the range last loaded. Narrowing the range reuses the cache, so a later
        ' start date or an earlier end date fetches nothing new.
        If _LstAgenda Is Nothing OrElse ForceReload OrElse Me.DpDataInicio.Value.Date < Me._DataFiltroInicio OrElse Me.DpDataFim.Value.Date > Me._DataFiltroFim Then

            _LstAgenda = ApiAgenda.GetAgendasLstIds(Me._LstIdsAgenda)

            Dim DocServ As New DocumentosVendaService

            'Regista a Tipologia de Documento que estão na Config do Aluno

            Dim lstTiposDocRec As List(Of ConfigTipoDoc) = Me.DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoDocRec = True)

            Dim LstTipoDocRec As New List(Of String)

            If lstTiposDocRec.Count > 0 Then
                ' Documents whose type is marked TipoDocRec are excluded from the sales list. The
                ' same types are sent to the service as exceptions and filtered again from its
                ' answer.
                LstTipoDocRec.AddRange(lstTiposDocRec.Select(Function(x) x.CodTipoDoc))
            End If

            'Dc de Documentos de Vendas($Resumo) que é Usado nos DC de Docs de Cliente(Vendas e Pagamentos)
            Me._ListaVendas = DocServ.GetDocumentosAgenda(Me._LstIdsAgenda).FindAll(Function(x) LstTipoDocRec.Contains(x.TipoDoc) = False)
            Me._ListaVendas = Me._ListaVendas.OrderBy(Function(x) x.ModifiedOnExternal).ToList

            Dim LstIdsAlunos As List(Of Integer) = Me._LstAgenda.Select(Function(x) x.IdAluno).Distinct().ToList()
            Me.ListaAlunos = Me.AlunosServ.GetAlunos(LstIdsAlunos, Me.SessionHelper.NIFEscola)

            'Dc de Processos dos Alunos
            Me._dcAlunoProcesso = New Dictionary(Of String, String)
            For Each a As ExternalServices.Domain.DadosAluno In Me.ListaAlunos
                ' Item assignment overwrites rather than adding, so pupils sharing a NIF keep the
                ' process number of the last pupil in the list.
                Me._dcAlunoProcesso.Item(a.Nif) = a.NumProcesso.ToString
            Next

            ' Every tab is marked stale after a reload, so VerificaRefreshTabs rebuilds each one.
            Me._NeedRefreshNotasCredito = True
            Me._NeedRefreshNotasDebito = True
            Me._NeedRefreshLiquidacoes = True
            Me._NeedRefreshNotasLancamento = True
            Me._NeedRefreshNotasPagamento = True

            Dim FatServ As New Faturacao.Services.FaturacaoService
            Me.DicIdDocDetalheEnvio = FatServ.GetDicIdDocDetalhesEnvioEmail()

            Dim Api As New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
            ' The history lookup below uses this access record, not DadosAcesso.
            Dim Acesso As AcessoServico = Api.Get(1)

            Dim WsDocs As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(Acesso)

            Dim msgErro As String = ""

            'Dc de IDs de Documentos Sincronizados da Agenda. Serve para não gravar Docs Duplicados
            Dim IDsDocsAgenda As New HashSet(Of String)(Me._ListaVendas.Select(Function(x) x.ExternalIDdoc).Distinct().ToList(), StringComparer.OrdinalIgnoreCase)

            ' If the selected pupil is not among the loaded pupils, no documents are fetched from
            ' the service. The filter range below is still recorded as loaded.
            Dim aluno As ExternalServices.Domain.DadosAluno = Me.ListaAlunos.FirstOrDefault(Function(x) x.IdAluno = Me._IdAluno)

            Dim ListaCodEntidades As New List(Of String)

            'Para ir buscar documentos ao Inovar ou ao Sage é preferivel ir pelo CodEntidade
            If aluno IsNot Nothing Then

                ' For these integrations the pupil's NIF is first resolved to the client's
                ' CodEntidade. If no client is found, only the guardians' NIFs are searched.
                If Faturacao.Services.FaturacaoService.UsaInovarSIGE(Me.SessionHelper.NIFEscola) OrElse Faturacao.Services.FaturacaoService.UsaInovar_SAGE(Me.SessionHelper.NIFEscola) Then

                    Dim msgNaoSincronizados As String = ""
                    Dim WsClientes As New ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes(Me.DadosAcesso)

                    Dim ClienteAluno As ExternalServices.Domain.DadosCliente = WsClientes.GetClienteNif(aluno.Nif, msgNaoSincronizados)

                    If ClienteAluno IsNot Nothing Then
                        ListaCodEntidades.Add(ClienteAluno.CodEntidade)
                    End If

                Else
                    ListaCodEntidades.Add(aluno.Nif)
                End If

                'Codigo entidades dos Responsaveis. Adiciona Também os Documentos de Responsabéis

                Dim ListaCodEntidadesResp As IEnumerable(Of String) = Me.DcResponsaveis.Where(Function(x) x.Value.IdAluno = Me._IdAluno).Select(Function(x) x.Value.Nif)

                ' Documents issued to the guardians of the selected pupil are fetched as well.
                If ListaCodEntidadesResp.Any() Then
                    ListaCodEntidades.AddRange(ListaCodEntidadesResp)
                End If

                'DC de Tipodocs que Contem Docs de Receber. Já forçados que deem erro

                Dim lstTipoDocsException As New List(Of String)
                lstTipoDocsException.AddRange(LstTipoDocRec)

                Dim LstDocsHistorico As New List(Of ExternalServices.Domain.DocumentosHistorico)

                ' With Inovar_SAGE no history is requested, so LstDocsHistorico stays empty and no
                ' documents are added for the pupil.
                If Faturacao.Services.FaturacaoService.UsaInovar_SAGE(Me.SessionHelper.NIFEscola) = False Then
                    'Carrega os Documentos.
                    'Filtro quando vai buscar só os documentos de Vendas. Ao nivel do Servico

                    LstDocsHistorico = WsDocs.GetDocumentosHistorico(msgErro, New ExternalServices.Domain.DadosFiltro(ListaCodEntidades, Me.DpDataInicio.Value.Date, Me.DpDataFim.Value.Date, False, lstTipoDocsException, Nothing, ExternalServices.Domain.DadosFiltro.DataPesquisa.DataDocumento))

                End If

                'Filtro quando vai buscar só os documentos de Vendas

                Dim LstDocsHistoricoFiltro As List(Of ExternalServices.Domain.DocumentosHistorico) = LstDocsHistorico.FindAll(Function(x) x.TipoDoc Is Nothing OrElse LstTipoDocRec.Contains(x.TipoDoc) = False)

                'DC de DocsHistorico dos DocsCatalogo onde são preenchidos os campos IDdocProcessar e TipoPreco
                Dim DcIdDocsProcessados As New HashSet(Of String)

                'Sera usado para decidir se Vai ou não re-Carregar o DC dos Documentos 
                Dim CarregarDcDocsVenda As Boolean = False

                For Each DocHistorico As ExternalServices.Domain.DocumentosHistorico In LstDocsHistoricoFiltro

                    'Documento ja Existe
                    If IDsDocsAgenda.Contains(DocHistorico.Iddoc) Then

                        'Está Anulado
                        If DocHistorico.Anulado = True AndAlso DocHistorico.ValorTotal < 0 Then
                            DocHistorico.ValorTotal = Math.Abs(DocHistorico.ValorTotal)
                        End If

                        'Continue onde Não Grava Documento. Já existe

                        Continue For
                    End If

                    'Já existe no Servidor 2 , Não grava
                    If DcIdDocsProcessados.Contains(DocHistorico.Iddoc) Then
                        ' Skips a repeated Iddoc within the same service response, so each
                        ' document is added to _ListaVendas once. This set uses the default
                        ' comparer, unlike IDsDocsAgenda.
                        Continue For
                    End If


                    ' The new document is only appended to _ListaVendas; this method does not
                    ' store it anywhere.
                    Dim DocVenda As New DBASE.Models.Documentos.DocumentoDeVenda(0, DocHistorico.Iddoc, DocHistorico.Entidade, DocHistorico.NomeEnt,
                                                                                 DocHistorico.NIF,
                                                                                 DocHistorico.TipoDoc, DocHistorico.TipoDoc,
                                                                                 DocHistorico.Serie, DocHistorico.NumDoc, DocHistorico.DataDoc, DocHistorico.DataVenc, DocHistorico.ValorTotal,
                                                                                 DocHistorico.Anulado,
                                                                                 DocHistorico.CAE, "", DocHistorico.ModoPag, DocHistorico.CondPag,
                                                                                 DocHistorico.DataIntroducao, DocHistorico.DataUltimaActualizacao, 0, "", "", False)

                    'Caso exista forma de Decidir Para que escola é Melhor Opcao passar o Responsavel como Entidade.

                    If Me.ApplicationHelper.IsNIF_NumProcessoCodigoCliente(Me.SessionHelper.NIFEscola) Then
                        'Vai Guardar a Entidade Externa Correntamente É preciso para os relatórios
                        DocVenda.NIFEntidade = DocHistorico.Entidade
                    End If

                    CarregarDcDocsVenda = True

                    Me._ListaVendas.Add(DocVenda)

                    'Lista de DC de Id de Documentos processados
                    'Evita gravar mais do que uma vez o mesmo IdDoc na Tabela de Processamento
                    DcIdDocsProcessados.Add(DocVenda.ExternalIDdoc)

                Next

                If CarregarDcDocsVenda Then
                    ' The list is sorted again only when documents were appended, keeping the same
                    ' order as after the load above.
                    Me._ListaVendas = Me._ListaVendas.OrderBy(Function(x) x.ModifiedOnExternal).ToList
                End If

            End If

            ' This records the range actually loaded and is what the reload test above compares
            ' against.
            Me._DataFiltroInicio = Me.DpDataInicio.Value.Date
            Me._DataFiltroFim = Me.DpDataFim.Value.Date

            Dim ConfigMultibancoApi As New ConfigMultibancoService()
            Dim RefMBWayService As ExternalServices.Multibanco.IReferenciasMultibanco = ConfigMultibancoApi.GetService()
            ' Multibanco references are loaded only when a Multibanco service is configured.
            If RefMBWayService IsNot Nothing Then
                CarregaReferencias()
            End If

        End If
        ' The displayed range is updated on every call, even when nothing was reloaded.
        Me._DataDocInicio = Me.DpDataInicio.Value.Date
        Me._DataDocFim = Me.DpDataFim.Value.Date
        VerificaRefreshTabs()
    End Sub

    Private Sub chkSelTodosVendas_Click(sender As Object, e As EventArgs) Handles chkSelTodosVendas.Click

        Me.DGDocumentos.Visible = False

        For i As Integer = 0 To DGDocumentos.Rows.Count - 1 Step +1
            Dim row As Gizmox.WebGUI.Forms.DataGridViewRow = Me.DGDocumentos.Rows(i)
            row.Cells(Me.dgChkSelDoc.Index).Value = Me.chkSelTodosVendas.Checked
        Next

        Me.DGDocumentos.Visible = True


    End Sub

    Private Sub chkDD_Click(sender As Object, e As EventArgs) Handles chkDD.Click

        FiltraPreenche()

    End Sub

    Private Sub BtImprimirTodasVendas_Click(sender As Object, e As EventArgs) Handles BtImprimirTodasVendas.Click

        ' These selection rules are repeated in ConfirmouImprimirTodos, which builds the actual
        ' list; both must stay the same or the count shown here will not match what is printed.
        If Me.DGDocumentos.Rows.Count = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Exit Sub
        End If

        'Nº de Documentos a Imprimir
        Dim NumDocsImprimir As Integer = 0

        'Validar a grid por causa do documento
        For Each Row As Gizmox.WebGUI.Forms.DataGridViewRow In Me.DGDocumentos.Rows

            ' An empty cell converts to False, so rows never ticked count as not selected.
            Dim checkBoxValue As Boolean = CType(Row.Cells(Me.dgChkSelDoc.Index).Value, Boolean)

            If checkBoxValue = False Then
                'Não é para Processar
                Continue For
            End If

            Dim Doc As DBASE.Models.Documentos.DocumentoDeVenda = TryCast(Row.Tag, DBASE.Models.Documentos.DocumentoDeVenda)

            If Doc Is Nothing Then
                Continue For
            End If

            If String.IsNullOrEmpty(Doc.ExternalIDdoc) Then
                Continue For
            End If
            'Imprime

            NumDocsImprimir += 1

        Next

        If NumDocsImprimir = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Exit Sub
        End If

        Dim FrmEmailImprimir As New JConfirmaEnvioEmail
        FrmEmailImprimir.PopulateForm(AddressOf ConfirmouImprimirTodos, Me.DcDocsCliente)
        FrmEmailImprimir.ShowDialog()

    End Sub

    Private Sub ConfirmouImprimirTodos(ByVal IdVia As Integer, ByVal folhaA5 As Boolean, incluiLogotipo As Boolean)

        Me.IdVia = IdVia
        Me.FormatoA5 = folhaA5
        Me.ComLogotipo = incluiLogotipo

        'Inicializar a Bar de Progresso

        Me.TodosDocumentos = New List(Of ExternalServices.Domain.Documento)

        For Each Row As Gizmox.WebGUI.Forms.DataGridViewRow In Me.DGDocumentos.Rows

            Dim checkBoxValue As Boolean = CType(Row.Cells(Me.dgChkSelDoc.Index).Value, Boolean)

            If checkBoxValue = False Then
                'Não é para Processar
                Continue For
            End If

            Dim Doc As DBASE.Models.Documentos.DocumentoDeVenda = TryCast(Row.Tag, DBASE.Models.Documentos.DocumentoDeVenda)

            If Doc Is Nothing Then
                Continue For
            End If

            If String.IsNullOrEmpty(Doc.ExternalIDdoc) Then
                Continue For
            End If

            Dim item As ExternalServices.Domain.Documento = New ExternalServices.Domain.Documento
            item.IDdoc = Doc.ExternalIDdoc
            item.TipoDocumento = Doc.TipoDoc
            item.Cliente.NIFFaturacao = Doc.NIFEntidade
            Me.TodosDocumentos.Add(item)

        Next

        If Me.TodosDocumentos.Count = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Exit Sub
        End If

        Me._NIFEscola = Me.SessionHelper.NIFEscola

        Dim pbar As New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString, "A processar")
        pbar.Run(Sub() ExecutarImprimirTodasVendas(pbar), Sub() ConcluiuImprimirTodasVendas())
        pbar.ShowDialog()

    End Sub

    Private Sub ExecutarImprimirTodasVendas(pbar As TaskBarEx.FrmProgressBar)

        Me._ErroBarraProgressoTodasVendas = ""

        Me.Pdf = Nothing

        ' There is one step per document plus one final step. For example, 3 documents give a
        ' maximum of 4, with progress reported at 1, 2 and 3 after each print. The Finally block
        ' reports 4 even after an error, so the bar always completes.
        Dim MaxValueProgressBar As Integer = Me.TodosDocumentos.Count + 1

        pbar.SetMinMaxProgressBar(0, MaxValueProgressBar)
        pbar.ReportProgress(0)

        Try
            Dim WsFat As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(Me.DadosAcesso)

            If Me.TodosDocumentos.Count > 0 Then

                Dim TextoIban As String = Faturacao.Web.Utils.TextoParaIBAN(DadosAcesso)

                Dim ListaStreamPdf As New List(Of IO.Stream)
                Dim i = 0

                For Each Doc As ExternalServices.Domain.Documento In Me.TodosDocumentos

                    Dim MsgErro As String = ""
                    ' This local Pdf shadows the field. The field is set only by the merge below.
                    Dim Pdf As Byte() = WsFat.ImprimirDocumentos(Doc, Me.FormatoA5, Me.ComLogotipo, TextoIban, Me.ConnIdent, Me.IdVia, Me.ApplicationHelper.TaxaEuroMeticais, MsgErro)

                    ' One failed print aborts the whole batch. Me.Pdf stays Nothing and the
                    ' message is shown in ConcluiuImprimirTodasVendas, so no partial merged file
                    ' is sent.
                    If (Pdf Is Nothing) Then
                        Throw New Exception("O ocorreu um erro ao imprimir. A impressão será cancelada, por favor tente novamente.")
                    End If

                    Dim stream As IO.Stream = New MemoryStream(Pdf)

                    ListaStreamPdf.Add(stream)

                    i += 1
                    pbar.ReportProgress(i)
                Next

                If ListaStreamPdf.Count > 0 Then
                    Me.Pdf = Utils.JuntarVariosPDFsNumSo(ListaStreamPdf)
                End If
            End If
        Catch ex As Exception
            Me._ErroBarraProgressoTodasVendas = ex.Message
        Finally
            pbar.ReportProgress(MaxValueProgressBar)
        End Try

    End Sub

    Private Sub ConcluiuImprimirTodasVendas()

        ' An error takes precedence: it is shown and no file is sent.
        If Me._ErroBarraProgressoTodasVendas <> "" Then
            Dim Diag As New JAvisos()
            Diag.PopulateForm(New List(Of String) From {Me._ErroBarraProgressoTodasVendas})
            Diag.ShowDialog()
            Exit Sub
        End If

        ' This is reached without an error only when no merged PDF was produced.
        If Me.Pdf Is Nothing Then
            MyMsg.W("Não foi possivel imprimir o documento. Por favor aguarde uns segundos e tente novamente.")
        Else
            Me.SendFile(Me.Pdf, "Documentos.pdf", DownloadContentType.Pdf)
        End If

    End Sub

    Private Sub btnAnularDocumento_Click(sender As Object, e As EventArgs) Handles btnAnularDocumento.Click

        Dim LinhaDoc As Gizmox.WebGUI.Forms.DataGridViewRow = Me.DGDocumentos.CurrentRow
        If LinhaDoc Is Nothing Then
            MyMsg.W("Indique o Documento que pretende Anular")
            Exit Sub
        End If

        Dim Doc As DBASE.Models.Documentos.DocumentoDeVenda = TryCast(LinhaDoc.Tag, DBASE.Models.Documentos.DocumentoDeVenda)

        If Doc Is Nothing Then
            MyMsg.W("Não é possivel Anular o Documento.")
            Exit Sub
        End If

        'Parametrizar se é possível anular apenas no mês corrente
        Dim ConfigSrv As New ConfiguracoesGeraisService(Me.ApplicationHelper.CnnIdent)
        Dim config As ExternalServices.Domain.ConfiguracoesGerais = ConfigSrv.GetConfiguracoesGerais()
        ' This only applies to users who are not Inovar users, and only when the setting is on.
        ' Month and year must both match today's, so a document dated 31 March cannot be cancelled
        ' on 1 April.
        If Not Me.SessionHelper.TipoUtilizadorInovar AndAlso (config.PermitirAnularFASoNoMes And (Doc.DataDocumento.Value.Month <> Date.Now.Month OrElse Doc.DataDocumento.Value.Year <> Date.Now.Year)) Then
            MyMsg.W("Não é possivel Anular o Documento. Está fora do mês em que foi faturado")
            Exit Sub
        End If
        VerificaMensagemConfirmacaoAnular(Doc)

    End Sub

    Private Sub VerificaMensagemConfirmacaoAnular(ByVal Doc As DBASE.Models.Documentos.DocumentoDeVenda)

        Dim wsFatDocs As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(Me.DadosAcesso)
        Dim resposta As ExternalServices.Domain.APIResponse(Of Boolean) = wsFatDocs.DocumentoExportadoSAFT(Doc.ExternalIDdoc)
        ' Any failed SAF-T check other than NotFound ends here silently, with no confirmation and
        ' no message. A NotFound response still goes on to the confirmation and uses whatever
        ' resposta.Dados holds.
        If (Not resposta.Success) Then
            If resposta.StatusCode <> System.Net.HttpStatusCode.NotFound Then
                Return
            End If
        End If
        Dim exportadoSAFT As Boolean = resposta.Dados
        If exportadoSAFT Then
            Dim mensagem As String = "O documento " & Doc.GetDescricaoDoc() & " já foi exportado para SAF-T pelo que deverá ser novamente comunicado à AT através da exportação do ficheiro SAF-T do mês de {0}. Pretende continuar com a anulação?"
            ' {0} becomes the name of the document's month, which is the SAF-T file that has to be
            ' exported again.
            mensagem = String.Format(mensagem, Utils.NomeDoMes(Doc.DataDocumento.Value.Month))
            MyMsg.YN(mensagem, AddressOf AnularDocumento, Doc)
        Else
            MyMsg.YN("Deseja Anular o Documento " & Doc.GetDescricaoDoc() & " ?", AddressOf AnularDocumento, Doc)
        End If

    End Sub

    Private Sub AnularDocumento(ByVal obj As Object)

        Dim Doc As DBASE.Models.Documentos.DocumentoDeVenda = TryCast(obj, DBASE.Models.Documentos.DocumentoDeVenda)

        If Doc Is Nothing Then
            MyMsg.W("Não é possivel Anular o Documento.")
            Exit Sub
        End If

        ' Cancelling is refused while documents are being generated, even by another user.
        If Me.ApplicationHelper.EstaAGerarDocumentoAgenda Then
            MyMsg.W("Não pode continuar porque outro utilizador já está a gerar documentos.")
            Exit Sub
        End If

        Dim wsFat As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)

        Dim MsgSucesso As String = ""

        ' This name is used both for the agenda update and for the log entry below.
        _Utilizador = Utils.DaNomeUtilizador()

        ' MsgSucesso holds the service's message. It is shown on failure and replaced on success.
        Dim SucessoAnulado As Boolean = wsFat.AnulaDoc(Doc.ExternalIDdoc, MsgSucesso)

        Dim MsgAviso As String = ""

        'Se o documento for anulado, é necessário actualizar os documentos da agenda para manter consistência
        If SucessoAnulado Then

            MsgSucesso = "Doc. Anulado"

            Dim DocServ As New Faturacao.DBASE.Services.Documentos.DocumentosVendaService()
            ' The document is already cancelled in the billing service at this point. If the
            ' agenda update fails, nothing reverts that cancellation; the user only gets a
            ' warning.
            Dim sucessoAnuladoAgenda As Boolean = DocServ.AnulaDocumento(Doc.ExternalIDdoc, _Utilizador)

            'Aqui nao ha nada a fazer
            If Not sucessoAnuladoAgenda Then
                MsgAviso = "O Documento foi anulado, mas um erro impediu de concluir o processo de gravação na agenda onde o documento foi emitido"
                MyMsg.W(MsgAviso)
            End If

            ' This forces a reload so the cancelled document shows its new state.
            CarregaDados(True)
            FiltraPreenche()

        Else
            MyMsg.W(MsgSucesso)
        End If

        Dim LogServ As New LogsService

        Dim Documento As New Faturacao.ExternalServices.Domain.Documento
        Documento.IDdoc = Doc.ExternalIDdoc
        Documento.Numero = Doc.Numero
        Documento.TipoDocumento = Doc.TipoDoc
        Documento.Serie = Doc.Serie

        ' A log entry is written whether or not the cancellation succeeded. The text is
        ' "MsgSucesso:MsgAviso", for example "Doc. Anulado:" when everything succeeded.
        LogServ.GravaLogAnularDocumento(Documento, Me.IDUtilizador, "JGestaoDocumentos ()=> AnularDocumento", MsgSucesso & ":" & MsgAviso, Me._Utilizador)

    End Sub

    Public Sub ConfiguraPermissoes() Implements ISecure.ConfiguraPermissoes

        Dim IdUtilizadorSessao As Integer = Me.SessionHelper.PKUtilizador

        ' Inovar users and the session user with key 5 always see the button, without any
        ' permission lookup.
        If Me.SessionHelper.TipoUtilizadorInovar OrElse IdUtilizadorSessao = 5 Then
            Me.btnAnularDocumento.Visible = True

            Exit Sub
        End If

        ' Without configured permissions, the button keeps its design-time visibility.
        If Me.ApplicationHelper.TemPermissoesConfiguradas() = False Then
            Exit Sub
        End If

        'Permissões genéricas
        Dim PermServ As New Faturacao.Services.PermissoesService(Me.ApplicationHelper.GetCnnStrIdent, Me.ApplicationHelper.CnnUtilizadores)
        Dim Rslt As ExternalServices.Domain.FuncionarioPermissoes = PermServ.GetFuncionarioConfiguracoes(IdUtilizadorSessao)

        Dim Permissao As ExternalServices.Domain.PermissaoFuncionario = Rslt.Permissoes.FirstOrDefault(Function(x) x.Funcionalidade = ExternalServices.Domain.TipoFuncionalidade.AnularDocumento)
        Dim PermiteAnularDocs As Boolean = False
        If Permissao IsNot Nothing Then
            ' A missing permission entry means not allowed, unless the user type grants access
            ' below.
            PermiteAnularDocs = Permissao.Permite
        End If

        Me.btnAnularDocumento.Visible = (PermiteAnularDocs OrElse Me.SessionHelper.TipoUtilizadorProgramaAdministrador OrElse Me.SessionHelper.TipoUtilizadorInovar OrElse Me.SessionHelper.TipoUtilizadorServicos)

    End Sub

    Private Sub btnFiltar_Click(sender As Object, e As EventArgs) Handles btnFiltar.Click

        ' False keeps the cached data unless the range was widened.
        Me.CarregaDados(False)
        'Validacao se Processa ou não email. Depois de ter DC's Carregados
        Me.PreencheGridEmails()
        Me.FiltraPreenche()

    End Sub

    Private Sub JGestaoDocumentos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Tab changes refresh the tabs unless _InicioC is set.
        AddHandler TabControl1.SelectedIndexChanged, AddressOf TabControl1_Mudou

    End Sub

    Private Sub TabControl1_Mudou(sender As Object, e As EventArgs)

        If _InicioC Then
            Exit Sub
        End If

        VerificaRefreshTabs()

    End Sub

End Class
