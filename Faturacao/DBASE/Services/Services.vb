' Data services of Faturacao.DBASE.Services: discount tables, multi-product standard entries,
' the product to invoice per school level (SIGE meals) and plans of the extra activities, on PostgreSQL.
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

    ''' <summary>Discounts per table and multi-product standard entries.</summary>
    Public Class ProdutosGeralService
        ''' <summary>
        ''' Connection string read once from BaseService when the instance is built and reused by
        ''' every query in this class, so a change to the configured connection only takes effect in
        ''' instances created afterwards.
        ''' </summary>
        Private ReadOnly CnnStr As String

        Public Sub New()
            CnnStr = BaseService.CnnStr()
        End Sub

#Region "Tabelas de descontos"

        Public Function GetAllTiposTaxasDescontos() As List(Of TipoTaxaDesconto)
            ' Empty filter text, so every discount type of every school year comes back.
            Return Bd.Ler(Of TipoTaxaDesconto)(CnnStr, "tipostaxasdesconto", "")
        End Function

        Public Function GetTiposTaxasDescontos(anoLetivo As Integer) As List(Of TipoTaxaDesconto)
            Return Bd.Ler(Of TipoTaxaDesconto)(CnnStr, "tipostaxasdesconto", "anoletivo = @ano", "ano", anoLetivo)
        End Function

        Public Sub SaveTipoTaxaDesconto(lista As List(Of TipoTaxaDesconto), utilizador As String)
            ' Each item is written by its own call, in list order, with its year and active flag
            ' passed alongside the row; an empty list writes nothing.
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

        ''' <summary>Creates the year's standard entry (description).</summary>
        Public Function SaveLancTipoMultiProduto(anoLetivo As Integer, descricao As String, utilizador As String) As LancTipoMultiProduto
            ' Only the year and the description are set here; every other field of the new entry
            ' keeps its default until the write, and the same object is handed back to the caller.
            Dim l As New LancTipoMultiProduto With {.AnoLetivo = anoLetivo, .Descricao = descricao}
            Bd.Gravar(CnnStr, "lanctipomultiproduto", l, "anoletivo", anoLetivo)
            Return l
        End Function

        Public Sub RemoveLancTipoMultiProduto(id As Integer)
            ' Lines pointing at the entry through idlanc are deleted first, so no line is left
            ' referring to a header that no longer exists.
            Bd.X(CnnStr, "DELETE FROM linhastipomultiproduto WHERE idlanc = @id", "id", id)
            Bd.Apagar(CnnStr, "lanctipomultiproduto", id)
        End Sub

        ''' <summary>The standard entry's line with that product, or Nothing.</summary>
        Public Function GetLinhaTipoMultiProduto(idProduto As String, idLanc As Integer) As LinhasTipoMultiProduto
            ' A product id that is not a valid integer leaves idProd at 0, so the search then
            ' looks for product 0; for example "A12" gives idproduto = 0.
            Dim idProd As Integer
            Integer.TryParse(idProduto, idProd)
            ' FirstOrDefault returns the first match when several lines share the same entry and
            ' product, and Nothing when none matches.
            Return Bd.Ler(Of LinhasTipoMultiProduto)(CnnStr, "linhastipomultiproduto", "idlanc = @l AND idproduto = @p", "l", idLanc, "p", idProd).FirstOrDefault()
        End Function

        Public Sub SaveLinhasTipoMultiProduto(linhas As List(Of LinhasTipoMultiProduto), utilizador As String)
            For Each l In linhas
                ' The entry id and the product id of each line are passed along with the row on
                ' every call; an empty list writes nothing.
                Bd.Gravar(CnnStr, "linhastipomultiproduto", l, "idlanc", l.IdLancTipoMultiProduto, "idproduto", l.IdProduto)
            Next
        End Sub

        Public Sub RemoveLinhaTipoMultiProduto(id As Integer)
            Bd.Apagar(CnnStr, "linhastipomultiproduto", id)
        End Sub

        ''' <summary>The standard entry's lines as agenda lines (product, description, price, VAT and quantity).</summary>
        Public Function GetLinhasAgendaTipoMultiProduto(idLanc As Integer) As List(Of LinhasAgendaTipoMultiProduto)
            ' Articles are loaded once per call into a dictionary keyed by product id, so each
            ' line below is a lookup rather than another query.
            Dim artigos = New API.V1.ArtigosServicos(CnnStr).GetDcArtigos(True)
            Dim lista As New List(Of LinhasAgendaTipoMultiProduto)
            For Each lt In Bd.Ler(Of LinhasTipoMultiProduto)(CnnStr, "linhastipomultiproduto", "idlanc = @l", "l", idLanc)
                Dim la As New LinhaAgenda
                ' The agenda line keeps the product id as text, while the stored line holds it as
                ' a number.
                la.IdProduto = lt.IdProduto.ToString()
                la.Quantidade = lt.Quantidade
                Dim a As Artigos = Nothing
                ' A product missing from the dictionary still produces a line, but with only
                ' product id and quantity filled in and no description, reference, VAT or price.
                If artigos.TryGetValue(lt.IdProduto, a) Then
                    la.NomeProd = a.Descricao
                    la.Descricao = a.Descricao
                    la.Referencia = a.Referencia
                    la.Iva = a.Iva
                    la.PrecoUnitario = a.Preco
                    ' PrSD and Valor both take unit price times quantity and no discount is
                    ' applied here; for example a price of 2.50 and a quantity of 4 give 10.00 in
                    ' each.
                    la.PrSD = a.Preco * lt.Quantidade
                    la.Valor = a.Preco * lt.Quantidade
                End If
                ' Each agenda line is paired with the ID of the stored line it came from, so it
                ' can be traced back to its linhastipomultiproduto row.
                lista.Add(New LinhasAgendaTipoMultiProduto(lt.ID, la))
            Next
            Return lista
        End Function

#End Region

    End Class

    ''' <summary>Product to invoice per school level and meal type/bracket (SIGE meals).</summary>
    Public Class ConfProdutoCicloService
        Private ReadOnly CnnStr As String

        Public Sub New()
            CnnStr = BaseService.CnnStr()
        End Sub

        ''' <summary>All settings. The grouping only changes the key the other methods use.</summary>
        Public Function GetAll(agrupamento As Object) As List(Of ConfProdutoCiclo)
            ' No filter, so the whole confprodutociclo table is read on every call, including each
            ' call made by the methods below.
            Return Bd.Ler(Of ConfProdutoCiclo)(CnnStr, "confprodutociclo", "")
        End Function

        ''' <summary>Key level + meal type/bracket → setting.</summary>
        Public Function GetDcIdNivelTipoRefeicaoProduto(agrupamento As AgrupamentoRefeicoesSIGE) As Dictionary(Of String, ConfProdutoCiclo)
            ' Keys come from level plus the id that the chosen grouping selects. When two settings
            ' produce the same key, the later one in read order replaces the earlier, because the
            ' indexer assigns instead of adding.
            Dim dc As New Dictionary(Of String, ConfProdutoCiclo)
            For Each c In GetAll(agrupamento)
                dc(ConfProdutoCiclo.GetKeyCicloTipoRefeicao(c.IdNivel, c.GetIdAgrupamento(agrupamento).ToString())) = c
            Next
            Return dc
        End Function

        ''' <summary>Whether another setting (different id) exists for the same level and meal type/bracket.</summary>
        Public Function ExisteNivel(id As Integer, idNivel As Integer, idAgrupamento As Long, agrupamento As AgrupamentoRefeicoesSIGE) As Boolean
            ' Passing the id of the setting being edited leaves that setting out of the check. For
            ' example, editing id 5 at level 2 finds a clash only in some other row with level 2
            ' and the same grouping id.
            Return GetAll(agrupamento).Exists(Function(c) c.ID <> id AndAlso c.IdNivel = idNivel AndAlso c.GetIdAgrupamento(agrupamento) = idAgrupamento)
        End Function

        Public Function SaveConf(conf As ConfProdutoCiclo, utilizador As String) As ConfProdutoCiclo
            ' The product id is passed with the row, and the same instance is returned to the
            ' caller.
            Bd.Gravar(CnnStr, "confprodutociclo", conf, "idproduto", conf.IdProduto)
            Return conf
        End Function

        Public Sub Remove(id As Integer)
            Bd.Apagar(CnnStr, "confprodutociclo", id)
        End Sub
    End Class

    ''' <summary>Payment plans of the extra activities and plan repetitions.</summary>
    Public Class AtividadesExtraService
        Private ReadOnly CnnStr As String

        Public Sub New()
            CnnStr = BaseService.CnnStr()
        End Sub

        ''' <summary>The year's extra activities with their plan.</summary>
        Public Function GetAtividadesAssociadasPlano(anoLetivo As Integer) As List(Of AtividadeExtraPlano)
            Dim lista As New List(Of AtividadeExtraPlano)
            ' Rows come back sorted by description in SQL. fkatividade and fkplano must not be
            ' null, because CInt of a DBNull value throws.
            For Each r As DataRow In Bd.Q(CnnStr, "SELECT fkatividade, fkplano, descricao FROM atividadesextraplano WHERE anoletivo = @ano ORDER BY descricao", "ano", anoLetivo).Rows
                lista.Add(New AtividadeExtraPlano(CInt(r("fkatividade")), CInt(r("fkplano")), Bd.Texto(r, "descricao")))
            Next
            Return lista
        End Function

        ''' <summary>Saves the activity → plan link for the year. Without a plan, the activity stays in the list with no plan.</summary>
        Public Sub SaveConfAtividadePlano(anoLetivo As Integer, lista As List(Of AtividadeExtraPlano), utilizador As String)
            For Each a In lista
                ' A plan of 0 or less clears the link by setting fkplano to 0 instead of deleting
                ' the row, so the activity stays listed. If no row exists yet for that year and
                ' activity, the UPDATE changes nothing.
                If a.FkPlano <= 0 Then
                    Bd.X(CnnStr, "UPDATE atividadesextraplano SET fkplano = 0, utilizador = @u WHERE anoletivo = @ano AND fkatividade = @at", "ano", anoLetivo, "at", a.FkAtividade, "u", If(utilizador, ""))
                Else
                    ' Upsert keyed on (anoletivo, fkatividade): a new pair is inserted, and an
                    ' existing one has its plan, description and user replaced. PostgreSQL needs a
                    ' unique constraint on those two columns for ON CONFLICT to apply.
                    Bd.X(CnnStr, "INSERT INTO atividadesextraplano (anoletivo, fkatividade, fkplano, descricao, utilizador) VALUES (@ano, @at, @p, @d, @u) " &
                         "ON CONFLICT (anoletivo, fkatividade) DO UPDATE SET fkplano = EXCLUDED.fkplano, descricao = EXCLUDED.descricao, utilizador = EXCLUDED.utilizador",
                         "ano", anoLetivo, "at", a.FkAtividade, "p", a.FkPlano, "d", If(a.DescricaoAtividade, ""), "u", If(utilizador, ""))
                End If
                ' Each change goes to the application log, which "Ver logs" in the configuration (JLogAtividadesExtra) shows.
                Call New Global.Faturacao.Logs.LogsService(CnnStr).GravaLogGeneralizado("", "Configurar Atividades", "Atividade extra " & a.DescricaoAtividade, "Plano " & a.FkPlano, If(utilizador, ""))
            Next
        End Sub

        Public Function GetPlanoAtividadesRepeticoes(idPlano As Integer) As List(Of PlanoAtividadesRepeticoes)
            ' Sorting by NumRepeticoes is done in memory after the read, in ascending order.
            Return Bd.Ler(Of PlanoAtividadesRepeticoes)(CnnStr, "planoatividadesrepeticoes", "fkplano = @p", "p", idPlano).
                OrderBy(Function(x) x.NumRepeticoes).ToList()
        End Function

        Public Function SavePlanoAtividadesRepeticoes(rep As PlanoAtividadesRepeticoes, utilizador As String) As PlanoAtividadesRepeticoes
            ' The plan id is passed with the row, and the same instance is returned.
            Bd.Gravar(CnnStr, "planoatividadesrepeticoes", rep, "fkplano", rep.FkPlano)
            Return rep
        End Function

        Public Sub DeletePlanoAtividadesRepeticoes(id As Integer)
            Bd.Apagar(CnnStr, "planoatividadesrepeticoes", id)
        End Sub
    End Class

End Namespace
