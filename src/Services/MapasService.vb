' Builds the billing reports and exports for one school: PDFs of pending documents, account
' statements, receipts by payment method, payment plans, revenue statistics, VAT maps, income
' declarations and payment notes, plus DataTable and Excel exports and e-mailed billing notices.
' Most methods follow the same path: fetch rows from FaturacaoService, AlunosService,
' AgendaService or the web-service clients, copy each row into the Dados and Linha objects of a
' RelatoriosFaturacao report, then call ToPDF or ToExcel97. Many methods read the service access
' with id 1 through AcessoAoServico and return Nothing when it is absent. Methods that make one
' PDF per client or student return a dictionary or a list of streams. The merging methods join
' those into a single PDF with Utils.JuntarVariosPDFsNumSo. No state is kept between calls: each
' method creates the services it needs.
Imports System.IO
Imports Faturacao.API.V1
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao
Imports Faturacao.ExternalServices.WebServiceFaturacao.Clientes
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.ExternalServices.WebServiceFaturacao.Mapas
Imports Faturacao.Helpers
Imports Faturacao.Logs
Imports Faturacao.Services
Imports MilaLia.Core.Extensions.Collections
Imports MilaLia.Core.Extensions.Data
Imports MilaLia.Reporting
Imports RelatoriosFaturacao

Namespace Services
    Public Class MapasService
        ''' <summary>
        ''' Builds the default body text for a pending-documents letter, with the school name placed
        ''' inside the second paragraph. Line breaks are vbCrLf pairs, so the text keeps its
        ''' paragraph layout when shown in a multi-line field or e-mail body.
        ''' </summary>
        Public Function GetDefaultMessagePendentes(NomeEscola As String) As String

            Dim val As String = "Como é do conhecimento de V.Exª, encontram-se por liquidar os documentos abaixo indicados." _
                               & vbCrLf & vbCrLf _
                               & "Agradecemos que regularize os pagamentos que se encontram em débito para com esta entidade " & NomeEscola & ", o mais" _
                               & vbCrLf _
                               & "rapidamente possivel." _
                               & vbCrLf _
                               & vbCrLf _
                               & "Se entretanto já efetuou o pagamento considere, por favor, esta mensagem sem efeito."

            Return val
        End Function

        ''' <summary>
        ''' Overload without a school name, written as one paragraph for a message whose pending
        ''' documents travel as an attachment rather than being listed below the text.
        ''' </summary>
        Public Function GetDefaultMessagePendentes() As String

            Dim val As String = "Como é do conhecimento de V.Exª, encontram-se por liquidar os documentos indicados em anexo. Agradecemos que regularize os pagamentos que se encontram em débito , o mais rapidamente possível." _
                               & " Se entretanto já efetuou o pagamento considere, por favor, esta mensagem sem efeito." _
                               & " Sem outro assunto, de momento, subscrevemo-nos com a mais elevada estima e consideração."

            Return val
        End Function

        ''' <summary>
        ''' Asks the billing web service for one client's pending documents and renders them as a
        ''' single PendentesCliente PDF, with the given message printed on it. Returns Nothing when
        ''' the service yields no list or an empty one, so callers must treat Nothing as "nothing to
        ''' print" and not as an error.
        ''' </summary>
        Public Function ImprimePendentesCliente(Acesso As AcessoServico, NifCliente As String, codigoCli As String, Mensagem As String) As Byte()
            Dim WsClientes = New WsFaturacaoClientes(Acesso)

            Dim msg = ""
            ' msg is passed to GetPendentesCliente but never read afterwards, so any error text
            ' the service reports is dropped here.
            Dim ListaPendentes = WsClientes.GetPendentesCliente(NifCliente, codigoCli, msg)

            If ListaPendentes Is Nothing Then
                Return Nothing
            Else
                If ListaPendentes.Count = 0 Then
                    Return Nothing
                End If
            End If

            Dim Dados As New PendentesCliente.Dados()

            Dados.DataImpresso = "Impresso em " & Date.Today.ToString("dd-MM-yyyy")
            Dados.NifCliente = NifCliente
            ' Client and school names come from the first pending row. This is only reached once
            ' the list is known to be non-empty, so FirstOrDefault cannot yield Nothing here.
            Dados.NomeCliente = ListaPendentes.FirstOrDefault().NomeCliente
            Dados.NomeEscola = ListaPendentes.FirstOrDefault().NomeEmpresa
            Dados.Titulo = "Documentos Pendentes até " & Date.Today.ToString("dd-MM-yyyy")

            ' Totals are summed over every pending row, for example documents of 100 and 40 with
            ' 100 and 15 still due give TotalGeral 140 and TotalPendente 115.
            Dados.TotalGeral = ListaPendentes.Sum(Function(x) x.Total)
            Dados.TotalPendente = ListaPendentes.Sum(Function(x) x.Pendente)

            Dim AcessoMapas = New WsFaturacaoMapasV2(Acesso)
            Dim empresa = AcessoMapas.GetDadosEmpresa()

            ' The logo is set only when the call succeeded, returned data and that data holds a
            ' logo. In every other case the report gets no logo and the PDF is still produced.
            If empresa.Success Then
                If empresa.Dados IsNot Nothing Then
                    If empresa.Dados.Logotipo IsNot Nothing Then
                        Dados.Logotipo = empresa.Dados.Logotipo.ToArray()
                    End If
                End If
            End If

            Dados.LstDados = New List(Of PendentesCliente.Dados.Linha)

            For Each x In ListaPendentes

                Dim L = New PendentesCliente.Dados.Linha()

                L.DataDoc = x.DataDocStr
                L.DataVenc = x.DataVencStr
                L.Documento = x.Documento
                L.Numero = x.Numero
                L.Pendente = x.Pendente
                L.Serie = x.Serie
                L.TipoDoc = x.TipoDoc
                L.Total = x.Total

                Dados.LstDados.Add(L)

            Next

            Dim Rep = New PendentesCliente(Dados, Mensagem)

            Return Rep.ToPDF()

        End Function

        ''' <summary>
        ''' Makes one PendentesCliente PDF per distinct client NIF found in ListaPendentes and
        ''' returns them keyed by NIF. All PDFs share one logo, fetched once before the loop, and
        ''' use datafim in the title instead of today's date. Returns Nothing for an empty list.
        ''' </summary>
        Public Function ImprimePendentesClienteAgrupado(Acesso As AcessoServico, ListaPendentes As List(Of DocumentosPendentes), Mensagem As String, datafim As DateTime) As Dictionary(Of String, Byte())

            If ListaPendentes.Count = 0 Then
                Return Nothing
            End If

            Dim Ret As New Dictionary(Of String, Byte())
            Dim ListaBytes As New List(Of Stream)
            Dim dic As New Dictionary(Of String, String)

            Dim AcessoMapas = New WsFaturacaoMapasV2(Acesso)
            Dim empresa = AcessoMapas.GetDadosEmpresa()

            Dim logo As Byte() = Nothing
            If empresa.Success Then
                If empresa.Dados IsNot Nothing Then
                    If empresa.Dados.Logotipo IsNot Nothing Then
                        logo = empresa.Dados.Logotipo.ToArray()
                    End If
                End If
            End If

            For Each x In ListaPendentes

                ' dic only records NIFs already handled. The first row of each NIF triggers the
                ' report for all of that NIF's rows, and later rows with the same NIF are skipped.
                ' Example: NIFs A, B, A produce two PDFs, with A's holding both of its rows.
                If Not dic.ContainsKey(x.Nif) Then

                    dic.Add(x.Nif, x.Nif)

                    ' FindAll scans the whole input once for each distinct NIF, so the rows of a
                    ' client keep their input order in the report.
                    Dim ListaLinhas = ListaPendentes.FindAll(Function(y) y.Nif = x.Nif)
                    Dim Dados As New PendentesCliente.Dados()

                    Dados.DataImpresso = "Impresso em " & Date.Today.ToString("dd-MM-yyyy")
                    Dados.NifCliente = x.Nif
                    ' Name and school are taken from the first row seen for this NIF. Later rows
                    ' of the same client are assumed to carry the same values.
                    Dados.NomeCliente = x.NomeCliente
                    Dados.NomeEscola = x.NomeEmpresa
                    Dados.Titulo = "Documentos Pendentes até " & datafim.ToString("dd-MM-yyyy")

                    ' Sums are rounded to two decimals by formatting with "0.00" and parsing back
                    ' with CDbl. Both steps use the current culture, so the decimal separator
                    ' matches. Example: 12.3456 becomes "12.35", then 12.35.
                    Dados.TotalGeral = CDbl(ListaLinhas.Sum(Function(y) y.Total).ToString("0.00"))
                    Dados.TotalPendente = CDbl(ListaLinhas.Sum(Function(y) y.Pendente).ToString("0.00"))

                    Dados.Logotipo = logo

                    Dados.LstDados = New List(Of PendentesCliente.Dados.Linha)

                    For Each f In ListaLinhas

                        Dim L = New PendentesCliente.Dados.Linha()

                        L.DataDoc = f.DataDocStr
                        L.DataVenc = f.DataVencStr
                        L.Documento = f.Documento
                        L.Numero = f.Numero
                        L.Pendente = f.Pendente
                        L.Serie = f.Serie
                        L.TipoDoc = f.TipoDoc
                        L.Total = f.Total

                        Dados.LstDados.Add(L)

                    Next

                    Dim Rep = New PendentesCliente(Dados, Mensagem)

                    Dim o = Rep.ToPDF()
                    ' Keyed by NIF. No duplicate key can reach Add, because dic already filters
                    ' repeated NIFs.
                    Ret.Add(x.Nif, o)

                End If

            Next

            Return Ret

        End Function

        ''' <summary>
        ''' Prints pending documents for many clients. With Agrupar, it makes one PDF per client
        ''' through ImprimePendentesClienteAgrupado and merges them into one file. Without it, it
        ''' makes a single ListaPendentesCliente report in which every line carries its own NIF and
        ''' client name. Returns Nothing for an empty list.
        ''' </summary>
        Public Function ImprimePendentesCliente(Acesso As AcessoServico, ListaPendentes As List(Of DocumentosPendentes), Agrupar As Boolean, MensagemMapa As String, datafim As DateTime) As Byte()

            If ListaPendentes.Count = 0 Then
                Return Nothing
            End If

            If Agrupar Then

                ' dic cannot be Nothing here, because the only Nothing return of the grouped
                ' method is for an empty list, which was already handled above.
                Dim dic = ImprimePendentesClienteAgrupado(Acesso, ListaPendentes, MensagemMapa, datafim)
                Dim ListaBytes As New List(Of Stream)

                ' Each PDF is wrapped in a MemoryStream because the merge helper takes streams.
                ' Null entries are skipped, and the pages follow the order in which the dictionary
                ' yields its values.
                For Each xp In dic.Values
                    If xp IsNot Nothing Then
                        Dim msnew As New System.IO.MemoryStream(xp)
                        ListaBytes.Add(msnew)
                    End If
                Next

                Dim bytesfinal = Utils.JuntarVariosPDFsNumSo(ListaBytes)

                Return bytesfinal

            Else

                ' The ungrouped report receives no Mensagem: ListaPendentesCliente is built from
                ' the data alone, so MensagemMapa only affects the grouped path.
                Dim Dados As New ListaPendentesCliente.Dados()

                Dados.DataImpresso = "Impresso em " & Date.Today.ToString("dd-MM-yyyy")
                ' The school name comes from the first row, which exists because the empty case
                ' returned earlier.
                Dados.NomeEscola = ListaPendentes.FirstOrDefault().NomeEmpresa
                Dados.Titulo = "Documentos Pendentes até " & datafim.ToString("dd-MM-yyyy")

                Dados.TotalGeral = ListaPendentes.Sum(Function(x) x.Total)
                Dados.TotalPendente = ListaPendentes.Sum(Function(x) x.Pendente)

                Dim AcessoMapas = New WsFaturacaoMapasV2(Acesso)
                Dim empresa = AcessoMapas.GetDadosEmpresa()

                If empresa.Success Then
                    If empresa.Dados IsNot Nothing Then
                        If empresa.Dados.Logotipo IsNot Nothing Then
                            Dados.Logotipo = empresa.Dados.Logotipo.ToArray()
                        End If
                    End If
                End If

                Dados.LstDados = New List(Of ListaPendentesCliente.Dados.Linha)

                For Each x In ListaPendentes

                    Dim L = New ListaPendentesCliente.Dados.Linha()

                    L.Nif = x.Nif
                    L.NomeCliente = x.NomeCliente
                    L.DataDoc = x.DataDocStr
                    L.DataVenc = x.DataVencStr
                    L.Documento = x.Documento
                    L.Numero = x.Numero
                    L.Pendente = x.Pendente
                    L.Serie = x.Serie
                    L.TipoDoc = x.TipoDoc
                    L.Total = x.Total

                    Dados.LstDados.Add(L)

                Next

                Dim Rep = New ListaPendentesCliente(Dados)

                Return Rep.ToPDF()

            End If

        End Function

        ''' <summary>
        ''' Builds account statements for the given NIFs between two dates and merges them into one
        ''' PDF. Returns Nothing when no NIF is given or when the per-client builder finds nothing.
        ''' </summary>
        Public Function ImprimeExtratoContaCorrente(ListaNifs As List(Of String), NIFEscola As String, DataInicio As Date, DataFim As Date) As Byte()

            If ListaNifs.Count = 0 Then
                Return Nothing
            End If

            Dim dic = ImprimeExtratoContaCorrenteIndividual(ListaNifs, NIFEscola, DataInicio, DataFim)
            If dic Is Nothing Then
                Return Nothing
            End If

            Dim ListaBytes As New List(Of Stream)

            ' Each client's PDF is wrapped in a stream in dictionary key order and handed to the
            ' merge helper, which concatenates them.
            For Each k In dic.Keys
                Dim x = dic(k)
                Dim msnew As New System.IO.MemoryStream(x)
                ListaBytes.Add(msnew)
            Next

            Dim bytesfinal = Utils.JuntarVariosPDFsNumSo(ListaBytes)

            Return bytesfinal

        End Function

        ''' <summary>
        ''' Same merge as the NIF-based overload, but it starts from statement data already loaded
        ''' by the caller. MostraInfoResponsaveis decides whether the lines about responsible
        ''' persons stay in each line's notes.
        ''' </summary>
        Public Function ImprimeExtratoContaCorrente(ListaCabecalhoCC As List(Of ContaCorrenteEstruturada), MostraInfoResponsaveis As Boolean) As Byte()

            If ListaCabecalhoCC.Count = 0 Then
                Return Nothing
            End If

            Dim dic = ImprimeExtratoContaCorrenteIndividual(ListaCabecalhoCC, MostraInfoResponsaveis)
            If dic Is Nothing Then
                Return Nothing
            End If
            Dim ListaBytes As New List(Of Stream)

            For Each k In dic.Keys
                Dim x = dic(k)
                Dim msnew As New System.IO.MemoryStream(x)
                ListaBytes.Add(msnew)
            Next

            Dim bytesfinal = Utils.JuntarVariosPDFsNumSo(ListaBytes)
            Return bytesfinal

        End Function

        ''' <summary>
        ''' Loads the account statements for the given NIFs and renders one ExtratoContaCorrente PDF
        ''' per client, keyed by NIF. Returns Nothing for an empty NIF list, when no statement
        ''' matches, or when access 1 is missing.
        ''' </summary>
        Public Function ImprimeExtratoContaCorrenteIndividual(ListaNifs As List(Of String), NIFEscola As String, DataInicio As Date, DataFim As Date) As Dictionary(Of String, Byte())

            Dim ret As New Dictionary(Of String, Byte())

            If ListaNifs.Count = 0 Then
                Return Nothing
            End If

            Dim fService = New FaturacaoService()

            Dim nifcli As String = ""
            ' With exactly one NIF, that NIF is passed on to GetContaCorrenteGeral. With several,
            ' an empty string is passed and the FindAll below keeps only the requested clients.
            ' Example: {"123"} passes "123", while {"123","456"} passes "" and then filters.
            If ListaNifs.Count = 1 Then
                nifcli = ListaNifs.FirstOrDefault()
            End If
            Dim ListaCabecalhoCC = fService.GetContaCorrenteGeral(ApplicationHelper.GetCnnStrIdent(), nifcli, DataInicio, DataFim, True, True)
            ' The statement list is narrowed to headers whose client NIF is in ListaNifs, whatever
            ' the query returned.
            ListaCabecalhoCC = ListaCabecalhoCC.FindAll(Function(x) ListaNifs.Contains(x.LinhaCabecalho.NifCliente))

            If ListaCabecalhoCC.Count = 0 Then
                Return Nothing
            End If

            Dim AccService = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
            Dim Acesso = AccService.Get(1)

            If Acesso Is Nothing Then
                Return Nothing
            End If

            Dim AcessoMapas = New WsFaturacaoMapasV2(Acesso)
            Dim nomeEmpresa = AcessoMapas.GetNomeEmpresaFaturacao()

            ' A missing company name becomes an empty string so the report header never receives
            ' Nothing.
            If nomeEmpresa Is Nothing Then nomeEmpresa = ""

            For Each CabCC In ListaCabecalhoCC

                Dim Dados As New ExtratoContaCorrente.Dados()
                Dados.NIF = CabCC.LinhaCabecalho.NifCliente
                Dados.NomeCliente = CabCC.LinhaCabecalho.NomeCliente
                Dados.DataImpresso = "Impresso em " & Date.Today.ToString("dd-MM-yyyy")
                Dados.NomeEscola = nomeEmpresa
                Dados.Titulo = "Extrato de Conta Corrente"
                ' Header totals are copied as delivered by the statement header and are not
                ' recomputed from the detail lines below.
                Dados.TotalCredito = CabCC.LinhaCabecalho.Credito
                Dados.TotalDebito = CabCC.LinhaCabecalho.Debito
                Dados.TotalSaldo = CabCC.LinhaCabecalho.Saldo
                Dados.LstDados = New List(Of ExtratoContaCorrente.Dados.Linha)

                For Each ContaCorrente In CabCC.LinhasDetalhe

                    Dim LC = New ExtratoContaCorrente.Dados.Linha()
                    LC.Credito = ContaCorrente.Credito
                    ' DataDoc is nullable, and .Value requires every detail line to carry a
                    ' document date.
                    LC.DataDoc = ContaCorrente.DataDoc.Value.ToString("dd-MM-yyyy")
                    LC.Debito = ContaCorrente.Debito
                    LC.Documento = ContaCorrente.Documento
                    LC.Saldo = ContaCorrente.Saldo
                    LC.Serie = ContaCorrente.Serie
                    LC.ObsNotaLanc = ContaCorrente.Obs

                    Dados.LstDados.Add(LC)

                Next

                Dim Rep = New ExtratoContaCorrente(Dados)

                Dim afterFilterBytes = Rep.ToPDF()

                If afterFilterBytes IsNot Nothing Then
                    ' Only non-null PDFs are stored. If two headers shared a NIF, Dictionary.Add
                    ' would throw on the second one.
                    ret.Add(Dados.NIF, afterFilterBytes)
                End If

            Next

            Return ret

        End Function

        ''' <summary>
        ''' Renders one ExtratoContaCorrente PDF per statement header supplied by the caller, keyed
        ''' by client NIF. It follows the NIF-based overload, but can replace each line's notes with
        ''' its product descriptions.
        ''' </summary>
        Public Function ImprimeExtratoContaCorrenteIndividual(ListaCabecalhoCC As List(Of ContaCorrenteEstruturada), MostraInfoResponsaveis As Boolean) As Dictionary(Of String, Byte())
            Dim ret As New Dictionary(Of String, Byte())
            Dim FService = New FaturacaoService()

            If ListaCabecalhoCC.Count = 0 Then
                Return Nothing
            End If

            Dim AccService = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
            Dim Acesso = AccService.Get(1)

            If Acesso Is Nothing Then
                Return Nothing
            End If

            Dim AcessoMapas = New WsFaturacaoMapasV2(Acesso)
            Dim nomeEmpresa = AcessoMapas.GetNomeEmpresaFaturacao()

            If nomeEmpresa Is Nothing Then nomeEmpresa = ""

            For Each CabCC In ListaCabecalhoCC

                Dim Dados As New ExtratoContaCorrente.Dados()
                Dados.NIF = CabCC.LinhaCabecalho.NifCliente
                Dados.NomeCliente = CabCC.LinhaCabecalho.NomeCliente
                Dados.DataImpresso = "Impresso em " & Date.Today.ToString("dd-MM-yyyy")
                Dados.NomeEscola = nomeEmpresa
                Dados.Titulo = "Extrato de Conta Corrente"
                Dados.TotalCredito = CabCC.LinhaCabecalho.Credito
                Dados.TotalDebito = CabCC.LinhaCabecalho.Debito
                Dados.TotalSaldo = CabCC.LinhaCabecalho.Saldo
                Dados.LstDados = New List(Of ExtratoContaCorrente.Dados.Linha)

                For Each ContaCorrente In CabCC.LinhasDetalhe

                    Dim obs = ContaCorrente.Obs
                    ' When responsible persons are hidden, a line keeps only entries that have a
                    ' Referencia or whose description does not start with "Responsável". In VB a
                    ' Nothing Referencia compares equal to "", so it counts as empty.
                    If MostraInfoResponsaveis = False Then
                        ' Não mostra responsaveis, mostra só as linhas de detalhe
                        Dim lst = ContaCorrente.ListaPen.FindAll(Function(x) x.Referencia <> "" OrElse Not x.Descricao.StartsWith("Responsável"))
                        ' The notes are rebuilt only if filtering removed something and left
                        ' something. Example: entries "Responsável: X" with no reference,
                        ' "Propina" and "Cantina" give obs "Propina" and "Cantina" on separate
                        ' lines. If nothing or everything was removed, the original Obs is kept.
                        If lst.Count > 0 AndAlso ContaCorrente.ListaPen.Count <> lst.Count Then
                            Dim lstprods = (From c In lst Select c.Descricao).ToList()
                            obs = String.Join(Environment.NewLine, lstprods)
                        End If
                    End If

                    Dim LC = New ExtratoContaCorrente.Dados.Linha()
                    LC.Credito = ContaCorrente.Credito
                    LC.DataDoc = ContaCorrente.DataDoc.Value.ToString("dd-MM-yyyy")
                    LC.Debito = ContaCorrente.Debito
                    LC.Documento = ContaCorrente.Documento
                    LC.Saldo = ContaCorrente.Saldo
                    LC.Serie = ContaCorrente.Serie
                    LC.ObsNotaLanc = obs

                    Dados.LstDados.Add(LC)

                Next

                Dim Rep = New ExtratoContaCorrente(Dados)

                Dim afterFilterBytes = Rep.ToPDF()

                If afterFilterBytes IsNot Nothing Then
                    ret.Add(Dados.NIF, afterFilterBytes)
                End If

            Next

            Return ret

        End Function

        ''' <summary>
        ''' Builds the receipts-by-payment-method PDF for a date range. It filters by the chosen
        ''' payment modes, optionally adds each client's process number, and groups rows by payment
        ''' mode and user. An idUser of "0" means no single user, so the title gets no user suffix.
        ''' </summary>
        Public Function ImprimeMapaRecebimentosModoPagamento(DataInicial As Date, DataFinal As Date,
                                                             idUser As String, tiposPagamento() As String,
                                                             NIFEscola As String,
                                                             MostrarNumProcesso As Boolean,
                                                             MostraColunaDocumentos As Boolean) As Byte()

            ' The summarised query is requested exactly when the documents column is hidden.
            Dim mostrarResumido = Not MostraColunaDocumentos

            Dim FService = New FaturacaoService()
            Dim ListaExtrato = FService.GetMapaRecebimentosModoPagamento(ApplicationHelper.GetCnnStrIdent(), DataInicial, DataFinal, idUser, mostrarResumido)

            Dim ListaData As New List(Of RelatoriosFaturacao.RecebimentosPorModoPagProcesso.Dados)

            Dim AccService = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
            Dim Acesso = AccService.Get(1)

            If Acesso Is Nothing Then
                Return Nothing
            End If

            Dim AcessoMapas = New WsFaturacaoMapasV2(Acesso)
            Dim nomeEmpresa = AcessoMapas.GetNomeEmpresaFaturacao()

            If nomeEmpresa Is Nothing Then nomeEmpresa = ""

            Dim SufixoSpec = ""
            If idUser <> "0" Then
                Dim dicUsers = PermissoesService.GetUtilizadores(New String() {idUser}, ApplicationHelper.CnnUtilizadores)
                ' The user's display name becomes a suffix of the title. Try is given "" as its
                ' fallback when the id is not found.
                SufixoSpec = dicUsers.Try(idUser, "")
            End If

            ' Only rows whose ModoPag is among tiposPagamento survive. An empty array therefore
            ' yields a report with no rows.
            ListaExtrato = (From c In ListaExtrato Where tiposPagamento.Contains(c.ModoPag)).ToList()

            ' Only numeric NIFs are sent to the process-number lookup, and each is sent once.
            Dim lstNifs = (From c In ListaExtrato Where Faturacao.Helpers.Utils.IsNumeric(c.Nif) Select c.Nif).Distinct().ToList()

            Dim dicProcessos As Dictionary(Of String, String) = Nothing
            Dim usarEntidade = ApplicationHelper.IsNIF_NumProcessoCodigoCliente(NIFEscola)
            Dim hashProcessos As HashSet(Of String) = Nothing
            ' Process numbers are loaded only when they will be shown. When the school uses the
            ' process number as the client code, a hash set of known numbers is loaded. Otherwise
            ' a NIF-to-process dictionary is loaded for the NIFs collected above.
            If MostrarNumProcesso Then
                If usarEntidade Then
                    hashProcessos = AlunosService.GetHashAlunosNumeroProcesso()
                Else
                    dicProcessos = AlunosService.GetDicionarioAlunosNifNumeroProcesso(lstNifs)
                End If
            End If

            For Each x In ListaExtrato

                Dim NomeUtilizador = x.IdUtilizador

                Dim idProcesso As String = ""
                ' With the dictionary, a NIF without a process gets "". With the hash set, the
                ' client's own code is the process number, so it is shown only if the set contains
                ' it. With neither, the column stays empty.
                If dicProcessos IsNot Nothing Then
                    idProcesso = dicProcessos.Try(x.Nif, "")
                ElseIf hashProcessos IsNot Nothing Then
                    If hashProcessos.Contains(x.Nif) Then
                        idProcesso = x.Nif
                    End If
                End If

                Dim L = New RelatoriosFaturacao.RecebimentosPorModoPagProcesso.Dados()
                L.Nif = x.Nif
                L.NomeCliente = x.NomeCliente
                L.DataImpresso = "Impresso em " & Date.Today.ToString("dd-MM-yyyy")
                L.NomeEscola = nomeEmpresa
                L.Titulo = "Recebimentos por forma de pagamento - de " & DataInicial.ToString("dd-MM-yyyy") & " até " & DataFinal.ToString("dd-MM-yyyy")
                If idUser <> "0" Then L.Titulo &= "  " & SufixoSpec

                L.DataDoc = x.DataDoc.ToString("dd-MM-yyyy")
                L.ModoPag = x.ModoPag

                L.Total = x.Total
                ' The grouping key pairs payment mode with the user id. Example: mode "MB" and
                ' user "17" give "MB#17". It is built before NomeUtilizador is replaced by the
                ' display name below, so grouping still uses the id.
                L.CodAgrupar = x.ModoPag & "#" & NomeUtilizador
                L.NomeUtilizador = NomeUtilizador

                L.Processo = idProcesso
                L.Documento = x.Documento

                ListaData.Add(L)

            Next

            Dim lst = (From c In ListaData Select c.NomeUtilizador).Distinct().ToList()
            Dim dicusers2 = PermissoesService.GetUtilizadores(lst, ApplicationHelper.CnnUtilizadores)

            ' Every row's user id is swapped for the user's name, with "" for unknown ids. The
            ' sort that follows therefore orders by display name.
            ListaData.ForEach(Sub(x) x.NomeUtilizador = dicusers2.Try(x.NomeUtilizador, ""))

            ' The suffix tells the report whether the client column holds entity codes or NIFs,
            ' using the same school check that chose the process lookup above.
            Dim sufix As String = If(usarEntidade, "ENT", "NIF")

            Dim Rep = New RelatoriosFaturacao.RecebimentosPorModoPagProcesso(ListaData.OrderBy(Function(c) c.NomeUtilizador).ToList(), sufix, MostrarNumProcesso, MostraColunaDocumentos)
            Dim Bytes = Rep.ToPDF()

            Return Bytes

        End Function

        ''' <summary>
        ''' Lists the payment plans of each student for a school year as a PlanosPorAluno PDF, for
        ''' one student when Nif is given or for all students otherwise. Returns Nothing when access
        ''' 1 is missing.
        ''' </summary>
        Public Function ImprimeMapaPlanosPorAluno(AnoLetivo As Integer, NIFEscola As String, Optional Nif As String = "") As Byte()

            Dim ServiceAlunos As New AlunosService()
            Dim ListaAlunosPlano As New List(Of DTOs.AlunoPlanoPagamento)

            ' A given Nif narrows the map to that student.
            If Nif <> "" Then
                ListaAlunosPlano = ServiceAlunos.GetPlanosPorAluno(AnoLetivo, Nif, NIFEscola)
            Else
                ListaAlunosPlano = ServiceAlunos.GetPlanosPorAluno(AnoLetivo, NIFEscola)
            End If

            Dim FService = New FaturacaoService()
            Dim AccService = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
            Dim Acesso = AccService.Get(1)

            If Acesso Is Nothing Then
                Return Nothing
            End If

            Dim AcessoMapas = New WsFaturacaoMapasV2(Acesso)
            Dim nomeEmpresa = AcessoMapas.GetNomeEmpresaFaturacao()

            If nomeEmpresa Is Nothing Then
                nomeEmpresa = ""
            End If

            Dim Lst As List(Of PlanosPorAluno.Dados) = New List(Of PlanosPorAluno.Dados)

            For Each planoAluno In ListaAlunosPlano

                Dim idAluno = planoAluno.idAluno

                Dim L = New PlanosPorAluno.Dados()
                L.NIF = planoAluno.Nif
                L.NumProc = planoAluno.NumProc.ToString
                L.Nome = planoAluno.NomeAluno
                L.DataImpresso = "Impresso em " & Date.Today.ToString("dd-MM-yyyy")
                L.NomeEscola = nomeEmpresa
                ' In VB, + binds tighter than &, so AnoLetivo + 1 is added before concatenation.
                ' Example: 2023 gives "… - 2023/2024".
                L.Titulo = "Planos de pagamento por Aluno - " & AnoLetivo & "/" & AnoLetivo + 1
                L.IdAluno = planoAluno.idAluno
                L.NomePlano = planoAluno.NomePlano
                L.NumProd = planoAluno.NumProdutos
                Lst.Add(L)

            Next

            Dim Rep As New PlanosPorAluno(Lst)
            Dim afterFilterBytes = Rep.ToPDF()
            Return afterFilterBytes

        End Function

        ''' <summary>
        ''' Builds a DataTable of students linked to payment plans in a school year, with one row
        ''' per plan line per student. Plans that are not found and students missing from the
        ''' school's student dictionary are skipped.
        ''' </summary>
        Public Function ExportaAlunosAssociadosAosPlanos(NIFEscola As String, anoLetivo As Integer) As DataTable

            Dim PService = New PlanosDePagamento(ApplicationHelper.GetCnnStrIdent())

            Dim dcPlanosAlunos = PService.GetDcIdsAlunosAssociados(anoLetivo)

            Dim lstAlunosPlano As New List(Of AlunoPlanoPagamento)

            ' Every plan's student list is flattened so that all student ids can be resolved in
            ' one GetDcIdAlunos call below.
            For Each idplan In dcPlanosAlunos.Keys
                Dim lst = dcPlanosAlunos(idplan)
                lstAlunosPlano.AddRange(lst)
            Next

            Dim lstPlanos = PService.GetPorIds(dcPlanosAlunos.Keys.ToList())
            ' ToDictionary throws if two returned plans share an Id, so GetPorIds is expected to
            ' return each plan once.
            Dim dicPlanos = lstPlanos.ToDictionary(Function(x) x.Id, Function(y) y)

            Dim AService = New AlunosService()
            Dim dcAlunos = AService.GetDcIdAlunos(lstAlunosPlano.Select(Function(x) x.IdAluno).Distinct().ToList(), NIFEscola)

            Dim data = New DataTable
            data.Columns.Add("Plano", GetType(String))
            data.Columns.Add("Ano Letivo", GetType(String))
            data.Columns.Add("Nº de Produtos", GetType(String))
            data.Columns.Add("Produto", GetType(String))
            data.Columns.Add("Valor", GetType(String))
            data.Columns.Add("Nº Processo", GetType(String))
            data.Columns.Add("Nome Aluno", GetType(String))
            ' AcceptChanges before and after filling leaves the table with every row in the
            ' Unchanged state for whoever consumes it.
            data.AcceptChanges()

            For Each idplan In dcPlanosAlunos.Keys

                If Not dicPlanos.ContainsKey(idplan) Then
                    Continue For
                End If
                Dim plano = dicPlanos(idplan)

                Dim lstAlunos = dcPlanosAlunos(idplan)

                For Each al In lstAlunos

                    Dim idaluno = al.IdAluno

                    If Not dcAlunos.ContainsKey(idaluno) Then
                        Continue For
                    End If

                    Dim infoAluno = dcAlunos(idaluno)

                    ' Each row repeats the plan's line count. Example: a plan with 3 lines and 2
                    ' students gives 6 rows, all showing 3 in "Nº de Produtos".
                    Dim numProdutos = plano.LinhasPlano.Count

                    For Each x In plano.LinhasPlano
                        ' Valor is formatted with "0.00" in the current culture, so the column
                        ' holds text rather than numbers.
                        data.Rows.Add(plano.Nome, plano.AnoLetivo & "/" & plano.AnoLetivo + 1, numProdutos, x.Descricao, x.Valor.ToString("0.00"), infoAluno.NumProcesso, infoAluno.Nome)
                    Next

                Next

            Next

            data.AcceptChanges()

            Return data

        End Function

        ''' <summary>
        ''' Builds a DataTable of scheduled agenda lines in a school year, with one row per line. It
        ''' can be limited to a set of product ids and to an inclusive date window on the expected
        ''' billing date. Students are ordered by name, and a line without a known plan is labelled
        ''' "Sem plano".
        ''' </summary>
        Public Function ExportaAlunosAssociadosAosProdutos(NIFEscola As String, idsProds As HashSet(Of Int32),
                                                           dataInicio As Date?, dataFim As Date?,
                                                           anoLetivo As Int32) As DataTable

            Dim appAgenda = New AgendaService()

            Dim agendas = appAgenda.GetAgendasAnoLetivo(anoLetivo)

            Dim lstIdsAlunos As New List(Of Int32)
            ' Student ids are taken from every agenda of the year, repeats included, and resolved
            ' to student data in one call.
            lstIdsAlunos.AddRange((From c In agendas Select c.IdAluno))

            Dim aService = New AlunosService()
            Dim dcAlunos = aService.GetDcIdAlunos(lstIdsAlunos, NIFEscola)

            Dim PService = New PlanosDePagamento(ApplicationHelper.GetCnnStrIdent())
            Dim lstIdsAgendas = (From c In agendas Select c.ID).ToList()
            Dim lstIdsPlanos = appAgenda.GetIdsPlanoEmAgendas(lstIdsAgendas)
            Dim lstPlanos = PService.GetPorIds(lstIdsPlanos)
            Dim dicPlanos = lstPlanos.ToDictionary(Function(x) x.Id, Function(y) y)

            Dim dcLinhasAgenda = appAgenda.GetDicIdAgendaLinhasAgenda(lstIdsAgendas)

            Dim data = New DataTable
            data.Columns.Add("Plano", GetType(String))
            data.Columns.Add("Ano Letivo", GetType(String))
            data.Columns.Add("Produto", GetType(String))
            data.Columns.Add("Valor", GetType(String))
            data.Columns.Add("Nº Processo", GetType(String))
            data.Columns.Add("Nome Aluno", GetType(String))
            data.AcceptChanges()

            ' Only students present in dcAlunos are visited, in name order, so agendas of unknown
            ' students produce no rows.
            For Each kvp In dcAlunos.OrderBy(Function(x) x.Value.Nome)

                Dim lstAg = agendas.FindAll(Function(x) x.IdAluno = kvp.Key)

                For Each agenda In lstAg

                    Dim idAgenda = agenda.ID
                    ' Agendas without a positive student id are skipped.
                    If agenda.IdAluno <= 0 Then
                        Continue For
                    End If

                    If Not dcLinhasAgenda.ContainsKey(idAgenda) Then
                        Continue For
                    End If

                    Dim lstLinhas = dcLinhasAgenda(idAgenda)

                    For Each xl In lstLinhas

                        ' A Nothing idsProds means no product filter. A non-null but empty set
                        ' drops every line.
                        If idsProds IsNot Nothing AndAlso Not idsProds.Contains(xl.IdProduto) Then
                            Continue For
                        End If

                        ' Both bounds are inclusive: a line billed exactly on dataInicio or
                        ' dataFim is kept. A bound without a value is ignored.
                        If dataInicio.HasValue AndAlso xl.DataFaturacaoEsperada < dataInicio Then
                            Continue For
                        End If
                        If dataFim.HasValue AndAlso xl.DataFaturacaoEsperada > dataFim Then
                            Continue For
                        End If

                        Dim ll = xl
                        Dim nomePlan = "Sem plano"
                        ' The year column first comes from the agenda, for example 2023 gives
                        ' "2023/2024". It is replaced by the plan's own name and year when the
                        ' line points to a positive plan id found in dicPlanos.
                        Dim ano = agenda.AnoLetivo & "/" & agenda.AnoLetivo + 1

                        If ll.IdPlano > 0 AndAlso dicPlanos.ContainsKey(ll.IdPlano) Then
                            Dim plano = dicPlanos(ll.IdPlano)
                            nomePlan = plano.Nome
                            ano = plano.AnoLetivo & "/" & plano.AnoLetivo + 1
                        End If
                        data.Rows.Add(nomePlan, ano, ll.Descricao, ll.Valor.ToString("0.00"), kvp.Value.NumProcesso, kvp.Value.Nome)

                    Next

                Next

            Next

            data.AcceptChanges()

            Return data

        End Function

        ''' <summary>
        ''' Same export as the (NIFEscola, anoLetivo) overload, told apart only by the order of
        ''' argument types. This version visits plans in ascending id order and skips any plan whose
        ''' own AnoLetivo differs from the requested year.
        ''' </summary>
        Public Function ExportaAlunosAssociadosAosPlanos(AnoLetivo As Integer, NIFEscola As String) As DataTable

            Dim PService = New PlanosDePagamento(ApplicationHelper.GetCnnStrIdent())

            Dim dcPlanosAlunos = PService.GetDcIdsAlunosAssociados(AnoLetivo)
            ' The dictionary is rebuilt from a key-sorted sequence so the later loop over Keys
            ' runs in ascending plan id order.
            dcPlanosAlunos = dcPlanosAlunos.OrderBy(Function(x) x.Key).ToDictionary(Function(x) x.Key, Function(y) y.Value)

            Dim lstAlunosPlano As New List(Of AlunoPlanoPagamento)
            For Each idplan In dcPlanosAlunos.Keys
                Dim lst = dcPlanosAlunos(idplan)
                lstAlunosPlano.AddRange(lst)
            Next

            Dim lstPlanos = PService.GetPorIds(dcPlanosAlunos.Keys.ToList())
            Dim dicPlanos = lstPlanos.ToDictionary(Function(x) x.Id, Function(y) y)

            Dim AService = New AlunosService()
            Dim dcAlunos = AService.GetDcIdAlunos(lstAlunosPlano.Select(Function(x) x.IdAluno).Distinct().ToList(), NIFEscola)

            Dim data = New DataTable
            data.Columns.Add("Plano", GetType(String))
            data.Columns.Add("Ano Letivo", GetType(String))
            data.Columns.Add("Nº de Produtos", GetType(String))
            data.Columns.Add("Produto", GetType(String))
            data.Columns.Add("Valor", GetType(String))
            data.Columns.Add("Nº Processo", GetType(String))
            data.Columns.Add("Nome Aluno", GetType(String))
            data.AcceptChanges()

            For Each idplan In dcPlanosAlunos.Keys

                If Not dicPlanos.ContainsKey(idplan) Then
                    Continue For
                End If
                Dim plano = dicPlanos(idplan)

                ' The association lookup is by year, but a plan's own year can differ. Those plans
                ' produce no rows here, unlike the other overload.
                If plano.AnoLetivo <> AnoLetivo Then
                    Continue For
                End If

                Dim lstAlunos = dcPlanosAlunos(idplan)

                For Each al In lstAlunos

                    Dim idaluno = al.IdAluno

                    If Not dcAlunos.ContainsKey(idaluno) Then
                        Continue For
                    End If

                    Dim infoAluno = dcAlunos(idaluno)

                    Dim numProdutos = plano.LinhasPlano.Count

                    For Each x In plano.LinhasPlano
                        data.Rows.Add(plano.Nome, plano.AnoLetivo & "/" & plano.AnoLetivo + 1, numProdutos, x.Descricao, x.Valor.ToString("0.00"), infoAluno.NumProcesso, infoAluno.Nome)
                    Next

                Next

            Next

            data.AcceptChanges()

            Return data

        End Function

        ''' <summary>
        ''' Builds the sales and settlement analysis: one AnaliseVendasLiq per document line, for
        ''' sales and credit-note documents in the date range. Each row is enriched with student
        ''' data, settled and pending amounts, settlement dates and sign corrections.
        ''' ProcurarPorDataLiq makes the range apply to the settlement date instead of the document
        ''' date. Returns an empty list, not Nothing, when access 1 is missing.
        ''' </summary>
        Public Function GetAnaliseVendasLiquidacoes(DcAlunos As Dictionary(Of Integer, DadosAluno), DataInicio As Date, DataFim As Date, NIFEscola As String, CAE As String, ProcurarPorDataLiq As Boolean) As List(Of AnaliseVendasLiq)

            Dim CnnStrIdent As String = ApplicationHelper.GetCnnStrIdent()

            Dim AgService = New AgendaService()
            Dim ListaAnaliseV = New List(Of AnaliseVendasLiq)
            Dim accService = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
            Dim Acesso = accService.Get(1)
            If Acesso Is Nothing Then
                Return ListaAnaliseV
            End If
            Dim ListaTipoDocNotaCredito = Acesso.GetTiposDocsNotaCredito()
            Dim FService = New FaturacaoService()

            Dim WsDoc = New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(Acesso)
            Dim ErrMsg = ""

            Dim proc As Faturacao.ExternalServices.Domain.DadosFiltro.DataPesquisa
            proc = If(ProcurarPorDataLiq, Faturacao.ExternalServices.Domain.DadosFiltro.DataPesquisa.DataLiq, Faturacao.ExternalServices.Domain.DadosFiltro.DataPesquisa.DataDoc)

            Dim lstSer = Acesso.GetTiposDocsVendas()

            Dim lst100 = Acesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.Notas_de_Credito_de_Clientes)
            Dim lst100Keys = (From c In lst100 Select c.CodTipoDoc).ToList()
            ' The document types to query are the sales types plus every credit-note type, so
            ' credit notes appear in the same analysis.
            lstSer.UnionWith(lst100Keys)

            Dim ListaDocsData = WsDoc.GetDocumentosHistorico(ErrMsg, New Faturacao.ExternalServices.Domain.DadosFiltro(New List(Of String), DataInicio, DataFim, True, lstSer.ToList(), Nothing, proc))

            Dim dicdocsLiqs = FService.GetDcIdDocLinhasLiquidacao(CnnStrIdent)

            Dim dcAlunosNIF As New Dictionary(Of String, DadosAluno)
            ' Builds a second student index keyed by NIF, or by process number when the school
            ' uses it as the client code. That lets documents with no linked student be matched
            ' through their entity. On a repeated key the first student wins.
            For Each idAluno As Integer In DcAlunos.Keys
                Dim DadosAluno As DadosAluno = DcAlunos(idAluno)
                If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(NIFEscola) Then
                    DadosAluno.Nif = DadosAluno.NumProcesso
                End If
                If Not dcAlunosNIF.ContainsKey(DadosAluno.Nif) Then
                    dcAlunosNIF.Add(DadosAluno.Nif, DadosAluno)
                End If
            Next

            ' Line data comes from two places. Lines of documents in the date range are preferred,
            ' and pending lines of any date fill in for documents missing there.
            Dim dicLinhasDocumentos = FService.GetDcIdDocLinhasDocumento(DataInicio, DataFim, CnnStrIdent)
            Dim dicLinhasPen = FService.GetDcIdDocLinhasPendendentes(CnnStrIdent)

            Dim lstIdDocs = (From c In ListaDocsData Select c.Iddoc).Distinct()
            ' Maps document ids to student ids for documents linked through the agenda. This link
            ' takes priority over the NIF match below.
            Dim dicProcesso = AgService.IDDocumentoIDAluno(lstIdDocs)

            For Each Doc In ListaDocsData

                Dim idaluno As Int32 = 0
                Dim isNotacred = False
                ' Credit notes are made negative whatever sign they arrive with. Example:
                ' ValorTotal 50 and -50 both become -50, so sums across sales and credit notes
                ' subtract correctly.
                If ListaTipoDocNotaCredito.Contains(Doc.TipoDoc) Then
                    isNotacred = True
                    Doc.ValorTotal = -Math.Abs(Doc.ValorTotal)
                    Doc.ValorPendente = -Math.Abs(Doc.ValorPendente)
                End If

                If dicProcesso.ContainsKey(Doc.Iddoc) Then
                    idaluno = dicProcesso(Doc.Iddoc)
                End If

                Dim lstLinhasPen = New List(Of LinhaPendentes)
                If dicLinhasDocumentos.ContainsKey(Doc.Iddoc) Then
                    lstLinhasPen = dicLinhasDocumentos(Doc.Iddoc)
                    ' For listed document types, lines with no reference and a zero total are
                    ' dropped. RemoveAll changes the list held in dicLinhasDocumentos itself.
                    If lstSer.Contains(Doc.TipoDoc) Then

                        ' remover linhas sem ref e total = 0
                        lstLinhasPen.RemoveAll(Function(x) String.IsNullOrEmpty(x.Referencia) AndAlso x.TotalLinha = 0)

                    End If
                Else
                    If dicLinhasPen.ContainsKey(Doc.Iddoc) Then
                        lstLinhasPen = dicLinhasPen(Doc.Iddoc)
                    End If
                End If

                Dim dtLiq = Doc.DataLiq
                ' A document with no settlement date gets 1900-01-01, so the row always carries a
                ' concrete date.
                If dtLiq = Nothing Then
                    dtLiq = New DateTime(1900, 1, 1)
                End If

                For Each pen In lstLinhasPen

                    If String.IsNullOrEmpty(pen.Referencia) Then pen.Referencia = ""

                    Dim turma = ""
                    Dim ano = ""
                    Dim cliente = ""
                    Dim entidade = pen.NIF
                    ' The entity used to match students is the line's NIF, or its Entidade code
                    ' when the school uses process numbers as client codes. This mirrors the keys
                    ' of dcAlunosNIF.
                    If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(NIFEscola) Then
                        entidade = pen.Entidade
                    End If
                    Dim referencia As String = ""

                    ' The student is found by the agenda link first and by entity second. A match
                    ' by entity also sets idaluno for this line and for the following lines of the
                    ' same document.
                    If DcAlunos.ContainsKey(idaluno) Then
                        Dim alInfo = DcAlunos(idaluno)
                        cliente = alInfo.Nome
                        turma = alInfo.Turma
                        ano = alInfo.AnoEscolar
                        referencia = alInfo.NumProcesso.ToString()
                    Else
                        If dcAlunosNIF.ContainsKey(entidade) Then
                            Dim alInfo = dcAlunosNIF(entidade)
                            cliente = alInfo.Nome
                            turma = alInfo.Turma
                            ano = alInfo.AnoEscolar
                            idaluno = alInfo.IdAluno
                            referencia = alInfo.NumProcesso.ToString()
                        End If
                    End If
                    Dim pendente = CDec(Doc.ValorPendente)
                    ' Settled is total minus pending. Example: total 100 with 30 pending gives 70
                    ' settled. For a credit note both values are already negative, so -100 and -30
                    ' give -70.
                    Dim liquidado = CDec(Doc.ValorTotal) - pendente

                    Dim nomeTipoDoc = Doc.GetNomeDoc()

                    Dim dias = 0.0
                    ' Age in days since the document date, as a fraction. CInt rounds it when the
                    ' row is built, and exact halves go to the even integer.
                    Dim tt = (Date.Today - Doc.DataDoc).TotalDays
                    dias = tt

                    If isNotacred Then
                        ' Credit-note line amounts are made negative, matching the document totals
                        ' above.
                        pen.TotalLinha = -Math.Abs(pen.TotalLinha)
                        pen.ValorIva = -Math.Abs(pen.ValorIva)
                        pen.ValorTotal = -Math.Abs(pen.ValorTotal)
                    End If

                    Dim lstLiqData As New List(Of Date)

                    ' When settlement receipts exist, the row lists their distinct receipt dates.
                    ' The document's settlement date becomes the date of the last receipt in list
                    ' order, replacing the 1900 default.
                    If dicdocsLiqs.ContainsKey(Doc.Iddoc) Then
                        Dim liqs = dicdocsLiqs(Doc.Iddoc)
                        If liqs.Count > 0 Then
                            Dim fr = liqs.First()
                            lstLiqData = liqs.Select(Function(x) x.DataRecibo).Distinct().ToList()
                            Doc.DataLiq = liqs.Last().DataRecibo
                            dtLiq = Doc.DataLiq
                        End If
                    End If

                    Dim anaVL = New AnaliseVendasLiq(pen.Referencia, Doc.DataDoc, CInt(dias), pen.Descricao, CDec(pen.TotalLinha),
                 nomeTipoDoc, cliente, ano, turma, CDec(Doc.ValorTotal), liquidado, pendente, dtLiq, entidade, idaluno, Doc.Serie, Doc.TipoDoc,
                 isNotacred, Doc.Anulado, Doc.Iddoc, Doc.NumDoc, referencia, lstLiqData, Doc.CAE, pen.TaxaIva, pen.ValorIva, Doc.Incobravel)

                    ' For a cancelled document, if the line and the document totals have opposite
                    ' signs, the row value becomes the line total negated. Example: document -80
                    ' with a line of 80 gives Valor -80, so the line follows the document's sign.
                    If Doc.Anulado Then
                        If Doc.ValorTotal < 0 And pen.TotalLinha > 0 Then
                            anaVL.Valor = CDec(-pen.TotalLinha)
                        ElseIf Doc.ValorTotal > 0 And pen.TotalLinha < 0 Then
                            anaVL.Valor = CDec(-pen.TotalLinha)
                        End If
                    End If

                    ListaAnaliseV.Add(anaVL)

                Next

            Next

            ' Newest document dates come first, and ties are ordered by document.
            ListaAnaliseV = ListaAnaliseV.OrderByDescending(Function(x) x.Data).ThenBy(Function(y) y.Documento).ToList()

            Return ListaAnaliseV
        End Function

        ''' <summary>
        ''' Builds the monthly revenue statistics. Web-service revenue rows are grouped by
        ''' reference, description, teaching level and pending value, and each group's received
        ''' value goes into its level column. It then appends a "PAGAM. P/CONTA" row summing the
        ''' groups with a positive pending value and a "TOTAIS GERAIS" row. Returns an empty list
        ''' when there are no rows.
        ''' </summary>
        Public Function GetEstatisticaReceitas(DcAlunos As Dictionary(Of Integer, DadosAluno), Ano As Integer, Mes As Integer, NIFEscola As String, referencias As HashSet(Of String)) As List(Of EstatReceitasTipoEnsino)

            Dim CnnStrIdent As String = ApplicationHelper.GetCnnStrIdent()
            Dim accService = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
            Dim Acesso = accService.Get(1)
            Dim ret As New List(Of EstatReceitasTipoEnsino)

            Dim WsMapas = New WsFaturacaoMapasV2(Acesso)
            Dim ErrMsg = ""
            Dim ListaEstatisticas = WsMapas.GetEstatisticaReceitas(Ano, Mes, ErrMsg)

            If referencias IsNot Nothing AndAlso ListaEstatisticas IsNot Nothing Then
                ' A Nothing referencias set means no filter. Otherwise only rows whose Referencia
                ' is in the set are kept.
                ListaEstatisticas = ListaEstatisticas.FindAll(Function(x) referencias.Contains(x.Referencia))
            End If

            If ListaEstatisticas Is Nothing Then Return ret
            If ListaEstatisticas.Count = 0 Then Return ret

            Dim aService As New AlunosService()
            Dim dicAnosNIveis = aService.GetDcNomesAnosNivelEnsino(CnnStrIdent)

            ' The NIF-keyed student index is built as in GetAnaliseVendasLiquidacoes, so
            ' statistics rows can be matched by NumContribuinte. Where the school uses process
            ' numbers as client codes, that is the process number.
            Dim dcAlunosNIF As New Dictionary(Of String, DadosAluno)
            For Each idAluno As Integer In DcAlunos.Keys
                Dim DadosAluno As DadosAluno = DcAlunos(idAluno)
                If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(NIFEscola) Then
                    DadosAluno.Nif = DadosAluno.NumProcesso
                End If
                If Not dcAlunosNIF.ContainsKey(DadosAluno.Nif) Then
                    dcAlunosNIF.Add(DadosAluno.Nif, DadosAluno)
                End If
            Next

            Dim dicTemp As New Dictionary(Of String, EstatReceitasTipoEnsino)

            For Each x In ListaEstatisticas

                ' A row whose student is unknown, or whose school-year description has no known
                ' level, is counted under Outros.
                Dim Nivel As AlunosService.NivelEnsino = AlunosService.NivelEnsino.Outros
                If dcAlunosNIF.ContainsKey(x.NumContribuinte) Then
                    Dim infoAluno = dcAlunosNIF(x.NumContribuinte)
                    Dim AnoEscolar = infoAluno.AnoEscolarDescricao
                    If String.IsNullOrEmpty(AnoEscolar) Then AnoEscolar = ""
                    If dicAnosNIveis.ContainsKey(AnoEscolar) Then
                        Nivel = dicAnosNIveis(AnoEscolar)
                    End If
                End If

                ' Because the level is part of the key, each group fills exactly one level column.
                ' The enum becomes its numeric value when concatenated. Rows with equal reference
                ' and description but different pending values stay as separate groups.
                Dim key As String = x.Referencia & "#" & x.Descricao & "#" & Nivel & "#" & x.ValorPendente

                If Not dicTemp.ContainsKey(key) Then

                    Dim n As New EstatReceitasTipoEnsino(x.Referencia, x.Descricao, 0, 0, 0, 0, 0, 0, 0, 0, False, CDec(x.ValorPendente))
                    ' The first row of a group sets the level column, later rows add to it, and
                    ' the total is recomputed after each change.
                    AtribuiValorColuna(n, CDec(x.ValorRecebido), Nivel)
                    n.AtualizaTotalGeral()
                    dicTemp.Add(key, n)

                Else

                    Dim grupo = dicTemp(key)
                    AcrescentaValorColuna(grupo, CDec(x.ValorRecebido), Nivel)
                    grupo.AtualizaTotalGeral()

                End If

            Next

            ' Groups with zero pending are listed individually. Groups with a positive pending
            ' value are only summed into the payment-on-account row. Groups with a negative
            ' pending value fall into neither list.
            Dim ListaTemp As List(Of EstatReceitasTipoEnsino) = (From c In dicTemp.Values Where c.ValorPendente = 0).ToList()
            Dim lstNotPend As List(Of EstatReceitasTipoEnsino) = (From c In dicTemp.Values Where c.ValorPendente > 0).ToList()

            Dim regTotalPend As New EstatReceitasTipoEnsino("", "PAGAM. P/CONTA", 0, 0, 0, 0, 0, 0, 0, 0, True, 0)
            EstatReceitasTipoEnsino.SomaColunasEstatisticasReceitas(regTotalPend, lstNotPend)

            ' ret becomes the same list object as ListaTemp. The grand total is summed before it
            ' is added, so it covers the individual groups plus the payment-on-account row but not
            ' itself.
            ret = ListaTemp
            ret.Add(regTotalPend)

            Dim regTotal As New EstatReceitasTipoEnsino("", "TOTAIS GERAIS", 0, 0, 0, 0, 0, 0, 0, 0, False, 0)
            EstatReceitasTipoEnsino.SomaColunasEstatisticasReceitas(regTotal, ret)
            ret.Add(regTotal)

            Return ret

        End Function

        ''' <summary>
        ''' Sets the column of the given teaching level to Valor. A level outside the listed cases
        ''' leaves every column unchanged.
        ''' </summary>
        Private Sub AtribuiValorColuna(ByRef Reg As EstatReceitasTipoEnsino, Valor As Decimal, Nivel As AlunosService.NivelEnsino)
            Select Case Nivel
                Case AlunosService.NivelEnsino.PreEscolar
                    Reg.Infantis = Valor
                Case AlunosService.NivelEnsino.PrimeiroCiclo
                    Reg.Ciclo1 = Valor
                Case AlunosService.NivelEnsino.SegundoCiclo
                    Reg.Ciclo2 = Valor
                Case AlunosService.NivelEnsino.TerceiroCiclo
                    Reg.Ciclo3 = Valor
                Case AlunosService.NivelEnsino.Secundario
                    Reg.Secundario = Valor
                Case AlunosService.NivelEnsino.Outros
                    Reg.Outros = Valor
            End Select
        End Sub

        ''' <summary>
        ''' Adds Valor to the column of the given level, used once a statistics group already
        ''' exists.
        ''' </summary>
        Private Sub AcrescentaValorColuna(ByRef Reg As EstatReceitasTipoEnsino, Valor As Decimal, Nivel As AlunosService.NivelEnsino)
            Select Case Nivel
                Case AlunosService.NivelEnsino.PreEscolar
                    Reg.Infantis += Valor
                Case AlunosService.NivelEnsino.PrimeiroCiclo
                    Reg.Ciclo1 += Valor
                Case AlunosService.NivelEnsino.SegundoCiclo
                    Reg.Ciclo2 += Valor
                Case AlunosService.NivelEnsino.TerceiroCiclo
                    Reg.Ciclo3 += Valor
                Case AlunosService.NivelEnsino.Secundario
                    Reg.Secundario += Valor
                Case AlunosService.NivelEnsino.Outros
                    Reg.Outros += Valor
            End Select
        End Sub

        ''' <summary>
        ''' Renders GetEstatisticaReceitas as an Excel file with amounts formatted as "0.00" text.
        ''' Msg is cleared on entry and set to a not-found text when there is no data, and in that
        ''' case Nothing is returned.
        ''' </summary>
        Public Function GeraExcelEstatisticaReceitas(DcAlunos As Dictionary(Of Integer, DadosAluno), Ano As Integer, Mes As Integer, NIFEscola As String, ByRef Msg As String, referencias As HashSet(Of String)) As Byte()

            Dim ListaDados = GetEstatisticaReceitas(DcAlunos, Ano, Mes, NIFEscola, referencias)
            Msg = ""

            ' GetEstatisticaReceitas returns a list in every path, and any non-empty result holds
            ' at least the two total rows. So a count of 0 means the web service returned no rows.
            If ListaDados.Count = 0 Then
                Msg = "Não foram encontradas receitas"
                Return Nothing
            End If

            Dim Data = New DataTable
            Data.Columns.Add("REF.", GetType(String))
            Data.Columns.Add("Designação", GetType(String))
            Data.Columns.Add("Total Geral", GetType(String))
            Data.Columns.Add("Infantis", GetType(String))
            Data.Columns.Add("1º Ciclo", GetType(String))
            Data.Columns.Add("2º Ciclo", GetType(String))
            Data.Columns.Add("3º Ciclo", GetType(String))
            Data.Columns.Add("Secundário", GetType(String))
            Data.Columns.Add("Recorrente", GetType(String))
            Data.Columns.Add("Outros", GetType(String))
            Data.AcceptChanges()

            For Each x In ListaDados
                Data.Rows.Add(x.Referencia, x.Descricao, x.TotalGeral.ToString("0.00"), x.Infantis.ToString("0.00"), x.Ciclo1.ToString("0.00"), x.Ciclo2.ToString("0.00"), x.Ciclo3.ToString("0.00"), x.Secundario.ToString("0.00"), x.Recorrente.ToString("0.00"), x.Outros.ToString("0.00"))
            Next

            Data.AcceptChanges()

            Dim mem = New MemoryStream()
            ' ToExcelStream writes the table into the memory stream, and ToArray copies the whole
            ' buffer regardless of the stream's position.
            Data.ToExcelStream(mem)

            Dim bytes = mem.ToArray()

            Return bytes

        End Function

        ''' <summary>
        ''' Renders the same revenue statistics as an EstatisticaReceitas PDF, titled with the month
        ''' name and year. It shares the empty-data message with the Excel version and also returns
        ''' Nothing when access 1 is missing.
        ''' </summary>
        Public Function GeraPDFEstatisticaReceitas(DcAlunos As Dictionary(Of Integer, DadosAluno), Ano As Integer, Mes As Integer, NIFEscola As String, ByRef Msg As String, referencias As HashSet(Of String)) As Byte()

            Dim ListaDados = GetEstatisticaReceitas(DcAlunos, Ano, Mes, NIFEscola, referencias)
            Msg = ""

            If ListaDados.Count = 0 Then
                Msg = "Não foram encontradas receitas"
                Return Nothing
            End If

            Dim AccService = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
            Dim Acesso = AccService.Get(1)

            If Acesso Is Nothing Then
                Return Nothing
            End If

            Dim AcessoMapas = New WsFaturacaoMapasV2(Acesso)
            Dim nomeEmpresa = AcessoMapas.GetNomeEmpresaFaturacao()

            If nomeEmpresa Is Nothing Then nomeEmpresa = ""

            Dim Dados As New EstatisticaReceitas.Dados()

            Dados.DataImpresso = "Impresso em " & Date.Today.ToString("dd-MM-yyyy")
            Dados.NomeEscola = nomeEmpresa
            Dados.Titulo = "Estatistica de Receitas de {0} de {1}"
            ' The title template is filled in place. Example: Mes 3 and Ano 2024 give "Estatistica
            ' de Receitas de " followed by the name Utils.NomeDoMes returns for 3, then " de
            ' 2024".
            Dados.Titulo = String.Format(Dados.Titulo, Utils.NomeDoMes(Mes), Ano)
            Dados.LstDados = New List(Of EstatisticaReceitas.Dados.Linha)

            For Each x In ListaDados
                Dim L = New EstatisticaReceitas.Dados.Linha()
                L.Referencia = x.Referencia
                L.Descricao = x.Descricao
                L.TotalGeral = x.TotalGeral
                L.Infantis = x.Infantis
                L.Ciclo1 = x.Ciclo1
                L.Ciclo2 = x.Ciclo2
                L.Ciclo3 = x.Ciclo3
                L.Secundario = x.Secundario
                L.Recorrente = x.Recorrente
                L.Outros = x.Outros
                Dados.LstDados.Add(L)
            Next

            Dim Rep = New EstatisticaReceitas(Dados)
            Dim Bytes = Rep.ToPDF()

            Return Bytes

        End Function

        ''' <summary>
        ''' Produces the VAT map PDF for a date range. Accesses served by the SIGE mapping service
        ''' get that service's own map. All others have their VAT rows merged by document type and
        ''' VAT code before rendering. Returns Nothing when access 1 is missing or there are no
        ''' rows.
        ''' </summary>
        Public Function GeraPDFMapaIVA(DataInicio As Date, DataFim As Date) As Byte()

            Dim AccService = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
            Dim Acesso = AccService.Get(1)

            If Acesso Is Nothing Then
                Return Nothing
            End If

            Dim iomapas = WsGerais.GetService(Of IMapas)(Acesso)

            ' The type check is exact, so only that concrete class takes this path. A new instance
            ' is created for the call instead of reusing iomapas.
            If iomapas.GetType() Is GetType(ExternalServices.WebServiceFaturacao.SIGE.MapasService) Then
                Dim ser As New ExternalServices.WebServiceFaturacao.SIGE.MapasService(Acesso)
                Return ser.GetMapaIva(DataInicio, DataFim)
            End If

            Dim AcessoMapas = New WsFaturacaoMapasV2(Acesso)
            Dim nomeEmpresa = AcessoMapas.GetNomeEmpresaFaturacao()
            If nomeEmpresa Is Nothing Then nomeEmpresa = ""

            Dim ListaDados = AcessoMapas.GetListaMapaIva(DataInicio, DataFim)
            If ListaDados.Count = 0 Then Return Nothing

            Dim DicIva As New Dictionary(Of String, ExternalServices.Domain.MapaIva)

            For Each x In ListaDados
                ' Rows with the same document type and VAT code are merged into the first such
                ' row, whose fields are increased in place. Example: two rows with incidence 100
                ' and 50 and VAT 23 and 11.5 become one row with 150 and 34.5.
                Dim key = x.TipoDoc & "#" & x.CodIva
                If Not DicIva.ContainsKey(key) Then
                    DicIva.Add(key, x)
                Else
                    Dim valIva = DicIva(key)
                    valIva.Incidencia += x.Incidencia
                    valIva.Servicos += x.Servicos
                    valIva.ValorIva += x.ValorIva
                    valIva.ValorIvaEmCaixa += x.ValorIvaEmCaixa
                    valIva.Portes += x.Portes
                    valIva.Outros += x.Outros
                    valIva.Adiantamentos += x.Adiantamentos
                    valIva.DescontoF += x.DescontoF
                    valIva.Vendas += x.Vendas
                End If
            Next

            Dim lstDados As New List(Of RelatoriosFaturacao.MapaIVA.Dados)
            Dim lstMapaIva = DicIva.Values.ToList()

            For Each x In lstMapaIva
                Dim Dados As New RelatoriosFaturacao.MapaIVA.Dados()
                Dados.DataImpresso = "Impresso em " & Date.Today.ToString("dd-MM-yyyy")
                Dados.NomeEscola = nomeEmpresa
                Dados.Titulo = "Mapa de IVA ({0} a {1})"
                Dados.Titulo = String.Format(Dados.Titulo, DataInicio.ToString("dd-MM-yyyy"), DataFim.ToString("dd-MM-yyyy"))
                Dados.TipoDoc = x.TipoDoc
                Dados.DescTipoDoc = x.DescTipoDoc
                Dados.Incidencia = x.Incidencia
                Dados.CodIva = x.CodIva
                Dados.TaxaIva = x.TaxaIva.ToString("0.00")
                Dados.Servicos = x.Servicos
                Dados.ValorIva = x.ValorIva
                Dados.ValorIvaEmCaixa = x.ValorIvaEmCaixa
                Dados.Portes = x.Portes
                Dados.Outros = x.Outros
                Dados.Adiantamentos = x.Adiantamentos
                Dados.DescontoF = x.DescontoF
                Dados.Vendas = x.Vendas
                ' Total is incidence plus VAT, so the merged example above gives 184.5. The other
                ' summed columns do not enter it.
                Dados.Total = Dados.Incidencia + Dados.ValorIva
                lstDados.Add(Dados)
            Next

            Dim Rep = New RelatoriosFaturacao.MapaIVA(lstDados)
            Dim Bytes = Rep.ToPDF()

            Return Bytes

        End Function

        ''' <summary>
        ''' Builds the annual income declaration PDFs for the given entities, from receipts dated in
        ''' the range, and merges one declaration per entity into a single file. Returns Nothing
        ''' when access 1 is missing or the service returns no response, no data or no entities.
        ''' </summary>
        Public Function GeraMapaDeclaracaoRendimentosAnual(DataInicio As Date, DataFim As Date, LstEntidades As List(Of String)) As Byte()

            Dim AccService = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
            Dim Acesso = AccService.Get(1)
            If Acesso Is Nothing Then Return Nothing

            Dim wsDocs As New WsFaturacaoDocumentosV3(Acesso)
            Dim resp = wsDocs.GetDeclaracaoRendimentosAnual(New DadosFiltro(LstEntidades, DataInicio, DataFim, False, Nothing, Nothing, DadosFiltro.DataPesquisa.DataRecibo))
            If resp Is Nothing Then Return Nothing

            Dim decRend = resp.Dados

            ' OrElse stops before decRend.Dados is read when resp.Dados is Nothing, so an empty
            ' response cannot throw here.
            If resp.Dados Is Nothing OrElse decRend.Dados.Count = 0 Then Return Nothing

            Dim diasemana = Faturacao.Helpers.Utils.DaDiaDaSemana(Date.Today)
            Dim lstStreams = New List(Of Stream)

            For Each p In resp.Dados.Dados

                Dim Dados As New DeclaracaoRendimento.Dados()

                ' The year printed is the current calendar year, not the year of DataFim.
                Dados.Ano = Date.Today.Year.ToString()
                Dados.CodPostalEscola = resp.Dados.Empresa.CodPostal
                Dados.ContribuinteEscola = "NIF " & resp.Dados.Empresa.Contribuinte
                Dados.DataFim = DataFim.ToString("dd-MM-yyyy")
                Dados.DataImpresso = "Impresso em " & Date.Today.ToString("dd-MM-yyyy")
                Dados.DataInicio = DataInicio.ToString("dd-MM-yyyy")
                ' The place-and-date line is the weekday name from DaDiaDaSemana, a comma and
                ' today's day number.
                Dados.Dia = diasemana & "," & Date.Today.Day.ToString()
                Dados.LocalidadeEscola = resp.Dados.Empresa.Localidade
                Dados.MoradaEscola = resp.Dados.Empresa.Morada
                Dados.NomeEscola = resp.Dados.Empresa.Nome
                Dados.NomeMes = Utils.NomeDoMes(Date.Today.Month)

                If resp.Dados.Empresa.Logotipo IsNot Nothing Then
                    Dados.Logotipo = resp.Dados.Empresa.Logotipo.ToArray()
                End If

                Dados.NifCliente = p.NIF
                Dados.NomeCliente = p.Nome
                ' Amounts use the "n" format of the current culture, with thousand separators and
                ' two decimals, followed by the currency returned for the access NIF.
                Dados.Total = p.Total.ToString("n") & " " & ApplicationHelper.GetMoeda(Acesso.Nif)

                Dados.LstDados = New List(Of DeclaracaoRendimento.Dados.Linha)

                For Each x In p.Linhas

                    Dim L = New DeclaracaoRendimento.Dados.Linha()
                    L.Descricao = x.Descricao
                    L.Valor = x.Valor.ToString("n") & " " & ApplicationHelper.GetMoeda(Acesso.Nif)

                    Dados.LstDados.Add(L)

                Next

                Dim Rep = New DeclaracaoRendimento(Dados, Nothing)

                Dim bytesDec = Rep.ToPDF()

                If bytesDec IsNot Nothing Then
                    Dim ms = New MemoryStream(bytesDec)
                    lstStreams.Add(ms)
                End If

            Next

            Dim bytesfinal = Utils.JuntarVariosPDFsNumSo(lstStreams)
            Return bytesfinal

        End Function

        ''' <summary>
        ''' Single-document shortcut: wraps the id in a list and returns the merged PDF of the list
        ''' overload.
        ''' </summary>
        Public Function ImprimirNotaPagamento(IdDocumento As String) As Byte()
            Return ImprimirNotaPagamento(New List(Of String) From {IdDocumento})
        End Function

        ''' <summary>
        ''' Renders one NotaPagamento PDF per payment note found for the given ids and returns them
        ''' as memory streams. Returns Nothing on an empty id list, when no note is found, when
        ''' access 1 is missing, or when the company data call fails or returns nothing.
        ''' </summary>
        Public Function ImprimirNotaPagamentoS(LstIdsDocumento As List(Of String)) As List(Of Stream)

            If LstIdsDocumento.Count = 0 Then
                Return Nothing
            End If

            Dim ret As New List(Of Stream)

            Dim s = New Faturacao.Services.NotasPagamentoService()

            Dim ListaNotas = s.GetDocumentosIds(LstIdsDocumento)

            If ListaNotas.Count = 0 Then
                Return Nothing
            End If

            Dim AccService = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
            Dim Acesso = AccService.Get(1)

            If Acesso Is Nothing Then
                Return Nothing
            End If

            Dim WsMapasService = New WsFaturacaoMapasV2(Acesso)
            Dim resp = WsMapasService.GetDadosEmpresa()

            ' The issuer block of every note comes from this one company record, so the note
            ' cannot be printed without it.
            If Not resp.Success Then Return Nothing

            If resp.Dados Is Nothing Then Return Nothing

            Dim dadosemp = resp.Dados

            Dim Entidade As String = ERVMZHelper.EntidadeDaData1()

            For Each Nota In ListaNotas

                Dim DocsPagos As New List(Of RelatoriosFaturacao.NotaPagamento.Dados.Documento)

                For Each Doc In Nota.Documentos
                    Dim vv = New RelatoriosFaturacao.NotaPagamento.Dados.Documento(Doc.IdDoc, Doc.NomeDocumento, Doc.Valor)
                    DocsPagos.Add(vv)
                Next

                ' The documents total is summed here from each paid document's value.
                Dim TotalDocs As Decimal = DocsPagos.Sum(Function(x) x.Valor)

                Dim EntidadeEmissora As New RelatoriosFaturacao.NotaPagamento.Dados.DadosEntidade(dadosemp.Nome, dadosemp.Morada, dadosemp.Localidade, dadosemp.CodPostal,
                                                        dadosemp.Telefone, dadosemp.Fax, dadosemp.Contribuinte, dadosemp.CapitalSocial, dadosemp.Conservatoria, dadosemp.Matricula,
                                                                                                        dadosemp.MoedaCapitalSocial)

                Dim taxaEmEuros As Double = ApplicationHelper.TaxaEuroMeticais
                ' The euro amount is the note's amount times ApplicationHelper.TaxaEuroMeticais,
                ' rounded to 2 decimals. Example: 1000 at a rate of 0.015 gives 15.00.
                Dim TotalEmEuros As Double = Utils.Arredonda(Convert.ToDouble(Nota.ValorPagar) * taxaEmEuros, 2)

                ' The receiving entity carries only the client name, plus the client code in the
                ' position where the issuer carries its contribuinte. Every other field is blank
                ' or zero.
                Dim EntidadeRecebedora As New RelatoriosFaturacao.NotaPagamento.Dados.DadosEntidade(Nota.NomeCliente, "", "", "", "", "", Nota.CodigoCli, 0, "", "", "")

                Dim Dados As New RelatoriosFaturacao.NotaPagamento.Dados(EntidadeEmissora, EntidadeRecebedora, DocsPagos,
                         Nota.Entidade, Nota.Referencia, Nota.ValorPagar.ToString("N"), Nota.NomeDoc, TotalEmEuros.ToString("N"), Nota.DataNota.ToString("dd-MM-yyyy"))

                Dim Rep = New RelatoriosFaturacao.NotaPagamento(Dados)
                Dim Bytes = Rep.ToPDF()

                If Bytes IsNot Nothing Then
                    Dim msn As New MemoryStream(Bytes)
                    ret.Add(msn)
                End If
            Next

            Return ret

        End Function

        ''' <summary>
        ''' Merges the note streams from ImprimirNotaPagamentoS into a single PDF.
        ''' </summary>
        Public Function ImprimirNotaPagamento(LstIdsDocumento As List(Of String)) As Byte()

            Dim lstStreams = ImprimirNotaPagamentoS(LstIdsDocumento)
            Dim bytesfinal = Utils.JuntarVariosPDFsNumSo(lstStreams)
            Return bytesfinal

        End Function

        ''' <summary>
        ''' Renders one student's billing notice as an AvisosDeFaturacao PDF listing each scheduled
        ''' line with its expected billing date. Returns Nothing when info is Nothing.
        ''' </summary>
        Public Function ImprimeAvisosDeFaturacao(info As AlunoLinhasAgenda, nomeEscola As String, mensagem As String, outrasNotas As String) As Byte()

            If info Is Nothing Then Return Nothing

            Dim Dados As New AvisosDeFaturacao.Dados()

            Dados.DataImpresso = "Impresso em " & Date.Today.ToString("dd-MM-yyyy")
            Dados.Processo = info.Processo.ToString()
            Dados.NomeCliente = "Aluno: " & info.NomeAluno
            Dados.NomeEscola = nomeEscola
            Dados.Titulo = "Aviso de faturação "

            ' The notice total is the sum of the listed line values.
            Dados.TotalGeral = info.Linhas.Sum(Function(x) x.Valor)
            ' The responsible person's line is filled only when a name is present. Otherwise
            ' Responsavel keeps whatever value the Dados constructor gave it.
            If info.NomeResponsavel <> "" Then Dados.Responsavel = "Responsável: " & info.NomeResponsavel

            Dados.MensagensMapa = outrasNotas

            Dados.LstDados = New List(Of AvisosDeFaturacao.Dados.Linha)

            For Each aula In info.Linhas

                Dim L = New AvisosDeFaturacao.Dados.Linha()
                L.DataFaturacao = aula.DataFaturacaoEsperada.ToString("dd-MM-yyyy")
                L.Descricao = aula.Descricao
                L.Valor = aula.Valor
                Dados.LstDados.Add(L)

            Next

            Dim Rep = New AvisosDeFaturacao(Dados, mensagem)

            Dim bytes = Rep.ToPDF()

            Return bytes

        End Function

        ''' <summary>
        ''' Reads the school name from the first row of D_Escola and returns "" when the table has
        ''' no rows.
        ''' </summary>
        Public Function GetNomeEscola() As String
            Dim sql = "SELECT NomeEscola FROM D_Escola"
            Dim dt = MilaLia.Core.SQL.Q(ApplicationHelper.GetCnnStrIdent(), sql, MilaLia.Core.SQL.EmptyParam)
            Dim nome As String = ""
            If dt.Rows.Count > 0 Then
                nome = dt.Rows(0).Try("NomeEscola", "")
            End If
            Return nome
        End Function

        ''' <summary>
        ''' Makes one billing notice per student, with the school name read once, and merges them
        ''' into a single PDF. Students whose notice comes back Nothing are left out.
        ''' </summary>
        Public Function GetPdfAvisosDeFaturacao(lstDados As List(Of AlunoLinhasAgenda), mensagem As String, outrasNotas As String) As Byte()

            Dim mss As New List(Of Stream)
            Dim nomeEscola As String = GetNomeEscola()

            For Each info In lstDados
                Dim by = ImprimeAvisosDeFaturacao(info, nomeEscola, mensagem, outrasNotas)
                If by IsNot Nothing Then
                    mss.Add(New MemoryStream(by))
                End If
            Next

            Dim bytesfinal = Utils.JuntarVariosPDFsNumSo(mss)
            Return bytesfinal

        End Function

        ''' <summary>
        ''' E-mails each student a billing notice as "AvisoFatura.pdf". It returns one
        ''' ResultadoOperacao per student and logs every outcome through
        ''' GravaLogEmailAvisoFaturacao. An invalid sender address stops everything before any
        ''' e-mail is sent and yields a single failure result.
        ''' </summary>
        Public Function EnviaParaEmailAvisosFaturacao(lstDados As List(Of AlunoLinhasAgenda), emailDe As String, assunto As String, mensagem As String, outasNotas As String, dadosEmail As DadosEmailAlunos,
                                                      IDUtilizador As String, utilizador As String) As List(Of ResultadoOperacao)

            Dim lstRes As New List(Of ResultadoOperacao)

            If Not Utils.IsValidEmail(emailDe) Then
                lstRes.Add(New ResultadoOperacao(False, "O e-mail do emissor: " & emailDe & ", não é válido"))
                Return lstRes
            End If

            Dim cnnstr = ApplicationHelper.GetCnnStrIdent()
            Dim accService = New AcessoAoServico(cnnstr)
            Dim Acesso = accService.Get(1)
            ' The school name is read from D_Escola here in the same way as in GetNomeEscola.
            Dim sql = "SELECT NomeEscola FROM D_Escola"
            Dim dt = MilaLia.Core.SQL.Q(cnnstr, sql, MilaLia.Core.SQL.EmptyParam)
            Dim nome As String = ""
            If dt.Rows.Count > 0 Then
                nome = dt.Rows(0).Try("NomeEscola", "")
            End If

            Dim LService = New Logs.LogsService()

            For Each x In lstDados

                Dim msg As String = ""

                ' The agenda line ids and the line descriptions, joined with CRLF, are written to
                ' every log entry for this student, whatever the outcome.
                Dim lstIds = (From c In x.Linhas Select c.ID).ToList()
                Dim strLinhas = String.Join(vbCrLf, From c In x.Linhas Select c.Descricao)

                ' A student with an invalid address gets a failure result and a log entry, and the
                ' loop moves on without building the attachment.
                If Not Utils.IsValidEmail(x.EmailEnvio) Then

                    msg = "O e-mail do destinatário: " & x.EmailEnvio & ", não é válido. Aluno " & x.NomeAluno
                    lstRes.Add(New ResultadoOperacao(False, msg))
                    LService.GravaLogEmailAvisoFaturacao(IDUtilizador, "JAvisosFaturacao", strLinhas, msg, lstIds, x.IdAluno, x.Processo, x.NomeAluno, x.NomeResponsavel, x.EmailEnvio, utilizador)
                    Continue For

                End If

                ' The attachment is built with an empty message, because mensagem is used as the
                ' e-mail body instead.
                Dim byImpresso = ImprimeAvisosDeFaturacao(x, nome, "", outasNotas)

                If byImpresso Is Nothing Then

                    msg = "Não foi possivel gerar o anexo de e-mail. Aluno " & x.NomeAluno & ", e-mail destino: " & x.EmailEnvio
                    lstRes.Add(New ResultadoOperacao(False, msg))
                    LService.GravaLogEmailAvisoFaturacao(IDUtilizador, "JAvisosFaturacao", strLinhas, msg, lstIds, x.IdAluno, x.Processo, x.NomeAluno, x.NomeResponsavel, x.EmailEnvio, utilizador)
                    Continue For

                End If

                ' EnviaEmail returns an empty string on success and error text otherwise.
                Dim msEr = Utils.EnviaEmail(byImpresso, emailDe, x.EmailEnvio, assunto, mensagem, "AvisoFatura.pdf", Acesso, dadosEmail)

                If msEr <> "" Then

                    msg = "Ocorreu um erro ao enviar e-mail. Aluno " & x.NomeAluno & ", e-mail destino: " & x.EmailEnvio & ", erro: " & msEr
                    lstRes.Add(New ResultadoOperacao(False, msg))
                    LService.GravaLogEmailAvisoFaturacao(IDUtilizador, "JAvisosFaturacao", strLinhas, msg, lstIds, x.IdAluno, x.Processo, x.NomeAluno, x.NomeResponsavel, x.EmailEnvio, utilizador)

                Else
                    msg = "Aluno " & x.NomeAluno & ", e-mail destino: " & x.EmailEnvio
                    lstRes.Add(New ResultadoOperacao(True, msg))
                    ' Successful sends are logged with an empty error message, so the log tells
                    ' success apart from failure by that field.
                    LService.GravaLogEmailAvisoFaturacao(IDUtilizador, "JAvisosFaturacao", strLinhas, "", lstIds, x.IdAluno, x.Processo, x.NomeAluno, x.NomeResponsavel, x.EmailEnvio, utilizador)
                End If

            Next

            Return lstRes

        End Function

        ''' <summary>
        ''' Builds the alternative sales statistics report for the map whose Codigo matches mapa.
        ''' The chosen map type decides how rows are grouped and labelled, and the report is
        ''' returned as Excel 97 or as PDF. Returns Nothing for an unknown map code or a missing
        ''' access 1.
        ''' </summary>
        Public Function ImprimeMapaEstatisticaAlternativo(dataInicial As Date, dataFinal As Date, mapa As String, tiposDoc As List(Of String), incluirAnulados As Boolean, formatoExcel As Boolean) As Byte()

            Dim estVendas As New EstatisticaVendas()
            Dim lstMapas = estVendas.GetMapas()
            ' Acesso here is the chosen map definition, while Empresa below holds the service
            ' access used for the company name and document types.
            Dim Acesso = lstMapas.FirstOrDefault(Function(x) x.Codigo = mapa)

            If Acesso Is Nothing Then
                Return Nothing
            End If

            Dim FService = New FaturacaoService()
            Dim ListaExtrato = FService.GetDadosParaEstatisticas(dataInicial, dataFinal, Acesso.Tipo, incluirAnulados, tiposDoc)

            Dim ListaDadosrelatorio As New List(Of EstatisticaDeVendas.Dados)
            Dim AccService = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
            Dim Empresa = AccService.Get(1)

            If Empresa Is Nothing Then
                Return Nothing
            End If

            Dim AcessoMapas = New WsFaturacaoMapasV2(Empresa)
            Dim nomeEmpresa = AcessoMapas.GetNomeEmpresaFaturacao()

            If nomeEmpresa Is Nothing Then nomeEmpresa = ""

            Dim lstCod = Empresa.TipoDocs.FindAll(Function(x) tiposDoc.Contains(x.CodTipoDoc))

            ' Maps each selected document type code to its description. Assigning through the
            ' indexer lets a repeated code keep the last description instead of throwing.
            Dim dicCodDoc As New Dictionary(Of String, String)
            For Each k In lstCod
                dicCodDoc(k.CodTipoDoc) = k.Descr
            Next

            For Each x In ListaExtrato

                Dim L = New EstatisticaDeVendas.Dados()
                L.DataImpresso = "Impresso em " & Date.Today.ToString("dd-MM-yyyy")
                L.NomeEscola = nomeEmpresa
                L.Titulo = "Estatistica " & Acesso.Descricao & " - de " & dataInicial.ToString("dd-MM-yyyy") & " até " & dataFinal.ToString("dd-MM-yyyy")

                L.Quantidade = x.Quantidade
                L.ValorTotal = x.TotalLinha
                L.Descontos = x.Desconto
                L.Impostos = x.ValorIva
                L.NomeMes = Utils.NomeDoMes(x.Mes)

                ' For the product map, each product is a group whose lines are document types,
                ' labelled "code - description" when the code is known. CodAgrupar joins that
                ' label and the month, for example "X - Desc#" followed by the month name. The
                ' other map types group by series, entity or family and subgroup by month alone.
                ' An unlisted type leaves the grouping fields unset.
                If Acesso.Tipo = EstatisticaVendas.Mapa.TipoMapa.Produtos Then
                    L.DescricaoGrupo = x.Referencia & " - " & x.Descricao
                    L.DescricaoLinha = x.TipoDoc
                    If dicCodDoc.ContainsKey(x.TipoDoc) Then
                        L.DescricaoLinha &= " - " & dicCodDoc(x.TipoDoc)
                    End If
                    L.CodAgrupar = L.DescricaoLinha & "#" & L.NomeMes
                ElseIf Acesso.Tipo = EstatisticaVendas.Mapa.TipoMapa.Serie Then
                    L.DescricaoGrupo = x.Serie
                    L.DescricaoLinha = x.Referencia & " - " & x.Descricao
                    L.CodAgrupar = L.NomeMes
                ElseIf Acesso.Tipo = EstatisticaVendas.Mapa.TipoMapa.Entidade Then
                    L.DescricaoGrupo = x.Entidade
                    L.DescricaoLinha = x.Referencia & " - " & x.Descricao
                    L.CodAgrupar = L.NomeMes
                ElseIf Acesso.Tipo = EstatisticaVendas.Mapa.TipoMapa.Familia Then
                    L.DescricaoGrupo = x.Familia
                    L.DescricaoLinha = x.Referencia & " - " & x.Descricao
                    L.CodAgrupar = L.NomeMes
                End If

                ListaDadosrelatorio.Add(L)

            Next

            ' Months are ordered by their calendar position, found from their names.
            ListaDadosrelatorio = ListaDadosrelatorio.OrderBy(Function(x) x.DescricaoGrupo).ThenBy(Function(y) Utils.DevolveMesNumero(y.NomeMes)).ToList()

            ' The rows were sorted just above by group, then by the month number found from each
            ' month name, so months appear in calendar order and not alphabetically.
            Dim report = New EstatisticaDeVendas(ListaDadosrelatorio)

            If formatoExcel Then
                Dim bytes = report.ToExcel97(False)
                Return bytes
            Else
                Dim bytespdf = report.ToPDF()
                Return bytespdf
            End If

        End Function

        ''' <summary>
        ''' Builds the pending-documents-by-responsible-person report, with one row per student
        ''' document under each responsible person, ordered by that person's name. Returns Excel 97
        ''' or PDF, or Nothing when access 1 is missing.
        ''' </summary>
        Public Function ImprimeMapaPendentesPorResponsavel(dataInicial As Date, dataFinal As Date, listaDocs As List(Of DocumentosPendentes), formatoExcel As Boolean, mostraDetalhes As Boolean) As Byte()

            Dim AService = New AgendaService()


            Dim AccService = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
            Dim Empresa = AccService.Get(1)

            If Empresa Is Nothing Then
                Return Nothing
            End If

            ' Grouping by responsible person is done by AgendaService, which receives the access
            ' record as well as the documents.
            Dim dicResps = AService.GetPendentesPorResponsavelFinanceiro(listaDocs, Empresa)

            Dim ListaDadosrelatorio As New List(Of PendentesPorResponsavel.Dados)

            Dim AcessoMapas = New WsFaturacaoMapasV2(Empresa)
            Dim nomeEmpresa = AcessoMapas.GetNomeEmpresaFaturacao()

            If nomeEmpresa Is Nothing Then nomeEmpresa = ""

            For Each resp In dicResps.Keys

                Dim r = dicResps(resp)

                For Each Doc In r.ListaAlunosDoc

                    Dim L = New PendentesPorResponsavel.Dados(r.Resp.Nif, r.Resp.NomeResponsavel, Doc.NumProcAluno.ToString(), Doc.NomeAluno, Doc.Documento.Pendente, Doc.Documento.Documento)
                    L.DataImpresso = "Impresso em " & Date.Today.ToString("dd-MM-yyyy")
                    L.NomeEscola = nomeEmpresa
                    L.Titulo = "Pendentes por responsável - de " & dataInicial.ToString("dd-MM-yyyy") & " até " & dataFinal.ToString("dd-MM-yyyy")


                    ListaDadosrelatorio.Add(L)

                Next

            Next

            ' LINQ OrderBy is stable, so rows of the same responsible person keep the order in
            ' which they were added.
            ListaDadosrelatorio = ListaDadosrelatorio.OrderBy(Function(x) x.NomeResponsavel).ToList()

            Dim report = New PendentesPorResponsavel(ListaDadosrelatorio, mostraDetalhes)

            If formatoExcel Then
                Dim bytes = report.ToExcel97(False)
                Return bytes
            Else
                Dim bytespdf = report.ToPDF()
                Return bytespdf
            End If

        End Function

        ''' <summary>
        ''' Same report for a single responsible person already grouped by the caller. No service or
        ''' access is looked up, so the caller supplies the company name.
        ''' </summary>
        Public Function ImprimeMapaPendentesPorResponsavel(nomeEmpresa As String, dataInicial As Date, dataFinal As Date, doc As ResponsavelDocumentoPendente, formatoExcel As Boolean, mostraDetalhes As Boolean) As Byte()

            Dim ListaDadosrelatorio As New List(Of PendentesPorResponsavel.Dados)

            For Each alunoDoc In doc.ListaAlunosDoc

                Dim L = New PendentesPorResponsavel.Dados(doc.Resp.Nif, doc.Resp.NomeResponsavel, alunoDoc.NumProcAluno.ToString(), alunoDoc.NomeAluno, alunoDoc.Documento.Pendente, alunoDoc.Documento.Documento)
                L.DataImpresso = "Impresso em " & Date.Today.ToString("dd-MM-yyyy")
                L.NomeEscola = nomeEmpresa
                L.Titulo = "Pendentes por responsável - de " & dataInicial.ToString("dd-MM-yyyy") & " até " & dataFinal.ToString("dd-MM-yyyy")


                ListaDadosrelatorio.Add(L)

            Next

            ListaDadosrelatorio = ListaDadosrelatorio.OrderBy(Function(x) x.NomeResponsavel).ToList()

            Dim report = New PendentesPorResponsavel(ListaDadosrelatorio, mostraDetalhes)

            If formatoExcel Then
                Dim bytes = report.ToExcel97(False)
                Return bytes
            Else
                Dim bytespdf = report.ToPDF()
                Return bytespdf
            End If

        End Function

        ''' <summary>
        ''' Builds the pending-documents-by-family report: for each student, the pending documents
        ''' of that student's siblings, ordered by student name. listaDocsSel and listaDocsAll go to
        ''' AgendaService, which pairs them. Returns Excel 97 or PDF, or Nothing when access 1 is
        ''' missing.
        ''' </summary>
        Public Function ImprimeMapaPendentesPorFamilia(dataInicial As Date, dataFinal As Date, listaDocsSel As List(Of DocumentosPendentes), listaDocsAll As List(Of DocumentosPendentes), formatoExcel As Boolean, mostraDetalhes As Boolean) As Byte()

            Dim AService = New AgendaService()

            ' Grouping runs before the access check, so it is done even when the method then
            ' returns Nothing.
            Dim dicResps = AService.GetPendentesPorFamilia(listaDocsSel, listaDocsAll)

            Dim ListaDadosrelatorio As New List(Of PendentesPorFamilia.Dados)

            Dim AccService = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
            Dim Empresa = AccService.Get(1)

            If Empresa Is Nothing Then
                Return Nothing
            End If

            Dim AcessoMapas = New WsFaturacaoMapasV2(Empresa)
            Dim nomeEmpresa = AcessoMapas.GetNomeEmpresaFaturacao()

            If nomeEmpresa Is Nothing Then nomeEmpresa = ""

            For Each idResp In dicResps.Keys

                Dim r = dicResps(idResp)

                For Each Doc In r.ListaAlunosDoc

                    ' Each row pairs the student of the group with one sibling's process number,
                    ' name, pending value and document.
                    Dim L = New PendentesPorFamilia.Dados(r.NumProcAluno.ToString(), r.NomeAluno, Doc.NumProcIrmao.ToString(), Doc.NomeIrmao, Doc.Documento.Pendente, Doc.Documento.Documento)
                    L.DataImpresso = "Impresso em " & Date.Today.ToString("dd-MM-yyyy")
                    L.NomeEscola = nomeEmpresa
                    L.Titulo = "Pendentes por familia - de " & dataInicial.ToString("dd-MM-yyyy") & " até " & dataFinal.ToString("dd-MM-yyyy")


                    ListaDadosrelatorio.Add(L)

                Next

            Next

            ListaDadosrelatorio = ListaDadosrelatorio.OrderBy(Function(x) x.NomeAluno).ToList()

            Dim report = New PendentesPorFamilia(ListaDadosrelatorio, mostraDetalhes)

            If formatoExcel Then
                Dim bytes = report.ToExcel97(False)
                Return bytes
            Else
                Dim bytespdf = report.ToPDF()
                Return bytespdf
            End If

        End Function

        ''' <summary>
        ''' Single-family version of the report for data the caller has already grouped, with the
        ''' company name supplied by the caller.
        ''' </summary>
        Public Function ImprimeMapaPendentesPorFamilia(nomeEmpresa As String, dataInicial As Date, dataFinal As Date, doc As PendestesPorFamilia, formatoExcel As Boolean, mostraDetalhes As Boolean) As Byte()

            Dim ListaDadosrelatorio As New List(Of PendentesPorFamilia.Dados)

            For Each irmaoDoc In doc.ListaAlunosDoc

                Dim L = New PendentesPorFamilia.Dados(doc.NumProcAluno.ToString(), doc.NomeAluno, irmaoDoc.NumProcIrmao.ToString(), irmaoDoc.NomeIrmao, irmaoDoc.Documento.Pendente, irmaoDoc.Documento.Documento)
                L.DataImpresso = "Impresso em " & Date.Today.ToString("dd-MM-yyyy")
                L.NomeEscola = nomeEmpresa
                L.Titulo = "Pendentes por familia - de " & dataInicial.ToString("dd-MM-yyyy") & " até " & dataFinal.ToString("dd-MM-yyyy")


                ListaDadosrelatorio.Add(L)

            Next

            ListaDadosrelatorio = ListaDadosrelatorio.OrderBy(Function(x) x.NomeAluno).ToList()

            Dim report = New PendentesPorFamilia(ListaDadosrelatorio, mostraDetalhes)

            If formatoExcel Then
                Dim bytes = report.ToExcel97(False)
                Return bytes
            Else
                Dim bytespdf = report.ToPDF()
                Return bytespdf
            End If

        End Function

        ''' <summary>
        ''' Maps student process numbers to the description of the discount configured on their
        ''' agenda for the school year. Returns an empty dictionary when no agenda has a discount
        ''' configuration or no discount types exist.
        ''' </summary>
        Public Function GetDescontosAplicadosAgenda(anoLetivo As Int32, nifEscola As String) As Dictionary(Of Int32, String)

            Dim ret As New Dictionary(Of Int32, String)


            Dim service = New Faturacao.DBASE.Services.Agendas.AgendaService()
            Dim LstAgendas = service.GetAgendasComConfiguracaoDescontos(anoLetivo)

            If LstAgendas.Count = 0 Then Return ret

            Dim pService = New Faturacao.DBASE.Services.ProdutosGeralService()

            Dim ListaTaxas = pService.GetTiposTaxasDescontos(anoLetivo)
            Dim dicTaxas As New Dictionary(Of Int32, String)

            ' Discount descriptions are indexed by type id. Assigning through the indexer keeps
            ' the last description if an id repeats.
            For Each k In ListaTaxas
                dicTaxas(k.ID) = k.GetDescricao()
            Next

            If ListaTaxas.Count = 0 Then Return ret

            Dim lstIdsAlunos = (From c In LstAgendas Select c.IdAluno).ToList()

            Dim aluService = New AlunosService()
            Dim dicAlunosProcessos = aluService.GetDcIdAlunos(lstIdsAlunos, nifEscola)

            For Each agenda In LstAgendas

                ' Agendas whose student is not found for the school, or whose discount id has no
                ' known type, are skipped.
                If Not dicAlunosProcessos.ContainsKey(agenda.IdAluno) Then
                    Continue For
                End If

                Dim dadosaluno = dicAlunosProcessos(agenda.IdAluno)

                If Not dicTaxas.ContainsKey(agenda.IdDesconto) Then
                    Continue For
                End If

                Dim desc = dicTaxas(agenda.IdDesconto)
                ' Assigning through the indexer means that, for a student with several agendas,
                ' the last one visited sets the description.
                ret(dadosaluno.NumProcesso) = desc

            Next

            Return ret

        End Function

        ''' <summary>
        ''' Exports the agenda-line deletions logged between di and df as an Excel 2007 file, with
        ''' one row per log entry. With no log entries it still returns a workbook that holds only
        ''' the header row.
        ''' </summary>
        Public Function GeraExcelProdutosApagadosAgenda(di As Date, df As Date) As Byte()

            Dim LService = New LogsService()
            Dim ListaLogs = LService.GetAllLogGenerico("APAGAR LINHA AGENDA", di, df)

            Dim Data = New DataTable
            Data.Columns.Add("Processo aluno", GetType(String))
            Data.Columns.Add("Nome aluno", GetType(String))
            Data.Columns.Add("Produto", GetType(String))
            Data.Columns.Add("Data do agendamento", GetType(String))
            Data.Columns.Add("Valor", GetType(String))
            Data.Columns.Add("Data de eliminação", GetType(String))
            Data.Columns.Add("Utilizador que eliminou", GetType(String))
            Data.AcceptChanges()

            If ListaLogs.Count = 0 Then
                Return Faturacao.Helpers.Utils.ExportToNewByteArrayExcel2007(Data)
            End If

            For Each l In ListaLogs

                ' Each log's Descricao holds the deleted line serialized as JSON, read back into
                ' ProdutoAgendaRemoveLog with ServiceStack.Text. Entries that deserialize to
                ' Nothing are skipped.
                Dim prodInfo = ServiceStack.Text.JsonSerializer.DeserializeFromString(Of ProdutoAgendaRemoveLog)(l.Descricao)

                If prodInfo Is Nothing Then Continue For

                ' Dates are written with seconds and the value uses the culture's "n" format, so
                ' every column is text.
                Data.Rows.Add(prodInfo.NumProcesso, prodInfo.NomeAluno, prodInfo.Produto, prodInfo.DataAgendamento.ToString("dd-MM-yyyy HH:mm:ss"), prodInfo.Valor.ToString("n"), l.DataRegisto.ToString("dd-MM-yyyy HH:mm:ss"), l.Utilizador)

            Next

            Data.AcceptChanges()
            Return Faturacao.Helpers.Utils.ExportToNewByteArrayExcel2007(Data)
        End Function

    End Class

End Namespace
