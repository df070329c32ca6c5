' Runs data consistency checks for a school year and gathers the failing ones as Validacao
' objects, each with a title, a type and one message per offending student. GetValidacoes drives
' the checks and reports progress, calling the check for enrolled students without a payment
' schedule. The two outstanding-document methods load the billing access record and stop early
' unless its NIF passes the Mozambique check and access data exists. They then query the external
' billing web service for pending sales documents held by the student or a financial guardian. A
' separate check compares each sales document's total with the sum of its linked schedule lines.
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Models.Documentos
Imports Faturacao.DBASE.Services
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao
Imports Faturacao.ExternalServices.WebServiceFaturacao.Clientes
Imports Faturacao.Helpers
Imports MilaLia.Core
Imports MilaLia.Core.Extensions.Data
Imports TaskBarEx

Namespace Services
    Public Class ValidacoesService

        ''' <summary>
        ''' The single value tags results of the enrolled-without-payment-schedule check.
        ''' </summary>
        Public Enum TipoValidacao
            AlunosMatriculadosSemAgendaPagamento
        End Enum

        ''' <summary>
        ''' Result of one check. ListaErros holds one readable message per problem, and an empty
        ''' list means the check passed, which is why GetValidacoes leaves it out.
        ''' </summary>
        Public Class Validacao

            Public Property Titulo As String
            Public Property Descricao As String
            Public Property Tipo As TipoValidacao
            Public Property ListaErros As List(Of String)

            Public Sub New(Titulo As String, Descricao As String, Tipo As TipoValidacao, ListaErros As List(Of String))
                Me.Titulo = Titulo
                Me.Descricao = Descricao
                Me.Tipo = Tipo
                Me.ListaErros = ListaErros
            End Sub

        End Class

        ''' <summary>
        ''' Runs each check in order and returns only those that found problems, so an empty list
        ''' means everything passed. PBar may be Nothing, in which case no progress is reported.
        ''' </summary>
        Public Function GetValidacoes(DcAlunos As Dictionary(Of Integer, DadosAluno), AnoLetivo As Integer, PBar As TaskBarEx.FrmProgressBar) As List(Of Validacao)


            Dim Lst As New List(Of Validacao)
            ' The progress bar range runs from 1 to nTotalPassos, so with 2 steps it is set to
            ' 1..2, and step 1 is reported before the check runs.
            Dim nTotalPassos As Integer = 2

            If PBar IsNot Nothing Then
                PBar.SetMinMaxProgressBar(1, nTotalPassos)
                PBar.ReportProgress(1, "", "")
            End If

            ' Because & binds looser than -, the text reads "A processar 1 de 1" when nTotalPassos
            ' is 2.
            If PBar IsNot Nothing Then PBar.ReportProgress(1, "", "A processar 1 de " & nTotalPassos - 1)
            Dim ValidacaoResult = GetAlunosMatriculadosSemAgendaPagamento(DcAlunos, AnoLetivo)
            If ValidacaoResult.ListaErros.Count > 0 Then
                Lst.Add(ValidacaoResult)
            End If

            Return Lst

        End Function

        ''' <summary>
        ''' Asks AlunosService for the students in DcAlunos that have no payment schedule for
        ''' AnoLetivo and turns each one into a Portuguese message. Descricao is left empty.
        ''' </summary>
        Public Function GetAlunosMatriculadosSemAgendaPagamento(DcAlunos As Dictionary(Of Integer, DadosAluno), AnoLetivo As Integer) As Validacao


            Dim AService As New AlunosService
            Dim ListaAlunos = AService.GetAlunosMatriculadosSemAgendaPagamento(DcAlunos, AnoLetivo)

            Dim ListaDeErros As New List(Of String)
            ' Builds the school-year label from the start year and the last two digits of the next
            ' year, so 2023 gives "2023/24".
            Dim AnoLetivoString = AnoLetivo & "/" & Right(AnoLetivo + 1, 2)

            For Each Aluno In ListaAlunos
                ListaDeErros.Add(String.Format("O Aluno {0}, Nº Processo {1} não tem agenda de pagamento em {2}", Aluno.Nome, Aluno.NumProcesso, AnoLetivoString))
            Next

            Return New Validacao("Alunos matriculados sem agenda de pagamento", "", TipoValidacao.AlunosMatriculadosSemAgendaPagamento, ListaDeErros)

        End Function

        ''' <summary>
        ''' Returns the ids of students who have pending sales documents under their own customer
        ''' record or under a financial guardian's. A Nothing or empty list gives an empty set
        ''' without touching the database or the web service.
        ''' </summary>
        Public Function GetIdsAlunosComDocumentosPorPagar(AnoLetivo As Integer, LstIdsAluno As List(Of Integer)) As HashSet(Of Integer)

            Dim Lst As New HashSet(Of Integer)

            If LstIdsAluno Is Nothing Then Return Lst
            If LstIdsAluno.Count = 0 Then Return Lst

            ' A single id goes through AlunoTemDocumentosPorPagar, which queries per customer and
            ' also applies the document-date limit. Longer lists fetch pending documents once and
            ' match them in memory.
            If LstIdsAluno.Count = 1 Then

                Dim IdAluno = LstIdsAluno.First
                Dim TemDocumentoPorPagar As Boolean = AlunoTemDocumentosPorPagar(AnoLetivo, IdAluno)

                If TemDocumentoPorPagar Then
                    Lst.Add(IdAluno)
                End If

                Return Lst

            End If

            Try

                Dim conBackOffice = ApplicationHelper.GetCnnStrIdent

                Dim svAcessosServico As New API.V1.AcessoAoServico(conBackOffice)

                Dim Acesso = svAcessosServico.Get(1)
                ' Each guard below returns the set empty, so without an access record, a
                ' Mozambique NIF or access data, no student is reported.
                If Acesso Is Nothing Then Return Lst

                'Se não for Mocambique como.
                If Not ApplicationHelper.IsNIFMocambique(Acesso.Nif) Then
                    Return Lst
                End If

                'Se não Tiver dados de acesso não vamos a lado nenhum
                If Not Faturacao.Helpers.Utils.TemDadosAcesso(Acesso) Then
                    Return Lst
                End If

                ' The ids are split with a size of 1000, and each piece drives one IN query on
                ' I_IdentAluno.
                Dim LstSplitted = Faturacao.Helpers.Utils.GetSplittedList(Of Integer)(LstIdsAluno, 1000)
                ' When true, the billing customer code is the student's process number instead of
                ' the NIF, which changes how documents are matched below.
                Dim PesquisaPorNumProcessoCodCliente = ApplicationHelper.IsNIF_NumProcessoCodigoCliente(Acesso.Nif)

                Dim ClientesWs As New WsFaturacaoClientes(Acesso)
                Dim myCodInternoEntidade As String = ""

                ' Pending documents are requested from 1 Jan 2000 up to 31 Aug of AnoLetivo at
                ' 23:59:59, so for AnoLetivo 2023 the range ends on 31 Aug 2023.
                Dim DataFim As New Date(AnoLetivo, 8, 31, 23, 59, 59)
                ' The list is fetched once before the loops and reused for every student, so the
                ' web service is called once per invocation however many ids are passed.
                Dim ListaDocumentosPendentes = ClientesWs.GetPendentes(myCodInternoEntidade, New Date(2000, 1, 1), DataFim)
                If ListaDocumentosPendentes Is Nothing Then Return Lst

                'Vamos criar uma lista com os documentos de venda
                Dim ListaTiposDocumentosDvd As HashSet(Of String) = Acesso.GetTiposDocs({TipoDoc.DocumentoVenda}.ToList)

                ' Keeps only documents whose TipoDoc is one of the access record's sales-document
                ' types. If none remain, no student can match.
                ListaDocumentosPendentes = ListaDocumentosPendentes.FindAll(Function(x) ListaTiposDocumentosDvd.Contains(x.TipoDoc))
                If ListaDocumentosPendentes.Count = 0 Then Return Lst

                Dim svResponsaveisFinanceiros As New API.V1.ResponsaveisFinanceiros(conBackOffice)
                ' Guardians of all requested students are loaded once and then filtered per
                ' student inside the loop.
                Dim LstResponsaveisFinanceirosAlunos As List(Of Responsavel) = svResponsaveisFinanceiros.GetResponsaveisAlunos(LstIdsAluno)

                For Each LstSplit In LstSplitted

                    'Vamos buscar os alunos para comparar o Nif e Num Processo
                    Dim LstIdentAlunosSQL = "SELECT PK_IdentAluno,NFiscal,NumeroProcesso,NOME FROM I_IdentAluno WHERE PK_IdentAluno IN " & Utils.BuildIN(LstSplit, "")
                    Dim DtIdentAlunos = SQL.Q(conBackOffice, LstIdentAlunosSQL, SQL.EmptyParam)
                    For Each Row As DataRow In DtIdentAlunos.Rows
                        Dim IdAaluno = Row.Try("PK_IdentAluno", 0)
                        Dim NIfAluno = Row.Try("NFiscal", "")
                        Dim NumProcesso = Row.Try("NumeroProcesso", 0)

                        Dim Result As Boolean = False
                        If PesquisaPorNumProcessoCodCliente Then
                            Result = ListaDocumentosPendentes.Exists(Function(x) x.CodEntidade = NumProcesso.ToString())
                        Else
                            Result = ListaDocumentosPendentes.Exists(Function(x) x.Nif = NIfAluno)
                        End If

                        ' On a single-line If, both colon-joined statements run only when Result
                        ' is true, so a direct match adds the student and skips the guardian
                        ' check.
                        If Result Then Lst.Add(IdAaluno) : Continue For

                        'Verifica se tem algum documento em nome dos responsaveis deste aluno
                        Dim LstResponsaveisdAluno = LstResponsaveisFinanceirosAlunos.FindAll(Function(x) x.IdAluno = IdAaluno)
                        For Each Responsavel In LstResponsaveisdAluno
                            Dim NifResponsavel = Responsavel.Nif

                            If PesquisaPorNumProcessoCodCliente Then
                                Result = ListaDocumentosPendentes.Exists(Function(x) x.CodEntidade = NifResponsavel)
                            Else
                                Result = ListaDocumentosPendentes.Exists(Function(x) x.Nif = NifResponsavel)
                            End If

                            If Result Then
                                Exit For
                            End If

                        Next

                        If Result Then
                            Lst.Add(IdAaluno)
                        End If

                    Next

                Next


            Catch
                ' Throw without an argument rethrows the same exception with its original stack
                ' trace.
                Throw
            End Try

            ' If an exception occurs, it is passed on to the caller.
            Return Lst

        End Function

        ''' <summary>
        ''' Checks one student. It looks first for pending sales documents under the student's own
        ''' customer code, then under each financial guardian's NIF, and returns True on the first
        ''' hit. An id of 0 or a missing student row gives False.
        ''' </summary>
        Public Function AlunoTemDocumentosPorPagar(AnoLetivo As Integer, IdAluno As Integer) As Boolean

            If IdAluno = 0 Then Return False

            Try

                Dim conBackOffice = ApplicationHelper.GetCnnStrIdent

                Dim svAcessosServico As New API.V1.AcessoAoServico(conBackOffice)

                Dim Acesso = svAcessosServico.Get(1)
                If Acesso Is Nothing Then Return False

                'Se não for Mocambique como.
                If Not ApplicationHelper.IsNIFMocambique(Acesso.Nif) Then
                    Return False
                End If

                'Se não Tiver dados de acesso não vamos a lado nenhum
                If Not Faturacao.Helpers.Utils.TemDadosAcesso(Acesso) Then
                    Return False
                End If


                'Vamos buscar o Nif & NumeroProcesso do aluno
                Dim PesquisaPorNumProcessoCodCliente = ApplicationHelper.IsNIF_NumProcessoCodigoCliente(Acesso.Nif)

                Dim SqlStr = "SELECT NFiscal,NumeroProcesso FROM I_IdentAluno WHERE PK_IdentAluno = @IdAluno "
                Dim dt = SQL.Q(conBackOffice, SqlStr, SQL.Parameter("IdAluno", IdAluno))

                If dt.Rows.Count = 0 Then Return False

                Dim row = dt.Rows(0)

                Dim NifAluno = row.Try("NFiscal", "")
                Dim NumeroProcesso = row.Try("NumeroProcesso", 0)
                Dim CodInternoAluno = NifAluno
                ' The customer code is the NIF by default, or the process number as text when the
                ' access NIF selects that mode, so process 1520 queries customer "1520".
                If PesquisaPorNumProcessoCodCliente Then CodInternoAluno = NumeroProcesso.ToString

                Dim ClientesWs As New WsFaturacaoClientes(Acesso)
                Dim ListaDocumentosPendentes = ClientesWs.GetPendentesCliente(CodInternoAluno, "", "")
                If ListaDocumentosPendentes Is Nothing Then Return False

                ' Only documents dated up to 31 Aug 23:59:59 of AnoLetivo count, so a document
                ' dated 1 Sep of that year is ignored.
                Dim DataLimiteMatricula As New Date(AnoLetivo, 8, 31, 23, 59, 59)
                'Vamos ver apenas as transações dentro do ano letivo
                'Vamos criar uma lista com os documentos de venda

                Dim ListaTiposDVD As HashSet(Of String) = Acesso.GetTiposDocs({TipoDoc.DocumentoVenda}.ToList)

                ' The type filter and the date filter are applied in turn to the same list, so a
                ' document must pass both.
                ListaDocumentosPendentes = ListaDocumentosPendentes.FindAll(Function(x) ListaTiposDVD.Contains(x.TipoDoc))
                ListaDocumentosPendentes = ListaDocumentosPendentes.FindAll(Function(x) x.DataDoc <= DataLimiteMatricula)

                If ListaDocumentosPendentes.Count > 0 Then Return True

                'Vamos buscar os responsaveis
                Dim svResponsaveisFinanceiros As New API.V1.ResponsaveisFinanceiros(conBackOffice)
                Dim LstResponsaveisAluno = svResponsaveisFinanceiros.GetResponsaveisAluno(IdAluno)

                ' Each guardian costs one web-service call. A Nothing response is skipped and the
                ' next guardian is tried.
                For Each Responsavel In LstResponsaveisAluno
                    'Vamos obter os Documentos Pendentes
                    Dim NifResponsavel = Responsavel.Nif

                    ListaDocumentosPendentes = ClientesWs.GetPendentesCliente(NifResponsavel, "", "")
                    If ListaDocumentosPendentes IsNot Nothing Then

                        ListaDocumentosPendentes = ListaDocumentosPendentes.FindAll(Function(x) ListaTiposDVD.Contains(x.TipoDoc))
                        ListaDocumentosPendentes = ListaDocumentosPendentes.FindAll(Function(x) x.DataDoc <= DataLimiteMatricula)

                        If ListaDocumentosPendentes.Count > 0 Then
                            'Temos documentos por regularizar no cadastro do responsavel
                            Return True
                        End If
                        'Como não existem documentos em dívida vamos continuar

                    End If

                Next

                'Não tem Documentos por regularizar
                Return False


            Catch ex As Exception
                ' A failure is passed on to the caller.
                Throw
            End Try

            Return False

        End Function

        ''' <summary>
        ''' Finds sales documents whose total differs from the sum of the schedule lines that point
        ''' at them for AnoLetivo. Each such document is returned together with its lines.
        ''' </summary>
        Public Function GetTotalDocumentosValorErradoLinhasAgenda(AnoLetivo As Integer) As List(Of DocumentoLinhaAgenda)

            Dim Lst As New List(Of DocumentoLinhaAgenda)

            Try
                Dim DBASEAgendaService As New AgendaService()
                Dim LstAgendas = DBASEAgendaService.GetAgendasAnoLetivo(AnoLetivo)
                Dim LstIdsAgendas = LstAgendas.Select(Function(x) x.ID).ToList
                ' Lines without an IDdoc are removed next, since only lines tied to a document can
                ' be compared with one.
                Dim LstLinhasAgendas = DBASEAgendaService.GetLinhasAgendas(LstIdsAgendas)

                'Vamos remover nao voidadas
                LstLinhasAgendas.RemoveAll(Function(x) String.IsNullOrEmpty(x.IDdoc))

                'Vamos buscar a Ids dos documentos de venda associados as Agendas
                Dim LstIdsDocumentosVenda = LstLinhasAgendas.Select(Function(x) x.IDdoc).Distinct.ToList

                Dim DBASEDocumentosService As New DocumentosVendaService()
                Dim LstDocumentos As List(Of DocumentoDeVenda) = DBASEDocumentosService.GetDocumentosIds(LstIdsDocumentosVenda)

                For Each Doc In LstDocumentos

                    ' ExternalIDdoc and the lines' IDdoc are compared in upper case, so ids that
                    ' differ only in letter case still match.
                    Dim IdDoc = Doc.ExternalIDdoc.ToUpper

                    Dim LstLinhaDaAgenda = LstLinhasAgendas.FindAll(Function(x) x.IDdoc.ToUpper = IdDoc)

                    ' A document with no matching line is skipped rather than reported.
                    If LstLinhaDaAgenda.Count = 0 Then Continue For
                    ' Both sides are rounded to 2 decimals before comparing. Lines of 50.00 and
                    ' 25.00 total 75.00, so a document of 80.00 is reported and one of 75.00 is
                    ' not.
                    Dim ValorTotalLinhasAgendas = Utils.Arredonda(LstLinhaDaAgenda.Sum(Function(x) x.Valor), 2)
                    Dim ValorDocumento = Utils.Arredonda(Doc.ValorTotal, 2)

                    If ValorTotalLinhasAgendas <> ValorDocumento Then
                        Lst.Add(New DocumentoLinhaAgenda(Doc, LstLinhaDaAgenda))
                    End If

                Next


            Catch
                ' Rethrows unchanged, so a failure anywhere in the lookup reaches the caller and
                ' no partial list is returned.
                Throw
            End Try

            ' If an exception occurs, it is passed on to the caller.
            Return Lst

        End Function

    End Class


End Namespace
