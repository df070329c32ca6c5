' The product's back end (replaces the Faturacao library): configuration services of Faturacao.Services:
' ConfiguracoesGeraisService, IvaService, FamiliasService, PermissoesService and MultasServices.
Imports System.Data
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Servicos

Namespace Services

    ''' <summary>General invoicing settings (one record in table configuracoes_gerais, stored as JSON).</summary>
    Public Class ConfiguracoesGeraisService

        ''' <summary>
        ''' Protected so that derived classes use the same connection string.
        ''' </summary>
        Protected ReadOnly _cnn As String

        Public Sub New(cnn As String)
            _cnn = cnn
        End Sub

        ''' <summary>
        ''' The settings are a single JSON document in row id 1. A missing row, NULL or empty text
        ''' yields a newly built object, never Nothing.
        ''' </summary>
        Public Function GetConfiguracoesGerais() As ConfiguracoesGerais
            Dim v = BaseDados.Escalar(_cnn, "SELECT dados FROM configuracoes_gerais WHERE id = 1")
            Dim cfg As ConfiguracoesGerais = Nothing
            If v IsNot Nothing AndAlso v.ToString() <> "" Then
                cfg = ServiceStack.Text.JsonSerializer.DeserializeFromString(Of ConfiguracoesGerais)(v.ToString())
            End If
            If cfg Is Nothing Then cfg = Novo(Of ConfiguracoesGerais)()
            ' When LstIBANs is absent, it gets a new instance of its declared type so callers can
            ' add to it directly. MovsBanc gets the same treatment only when the type declares
            ' that property.
            If Le(cfg, "LstIBANs") Is Nothing Then Atribui(cfg, "LstIBANs", NovoObjeto(cfg.GetType().GetProperty("LstIBANs").PropertyType))
            Dim pMovs = cfg.GetType().GetProperty("MovsBanc")
            If pMovs IsNot Nothing AndAlso Le(cfg, "MovsBanc") Is Nothing Then pMovs.SetValue(cfg, NovoObjeto(pMovs.PropertyType))
            Return cfg
        End Function

        Public Function SaveConfiguracoesGerais(cfg As ConfiguracoesGerais) As ConfiguracoesGerais
            ' The whole object is serialized, so every property is overwritten on save; there is
            ' no partial update.
            Dim json = ServiceStack.Text.JsonSerializer.SerializeToString(cfg)
            ' The upsert on id 1 keeps the table at a single settings row, whether or not the row
            ' existed before.
            BaseDados.X(_cnn, "INSERT INTO configuracoes_gerais (id, dados) VALUES (1, @p0) ON CONFLICT (id) DO UPDATE SET dados = EXCLUDED.dados", json)
            ' Reading the row back returns the stored form with the empty lists filled in, not the
            ' caller's instance.
            Return GetConfiguracoesGerais()
        End Function

    End Class

    ''' <summary>VAT codes and rates (table taxas_iva).</summary>
    Public Class IvaService

        ''' <summary>
        ''' Unlike the other services, this one takes the connection on each call and keeps no
        ''' state. Rows come highest rate first, with ties ordered by code.
        ''' </summary>
        Public Function GetListaTaxaIva(cnn As String) As List(Of CodigosIVA)
            Dim dt = BaseDados.Q(cnn, "SELECT * FROM taxas_iva ORDER BY taxa DESC, cod_iva")
            Dim lista As New List(Of CodigosIVA)
            For Each r As DataRow In dt.Rows
                Dim c = Novo(Of CodigosIVA)()
                Atribui(c, "CodIva", Val(r, "cod_iva", ""))
                Atribui(c, "Descricao", Val(r, "descricao", ""))
                Atribui(c, "Taxa", Val(r, "taxa", 0D))
                Atribui(c, "TipoTaxa", Val(r, "tipo_taxa", ""))
                Atribui(c, "MotivoIsencao", Val(r, "motivo_isencao", ""))
                Atribui(c, "CodigoMotivoIsencao", Val(r, "codigo_motivo_isencao", ""))
                lista.Add(c)
            Next
            Return lista
        End Function

        ''' <summary>Distinct rates: ID = rate, Descricao = "23%".</summary>
        Public Function GetDTTaxasIva(cnn As String) As DataTable
            Dim dt As New DataTable()
            dt.Columns.Add("ID", GetType(Integer))
            dt.Columns.Add("Descricao", GetType(String))
            ' CInt rounds half to even, so 5.5 becomes 6 and 6.5 also becomes 6. Distinct then
            ' merges codes that share a rate, so two codes at 23 give a single row 23 / "23%", in
            ' the query's descending order.
            For Each taxa In GetListaTaxaIva(cnn).Select(Function(c) CInt(LeDecimal(c, "Taxa"))).Distinct()
                dt.Rows.Add(taxa, taxa & "%")
            Next
            ' AcceptChanges marks the added rows as unchanged, so a bound grid starts with no
            ' pending changes.
            dt.AcceptChanges()
            Return dt
        End Function

        ''' <summary>VAT codes: ID = code, Descricao = the code's description.</summary>
        Public Function GetDTCodigoTaxasIva(lista As List(Of CodigosIVA)) As DataTable
            Dim dt As New DataTable()
            dt.Columns.Add("ID", GetType(String))
            dt.Columns.Add("Descricao", GetType(String))
            ' A Nothing list gives an empty table that still has both columns.
            For Each c In If(lista, New List(Of CodigosIVA))
                dt.Rows.Add(LeTexto(c, "CodIva"), LeTexto(c, "Descricao"))
            Next
            dt.AcceptChanges()
            Return dt
        End Function

        ''' <summary>Exemption reasons of the exempt codes: ID = reason code, Descricao = reason.</summary>
        Public Function GetDTMotivosIsencaoIva(lista As List(Of CodigosIVA)) As DataTable
            Dim dt As New DataTable()
            dt.Columns.Add("ID", GetType(String))
            dt.Columns.Add("Descricao", GetType(String))
            Dim vistos As New HashSet(Of String)
            For Each c In If(lista, New List(Of CodigosIVA))
                Dim motivo = LeTexto(c, "MotivoIsencao")
                Dim cod = LeTexto(c, "CodigoMotivoIsencao")
                ' Codes with no exemption reason are skipped. HashSet.Add returns False for a
                ' reason code already seen, so the first code carrying a reason wins, and two
                ' codes sharing reason code X give one row "X - reason".
                If motivo = "" OrElse Not vistos.Add(cod) Then Continue For
                dt.Rows.Add(cod, cod & " - " & motivo)
            Next
            dt.AcceptChanges()
            Return dt
        End Function

    End Class

    ''' <summary>Product families (table familias) and subfamilies (subfamilias).
    ''' Saves return the error text ("" when they succeed).</summary>
    Public Class FamiliasService

        Private ReadOnly _cnn As String

        Public Sub New(cnn As String)
            _cnn = cnn
        End Sub

        Public Function GetFamilias() As List(Of Familias)
            Dim lista As New List(Of Familias)
            For Each r As DataRow In BaseDados.Q(_cnn, "SELECT familia, descricao FROM familias ORDER BY familia").Rows
                Dim f = Novo(Of Familias)()
                Atribui(f, "Familia", Val(r, "familia", ""))
                Atribui(f, "Descricao", Val(r, "descricao", ""))
                lista.Add(f)
            Next
            Return lista
        End Function

        Public Function GetSubFamilias(familia As String) As List(Of SubFamilias)
            Dim lista As New List(Of SubFamilias)
            ' A Nothing family is sent as "", which matches only subfamilies stored with an empty
            ' family.
            For Each r As DataRow In BaseDados.Q(_cnn, "SELECT familia, subfamilia, descricao FROM subfamilias WHERE familia = @p0 ORDER BY subfamilia", If(familia, "")).Rows
                Dim s = Novo(Of SubFamilias)()
                Atribui(s, "Familia", Val(r, "familia", ""))
                Atribui(s, "SubFamilia", Val(r, "subfamilia", ""))
                Atribui(s, "Descricao", Val(r, "descricao", ""))
                lista.Add(s)
            Next
            Return lista
        End Function

        ''' <summary>Families for a list: ID = code, Descricao = description.</summary>
        Public Function GetDTFamilia() As DataTable
            Dim dt As New DataTable()
            dt.Columns.Add("ID", GetType(String))
            dt.Columns.Add("Descricao", GetType(String))
            ' The blank first row lets a bound list show no selection.
            dt.Rows.Add("", "")
            For Each f In GetFamilias()
                dt.Rows.Add(LeTexto(f, "Familia"), LeTexto(f, "Descricao"))
            Next
            dt.AcceptChanges()
            Return dt
        End Function

        Public Function GetDTSubFamilias(familia As String) As DataTable
            Dim dt As New DataTable()
            dt.Columns.Add("ID", GetType(String))
            dt.Columns.Add("Descricao", GetType(String))
            ' Adds the same blank first row as GetDTFamilia.
            dt.Rows.Add("", "")
            For Each s In GetSubFamilias(familia)
                dt.Rows.Add(LeTexto(s, "SubFamilia"), LeTexto(s, "Descricao"))
            Next
            dt.AcceptChanges()
            Return dt
        End Function

        Public Function GravaFamilia(familia As Familias) As String
            ' Code and description are trimmed before both the checks and storage, so
            ' whitespace-only input counts as missing.
            Dim cod = LeTexto(familia, "Familia").Trim()
            Dim desc = LeTexto(familia, "Descricao").Trim()
            If cod = "" Then Return "Indique o código da família"
            If desc = "" Then Return "Indique a descrição da família"
            Try
                ' The upsert is keyed on familia, so saving an existing code changes only its
                ' description. Database errors are returned as the message text instead of being
                ' thrown.
                BaseDados.X(_cnn, "INSERT INTO familias (familia, descricao) VALUES (@p0, @p1) ON CONFLICT (familia) DO UPDATE SET descricao = EXCLUDED.descricao", cod, desc)
                Return ""
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

        Public Function GravaSubFamilia(subFamilia As SubFamilias) As String
            Dim fam = LeTexto(subFamilia, "Familia").Trim()
            Dim cod = LeTexto(subFamilia, "SubFamilia").Trim()
            Dim desc = LeTexto(subFamilia, "Descricao").Trim()
            If fam = "" Then Return "Indique a família"
            If cod = "" Then Return "Indique o código da subfamília"
            If desc = "" Then Return "Indique a descrição da subfamília"
            Try
                ' The key is the pair of family and subfamily, so the same subfamily code can
                ' exist under different families.
                BaseDados.X(_cnn, "INSERT INTO subfamilias (familia, subfamilia, descricao) VALUES (@p0, @p1, @p2) " &
                        "ON CONFLICT (familia, subfamilia) DO UPDATE SET descricao = EXCLUDED.descricao", fam, cod, desc)
                Return ""
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

        ''' <summary>Deletes the family (and its subfamilies) if no product uses it.</summary>
        Public Function ApagarFamilia(familia As Familias) As String
            Dim cod = LeTexto(familia, "Familia")
            Dim usados As Integer = 0
            Try
                ' Counts non-cancelled products whose dados text starts with "{" and whose JSON
                ' Familia field equals the code.
                usados = CInt(BaseDados.Escalar(_cnn, "SELECT count(*) FROM artigos WHERE NOT anulado AND dados LIKE '{%' AND (dados::json->>'Familia') = @p0", cod))
            Catch ex As Npgsql.PostgresException
                ' Any PostgreSQL error in the count, for instance a dados value that fails the
                ' JSON cast, is treated as zero uses, and the deletion goes ahead.
                usados = 0
            End Try
            If usados > 0 Then Return "A família " & cod & " está associada a " & usados & " produto(s)"
            ' Subfamilies are removed before the family. Unlike the saves, errors in these deletes
            ' are not caught and reach the caller.
            BaseDados.X(_cnn, "DELETE FROM subfamilias WHERE familia = @p0", cod)
            BaseDados.X(_cnn, "DELETE FROM familias WHERE familia = @p0", cod)
            Return ""
        End Function

        Public Function ApagarSubFamilia(subFamilia As SubFamilias) As String
            ' Always returns ""; a pair that matches no row simply deletes nothing.
            BaseDados.X(_cnn, "DELETE FROM subfamilias WHERE familia = @p0 AND subfamilia = @p1", LeTexto(subFamilia, "Familia"), LeTexto(subFamilia, "SubFamilia"))
            Return ""
        End Function

    End Class

    ''' <summary>Staff (table utilizadores of the users connection) and their permissions per feature.</summary>
    Public Class PermissoesService

        Private ReadOnly _cnn As String
        ''' <summary>
        ''' Permissions are read and written through _cnn, while staff names come from this second
        ''' connection, so the two tables can live in different databases.
        ''' </summary>
        Private ReadOnly _cnnUtilizadores As String

        Public Sub New(cnn As String, cnnUtilizadores As String)
            _cnn = cnn
            _cnnUtilizadores = cnnUtilizadores
        End Sub

        ''' <summary>Features with configurable permission (the names of the TipoFuncionalidade enum).</summary>
        Private Shared Function Funcionalidades() As Array
            ' Every enum value becomes one permission entry, so adding a value to
            ' TipoFuncionalidade adds an entry for each staff member with no change here.
            Return [Enum].GetValues(GetType(TipoFuncionalidade))
        End Function

        ''' <summary>
        ''' Id and IdFuncionario both receive the staff id. The Permissoes list is created when it
        ''' is Nothing, and its item type is taken from the property's first generic argument. Each
        ''' feature then gets one item, looked up by enum name, defaulting to False when no row is
        ''' stored.
        ''' </summary>
        Private Function Monta(id As Integer, nome As String, permitidas As Dictionary(Of String, Boolean)) As FuncionarioPermissoes
            Dim f = Novo(Of FuncionarioPermissoes)()
            Atribui(f, "Id", id)
            Atribui(f, "IdFuncionario", id)
            Atribui(f, "Nome", nome)
            Dim pPerm = f.GetType().GetProperty("Permissoes")
            Dim lista = TryCast(Le(f, "Permissoes"), IList)
            If lista Is Nothing AndAlso pPerm IsNot Nothing Then
                lista = CType(NovoObjeto(pPerm.PropertyType), IList)
                pPerm.SetValue(f, lista)
            End If
            If lista IsNot Nothing Then
                Dim tipoItem = pPerm.PropertyType.GetGenericArguments()(0)
                For Each func In Funcionalidades()
                    Dim p = NovoObjeto(tipoItem)
                    Atribui(p, "Funcionalidade", func)
                    Atribui(p, "Permite", permitidas.ValorOu(func.ToString(), False))
                    lista.Add(p)
                Next
            End If
            Return f
        End Function

        Private Function Permissoes(ids As IEnumerable(Of Integer)) As Dictionary(Of Integer, Dictionary(Of String, Boolean))
            Dim dic As New Dictionary(Of Integer, Dictionary(Of String, Boolean))
            ' A single query covers all ids through PostgreSQL's ANY on the array parameter. Rows
            ' are grouped per staff id by feature name, and a later row with the same feature
            ' overwrites an earlier one.
            For Each r As DataRow In BaseDados.Q(_cnn, "SELECT * FROM permissoes_funcionario WHERE id_funcionario = ANY(@p0)", ids.ToArray()).Rows
                Dim id = Val(r, "id_funcionario", 0)
                If Not dic.ContainsKey(id) Then dic(id) = New Dictionary(Of String, Boolean)
                dic(id)(Val(r, "funcionalidade", "")) = Val(r, "permite", False)
            Next
            Return dic
        End Function

        Public Function GetAllPessoalConfiguracoes() As List(Of FuncionarioPermissoes)
            ' Only active users are included, ordered by name; their permissions come from one
            ' query rather than one query per person.
            Dim pessoal = BaseDados.Q(_cnnUtilizadores, "SELECT id, nome FROM utilizadores WHERE ativo ORDER BY nome")
            Dim ids = (From r As DataRow In pessoal.Rows Select Val(r, "id", 0)).ToList()
            Dim perms = Permissoes(ids)
            Return (From r As DataRow In pessoal.Rows
                    Let id = Val(r, "id", 0)
                    Select Monta(id, Val(r, "nome", ""), perms.ValorOu(id, New Dictionary(Of String, Boolean)))).ToList()
        End Function

        Public Function GetFuncionarioConfiguracoes(idFuncionario As Integer) As FuncionarioPermissoes
            ' An unknown id yields an empty name with every feature set to False, not Nothing.
            Dim nome = BaseDados.Escalar(_cnnUtilizadores, "SELECT nome FROM utilizadores WHERE id = @p0", idFuncionario)
            Dim perms = Permissoes({idFuncionario})
            Return Monta(idFuncionario, If(nome Is Nothing, "", nome.ToString()), perms.ValorOu(idFuncionario, New Dictionary(Of String, Boolean)))
        End Function

        ''' <summary>Saves each staff member's permissions and returns the staff list read again.</summary>
        Public Function SetFuncionariosConfiguracoes(lista As List(Of FuncionarioPermissoes)) As List(Of FuncionarioPermissoes)
            For Each f In If(lista, New List(Of FuncionarioPermissoes))
                ' The id comes from Id first, then IdFuncionario, then a name lookup that takes
                ' the lowest matching id. A member with no match is skipped without any message.
                Dim id As Integer = CInt(LeDecimal(f, "Id"))
                If id = 0 Then id = CInt(LeDecimal(f, "IdFuncionario"))
                If id = 0 Then
                    ' With no id in the model, the staff member is found by name.
                    Dim v = BaseDados.Escalar(_cnnUtilizadores, "SELECT id FROM utilizadores WHERE nome = @p0 ORDER BY id LIMIT 1", LeTexto(f, "Nome"))
                    If v Is Nothing Then Continue For
                    id = CInt(v)
                End If
                For Each p In TryCast(Le(f, "Permissoes"), IEnumerable)
                    ' Each feature is upserted on the pair of staff id and feature name, so
                    ' features absent from the model keep their stored value.
                    BaseDados.X(_cnn, "INSERT INTO permissoes_funcionario (id_funcionario, funcionalidade, permite) VALUES (@p0, @p1, @p2) " &
                            "ON CONFLICT (id_funcionario, funcionalidade) DO UPDATE SET permite = EXCLUDED.permite",
                      id, LeTexto(p, "Funcionalidade"), CBool(Le(p, "Permite", False)))
                Next
            Next
            ' Returns every active staff member, read again, not only the ones just saved.
            Return GetAllPessoalConfiguracoes()
        End Function

        ''' <summary>User names by id (id as text -> name).</summary>
        Public Shared Function GetUtilizadores(ids As IEnumerable(Of String), cnnUtilizadores As String) As Dictionary(Of String, String)
            Return Logs.LogsService.NomesUtilizadores(ids, cnnUtilizadores)
        End Function

        Public Shared Function GetUtilizadores(ids As IEnumerable(Of Integer), cnnUtilizadores As String) As Dictionary(Of String, String)
            ' Integer ids are turned into text so both overloads return the same text-keyed
            ' dictionary.
            Return Logs.LogsService.NomesUtilizadores(ids.Select(Function(x) x.ToString()), cnnUtilizadores)
        End Function

    End Class

    ''' <summary>Settings of late-payment fines (table multas).</summary>
    Public Class MultasServices

        Private ReadOnly _cnn As String

        Public Sub New(cnn As String)
            _cnn = cnn
        End Sub

        Private Shared Function IdDe(multa As Object) As Integer
            Return CInt(LeDecimal(multa, "Id"))
        End Function

        ''' <summary>
        ''' Every read of this property queries the table again; rows are ordered by the start day,
        ''' then the end day, then id.
        ''' </summary>
        Public ReadOnly Property GetMultas As List(Of Multa)
            Get
                Dim lista As New List(Of Multa)
                For Each r As DataRow In BaseDados.Q(_cnn, "SELECT * FROM multas ORDER BY dia_de, dia_ate, id").Rows
                    Dim m = Novo(Of Multa)()
                    Atribui(m, "Id", Val(r, "id", 0))
                    Atribui(m, "DiaDe", Val(r, "dia_de", 0D))
                    Atribui(m, "DiaAte", Val(r, "dia_ate", 0D))
                    Atribui(m, "ByMontante", Val(r, "by_montante", False))
                    Atribui(m, "Montante", Val(r, "montante", 0D))
                    Atribui(m, "Taxa", Val(r, "taxa", 0D))
                    lista.Add(m)
                Next
                Return lista
            End Get
        End Property

        Public Function ExisteConfig() As Boolean
            ' count(*) returns a 64-bit value, hence the CLng before the comparison.
            Return CLng(BaseDados.Escalar(_cnn, "SELECT count(*) FROM multas")) > 0
        End Function

        ''' <summary>Saves the fine: updates it if it has an id, else adds it (or replaces the one with the same day range).</summary>
        Public Sub SaveMulta(multa As Object)
            If multa Is Nothing Then Exit Sub
            Dim id = IdDe(multa)
            ' CObj boxes the Boolean, so the array is inferred as Object and holds the decimals
            ' and the flag together, in the order of @p0 to @p4.
            Dim valores = {LeDecimal(multa, "DiaDe"), LeDecimal(multa, "DiaAte"), CObj(CBool(Le(multa, "ByMontante", False))), LeDecimal(multa, "Montante"), LeDecimal(multa, "Taxa")}
            ' RETURNING id lets the row count show whether the id existed. One row means the fine
            ' was updated and the method is done; none means the id was not found, and the fine is
            ' inserted below as a new row with a new id.
            If id > 0 AndAlso BaseDados.Q(_cnn, "UPDATE multas SET dia_de = @p0, dia_ate = @p1, by_montante = @p2, montante = @p3, taxa = @p4 WHERE id = @p5 RETURNING id",
                                valores(0), valores(1), valores(2), valores(3), valores(4), id).Rows.Count > 0 Then Exit Sub
            ' Only for a model type without an Id property is an existing fine with the same
            ' dia_de and dia_ate deleted first, so the insert replaces it. A model whose Id is 0
            ' just adds another row.
            If id = 0 AndAlso multa.GetType().GetProperty("Id") Is Nothing Then
                BaseDados.X(_cnn, "DELETE FROM multas WHERE dia_de = @p0 AND dia_ate = @p1", valores(0), valores(1))
            End If
            Dim novoId = BaseDados.Escalar(_cnn, "INSERT INTO multas (dia_de, dia_ate, by_montante, montante, taxa) VALUES (@p0, @p1, @p2, @p3, @p4) RETURNING id",
                                 valores(0), valores(1), valores(2), valores(3), valores(4))
            ' The generated id is written back into the caller's object, so saving the same object
            ' again updates it instead of inserting.
            Atribui(multa, "Id", novoId)
        End Sub

        Public Sub DeleteMulta(multa As Object)
            If multa Is Nothing Then Exit Sub
            Dim id = IdDe(multa)
            If id > 0 Then
                BaseDados.X(_cnn, "DELETE FROM multas WHERE id = @p0", id)
            Else
                BaseDados.X(_cnn, "DELETE FROM multas WHERE dia_de = @p0 AND dia_ate = @p1 AND taxa = @p2", LeDecimal(multa, "DiaDe"), LeDecimal(multa, "DiaAte"), LeDecimal(multa, "Taxa"))
            End If
        End Sub

    End Class

End Namespace
