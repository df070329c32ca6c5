' Keeps local articles in step with an external product catalogue, and builds payment-schedule
' (agenda) lines for students from two sources: meals reported by the SIGEservice endpoint and
' requisition documents. Each source is handled in two steps. A Get/Processa method first builds a
' preview dictionary keyed by student id, with no writes to agendas. A Save method then applies
' those lines through AgendaService and logs the run. GetAvisosDeFaturacao reads lines already due
' for invoicing and groups them by financial responsible. The instance fields hold a connection
' identifier and an access-settings record loaded at construction; the product sync and both Save
' methods share them.
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.Services
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Produtos
Imports Faturacao.ExternalServices.WebServiceFaturacao.Familias
Imports Faturacao.API.V2
Imports Faturacao.Logs
Imports TaskBarEx

Public Class ProdutosService
    ''' <summary>
    ''' Read once per instance. The API objects below are built from this value, and
    ''' SaveRefeicoes/SaveRequisicoes pass it to AplicarLinhaAgenda.
    ''' </summary>
    Private CnnIdent As String = ApplicationHelper.GetCnnStrIdent()
    Private ApiAcesso As New Faturacao.API.V1.AcessoAoServico(CnnIdent)
    ''' <summary>
    ''' Field initialisers run in declaration order, so ApiAcesso already exists when the access
    ''' record with id 1 is loaded here. Creating a ProdutosService therefore already reads storage.
    ''' The two Get/Processa methods load their own fresh copy instead of using this field.
    ''' </summary>
    Private Acesso As AcessoServico = ApiAcesso.Get(1)
    Private ApiProdutosExternos As New Faturacao.API.V1.ArtigosExternosServicos(CnnIdent)
    Private ApiProdutos As New Faturacao.API.V1.ArtigosServicos(CnnIdent)
    ''' <summary>
    ''' Handed to GetLstProdutos in SyncProdutosExternos and keeps whatever message that call leaves
    ''' in it.
    ''' </summary>
    Private Msg As String = ""
    ''' <summary>
    ''' Prefixed to the user name to form the author passed to AplicarLinhaAgenda in SaveRefeicoes,
    ''' e.g. "IMP_REFEICOES_CONS_" followed by the user name.
    ''' </summary>
    Public Const LOG_SIGE As String = "IMP_REFEICOES_CONS"
    Public Const LOG_REQUISICOES As String = "IMP_REQUISICOES"


    Public Sub New()

    End Sub
    ''' <summary>
    ''' Returns the external catalogue with EmUso set to True where a local article has the same
    ''' Referencia (case-sensitive). The result is an empty list when the remote call returns
    ''' Nothing.
    ''' </summary>
    Public Function SyncProdutosExternos() As List(Of ArtigoExterno)
        Dim Lst As New List(Of ArtigoExterno)

        Dim Ligacao As New WsFaturacaoProdutos(Acesso)
        Dim lstProdutosExternos As List(Of ArtigoExterno) = Ligacao.GetLstProdutos(Msg)
        Dim lstProdutos As List(Of Artigos) = ApiProdutos.Get(False)
        Dim dc As New Dictionary(Of String, Artigos)
        For Each Art As Artigos In lstProdutos
            ' When several local articles share a reference, the first one wins; the later ones
            ' are ignored.
            If Not dc.ContainsKey(Art.Referencia) Then
                dc.Add(Art.Referencia, Art)
            End If
        Next
        If lstProdutosExternos IsNot Nothing Then
            For Each ArtExt As ArtigoExterno In lstProdutosExternos
                ' Reset first so the flag reflects only the current local catalogue, not a value
                ' carried on the external object.
                ArtExt.EmUso = False
                If dc.ContainsKey(ArtExt.Referencia) Then
                    ArtExt.EmUso = True
                End If
                Lst.Add(ArtExt)
            Next
        End If
        Return Lst
    End Function
    ''' <summary>
    ''' Grava os produtos para uso. Verifica inicialmente se existem produtos com o cod. IVA, então atualiza o seu valor com IVA do produto
    ''' O produto não existe é criado. 
    ''' </summary>
    ''' <param name="lstArtigos"></param>
    ''' <param name="NIFEscola"></param>
    Public Sub GravarArtigosParaUso(ByVal lstArtigos As List(Of ArtigoExterno), ByVal NIFEscola As String)

        ' Local articles indexed by reference. Empty references are skipped and the first article
        ' wins on duplicates, so an update always targets that first article.
        Dim lstProdutos As List(Of Artigos) = ApiProdutos.Get(False)
        Dim dcArtigos As New Dictionary(Of String, Artigos)
        For Each Art As Artigos In lstProdutos
            If String.IsNullOrEmpty(Art.Referencia) Then Continue For

            If Not dcArtigos.ContainsKey(Art.Referencia) Then
                dcArtigos.Add(Art.Referencia, Art)
            End If
        Next

        'Obtém os códigos de IVA para verificar se o produto está a null
        Dim ServicoIva As New Faturacao.Services.IvaService
        ' Tax codes indexed by code. The indexer is used, so on duplicate codes the last entry
        ' wins.
        Dim lstCodIva As List(Of CodigosIVA) = ServicoIva.GetListaTaxaIva(ApplicationHelper.GetCnnStrIdent)
        Dim dcCodIva As New Dictionary(Of String, CodigosIVA)
        For Each CIva As CodigosIVA In lstCodIva
            If String.IsNullOrEmpty(CIva.CodIva) Then Continue For
            dcCodIva(CIva.CodIva) = CIva
        Next

        ' Remote families. If the call returns Nothing, dcFamiliasExternas stays empty and no
        ' family is created below.
        Dim LigacaoFamiliasExternas As New WsFamiliasService(Acesso)
        Dim msg As String = ""
        Dim lstFamiliasExternas As List(Of Familias) = LigacaoFamiliasExternas.GetFamilias(msg)
        Dim dcFamiliasExternas As New Dictionary(Of String, Familias)
        Dim hsFamiliasInseridas As New HashSet(Of String)
        Dim ApiFamilias As New APIFamilias(ApplicationHelper.GetCnnStrIdent)
        Dim hsArtigosInseridos As New HashSet(Of String)

        If lstFamiliasExternas IsNot Nothing Then
            For Each FamExt As Familias In lstFamiliasExternas
                If String.IsNullOrEmpty(FamExt.Familia) Then Continue For
                dcFamiliasExternas(FamExt.Familia) = FamExt
            Next

            'obtem as famílias já existentes, só importa as que nao existem
            Dim lstFamiliasInseridas As List(Of Familias) = ApiFamilias.GetFamilias()
            'obtém o dicionário das famílias criadas
            For Each FamExt As Familias In lstFamiliasInseridas
                If String.IsNullOrEmpty(FamExt.Familia) Then Continue For
                hsFamiliasInseridas.Add(FamExt.Familia)
            Next


        End If

        'Verifica os produtos a inserir
        For Each Art As ArtigoExterno In lstArtigos
            ' Nothing is normalised to "" so the dictionary lookups on CodIva and Familia below
            ' never receive Nothing.
            If Art.CodIva Is Nothing Then Art.CodIva = ""
            If Art.Familia Is Nothing Then Art.Familia = ""

            If String.IsNullOrEmpty(Art.Referencia) Then Continue For

            ' A reference repeated in the input is processed only once. The first occurrence wins
            ' and later ones change nothing.
            If hsArtigosInseridos.Contains(Art.Referencia) Then Continue For


            If dcFamiliasExternas.ContainsKey(Art.Familia) Then
                Dim FamExt As Familias = dcFamiliasExternas(Art.Familia)
                'verifica se existe e se não existe grava
                If Not hsFamiliasInseridas.Contains(Art.Familia) Then
                    ApiFamilias.SaveFamilia(FamExt)
                    'adiciona a lista de familias existentes
                    hsFamiliasInseridas.Add(Art.Familia)
                End If
            End If

            Dim Preco As Double = Art.Preco
            ' When the code is not in the local tax table, TaxaIva keeps the value that came on
            ' the external item.
            If dcCodIva.ContainsKey(Art.CodIva) Then
                Art.TaxaIva = dcCodIva(Art.CodIva).Taxa
            End If
            'os preços são importados sem iva, aplica percentagem IVA
            If Art.TaxaIva > 0 Then
                ' Worked example: TaxaIva 23 gives PercIva 0.23, IvaPercAplicar 1.23, and Preco
                ' 10.00 becomes 12.30. The multiplier is rounded to 2 decimals before use. A
                ' TaxaIva of 0 or less leaves the imported price untouched.
                Dim PercIva As Double = Utils.Arredonda(Art.TaxaIva / 100, 4)
                Dim IvaPercAplicar As Double = Utils.Arredonda(1 + PercIva, 2)
                Preco = Utils.Arredonda(Preco * IvaPercAplicar, 2)
            End If

            ' An existing article is updated field by field. Fields not assigned here keep their
            ' stored values.
            If dcArtigos.ContainsKey(Art.Referencia) Then
                Dim ArtigoGravar As Artigos = dcArtigos(Art.Referencia)
                'atualiza
                ArtigoGravar.Preco = Preco
                ArtigoGravar.Anulado = Art.Anulado

                'preenche o iva com a taxa
                If IsNumeric(Art.IvaTexto) Then
                    ArtigoGravar.Iva = CInt(Art.IvaTexto)
                    ArtigoGravar.IvaTexto = Art.IvaTexto
                End If

                ArtigoGravar.TaxaIva = Art.TaxaIva
                ArtigoGravar.CodIva = Art.CodIva
                ' A Nothing financing profile on the external item never clears the one already
                ' stored.
                If Art.IdPerfilFinanc IsNot Nothing Then
                    ArtigoGravar.IdPerfilFinanc = Art.IdPerfilFinanc
                End If
                ArtigoGravar.Descricao = Art.Descricao

                ApiProdutos.Save(ArtigoGravar)
                hsArtigosInseridos.Add(Art.Referencia)
            Else

                'cria
                Dim NovoArtigo As Artigos = Artigos.Clone(Art)
                NovoArtigo.Preco = Preco
                ApiProdutos.Save(NovoArtigo)
                hsArtigosInseridos.Add(Art.Referencia)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Empties the table of external articles.
    ''' </summary>
    Public Sub ApagarProdutosExternos()
        ApiProdutosExternos.ClearTable()
    End Sub

    ''' <summary>
    ''' Empties the local articles table. After that, GravarArtigosParaUso would create every
    ''' article anew.
    ''' </summary>
    Public Sub ApagarProdutos()
        ApiProdutos.ClearTable()
    End Sub

#Region "SYNC Refeições consumidas SIGE"
    ''' <summary>
    ''' Lista dos meses que serão importados do sige. comum para exportação e conferencia
    ''' </summary>
    ''' <param name="lstMeses"></param>
    ''' <param name="anoLetivo"></param>
    ''' <param name="dcIdAlunos"></param>
    ''' <param name="ano"></param>
    ''' <param name="p"></param>
    ''' <returns></returns>
    Public Function GetRefeicoesConsumidasSIGE_Agendas(ByVal lstMeses As List(Of Integer), ByVal anoLetivo As Integer,
                                                 ByVal dcIdAlunos As Dictionary(Of Integer, DadosAluno),
                                                       ByVal ano As Integer,
                                                       ByVal p As PeriodoDatas) As APIResponse(Of Dictionary(Of Integer, List(Of AgendaAlunoLinha)))
        ' Builds, per student id, the agenda lines for meals reported by the remote meal service
        ' over the requested months or date period, plus penalty lines where configured. Nothing
        ' is saved here; SaveRefeicoes applies the result.
        Dim dcIdAgendaAlunoLinhas As New Dictionary(Of Integer, List(Of AgendaAlunoLinha))
        ' The response starts as a failure (BadRequest) carrying the empty dictionary. Every early
        ' return below keeps that state, changing only Message.
        Dim Msg As New APIResponse(Of Dictionary(Of Integer, List(Of AgendaAlunoLinha)))(dcIdAgendaAlunoLinhas,
                                                                                  False, "", "", Net.HttpStatusCode.BadRequest)
        If dcIdAlunos.Count = 0 Then
            Msg.Message = "Não foram encontrados alunos"
            Return Msg
        End If

        ' Students re-indexed by process number, which is the key the remote rows carry. On
        ' duplicates, the last student wins.
        Dim dcProcessos As New Dictionary(Of Long, DadosAluno)
        For Each Key As Integer In dcIdAlunos.Keys
            Dim al As DadosAluno = dcIdAlunos(Key)
            dcProcessos(al.NumProcesso) = al
        Next

        ' Fresh access settings are loaded here rather than using the instance field, so the
        ' current grouping mode and URL are used.
        Dim CnnIdent As String = ApplicationHelper.GetCnnStrIdent()
        Dim ApiAcesso As New Faturacao.API.V1.AcessoAoServico(CnnIdent)
        Dim Acesso As AcessoServico = ApiAcesso.Get(1)
        Dim AgrupamentoSIGE As AgrupamentoRefeicoesSIGE = Acesso.AgrupamentoRefeicoesSIGE

        'i)	Configuração de refeição => tipo de refeição * ciclo + alimentos associados
        Dim ConfProduto As New Faturacao.DBASE.Services.ConfProdutoCicloService
        ' Configuration keyed by the combination of school level and meal group, built for the
        ' configured grouping mode. Without any entry, no line could be priced, so the method
        ' stops.
        Dim dcConfProduto As Dictionary(Of String, DBASE.Models.ConfProdutoCiclo) = ConfProduto.GetDcIdNivelTipoRefeicaoProduto(AgrupamentoSIGE)

        If dcConfProduto.Count = 0 Then
            Msg.Message = "Não foram encontradas configurações de produtos por ciclo e " + AgrupamentosRefeicoesSIGE.GetDescricao(AgrupamentoSIGE)
            Return Msg
        End If

        If String.IsNullOrEmpty(Acesso.SIGE3Url) Then
            Msg.Message = "O Endereço do Sige não é válido ou não está definido"
            Return Msg
        End If
        Dim ServSIGE As New SIGEservice(Acesso.SIGE3Url)

        'obtem como objeto o serviço que calcula as refeições efetivamente consumidas
        Dim ServiceAgenda As New DBASE.Services.Agendas.AgendaService
        Dim ApiArtigos As New Faturacao.API.V1.ArtigosServicos(CnnIdent)
        Dim dcArtigos As Dictionary(Of Integer, Artigos) = ApiArtigos.GetDcArtigos(False)
        Dim dcNivelEnsino As Dictionary(Of Integer, String) = GetDcNivelEnsino()

        ' Each tuple is (month, first day, last day) and becomes one remote query.
        Dim lstPeriodos As New List(Of Tuple(Of Integer, Integer, Integer)) 'Mês, dia inicio, dia fim. Exemplo: Outubro, 1,31

        If p IsNot Nothing Then
            ' Start and end in the same month give a single period, e.g. days 5 to 20.
            If p.DataInicio.Month = p.DataFim.Month Then
                lstPeriodos.Add(Tuple.Create(p.DataInicio.Month, p.DataInicio.Day, p.DataFim.Day))
            Else
                'Cria o agrupamento mensal preenchendo com o máximo de todos os meses que não sejam o primeiro ou último.
                Dim mesPrimeiro As New Date(p.DataInicio.Year, p.DataInicio.Month, 1)
                Dim mesUltimo As New Date(p.DataFim.Year, p.DataFim.Month, 1)
                Dim mesCursor As Date = mesPrimeiro
                Do While mesCursor <= mesUltimo
                    Dim Mes As Integer = mesCursor.Month
                    ' Days in the month are computed for the year ano shifted by however many
                    ' years the cursor has moved past the start year.
                    Dim anoMes As Integer = ano + (mesCursor.Year - p.DataInicio.Year)
                    Dim DiasNoMes As Integer = DateTime.DaysInMonth(anoMes, Mes)
                    Dim dataMes As New Date(anoMes, Mes, DiasNoMes)
                    If mesCursor = mesUltimo Then
                        lstPeriodos.Add(Tuple.Create(Mes, 1, p.DataFim.Day))
                    ElseIf mesCursor = mesPrimeiro Then
                        lstPeriodos.Add(Tuple.Create(Mes, p.DataInicio.Day, DiasNoMes))
                    Else
                        lstPeriodos.Add(Tuple.Create(Mes, 1, DiasNoMes))
                    End If
                    mesCursor = mesCursor.AddMonths(1)
                Loop
            End If
        Else
            ' With no period, each listed month is taken whole in year ano.
            For Each m As Integer In lstMeses
                Dim DiasNoMes As Integer = DateTime.DaysInMonth(ano, m)
                lstPeriodos.Add(Tuple.Create(m, 1, DiasNoMes))
            Next
        End If

        For Each itemPeriodo In lstPeriodos
            Dim MesConsultarAPI As Integer = itemPeriodo.Item1
            Dim diaInicio As Integer = itemPeriodo.Item2
            Dim diaFim As Integer = itemPeriodo.Item3

            ' One remote call per period.
            Dim MsgRefeicoesSIGE As APIResponse(Of List(Of RefeicoesConsumidas)) = ServSIGE.GetRefeicoesSIGE(ano, MesConsultarAPI, diaInicio, diaFim, Acesso)

            ' Status fields are copied from every period, so the final response reflects the last
            ' period queried or the one that failed.
            Msg.Success = MsgRefeicoesSIGE.Success
            Msg.StatusCode = MsgRefeicoesSIGE.StatusCode
            Msg.Message = MsgRefeicoesSIGE.Message
            Msg.Details = MsgRefeicoesSIGE.Details

            ' A failed period stops processing, and the remaining periods are not queried.
            If Not MsgRefeicoesSIGE.Success Then
                Return Msg
            End If

            If MsgRefeicoesSIGE.Dados Is Nothing Then
                Return Msg
            Else
                'filtra as refeições que se pretende sincronizar
                'Para garantir consistencia, filtra os alunos atraves do SIGE (aluno presente no sige)
                MsgRefeicoesSIGE.Dados = MsgRefeicoesSIGE.Dados.FindAll(Function(x) dcProcessos.ContainsKey(x.processo))

                'Para cada refeição do sige cria uma linha no agendamento

                Dim idResponsavelDefault As Integer = 0
                ' Passed to CriaLinhaRefeicoes as the quantity, so every meal and penalty line has
                ' quantity 1.
                Dim Doc As Integer = 1
                ' Lines are dated in the month after the queried one. Month 12 wraps to 1 and
                ' increments ano. Example: queried month 10 gives Inicio on day 1 and fim on day
                ' 30 of month 11.
                Dim m As Integer = MesConsultarAPI + 1
                If m > 12 Then
                    m = 1
                    ano = ano + 1
                End If
                Dim Inicio As New DateTime(ano, m, 1)

                Dim fim As New DateTime(Inicio.Year, Inicio.Month, DateTime.DaysInMonth(Inicio.Year, Inicio.Month))

                Dim dcProdutosAplicar As New Dictionary(Of String, List(Of RefeicoesConsumidas))

                For Each Aluno As RefeicoesConsumidas In MsgRefeicoesSIGE.Dados
                    ' Rows are grouped per student and meal group. Process 1234 with group id X
                    ' gives the key "1234_X", so each group yields at most one meal line.
                    Dim nomeArtigo As String = Aluno.GetIdAgrupamento(AgrupamentoSIGE)
                    Dim KeyGroup As String = Aluno.processo & ("_") & nomeArtigo

                    If Not dcProdutosAplicar.ContainsKey(KeyGroup) Then
                        dcProdutosAplicar.Add(KeyGroup, New List(Of RefeicoesConsumidas))
                    End If

                    dcProdutosAplicar.Item(KeyGroup).Add(Aluno)
                Next

                'Por cada agrupamento mensal cria uma linha de produto
                Dim NomeMes As String = Utils.NomeDoMes(MesConsultarAPI).ToLower

                For Each keyDC_processoIdAgrupamento As String In dcProdutosAplicar.Keys

                    Dim lstRefeicoesAgrupadas As List(Of RefeicoesConsumidas) = dcProdutosAplicar(keyDC_processoIdAgrupamento)
                    'Obtém o total de refeições consumidas. Caso não tenha consumo é ignorado. Ou é criado uma linha com 0. Depende das regras do cliente
                    If lstRefeicoesAgrupadas.Count = 0 Then Continue For

                    Dim TotalRefeicoes As Integer = 0
                    ' The setting chooses whether the count uses booked meals (Marcadas) or
                    ' consumed meals (consumidas). The same choice is applied to the penalty
                    ' count.
                    If Acesso.SincRefeiMarcadasSIGE Then
                        TotalRefeicoes = lstRefeicoesAgrupadas.Sum(Function(x) x.Marcadas)
                    Else
                        TotalRefeicoes = lstRefeicoesAgrupadas.Sum(Function(x) x.consumidas)
                    End If

                    ' Groups totalling zero are skipped, so no zero-value lines are produced.
                    If TotalRefeicoes = 0 Then Continue For

                    ' Rows flagged for penalty are kept apart to price the separate penalty line
                    ' further down.
                    Dim lstRefeicoesComMulta As List(Of RefeicoesConsumidas) = lstRefeicoesAgrupadas.FindAll(Function(x) x.ComMulta)
                    'Obtém o tipo de produto que deve lançar. 
                    'Obtém o id do produto no Inovar, é necessário mapear 

                    'tipo refeição e nivel de ensino
                    Dim AgrupamentoRefeicao As RefeicoesConsumidas = lstRefeicoesAgrupadas.First

                    'calcula nivel de ensino
                    If Not dcProcessos.ContainsKey(AgrupamentoRefeicao.processo) Then
                        Continue For
                    End If
                    Dim al As DadosAluno = dcProcessos(AgrupamentoRefeicao.processo)

                    ' School years not listed in GetIdNivelEnsinoAno give 0, and that group is
                    ' skipped.
                    Dim idNivelEnsino As Integer = GetIdNivelEnsinoAno(al.AnoEscolar)
                    If idNivelEnsino = 0 Then Continue For
                    ' Key combining level and meal group. It must match a key of dcConfProduto for
                    ' the group to be billed.
                    Dim CodNivelEnsino As String = DBASE.Models.ConfProdutoCiclo.GetKeyCicloTipoRefeicao(idNivelEnsino, AgrupamentoRefeicao.GetIdAgrupamento(AgrupamentoSIGE))

                    'verifica se existe mapeamento
                    If Not dcConfProduto.ContainsKey(CodNivelEnsino) Then
                        'do nothing. ignora refeição
                        Continue For
                    End If
                    Dim ConfCicloRef As DBASE.Models.ConfProdutoCiclo = dcConfProduto.Item(CodNivelEnsino)

                    'Obtém o artigo associado ao mapeamento
                    If Not dcArtigos.ContainsKey(ConfCicloRef.IdProduto) Then
                        'do nothing. ignora refeição
                        Continue For
                    End If
                    ' Article chosen by the configuration's product id, looked up in articles
                    ' keyed by id.
                    Dim ArtigoAplicar As Artigos = dcArtigos(ConfCicloRef.IdProduto)

                    'obtém o nivel ensino seudo-diminutivo de acordo com o que as demais companhias associam aos seus produtos

                    If Not dcNivelEnsino.ContainsKey(idNivelEnsino) Then Continue For
                    Dim NivelEnsino As String = dcNivelEnsino.Item(idNivelEnsino)
                    ' The level name is dropped (becoming a single space) when the article
                    ' description already contains it, compared case-insensitively. Otherwise it
                    ' is wrapped as " - name - ". Example: "Almoço" with "1º Ciclo" and 20 meals
                    ' gives "Almoço - 1º Ciclo - " + month name + " (20 dias)".
                    If ArtigoAplicar.Descricao.ToUpper.Contains(NivelEnsino.ToUpper) Then
                        NivelEnsino = " "
                    End If
                    If Not String.IsNullOrWhiteSpace(NivelEnsino) Then
                        NivelEnsino = " - " + NivelEnsino + " - "
                    End If
                    'Define a descrição a aplicar
                    Dim DescricaoProdutoAplicar As String = ArtigoAplicar.Descricao + NivelEnsino + NomeMes + " (" & TotalRefeicoes & " dias)"
                    'Define o valor 
                    Dim ValorDerefeicoes As Double = Utils.Arredonda(TotalRefeicoes * ArtigoAplicar.Preco, 2)
                    If ValorDerefeicoes > ConfCicloRef.ValorMaximo Then
                        ValorDerefeicoes = ConfCicloRef.ValorMaximo
                    End If

                    'Obter Agenda do aluno
                    Dim AgendaAplicarRefeicoes As DBASE.Models.Agenda.Agenda = Nothing
                    ' The agenda is fetched once per student and reused through the first stored
                    ' line. If no agenda exists, no list is created, so a later group for the same
                    ' student queries again.
                    If Not dcIdAgendaAlunoLinhas.ContainsKey(al.IdAluno) Then
                        AgendaAplicarRefeicoes = ServiceAgenda.GetAgenda(al.IdAluno, anoLetivo)
                        If AgendaAplicarRefeicoes Is Nothing Then Continue For 'ignora
                        dcIdAgendaAlunoLinhas.Add(al.IdAluno, New List(Of AgendaAlunoLinha))
                    Else
                        'todas as linhas tem associado a mesma agenda
                        AgendaAplicarRefeicoes = dcIdAgendaAlunoLinhas(al.IdAluno).First.Ag
                    End If

                    'Nao encontrou agenda
                    If AgendaAplicarRefeicoes Is Nothing Then
                        Continue For
                    End If

                    ' Inicio (day 1 of the billing month) goes in as the expected billing date and
                    ' fim (its last day) as the applicable date.
                    Dim Linha As AgendaAlunoLinha = CriaLinhaRefeicoes(AgendaAplicarRefeicoes, ValorDerefeicoes, DescricaoProdutoAplicar, ArtigoAplicar, al, False, idResponsavelDefault, fim, Inicio, Doc)
                    dcIdAgendaAlunoLinhas(al.IdAluno).Add(Linha)

                    'verifica se excedeu o número de refeições, caso aplicável e se a configuração tem multa associada
                    If lstRefeicoesComMulta.Count > 0 AndAlso ConfCicloRef.ComMulta Then
                        'Obtém o valor da multa
                        'Obtém o artigo da multa

                        Dim inicioMulta As Date = Inicio.AddDays(1)
                        Dim fimMulta As New Date(fim.Year, fim.Month, fim.Day)
                        If inicioMulta > fimMulta Then
                            fimMulta = inicioMulta
                        End If

                        Dim TotalRefeicoesComMulta As Integer = 0
                        If Acesso.SincRefeiMarcadasSIGE Then
                            TotalRefeicoesComMulta = lstRefeicoesComMulta.Sum(Function(x) x.Marcadas)
                        Else
                            TotalRefeicoesComMulta = lstRefeicoesComMulta.Sum(Function(x) x.consumidas)
                        End If
                        ' Penalty value is the configured amount per day times the flagged count,
                        ' e.g. 2.50 × 3 = 7.50. The ValorMaximo cap is not applied to it.
                        Dim valorMulta As Double = Utils.Arredonda(ConfCicloRef.ValorMulta * TotalRefeicoesComMulta, 2)
                        Dim DescricaoMulta As String = ArtigoAplicar.Descricao + NivelEnsino + NomeMes + " (multa " & TotalRefeicoesComMulta & " dias)"

                        Dim LinhaMulta As AgendaAlunoLinha = CriaLinhaRefeicoes(AgendaAplicarRefeicoes, valorMulta, DescricaoMulta, ArtigoAplicar, al, True, idResponsavelDefault, fimMulta, inicioMulta, Doc)
                        dcIdAgendaAlunoLinhas(al.IdAluno).Add(LinhaMulta)

                    End If

                Next

            End If
        Next

        Msg.Dados = dcIdAgendaAlunoLinhas

        Return Msg
    End Function

    ''' <summary>
    ''' Wraps one new agenda line (id 0) with the student's process number, name, year and class.
    ''' The same valor fills the three amount positions of LinhaAgenda, and each call gets a new
    ''' Guid string.
    ''' </summary>
    Private Function CriaLinhaRefeicoes(ByVal ag As DBASE.Models.Agenda.Agenda,
                                        ByVal valor As Double,
                                        ByVal descricao As String,
                                        ByVal produto As Artigos,
                                        ByVal al As DadosAluno,
                                        ByVal comMulta As Boolean,
                                        ByVal idResponsavel As Integer,
                                        ByVal dataAplicavel As Date,
                                        ByVal DataFaturacaoEsperada As Date,
                                        ByVal quantidade As Double) As AgendaAlunoLinha

        'cria linha da agenda
        Dim itemLinha As DBASE.Models.Agenda.LinhaAgenda = New DBASE.Models.Agenda.LinhaAgenda(0, ag.ID, 0, produto.Id,
                                                           produto.Descricao,
                                                           descricao,
                                                           produto.Referencia, produto.Iva,
                                                           DataFaturacaoEsperada, valor,
                                                           idResponsavel, dataAplicavel, 0, "",
                                                           valor, quantidade, False,
                                                           0, "", New Date(1900, 1, 1), False, "", "",
                                                           0, False, "", "", "", Guid.NewGuid.ToString(), "", "", valor, False)
        Dim DadosLinha As New AgendaAlunoLinha(al.NumProcesso, al.Nome, al.AnoEscolar, al.Turma, ag, itemLinha, comMulta, Nothing, "")
        Return DadosLinha
    End Function
    ''' <summary>
    ''' Função global para sincronizar refeições consumidas
    ''' </summary>
    ''' <param name="LstDados"></param>
    ''' <param name="Utilizador"></param>
    ''' <returns></returns>
    Public Function SaveRefeicoes(ByVal LstDados As List(Of AgendaAlunoLinha), ByVal Utilizador As String, ByVal FromMenu As String, ByVal IdUt As String) As List(Of String)

        ' Applies each line to its agenda with the author LOG_SIGE_user. A failing line adds a
        ' message to the returned list and the loop carries on. One log entry is written when the
        ' list is not empty, using the school year of the first line's agenda, and TotalProdutos
        ' equals the line count.
        Dim Servicos As New DBASE.Services.Agendas.AgendaService
        Dim Msg As New List(Of String)
        For Each Dados As AgendaAlunoLinha In LstDados
            Dim ag As DBASE.Models.Agenda.Agenda = Dados.Ag
            Dim linha As DBASE.Models.Agenda.LinhaAgenda = Dados.Linha
            Try
                Servicos.AplicarLinhaAgenda(ag, linha, CnnIdent, LOG_SIGE + "_" + Utilizador, False, Nothing, Acesso)
            Catch ex As Exception
                Msg.Add("Erro ao aplicar produto na agenda do aluno " + Dados.NomeAluno + ", Processo: " & Dados.Processo & ", produto: " + linha.Descricao + ", Erro: " + ex.Message)
            End Try

        Next

        If LstDados.Count > 0 Then
            Dim AgendaInicial = LstDados.First

            Dim Ano As String = Utils.GetAnoLetivoTexto(AgendaInicial.Ag.AnoLetivo)
            Dim TotalProdutos As Integer = LstDados.Count

            Dim Log As New LogsService
            Log.GravaLogSincRefeicoesConsumidas(IdUt, FromMenu, "Sincronização de refeições consumidas SIGE em " & Ano & ", nº de agendas: " & LstDados.Count & ", Total produtos: " & TotalProdutos, Utilizador)

        End If
        Return Msg
    End Function

    ''' <summary>
    ''' Ids 1 to 5 are the same ones GetIdNivelEnsinoAno returns. The names appear in meal line
    ''' descriptions.
    ''' </summary>
    Public Function GetDcNivelEnsino() As Dictionary(Of Integer, String)

        Dim dcRet As New Dictionary(Of Integer, String)
        dcRet.Add(1, "Pré-Escolar")
        dcRet.Add(2, "1º Ciclo")
        dcRet.Add(3, "2º Ciclo")
        dcRet.Add(4, "3º Ciclo")
        dcRet.Add(5, "Secundário")

        Return dcRet
    End Function
    ''' <summary>
    ''' Exact string match: "P3" gives 1 and "7" gives 4. Values such as "07" or "13" fall through
    ''' and give 0, which the meal sync treats as unknown.
    ''' </summary>
    Public Function GetIdNivelEnsinoAno(ByVal AnoEscolar As String) As Integer

        Dim idNivelEnsino As Integer = 0
        'classifica anoEscolar/turma em ciclos de ensino (nível ensino)
        Select Case AnoEscolar
            Case "P3", "P4", "P5", "P6"
                idNivelEnsino = 1 'Pré-escolar
            Case "1", "2", "3", "4"
                idNivelEnsino = 2 '1º ciclo
            Case "5", "6"
                idNivelEnsino = 3 '2º ciclo
            Case "7", "8", "9"
                idNivelEnsino = 4 '3º ciclo
            Case "10", "11", "12"
                idNivelEnsino = 5 'Secundário|profissionalizante
        End Select
        Return idNivelEnsino
    End Function
#End Region

#Region "Importação de Requisições"
    ''' <summary>
    ''' Returns, per student, the agenda lines due for invoicing in the range. They are split into
    ''' one group per distinct responsible id above zero plus one group for lines with id 0.
    ''' Example: responsibles 5, 5, 8, 0 give three groups. Students missing from dcIdsAlunos are
    ''' left out.
    ''' </summary>
    Public Function GetAvisosDeFaturacao(ByVal dcIdsAlunos As Dictionary(Of Integer, DadosAlunoSimplifcado), ByVal inicio As Date, ByVal fim As Date, ByVal idsLinhasFiltrar As HashSet(Of Integer)) As Dictionary(Of Integer, List(Of AlunoLinhasAgenda))
        Dim BDAgenda As New DBASE.Services.Agendas.AgendaService
        Dim lstIdsAlunos As List(Of Integer) = dcIdsAlunos.Keys.ToList

        Dim dcAvisos As Dictionary(Of Integer, List(Of DBASE.Models.Agenda.LinhaAgenda)) = BDAgenda.GetDicIdAlunoLinhasAgendasParaFaturar(lstIdsAlunos, inicio, fim, idsLinhasFiltrar)
        ' No due lines means an empty result, without loading responsibles.
        If dcAvisos.Count = 0 Then Return New Dictionary(Of Integer, List(Of AlunoLinhasAgenda))
        'obtem para cada responsável financeiro
        Dim ServiceResponsavel As New Faturacao.API.V1.ResponsaveisFinanceiros(ApplicationHelper.GetCnnStrIdent)
        Dim lstResponsaveis As List(Of Responsavel) = ServiceResponsavel.GetResponsaveisAlunos(lstIdsAlunos)
        Dim dcResponsaveis As New Dictionary(Of Integer, Responsavel)
        For Each Resp As Responsavel In lstResponsaveis
            ' Responsibles indexed by Id, and the last one wins on duplicates.
            dcResponsaveis(Resp.Id) = Resp
        Next
        Dim dcIdAlunoLinhasAgrupavel As New Dictionary(Of Integer, List(Of AlunoLinhasAgenda))
        For Each idAluno As Integer In dcAvisos.Keys
            If Not dcIdsAlunos.ContainsKey(idAluno) Then Continue For
            Dim DadosAluno As DadosAlunoSimplifcado = dcIdsAlunos(idAluno)
            Dim lstLinhas As List(Of DBASE.Models.Agenda.LinhaAgenda) = dcAvisos(idAluno)

            If lstLinhas.Count > 0 Then

                'obtém para cada responsável financeiro
                Dim lstLinhasAlunoResponsaveis As List(Of DBASE.Models.Agenda.LinhaAgenda) = lstLinhas.FindAll(Function(x) x.IdResponsavel > 0)
                Dim lstIdResponsaveis1 As IEnumerable(Of Integer) = lstLinhasAlunoResponsaveis.Select(Function(x) x.IdResponsavel).Distinct()

                For Each idResponsavelFinanceiro As Integer In lstIdResponsaveis1
                    Dim lstLinhasResponsavel As List(Of DBASE.Models.Agenda.LinhaAgenda) = lstLinhas.FindAll(Function(x) x.IdResponsavel = idResponsavelFinanceiro)
                    'obtem os encarregados de educação ativos
                    Dim Email As String = DadosAluno.Email
                    Dim NomeResponsavel As String = ""
                    If idResponsavelFinanceiro > 0 Then
                        If dcResponsaveis.ContainsKey(idResponsavelFinanceiro) Then
                            Dim Resp As Responsavel = dcResponsaveis(idResponsavelFinanceiro)
                            If Not String.IsNullOrEmpty(Resp.Email) Then
                                Email = Resp.Email
                            End If
                            NomeResponsavel = Resp.NomeResponsavel
                        End If

                    End If
                    If Not dcIdAlunoLinhasAgrupavel.ContainsKey(idAluno) Then dcIdAlunoLinhasAgrupavel.Add(idAluno, New List(Of AlunoLinhasAgenda))
                    dcIdAlunoLinhasAgrupavel(idAluno).Add(New AlunoLinhasAgenda(DadosAluno.IdAluno, DadosAluno.NumProcesso, DadosAluno.Nome, "", "", Email, NomeResponsavel, lstLinhasResponsavel))

                Next

                'Verifica se tem linhas sem responsável para agrupar por el

                Dim lstLinhasSemResponsável As List(Of DBASE.Models.Agenda.LinhaAgenda) = lstLinhas.FindAll(Function(x) x.IdResponsavel = 0)
                If lstLinhasSemResponsável.Count > 0 Then
                    If Not dcIdAlunoLinhasAgrupavel.ContainsKey(idAluno) Then dcIdAlunoLinhasAgrupavel.Add(idAluno, New List(Of AlunoLinhasAgenda))
                    dcIdAlunoLinhasAgrupavel(idAluno).Add(New AlunoLinhasAgenda(DadosAluno.IdAluno, DadosAluno.NumProcesso, DadosAluno.Nome, "", "", DadosAluno.Email, "", lstLinhasSemResponsável))
                End If

            End If
        Next

        Return dcIdAlunoLinhasAgrupavel
    End Function

    ''' <summary>
    ''' Builds agenda lines from requisition documents without saving them. Problems do not fail the
    ''' call. Each one becomes a line with no LinhaAgenda and a message, stored under the student
    ''' id, or under key 0 when the student is not found, so the caller can list warnings next to
    ''' valid lines.
    ''' </summary>
    Public Function ProcessaRequisicoes_Agendas(ByVal lstRequisicoes As List(Of DocRequisicoes), ByVal anoLetivo As Integer,
                                                 ByVal dcIdAlunos As Dictionary(Of Integer, DadosAluno),
                                  ByVal dataInicio As Date, ByVal dataFim As Date, ByVal dataFaturacaoEsperada As Date) As APIResponse(Of Dictionary(Of Integer, List(Of AgendaAlunoLinha)))
        Dim dcIdAgendaAlunoLinhas As New Dictionary(Of Integer, List(Of AgendaAlunoLinha))
        Dim Msg As New APIResponse(Of Dictionary(Of Integer, List(Of AgendaAlunoLinha)))(dcIdAgendaAlunoLinhas,
                                                                                  False, "", "", Net.HttpStatusCode.BadRequest)
        If dcIdAlunos.Count = 0 Then
            Msg.Message = "Não foram encontrados alunos"
            Return Msg
        End If

        Dim dcProcessos As New Dictionary(Of String, DadosAluno)
        For Each Key As Integer In dcIdAlunos.Keys
            Dim al As DadosAluno = dcIdAlunos(Key)
            ' Keyed by the process number as text because requisitions identify the student
            ' through the string Entidade. The match is exact, so "0123" does not find 123.
            dcProcessos(CStr(al.NumProcesso)) = al
        Next

        Dim CnnIdent As String = ApplicationHelper.GetCnnStrIdent()
        Dim ApiAcesso As New Faturacao.API.V1.AcessoAoServico(CnnIdent)
        Dim Acesso As AcessoServico = ApiAcesso.Get(1)

        Dim ServiceAgenda As New DBASE.Services.Agendas.AgendaService


        Dim ApiArtigos As New Faturacao.API.V1.ArtigosServicos(CnnIdent)
        Dim lstArtigos As List(Of Artigos) = ApiArtigos.Get(False)

        'obtém a taxa de cada artigo
        Dim dcArtigos As New Dictionary(Of String, Artigos)(StringComparer.OrdinalIgnoreCase) 'case insensitve para procurar por codigo de produto
        For Each Art As Artigos In lstArtigos
            dcArtigos(Art.Referencia) = Art
        Next


        Dim idResponsavelDefault As Integer = 0
        Dim Doc As Integer = 1
        ' Last day of the expected billing month, e.g. an expected date in month 11 gives day 30.
        ' It is used as the applicable date of every line.
        Dim DataLançamento As New Date(dataFaturacaoEsperada.Year, dataFaturacaoEsperada.Month, DateTime.DaysInMonth(dataFaturacaoEsperada.Year, dataFaturacaoEsperada.Month))
        'cria uma linha em cada agenda associada aos alunos

        lstRequisicoes = lstRequisicoes.OrderBy(Function(x) x.NomeDoc).ToList

        'dc de rerferencia -> data lancamento, por cada produto - Garante não inserir mais que um produto do mesmo por dia, mas acrescenta um dia quando existe mais que um do mesmo produto por mês
        Dim dcDataLancamento As New Dictionary(Of String, Date)
        For Each dr As DocRequisicoes In lstRequisicoes

            ' Documents without an article are skipped with no warning line.
            If dr.Artigo Is Nothing Then Continue For
            If Not dcProcessos.ContainsKey(dr.Entidade) Then
                Dim l1 As String = String.Format("Req. {0} - Aluno como cliente {1}, não foi encontrado", dr.NomeDoc, dr.Entidade)

                Dim DadosLinha As New AgendaAlunoLinha(0, dr.Nome, "", "", Nothing, Nothing, False, dr, l1)
                If Not dcIdAgendaAlunoLinhas.ContainsKey(0) Then dcIdAgendaAlunoLinhas.Add(0, New List(Of AgendaAlunoLinha))
                dcIdAgendaAlunoLinhas(0).Add(DadosLinha)
                Continue For
            Else
                'obtem a agenda
                Dim al As DadosAluno = dcProcessos(dr.Entidade)
                Dim ag As DBASE.Models.Agenda.Agenda = Nothing
                ' On a student's first document, the list is created even when no agenda exists.
                ' The warning line then stores Ag Nothing, so later documents read Nothing from
                ' First.Ag and each adds its own warning.
                If Not dcIdAgendaAlunoLinhas.ContainsKey(al.IdAluno) Then
                    ag = ServiceAgenda.GetAgenda(al.IdAluno, anoLetivo)
                    dcIdAgendaAlunoLinhas.Add(al.IdAluno, New List(Of AgendaAlunoLinha))

                    If ag Is Nothing Then
                        'não ocorre falha , tem apenas aviso
                        Dim l1 As String = String.Format("Req. {0} - Aluno como cliente {1}, sem agenda de pagamento criada", dr.NomeDoc, dr.Entidade)
                        Dim DadosLinha As New AgendaAlunoLinha(al.NumProcesso, al.Nome, al.AnoEscolar, al.Turma, ag, Nothing, False, dr, l1)
                        dcIdAgendaAlunoLinhas(al.IdAluno).Add(DadosLinha)
                        Continue For
                    End If

                Else
                    'todas as linhas tem associado a mesma agenda
                    ag = dcIdAgendaAlunoLinhas(al.IdAluno).First.Ag
                    If ag Is Nothing Then
                        'não ocorre falha , tem apenas aviso
                        Dim l1 As String = String.Format("Req. {0} - Aluno como cliente {1}, sem agenda de pagamento criada", dr.NomeDoc, dr.Entidade)
                        Dim DadosLinha As New AgendaAlunoLinha(al.NumProcesso, al.Nome, al.AnoEscolar, al.Turma, ag, Nothing, False, dr, l1)
                        dcIdAgendaAlunoLinhas(al.IdAluno).Add(DadosLinha)
                        Continue For

                    End If
                End If


                'Obtém o produto no Inovar
                If Not dcArtigos.ContainsKey(dr.Artigo) Then
                    Dim l1 As String = String.Format("Req. {0} - O produto {1} não está sincronizado com o Inovar", dr.NomeDoc, dr.NomeArtigo)
                    Dim DadosLinha As New AgendaAlunoLinha(al.NumProcesso, al.Nome, al.AnoEscolar, al.Turma, ag, Nothing, False, dr, l1)
                    If Not dcIdAgendaAlunoLinhas.ContainsKey(al.IdAluno) Then dcIdAgendaAlunoLinhas.Add(al.IdAluno, New List(Of AgendaAlunoLinha))
                    dcIdAgendaAlunoLinhas(al.IdAluno).Add(DadosLinha)
                    Continue For
                End If
                Dim ArtigoAplicar As Artigos = dcArtigos(dr.Artigo)

                'cria linha da agenda
                Dim DescricaoProdutoAplicar As String = dr.NomeArtigo
                ' The document total is used unchanged as the line value, in the same three amount
                ' positions as the meal lines. Doc sets quantity 1.
                Dim ValorDeLançamentoSemIva As Double = dr.TotalLinha
                Dim itemLinha As DBASE.Models.Agenda.LinhaAgenda = New DBASE.Models.Agenda.LinhaAgenda(0, ag.ID, 0, ArtigoAplicar.Id,
                                                       ArtigoAplicar.Descricao,
                                                       DescricaoProdutoAplicar,
                                                       ArtigoAplicar.Referencia, ArtigoAplicar.Iva,
                                                       dataFaturacaoEsperada, ValorDeLançamentoSemIva,
                                                       idResponsavelDefault, DataLançamento, 0, "",
                                                       ValorDeLançamentoSemIva, Doc, False,
                                                       0, "", New Date(1900, 1, 1), False, "", "",
                                                       0, False, "", "", "", Guid.NewGuid.ToString(), "", "", ValorDeLançamentoSemIva, False)
                ' Becomes the author passed to AplicarLinhaAgenda in SaveRequisicoes.
                itemLinha.CreatedBy = dr.GetNomeParaLinhaLOG

                'Verifica se já foi adicionado o produto para o mês / dia para garantir que não adiciona dois produtos repetidos no mesmo dia
                'A data de lançamento não constitui factor chave em termos de lançamento para o inovar . A data é obtida do mês escolhido.
                Dim KeyDc As String = $"{itemLinha.AgendaID}_{itemLinha.IdProduto}_{itemLinha.Referencia}_{itemLinha.DataFaturacaoEsperada}_{itemLinha.IdPlano}"
                If Not dcDataLancamento.ContainsKey(KeyDc) Then
                    dcDataLancamento.Add(KeyDc, itemLinha.DataFaturacaoEsperada)
                Else
                    'Atualiza
                    Dim ultimaDataLancamento As Date = dcDataLancamento.Item(KeyDc)
                    Dim inovarDataLancamento As Date = ultimaDataLancamento.AddDays(1)
                    If (inovarDataLancamento.Month <> ultimaDataLancamento.Month) Then
                        inovarDataLancamento = ultimaDataLancamento
                    End If
                    itemLinha.DataFaturacaoEsperada = inovarDataLancamento
                    dcDataLancamento.Item(KeyDc) = itemLinha.DataFaturacaoEsperada
                End If


                Dim DadosLinha2 As New AgendaAlunoLinha(al.NumProcesso, al.Nome, al.AnoEscolar, al.Turma, ag, itemLinha, False, dr, "")
                ' The student's list always exists here because it is created on the first
                ' document for that student.
                dcIdAgendaAlunoLinhas(al.IdAluno).Add(DadosLinha2)

            End If
        Next

        Msg.Dados = dcIdAgendaAlunoLinhas

        Return Msg
    End Function
    ''' <summary>
    ''' Applies requisition lines, skipping warning lines that carry no LinhaAgenda, though they
    ''' still advance the progress bar. Failures are collected as messages. The bar runs from 0 to
    ''' count + 1, and the final step is reported after the log is written.
    ''' </summary>
    Public Function SaveRequisicoes(ByVal lstDados As List(Of AgendaAlunoLinha), ByVal idUtilizador As String, ByVal utilizador As String, ByVal pbar As FrmProgressBar) As List(Of String)
        Dim ridBar As Integer = lstDados.Count + 1

        If pbar IsNot Nothing Then
            pbar.SetMinMaxProgressBar(0, ridBar)
            pbar.ReportProgress(0)
        End If

        Dim BDagendas As New Faturacao.DBASE.Services.Agendas.AgendaService
        Dim Msg As New List(Of String)
        Dim i As Integer = 0
        For Each Dados As AgendaAlunoLinha In lstDados
            Dim ag As DBASE.Models.Agenda.Agenda = Dados.Ag
            Dim linha As DBASE.Models.Agenda.LinhaAgenda = Dados.Linha
            Try
                If linha IsNot Nothing Then BDagendas.AplicarLinhaAgenda(ag, linha, CnnIdent, linha.CreatedBy, False, Nothing, Acesso)
            Catch ex As Exception
                Msg.Add("Erro ao aplicar produto na agenda do aluno " + Dados.NomeAluno + ", Processo: " & Dados.Processo & ", produto: " + linha.Descricao + ", Erro: " + ex.Message)
            End Try

            i = i + 1
            If pbar IsNot Nothing Then pbar.ReportProgress(i)

        Next

        If lstDados.Count > 0 Then
            Dim Servico As New LogsService
            Dim Operacao As String = "JImportarRequisicoes ()=> SaveRequisicoes"
            Dim Detalhe As String = "Total de " & lstDados.Count & " registos"
            Servico.GravaLogGeneralizado(idUtilizador, Operacao, "Importação de requisições", Detalhe, utilizador)

        End If

        If pbar IsNot Nothing Then pbar.ReportProgress(ridBar)

        Return Msg
    End Function
#End Region

End Class
