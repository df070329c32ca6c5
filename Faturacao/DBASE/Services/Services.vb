' Serviços de dados Faturacao.DBASE.Services: tabelas de descontos, lançamentos tipo de vários produtos,
' produto a faturar por ciclo (refeições do SIGE) e planos das atividades extra, em PostgreSQL.
Imports System.Collections.Generic
Imports System.Data
Imports System.Linq
Imports Faturacao.DBASE
Imports Faturacao.DBASE.Models
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Models.Produto
Imports Faturacao.DTOs
Imports Faturacao.ExternalServices.Domain

Namespace DBASE.Services

    ''' <summary>Descontos por tabela e lançamentos tipo de vários produtos.</summary>
    Public Class ProdutosGeralService
        Private ReadOnly CnnStr As String

        Public Sub New()
            CnnStr = BaseService.CnnStr()
        End Sub

#Region "Tabelas de descontos"

        Public Function GetAllTiposTaxasDescontos() As List(Of TipoTaxaDesconto)
            Return Bd.Ler(Of TipoTaxaDesconto)(CnnStr, "tipostaxasdesconto", "")
        End Function

        Public Function GetTiposTaxasDescontos(anoLetivo As Integer) As List(Of TipoTaxaDesconto)
            Return Bd.Ler(Of TipoTaxaDesconto)(CnnStr, "tipostaxasdesconto", "anoletivo = @ano", "ano", anoLetivo)
        End Function

        Public Sub SaveTipoTaxaDesconto(lista As List(Of TipoTaxaDesconto), utilizador As String)
            For Each t In lista
                Bd.Gravar(CnnStr, "tipostaxasdesconto", t, "anoletivo", t.AnoLetivo, "ativo", t.Ativo)
            Next
        End Sub

#End Region

#Region "Lançamentos tipo de vários produtos"

        Public Function GetListaLancTipoMultiProduto(anoLetivo As Integer) As List(Of LancTipoMultiProduto)
            Return Bd.Ler(Of LancTipoMultiProduto)(CnnStr, "lanctipomultiproduto", "anoletivo = @ano", "ano", anoLetivo)
        End Function

        Public Function GetLancTipoMultiProduto(id As Integer) As LancTipoMultiProduto
            Return Bd.LerUm(Of LancTipoMultiProduto)(CnnStr, "lanctipomultiproduto", id)
        End Function

        ''' <summary>Cria o lançamento tipo (descrição) do ano.</summary>
        Public Function SaveLancTipoMultiProduto(anoLetivo As Integer, descricao As String, utilizador As String) As LancTipoMultiProduto
            Dim l As New LancTipoMultiProduto With {.AnoLetivo = anoLetivo, .Descricao = descricao}
            Bd.Gravar(CnnStr, "lanctipomultiproduto", l, "anoletivo", anoLetivo)
            Return l
        End Function

        Public Sub RemoveLancTipoMultiProduto(id As Integer)
            Bd.X(CnnStr, "DELETE FROM linhastipomultiproduto WHERE idlanc = @id", "id", id)
            Bd.Apagar(CnnStr, "lanctipomultiproduto", id)
        End Sub

        ''' <summary>A linha do lançamento tipo com esse produto, ou Nothing.</summary>
        Public Function GetLinhaTipoMultiProduto(idProduto As String, idLanc As Integer) As LinhasTipoMultiProduto
            Dim idProd As Integer
            Integer.TryParse(idProduto, idProd)
            Return Bd.Ler(Of LinhasTipoMultiProduto)(CnnStr, "linhastipomultiproduto", "idlanc = @l AND idproduto = @p", "l", idLanc, "p", idProd).FirstOrDefault()
        End Function

        Public Sub SaveLinhasTipoMultiProduto(linhas As List(Of LinhasTipoMultiProduto), utilizador As String)
            For Each l In linhas
                Bd.Gravar(CnnStr, "linhastipomultiproduto", l, "idlanc", l.IdLancTipoMultiProduto, "idproduto", l.IdProduto)
            Next
        End Sub

        Public Sub RemoveLinhaTipoMultiProduto(id As Integer)
            Bd.Apagar(CnnStr, "linhastipomultiproduto", id)
        End Sub

        ''' <summary>As linhas do lançamento tipo como linhas de agenda (produto, descrição, preço, IVA e quantidade).</summary>
        Public Function GetLinhasAgendaTipoMultiProduto(idLanc As Integer) As List(Of LinhasAgendaTipoMultiProduto)
            Dim artigos = New API.V1.ArtigosServicos(CnnStr).GetDcArtigos(True)
            Dim lista As New List(Of LinhasAgendaTipoMultiProduto)
            For Each lt In Bd.Ler(Of LinhasTipoMultiProduto)(CnnStr, "linhastipomultiproduto", "idlanc = @l", "l", idLanc)
                Dim la As New LinhaAgenda
                la.IdProduto = lt.IdProduto.ToString()
                la.Quantidade = lt.Quantidade
                Dim a As Artigos = Nothing
                If artigos.TryGetValue(lt.IdProduto, a) Then
                    la.NomeProd = a.Descricao
                    la.Descricao = a.Descricao
                    la.Referencia = a.Referencia
                    la.Iva = a.Iva
                    la.PrecoUnitario = a.Preco
                    la.PrSD = a.Preco * lt.Quantidade
                    la.Valor = a.Preco * lt.Quantidade
                End If
                lista.Add(New LinhasAgendaTipoMultiProduto(lt.ID, la))
            Next
            Return lista
        End Function

#End Region

    End Class

    ''' <summary>Produto a faturar por nível de ensino e tipo de refeição/escalão (refeições do SIGE).</summary>
    Public Class ConfProdutoCicloService
        Private ReadOnly CnnStr As String

        Public Sub New()
            CnnStr = BaseService.CnnStr()
        End Sub

        ''' <summary>Todas as configurações (o agrupamento só muda a chave usada pelos outros métodos).</summary>
        Public Function GetAll(agrupamento As Object) As List(Of ConfProdutoCiclo)
            Return Bd.Ler(Of ConfProdutoCiclo)(CnnStr, "confprodutociclo", "")
        End Function

        ''' <summary>Chave nível + tipo de refeição/escalão → configuração.</summary>
        Public Function GetDcIdNivelTipoRefeicaoProduto(agrupamento As AgrupamentoRefeicoesSIGE) As Dictionary(Of String, ConfProdutoCiclo)
            Dim dc As New Dictionary(Of String, ConfProdutoCiclo)
            For Each c In GetAll(agrupamento)
                dc(ConfProdutoCiclo.GetKeyCicloTipoRefeicao(c.IdNivel, c.GetIdAgrupamento(agrupamento).ToString())) = c
            Next
            Return dc
        End Function

        ''' <summary>Já há outra configuração (id diferente) para o mesmo nível e tipo de refeição/escalão?</summary>
        Public Function ExisteNivel(id As Integer, idNivel As Integer, idAgrupamento As Long, agrupamento As AgrupamentoRefeicoesSIGE) As Boolean
            Return GetAll(agrupamento).Exists(Function(c) c.ID <> id AndAlso c.IdNivel = idNivel AndAlso c.GetIdAgrupamento(agrupamento) = idAgrupamento)
        End Function

        Public Function SaveConf(conf As ConfProdutoCiclo, utilizador As String) As ConfProdutoCiclo
            Bd.Gravar(CnnStr, "confprodutociclo", conf, "idproduto", conf.IdProduto)
            Return conf
        End Function

        Public Sub Remove(id As Integer)
            Bd.Apagar(CnnStr, "confprodutociclo", id)
        End Sub
    End Class

    ''' <summary>Planos de pagamento das atividades extra e repetições de planos.</summary>
    Public Class AtividadesExtraService
        Private ReadOnly CnnStr As String

        Public Sub New()
            CnnStr = BaseService.CnnStr()
        End Sub

        ''' <summary>Atividades extra do ano com o plano associado.</summary>
        Public Function GetAtividadesAssociadasPlano(anoLetivo As Integer) As List(Of AtividadeExtraPlano)
            Dim lista As New List(Of AtividadeExtraPlano)
            For Each r As DataRow In Bd.Q(CnnStr, "SELECT fkatividade, fkplano, descricao FROM atividadesextraplano WHERE anoletivo = @ano ORDER BY descricao", "ano", anoLetivo).Rows
                lista.Add(New AtividadeExtraPlano(CInt(r("fkatividade")), CInt(r("fkplano")), Bd.Texto(r, "descricao")))
            Next
            Return lista
        End Function

        ''' <summary>Grava a associação atividade → plano do ano (sem plano, a atividade fica na lista sem plano).</summary>
        Public Sub SaveConfAtividadePlano(anoLetivo As Integer, lista As List(Of AtividadeExtraPlano), utilizador As String)
            For Each a In lista
                If a.FkPlano <= 0 Then
                    Bd.X(CnnStr, "UPDATE atividadesextraplano SET fkplano = 0, utilizador = @u WHERE anoletivo = @ano AND fkatividade = @at", "ano", anoLetivo, "at", a.FkAtividade, "u", If(utilizador, ""))
                Else
                    Bd.X(CnnStr, "INSERT INTO atividadesextraplano (anoletivo, fkatividade, fkplano, descricao, utilizador) VALUES (@ano, @at, @p, @d, @u) " &
                         "ON CONFLICT (anoletivo, fkatividade) DO UPDATE SET fkplano = EXCLUDED.fkplano, descricao = EXCLUDED.descricao, utilizador = EXCLUDED.utilizador",
                         "ano", anoLetivo, "at", a.FkAtividade, "p", a.FkPlano, "d", If(a.DescricaoAtividade, ""), "u", If(utilizador, ""))
                End If
                ' Cada alteração fica no log da aplicação, que o "Ver logs" da configuração (JLogAtividadesExtra) mostra.
                Call New Global.Faturacao.Logs.LogsService(CnnStr).GravaLogGeneralizado("", "Configurar Atividades", "Atividade extra " & a.DescricaoAtividade, "Plano " & a.FkPlano, If(utilizador, ""))
            Next
        End Sub

        Public Function GetPlanoAtividadesRepeticoes(idPlano As Integer) As List(Of PlanoAtividadesRepeticoes)
            Return Bd.Ler(Of PlanoAtividadesRepeticoes)(CnnStr, "planoatividadesrepeticoes", "fkplano = @p", "p", idPlano).
                OrderBy(Function(x) x.NumRepeticoes).ToList()
        End Function

        Public Function SavePlanoAtividadesRepeticoes(rep As PlanoAtividadesRepeticoes, utilizador As String) As PlanoAtividadesRepeticoes
            Bd.Gravar(CnnStr, "planoatividadesrepeticoes", rep, "fkplano", rep.FkPlano)
            Return rep
        End Function

        Public Sub DeletePlanoAtividadesRepeticoes(id As Integer)
            Bd.Apagar(CnnStr, "planoatividadesrepeticoes", id)
        End Sub
    End Class

End Namespace
