' Turns imported pending-charge rows and agenda-linked documents into billing documents through an
' external invoicing web service, copies what the service returns into local stores, and emails
' the printed documents. Imported rows go through ValidaDadosImportacaoPendentes, then
' ProcessaDadosImportacaoPendentes builds one Documento per row tied to an agenda, and
' CriaPendentes sends those documents and records each one as pending. For agenda billing,
' CriaDocumentoVendaAgenda first creates every non-credit document, then optionally builds a
' direct-debit remittance and SEPA file, and then creates credit notes through CriarNotasCredito.
' Other methods reconcile data: history documents not yet in any agenda, documents with identical
' line content, and local document dates. The constructor builds the service-access record and
' agenda service once, and several methods share them.
Imports Faturacao.API.V1
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Models.Documentos
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Clientes
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.Logs
Imports Faturacao.Logs.Models
Imports Faturacao.Reporting
Imports Faturacao.Services
Imports Faturacao.Web.Services
Imports MilaLia.Core.Extensions.Collections
Imports Telerik.Reporting
Imports Faturacao.Web.DALDTOs

Public Class DocumentosService

    Dim CnnStr As String
    Dim APIAcesso As AcessoAoServico
    ''' <summary>
    ''' Service-access record with id 1, loaded in the constructor.
    ''' ProcessaDadosImportacaoPendentes, CriaPendentes and GravaRemessaGeraFicheiroSEPA read it.
    ''' CriaDocumentoVendaAgenda and ExecutarEnvioEmails use the DadosAcesso argument instead, so
    ''' the two can differ.
    ''' </summary>
    Dim Acesso As AcessoServico
    Dim ws As WsFaturacaoDocumentosV2
    ''' <summary>
    ''' Shared agenda service. The agenda billing and credit-note code uses it to save agendas and
    ''' to stamp GUIDs, document ids and descriptions on agenda lines.
    ''' </summary>
    Dim ApiAgenda As AgendaService

    ''' <summary>
    ''' All setup happens here, so creating the service already reads the connection string and
    ''' loads access record 1 before any method is called.
    ''' </summary>
    Public Sub New()
        CnnStr = ApplicationHelper.GetCnnStrIdent()
        APIAcesso = New AcessoAoServico(CnnStr)
        Acesso = APIAcesso.Get(1)
        ws = New WsFaturacaoDocumentosV2(Acesso)
        ApiAgenda = New AgendaService()
    End Sub


    ''' <summary>
    ''' Return value of ExecutarEnvioEmails. LogEmail holds one saved log entry per send attempt or
    ''' per failed group, and Erros holds the plain messages collected along the way.
    ''' </summary>
    Public Class ResultEnvioEmail
        Public Property LogEmail As List(Of GenericLog(Of EnvioDeEmail))

        Public Property Erros As List(Of String)

        Public Sub New(LogEmail As List(Of GenericLog(Of EnvioDeEmail)), Erros As List(Of String))
            Me.LogEmail = LogEmail
            Me.Erros = Erros
        End Sub

    End Class


    ''' <summary>
    ''' One imported pending-charge row. The validation and processing methods read it, and
    ''' validation may overwrite its Nif.
    ''' </summary>
    Public Class DadosImportacaoPendentes
        Public Property NumProcesso As Integer
        Public Property Nome As String
        Public Property Nif As String
        Public Property CodPostal As String
        Public Property CodPais As String
        Public Property Morada As String
        Public Property Localidade As String
        Public Property TaxaIva As Double
        Public Property ValorSIva As Double
        Public Property DescricaoLinha As String
        ''' <summary>
        ''' Validation accepts only "D" (debit) or "C" (credit). Processing uses it to choose the
        ''' document type and series.
        ''' </summary>
        Public Property TipoMovimento As String

        ''' <summary>
        ''' Strings start as "" rather than Nothing, so rows filled property by property do not fail
        ''' the Length and IsIn checks in validation.
        ''' </summary>
        Public Sub New()
            Nome = ""
            Nif = ""
            CodPais = ""
            CodPostal = ""
            Morada = ""
            Localidade = ""
            DescricaoLinha = ""
            TipoMovimento = ""
        End Sub

        Public Sub New(Numproc As Integer, Nome As String, Nif As String, CodPostal As String, CodPais As String, Morada As String, Localidade As String, TaxaIva As Double, ValorSIVA As Double, Descricao As String, TipoMov As String)
            Me.NumProcesso = Numproc
            Me.Nome = Nome
            Me.Nif = Nif
            Me.CodPostal = CodPostal
            Me.CodPais = CodPais
            Me.Morada = Morada
            Me.Localidade = Localidade
            Me.TaxaIva = TaxaIva
            Me.ValorSIva = ValorSIVA
            Me.DescricaoLinha = Descricao
            Me.TipoMovimento = TipoMov
        End Sub


    End Class

    ''' <summary>
    ''' Returns one message per rejected row, and an empty list when every row passes. Checks run in
    ''' a fixed order and each row stops at its first failing rule, so a row never yields more than
    ''' one message. Nothing is saved here, and agendas missing for a student are only added in
    ''' memory. ValidaNIF switches the three NIF rules on or off.
    ''' </summary>
    Public Function ValidaDadosImportacaoPendentes(AnoLetivo As Integer, ListaDados As List(Of DadosImportacaoPendentes), ValidaNIF As Boolean) As List(Of String)
        Dim ListaErros As New List(Of String)

        ' obter dados dos clientes
        Dim AService As New AlunosService
        ' Distinct process numbers let the students be fetched in one batch call.
        Dim ListaNProcesso As List(Of Integer) = ListaDados.Select(Function(x) x.NumProcesso).Distinct().ToList()
        Dim ListaAlunos As List(Of DadosAluno) = AService.GetAlunosPorNumProcesso(ListaNProcesso)
        Dim dcAlunos As New Dictionary(Of Integer, DadosAluno)

        For Each aluno In ListaAlunos
            ' When two students share a process number, the first one returned is kept and the
            ' other is ignored.
            If Not dcAlunos.ContainsKey(aluno.NumProcesso) Then dcAlunos.Add(aluno.NumProcesso, aluno)
        Next

        Dim sAgenda As New AgendaService()
        Dim ListaAgenda As List(Of Agenda) = sAgenda.GetAgendasAnoLetivo(AnoLetivo)
        Dim ListaIdsAgenda As List(Of Integer) = ListaAgenda.Select(Function(x) x.IdAluno).Distinct().ToList()

        For Each dadosAluno In ListaAlunos
            ' Students that already have an agenda for the school year are skipped. The rest get
            ' an unsaved agenda with ID 0, so the lookup below covers every known student.
            If ListaIdsAgenda.Contains(dadosAluno.IdAluno) Then Continue For
            Dim RegAgenda As New Agenda(0, AnoLetivo, dadosAluno.IdAluno, dadosAluno.Nif)
            ListaAgenda.Add(RegAgenda)
            ListaIdsAgenda.Add(dadosAluno.IdAluno)
        Next

        Dim dcAgenda As New Dictionary(Of Integer, Agenda)
        For Each regAgenda In ListaAgenda
            If Not dcAgenda.ContainsKey(regAgenda.IdAluno) Then dcAgenda.Add(regAgenda.IdAluno, regAgenda)
        Next

        For Each dr As DadosImportacaoPendentes In ListaDados
            ' A process number of zero or below is rejected before the student lookup, since such
            ' a row cannot match a student.
            If dr.NumProcesso <= 0 Then
                ListaErros.Add("O Aluno " & dr.Nome & ", N. Proc.: " & dr.NumProcesso & ", NIF: " & dr.Nif & ", tem o número de processo invalido.")
                Continue For
            End If

            ' A process number that is missing from the batch lookup means the student is not in
            ' the program, and the remaining rules are not checked.
            If Not dcAlunos.ContainsKey(dr.NumProcesso) Then
                ListaErros.Add("O Aluno " & dr.Nome & ", N. Proc.: " & dr.NumProcesso & ", NIF: " & dr.Nif & ", não existe no programa.")
                Continue For
            End If

            Dim CurrentAluno As DadosAluno = dcAlunos(dr.NumProcesso)

            ' This writes into the caller's row object. For example, a row with Nif "" and a
            ' student whose Nif is filled takes the student's value, so the equality check below
            ' passes and ProcessaDadosImportacaoPendentes later sees the filled NIF.
            If ValidaNIF AndAlso String.IsNullOrEmpty(dr.Nif) AndAlso Not String.IsNullOrEmpty(CurrentAluno.Nif) Then
                dr.Nif = CurrentAluno.Nif
            End If

            ' The comparison is an exact string match. A student with an empty NIF and a row
            ' carrying one counts as a mismatch.
            If ValidaNIF AndAlso CurrentAluno.Nif <> dr.Nif Then
                ListaErros.Add("O Aluno " & dr.Nome & ", N. Proc.: " & dr.NumProcesso & ", NIF: " & dr.Nif & ", tem um NIF diferente no programa.")
                Continue For
            End If
            ' Runs only after the row NIF has been filled and matched, so the rule checks the
            ' value that processing will use.
            If ValidaNIF AndAlso Not Utils.ValidaNIF(dr.Nif) Then
                ListaErros.Add("O Aluno " & dr.Nome & ", N. Proc.: " & dr.NumProcesso & ", NIF: " & dr.Nif & ", tem o NIF invalido.")
                Continue For
            End If
            ' Only an amount of exactly zero is rejected. Negative amounts pass this check.
            If dr.ValorSIva = 0 Then
                ListaErros.Add("O Aluno " & dr.Nome & ", N. Proc.: " & dr.NumProcesso & ", NIF: " & dr.Nif & ", tem o valor S/IVA invalido.")
                Continue For
            End If
            If String.IsNullOrWhiteSpace(dr.DescricaoLinha) Then
                ListaErros.Add("O Aluno " & dr.Nome & ", N. Proc.: " & dr.NumProcesso & ", NIF: " & dr.Nif & ", não tem descrição para a linha do documento.")
                Continue For
            End If
            ' The description becomes the single document line text, and longer values are
            ' refused. For example, a 36-character text fails here even though it is not blank.
            If dr.DescricaoLinha.Length > 35 Then
                ListaErros.Add("O Aluno " & dr.Nome & ", N. Proc.: " & dr.NumProcesso & ", NIF: " & dr.Nif & ", tem uma descrição superior a 35 caracteres.")
                Continue For
            End If
            ' Any movement other than the two listed values is rejected, so processing can treat
            ' every row that is not "C" as a debit.
            If Not dr.TipoMovimento.IsIn({"D", "C"}) Then
                ListaErros.Add("O Aluno " & dr.Nome & ", N. Proc.: " & dr.NumProcesso & ", NIF: " & dr.Nif & ", tem o tipo de pagamento invalido. Deve indicar D ou C para Débito ou crédito.")
                Continue For
            End If

        Next

        Return ListaErros

    End Function

    ''' <summary>
    ''' Builds, but does not send, one Documento per row whose student and agenda are found. Rows
    ''' without them are skipped with no message. Side effects: agendas missing for the school year
    ''' are saved, and students not found by NIF in the client service are created there. Run the
    ''' validation first, because rows are not re-checked here.
    ''' </summary>
    Public Function ProcessaDadosImportacaoPendentes(AnoLetivo As Integer, ListaDados As List(Of DadosImportacaoPendentes), NIFEscola As String, Utilizador As String, TipoDocDebito As String, TipoDocCredito As String, dataDoc As Date, serieD As String, serieC As String) As List(Of Documento)
        ' Fails before any agenda is saved or client created when some row's direction has no
        ' document type to use.
        If String.IsNullOrEmpty(TipoDocDebito) AndAlso ListaDados.Exists(Function(x) x.TipoMovimento = "D") Then Throw New Exception("Existem dados para importar a débito onde o tipo de documento não é válido")
        If String.IsNullOrEmpty(TipoDocCredito) AndAlso ListaDados.Exists(Function(x) x.TipoMovimento = "C") Then Throw New Exception("Existem dados para importar a crédito onde o tipo de documento não é válido")

        ' obter dados dos clientes
        Dim AService As New AlunosService
        ' Distinct process numbers for one batch student lookup, as in validation.
        Dim ListaNProcesso As List(Of Integer) = ListaDados.Select(Function(x) x.NumProcesso).Distinct().ToList()
        Dim ListaDocs As New List(Of Documento)

        Dim wsClientes = New WsFaturacaoClientes(Acesso)

        Dim ListaAlunos As List(Of DadosAluno) = AService.GetAlunosPorNumProcesso(ListaNProcesso)
        Dim dcAlunos As New Dictionary(Of Integer, DadosAluno)

        For Each aluno In ListaAlunos
            If Not dcAlunos.ContainsKey(aluno.NumProcesso) Then dcAlunos.Add(aluno.NumProcesso, aluno)
        Next

        Dim sAgenda As New AgendaService()
        Dim ListaAgenda As List(Of Agenda) = sAgenda.GetAgendasAnoLetivo(AnoLetivo)
        Dim ListaIdsAgenda As List(Of Integer) = ListaAgenda.Select(Function(x) x.IdAluno).Distinct().ToList()

        For Each dadosAluno In ListaAlunos
            If ListaIdsAgenda.Contains(dadosAluno.IdAluno) Then Continue For
            Dim RegAgenda As New Agenda(0, AnoLetivo, dadosAluno.IdAluno, dadosAluno.Nif)
            ' Saving gives the agenda a real ID, which becomes the document's RefIdAgenda.
            ' CriaPendentes later finds the agenda by that ID, so an agenda that was not saved
            ' would make the document be skipped there.
            Dim Res = sAgenda.SaveAgenda(RegAgenda, Utilizador)
            RegAgenda.ID = Res.ID
            ListaAgenda.Add(RegAgenda)
            ListaIdsAgenda.Add(dadosAluno.IdAluno)
        Next
        Dim dcAgenda As New Dictionary(Of Integer, Agenda)
        For Each regAgenda In ListaAgenda
            If Not dcAgenda.ContainsKey(regAgenda.IdAluno) Then dcAgenda.Add(regAgenda.IdAluno, regAgenda)
        Next

        ' Used as a set of student ids already checked against the client service. Only the keys
        ' matter, and the stored 0 is never read.
        Dim CodEntFaturacao As New Dictionary(Of Integer, Integer)
        Dim CAE As String = ""

        For Each dr As DadosImportacaoPendentes In ListaDados
            If Not dcAlunos.ContainsKey(dr.NumProcesso) Then
                Continue For
            End If

            Dim CurrentAluno As DadosAluno = dcAlunos(dr.NumProcesso)
            If Not dcAgenda.ContainsKey(CurrentAluno.IdAluno) Then Continue For
            Dim Agenda As Agenda = dcAgenda(CurrentAluno.IdAluno)

            ' The client is rebuilt from the student data for every row. The row NIF is used for
            ' billing only when the conversion leaves NIFFaturacao empty.
            Dim Cliente As DadosCliente = DadosAlunoUtils.ConvertParaCliente(CurrentAluno, NIFEscola, Acesso, Nothing)
            Cliente.Aluno = True
            If String.IsNullOrEmpty(Cliente.NIFFaturacao) AndAlso Not String.IsNullOrEmpty(dr.Nif) Then Cliente.NIFFaturacao = dr.Nif

            ' The external lookup or creation runs once per student, even when several rows belong
            ' to the same student.
            If Not CodEntFaturacao.ContainsKey(CurrentAluno.IdAluno) Then
                CodEntFaturacao.Add(CurrentAluno.IdAluno, 0)

                ' Actualizar aluno
                Dim CAECliente As String = ""
                ' The lookup uses Cliente.Nif. When no client is found, one is created, and a
                ' failed creation throws. This ends the whole run without returning the documents
                ' built so far, while any agendas saved above stay saved.
                Dim Ent As DadosCliente = wsClientes.GetClienteNif(Cliente.Nif, CAECliente)
                If Ent Is Nothing Then
                    Ent = wsClientes.GuardarCliente(Cliente, CAECliente)
                    If Ent Is Nothing Then Throw New Exception("Não foi possivel guardar os dados do aluno " & CurrentAluno.Nome & ", " & "N. Proc.: " & CurrentAluno.NumProcesso)
                End If
            End If

            ' Criar documento de venda direta            
            Dim ListaLinhas As New List(Of LinhasDocumento)
            ' Each document has exactly one line, carrying the net amount and the tax rate
            ' converted with CInt, which rounds. For example, TaxaIva 23.0 gives 23.
            Dim Linha As New LinhasDocumento("", dr.DescricaoLinha, dr.ValorSIva, CInt(dr.TaxaIva), 0, 1, False, dr.ValorSIva)
            ListaLinhas.Add(Linha)

            ' Starts as a debit document with the debit series, and the check below switches type
            ' and series for credit rows.
            Dim RegDoc As New Documento(Cliente, ListaLinhas) With {
                .TipoDocumento = TipoDocDebito,
                .TotalDocumento = dr.ValorSIva,
                .Serie = serieD
            }
            ' Only "C" selects the credit type and series, so any other value ends as a debit
            ' document.
            If dr.TipoMovimento = "C" Then
                RegDoc.TipoDocumento = TipoDocCredito
                RegDoc.Serie = serieC
            End If

            RegDoc.DataDoc = dataDoc
            ' Links the document to its saved agenda. CriaPendentes skips documents whose agenda
            ' ID is not found for the school year.
            RegDoc.RefIdAgenda = Agenda.ID
            ListaDocs.Add(RegDoc)
        Next

        Return ListaDocs
    End Function

    ''' <summary>
    ''' Sends each document to the service as a pending document, records a local pending entry
    ''' linked to its agenda, and returns one result per document handled. The first failure,
    ''' whether a null reply or an exception, adds a failure result and ends the loop, so later
    ''' documents are neither created nor reported.
    ''' </summary>
    Public Function CriaPendentes(AnoLetivo As Integer, ListaDocs As List(Of Documento), Utilizador As String) As List(Of ResultadosFaturacao)
        Dim sAgenda As New AgendaService()
        Dim ListaAgenda As List(Of Agenda) = sAgenda.GetAgendasAnoLetivo(AnoLetivo)
        ' Keyed by agenda ID. ToDictionary throws on a duplicate key, so agenda IDs within the
        ' year must be unique.
        Dim dcAgenda As Dictionary(Of Integer, Agenda) = ListaAgenda.ToDictionary(Of Integer, Agenda)(Function(x) x.ID, Function(y) y)

        Dim ListaResultados As New List(Of ResultadosFaturacao)
        Dim DocumentosPendentesCC As New DocumentosPendentesCCService

        For Each reg As Documento In ListaDocs
            Dim IdAgenda As Integer = reg.RefIdAgenda
            ' Documents whose agenda is not in this school year are skipped and produce no result.
            If Not dcAgenda.ContainsKey(IdAgenda) Then Continue For

            Dim Agenda As Agenda = dcAgenda(IdAgenda)

            ' A fresh GUID for each document is stored with the local pending record.
            Dim DocGuid As String = Guid.NewGuid().ToString()
            ' Documents built by ProcessaDadosImportacaoPendentes carry one line, and its
            ' description and tax rate fill every result for that document.
            Dim LinhaDoc As LinhasDocumento = reg.LinhasDoc.FirstOrDefault()
            Try
                Dim csFaturacao As New WsFaturacaoDocumentosV2(Acesso)
                Dim CAE As String = ""
                ' CAE is placed in the same result position as the error text used in the Catch,
                ' so the text it holds after this call is what the user sees on a failed or
                ' successful creation.
                Dim RegDoc As Documento = csFaturacao.CriaPendente(reg, CAE)
                If RegDoc Is Nothing Then
                    Dim ResultadoFaturacao As New ResultadosFaturacao("", LinhaDoc.Descricao, False, CAE, reg.Cliente.Nome, reg.Cliente.Nif, "", "", reg.TipoDocumento, 0, "", reg.Cliente.Nif, reg.TipoDocumento, False) With {
                        .Valor = reg.TotalDocumento,
                        .TaxaIVA = LinhaDoc.Iva,
                        .NumeroProcesso = reg.Cliente.NumProcesso
                    }
                    ListaResultados.Add(ResultadoFaturacao)
                    Exit For
                End If
                ' Criar Registo documento de pendente

                Dim DocumentosPendentesCCBase As New DocumentoPendenteCC(0, RegDoc.IDdoc, RegDoc.Cliente.CodEntidade, reg.Cliente.Nome, reg.Cliente.Nif, RegDoc.TipoDocumento, RegDoc.TipoDocExterno, RegDoc.Serie, RegDoc.Numero, RegDoc.DataDoc, RegDoc.DataVencimento, RegDoc.TotalDocumento, RegDoc.Anulado, RegDoc.CAE, DocGuid, RegDoc.ModoPag, RegDoc.CondicoesPag, RegDoc.DataGravacao, RegDoc.DataAtualizacao, Agenda.ID)
                ' The local save follows the service call, so an exception here also goes to the
                ' Catch and is reported as a failure, even though the service already returned the
                ' document.
                DocumentosPendentesCC.SaveDocumento(DocumentosPendentesCCBase, Utilizador)

                ' The success result uses the description built from the saved pending record, and
                ' the service's id, number, series and client code.
                Dim ResultadoFaturacaoBase As New ResultadosFaturacao("", LinhaDoc.Descricao, True, CAE, reg.Cliente.Nome, reg.Cliente.Nif, DocumentosPendentesCCBase.GetDescricaoDoc(), RegDoc.IDdoc, reg.TipoDocumento, RegDoc.Numero, RegDoc.Serie, RegDoc.Cliente.CodEntidade, RegDoc.TipoDocExterno, False) With {
                    .Valor = reg.TotalDocumento,
                    .TaxaIVA = LinhaDoc.Iva,
                    .NumeroProcesso = reg.Cliente.NumProcesso
                }
                ListaResultados.Add(ResultadoFaturacaoBase)
            Catch ex As Exception
                Dim OutSemAgenda As String = "Não foi possivel criar o documento pendente"
                Dim ResultadoFaturacao As New ResultadosFaturacao("", LinhaDoc.Descricao, False, OutSemAgenda, reg.Cliente.Nome, reg.Cliente.Nif, "", "", reg.TipoDocumento, 0, "", reg.Cliente.Nif, reg.TipoDocumento, False) With {
                    .Valor = reg.TotalDocumento,
                    .TaxaIVA = LinhaDoc.Iva,
                    .NumeroProcesso = reg.Cliente.NumProcesso
                }
                ListaResultados.Add(ResultadoFaturacao)
                Exit For
            End Try

        Next
        Return ListaResultados
    End Function


    ''' <summary>
    ''' Groups history documents that are not yet in any agenda by the agenda they belong to. A
    ''' document is matched first by an agenda's NIF. Failing that, it is matched through a
    ''' financial responsible with that NIF to the agenda of each of their students. Failing both,
    ''' it goes into the -9999 group. The returned dictionary is ordered by key, so the unmatched
    ''' group comes first.
    ''' </summary>
    Public Function GetAgendas_DocsPrimaveraNaoPresentes(AnoLetivo As Integer, NIFEscola As String, Optional DocsPrimaveraNaoPresentesAgenda As List(Of DocumentosHistorico) = Nothing) As Dictionary(Of Integer, List(Of RelacaoAgendaDocumento))
        Dim dcResultado As New Dictionary(Of Integer, List(Of RelacaoAgendaDocumento))
        Dim sFaturacao As New FaturacaoService()
        Dim CnnStr As String = ApplicationHelper.GetCnnStrIdent()

        ' Document lines from 2000-01-01 to the end of the current year, keyed by document id,
        ' used only to fill a description for each match.
        Dim dcLinhasPendentes = sFaturacao.GetDcIdDocLinhasDocumento(New Date(2000, 1, 1), New Date(Date.Today.Year, 12, 31), CnnStr)

        ' Callers that already hold the unmatched-document list can pass it in to avoid querying
        ' it again.
        If DocsPrimaveraNaoPresentesAgenda Is Nothing Then DocsPrimaveraNaoPresentesAgenda = sFaturacao.GetDocsPrimaveraNaoPresentesAgenda(CnnStr, AnoLetivo, NIFEscola)

        Dim sAgenda As New AgendaService()

        Dim aclResponsaveis As New ResponsaveisFinanceiros(CnnStr)
        Dim ListaResponsaveis As List(Of Responsavel) = aclResponsaveis.Get()

        Dim dcResponsaveis As New Dictionary(Of String, List(Of Responsavel))

        ' Responsibles are grouped by NIF with at most one entry per student, so the same student
        ' is not matched twice for one NIF.
        For Each Resp In ListaResponsaveis
            If Not dcResponsaveis.ContainsKey(Resp.Nif) Then dcResponsaveis.Add(Resp.Nif, New List(Of Responsavel))
            Dim ListaResp = dcResponsaveis(Resp.Nif)

            If Not ListaResp.Exists(Function(x) x.IdAluno = Resp.IdAluno) Then
                dcResponsaveis(Resp.Nif).Add(Resp)
            End If

        Next

        Dim ListaAgendas As List(Of Agenda) = sAgenda.GetAgendasAnoLetivo(AnoLetivo)

        ' Keeps agendas that have a student and a NIF other than "0". The next line also drops
        ' null or empty NIFs, so every remaining agenda has a usable NIF key.
        Dim ListaAgendasFiltro As List(Of Agenda) = ListaAgendas.FindAll(Function(x) x.IdAluno > 0 And x.NIF <> "0")
        ListaAgendasFiltro.RemoveAll(Function(x) String.IsNullOrEmpty(x.NIF))

        Dim dcAgendas As New Dictionary(Of String, Agenda)
        For Each reg In ListaAgendasFiltro
            ' When several agendas share a NIF, the first one listed wins the direct NIF match.
            If Not dcAgendas.ContainsKey(reg.NIF) Then dcAgendas.Add(reg.NIF, reg)
        Next

        Dim dcAgendasIdAlunos As New Dictionary(Of Integer, Agenda)
        For Each reg In ListaAgendasFiltro
            If Not dcAgendasIdAlunos.ContainsKey(reg.IdAluno) Then dcAgendasIdAlunos.Add(reg.IdAluno, reg)
        Next

        Dim ws As New AlunosService()
        ' Students keyed by NIF and looked up with the agenda's NIF. This fills the student name
        ' and process number, or leaves "Não identificado" and 0.
        Dim dcAlunos As Dictionary(Of String, DadosAluno) = ws.GetDcNifsAlunos(ListaAgendasFiltro.Select(Function(x) x.IdAluno).Distinct().ToList(), NIFEscola)

        For Each Numerario In DocsPrimaveraNaoPresentesAgenda

            ' Direct case: the document NIF equals an agenda NIF.
            If dcAgendas.ContainsKey(Numerario.NIF) Then
                Dim Ag As Agenda = dcAgendas(Numerario.NIF)
                If Not dcResultado.ContainsKey(Ag.ID) Then
                    dcResultado.Add(Ag.ID, New List(Of RelacaoAgendaDocumento))
                End If
                Dim DescrParente As String = "Não identificado"
                Dim ClienteResponsável As Integer = 0
                If dcAlunos.ContainsKey(Ag.NIF) Then
                    Dim RegAluno As DadosAluno = dcAlunos(Ag.NIF)
                    DescrParente = RegAluno.Nome
                    ClienteResponsável = RegAluno.NumProcesso
                End If

                Dim DescrM As String = ""

                If dcLinhasPendentes.ContainsKey(Numerario.Iddoc) Then
                    Dim lstPent As List(Of LinhaPendentes) = dcLinhasPendentes(Numerario.Iddoc)
                    ' The description comes from the first line of the document with an empty
                    ' reference, or stays "" when there is none.
                    Dim Pend As LinhaPendentes = lstPent.Find(Function(x) String.IsNullOrEmpty(x.Referencia))
                    If Pend IsNot Nothing Then DescrM = Pend.Descricao

                End If

                ' The direct match leaves the responsible name empty, unlike the responsible
                ' branch below.
                Dim RelAgendaDoc As New RelacaoAgendaDocumento(Ag.ID, Ag.AnoLetivo, DescrParente, ClienteResponsável, "", Numerario, DescrM, Ag.NIF)
                dcResultado(Ag.ID).Add(RelAgendaDoc)

            ElseIf dcResponsaveis.ContainsKey(Numerario.NIF) Then
                ' A responsible with several students adds the same document to each of those
                ' students' agendas. For example, one NIF responsible for two students who both
                ' have agendas yields two entries for one document.
                For Each ItemResp As Responsavel In dcResponsaveis(Numerario.NIF)
                    ' Students without an agenda this year are skipped. If none of the
                    ' responsible's students has an agenda, the document appears in no group at
                    ' all, not even -9999.
                    If dcAgendasIdAlunos.ContainsKey(ItemResp.IdAluno) Then
                        Dim Ag As Agenda = dcAgendasIdAlunos(ItemResp.IdAluno)
                        If Not dcResultado.ContainsKey(Ag.ID) Then
                            dcResultado.Add(Ag.ID, New List(Of RelacaoAgendaDocumento))
                        End If
                        Dim DescrParente As String = "Não identificado"
                        Dim ClienteResponsável As Integer = 0
                        If dcAlunos.ContainsKey(Ag.NIF) Then
                            Dim RegAluno As DadosAluno = dcAlunos(Ag.NIF)
                            DescrParente = RegAluno.Nome
                            ClienteResponsável = RegAluno.NumProcesso
                        End If

                        Dim DescrM As String = ""
                        If dcLinhasPendentes.ContainsKey(Numerario.Iddoc) Then
                            Dim lstPent As List(Of LinhaPendentes) = dcLinhasPendentes(Numerario.Iddoc)
                            Dim Pend As LinhaPendentes = lstPent.Find(Function(x) String.IsNullOrEmpty(x.Referencia))
                            If Pend IsNot Nothing Then DescrM = Pend.Descricao

                        End If

                        Dim RelAgendaDoc As New RelacaoAgendaDocumento(Ag.ID, Ag.AnoLetivo, DescrParente, ClienteResponsável, ItemResp.NomeResponsavel, Numerario, DescrM, Ag.NIF)
                        dcResultado(Ag.ID).Add(RelAgendaDoc)
                    End If
                Next
            Else
                ' All documents matched neither by agenda NIF nor by responsible NIF share the
                ' group key -9999, labelled as having no agenda.
                Dim NovoIdAgenda As Integer = -9999
                If Not dcResultado.ContainsKey(NovoIdAgenda) Then
                    dcResultado.Add(NovoIdAgenda, New List(Of RelacaoAgendaDocumento))
                End If
                Dim RelAgendaDoc As New RelacaoAgendaDocumento(NovoIdAgenda, AnoLetivo, "Sem agenda/Não identificado", 0, "Não identificado", Numerario, "Agenda não encontrada", "")
                dcResultado(NovoIdAgenda).Add(RelAgendaDoc)
            End If
        Next

        ' Rebuilt by adding entries in ascending key order. A dictionary that only receives
        ' additions enumerates in that order, so callers see -9999 first and then agenda IDs
        ' ascending.
        Dim DcOrdenado As Dictionary(Of Integer, List(Of RelacaoAgendaDocumento)) = dcResultado.OrderBy(Function(x) x.Key).ToDictionary(Of Integer, List(Of RelacaoAgendaDocumento))(Function(x) x.Key, Function(y) y.Value)

        Return DcOrdenado
    End Function

    ''' <summary>
    ''' Finds invoices and simplified invoices in the date range that are not cancelled and have
    ''' line content identical to at least one other such document. Each document in such a group is
    ''' returned with its own lines, the earliest one included.
    ''' </summary>
    Public Function GetDocumentosRepetidos(NIFEscola As String, DataInicio As Date, DataFim As Date) As List(Of DocLinhaDocumento)
        Dim lstDocs As New List(Of DocLinhaDocumento)
        Dim sFaturacao As New FaturacaoService()
        Dim CnnStr As String = ApplicationHelper.GetCnnStrIdent()

        Dim dcLinhasPendentes = sFaturacao.GetDcIdDocLinhasDocumento(DataInicio, DataFim, CnnStr)

        Dim AcessoAPI As New AcessoAoServico(CnnStr)
        Dim ClasseAcesso As AcessoServico = AcessoAPI.Get(1)

        Dim xDocs As List(Of DocumentosHistorico)
        Dim ws As New WsFaturacaoDocumentosV2(ClasseAcesso)
        Dim CAE As String = ""
        xDocs = ws.GetDocumentosHistorico(CAE, New DadosFiltro(New List(Of String), DataInicio, DataFim, True, Nothing, Nothing, Nothing))
        ' Ordered by last update. When the same id appears twice, the entry kept below is the one
        ' updated earliest.
        xDocs = xDocs.OrderBy(Function(x) x.DataUltimaActualizacao).ToList()

        Dim ListaTiposDocs As HashSet(Of String) = ClasseAcesso.GetTiposDocs({TipoDoc.Fatura, TipoDoc.FaturaSimplicificada}.ToList())

        ' Only the invoice and simplified-invoice types configured in the access record count, and
        ' cancelled documents are dropped.
        xDocs = xDocs.FindAll(Function(x) ListaTiposDocs.Contains(x.TipoDoc) And Not x.Anulado)
        Dim dcDocs As New Dictionary(Of String, DocumentosHistorico)

        For Each Numerario In xDocs
            ' Documents without a NIF fall back to the entity code, so the NIF is never empty for
            ' the stored document.
            If String.IsNullOrEmpty(Numerario.NIF) Then Numerario.NIF = Numerario.Entidade
            If Not dcDocs.ContainsKey(Numerario.Iddoc) Then dcDocs.Add(Numerario.Iddoc, Numerario)
        Next

        ' Restricts the line dictionary to documents that survived the filter above, so only
        ' invoices take part in the comparison.
        Dim ListaLinhasDocumento As List(Of KeyValuePair(Of String, List(Of LinhaPendentes))) = dcLinhasPendentes.Where(Function(x) dcDocs.ContainsKey(x.Key)).ToList()
        dcLinhasPendentes = ListaLinhasDocumento.ToDictionary(Of String, List(Of LinhaPendentes))(Function(x) x.Key, Function(y) y.Value)
        Dim dcResultadoDocumentosRepetidos As New Dictionary(Of String, List(Of LinhaPendentes))

        For Each Kv As String In dcLinhasPendentes.Keys
            Dim ListaLinhas As List(Of LinhaPendentes) = dcLinhasPendentes(Kv)
            If ListaLinhas.Count = 0 Then Continue For

            ' Criar texto para a chave
            Dim strBuild As New Text.StringBuilder
            For Each reg As LinhaPendentes In ListaLinhas
                ' The key joins every field of every line, in line order, with "#" separators. Two
                ' documents collide only when they have the same number of lines with equal values
                ' in the same order. For example, two one-line documents with the same reference,
                ' description, entity, NIF, series, type and totals produce one key. IdDoc is not
                ' part of the key.
                Dim TextoLinha As String = reg.Referencia & "#" & reg.Descricao & "#" & reg.Entidade & "#" & reg.NIF & "#" & reg.Serie & "#" & reg.TipoDoc & "#" & reg.TotalLinha & "#" & reg.ValorTotal & "#"
                strBuild.Append(TextoLinha)
            Next
            Dim Key As String = strBuild.ToString()
            If Not dcResultadoDocumentosRepetidos.ContainsKey(Key) Then dcResultadoDocumentosRepetidos.Add(Key, New List(Of LinhaPendentes))
            dcResultadoDocumentosRepetidos(Key).AddRange(ListaLinhas)
        Next

        ' Validar a quantidade de documentos

        For Each Kv As String In dcResultadoDocumentosRepetidos.Keys
            Dim lstLinhas As List(Of LinhaPendentes) = dcResultadoDocumentosRepetidos(Kv)
            Dim cIds = lstLinhas.Select(Function(x) x.IdDoc).Distinct().ToList()
            ' A key shared by more than one distinct document id marks a repeat, and every
            ' document in that group is reported.
            If cIds.Count > 1 Then
                For Each IdDoc In cIds
                    If Not dcDocs.ContainsKey(IdDoc) Then Continue For
                    Dim Doc As DocumentosHistorico = dcDocs(IdDoc)
                    Dim ListaLinhasD As List(Of LinhaPendentes) = lstLinhas.FindAll(Function(x) x.IdDoc = IdDoc)
                    lstDocs.Add(New DocLinhaDocumento(Doc, ListaLinhasD))
                Next
            End If
        Next


        Return lstDocs
    End Function

    ''' <summary>
    ''' Creates the agenda's documents in the service one at a time, skipping credit notes. For each
    ''' created document it stores local sale and receipt records and stamps agenda lines with its
    ''' id and description. After the loop it optionally builds the direct-debit remittance and SEPA
    ''' file, then creates the credit notes. Any non-credit document is therefore sent before any
    ''' credit note.
    ''' </summary>
    Public Function CriaDocumentoVendaAgenda(ListaDocs As List(Of Documento), ListaAgendas As List(Of Agenda), DadosAcesso As AcessoServico, Utilizador As String, IDUtilizador As String, AnoLetivo As Integer, SEPAPhysicalPath As String, PBar As TaskBarEx.FrmProgressBar, nifEscola As String, geraCobrancaDD As Boolean) As List(Of ResultadosFaturacao)
        ' Progress runs from 1 to the document count plus 2: one step at the start, one per
        ' document, and one at the end.
        Dim NumGerados As Integer = ListaDocs.Count + 2
        If Not PBar Is Nothing Then
            PBar.SetMinMaxProgressBar(1, NumGerados)
            PBar.ReportProgress(1, "", "")
        End If

        Dim ListaResultados As New List(Of ResultadosFaturacao)
        Dim CnnIdent = ApplicationHelper.GetCnnStrIdent()

        Dim Tipo As HashSet(Of String) = DadosAcesso.GetTiposDocsNotaCredito()
        ' ListaDocsNC holds the documents whose type is not a credit-note type. Credit notes are
        ' picked out of the full ListaDocs later by CriarNotasCredito.
        Dim ListaDocsNC As List(Of Documento) = ListaDocs.FindAll(Function(x) Not Tipo.Contains(x.TipoDocumento))

        Dim sStockVenda As New DocumentosVendaService
        Dim sRecibos As New DocumentosLiquidacaoService

        ' Type sets used to route each created document: receipts, invoice-receipts, invoices
        ' together with payment notes, and proformas.
        Dim lstTipoPagamentoAluno As HashSet(Of String) = DadosAcesso.GetTiposDocs({TipoDoc.Recibo}.ToList())
        Dim lstTipoFaturaRecibo As HashSet(Of String) = DadosAcesso.GetTiposDocsFaturasRecibo()
        Dim lstTipoFaturas As HashSet(Of String) = DadosAcesso.GetTiposDocs({TipoDoc.Fatura, TipoDoc.NotaPagamento}.ToList())
        Dim LstTipoProforma As HashSet(Of String) = DadosAcesso.GetTiposDocsProformas()


        'Impedir aparecer popup de verificação de empresa ativa
        ApplicationHelper.EstaAGerarDocumentoAgenda = True
        ' The flag is set just before this Try and cleared in its Finally, so the early Return
        ' below also resets it.
        Try

        Dim sFaturacao As New FaturacaoService
        Try
            ' GUIDs are assigned to all documents before any is sent. A failure here returns one
            ' error result, moves progress to the end and creates nothing.
            sFaturacao.AtribuirGuidsDocumentosLinhaAgenda(ListaDocsNC, DadosAcesso)
        Catch ex As Exception
            ListaResultados.Add(New ResultadosFaturacao("", "", False, "Erro encontrado: " & ex.Message, "", "", "", "", "", 0, "", "", "", False))
            If PBar IsNot Nothing Then PBar.ReportProgress(NumGerados, "", "")
            Return ListaResultados
        End Try


        Dim ws As WsFaturacaoDocumentosV2 = New WsFaturacaoDocumentosV2(DadosAcesso)
        Dim wsV3 As WsFaturacaoDocumentosV3 = New WsFaturacaoDocumentosV3(DadosAcesso)
        Dim LogsService As LogsService = New LogsService()

        ' A failed creation with one of these HTTP statuses stops the loop, since it affects every
        ' later call. Other failures only skip that document.
        Dim lstHttps = {Net.HttpStatusCode.ServiceUnavailable, Net.HttpStatusCode.NotFound, Net.HttpStatusCode.Unauthorized, Net.HttpStatusCode.InternalServerError, Net.HttpStatusCode.Forbidden, Net.HttpStatusCode.RequestTimeout}.ToList()

        Dim Cont As Integer = 1
        ' Counts every document, credit notes included, so the "x de N" progress text can show a
        ' total above the number of documents this loop processes.
        Dim GeradosCount As Integer = ListaDocs.Count
        For Each reg As Documento In ListaDocsNC

            Dim TipoDocAtual As String = reg.TipoDocumento

            ' Only invoice and payment-note types keep the payment-note flag and the amount to pay.
            If Not lstTipoFaturas.Contains(reg.TipoDocumento) Then
                reg.NotaPagamento = False
                reg.ValorPagar = Nothing
            End If

            If Not PBar Is Nothing Then
                PBar.ReportProgress(Cont, "", "A processar " & Cont & " de " & GeradosCount)
            End If

            Dim IdAgenda As Integer = reg.RefIdAgenda
            Dim Agenda As Agenda = ListaAgendas.Find(Function(x) x.ID = IdAgenda)
            ' Documents whose agenda is not in ListaAgendas are skipped with no result.
            If Agenda Is Nothing Then
                Cont += 1
                Continue For
            End If

            ' Agenda lines referenced by the document lines. For non-receipt types they are
            ' updated before the service call, so they keep that update even when creation then
            ' fails.
            Dim LinhasPendentesAtualizarAgenda As List(Of LinhaAgenda) = reg.LinhasDoc.FindAll(Function(x) Not x.RefLinhaAgenda Is Nothing).Select(Function(y) y.RefLinhaAgenda).ToList()
            If Not lstTipoPagamentoAluno.Contains(TipoDocAtual) Then
                ApiAgenda.AtualizaLinhaGUIDLinhasAgendaSemDocumento(LinhasPendentesAtualizarAgenda, Utilizador)
            End If


            ' On failure Dados is Nothing, and Message and StatusCode describe the error.
            Dim resultApi As APIResponse(Of Documento) = ws.CriaDocumento(reg, CnnIdent, Utilizador)
            Dim RegDoc As Documento = resultApi.Dados

            If RegDoc Is Nothing Then
                Dim ResultadoFaturacao As New ResultadosFaturacao("", "", False, resultApi.Message, reg.Cliente.Nome, reg.Cliente.Nif, "", "", "", 0, "", reg.Cliente.CodEntidade, reg.TipoDocumento, False)
                ListaResultados.Add(ResultadoFaturacao)
                If lstHttps.Contains(resultApi.StatusCode) Then
                    ' Stopping here still runs the SEPA step and the credit notes after the loop.
                    Exit For
                End If
                Cont += 1
                Continue For
            End If

            ' Service values are copied back into the caller's document. The SEPA step reads IDdoc
            ' and TipoDocumento from the same list, and documents that failed keep an empty IDdoc,
            ' which excludes them there.
            reg.IDdoc = RegDoc.IDdoc
            reg.Serie = RegDoc.Serie
            reg.TipoDocumento = RegDoc.TipoDocumento
            reg.Numero = RegDoc.Numero
            reg.RefIdAgenda = Agenda.ID
            reg.TotalDocumento = RegDoc.TotalDocumento

            LogsService.GravaLogDocumento(reg, IDUtilizador, "ProcessarDocumentos ()=> Executar", Utilizador, DadosAcesso)

            ' Invoices, payment notes and receipts are stored as local sale documents. For
            ' receipts the payment-note flag passed here is False, since it was reset above.
            If lstTipoFaturas.Contains(reg.TipoDocumento) OrElse lstTipoPagamentoAluno.Contains(reg.TipoDocumento) Then
                Dim RegDocV As New DocumentoDeVenda(0, RegDoc.IDdoc, RegDoc.Cliente.CodEntidade, RegDoc.Cliente.Nome, RegDoc.Cliente.Nif, RegDoc.TipoDocumento, RegDoc.TipoDocExterno, RegDoc.Serie, RegDoc.Numero, RegDoc.DataDoc, RegDoc.DataVencimento, RegDoc.TotalDocumento, RegDoc.Anulado, reg.CAE, reg.DocGuid, reg.ModoPag, RegDoc.CondicoesPag, RegDoc.DataGravacao, RegDoc.DataAtualizacao, Agenda.ID, reg.CDU_ANO, reg.CDU_TURMA, reg.NotaPagamento)

                ' Only invoices and payment notes stamp the agenda lines with the document id and description.
                ' Receipts are just stored as sale documents.
                If lstTipoFaturas.Contains(reg.TipoDocumento) Then
                    For Each itemLinhaDoc In reg.LinhasDoc
                        If itemLinhaDoc.RefLinhaAgenda Is Nothing Then Continue For
                        If itemLinhaDoc.LinhaComentario Then Continue For
                        itemLinhaDoc.RefLinhaAgenda.IDdoc = RegDoc.IDdoc
                        itemLinhaDoc.RefLinhaAgenda.DescricaoDocumento = RegDocV.GetDescricaoDoc()
                    Next

                    ' The saved agenda replaces the local variable, so later steps for this
                    ' document use the returned instance.
                    Agenda = ApiAgenda.SaveAgenda(Agenda, Utilizador)
                    ApiAgenda.AtualizaDadosDocumentoLinhasAgendaSemDocumento(LinhasPendentesAtualizarAgenda, RegDocV.GetDescricaoDoc(), RegDocV.ExternalIDdoc, Utilizador)

                End If

                sStockVenda.SaveDocumento(RegDocV, Utilizador)
            ElseIf LstTipoProforma.Contains(reg.TipoDocumento) Then
                ' Associar o id do documento à linha da agenda
                For Each itemLinhaDoc In reg.LinhasDoc
                    If itemLinhaDoc.RefLinhaAgenda Is Nothing Then Continue For
                    If itemLinhaDoc.LinhaComentario Then Continue For
                    itemLinhaDoc.RefLinhaAgenda.IdDocProForma = RegDoc.IDdoc
                    ApiAgenda.SaveLinhaAgenda(itemLinhaDoc.RefLinhaAgenda, Utilizador)
                Next
                Agenda = ApiAgenda.SaveAgenda(Agenda, Utilizador)
            ElseIf lstTipoFaturaRecibo.Contains(reg.TipoDocumento) Then
                Dim RegDocV As New DocumentoDeVenda(0, RegDoc.IDdoc, RegDoc.Cliente.CodEntidade, RegDoc.Cliente.Nome, RegDoc.Cliente.Nif, RegDoc.TipoDocumento, RegDoc.TipoDocExterno, RegDoc.Serie, RegDoc.Numero, RegDoc.DataDoc, RegDoc.DataVencimento, RegDoc.TotalDocumento, RegDoc.Anulado, reg.CAE, reg.DocGuid, reg.ModoPag, RegDoc.CondicoesPag, RegDoc.DataGravacao, RegDoc.DataAtualizacao, Agenda.ID, reg.CDU_ANO, reg.CDU_TURMA, False)
                For Each itemLinhaDoc In reg.LinhasDoc
                    If itemLinhaDoc.RefLinhaAgenda Is Nothing Then Continue For
                    If itemLinhaDoc.LinhaComentario Then Continue For
                    itemLinhaDoc.RefLinhaAgenda.IDdoc = RegDoc.IDdoc
                    itemLinhaDoc.RefLinhaAgenda.DescricaoDocumento = RegDocV.GetDescricaoDoc()
                Next

                Agenda = ApiAgenda.SaveAgenda(Agenda, Utilizador)
                ApiAgenda.AtualizaDadosDocumentoLinhasAgendaSemDocumento(LinhasPendentesAtualizarAgenda, RegDocV.GetDescricaoDoc(), RegDocV.ExternalIDdoc, Utilizador)
                sStockVenda.SaveDocumento(RegDocV, Utilizador)

                ' Gravar Recibo(s)
                Dim NextPage As String = ""
                ' Asks the service for the settlements of this single document, starting from an
                ' empty page marker.
                Dim ListaRecibos As List(Of DocumentoRecibo) = wsV3.GetLiquidacoesDocumento(NextPage, {RegDoc.IDdoc}.ToList)

                For Each Recibo In ListaRecibos
                    Dim ReciboBase As Liquidacao = Recibo.Recibo
                    Dim ListaLinhasRecibo As List(Of LinhasLiquidacao) = Recibo.LinhaRecibo

                    Dim DocRecibo As New DocumentoDeLiquidacao(0, ReciboBase.IdRecibo, ReciboBase.NomeCli, ReciboBase.Entidade, ReciboBase.NIF, ReciboBase.DataDoc, ReciboBase.TipoDoc, ReciboBase.TipoDoc, ReciboBase.Serie, ReciboBase.NumDoc, ReciboBase.Valor, ReciboBase.ModoPag, ReciboBase.Obs, ReciboBase.DataIntro, ReciboBase.DataAtualizacao, Agenda.ID)
                    ' The saved receipt returns its local ID, which each receipt line below needs
                    ' to link to it.
                    DocRecibo = sRecibos.SaveDocumento(DocRecibo, Utilizador)

                    For Each linhaRec As LinhasLiquidacao In ListaLinhasRecibo
                        Dim LinhaReciboBD As New LinhaDocumentoDeLiquidacao(0, linhaRec.IdLinha, linhaRec.IdRecibo, DocRecibo.ID, linhaRec.ValorRecebido, linhaRec.ValorPendente, linhaRec.TipoDocOrig, linhaRec.SerieOrig, linhaRec.NumDocOrig, linhaRec.IdDoc)
                        sRecibos.SaveLinhaDocumento(LinhaReciboBD, Utilizador)
                    Next

                    ' Guardar log
                    Dim DocumentoTMP = New Documento()
                    DocumentoTMP.IDdoc = ReciboBase.IdRecibo
                    DocumentoTMP.Serie = ReciboBase.Serie
                    DocumentoTMP.TipoDocumento = ReciboBase.TipoDoc
                    DocumentoTMP.Numero = ReciboBase.NumDoc
                    DocumentoTMP.RefIdAgenda = Agenda.ID
                    DocumentoTMP.TotalDocumento = ReciboBase.Valor
                    LogsService.GravaLogDocumento(DocumentoTMP, IDUtilizador, "ProcessarDocumentos ()=> Executar", Utilizador, DadosAcesso)

                Next
            End If

            ' Adicionar estado de documento oficial
            ListaResultados.Add(New ResultadosFaturacao("", "", True, resultApi.Message, RegDoc.Cliente.Nome, RegDoc.Cliente.Nif, RegDoc.TipoDocExterno & " " & RegDoc.Serie & "/" & RegDoc.Numero, RegDoc.IDdoc, RegDoc.TipoDocumento, RegDoc.Numero, RegDoc.Serie, RegDoc.Cliente.CodEntidade, RegDoc.TipoDocExterno, False))

            Cont += 1

        Next

        If Not PBar Is Nothing Then
            PBar.ReportProgress(Cont, "", "A finalizar...")
        End If

        If geraCobrancaDD Then
            ' Runs after the loop, so it sees the service ids copied into ListaDocsNC and uses
            ' only the documents that were created.
            GravaRemessaGeraFicheiroSEPA(ListaDocsNC, AnoLetivo, SEPAPhysicalPath, nifEscola)
        End If

        ' Emitir notas de credito
        ListaResultados.AddRange(CriarNotasCredito(ListaDocs, ListaAgendas, DadosAcesso, Utilizador))

        Finally
        ' Always cleared, including after the early return or an exception.
        ApplicationHelper.EstaAGerarDocumentoAgenda = False
        End Try

        If Not PBar Is Nothing Then PBar.ReportProgress(NumGerados, "", "")
        Return ListaResultados

    End Function

    ''' <summary>
    ''' Builds a bank remittance from the direct-debit invoices that were created, saves it,
    ''' generates the SEPA file, and then changes the state of the mandates referenced by its lines.
    ''' The due date comes from the first document in the list before filtering. Invoice types come
    ''' from the constructor's access record, not the caller's.
    ''' </summary>
    Private Sub GravaRemessaGeraFicheiroSEPA(LstDocs As List(Of Documento), AnoLetivo As Integer, SEPAPhysicalPath As String, nifEscola As String)
        If LstDocs.Count = 0 Then Exit Sub
        Dim DataVenc As Date = LstDocs.FirstOrDefault().DataVencimento
        Dim ListaTipoDoc = Acesso.GetTiposDocsFaturas()

        ' A document counts only with payment mode "DD", an invoice type, and an IDdoc set by a
        ' successful creation. If none qualifies, nothing is saved.
        Dim ListaRegistoGerados = LstDocs.FindAll(Function(x) x.ModoPag = "DD" AndAlso ListaTipoDoc.Contains(x.TipoDocumento) AndAlso Not String.IsNullOrEmpty(x.IDdoc))
        If ListaRegistoGerados.Count = 0 Then Exit Sub
        Dim CnnStr As String = ApplicationHelper.GetCnnStrIdent()

        Dim sRemessasBanco As New API.V2.RemessasBanco(CnnStr)
        Dim MandatosCliente As New API.V2.MandatosCliente(CnnStr)
        Dim RemessaBanco As RemessaBancaria = sRemessasBanco.ProcessaRemBancariaAgendaDocs(AnoLetivo, ListaRegistoGerados, DataVenc, Acesso)

        ' The remittance is saved before the SEPA file is generated, and the saved instance is
        ' passed on to it.
        RemessaBanco = sRemessasBanco.Save(RemessaBanco)

        Dim sFaturacao As New FaturacaoService()
        Dim RegFicheiroSEPA As FicheiroSEPA = sFaturacao.GerarSepaCobranca(RemessaBanco, SEPAPhysicalPath, CnnStr, nifEscola)

        Dim ListaIds As New List(Of Integer)
        For Each Reg As LinhasRemessasBanc In RemessaBanco.LinhasRem
            ' Only numeric mandate values are collected. For example, "123" becomes 123 and any
            ' non-numeric text is skipped.
            If IsNumeric(Reg.Mandato) Then
                ListaIds.Add(CInt(Reg.Mandato))
            End If
        Next
        MandatosCliente.MudaEstadoTipoCobranca(ListaIds)
    End Sub

    ''' <summary>
    ''' Creates, from the full list, only the documents whose type is a credit-note type. Each
    ''' created note writes its id and description into the agenda lines and saves the agenda and a
    ''' local sale document. Afterwards the payment notes tied to the ids referenced on the
    ''' credit-note lines are reported, each with its first invoice.
    ''' </summary>
    Private Function CriarNotasCredito(ListaDocs As List(Of Documento), ListaAgendas As List(Of Agenda), DadosAcesso As AcessoServico, Utilizador As String) As List(Of ResultadosFaturacao)
        Dim Tipo As HashSet(Of String) = DadosAcesso.GetTiposDocsNotaCredito()
        Dim ListaDocsNC As List(Of Documento) = ListaDocs.FindAll(Function(x) Tipo.Contains(x.TipoDocumento))
        Dim ListaResultadosNC As New List(Of ResultadosFaturacao)

        If ListaDocsNC.Count = 0 Then Return ListaResultadosNC

        Dim CnnIdent = ApplicationHelper.GetCnnStrIdent()
        Dim sStockVenda As New DocumentosVendaService

        Dim PagamentosCriar As New List(Of String)
        For Each reg As Documento In ListaDocsNC
            Try
                Dim IdAgenda As Integer = reg.RefIdAgenda
                Dim Agenda As Agenda = ListaAgendas.Find(Function(x) x.ID = IdAgenda)
                ' Credit notes without a matching agenda are skipped with no result.
                If Agenda Is Nothing Then Continue For

                Dim ws As WsFaturacaoDocumentosV2 = New WsFaturacaoDocumentosV2(DadosAcesso)
                Dim ApiRes = ws.CriaDocumento(reg, CnnIdent, Utilizador)
                Dim RegDoc As Documento = ApiRes.Dados

                If RegDoc Is Nothing Then
                    ListaResultadosNC.Add(New ResultadosFaturacao("", "", False, ApiRes.Message, reg.Cliente.Nome, reg.Cliente.Nif, "", "", "", 0, "", reg.Cliente.CodEntidade, reg.TipoDocExterno, False))
                    ' A credit note the service refuses ends the loop. Later credit notes are
                    ' not created.
                    Exit For
                End If

                Dim RegDocV As New DocumentoDeVenda(0, RegDoc.IDdoc, RegDoc.Cliente.CodEntidade, RegDoc.Cliente.Nome, RegDoc.Cliente.Nif, RegDoc.TipoDocumento, RegDoc.TipoDocExterno, RegDoc.Serie, RegDoc.Numero, RegDoc.DataDoc, RegDoc.DataVencimento, RegDoc.TotalDocumento, RegDoc.Anulado, reg.CAE, reg.DocGuid, reg.ModoPag, RegDoc.CondicoesPag, RegDoc.DataGravacao, RegDoc.DataAtualizacao, Agenda.ID, reg.CDU_ANO, reg.CDU_TURMA, reg.NotaPagamento)

                ' Atualizar dados de registo de pagamento                
                Dim ListaLinhasAgenda As New List(Of LinhaAgenda)
                For Each itemLinhaDoc In reg.LinhasDoc
                    If itemLinhaDoc.RefLinhaAgenda Is Nothing Then Continue For
                    ' Unlike the invoice branch, comment lines are not skipped here, so every line
                    ' with an agenda reference is stamped.
                    itemLinhaDoc.RefLinhaAgenda.IdDocNC = RegDoc.IDdoc
                    itemLinhaDoc.RefLinhaAgenda.DescrNC = RegDocV.GetDescricaoDoc()
                    ListaLinhasAgenda.Add(itemLinhaDoc.RefLinhaAgenda)
                Next
                ApiAgenda.AtualizaDadosNotaCreditoLinhasAgendaSemDocumento(ListaLinhasAgenda, RegDocV.GetDescricaoDoc(), RegDoc.IDdoc, Utilizador)

                Agenda = ApiAgenda.SaveAgenda(Agenda, Utilizador)


                sStockVenda.SaveDocumento(RegDocV, Utilizador)
                ListaResultadosNC.Add(New ResultadosFaturacao("", "", True, ApiRes.Message, reg.Cliente.Nome, reg.Cliente.Nif, RegDocV.GetDescricaoDoc(), RegDoc.IDdoc, RegDoc.TipoDocumento, RegDoc.Numero, RegDoc.Serie, RegDoc.Cliente.CodEntidade, RegDoc.TipoDocExterno, False))

                ' verificar se tem fatura com pagamento total junto
                Dim DocsRep As List(Of LinhasDocumento) = reg.LinhasDoc.FindAll(Function(x) Not String.IsNullOrEmpty(x.IDDoc))
                ' Ids of documents referenced on the credit-note lines. Only those gathered before
                ' a stop are reported below.
                PagamentosCriar.AddRange(DocsRep.Select(Function(x) x.IDDoc).ToList())

            Catch ex As Exception
                ' An exception records an error and moves on to the next credit note, unlike a
                ' refusal by the service, which ends the loop.
                ListaResultadosNC.Add(New ResultadosFaturacao("", "", False, "Erro encontrado: " & ex.Message, reg.Cliente.Nome, reg.Cliente.Nif, "", "", "", 0, "", reg.Cliente.CodEntidade, reg.TipoDocExterno, False))
            End Try
        Next
            If PagamentosCriar.Count > 0 Then
                ' Duplicates are removed so each referenced id is queried once.
                PagamentosCriar = PagamentosCriar.Distinct().ToList()
                Dim sNotasPagamento As New Global.Faturacao.Services.NotasPagamentoService()
                Dim ListaNotasPagamento As List(Of NotaPagamento) = sNotasPagamento.GetDocumentosIds(PagamentosCriar)

                For Each pag In ListaNotasPagamento
                    ' Each payment note yields two results: the note itself, with the last flag
                    ' True, and its first associated invoice when it has one.
                    ListaResultadosNC.Add(New ResultadosFaturacao("", "", True, "Nota de pagamento", pag.NomeCliente, pag.CodigoCli, pag.NomeDoc, pag.RefIDdoc, pag.RefTipoDoc, pag.RefNumDoc, pag.RefSerieDoc, pag.CodigoCli, pag.RefTipoDoc, True))
                    If pag.Documentos.Count > 0 Then
                        Dim Fatura As NotaPagamento.DocumentoAssociado = pag.Documentos.First()
                        ListaResultadosNC.Add(New ResultadosFaturacao("", "", True, "Fatura", pag.NomeCliente, pag.CodigoCli, Fatura.NomeDocumento, Fatura.IdDoc, Fatura.TipoDoc, pag.RefNumDoc, pag.RefSerieDoc, pag.CodigoCli, pag.RefTipoDoc, False))
                    End If
                Next

            End If

        Return ListaResultadosNC
    End Function

    ''' <summary>
    ''' Clears the GUID on agenda lines that have one but no document description yet, and sends
    ''' them to the agenda service. The GUID is blanked on the in-memory line before the agenda
    ''' check, so lines whose agenda is not in the list are changed in memory but not sent.
    ''' </summary>
    Private Sub LimparGuidAgendaSemDocumento(DadosDoc As Documento, ListaAgendas As List(Of Agenda), Utilizador As String)

        Dim ListaLinhasParaLimpar As New List(Of LinhaAgenda)

        For Each LinhaDoc As LinhasDocumento In DadosDoc.LinhasDoc
            If LinhaDoc.RefLinhaAgenda Is Nothing Then Continue For
            If String.IsNullOrWhiteSpace(LinhaDoc.RefLinhaAgenda.LinhaGuid) Then Continue For
            If Not String.IsNullOrWhiteSpace(LinhaDoc.RefLinhaAgenda.DescricaoDocumento) Then Continue For
            LinhaDoc.RefLinhaAgenda.LinhaGuid = ""
            Dim IdAgenda As Integer = LinhaDoc.RefLinhaAgenda.AgendaID
            Dim Agenda As Agenda = ListaAgendas.Find(Function(x) x.ID = IdAgenda)
            If Agenda Is Nothing Then Continue For

            ListaLinhasParaLimpar.Add(LinhaDoc.RefLinhaAgenda)

        Next

        ApiAgenda.RetiraLinhaGUIDLinhasAgendaSemDocumento(ListaLinhasParaLimpar, Utilizador)

    End Sub

    ''' <summary>
    ''' For each key in the dictionary, groups its documents by client email, renders each document
    ''' as a PDF, and sends one email per group. Every attempt and every failed group is logged.
    ''' After the first PDF that cannot be rendered, no further PDFs are requested for the rest of
    ''' the run, and every later document is reported as cancelled. A cancellation request stops all
    ''' remaining work.
    ''' </summary>
    Public Function ExecutarEnvioEmails(DadosAcesso As AcessoServico, FormatoA5 As Boolean, ComLogotipo As Boolean, ConnIdent As String, IdVia As Integer, EmailDe As String, AssuntoEnvio As String, MensagemEnvio As String, dadosEmail As DadosEmailAlunos, DcDocsCliente As Dictionary(Of String, List(Of Documento)), IdUtilizador As String, Utilizador As String, FromMenu As String, TaxaEuroMetical As Double, Pbar As TaskService) As ResultEnvioEmail

        Dim ListaErros As New List(Of String)

        Dim ws As WsFaturacaoDocumentosV2 = New WsFaturacaoDocumentosV2(DadosAcesso)
        Dim ListaErrosEnviosEmails As New List(Of GenericLog(Of EnvioDeEmail))

        ' IBAN text built from the access record and passed to the service's document printing.
        Dim IBAN As String = Utils.TextoParaIBAN(DadosAcesso)
        If Pbar IsNot Nothing Then Pbar.ReportProgress(1, "A enviar e-mails...")

        Dim LogsService As LogsService = New LogsService()
        Dim ProcessoCancelado As Boolean = False
        Dim Cont As Integer = 0

        Dim StopEnvioEmailCancelado As Boolean = False
        Dim MsgErro As String = ""

        Dim MapService As New Services.MapasService
        For Each KV As String In DcDocsCliente.Keys
            Dim ListaDocs As List(Of Documento) = DcDocsCliente(KV)

            Dim NomeCli As String = ""
            Dim ListaErrosEmail As New List(Of String)
            ' An empty list only adds an error message. The loop below does not run, so no email
            ' log entry is saved for this key.
            If ListaDocs.Count = 0 Then
                Dim MsgE As String = "NIF " & KV & ", sem documentos para enviar"
                ListaErros.Add(MsgE)
                ListaErrosEmail.Add(MsgE)
            End If

            ' Despite its name, the loop variable holds a client email. Documents sharing an email
            ' are sent together in one message.
            For Each strNIF As String In ListaDocs.Select(Function(x) x.Cliente.Email).Distinct().ToList()
                Dim ListaNomeDocs As New List(Of Tuple(Of String, String))
                Dim ListaDoc As List(Of Documento) = ListaDocs.FindAll(Function(x) x.Cliente.Email = strNIF)
                Dim EmailCli As String = ""
                Dim ListaEmailsCliente As List(Of String) = New List(Of String)
                ' Obter nome do Cliente
                Dim Anexos As New List(Of DTOAnexoEmail)

                For Each _doc In ListaDoc

                    EmailCli = _doc.Cliente.Email
                    ' The last document in the group decides the email and the address list used
                    ' for sending.
                    ListaEmailsCliente = _doc.Cliente.ListaEmails
                    If String.IsNullOrEmpty(NomeCli) Then NomeCli = _doc.Cliente.Nome

                    Dim nomeFicheiro As String = $"{_doc.TipoDocumento}{_doc.Serie}{_doc.Numero}.pdf"
                    Dim descricaoDocumento As String = $"{_doc.TipoDocumento} {_doc.Serie} {_doc.Numero}"
                    Dim numDocumento As String = _doc.IDdoc

                    ' Payment-note documents use the note's id and description. For example, a
                    ' description "NP A/15" gives the file "NP A15.pdf" and the description "NP A
                    ' 15".
                    If _doc.NotaPagamento AndAlso _doc.IdNotaPagto <> Nothing AndAlso _doc.DescricaoNotaPagto <> Nothing Then
                        nomeFicheiro = _doc.DescricaoNotaPagto.Replace("/", "") & ".pdf"
                        numDocumento = _doc.IdNotaPagto
                        descricaoDocumento = _doc.DescricaoNotaPagto.Replace("/", " ")
                    End If

                    ListaNomeDocs.Add(New Tuple(Of String, String)(numDocumento, descricaoDocumento))

                    If Pbar IsNot Nothing Then
                        If Pbar.ct <> Nothing Then
                            If Pbar.ct.IsCancellationRequested Then
                                ProcessoCancelado = True
                                ' Leaves only the document loop. The checks after it carry the
                                ' cancellation out of the outer loops.
                                Exit For
                            End If
                        End If
                    End If

                    Dim PdfDoc As Byte() = Nothing
                    Dim ErroOut As String = ""

                    ' Once a PDF has failed, no more PDFs are requested, and PdfDoc stays Nothing
                    ' for every later document.
                    If Not StopEnvioEmailCancelado Then
                        If _doc.NotaPagamento Then
                            PdfDoc = MapService.ImprimirNotaPagamento(_doc.IDdoc)
                        Else
                            PdfDoc = ws.ImprimirDocumentos(_doc, FormatoA5, ComLogotipo, IBAN, ConnIdent, IdVia, TaxaEuroMetical, ErroOut)
                        End If

                    End If

                    If PdfDoc Is Nothing Then
                        ' The first error text is kept and repeated in the messages for all later
                        ' failures.
                        If MsgErro = "" Then MsgErro = ErroOut
                        Dim MsgB As String = "Erro ao processar envio do documento " & _doc.DescricaoDoc & ". Por favor aguarde uns segundos e tente novamente. Detalhes: " & MsgErro
                        If StopEnvioEmailCancelado Then MsgB = "O envio do documento " & _doc.DescricaoDoc & " foi cancelado."

                        ListaErros.Add(MsgB)
                        ListaErrosEmail.Add(MsgB)

                        StopEnvioEmailCancelado = True
                    Else
                        Anexos.Add(New DTOAnexoEmail(-1, -1, nomeFicheiro, PdfDoc))
                    End If

                Next

                If ProcessoCancelado Then Exit For

                If Pbar IsNot Nothing Then
                    If Pbar.ct <> Nothing Then
                        If Pbar.ct.IsCancellationRequested Then
                            ProcessoCancelado = True
                            Exit For
                        End If
                    End If
                End If

                ' The error list is per key, not per email group. An error in one group therefore
                ' also blocks sending for the later groups of the same key, which are only logged
                ' as failed.
                If ListaErrosEmail.Count > 0 Then ' Erros, Criar log de erro
                    Dim strErros As String = String.Join("; ", ListaErrosEmail)
                    Dim EmailLog As GenericLog(Of EnvioDeEmail) = SaveLogEmailDocumentos(strErros, ListaNomeDocs, IdUtilizador, FromMenu, EmailCli, KV, NomeCli, Utilizador, LogsService)
                    ListaErrosEnviosEmails.Add(EmailLog)
                Else

                    ' With an address list, the same attachments go to each address, with one log
                    ' per send. Otherwise a single email goes to the group's email.
                    If Not ListaEmailsCliente Is Nothing AndAlso ListaEmailsCliente.Count > 0 Then
                        For Each strEmail As String In ListaEmailsCliente
                            Dim Res As String = EnvioEmailsAnexos(Anexos, EmailDe, strEmail, AssuntoEnvio, MensagemEnvio, DadosAcesso, dadosEmail)
                            Dim EmailLog As GenericLog(Of EnvioDeEmail) = SaveLogEmailDocumentos(Res, ListaNomeDocs, IdUtilizador, FromMenu, strEmail, KV, NomeCli, Utilizador, LogsService)
                            ListaErrosEnviosEmails.Add(EmailLog)
                        Next
                    Else
                        ' Enviar 1 email
                        Dim Res As String = EnvioEmailsAnexos(Anexos, EmailDe, EmailCli, AssuntoEnvio, MensagemEnvio, DadosAcesso, dadosEmail)
                        Dim EmailLog As GenericLog(Of EnvioDeEmail) = SaveLogEmailDocumentos(Res, ListaNomeDocs, IdUtilizador, FromMenu, EmailCli, KV, NomeCli, Utilizador, LogsService)
                        ListaErrosEnviosEmails.Add(EmailLog)

                    End If
                End If
            Next

            If ProcessoCancelado Then Exit For

            Cont += 1
            ' The progress value is the number of logs saved so far, and the text counts processed
            ' keys.
            If Pbar IsNot Nothing Then Pbar.ReportProgress(ListaErrosEnviosEmails.Count, "Processados " & Cont & " de " & DcDocsCliente.Count)
        Next
        If Pbar IsNot Nothing Then Pbar.ReportProgress(DcDocsCliente.Count, "Concluido")
        Return New ResultEnvioEmail(ListaErrosEnviosEmails, ListaErros)
    End Function

    ''' <summary>
    ''' An empty response marks the email as sent. Any other text marks it as not sent and is stored
    ''' as the error. The log is saved through the given service and returned.
    ''' </summary>
    Public Function SaveLogEmailDocumentos(Resp As String, ListaNomesDocs As List(Of Tuple(Of String, String)), IdUtilizador As String, FromMenu As String, EmailPara As String, Nif As String, NomeCli As String, Utilizador As String, sLog As LogsService) As GenericLog(Of EnvioDeEmail)
        Dim Estado As String = If(Resp = "", "Enviado", "Não Enviado")

        Dim ListaDocs = ListaNomesDocs.Select(Function(x) New EnvioDeEmail.DocsEmail With {.IDDoc = x.Item1, .NumDoc = x.Item2}).ToList()
        Dim Log As New GenericLog(Of EnvioDeEmail) With {
                .Data = Now,
                .IDUtilizador = IdUtilizador,
                .FromMenu = FromMenu,
                .Model = New EnvioDeEmail() With {.Data = Now, .EmailPara = EmailPara, .Estado = Estado, .NIF = Nif, .Erro = Resp, .NomeCliente = NomeCli, .Documentos = ListaDocs}
            }

        sLog.Save(Of EnvioDeEmail)(Log, Utilizador)

        Return Log

    End Function

    ''' <summary>
    ''' Returns "" on success and an error text otherwise. An exception gives a fixed message
    ''' without its details.
    ''' </summary>
    Private Function EnvioEmailsAnexos(Anexos As List(Of DTOAnexoEmail), EmailDe As String, EmailPara As String, Assunto As String, Mensagem As String, DadosAcesso As AcessoServico, dadosEmail As DadosEmailAlunos) As String
        Try
            Dim Res As String = Utils.EnviaEmail(EmailDe, EmailPara, Assunto, Mensagem, Anexos, DadosAcesso, dadosEmail)
            If Res = "" Then
                Return ""
            Else
                Dim MsgOut As String = " Erro ao enviar E-Mail " & Environment.NewLine & Res
                Return MsgOut
            End If

        Catch ex As Exception
            Return "Erro ao enviar E-Mail "
        End Try

    End Function


    ''' <summary>
    ''' Compares each local sale document's date with the date in the document history and updates
    ''' the ones that differ, returning one result per change. Documents missing from the history or
    ''' already equal are skipped silently. The first failed update adds an error and ends the loop.
    ''' An empty input returns a single "Sem resultados" failure result.
    ''' </summary>
    Public Function SincronizaDatasDocumento(listaDocs As List(Of DocumentoDeVenda), utilizador As String) As List(Of ResultadosFaturacao)
        Dim sDocVenda As New DocumentosVendaService
        Dim ListaResultados As New List(Of ResultadosFaturacao)

        If listaDocs.Count = 0 Then
            ListaResultados.Add(New ResultadosFaturacao("", "", False, "Sem resultados", "", "", "", "", "", 0, "", "", "", False))
            Return ListaResultados
        End If

        Dim ListaIdsDoc As List(Of String) = listaDocs.Select(Function(z) z.ExternalIDdoc).ToList()
        Dim sFaturacao As New FaturacaoService()
        Dim Filtro As New Domain.DadosFiltro(ListaIdsDoc)
        ' History documents are fetched in one call filtered by the external ids and keyed by
        ' external id.
        Dim dcDados As Dictionary(Of String, DocumentosHistorico) = sFaturacao.GetDicIdDocDocumentosHistorico(ApplicationHelper.GetCnnStrIdent(), Filtro)

        For Each RegDoc As DocumentoDeVenda In listaDocs
            Dim ExternalDoc As String = RegDoc.ExternalIDdoc
            If Not dcDados.ContainsKey(ExternalDoc) Then Continue For

            Dim Doc As DocumentosHistorico = dcDados(ExternalDoc)
            ' The comparison includes the time of day. For example, the same day at a different
            ' hour still counts as a change.
            If RegDoc.DataDocumento.Value = Doc.DataDoc Then Continue For
            Try
                ' The note is built before the update, so it records the old and the new value.
                Dim Nota As String = $"Data corrigida de {RegDoc.DataDocumento.Value.ToString("dd-MM-yyyy HH:mm:ss")} para {Doc.DataDoc.ToString("dd-MM-yyyy HH:mm:ss")}"
                ' The object is changed before the database update, so on failure it already holds
                ' the new date.
                RegDoc.DataDocumento = Doc.DataDoc
                sDocVenda.AtualizaData(RegDoc.ID, RegDoc.DataDocumento.Value)
                Dim Resultado = New ResultadosFaturacao("", "", True, Nota, Doc.NomeEnt, Doc.NIF, Doc.GetNomeDoc(), Doc.Iddoc, Doc.TipoDoc, Doc.NumDoc, Doc.Serie, Doc.Entidade, Doc.TipoDoc, False)
                ListaResultados.Add(Resultado)
            Catch ex As Exception
                Dim Erro As String = $"Não foi possivel atualizar a data {ex.Message}"
                Dim Resultado = New ResultadosFaturacao("", "", False, Erro, RegDoc.NomeEntidade, RegDoc.NIFEntidade, "", "", RegDoc.TipoDoc, 0, "", RegDoc.CodEntidade, RegDoc.TipoDoc, False)
                ListaResultados.Add(Resultado)
                Exit For
            End Try
        Next

        Return ListaResultados
    End Function
End Class
