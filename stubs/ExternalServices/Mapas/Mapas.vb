' Replaces the external (certified) invoicing program: maps and reports (plain PDF and Excel) computed from the document tables.
Imports Faturacao.ExternalServices.BdExterna
Imports System.Globalization
Imports System.Reflection
Imports System.Text
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao

Namespace ExternalServices.WebServiceFaturacao.Mapas

#Region "Desenho genérico dos mapas"

    ''' <summary>
    ''' Drawing of the maps: header (school, title, print date) and the data as a table.
    ''' Each element with LstDados gives a block with its fields and a table of its lines; without LstDados, each element is a line.
    ''' </summary>
    Friend Module DesenhoMapas

        Private ReadOnly Cabecalho As String() = {"NomeEscola", "Titulo", "DataImpresso", "Logotipo", "LstDados"}

        Private Function Propriedades(t As Type) As List(Of PropertyInfo)
            Return t.GetProperties(BindingFlags.Public Or BindingFlags.Instance).Where(Function(p) p.GetIndexParameters().Length = 0 AndAlso
                                  Not Cabecalho.Contains(p.Name) AndAlso p.PropertyType IsNot GetType(Byte())).ToList()
        End Function

        ''' <summary>Property name as a column title ("NomeCliente" becomes "Nome cliente").</summary>
        Private Function Rotulo(nome As String) As String
            Dim r = Text.RegularExpressions.Regex.Replace(nome, "(?<=[a-zà-ú])(?=[A-Z])", " ")
            If r.Length > 1 Then r = r.Substring(0, 1) & r.Substring(1).ToLower()
            Return r
        End Function

        Private Function Valor(obj As Object, p As PropertyInfo) As String
            Dim v = p.GetValue(obj, Nothing)
            If v Is Nothing Then Return ""
            If TypeOf v Is Decimal OrElse TypeOf v Is Double OrElse TypeOf v Is Single Then Return CDec(v).ToString("0.00", CultureInfo.GetCultureInfo("pt-PT"))
            If TypeOf v Is Date Then Return CDate(v).ToString("dd-MM-yyyy")
            Return v.ToString()
        End Function

        Private Function Texto(obj As Object, nome As String) As String
            If obj Is Nothing Then Return ""
            Dim p = obj.GetType().GetProperty(nome)
            If p Is Nothing Then Return ""
            Dim v = p.GetValue(obj, Nothing)
            Return If(v Is Nothing, "", v.ToString())
        End Function

        Friend Function Pdf(itens As IEnumerable, Optional tituloOmissao As String = "", Optional agruparPor As String = Nothing) As Byte()
            Dim lst = itens.Cast(Of Object).Where(Function(x) x IsNot Nothing).ToList()
            Dim primeiro = lst.FirstOrDefault()
            Dim titulo = If(Texto(primeiro, "Titulo") <> "", Texto(primeiro, "Titulo"), tituloOmissao)
            Dim folha As New PdfSimples(titulo, False, lst.Count > 0 AndAlso Propriedades(primeiro.GetType()).Count > 7)
            If primeiro IsNot Nothing Then
                Dim logo = primeiro.GetType().GetProperty("Logotipo")
                If logo IsNot Nothing AndAlso logo.PropertyType Is GetType(Byte()) Then folha.Imagem(CType(logo.GetValue(primeiro, Nothing), Byte()), 80)
            End If
            folha.Texto(Texto(primeiro, "NomeEscola"), folha.Negrito)
            folha.Texto(titulo, folha.Titulo)
            folha.Texto(Texto(primeiro, "DataImpresso"))
            folha.Espaco(8)
            If primeiro Is Nothing Then
                folha.Texto("Sem dados.")
                Return folha.ToBytes()
            End If

            Dim props = Propriedades(primeiro.GetType())
            Dim temLinhas = primeiro.GetType().GetProperty("LstDados") IsNot Nothing
            If temLinhas Then
                For Each item In lst
                    For Each p In props
                        Dim v = Valor(item, p)
                        If v <> "" Then folha.Texto(Rotulo(p.Name) & ": " & v)
                    Next
                    Dim linhas = CType(item.GetType().GetProperty("LstDados").GetValue(item, Nothing), IEnumerable)
                    If linhas IsNot Nothing Then Tabela(folha, linhas.Cast(Of Object).ToList())
                    folha.Espaco(10)
                Next
            ElseIf agruparPor IsNot Nothing Then
                For Each g In lst.GroupBy(Function(x) Texto(x, agruparPor))
                    folha.Texto(g.Key, folha.Negrito)
                    Tabela(folha, g.ToList(), agruparPor)
                    folha.Espaco(6)
                Next
            Else
                Tabela(folha, lst)
            End If
            Return folha.ToBytes()
        End Function

        Private Sub Tabela(pdf As PdfSimples, linhas As List(Of Object), Optional excluir As String = Nothing)
            If linhas.Count = 0 Then Exit Sub
            Dim props = Propriedades(linhas(0).GetType()).Where(Function(p) p.Name <> excluir).ToList()
            Dim larg = props.Select(Function(p) If(p.PropertyType Is GetType(String) OrElse p.PropertyType Is GetType(Object), 2.0, 1.3)).ToList()
            Dim dir = props.Select(Function(p) p.PropertyType Is GetType(Decimal) OrElse p.PropertyType Is GetType(Double) OrElse p.PropertyType Is GetType(Integer)).ToList()
            pdf.LinhaTabela(props.Select(Function(p) Rotulo(p.Name)).ToList(), larg, pdf.Negrito, dir)
            pdf.Linha()
            For Each l In linhas
                pdf.LinhaTabela(props.Select(Function(p) Valor(l, p)).ToList(), larg, Nothing, dir)
            Next
        End Sub

        ''' <summary>Spreadsheet (an HTML table that Excel opens as .xls).</summary>
        Friend Function Excel(itens As IEnumerable, Optional comCabecalho As Boolean = True) As Byte()
            Dim lst = itens.Cast(Of Object).Where(Function(x) x IsNot Nothing).ToList()
            Dim sb As New StringBuilder()
            sb.AppendLine("<html><head><meta charset=""utf-8""></head><body><table border=""1"">")
            If lst.Count > 0 Then
                Dim primeiro = lst(0)
                If comCabecalho AndAlso Texto(primeiro, "Titulo") <> "" Then sb.AppendLine("<tr><th>" & Net.WebUtility.HtmlEncode(Texto(primeiro, "Titulo")) & "</th></tr>")
                Dim props = Propriedades(primeiro.GetType())
                Dim linhasProp = primeiro.GetType().GetProperty("LstDados")
                Dim linhas As New List(Of KeyValuePair(Of Object, Object))
                If linhasProp IsNot Nothing Then
                    For Each item In lst
                        For Each l In CType(If(linhasProp.GetValue(item, Nothing), New List(Of Object)), IEnumerable)
                            linhas.Add(New KeyValuePair(Of Object, Object)(item, l))
                        Next
                    Next
                Else
                    linhas = lst.Select(Function(x) New KeyValuePair(Of Object, Object)(x, Nothing)).ToList()
                End If
                Dim propsLinha = If(linhas.Count > 0 AndAlso linhas(0).Value IsNot Nothing, Propriedades(linhas(0).Value.GetType()), New List(Of PropertyInfo))
                sb.Append("<tr>")
                For Each p In props.Concat(propsLinha)
                    sb.Append("<th>" & Net.WebUtility.HtmlEncode(Rotulo(p.Name)) & "</th>")
                Next
                sb.AppendLine("</tr>")
                For Each lp In linhas
                    sb.Append("<tr>")
                    For Each p In props
                        sb.Append("<td>" & Net.WebUtility.HtmlEncode(Valor(lp.Key, p)) & "</td>")
                    Next
                    For Each p In propsLinha
                        sb.Append("<td>" & Net.WebUtility.HtmlEncode(Valor(lp.Value, p)) & "</td>")
                    Next
                    sb.AppendLine("</tr>")
                Next
            End If
            sb.AppendLine("</table></body></html>")
            Return Encoding.UTF8.GetBytes(sb.ToString())
        End Function

    End Module

    ''' <summary>Maps that can be printed.</summary>
    Public Interface IMapas
        Function GetNomeEmpresaFaturacao() As String
    End Interface

    Public Module MapasBase

        Public Enum TipoMapa
            Estatisticas
            DocumentosPendentes
            DocumentosVendaEmitidos
            AnaliseLiquidacoesVendas
            DocsEmContaCorrente
            ExtratoContaCorrente
            RecebimentosPorMeioDePagamento
            PlanosPagamentosPorAluno
            MapaDeIVA
            RelacaoDocumentos
            ResponsaveisFinanceiros
            DeclaracaoRendimentosAnual
            ExportAlunosAssociadosAosPlanos
            ExportAlunosComDesconto
            ExportLogProdutosApagadosAgenda
            ExportProdutosPorAluno
        End Enum

        Public Class InfoMapas
            Public Sub New(codigo As String, descricao As String, tipo As TipoMapa)
                Me.Codigo = codigo
                Me.Descricao = descricao
                Me.Tipo = tipo
            End Sub
            Public Property Codigo As String
            Public Property Descricao As String
            Public Property Tipo As TipoMapa
        End Class

    End Module

#End Region

#Region "Relatórios"

    Public Class PendentesCliente
        Private ReadOnly _dados As Dados
        Private ReadOnly _mensagem As String
        Public Sub New(dados As Dados, mensagem As String)
            _dados = dados : _mensagem = mensagem
        End Sub
        Public Function ToPDF() As Byte()
            Dim d = _dados
            If Not String.IsNullOrEmpty(_mensagem) AndAlso d IsNot Nothing Then d.MensagemMapa = _mensagem
            Return DesenhoMapas.Pdf({d}, "Documentos pendentes")
        End Function
        Public Class Dados
            Public Property NomeEscola As Object
            Public Property Titulo As String
            Public Property DataImpresso As String
            Public Property Logotipo As Byte()
            Public Property NifCliente As String
            Public Property NomeCliente As String
            Public Property TotalGeral As Double
            Public Property TotalPendente As Double
            Public Property MensagemMapa As String
            Public Property LstDados As List(Of Linha)
            Public Class Linha
                Public Property Documento As String
                Public Property TipoDoc As String
                Public Property Serie As String
                Public Property Numero As Object
                Public Property DataDoc As Object
                Public Property DataVenc As Object
                Public Property Total As Double
                Public Property Pendente As Double
            End Class
        End Class
    End Class

    Public Class ExtratoContaCorrente
        Private ReadOnly _dados As Dados
        Public Sub New(dados As Dados)
            _dados = dados
        End Sub
        Public Function ToPDF() As Byte()
            Return DesenhoMapas.Pdf({_dados}, "Extrato de conta corrente")
        End Function
        Public Class Dados
            Public Property NomeEscola As String
            Public Property Titulo As String
            Public Property DataImpresso As String
            Public Property NIF As String
            Public Property NomeCliente As Object
            Public Property TotalDebito As Object
            Public Property TotalCredito As Object
            Public Property TotalSaldo As Object
            Public Property LstDados As List(Of Linha)
            Public Class Linha
                Public Property DataDoc As Object
                Public Property Documento As Object
                Public Property Serie As Object
                Public Property Debito As Object
                Public Property Credito As Object
                Public Property Saldo As Object
                Public Property ObsNotaLanc As Object
            End Class
        End Class
    End Class

    Public Class DeclaracaoRendimento
        Private ReadOnly _dados As Dados
        Public Sub New(dados As Dados, extra As Object)
            _dados = dados
        End Sub
        Public Function ToPDF() As Byte()
            Dim d = _dados
            If d Is Nothing Then Return Nothing
            Dim pdf As New PdfSimples("Declaração de rendimentos " & d.Ano)
            pdf.Imagem(d.Logotipo, 80)
            pdf.Texto(MotorFaturacao.Texto(d.NomeEscola), pdf.Negrito)
            pdf.Texto(MotorFaturacao.Texto(d.MoradaEscola))
            pdf.Texto(MotorFaturacao.Texto(d.CodPostalEscola) & " " & MotorFaturacao.Texto(d.LocalidadeEscola))
            pdf.Texto(d.ContribuinteEscola)
            pdf.Espaco(14)
            pdf.Texto("Declaração", pdf.Titulo)
            pdf.Espaco()
            pdf.Texto("Declara-se, para efeitos de IRS do ano " & d.Ano & ", que " & MotorFaturacao.Texto(d.NomeCliente) & ", NIF " & MotorFaturacao.Texto(d.NifCliente) &
                      ", pagou entre " & d.DataInicio & " e " & d.DataFim & " as seguintes importâncias:")
            pdf.Espaco()
            For Each l In If(d.LstDados, New List(Of Dados.Linha))
                pdf.LinhaTabela({MotorFaturacao.Texto(l.Descricao), l.Valor}, {4, 1}, Nothing, {False, True})
            Next
            pdf.Linha()
            pdf.LinhaTabela({"Total", d.Total}, {4, 1}, pdf.Negrito, {False, True})
            pdf.Espaco(14)
            pdf.Texto(MotorFaturacao.Texto(d.LocalidadeEscola) & ", " & d.Dia & " de " & MotorFaturacao.Texto(d.NomeMes) & " de " & Date.Today.Year)
            pdf.Texto(d.DataImpresso)
            Return pdf.ToBytes()
        End Function
        Public Class Dados
            Public Property Ano As String
            Public Property CodPostalEscola As Object
            Public Property ContribuinteEscola As String
            Public Property DataFim As String
            Public Property DataImpresso As String
            Public Property DataInicio As String
            Public Property Dia As String
            Public Property LocalidadeEscola As Object
            Public Property Logotipo As Byte()
            Public Property LstDados As List(Of Linha)
            Public Property MoradaEscola As Object
            Public Property NifCliente As Object
            Public Property NomeCliente As Object
            Public Property NomeEscola As Object
            Public Property NomeMes As Object
            Public Property Total As String
            Public Class Linha
                Public Property Descricao As Object
                Public Property Valor As String
            End Class
        End Class
    End Class

    Public Class EstatisticaDeVendas
        Private ReadOnly _lista As List(Of Dados)
        Public Sub New(lista As List(Of Dados))
            _lista = If(lista, New List(Of Dados))
        End Sub
        Public Function ToPDF() As Byte()
            Return DesenhoMapas.Pdf(_lista, "Estatística de vendas", "DescricaoGrupo")
        End Function
        Public Function ToExcel97(comCabecalho As Boolean) As Byte()
            Return DesenhoMapas.Excel(_lista, comCabecalho)
        End Function
        Public Class Dados
            Public Property NomeEscola As String
            Public Property Titulo As String
            Public Property DataImpresso As String
            Public Property CodAgrupar As Object
            Public Property DescricaoGrupo As Object
            Public Property NomeMes As String
            Public Property DescricaoLinha As String
            Public Property Quantidade As Object
            Public Property ValorTotal As Object
            Public Property Descontos As Object
            Public Property Impostos As Object
        End Class
    End Class

    Public Class EstatisticaReceitas
        Private ReadOnly _dados As Dados
        Public Sub New(dados As Dados)
            _dados = dados
        End Sub
        Public Function ToPDF() As Byte()
            Return DesenhoMapas.Pdf({_dados}, "Estatística de receitas")
        End Function
        Public Class Dados
            Public Property NomeEscola As String
            Public Property Titulo As String
            Public Property DataImpresso As String
            Public Property LstDados As List(Of Linha)
            Public Class Linha
                Public Property Referencia As Object
                Public Property Descricao As Object
                Public Property Infantis As Decimal
                Public Property Ciclo1 As Decimal
                Public Property Ciclo2 As Decimal
                Public Property Ciclo3 As Decimal
                Public Property Secundario As Decimal
                Public Property Outros As Decimal
                Public Property TotalGeral As Object
                Public Property Recorrente As Object
            End Class
        End Class
    End Class

    ''' <summary>Line of the revenue statistics by school level.</summary>
    Public Class EstatReceitasTipoEnsino
        ''' <summary>Recorrente is an amount column like the other levels; pagamentoPorConta marks the "PAGAM. P/CONTA" row (not kept: nothing reads it).</summary>
        Public Sub New(referencia As String, descricao As String, infantis As Decimal, ciclo1 As Decimal, ciclo2 As Decimal, ciclo3 As Decimal,
                       secundario As Decimal, outros As Decimal, totalGeral As Decimal, recorrente As Decimal, pagamentoPorConta As Boolean, valorPendente As Decimal)
            Me.Referencia = referencia
            Me.Descricao = descricao
            Me.Infantis = infantis
            Me.Ciclo1 = ciclo1
            Me.Ciclo2 = ciclo2
            Me.Ciclo3 = ciclo3
            Me.Secundario = secundario
            Me.Outros = outros
            Me.TotalGeral = totalGeral
            Me.Recorrente = recorrente
            Me.ValorPendente = valorPendente
        End Sub
        Public Property Referencia As String
        Public Property Descricao As String
        Public Property Infantis As Decimal
        Public Property Ciclo1 As Decimal
        Public Property Ciclo2 As Decimal
        Public Property Ciclo3 As Decimal
        Public Property Secundario As Decimal
        Public Property Outros As Decimal
        Public Property TotalGeral As Decimal
        Public Property Recorrente As Decimal
        Public Property ValorPendente As Decimal

        Public Sub AtualizaTotalGeral()
            TotalGeral = Infantis + Ciclo1 + Ciclo2 + Ciclo3 + Secundario + Recorrente + Outros
        End Sub

        ''' <summary>Sums the columns of the given lines into the totals line.</summary>
        Public Shared Sub SomaColunasEstatisticasReceitas(total As EstatReceitasTipoEnsino, linhas As List(Of EstatReceitasTipoEnsino))
            For Each l In If(linhas, New List(Of EstatReceitasTipoEnsino))
                total.Infantis += l.Infantis
                total.Ciclo1 += l.Ciclo1
                total.Ciclo2 += l.Ciclo2
                total.Ciclo3 += l.Ciclo3
                total.Secundario += l.Secundario
                total.Recorrente += l.Recorrente
                total.Outros += l.Outros
            Next
            total.AtualizaTotalGeral()
        End Sub
    End Class

    Public Class PendentesPorResponsavel
        Private ReadOnly _lista As List(Of Dados)
        Private ReadOnly _detalhes As Boolean
        Public Sub New(lista As List(Of Dados), mostraDetalhes As Boolean)
            _lista = If(lista, New List(Of Dados)) : _detalhes = mostraDetalhes
        End Sub
        Public Function ToPDF() As Byte()
            Return DesenhoMapas.Pdf(_lista, "Pendentes por responsável", "NomeResponsavel")
        End Function
        Public Function ToExcel97(comCabecalho As Boolean) As Byte()
            Return DesenhoMapas.Excel(_lista, comCabecalho)
        End Function
        Public Class Dados
            Public Sub New(nif As String, nomeResponsavel As Object, numProcAluno As String, nomeAluno As Object, pendente As Object, documento As Object)
                Me.Nif = nif : Me.NomeResponsavel = nomeResponsavel : Me.NumProcAluno = numProcAluno : Me.NomeAluno = nomeAluno
                Me.Pendente = If(pendente Is Nothing OrElse Not IsNumeric(pendente), 0D, CDec(pendente))
                Me.Documento = documento
            End Sub
            Public Property NomeEscola As String
            Public Property Titulo As String
            Public Property DataImpresso As String
            Public Property Nif As String
            Public Property NomeResponsavel As Object
            Public Property NumProcAluno As String
            Public Property NomeAluno As Object
            Public Property Documento As Object
            Public Property Pendente As Decimal
        End Class
    End Class

    Public Class PendentesPorFamilia
        Private ReadOnly _lista As List(Of Dados)
        Private ReadOnly _detalhes As Boolean
        Public Sub New(lista As List(Of Dados), mostraDetalhes As Boolean)
            _lista = If(lista, New List(Of Dados)) : _detalhes = mostraDetalhes
        End Sub
        Public Function ToPDF() As Byte()
            Return DesenhoMapas.Pdf(_lista, "Pendentes por família", "NomeAluno")
        End Function
        Public Function ToExcel97(comCabecalho As Boolean) As Byte()
            Return DesenhoMapas.Excel(_lista, comCabecalho)
        End Function
        Public Class Dados
            Public Sub New(numProcAluno As String, nomeAluno As Object, numProcIrmao As String, nomeIrmao As Object, pendente As Object, documento As Object)
                Me.NumProcAluno = numProcAluno : Me.NomeAluno = nomeAluno : Me.NumProcIrmao = numProcIrmao : Me.NomeIrmao = nomeIrmao
                Me.Pendente = If(pendente Is Nothing OrElse Not IsNumeric(pendente), 0D, CDec(pendente))
                Me.Documento = documento
            End Sub
            Public Property NomeEscola As String
            Public Property Titulo As String
            Public Property DataImpresso As String
            Public Property NumProcAluno As String
            Public Property NomeAluno As Object
            Public Property NumProcIrmao As String
            Public Property NomeIrmao As Object
            Public Property Documento As Object
            Public Property Pendente As Decimal
        End Class
    End Class

    ''' <summary>Pending documents of a student and of the student's siblings.</summary>
    Public Class PendestesPorFamilia
        Public Property NumProcAluno As String
        Public Property NomeAluno As String
        Public Property LstEmails As New List(Of String)
        Public Property ListaAlunosDoc As New List(Of IrmaoDocumento)

        Public Class IrmaoDocumento
            Public Property NumProcIrmao As String
            Public Property NomeIrmao As String
            Public Property Documento As DocumentosPendentes
        End Class
    End Class

    Public Class PlanosPorAluno
        Private ReadOnly _lista As List(Of Dados)
        Public Sub New(lista As List(Of Dados))
            _lista = If(lista, New List(Of Dados))
        End Sub
        Public Function ToPDF() As Byte()
            Return DesenhoMapas.Pdf(_lista, "Planos por aluno", "NomePlano")
        End Function
        Public Class Dados
            Public Property NomeEscola As String
            Public Property Titulo As String
            Public Property DataImpresso As String
            Public Property NomePlano As String
            Public Property IdAluno As Integer
            Public Property NumProc As String
            Public Property Nome As String
            Public Property NIF As String
            Public Property NumProd As Integer
        End Class
    End Class

#End Region

#Region "Serviço de mapas"

    ''' <summary>Line of the revenue statistics (amount received per product and taxpayer).</summary>
    Public Class LinhaEstatisticaReceitas
        Public Property Referencia As String
        Public Property Descricao As String
        Public Property NumContribuinte As String
        Public Property ValorRecebido As Decimal
        Public Property ValorPendente As Decimal
    End Class

    ''' <summary>Maps service of the external invoicing program.</summary>
    Public Class WsFaturacaoMapasV2
        Implements IMapas

        Private ReadOnly _acesso As Object

        Public Sub New(acesso As Object)
            _acesso = acesso
        End Sub

        Public Function GetNomeEmpresaFaturacao() As String Implements IMapas.GetNomeEmpresaFaturacao
            Return Config("NomeEmpresa")
        End Function

        Public Function GetDadosEmpresa() As APIResponse(Of DadosEmpresa)
            Try
                Return Documentos.Respostas.Resposta(DadosEmpresa.Atual(), True, "")
            Catch ex As Exception
                Return Documentos.Respostas.Resposta(Of DadosEmpresa)(Nothing, False, ex.Message)
            End Try
        End Function

        Public Function GetListaMapasVendasDisponiveis() As List(Of InfoMapas)
            Dim lst As New List(Of InfoMapas) From {
                New InfoMapas("ESTATISTICAS", "Estatísticas de vendas", TipoMapa.Estatisticas),
                New InfoMapas("DOCS_EMITIDOS", "Documentos de venda emitidos", TipoMapa.DocumentosVendaEmitidos),
                New InfoMapas("ANALISE_LIQ", "Análise de liquidações das vendas", TipoMapa.AnaliseLiquidacoesVendas),
                New InfoMapas("MAPA_IVA", "Mapa de IVA", TipoMapa.MapaDeIVA),
                New InfoMapas("RELACAO_DOCS", "Relação de documentos emitidos", TipoMapa.RelacaoDocumentos)}
            ' The sales query also has the current account and student maps.
            Return lst.Concat(GetListaMapasCCDisponiveis()).Concat(MapasDosAlunos()).ToList()
        End Function

        Public Function GetListaMapasCCDisponiveis() As List(Of InfoMapas)
            Return New List(Of InfoMapas) From {
                New InfoMapas("PENDENTES", "Documentos pendentes", TipoMapa.DocumentosPendentes),
                New InfoMapas("DOCS_CC", "Documentos em conta corrente", TipoMapa.DocsEmContaCorrente),
                New InfoMapas("EXTRATO_CC", "Extrato de conta corrente", TipoMapa.ExtratoContaCorrente),
                New InfoMapas("RECEB_MEIO_PAG", "Recebimentos por meio de pagamento", TipoMapa.RecebimentosPorMeioDePagamento),
                New InfoMapas("DECL_RENDIMENTOS", "Declaração anual de rendimentos", TipoMapa.DeclaracaoRendimentosAnual)}
        End Function

        ''' <summary>The Consultas tab of a student's menu has all maps: sales, current account and student maps.</summary>
        Public Function GetListaMapasAlunosDisponiveis() As List(Of InfoMapas)
            Return GetListaMapasVendasDisponiveis()
        End Function

        Private Function MapasDosAlunos() As List(Of InfoMapas)
            Return New List(Of InfoMapas) From {
                New InfoMapas("PLANOS_ALUNO", "Planos de pagamento por aluno", TipoMapa.PlanosPagamentosPorAluno),
                New InfoMapas("ALUNOS_PLANOS", "Alunos associados aos planos (Excel)", TipoMapa.ExportAlunosAssociadosAosPlanos),
                New InfoMapas("PRODUTOS_ALUNO", "Produtos por aluno (Excel)", TipoMapa.ExportProdutosPorAluno),
                New InfoMapas("RESP_FINANCEIROS", "Responsáveis financeiros", TipoMapa.ResponsaveisFinanceiros)}
        End Function

        Public Function GetListaMapasDisponiveis() As List(Of InfoMapas)
            Return GetListaMapasVendasDisponiveis()
        End Function

        ''' <summary>Bases and VAT of the period's non-annulled sales documents, by document type and rate (a payment note is not one: the invoice-receipt that settles it is).</summary>
        Public Function GetListaMapaIva(dataInicio As Date, dataFim As Date) As List(Of MapaIva)
            Dim dt = BdQ("SELECT d.tipo_doc, t.descricao AS desc_tipo, d.natureza, l.cod_iva, l.taxa_iva, sum(l.total_liquido - l.valor_desconto) AS base, sum(l.valor_desconto) AS descontos, " &
                       "sum(l.valor_iva) AS iva, sum(CASE WHEN d.total_documento = 0 THEN 0 ELSE l.valor_iva * (d.total_documento - d.valor_pendente) / d.total_documento END) AS iva_caixa, " &
                       "bool_or(d.tipo_doc IN ('FAD','RA')) AS adiant FROM ws_documentos d JOIN ws_linhas_documento l ON l.id_doc = d.id_doc AND NOT l.linha_comentario " &
                       "LEFT JOIN ws_tipos_doc t ON t.tipo_doc = d.tipo_doc WHERE NOT d.anulado AND d.data_doc BETWEEN @di AND @df " &
                       "AND " & ConsultasDocumentos.Venda & " GROUP BY d.tipo_doc, t.descricao, d.natureza, l.cod_iva, l.taxa_iva ORDER BY d.tipo_doc, l.taxa_iva",
                       Par("di", dataInicio.Date), Par("df", dataFim.Date))
            Dim lst As New List(Of MapaIva)
            For Each r As DataRow In dt.Rows
                Dim sinal As Decimal = If(LeS(r, "natureza").Trim() = "C", -1D, 1D)
                Dim m As New MapaIva()
                m.TipoDoc = LeS(r, "tipo_doc")
                m.DescTipoDoc = LeS(r, "desc_tipo")
                m.CodIva = If(LeS(r, "cod_iva") = "", LeD(r, "taxa_iva").ToString("0.##"), LeS(r, "cod_iva"))
                m.TaxaIva = LeD(r, "taxa_iva")
                m.Incidencia = sinal * LeD(r, "base")
                m.ValorIva = sinal * LeD(r, "iva")
                m.ValorIvaEmCaixa = sinal * Arred(LeD(r, "iva_caixa"))
                m.DescontoF = sinal * LeD(r, "descontos")
                m.Adiantamentos = If(LeB(r, "adiant"), sinal * LeD(r, "base"), 0D)
                m.Servicos = If(LeB(r, "adiant"), 0D, sinal * LeD(r, "base"))
                m.Vendas = 0D
                m.Portes = 0D
                m.Outros = 0D
                lst.Add(m)
            Next
            Return lst
        End Function

        ''' <summary>Amounts received in the month (by a receipt or an invoice-receipt, not by a credit note), by product and taxpayer, with what remains pending on the document.</summary>
        Public Function GetEstatisticaReceitas(ano As Integer, mes As Integer, ByRef msg As String) As List(Of LinhaEstatisticaReceitas)
            msg = ""
            Dim lst As New List(Of LinhaEstatisticaReceitas)
            Try
                Dim di = New Date(ano, mes, 1)
                Dim dt = BdQ("SELECT ld.artigo, ld.descricao, o.nif, o.valor_pendente, o.total_documento, ld.total_linha, l.valor_recebido " &
                           "FROM ws_liquidacoes l JOIN ws_documentos r ON r.id_doc = l.id_recibo JOIN ws_documentos o ON o.id_doc = l.id_doc " &
                           "JOIN ws_linhas_documento ld ON ld.id_doc = o.id_doc AND NOT ld.linha_comentario " &
                           "WHERE NOT l.anulada AND NOT r.anulado AND r.data_doc >= @di AND r.data_doc < @df AND " & ConsultasDocumentos.Recebido,
                           Par("di", di), Par("df", di.AddMonths(1)))
                For Each r As DataRow In dt.Rows
                    Dim peso = If(LeD(r, "total_documento") = 0, 0D, LeD(r, "total_linha") / LeD(r, "total_documento"))
                    lst.Add(New LinhaEstatisticaReceitas With {.Referencia = LeS(r, "artigo"), .Descricao = LeS(r, "descricao"), .NumContribuinte = LeS(r, "nif"),
                            .ValorRecebido = Arred(LeD(r, "valor_recebido") * peso), .ValorPendente = Arred(LeD(r, "valor_pendente") * peso)})
                Next
            Catch ex As Exception
                msg = ex.Message
            End Try
            Return lst
        End Function

        Private Class LinhaDocEmitido
            Public Property NomeEscola As String
            Public Property Titulo As String
            Public Property DataImpresso As String
            Public Property Documento As String
            Public Property Data As Date
            Public Property Entidade As String
            Public Property Nome As String
            Public Property Iva As Decimal
            Public Property Total As Decimal
            Public Property Pendente As Decimal
            Public Property Estado As String
        End Class

        Private Function DocsEmitidos(titulo As String, nif As String, dataInicio As Date, dataFim As Date, incluirAnulados As Boolean, soContaCorrente As Boolean) As List(Of LinhaDocEmitido)
            Dim sql = "SELECT d.* FROM ws_documentos d LEFT JOIN ws_tipos_doc t ON t.tipo_doc = d.tipo_doc WHERE d.data_doc BETWEEN @di AND @df"
            Dim ps As New List(Of Object) From {Par("di", dataInicio.Date), Par("df", dataFim.Date)}
            If Not incluirAnulados Then sql &= " AND NOT d.anulado"
            If Not String.IsNullOrEmpty(nif) Then sql &= " AND (d.nif = @nif OR d.cod_entidade = @nif)" : ps.Add(Par("nif", nif))
            If soContaCorrente Then sql &= " AND coalesce(t.conta_corrente, true)" Else sql &= " AND " & ConsultasDocumentos.Venda
            Dim nome = GetNomeEmpresaFaturacao()
            Return BdQ(sql & " ORDER BY d.data_doc, d.tipo_doc, d.serie, d.numero", ps.ToArray()).Rows.Cast(Of DataRow).Select(Function(r) New LinhaDocEmitido With {
                .NomeEscola = nome, .Titulo = titulo, .DataImpresso = "Impresso em " & Date.Today.ToString("dd-MM-yyyy"),
                .Documento = LeS(r, "tipo_doc") & " " & LeS(r, "serie") & "/" & LeI(r, "numero"), .Data = LeDt(r, "data_doc"), .Entidade = LeS(r, "cod_entidade"),
                .Nome = LeS(r, "nome_cliente"), .Iva = LeD(r, "total_iva"), .Total = LeD(r, "total_documento"), .Pendente = LeD(r, "valor_pendente"),
                .Estado = If(LeB(r, "anulado"), "Anulado", If(LeD(r, "valor_pendente") = 0, "Liquidado", "Pendente"))}).ToList()
        End Function

        Public Function ImprimirDocumentosEmitidos(ano As Integer, nif As String, dataInicio As Date, dataFim As Date, incluirAnulados As Boolean, formatoExcel As Boolean) As Byte()
            Dim lst = DocsEmitidos("Documentos de venda emitidos de " & dataInicio.ToString("dd-MM-yyyy") & " a " & dataFim.ToString("dd-MM-yyyy"), nif, dataInicio, dataFim, incluirAnulados, False)
            Return If(formatoExcel, DesenhoMapas.Excel(lst), DesenhoMapas.Pdf(lst, "Documentos de venda emitidos"))
        End Function

        Public Function ImprimirDocumentosEmitidosContaCorrente(ano As Integer, nif As String, dataInicio As Date, dataFim As Date, formatoExcel As Boolean) As Byte()
            Dim lst = DocsEmitidos("Documentos em conta corrente de " & dataInicio.ToString("dd-MM-yyyy") & " a " & dataFim.ToString("dd-MM-yyyy"), nif, dataInicio, dataFim, True, True)
            Return If(formatoExcel, DesenhoMapas.Excel(lst), DesenhoMapas.Pdf(lst, "Documentos em conta corrente"))
        End Function

        Private Class LinhaAnaliseLiq
            Public Property NomeEscola As String
            Public Property Titulo As String
            Public Property DataImpresso As String
            Public Property Documento As String
            Public Property Data As Date
            Public Property Nome As String
            Public Property Total As Decimal
            Public Property Liquidado As Decimal
            Public Property PorLiquidar As Decimal
            Public Property DataLiq As String
        End Class

        ''' <summary>For each sales document of the year: amount settled, amount unsettled and date of the last settlement.</summary>
        Public Function ImprimirAnaliseLiquidacoesVendas(ano As Integer, nif As String) As Byte()
            Dim sql = "SELECT d.*, " & ConsultasDocumentos.DataLiq & " FROM ws_documentos d LEFT JOIN ws_tipos_doc t ON t.tipo_doc = d.tipo_doc " &
                      "WHERE NOT d.anulado AND d.natureza = 'D' AND " & ConsultasDocumentos.Venda & " AND extract(year FROM d.data_doc) = @ano"
            Dim ps As New List(Of Object) From {Par("ano", ano)}
            If Not String.IsNullOrEmpty(nif) Then sql &= " AND (d.nif = @nif OR d.cod_entidade = @nif)" : ps.Add(Par("nif", nif))
            Dim nome = GetNomeEmpresaFaturacao()
            Dim lst = BdQ(sql & " ORDER BY d.data_doc, d.numero", ps.ToArray()).Rows.Cast(Of DataRow).Select(Function(r) New LinhaAnaliseLiq With {
                .NomeEscola = nome, .Titulo = "Análise de liquidações das vendas de " & ano, .DataImpresso = "Impresso em " & Date.Today.ToString("dd-MM-yyyy"),
                .Documento = LeS(r, "tipo_doc") & " " & LeS(r, "serie") & "/" & LeI(r, "numero"), .Data = LeDt(r, "data_doc"), .Nome = LeS(r, "nome_cliente"),
                .Total = LeD(r, "total_documento"), .Liquidado = LeD(r, "total_documento") - LeD(r, "valor_pendente"), .PorLiquidar = LeD(r, "valor_pendente"),
                .DataLiq = If(r.IsNull("data_liq"), "", LeDt(r, "data_liq").ToString("dd-MM-yyyy"))}).ToList()
            Return DesenhoMapas.Pdf(lst, "Análise de liquidações das vendas")
        End Function

        Private Class LinhaEstatistica
            Public Property NomeEscola As String
            Public Property Titulo As String
            Public Property DataImpresso As String
            Public Property Grupo As String
            Public Property Descricao As String
            Public Property Quantidade As Decimal
            Public Property Valor As Decimal
            Public Property Descontos As Decimal
            Public Property Iva As Decimal
        End Class

        ''' <summary>Sales of the period grouped by the map's criterion (family, entity, series or item).</summary>
        Public Function ImprimirEstatisticas(dataInicio As Date, dataFim As Date, mapa As String, incluirAnulados As Boolean, tiposDoc As List(Of String)) As Byte()
            Dim grupo As String
            Select Case If(mapa, "").ToUpper()
                Case "1", "PRODUTO", "PRODUTOS" : grupo = "coalesce(nullif(l.artigo, ''), l.descricao)"
                Case "4", "FAMILIA", "FAMILIAS" : grupo = "coalesce(a.familia, '')"
                Case "3", "ENTIDADE", "CLIENTE", "CLIENTES" : grupo = "d.nome_cliente"
                Case "2", "SERIE", "SERIES" : grupo = "d.tipo_doc || ' ' || d.serie"
                Case Else : grupo = "to_char(d.data_doc, 'YYYY-MM')"
            End Select
            Dim sql = "SELECT " & grupo & " AS grupo, l.descricao, sum(CASE WHEN d.natureza = 'C' THEN -l.quantidade ELSE l.quantidade END) AS qt, " &
                      "sum(CASE WHEN d.natureza = 'C' THEN -(l.total_liquido - l.valor_desconto) ELSE l.total_liquido - l.valor_desconto END) AS valor, " &
                      "sum(l.valor_desconto) AS descontos, sum(CASE WHEN d.natureza = 'C' THEN -l.valor_iva ELSE l.valor_iva END) AS iva " &
                      "FROM ws_documentos d JOIN ws_linhas_documento l ON l.id_doc = d.id_doc AND NOT l.linha_comentario " &
                      "LEFT JOIN ws_artigos a ON a.artigo = l.artigo LEFT JOIN ws_tipos_doc t ON t.tipo_doc = d.tipo_doc " &
                      "WHERE d.data_doc BETWEEN @di AND @df AND " & ConsultasDocumentos.Venda
            Dim ps As New List(Of Object) From {Par("di", dataInicio.Date), Par("df", dataFim.Date)}
            If Not incluirAnulados Then sql &= " AND NOT d.anulado"
            If tiposDoc IsNot Nothing AndAlso tiposDoc.Count > 0 Then sql &= " AND d.tipo_doc = ANY(@tipos)" : ps.Add(Par("tipos", tiposDoc.ToArray()))
            Dim nome = GetNomeEmpresaFaturacao()
            Dim lst = BdQ(sql & " GROUP BY 1, 2 ORDER BY 1, 2", ps.ToArray()).Rows.Cast(Of DataRow).Select(Function(r) New LinhaEstatistica With {
                .NomeEscola = nome, .Titulo = "Estatística de vendas de " & dataInicio.ToString("dd-MM-yyyy") & " a " & dataFim.ToString("dd-MM-yyyy"),
                .DataImpresso = "Impresso em " & Date.Today.ToString("dd-MM-yyyy"), .Grupo = LeS(r, "grupo"), .Descricao = LeS(r, "descricao"),
                .Quantidade = LeD(r, "qt"), .Valor = LeD(r, "valor"), .Descontos = LeD(r, "descontos"), .Iva = LeD(r, "iva")}).ToList()
            Return DesenhoMapas.Pdf(lst, "Estatística de vendas", "Grupo")
        End Function

    End Class

#End Region

End Namespace

Namespace ExternalServices.WebServiceFaturacao

    ''' <summary>Invoicing notice (amounts to invoice) sent to the guardians.</summary>
    Public Class AvisosDeFaturacao
        Private ReadOnly _dados As Dados
        Public Sub New(dados As Dados, mensagem As String)
            _dados = dados
            If _dados IsNot Nothing AndAlso String.IsNullOrEmpty(_dados.MensagensMapa) Then _dados.MensagensMapa = mensagem
        End Sub
        Public Function ToPDF() As Byte()
            Return Mapas.DesenhoMapas.Pdf({_dados}, "Aviso de faturação")
        End Function
        Public Class Dados
            Public Property NomeEscola As String
            Public Property Titulo As String
            Public Property DataImpresso As String
            Public Property NomeCliente As String
            Public Property Responsavel As String
            Public Property Processo As String
            Public Property TotalGeral As Double
            Public Property MensagensMapa As String
            Public Property LstDados As List(Of Linha)
            Public Class Linha
                Public Property DataFaturacao As String
                Public Property Descricao As String
                Public Property Valor As Double
            End Class
        End Class
    End Class

End Namespace
