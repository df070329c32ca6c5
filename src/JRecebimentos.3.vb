Imports Faturacao.Web.ApplicationHelper
Imports System.Linq
Imports Faturacao.ExternalServices
Imports Faturacao.Services
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.DBASE.Models
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Models.AgendasEventos
Imports Faturacao.DBASE.Models.Documentos
Imports Faturacao.ExternalServices.WebServiceFaturacao
Imports System.Configuration
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.ExternalServices.Enumerados
Imports Faturacao.DBASE.Services.Artigos
Imports Faturacao.DBASE.Services
Imports Faturacao.DBASE.Services.Multibanco
Imports Faturacao.Logs
Imports InovarMais.Reporting
Imports Faturacao.DBASE.Services.Admin.Colaboradores
Imports Faturacao.DBASE.Models.Admin
Imports Gizmox.WebGUI.Common.Resources
Imports InovarMais.Core


Partial Public Class JRecebimentos
    Inherits InovarMais.Core.Web.FormBase


#Region "Propriedades"
    Private _IxbeTor As Boolean

#End Region

#Region "Gravar documento"

    ''' <summary>
    ''' Creates the receipt for the selected documents and, when asked, an advance receipt for the
    ''' excess. Every outcome is added to ListaResultados. EstaAGerarDocumentoAgenda is reset on
    ''' every exit path.
    ''' </summary>
    Private Sub Executar(ByVal valorExcesso As Double, ByVal criaReciboAdiantamento As Boolean, ByVal tipoRAD As String, ByVal numCheque As String, ByVal bancoCheque As String, ByVal idBanco As String, ByVal contaBancaria As String)

        _ErroBarraProgresso = ""
        Dim max As Integer = 3
        Dim codIvaEscolhido As String = ""

        If criaReciboAdiantamento Then
            Dim ivaServ As New Services.IvaService
            Dim lista As List(Of CodigosIVA) = ivaServ.GetListaTaxaIva(GetCnnStrIdent)

            ' The zero-rate VAT code for the advance receipt is tried by exemption reason in the
            ' order M99, M10, M07. If none exists, codIvaEscolhido stays empty and is passed on as
            ' such.
            Dim iva As CodigosIVA = lista.Find(Function(x) x.Taxa = 0 AndAlso x.CodigoMotivoIsencao = "M99")
            If Not iva Is Nothing Then
                codIvaEscolhido = iva.CodIva
            End If

            If codIvaEscolhido = "" Then
                iva = lista.Find(Function(x) x.Taxa = 0 AndAlso x.CodigoMotivoIsencao = "M10")
                If Not iva Is Nothing Then
                    codIvaEscolhido = iva.CodIva
                End If
            End If

            If codIvaEscolhido = "" Then
                iva = lista.Find(Function(x) x.Taxa = 0 AndAlso x.CodigoMotivoIsencao = "M07")
                If Not iva Is Nothing Then
                    codIvaEscolhido = iva.CodIva
                End If
            End If
        End If

        Try

            ' The bar runs from 1 to 3: preparing, creating the receipt, done.
            PBar.SetMinMaxProgressBar(1, max)
            PBar.ReportProgress(1, "", "preparar dados...")

            Dim ws As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)

            '-1 impedir que o utilizador feche o pidGeral enquanto gera doc na agenda
            ApplicationHelper.EstaAGerarDocumentoAgenda = True

            Dim serv As New DocumentosLiquidacaoService

            Dim lstIdsAgenda As List(Of Integer) = LstDoc.Select(Function(x) x.RefIdAgenda).Distinct.ToList
            ' Every selected document is grouped under the form's agenda, so the loop below runs
            ' once with all of them.
            lstIdsAgenda = New List(Of Integer) From {Agenda.ID}
            LstDoc.ForEach(Sub(x) x.RefIdAgenda = Agenda.ID)



            Dim serConfMulti As New ConfigMultibancoService
            Dim servRefMB As ExternalServices.Multibanco.IReferenciasMultibanco = serConfMulti.GetService

            Dim servLogs As New LogsService

            PBar.ReportProgress(2, "", "Criar recibo...")
            Dim tpDocSIRef As IEnumerable(Of String) = DadosAcesso.GetTiposDocs(New List(Of ExternalServices.TipoDoc) From {ExternalServices.TipoDoc.SaldosIniciais})


#Region "GRAVAR ADIANTAMENTO"

            Dim docLiquid As DocumentoDeLiquidacao
            Dim docEx As Documento


            For Each IdAgen As Integer In lstIdsAgenda

                Dim lstDocsAgenda As List(Of Documento) = LstDoc.FindAll(Function(x) x.RefIdAgenda = IdAgen)

                ' Item(0) throws on an empty list; the Catch below then records it as a failed
                ' result.
                Dim clienteNome As String = lstDocsAgenda.Item(0).Cliente.Nome
                Dim clienteNif As String = lstDocsAgenda(0).Cliente.Nif
                Dim msgError As String = ""
                docEx = ws.CriaRecibo(lstDocsAgenda, ModoPag, _SerieDoc, TipoDoc, msgError, contaBancaria, _DataDoc, Utilizador, _observacoes, numCheque, bancoCheque, idBanco)
                ' When the receipt is not created, the failure is recorded and logged and no
                ' further agenda is processed. No advance receipt is attempted.
                If docEx Is Nothing Then

                    ListaResultados.Add(New ResultadosFaturacao("", "",
                                                    False,
                                                    msgError, clienteNome, clienteNif, "",
                                                    "", "",
                                                    0, "",
                                                         "", "", False))
                    '-2 imper fechar
                    ApplicationHelper.EstaAGerarDocumentoAgenda = False

                    GravaLogErro(lstDocsAgenda, clienteNome, IDUtilizador, Utilizador, msgError)
                    Exit For

                End If
                ' The payment mode and client name/NIF are copied back onto the returned document.
                ' They are then used for the logs, the results and the pending-account records.
                docEx.ModoPag = ModoPag
                docEx.Cliente.Nome = clienteNome
                docEx.Cliente.Nif = clienteNif


                'CRIAR OS DOCUMENTOS EM AVISO_CONTAS_CORRENTE QUANDO TENTA FAZER RECIBO EM TIPO RECIBO
                Dim relac As ReciboLinhas = serv.GravaReciboLinhas(docEx, IdAgen, False, DadosAcesso, Utilizador)
                docLiquid = relac.Recibo

                'GRAVAR LOGS
                servLogs.GravaLogDocumento(docEx, IDUtilizador, "JRecebimentos ()=> Executar", Utilizador, DadosAcesso)

                ListaResultados.Add(New ResultadosFaturacao("", "",
                                                    True,
                                                    msgError, docEx.Cliente.Nome, docEx.Cliente.Nif, docLiquid.GetDescricaoDoc,
                                                    docEx.IDdoc, docEx.TipoDocumento,
                                                    docEx.Numero, docEx.Serie, docEx.Cliente.CodEntidade, docEx.TipoDocExterno, docEx.TotalDocumento))

                ' Only lines accepted by PodeEntrarListaAVConclusao are recorded as
                ' pending-account documents. ExisteDoc keeps a document from being recorded twice.
                Dim listLinhaPorAVConcluir As List(Of LinhaDocumentoDeLiquidacao) = relac.Linhas.FindAll(AddressOf PodeEntrarListaAVConclusao)
                Select Case listLinhaPorAVConcluir.Count > 0
                    Case True
                        Dim servDPCC As New DocumentosPendentesCCService
                        For Each linha As LinhaDocumentoDeLiquidacao In listLinhaPorAVConcluir
                            Dim reg As Boolean = servDPCC.ExisteDoc(linha.IdDocOrig)
                            If reg = False Then
                                servDPCC.SaveDocumento(New DBASE.Models.Documentos.DocumentoPendenteCC(0, linha.IdDocOrig, docEx.Cliente.CodEntidade, docEx.Cliente.Nome,
                                                                                                docEx.Cliente.Nif, linha.TipoDocOrig, linha.TipoDocOrig, linha.SerieOrig, linha.NumDocOrig,
                                                                                 docEx.DataDoc, docEx.DataDoc, linha.ValorRecebido, False, "", "", "", "", docLiquid.CreatedOnExternal, docLiquid.ModifiedOnExternal, IdAgen), Utilizador)
                                ListaResultados.Add(New ResultadosFaturacao("", "",
                                                    True,
                                                    msgError, docEx.Cliente.Nome, docEx.Cliente.Nif, linha.TipoDocOrig & " " & linha.SerieOrig & "/" & linha.NumDocOrig,
                                                    linha.IdDocOrig, linha.TipoDocOrig,
                                                         linha.NumDocOrig, linha.SerieOrig, docEx.Cliente.CodEntidade, linha.TipoDocOrig,
                                                         linha.ValorRecebido))

                            End If
                        Next
                End Select

                'Cancelar todas as referencias multibanco dos documentos em causa
                If servRefMB IsNot Nothing Then
                    ' ATM references are cancelled only when an ATM service is configured. Every
                    ' paid document is covered, whether or not it went to the pending-account
                    ' list.
                    For Each doc In lstDocsAgenda
                        servRefMB.CancelaReferenciaIdDoc(doc.IDdoc)
                    Next
                End If

                ' The advance receipt is created only when no line went to the pending-account
                ' list and an advance-receipt type exists.
                If listLinhaPorAVConcluir.Count = 0 AndAlso criaReciboAdiantamento AndAlso tipoRAD <> "" Then

                    _ErroBarraProgresso = CriaDocumentoReciboAdiantamento(docEx.Cliente, docEx.DataDoc, tipoRAD, docEx.Serie, _ValorExcesso, docEx.ModoPag, codIvaEscolhido, IDUtilizador, _usaAdiantamentos, Utilizador, contaBancaria, idBanco)
                    ' A non-empty return from CriaDocumentoReciboAdiantamento is treated as an
                    ' error and stops the loop. The receipt already created is kept in the
                    ' results.
                    If _ErroBarraProgresso <> "" Then
                        '-3 impedir fechar...
                        ApplicationHelper.EstaAGerarDocumentoAgenda = False
                        Exit For '------------------------------------------------->>>>
                    End If
                End If

            Next


#End Region

            PBar.ReportProgress(max, "", "")


        Catch ex As Exception
            ApplicationHelper.EstaAGerarDocumentoAgenda = False

            ' The full exception text goes to the results shown to the user. Only the message goes
            ' to the log.
            _ErroBarraProgresso = ex.ToString

            ListaResultados.Add(New ResultadosFaturacao("", "",
                                                    False,
                                                    _ErroBarraProgresso, "", "", "",
                                                    "", "",
                                                    0, "",
                                                         "", "", False))

            GravaLogErro(Nothing, "", IDUtilizador, Utilizador, ex.Message)
            PBar.ReportProgress(max, "", "")

        Finally
            '-5 permite fechar...
            ApplicationHelper.EstaAGerarDocumentoAgenda = False
            PBar.ReportProgress(max, "", "")
        End Try
        PBar.ReportProgress(max, "", "")
        '-4 permite fechar
        ApplicationHelper.EstaAGerarDocumentoAgenda = False

    End Sub

    ''' <summary>
    ''' Writes one error log entry. With documents, it lists them as "type series/number" together
    ''' with the client. Without them, only the message is written.
    ''' </summary>
    Private Sub GravaLogErro(ByVal lstDocsAgenda As List(Of Documento), clienteNome As String, ByVal idUt As String, utiliz As String, ByVal msg As String)
        ' Any exception while logging is discarded, so a logging failure cannot replace the error
        ' being reported.
        Try
            Dim servLogs As New LogsService
            If Not lstDocsAgenda Is Nothing AndAlso lstDocsAgenda.Count > 0 Then
                Dim ls = lstDocsAgenda.Select(Function(x) x.TipoDocumento & " " & x.Serie & "/" & x.Numero)
                Dim str As String = "Docs: " & String.Join(",", ls) & ", Cliente: " & clienteNome & ", erro: " & msg
                servLogs.GravaLogGeneralizado(idUt, "JRecebimentos ()=> Executar", "ERRO GRAVAR RECIBO", str, utiliz)
            Else
                servLogs.GravaLogGeneralizado(idUt, "JRecebimentos ()=> Executar", "ERRO GRAVAR RECIBO", msg, utiliz)
            End If


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Resets the generation flag and closes the form, handing the collected results to
    ''' GravouDados.
    ''' </summary>
    Private Sub ConcluirTarefa()

        '-6 permite fechar
        ApplicationHelper.EstaAGerarDocumentoAgenda = False

        Fechar(ListaResultados)
    End Sub
#End Region


#Region "Recibo nos documentos de um Cliente"

    ''' <summary>
    ''' Criar Recibo para pagamento das faturas selecionadas
    ''' Se o BIT for true em CriaReciboAdiantamento cria depois o AD
    ''' </summary>
    Private Sub CriarRecibo(ByVal valorExcesso As Double, ByVal criaReciboAdiantamento As Boolean, tipoParaRAD As String)
        Dim cnnStr As String = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString

        Dim servAgenda As New AgendaService        'obj por ser usado nas comunicadas

        '-11 imper fechar
        If ApplicationHelper.VerificaSePodeGravarAgenda(Agenda) = False Then
            Me.Close()
            Me.Dispose()
            RaiseEvent ErroConcurrencial()
            Exit Sub
        End If

        Dim TxtErro As String = ""
        ' Stops before anything is built when the connection test fails, and shows its message.
        Dim Ligacao As Boolean = Utils.TestarLigacao(TxtErro)
        If Not Ligacao Then
            MyMsg.W(TxtErro)
            Exit Sub
        End If

        Dim listaDocs As New List(Of Documento)
        Dim servDoc As New DocumentosGeralService

        For index = 0 To DGPendentes.Rows.Count - 1
            Dim row As Gizmox.WebGUI.Forms.DataGridViewRow = DGPendentes.Rows(index)
            ' Only rows whose first cell converts to True are included.
            Dim check As Boolean = CBool(row.Cells.Item(0).Value)

            If Not check Then Continue For

            Dim doc As Faturacao.ExternalServices.Domain.DocumentosPendentes = TryCast(row.Tag, Faturacao.ExternalServices.Domain.DocumentosPendentes)

            Dim idAgenda As Integer = servDoc.GetIdAgendaDoDocumento(doc.TipoDoc, doc.Serie, doc.Numero)

            '##70761 - essa funcionalidade aplica-se aos financeiros, pois haverá financeiros que acompanham uma prestação e outros que ficaram sozinhos
            '##para estes não existe agenda associada
            If idAgenda = Nothing Then idAgenda = Agenda.ID

            Dim d As New Documento
            d.TipoDocumento = doc.TipoDoc
            d.Serie = doc.Serie
            d.Numero = doc.Numero
            d.IDdoc = doc.IdDoc
            d.RefIdAgenda = idAgenda
            d.TotalDocumento = doc.ValorAPagar
            d.Cliente.Nif = doc.Nif
            d.Cliente.Nome = doc.NomeCliente
            d.Cliente.CodEntidade = doc.CodEntidade
            d.DataDoc = DataDocumentoEmitir

            'O valor de Excesso só é criado caso não seja para criar Rad
            If criaReciboAdiantamento AndAlso Not String.IsNullOrEmpty(tipoParaRAD) Then
                ' When an advance receipt will be created, the excess goes there and not on the
                ' receipt documents.
                d.ValorExcesso = 0
            Else
                d.ValorExcesso = valorExcesso
            End If

            d.DescricaoDoc = doc.TipoDoc & " " & doc.Serie & "/" & doc.Numero
            listaDocs.Add(d)
        Next

        ModoPag = ""
        If Not CmbModoPag.SelectedItem Is Nothing Then
            ModoPag = CmbModoPag.SelectedValue
        End If

        'Obter o Banco e a ContaBancária
        Dim Conta As String = ""
        Dim idBanco As String = ""
        ' For Angola or _IxbeTor, the account is taken only for payment modes in
        ' ModoPagContaCaixa. Otherwise it is taken only when the user has cash-account access. The
        ' selected value encodes both the account ID and the bank ID.
        If Angola OrElse _IxbeTor Then
            If ModoPagContaCaixa.Contains(ModoPag) And Not CmbConta.SelectedItem Is Nothing Then
                Conta = Faturacao.ExternalServices.Domain.ContasBancarias.GetIdContaFromHash(CmbConta.SelectedValue)
                idBanco = Faturacao.ExternalServices.Domain.ContasBancarias.GetIdBancoFromHash(CmbConta.SelectedValue)
            End If
        Else
            If _temAcessoContasCaixa And Not CmbConta.SelectedItem Is Nothing Then
                Conta = Faturacao.ExternalServices.Domain.ContasBancarias.GetIdContaFromHash(CmbConta.SelectedValue)
                idBanco = Faturacao.ExternalServices.Domain.ContasBancarias.GetIdBancoFromHash(CmbConta.SelectedValue)
            End If
        End If

        Dim tpDocSIRef As HashSet(Of String) = DadosAcesso.GetTiposDocs(New List(Of ExternalServices.TipoDoc) From {ExternalServices.TipoDoc.RecibosAdiantamento})
        Dim tpDocNC As HashSet(Of String) = DadosAcesso.GetTiposDocs(New List(Of ExternalServices.TipoDoc) From {ExternalServices.TipoDoc.RecibosNotasCredito})
        Dim tpFr As HashSet(Of String) = DadosAcesso.GetTiposDocs(New List(Of ExternalServices.TipoDoc) From {ExternalServices.TipoDoc.RecibosAdiantamento, ExternalServices.TipoDoc.Faturas})
        ' When any selected document is of a RecibosAdiantamento type and the chosen type is a
        ' RecibosNotasCredito type, every selected document must be a RecibosAdiantamento or
        ' Faturas type.
        If listaDocs.Exists(Function(x) tpDocSIRef.Contains(x.TipoDocumento)) AndAlso tpDocNC.Contains(TipoDoc) Then
            If listaDocs.Exists(Function(x) tpFr.Contains(x.TipoDocumento) = False) Then
                MyMsg.W("Para criar recibo com " & TipoDoc & " tem que haver apenas tipos de documento Recibos de adiantamento e Faturas")
                Exit Sub
            End If
        End If

        ' LstDoc and ListaResultados must be set before the progress call, because Executar reads
        ' them.
        LstDoc = listaDocs

        ListaResultados = New List(Of ResultadosFaturacao)

        Dim numCheque As String = txtCheque.Text
        Dim bancoCheque As String = txtBancoCheque.Text

        CallProgressBarCriarRecibo(valorExcesso, criaReciboAdiantamento, tipoParaRAD, numCheque, bancoCheque, idBanco, Conta)

    End Sub

    Private Sub Fechar(ByVal LstResul As List(Of ResultadosFaturacao))
        Me.Close()
        Me.Dispose()
        RaiseEvent GravouDados(LstResul)
    End Sub


#End Region

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        TipoDoc = cmbTipoDoc.SelectedValue

        ' An unknown document type makes the button do nothing, without a message.
        Dim ConfTipoDoc As ConfigTipoDoc = DadosAcesso.TipoDocs.Find(Function(x) x.CodTipoDoc = TipoDoc)
        If ConfTipoDoc Is Nothing Then Exit Sub

        DataDocumentoEmitir = DpDataDoc.Value

        Dim devTotal As Double = DevTotalARegularizar()

        If DevNumLinhasSeleccionadas() = 0 Then
            MyMsg.W("Indique os documentos que pretende regularizar")

        ElseIf devTotal < 0 AndAlso ConfTipoDoc.TipoIdent = ExternalServices.TipoDoc.Recibos Then
            MyMsg.W("O total a regularizar deve ser superior ou igual a zero")

        ElseIf CmbModoPag.SelectedItem Is Nothing AndAlso ConfTipoDoc.TipoIdent <> ExternalServices.TipoDoc.FaturasRecibos AndAlso ConfTipoDoc.TipoIdent <> ExternalServices.TipoDoc.RecibosNotasCredito Then
            MyMsg.W("Indique o modo de pagamento")

        ElseIf cbSerie.SelectedItem Is Nothing Then
            MyMsg.W("Indique a série")

        ElseIf SeriesValidas(True) = False Then
            pnlSeriesInvalidas.Visible = True

        Else

            If pnlCheque.Visible Then

                If txtCheque.Text = "" Then
                    MyMsg.W("Indique o nº de cheque")
                    Exit Sub
                End If

                ' With Inovar SAGE, the cheque's bank is typed in. Otherwise it comes from the
                ' account combo.
                If FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then
                    If txtBancoCheque.Text = "" Then
                        MyMsg.W("Indique o banco do cheque")
                        Exit Sub
                    End If

                Else
                    If CmbConta.SelectedItem Is Nothing Then
                        MyMsg.W("Indique o banco")
                        Exit Sub
                    End If
                End If

            Else
                ' Clearing the cheque number makes CriarRecibo pass an empty cheque when the
                ' cheque panel is hidden.
                txtCheque.Text = ""

            End If

            If VerificaModoPagContaBancaria() = False Then Exit Sub

            If ConfTipoDoc.TipoIdent = ExternalServices.TipoDoc.Adiantamentos AndAlso devTotal > 0 Then
                MyMsg.W("Para gerar o pagamento ao cliente o valor a regularizar deve ser negativo")
                Exit Sub
            End If

            ' Refuses to start while the generation flag is set, because another document emission
            ' is in progress.
            If ApplicationHelper.EstaAGerarDocumentoAgenda Then
                MyMsg.W("Neste momento não é possivel criar documento porque outros documentos estão a ser emitidos por parte de outro utilizador.")
                Exit Sub
            End If

            _ValorExcesso = 0
            Dim primeiroTipoDocRAD As String = DadosAcesso.GetPrimeiroTipoDoc(ExternalServices.TipoDoc.RecibosAdiantamento)

            If _usaAdiantamentos Then
                ' The excess text is validated only when advances are in use. Otherwise the excess
                ' stays 0.
                If Not IsNumeric(txtExcesso.Text) Then
                    MyMsg.W("O Valor em excesso não é válido.")
                    Exit Sub
                End If

                _ValorExcesso = CalculaValorEmExcesso()
                ' Angola never creates an advance receipt, so its data is not validated there.
                If _ValorExcesso > 0 AndAlso Angola = False Then
                    If ValidaDadosReciboAdiantamento(_ValorExcesso, primeiroTipoDocRAD) = False Then Exit Sub
                End If
            End If

            Dim criaRecibAdiantamento As Boolean = _usaAdiantamentos AndAlso _ValorExcesso > 0 AndAlso Angola = False
            CriarRecibo(_ValorExcesso, criaRecibAdiantamento, primeiroTipoDocRAD)

        End If

    End Sub

#Region "Séries"

    ''' <summary>
    ''' Indica se todas as séries utilizadas são válidas à data do documento
    ''' </summary>
    Private Function SeriesValidas(ByVal MostrarErro As Boolean) As Boolean

        ' The type count is read from a freshly fetched AcessoServico. The type itself is looked
        ' up in DadosAcesso.
        Dim serverGestorAcessosWs As New API.V1.AcessoAoServico(GetCnnStrIdent)  'PODE PASSÁ-LO DE UTILIZADORES DA SESSAO
        Dim DadosAcessoTemp As AcessoServico = serverGestorAcessosWs.Get(1)

        Dim codTipoDoc As String = cmbTipoDoc.SelectedValue
        Dim listSeries As List(Of SeriesDocs) = ApplicationHelper.GetSeriesRecibo(codTipoDoc)

        Dim tiposDoc As List(Of ConfigTipoDoc) = DadosAcessoTemp.TipoDocs
        ' The year is used only in the error text.
        Dim ano As Integer = DpDataDoc.Value.Year
        Dim erro As String = ""

        If tiposDoc.Count = 0 Or listSeries.Count = 0 Then
            erro = "Não existem séries definidas para o ano " & ano

            lbErrosSeries.Text = erro

            Return False

        Else
            Dim TipoDocum As ConfigTipoDoc = DadosAcesso.TipoDocs.Find(Function(x) x.CodTipoDoc = codTipoDoc)
            If TipoDocum Is Nothing Then Return False 'A classe AcessoServico é que está inconsistente

            Dim s As String = cbSerie.SelectedValue
            Dim serie As Faturacao.ExternalServices.Domain.SeriesDocs = listSeries.Find(Function(x) x.Serie = s)
            If serie Is Nothing Then
                erro = "A série '" & s & "' não é válida para o tipo de documento " & codTipoDoc
                lbErrosSeries.Text = erro
                If MostrarErro Then MyMsg.W(erro)

                Return False

            Else
                Dim data As Date = DpDataDoc.Value.Date

                ' Both ends of the series validity range are inclusive.
                If data >= serie.DataInicial And data <= serie.DataFinal Then
                    '## se estiver dentro do prazo de validade deverá também verificar se está preenchida a sua comunicação devido a aos CodigosAT
                    If data.Year >= 2023 AndAlso ComunicaSerie(SessionHelper.NIFEscola, TipoDocum.TipoIdent) _
                       AndAlso TipoDocum.TipoIdent <> ExternalServices.TipoDoc.Adiantamentos AndAlso TipoDocum.TipoIdent <> ExternalServices.TipoDoc.FaturasRecibos AndAlso TipoDocum.TipoIdent <> ExternalServices.TipoDoc.RecibosNotasCredito Then

                        If String.IsNullOrEmpty(serie.CodigoAT) Then
                            erro = "A série '" & s & "' não está comunicada para o tipo de documento " & codTipoDoc
                            lbErrosSeries.Text = erro
                            If MostrarErro Then MyMsg.W(erro)

                            Return False
                        End If
                    End If

                    Return True

                Else
                    erro = "A série '" & s & "' não é válida para o tipo de documento " & codTipoDoc
                    lbErrosSeries.Text = erro
                    If MostrarErro Then MyMsg.W(erro)

                    Return False
                End If
            End If

        End If
    End Function

#End Region

    ''' <summary>
    ''' Qd existem linhas NC selecionadas o modo de pag é opcional
    ''' </summary>
    Private Function TemSoNCSelecionadas() As Boolean
        ' True only when at least one row is checked and every checked row is a credit-note type.
        ' No checked rows gives False.
        Dim lasNC As Boolean = False

        Dim serverGestorAcessosWs As New API.V1.AcessoAoServico(GetCnnStrIdent)  'PODE PASSÁ-LO DE UTILIZADORES DA SESSAO

        'Os documentos para NC
        Dim tiposDocNC As HashSet(Of String) = DadosAcesso.GetTiposDocsNotaCredito

        For index = 0 To DGPendentes.Rows.Count - 1
            Dim row As Gizmox.WebGUI.Forms.DataGridViewRow = DGPendentes.Rows(index)
            Dim check As Boolean = CBool(row.Cells.Item(dgChkRegularizar.Index).Value)

            If Not check Then Continue For

            'Nota de credito
            Dim doc As Faturacao.ExternalServices.Domain.DocumentosPendentes = TryCast(row.Tag, Faturacao.ExternalServices.Domain.DocumentosPendentes)
            ' The first checked row that is not a credit note ends the scan with False.
            If Not tiposDocNC.Contains(doc.TipoDoc) Then Return False
            If tiposDocNC.Contains(doc.TipoDoc) Then lasNC = True

        Next


        Return lasNC
    End Function


End Class
