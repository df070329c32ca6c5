' Replaces the external (certified) invoicing program: clients service (saving, lookup, pending documents) and bank statement.
Imports Faturacao.ExternalServices.BdExterna
Imports Faturacao.ExternalServices.Domain

Namespace ExternalServices.WebServiceFaturacao

    ''' <summary>Saves and reads the external program's clients (ws_clientes table).</summary>
    Friend NotInheritable Class ServicoClientes

        Private Sub New()
        End Sub

        Friend Shared Sub Grava(cli As DadosCliente, cod As String, nifEscola As String)
            BdX("INSERT INTO ws_clientes (cod_entidade, nif, nome, morada, cod_postal, localidade, pais, moeda, telefone, email, nif_faturacao, num_processo, id_aluno, " &
              "aluno, parentesco, sub_zona, nif_escola, removido) VALUES (@cod, @nif, @nome, @morada, @cp, @loc, @pais, @moeda, @tel, @email, @niff, @proc, @idal, @aluno, " &
              "@par, @zona, @escola, false) ON CONFLICT (cod_entidade) DO UPDATE SET nif = EXCLUDED.nif, nome = EXCLUDED.nome, morada = EXCLUDED.morada, " &
              "cod_postal = EXCLUDED.cod_postal, localidade = EXCLUDED.localidade, pais = EXCLUDED.pais, moeda = EXCLUDED.moeda, telefone = EXCLUDED.telefone, " &
              "email = EXCLUDED.email, nif_faturacao = EXCLUDED.nif_faturacao, num_processo = EXCLUDED.num_processo, id_aluno = EXCLUDED.id_aluno, aluno = EXCLUDED.aluno, " &
              "parentesco = EXCLUDED.parentesco, sub_zona = EXCLUDED.sub_zona, removido = false",
              Par("cod", cod), Par("nif", If(cli.Nif, "")), Par("nome", If(cli.Nome, "")), Par("morada", If(cli.Morada, "")), Par("cp", If(cli.CodPostal, "")),
              Par("loc", If(cli.Localidade, "")), Par("pais", If(String.IsNullOrEmpty(cli.Country), "PT", cli.Country)), Par("moeda", If(String.IsNullOrEmpty(cli.Moeda), "EUR", cli.Moeda)),
              Par("tel", If(cli.Telefone, "")), Par("email", EmailDe(cli)), Par("niff", If(cli.NIFFaturacao, "")), Par("proc", MotorFaturacao.Inteiro(cli.NumProcesso)),
              Par("idal", MotorFaturacao.Inteiro(cli.IdAluno)), Par("aluno", cli.Aluno), Par("par", If(cli.Parentesco, "")), Par("zona", If(cli.SubZona, "")), Par("escola", If(nifEscola, "")))
        End Sub

        Private Shared Function EmailDe(cli As DadosCliente) As String
            If Not String.IsNullOrEmpty(cli.Email) Then Return cli.Email
            If cli.ListaEmails IsNot Nothing AndAlso cli.ListaEmails.Count > 0 Then Return String.Join(";", cli.ListaEmails)
            Return ""
        End Function

        Friend Shared Function ParaCliente(r As DataRow) As DadosCliente
            Dim c As New DadosCliente()
            c.CodEntidade = LeS(r, "cod_entidade")
            c.Nif = LeS(r, "nif")
            c.Nome = LeS(r, "nome")
            c.Morada = LeS(r, "morada")
            c.CodPostal = LeS(r, "cod_postal")
            c.Localidade = LeS(r, "localidade")
            c.Country = LeS(r, "pais")
            c.Moeda = LeS(r, "moeda")
            c.Telefone = LeS(r, "telefone")
            c.Email = LeS(r, "email")
            c.ListaEmails = LeS(r, "email").Split({";"c, ","c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(x) x.Trim()).ToList()
            c.NIFFaturacao = LeS(r, "nif_faturacao")
            c.NumProcesso = LeI(r, "num_processo")
            c.IdAluno = LeI(r, "id_aluno")
            c.Aluno = LeB(r, "aluno")
            c.Parentesco = LeS(r, "parentesco")
            c.SubZona = LeS(r, "sub_zona")
            c.ConsumidorFinal = LeB(r, "consumidor_final")
            Return c
        End Function

        Friend Shared Function Le(sqlCondicao As String, ParamArray ps() As Object) As List(Of DadosCliente)
            Dim dt = BdQ("SELECT * FROM ws_clientes WHERE NOT removido" & sqlCondicao & " ORDER BY nome", ps)
            Return dt.Rows.Cast(Of DataRow).Select(Function(r) ParaCliente(r)).ToList()
        End Function

    End Class

End Namespace

Namespace ExternalServices.WebServiceFaturacao.Clientes

    ''' <summary>Plain answer (success and message).</summary>
    Public Class RespostaSimples
        Public Property Success As Boolean
        Public Property Message As String = ""
    End Class

    ''' <summary>
    ''' Clients service of the external invoicing program.
    ''' </summary>
    Public Class WsFaturacaoClientes

        Private ReadOnly _acesso As Object

        Public Sub New(acesso As Object)
            _acesso = acesso
        End Sub

        Private ReadOnly Property NifEscola As String
            Get
                Return MotorFaturacao.Texto(Membro(_acesso, "Nif"))
            End Get
        End Property

        Public Function GetCliente(codEntidade As String, ByRef msg As String) As DadosCliente
            msg = ""
            Try
                Dim lst = ServicoClientes.Le(" AND cod_entidade = @c", Par("c", If(codEntidade, "")))
                If lst.Count = 0 Then msg = "O cliente " & codEntidade & " não existe." : Return Nothing
                Return lst(0)
            Catch ex As Exception
                msg = ex.Message
                Return Nothing
            End Try
        End Function

        ''' <summary>Client by NIF (or, failing that, by code).</summary>
        Public Function GetClienteNif(nif As String, ByRef msg As String) As DadosCliente
            msg = ""
            Try
                Dim lst = ServicoClientes.Le(" AND (nif = @n OR cod_entidade = @n)", Par("n", If(nif, "")))
                If lst.Count = 0 Then Return Nothing
                Return If(lst.FirstOrDefault(Function(x) x.Nif = nif), lst(0))
            Catch ex As Exception
                msg = ex.Message
                Return Nothing
            End Try
        End Function

        Public Function GetListaClientes(ByRef msg As String) As List(Of DadosCliente)
            msg = ""
            Try
                Return ServicoClientes.Le("")
            Catch ex As Exception
                msg = ex.Message
                Return New List(Of DadosCliente)
            End Try
        End Function

        ''' <summary>Clients whose NIF or code is in the list.</summary>
        Public Function GetClientesListaIds(ids As List(Of String), ByRef msg As String) As List(Of DadosCliente)
            msg = ""
            Try
                If ids Is Nothing OrElse ids.Count = 0 Then Return New List(Of DadosCliente)
                Return ServicoClientes.Le(" AND (nif = ANY(@ids) OR cod_entidade = ANY(@ids))", Par("ids", ids.ToArray()))
            Catch ex As Exception
                msg = ex.Message
                Return New List(Of DadosCliente)
            End Try
        End Function

        Public Function GuardarCliente(cli As DadosCliente, ByRef msg As String) As DadosCliente
            msg = ""
            Try
                If cli Is Nothing Then msg = "Cliente não indicado." : Return Nothing
                If String.IsNullOrWhiteSpace(cli.Nome) Then msg = "O nome do cliente é obrigatório." : Return Nothing
                Dim cod As String = If(cli.CodEntidade, "").ToString().Trim()
                If cod = "" AndAlso Not String.IsNullOrEmpty(cli.CodCliAtribuir) Then cod = cli.CodCliAtribuir.Trim()
                If cod = "" Then cod = MotorFaturacao.GaranteCliente(cli)
                ServicoClientes.Grava(cli, cod, NifEscola)
                Return GetCliente(cod, msg)
            Catch ex As Exception
                msg = ex.Message
                Return Nothing
            End Try
        End Function

        Public Sub GuardarListaClientes(lista As List(Of DadosCliente), ByRef msg As String)
            msg = ""
            Dim erros As New List(Of String)
            For Each c In If(lista, New List(Of DadosCliente))
                Dim m As String = ""
                GuardarCliente(c, m)
                If m <> "" Then erros.Add(c.Nome & ": " & m)
            Next
            msg = String.Join(vbNewLine, erros)
        End Sub

        ''' <summary>Removes the client (by NIF or code). A client with documents is only marked as removed.</summary>
        Public Function RemoveCliente(nifOuCodigo As String, ByRef msg As String) As Boolean
            msg = ""
            Try
                Dim lst = ServicoClientes.Le(" AND (nif = @n OR cod_entidade = @n)", Par("n", If(nifOuCodigo, "")))
                ' a guardian never registered as a client has nothing to remove
                If lst.Count = 0 Then Return True
                For Each c In lst
                    Dim temDocs = BdQ("SELECT 1 FROM ws_documentos WHERE cod_entidade = @c LIMIT 1", Par("c", c.CodEntidade)).Rows.Count > 0
                    If temDocs Then
                        BdX("UPDATE ws_clientes SET removido = true WHERE cod_entidade = @c", Par("c", c.CodEntidade))
                    Else
                        BdX("DELETE FROM ws_clientes WHERE cod_entidade = @c", Par("c", c.CodEntidade))
                    End If
                Next
                Return True
            Catch ex As Exception
                msg = ex.Message
                Return False
            End Try
        End Function

        ''' <summary>Changes a client's code, in the client's documents too.</summary>
        Public Function AlteraCodigoCliente(codigoAtual As String, codigoNovo As String) As RespostaSimples
            Dim r As New RespostaSimples
            Try
                codigoAtual = If(codigoAtual, "").Trim() : codigoNovo = If(codigoNovo, "").Trim()
                If codigoNovo = "" Then r.Message = "Indique o novo código." : Return r
                If BdQ("SELECT 1 FROM ws_clientes WHERE cod_entidade = @c", Par("c", codigoAtual)).Rows.Count = 0 Then r.Message = "O cliente " & codigoAtual & " não existe." : Return r
                If BdQ("SELECT 1 FROM ws_clientes WHERE cod_entidade = @c", Par("c", codigoNovo)).Rows.Count > 0 Then r.Message = "Já existe um cliente com o código " & codigoNovo & "." : Return r
                BdX("UPDATE ws_clientes SET cod_entidade = @n WHERE cod_entidade = @a", Par("n", codigoNovo), Par("a", codigoAtual))
                BdX("UPDATE ws_documentos SET cod_entidade = @n WHERE cod_entidade = @a", Par("n", codigoNovo), Par("a", codigoAtual))
                r.Success = True
            Catch ex As Exception
                r.Message = ex.Message
            End Try
            Return r
        End Function

        ''' <summary>All pending documents in the period.</summary>
        Public Function GetPendentes(ByRef msg As String, dataInicio As Date, dataFim As Date) As List(Of DocumentosPendentes)
            msg = ""
            Try
                Return ConsultasDocumentos.Pendentes(Nothing, Nothing, dataInicio, dataFim, True)
            Catch ex As Exception
                msg = ex.Message
                Return New List(Of DocumentosPendentes)
            End Try
        End Function

        ''' <summary>Pending documents of a client (by NIF or code, and by code when given).</summary>
        Public Function GetPendentesCliente(nif As String, codEntidade As String, ByRef msg As String) As List(Of DocumentosPendentes)
            msg = ""
            Try
                Dim lst = ConsultasDocumentos.Pendentes(Nothing, Nothing, Nothing, Nothing, True)
                Return lst.FindAll(Function(x) (String.IsNullOrEmpty(nif) OrElse x.Nif = nif OrElse x.CodEntidade = nif) AndAlso
                                               (String.IsNullOrEmpty(codEntidade) OrElse x.CodEntidade = codEntidade))
            Catch ex As Exception
                msg = ex.Message
                Return New List(Of DocumentosPendentes)
            End Try
        End Function

    End Class

    ''' <summary>
    ''' Payments received by transfer (bank statement) and the pending documents they match.
    ''' </summary>
    Public Class ExtratoBancarioService

        ''' <summary>
        ''' One payment per statement credit (date, amount and description columns) in the period. The document is the pending one whose
        ''' document number or NIF appears in the description (same amount first). The remaining amount is what is left after settling it.
        ''' </summary>
        Public Function GetListaPagamentosParaRecibo(dataInicio As Date, dataFim As Date, acesso As Object, extrato As DataTable) As List(Of Global.Faturacao.Services.DadosMB)
            Dim res As New List(Of Global.Faturacao.Services.DadosMB)
            If extrato Is Nothing Then Return res
            Dim pendentes = ConsultasDocumentos.Pendentes(Nothing, Nothing, Nothing, Nothing)
            Dim colData = ColunaDe(extrato, "data lan", "data mov", "data")
            Dim colDataValor = ColunaDe(extrato, "data valor")
            Dim colValor = ColunaDe(extrato, "montante", "valor", "credito", "crédito")
            Dim colDesc = ColunaDe(extrato, "descri", "refer", "movimento")
            Dim colSaldo = ColunaDe(extrato, "saldo")
            Dim colMoeda = ColunaDe(extrato, "moeda")
            If colValor Is Nothing OrElse colDesc Is Nothing Then Return res
            For Each r As DataRow In extrato.Rows
                Dim dataMov As Date = Date.Today
                If colData IsNot Nothing AndAlso IsDate(r(colData)) Then dataMov = CDate(r(colData))
                If dataMov.Date < dataInicio.Date OrElse dataMov.Date > dataFim.Date Then Continue For
                If Not IsNumeric(r(colValor)) Then Continue For
                Dim valor = Arred(CDec(r(colValor)))
                If valor <= 0 Then Continue For
                Dim desc = r(colDesc).ToString()
                Dim descMaius = desc.ToUpper()
                Dim candidatos = pendentes.Where(Function(p) descMaius.Contains(p.Documento.ToUpper()) OrElse (Not String.IsNullOrEmpty(p.Nif) AndAlso descMaius.Contains(p.Nif))).ToList()
                Dim pend = If(candidatos.FirstOrDefault(Function(p) Arred(CDec(p.Pendente)) = valor), candidatos.FirstOrDefault())
                Dim mb As New Global.Faturacao.Services.DadosMB()
                Dim aLiquidar As Decimal = 0
                If pend IsNot Nothing Then
                    pendentes.Remove(pend)
                    aLiquidar = Math.Min(valor, Arred(CDec(pend.Pendente)))
                    PreencheDadosMB(mb, MotorFaturacao.Le(pend.IdDoc), aLiquidar, dataMov, desc)
                Else
                    ConsultasDocumentos.Preenche(mb, "Data", dataMov)
                    ConsultasDocumentos.Preenche(mb, "DataPagamento", dataMov.ToString("dd-MM-yyyy"))
                    ConsultasDocumentos.Preenche(mb, "Referencia", desc)
                    ConsultasDocumentos.Preenche(mb, "Valor", 0D)
                End If
                ' Statement entry
                Dim pExtrato = mb.GetType().GetProperty("Extrato")
                If pExtrato IsNot Nothing Then
                    Dim ext = pExtrato.GetValue(mb, Nothing)
                    If ext Is Nothing AndAlso pExtrato.PropertyType IsNot GetType(Object) Then
                        ext = Activator.CreateInstance(pExtrato.PropertyType)
                        pExtrato.SetValue(mb, ext, Nothing)
                    End If
                    If ext IsNot Nothing Then
                        ConsultasDocumentos.Preenche(ext, "DataLancamento", dataMov)
                        If colDataValor IsNot Nothing AndAlso IsDate(r(colDataValor)) Then ConsultasDocumentos.Preenche(ext, "DataValor", CDate(r(colDataValor)))
                        ConsultasDocumentos.Preenche(ext, "Descricao", desc)
                        ConsultasDocumentos.Preenche(ext, "Montante", valor)
                        ConsultasDocumentos.Preenche(ext, "MontanteRestante", valor - aLiquidar)
                        If colSaldo IsNot Nothing AndAlso IsNumeric(r(colSaldo)) Then ConsultasDocumentos.Preenche(ext, "SaldoCont", CDec(r(colSaldo)))
                        ConsultasDocumentos.Preenche(ext, "Moeda", If(colMoeda Is Nothing, "EUR", r(colMoeda).ToString()))
                        ConsultasDocumentos.Preenche(ext, "Tratado", pend IsNot Nothing)
                    End If
                End If
                res.Add(mb)
            Next
            Return res
        End Function

        Private Shared Function ColunaDe(dt As DataTable, ParamArray partes() As String) As String
            For Each p In partes
                For Each c As DataColumn In dt.Columns
                    If c.ColumnName.ToLower().Contains(p) Then Return c.ColumnName
                Next
            Next
            Return Nothing
        End Function

        ''' <summary>Fills a payment with the document to settle.</summary>
        Friend Shared Sub PreencheDadosMB(mb As Object, doc As Documento, valor As Decimal, data As Date, referencia As String)
            If doc IsNot Nothing Then
                ConsultasDocumentos.Preenche(mb, "DocumentoPrimavera", doc)
                ConsultasDocumentos.Preenche(mb, "IDDocumento", doc.IDdoc)
                ConsultasDocumentos.Preenche(mb, "IdDoc", doc.IDdoc)
                ConsultasDocumentos.Preenche(mb, "Documento", MotorFaturacao.Descricao(doc))
                ConsultasDocumentos.Preenche(mb, "NIF", doc.Cliente.Nif)
                ConsultasDocumentos.Preenche(mb, "NomeCliente", doc.Cliente.Nome)
                Dim proc = BdQ("SELECT num_processo FROM ws_clientes WHERE cod_entidade = @c", Par("c", If(doc.Cliente.CodEntidade, "")))
                ConsultasDocumentos.Preenche(mb, "Processo", If(proc.Rows.Count > 0, LeI(proc.Rows(0), "num_processo").ToString(), doc.Cliente.CodEntidade))
            End If
            ConsultasDocumentos.Preenche(mb, "Data", data)
            ConsultasDocumentos.Preenche(mb, "DataPagamento", data.ToString("dd-MM-yyyy"))
            ConsultasDocumentos.Preenche(mb, "Referencia", referencia)
            ConsultasDocumentos.Preenche(mb, "Valor", valor)
        End Sub

    End Class

End Namespace
