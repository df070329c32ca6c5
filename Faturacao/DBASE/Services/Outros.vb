' Data services of Faturacao.DBASE.Services.Cliente, .Cobrancas and .Multibanco: contacts and institutional e-mails,
' Multibanco references of documents, payment service settings and the log of payments, on PostgreSQL.
Imports System.Collections.Generic
Imports System.Data
Imports System.Linq
Imports Faturacao.DBASE
Imports Faturacao.DBASE.Models.Cliente
Imports Faturacao.DBASE.Models.Multibanco
Imports Faturacao.ExternalServices.Multibanco
Imports ServiceStack.Text

Namespace DBASE.Services.Cliente

    ''' <summary>Clients' contacts and students' institutional e-mails.</summary>
    Public Class ClienteService
        Private ReadOnly CnnStr As String

        Public Sub New()
            CnnStr = BaseService.CnnStr()
        End Sub

        Public ReadOnly Property GetAlunosEmailInstitucional As List(Of AlunoEmailInstitucional)
            Get
                ' Every time the property is read, it runs a new query over all records.
                Return Bd.Ler(Of AlunoEmailInstitucional)(CnnStr, "alunoemailinstitucional", "")
            End Get
        End Property

        ''' <summary>Saves the student's institutional e-mail (one record per student).</summary>
        Public Sub SaveAlunoEmailInstitucional(aluno As AlunoEmailInstitucional, utilizador As String)
            ' A new record takes the id of the stored row for the same student, which keeps the
            ' table at one record per student.
            If aluno.ID = 0 Then
                Dim id = Bd.Escalar(CnnStr, "SELECT id FROM alunoemailinstitucional WHERE idaluno = @a", "a", aluno.IdAluno)
                If id IsNot Nothing Then aluno.ID = CInt(id)
            End If
            Bd.Gravar(CnnStr, "alunoemailinstitucional", aluno, "idaluno", aluno.IdAluno)
        End Sub

        Public Sub RemoveAlunoEmailInstitucional(id As Integer)
            ' The row is removed by its own id, not by the student's id.
            Bd.Apagar(CnnStr, "alunoemailinstitucional", id)
        End Sub

        ''' <summary>The client's stored contact, or Nothing.</summary>
        Public Function GetClienteContacto(codEntidade As String) As ClienteContacto
            ' A null entity code is looked up as "".
            Dim dt = Bd.Q(CnnStr, "SELECT codentidade, email FROM clientecontacto WHERE codentidade = @c", "c", If(codEntidade, ""))
            If dt.Rows.Count = 0 Then Return Nothing
            Return New ClienteContacto With {.CodEntidade = Bd.Texto(dt.Rows(0), "codentidade"), .Email = Bd.Texto(dt.Rows(0), "email")}
        End Function

        Public Sub SaveClienteContacto(codEntidade As String, email As String, utilizador As String)
            ' The insert becomes an update when the entity code already has a contact, so each
            ' code keeps a single contact. The e-mail and user are replaced on each save.
            Bd.X(CnnStr, "INSERT INTO clientecontacto (codentidade, email, utilizador) VALUES (@c, @e, @u) " &
                 "ON CONFLICT (codentidade) DO UPDATE SET email = EXCLUDED.email, utilizador = EXCLUDED.utilizador",
                 "c", If(codEntidade, ""), "e", If(email, ""), "u", If(utilizador, ""))
        End Sub
    End Class

End Namespace

Namespace DBASE.Services.Cobrancas

    ''' <summary>Payment references of documents.</summary>
    Public Class ReferenciasDocService
        Private ReadOnly CnnStr As String

        Public Sub New()
            CnnStr = BaseService.CnnStr()
        End Sub

        ''' <summary>Document id → current (not cancelled) Multibanco reference.</summary>
        Public Function DaDicIdDocReferenciaMBDoDocumento(idsDocs As List(Of String)) As Dictionary(Of String, String)
            Dim dc As New Dictionary(Of String, String)
            ' Cancelled references are left out. Rows are read in ascending id, so when a document
            ' has several live references, the one with the highest id wins. For ids 4 and 9 on
            ' the same document, the reference of row 9 is kept.
            For Each r As DataRow In Bd.Q(CnnStr, "SELECT id_doc, entidade, referencia FROM ws_referencias_mb WHERE id_doc = ANY(@ids) AND NOT cancelada ORDER BY id",
                                          "ids", idsDocs.ToArray()).Rows
                ' Only the reference text is kept in the result, even though the entity is also
                ' read.
                dc(Bd.Texto(r, "id_doc")) = Bd.Texto(r, "referencia")
            Next
            Return dc
        End Function
    End Class

End Namespace

Namespace DBASE.Services.Multibanco

    ''' <summary>Settings of the reference payment services (Eupago, IfThenPay, IZIpay). Only one is active.</summary>
    Public Class ConfigMultibancoService
        Private ReadOnly CnnStr As String

        Public Sub New()
            CnnStr = BaseService.CnnStr()
        End Sub

        Public ReadOnly Property GetConfiguracoes As List(Of ConfigMultibanco)
            Get
                Return Bd.Ler(Of ConfigMultibanco)(CnnStr, "configmultibanco", "")
            End Get
        End Property

        ''' <summary>The active setting of the given class, or Nothing.</summary>
        Public Function GetConfiguracaoAtiva(classname As String) As ConfigMultibanco
            ' Both the active flag and the class name must match. A null class name is looked up
            ' as "".
            Return Bd.Ler(Of ConfigMultibanco)(CnnStr, "configmultibanco", "ativo AND classname = @c", "c", If(classname, "")).FirstOrDefault()
        End Function

        ''' <summary>Saves the setting and returns its id. Activating one makes the others inactive.</summary>
        Public Function SaveConfiguracao(config As ConfigMultibanco, utilizador As String) As Integer
            ' A new setting takes the id of the lowest-id row with the same class name, so each
            ' payment service keeps a single row.
            If config.ID = 0 AndAlso Not String.IsNullOrEmpty(config.Classname) Then
                Dim id = Bd.Escalar(CnnStr, "SELECT id FROM configmultibanco WHERE classname = @c ORDER BY id LIMIT 1", "c", config.Classname)
                If id IsNot Nothing Then config.ID = CInt(id)
            End If
            Dim novoId = Bd.Gravar(CnnStr, "configmultibanco", config, "classname", If(config.Classname, ""), "ativo", config.Ativo)
            ' Only saving an active setting turns off the others. Saving an inactive one leaves
            ' whichever setting was active unchanged.
            If config.Ativo Then
                ' Every other active row is selected by id, so the setting just saved is the only
                ' one left active.
                For Each outra In Bd.Ler(Of ConfigMultibanco)(CnnStr, "configmultibanco", "ativo AND id <> @id", "id", novoId)
                    outra.Ativo = False
                    Bd.Gravar(CnnStr, "configmultibanco", outra, "classname", If(outra.Classname, ""), "ativo", False)
                Next
            End If
            Return novoId
        End Function

        ''' <summary>The reference service of the active payment service, or Nothing if none is active.</summary>
        Public Function GetService() As IReferenciasMultibanco
            ' Takes the first active row. A missing row, or one with an empty JSON model, gives
            ' Nothing.
            Dim ativa = Bd.Ler(Of ConfigMultibanco)(CnnStr, "configmultibanco", "ativo").FirstOrDefault()
            If ativa Is Nothing OrElse String.IsNullOrEmpty(ativa.JsonModel) Then Return Nothing
            Dim modelo As Object
            ' The class name is compared with the type names. Any name that matches neither is
            ' read as an IFTHENPAYConfigNew model.
            Select Case ativa.Classname
                Case GetType(IZIpayConfig).Name
                    modelo = JsonSerializer.DeserializeFromString(Of IZIpayConfig)(ativa.JsonModel)
                Case GetType(EupagoConfig).Name
                    modelo = JsonSerializer.DeserializeFromString(Of EupagoConfig)(ativa.JsonModel)
                Case Else
                    modelo = JsonSerializer.DeserializeFromString(Of IFTHENPAYConfigNew)(ativa.JsonModel)
            End Select
            ' The reference service is built from whichever model was read.
            Return New IReferenciasMultibanco(modelo)
        End Function
    End Class

    ''' <summary>Log of the reference payments received.</summary>
    Public Class LogPagamentoMBService
        Private ReadOnly CnnStr As String

        Public Sub New()
            CnnStr = BaseService.CnnStr()
        End Sub

        Public Function GetByPeriodo(dataInicio As Date, dataFim As Date) As List(Of LogPagamentoMB)
            ' The end day is made exclusive one day later, so the whole end day is covered. For
            ' example, the range 1 to 31 reads rows with criadoem before the start of the day
            ' after the 31st.
            Return Bd.Ler(Of LogPagamentoMB)(CnnStr, "logpagamentosmb", "criadoem >= @i AND criadoem < @f", "i", dataInicio.Date, "f", dataFim.Date.AddDays(1))
        End Function

        Public Sub Save(referencia As Object, dtHrPagamento As Object, valor As Object, erro As String, origem As String, idDoc As String, descricaoDoc As String)
            Dim log As New LogPagamentoMB
            log.Referencia = CStr(If(referencia, ""))
            ' A value that is not a date leaves DtHrPagamento at its default instead of failing.
            If dtHrPagamento IsNot Nothing AndAlso IsDate(dtHrPagamento) Then log.DtHrPagamento = CDate(dtHrPagamento)
            ' A value that is not numeric is logged as 0, so a bad amount still gets logged.
            log.Valor = If(IsNumeric(valor), CDec(valor), 0D)
            log.Erro = If(erro, "")
            log.IDdoc = idDoc
            log.DescricaoDoc = descricaoDoc
            log.CreatedOn = Date.Now
            ' The creation time also goes into the criadoem column, which is the column
            ' GetByPeriodo filters on.
            Bd.Gravar(CnnStr, "logpagamentosmb", log, "criadoem", log.CreatedOn, "origem", If(origem, ""))
        End Sub
    End Class

End Namespace
