' Loads student records from I_IdentAluno and turns them into DadosAluno or DadosAlunoSimplifcado
' objects, lists, sets and dictionaries keyed by id, NIF or process number. Postal-code rows are
' read through the GetCnnStrMISI connection string and joined to the students in memory. In most
' loaders, the check IsNIF_NumProcessoCodigoCliente on NIFEscola decides whether a student's
' process number replaces the NIF as the identifier. Agenda-related methods combine these loaders
' with AgendaService and PlanosDePagamento to list payment plans per student, find students
' without agenda lines, and write NIFs or process numbers into agendas. Apart from the shared
' dictionary field, nothing is kept between calls, so each method reads what it needs afresh.
Imports Faturacao.ExternalServices.Domain
Imports MilaLia.Core
Imports MilaLia.Core.Extensions.Data

Namespace Services

    ''' <summary>
    ''' Groups shared lookup helpers with instance loaders. The instance methods use no instance
    ''' fields, so a new AlunosService can be created for each use.
    ''' </summary>
    Public Class AlunosService

        ''' <summary>
        ''' Public Shared, so a single dictionary lives for the whole process and any caller can
        ''' reach it without an instance. A plain Dictionary gives no locking if several threads
        ''' write to it.
        ''' </summary>
        Public Shared HashIdAlunoClienteCriado As New Dictionary(Of Integer, String)
        ''' <summary>
        ''' Members run from 0 to 6 in declaration order, so their values differ from the
        ''' FK_NivelEnsino ids that GetNivelPeloId maps from. For example, id 1 gives PreEscolar,
        ''' whose value is 0.
        ''' </summary>
        Public Enum NivelEnsino
            PreEscolar = 0
            PrimeiroCiclo
            SegundoCiclo
            TerceiroCiclo
            Secundario
            Recorrente
            Outros
        End Enum

        ''' <summary>
        ''' Maps each given NIF to its process number. Rows with an empty NIF or an empty process
        ''' number are dropped, so a NIF without a process number is simply absent from the result.
        ''' </summary>
        Public Shared Function GetDicionarioAlunosNifNumeroProcesso(nifsAlunos As IEnumerable(Of String)) As Dictionary(Of String, String)
            Dim Dc As New Dictionary(Of String, String)
            ' Count() enumerates the input once, and an empty input returns before any database
            ' work.
            Dim NumAlunos As Integer = nifsAlunos.Count()
            If NumAlunos = 0 Then Return Dc
            ' The NIFs are split into groups using a size argument of 2000. Each group gets its
            ' own query, and all results merge into the same Dc.
            Dim GrupoAlunos As List(Of List(Of String)) = Faturacao.Helpers.Utils.GetSplittedList(nifsAlunos, 2000)
            For Each ListNifs In GrupoAlunos
                Dim strSQL As String = "SELECT NFiscal,NumeroProcesso FROM I_IdentAluno WHERE NFiscal IN " & Utils.BuildIN(ListNifs)

                ' GetCnnStrIdent supplies the connection string for every I_IdentAluno read in
                ' this class.
                Dim dt = SQL.Q(ApplicationHelper.GetCnnStrIdent(), strSQL)
                For Each r As DataRow In dt.Rows
                    Dim NFiscal As String = r.Try("NFiscal", "")
                    Dim NumeroProcesso As String = r.Try("NumeroProcesso", "")
                    If String.IsNullOrEmpty(NFiscal) Then Continue For
                    If String.IsNullOrEmpty(NumeroProcesso) Then Continue For

                    ' Uses indexer assignment rather than Add, so a repeated NIF never throws and
                    ' the last row read wins.
                    Dc(NFiscal) = NumeroProcesso


                Next
            Next
            Return Dc
        End Function


        ''' <summary>
        ''' Collects every non-empty process number in I_IdentAluno. The HashSet collapses
        ''' duplicates, so its Count can be lower than the row count.
        ''' </summary>
        Public Shared Function GetHashAlunosNumeroProcesso() As HashSet(Of String)
            Dim Hash As New HashSet(Of String)
            Dim strSQL As String = "SELECT NumeroProcesso FROM I_IdentAluno"

            Dim dt = SQL.Q(ApplicationHelper.GetCnnStrIdent(), strSQL)
            For Each r As DataRow In dt.Rows
                Dim NumeroProcesso As String = r.Try("NumeroProcesso", "")
                If String.IsNullOrEmpty(NumeroProcesso) Then Continue For
                Hash.Add(NumeroProcesso)
            Next
            Return Hash
        End Function
        ''' <summary>
        ''' Maps NIF to email for every student row with no filtering. Rows lacking NFiscal all land
        ''' on the same fallback key, and only the last such row's email survives. Empty emails are
        ''' kept as values.
        ''' </summary>
        Public Shared Function DicNifEmail() As Dictionary(Of String, String)

            Dim DigitsSecure() As String = {"", "", "", ""}
            Dim CharsSecure() As String = {"", "", "", ""}


            Dim DcNifsEmails As Dictionary(Of String, String) = New Dictionary(Of String, String) 'key=nif,Value=EMAIL


            Dim strSQL As String = "SELECT NFiscal, EMAIL FROM I_IdentAluno "
            Dim dt = SQL.Q(ApplicationHelper.GetCnnStrIdent(), strSQL)
            For Each r As DataRow In dt.Rows
                Dim nif As String = r.Try("NFiscal", "")
                Dim email As String = r.Try("EMAIL", "")
                ' Indexer assignment, so duplicate NIFs overwrite the earlier entry silently
                ' instead of raising.
                DcNifsEmails(nif) = email
            Next
            Return DcNifsEmails
        End Function
        ''' <summary>
        ''' Returns one DadosAluno per I_IdentAluno row whose id is in ListaIdsAlunos, in the order
        ''' the rows come back. Ids without a row are simply missing from the list.
        ''' </summary>
        Public Function GetAlunos(ListaIdsAlunos As List(Of Integer), NIFEscola As String) As List(Of DadosAluno)
            Dim DigitsSecure() As String = {"", "", "", ""}
            Dim CharsSecure() As String = {"", "", "", ""}

            Dim DcAlunos As New List(Of DadosAluno)
            ' ListaIdsAlunos must not be Nothing; only an empty list takes this early return
            ' before any query.
            If ListaIdsAlunos.Count = 0 Then Return DcAlunos


            Dim strSQL As String = "SELECT * FROM I_IdentAluno WHERE PK_IdentAluno IN " & Utils.BuildIN(ListaIdsAlunos)
            Dim dt = SQL.Q(ApplicationHelper.GetCnnStrIdent(), strSQL)

            ' Distinct collects the postal-code ids found in the student rows, so the postal table
            ' is read once for the whole batch rather than once per student.
            Dim CodPostLst As List(Of Integer) = dt.Distinct("ID_Codigo_Postal")
            strSQL = "SELECT * FROM T_CODIGOS_POSTAIS WHERE ID IN " & Utils.BuildIN(CodPostLst)
            ' Postal codes come through a different connection string than the students, which is
            ' why the two tables are matched in memory in the loop below rather than joined in
            ' SQL.
            Dim dtCodPostais = SQL.Q(ApplicationHelper.GetCnnStrMISI(), strSQL)

            For Each r As DataRow In dt.Rows
                Dim IdAluno As Integer = r.Try("PK_IdentAluno", 0)
                Dim nome As String = r.Try("NOME", "")
                Dim Residencia As String = r.Try("RESIDENCIA", "")
                ' NFiscal is read into an Integer, so the NIF handed on is its numeric text. A
                ' missing value gives 0 and therefore "0".
                Dim nif As Integer = r.Try("NFiscal", 0)
                Dim NumProcesso As Integer = r.Try("NumeroProcesso", 0)
                Dim email As String = r.Try("EMAIL", "")

                ' The two UiExtensions.GetRandom results fill two constructor positions.
                ' GetAlunoByNIF, GetAluno and GetDcNifsAlunos pass empty strings in those same
                ' positions.
                Dim DadosAluno As New DadosAluno(IdAluno, nome, Residencia, "", "", "", nif.ToString(), NumProcesso, UiExtensions.GetRandom(CharsSecure), UiExtensions.GetRandom(DigitsSecure), nif)
                DadosAluno.Email = email
                '################# IBAN

                Dim iban As String = r.Try("IBAN", "")
                DadosAluno.IBAN = iban

                Dim sWift As String = r.Try("SWIFT_BIC", "")
                DadosAluno.SWIFT = sWift

                Dim IdCodPost As Integer = r.Try("ID_Codigo_Postal", 0)

                ' DataTable.Select filters the in-memory postal rows. A student without
                ' ID_Codigo_Postal reads 0; when nothing matches, Localidade and CodPostal keep
                ' whatever the constructor set.
                Dim codPostals() As DataRow = dtCodPostais.Select("ID = " & IdCodPost)
                If codPostals.Length > 0 Then
                    Dim Localidade As String = codPostals(0).Try("Localidade", "")
                    ' Joins two columns with a hyphen. For example, Codigo 1000 and CP3 100 give
                    ' "1000-100"; with both columns absent, the fallbacks give "0000-000".
                    Dim Cod3 As String = codPostals(0).Try("Codigo", "0000") & "-" & codPostals(0).Try("CP3", "000")
                    DadosAluno.Localidade = Localidade
                    DadosAluno.CodPostal = Cod3
                End If

                DadosAluno.Obs = r.Try("Observ", "")
                DadosAluno.NDocIdent = r.Try("OutroDocIdent", "")
                DadosAluno.Sexo = r.Try("SEXO", "")
                DadosAluno.NISS = r.Try("N_BENEF", "")
                ' Date.MinValue is the fallback when NASCIMENTO is absent, so callers read that
                ' value as "no birth date".
                DadosAluno.Nascimento = r.Try("NASCIMENTO", Date.MinValue)

                ' When the school check is true, the process number overwrites Nif after
                ' construction. A student with NumProcesso 57 therefore ends up with Nif "57",
                ' whatever NFiscal held.
                If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(NIFEscola) Then
                    DadosAluno.Nif = DadosAluno.NumProcesso
                End If


                ' Appended in row order with no duplicate check; the id list drives the query, so
                ' each matching row appears once.
                DcAlunos.Add(DadosAluno)
            Next
            Return DcAlunos

        End Function

        ''' <summary>
        ''' Same row-to-DadosAluno build as GetAlunos, but keyed by IdAluno for direct lookup.
        ''' GetPlanosPorAluno and AtribuiNumProcessoAlunosAgendas depend on this keyed form.
        ''' </summary>
        Public Function GetDcIdAlunos(ListaIdsAlunos As List(Of Integer), NIFEscola As String) As Dictionary(Of Integer, DadosAluno)
            Dim DcAlunos As New Dictionary(Of Integer, DadosAluno)
            ' An empty id list returns an empty dictionary before the database is touched.
            If ListaIdsAlunos.Count = 0 Then Return DcAlunos


            Dim DigitsSecure() As String = {"", "", "", ""}
            Dim CharsSecure() As String = {"", "", "", ""}

            Dim strSQL As String = "SELECT * FROM I_IdentAluno WHERE PK_IdentAluno IN " & Utils.BuildIN(ListaIdsAlunos)
            Dim dt = SQL.Q(ApplicationHelper.GetCnnStrIdent(), strSQL)

            Dim CodPostLst As List(Of Integer) = dt.Distinct("ID_Codigo_Postal")
            strSQL = "SELECT * FROM T_CODIGOS_POSTAIS WHERE ID IN " & Utils.BuildIN(CodPostLst)
            Dim dtCodPostais = SQL.Q(ApplicationHelper.GetCnnStrMISI(), strSQL)

            For Each r As DataRow In dt.Rows
                Dim IdAluno As Integer = r.Try("PK_IdentAluno", 0)
                Dim nome As String = r.Try("NOME", "")
                Dim Residencia As String = r.Try("RESIDENCIA", "")
                Dim nif As Integer = r.Try("NFiscal", 0)
                Dim NumProcesso As Integer = r.Try("NumeroProcesso", 0)
                Dim email As String = r.Try("EMAIL", "")

                Dim DadosAluno As New DadosAluno(IdAluno, nome, Residencia, "", "", "", nif.ToString(), NumProcesso, UiExtensions.GetRandom(CharsSecure), UiExtensions.GetRandom(DigitsSecure), nif)
                DadosAluno.Email = email
                '################# IBAN

                Dim iban As String = r.Try("IBAN", "")
                DadosAluno.IBAN = iban

                Dim sWift As String = r.Try("SWIFT_BIC", "")
                DadosAluno.SWIFT = sWift

                Dim IdCodPost As Integer = r.Try("ID_Codigo_Postal", 0)

                Dim codPostals() As DataRow = dtCodPostais.Select("ID = " & IdCodPost)
                If codPostals.Length > 0 Then
                    Dim Localidade As String = codPostals(0).Try("Localidade", "")
                    Dim Cod3 As String = codPostals(0).Try("Codigo", "0000") & "-" & codPostals(0).Try("CP3", "000")
                    DadosAluno.Localidade = Localidade
                    DadosAluno.CodPostal = Cod3
                End If

                DadosAluno.Obs = r.Try("Observ", "")
                DadosAluno.NDocIdent = r.Try("OutroDocIdent", "")
                DadosAluno.Sexo = r.Try("SEXO", "")
                DadosAluno.NISS = r.Try("N_BENEF", "")
                DadosAluno.Nascimento = r.Try("NASCIMENTO", Date.MinValue)

                If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(NIFEscola) Then
                    DadosAluno.Nif = DadosAluno.NumProcesso
                End If


                ' Dictionary.Add throws ArgumentException if two rows carry the same IdAluno.
                DcAlunos.Add(IdAluno, DadosAluno)
            Next
            Return DcAlunos

        End Function
        ''' <summary>
        ''' Loads every student in I_IdentAluno, unfiltered and keyed by IdAluno. The postal-code IN
        ''' list therefore covers all postal ids found in the table.
        ''' </summary>
        Public Function GetDcAlunos(NIFEscola As String) As Dictionary(Of Integer, DadosAluno)
            Dim DcAlunos As New Dictionary(Of Integer, DadosAluno)


            Dim DigitsSecure() As String = {"", "", "", ""}
            Dim CharsSecure() As String = {"", "", "", ""}

            Dim strSQL As String = "SELECT * FROM I_IdentAluno"
            Dim dt = SQL.Q(ApplicationHelper.GetCnnStrIdent(), strSQL)
            ' Postal ids are gathered from all student rows before the single postal query.
            Dim CodPostLst As List(Of Integer) = dt.Distinct("ID_Codigo_Postal")
            strSQL = "SELECT * FROM T_CODIGOS_POSTAIS WHERE ID IN " & Utils.BuildIN(CodPostLst)
            Dim dtCodPostais = SQL.Q(ApplicationHelper.GetCnnStrMISI(), strSQL)

            For Each r As DataRow In dt.Rows
                Dim IdAluno As Integer = r.Try("PK_IdentAluno", 0)
                Dim nome As String = r.Try("NOME", "")
                Dim Residencia As String = r.Try("RESIDENCIA", "")
                Dim nif As Integer = r.Try("NFiscal", 0)
                Dim NumProcesso As Integer = r.Try("NumeroProcesso", 0)
                Dim email As String = r.Try("EMAIL", "")

                Dim DadosAluno As New DadosAluno(IdAluno, nome, Residencia, "", "", "", nif.ToString(), NumProcesso, UiExtensions.GetRandom(CharsSecure), UiExtensions.GetRandom(DigitsSecure), nif)
                DadosAluno.Email = email
                '################# IBAN

                Dim iban As String = r.Try("IBAN", "")
                DadosAluno.IBAN = iban

                Dim sWift As String = r.Try("SWIFT_BIC", "")
                DadosAluno.SWIFT = sWift

                Dim IdCodPost As Integer = r.Try("ID_Codigo_Postal", 0)

                Dim codPostals() As DataRow = dtCodPostais.Select("ID = " & IdCodPost)
                If codPostals.Length > 0 Then
                    Dim Localidade As String = codPostals(0).Try("Localidade", "")
                    Dim Cod3 As String = codPostals(0).Try("Codigo", "0000") & "-" & codPostals(0).Try("CP3", "000")
                    DadosAluno.Localidade = Localidade
                    DadosAluno.CodPostal = Cod3
                End If

                DadosAluno.Obs = r.Try("Observ", "")
                DadosAluno.NDocIdent = r.Try("OutroDocIdent", "")
                DadosAluno.Sexo = r.Try("SEXO", "")
                DadosAluno.NISS = r.Try("N_BENEF", "")
                DadosAluno.Nascimento = r.Try("NASCIMENTO", Date.MinValue)

                If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(NIFEscola) Then
                    DadosAluno.Nif = DadosAluno.NumProcesso
                End If

                ' As in GetDcIdAlunos, a repeated IdAluno makes Add throw.
                DcAlunos.Add(IdAluno, DadosAluno)
            Next
            Return DcAlunos

        End Function
        ''' <summary>
        ''' Lighter variant of GetDcAlunos. It selects only id, name, NIF, process number and email,
        ''' with no postal or banking data, and builds DadosAlunoSimplifcado values keyed by
        ''' IdAluno.
        ''' </summary>
        Public Function GetDcAlunosSimp(NIFEscola As String) As Dictionary(Of Integer, DadosAlunoSimplifcado)
            Dim DcAlunos As New Dictionary(Of Integer, DadosAlunoSimplifcado)

            Dim strSQL As String = "SELECT PK_IdentAluno, NOME, NFiscal, NumeroProcesso, EMAIL FROM I_IdentAluno"
            Dim dt = SQL.Q(ApplicationHelper.GetCnnStrIdent(), strSQL)

            For Each r As DataRow In dt.Rows
                Dim IdAluno As Integer = r.Try("PK_IdentAluno", 0)
                Dim nome As String = r.Try("NOME", "")
                ' Here NFiscal is read as a string with fallback "0", so the NIF text is kept as
                ' stored instead of passing through an Integer.
                Dim nif As String = r.Try("NFiscal", "0")
                Dim NumProcesso As Integer = r.Try("NumeroProcesso", 0)
                Dim email As String = r.Try("EMAIL", "")
                Dim DadosAluno As New DadosAlunoSimplifcado(IdAluno, nome, email, nif, NumProcesso, nif)

                ' Same rule as the full loaders: when the school check is true, the process number
                ' becomes Nif.
                If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(NIFEscola) Then
                    DadosAluno.Nif = DadosAluno.NumProcesso
                End If
                ' Add throws if the table returns a repeated PK_IdentAluno.
                DcAlunos.Add(IdAluno, DadosAluno)
            Next
            Return DcAlunos
        End Function
        ''' <summary>
        ''' Keys full DadosAluno records by an identifier string: the process number when the school
        ''' check is true, otherwise the numeric NIF text. The first row for a key wins, so two
        ''' students both lacking NFiscal reduce to one entry under "0" when the check is false.
        ''' </summary>
        Public Function GetDcNifsAlunos(ListaIdsAlunos As List(Of Integer), NIFEscola As String) As Dictionary(Of String, DadosAluno)
            Dim DcAlunos As New Dictionary(Of String, DadosAluno)
            ' Empty id list: returns the empty dictionary with no query.
            If ListaIdsAlunos.Count = 0 Then Return DcAlunos


            Dim strSQL As String = "SELECT * FROM I_IdentAluno WHERE PK_IdentAluno IN " & Utils.BuildIN(ListaIdsAlunos)
            Dim dt = SQL.Q(ApplicationHelper.GetCnnStrIdent(), strSQL)

            Dim CodPostLst As List(Of Integer) = dt.Distinct("ID_Codigo_Postal")
            strSQL = "SELECT * FROM T_CODIGOS_POSTAIS WHERE ID IN " & Utils.BuildIN(CodPostLst)
            Dim dtCodPostais = SQL.Q(ApplicationHelper.GetCnnStrMISI(), strSQL)

            For Each r As DataRow In dt.Rows
                Dim IdAluno As Integer = r.Try("PK_IdentAluno", 0)
                Dim nome As String = r.Try("NOME", "")
                Dim Residencia As String = r.Try("RESIDENCIA", "")
                Dim nif As Integer = r.Try("NFiscal", 0)
                ' KeyNif is fixed here so that the same text both keys the dictionary and goes
                ' into the constructor. For example, NumeroProcesso 312 with the check true gives
                ' key "312".
                Dim KeyNif As String = If(ApplicationHelper.IsNIF_NumProcessoCodigoCliente(NIFEscola), CStr(r.Try("NumeroProcesso", 0)), CStr(nif))
                Dim NumProcesso As Integer = r.Try("NumeroProcesso", 0)
                Dim email As String = r.Try("EMAIL", "")

                ' Unlike GetAlunos, no random values are produced; empty strings fill those two
                ' constructor positions.
                Dim DadosAluno As New DadosAluno(IdAluno, nome, Residencia, "", "", "", KeyNif.ToString(), NumProcesso, "", "", nif.ToString())

                DadosAluno.Email = email
                '################# IBAN

                Dim iban As String = r.Try("IBAN", "")
                DadosAluno.IBAN = iban

                Dim sWift As String = r.Try("SWIFT_BIC", "")
                DadosAluno.SWIFT = sWift

                Dim IdCodPost As Integer = r.Try("ID_Codigo_Postal", 0)

                Dim codPostals() As DataRow = dtCodPostais.Select("ID = " & IdCodPost)
                If codPostals.Length > 0 Then
                    Dim Localidade As String = codPostals(0).Try("Localidade", "")
                    Dim Cod3 As String = codPostals(0).Try("Codigo", "0000") & "-" & codPostals(0).Try("CP3", "000")
                    DadosAluno.Localidade = Localidade
                    DadosAluno.CodPostal = Cod3
                End If

                DadosAluno.Obs = r.Try("Observ", "")
                DadosAluno.NDocIdent = r.Try("OutroDocIdent", "")
                DadosAluno.Sexo = r.Try("SEXO", "")
                DadosAluno.NISS = r.Try("N_BENEF", "")
                DadosAluno.Nascimento = r.Try("NASCIMENTO", Date.MinValue)

                If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(NIFEscola) Then
                    DadosAluno.Nif = DadosAluno.NumProcesso
                End If
                ' The ContainsKey guard keeps the first student for a key and drops later ones
                ' instead of throwing.
                If Not DcAlunos.ContainsKey(KeyNif) Then
                    DcAlunos.Add(KeyNif, DadosAluno)
                End If

            Next
            Return DcAlunos

        End Function
        ''' <summary>
        ''' Overload that returns only text pairs. The key is the process number or the NIF, per the
        ''' school check, and the value is the process number converted to a string.
        ''' </summary>
        Public Function GetDcNifsAlunos(NIFEscola As String) As Dictionary(Of String, String)
            Dim DcAlunos As New Dictionary(Of String, String)

            Dim strSQL As String = "SELECT NFiscal, NumeroProcesso FROM I_IdentAluno"
            Dim dt = SQL.Q(ApplicationHelper.GetCnnStrIdent(), strSQL)

            For Each r As DataRow In dt.Rows
                Dim alunoNIF As String = r.Try("NFiscal", "0")
                ' NFiscal is read as text with fallback "0", so rows without a NIF share the key
                ' "0" when the check is false.
                Dim nifAluno As String = If(ApplicationHelper.IsNIF_NumProcessoCodigoCliente(NIFEscola), CStr(r.Try("NumeroProcesso", 0)), alunoNIF)
                Dim NumProcesso As Integer = r.Try("NumeroProcesso", 0)

                If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(NIFEscola) Then
                    ' Assigning the Integer to the String variable converts it to its digits,
                    ' which is the same text the If expression above already chose when the check
                    ' is true.
                    nifAluno = NumProcesso
                End If
                ' The first row per key wins, and later duplicates are ignored.
                If Not DcAlunos.ContainsKey(nifAluno) Then
                    ' NumProcesso is stored as its string form, so rows without a process number
                    ' store "0".
                    DcAlunos.Add(nifAluno, NumProcesso)
                End If

            Next

            Return DcAlunos

        End Function

        ''' <summary>
        ''' Finds one student by NIF through a named parameter. Returns Nothing when no row matches,
        ''' and unlike the batch loaders it also fills Pai and Mae.
        ''' </summary>
        Public Function GetAlunoByNIF(nifAluno As String, NIFEscola As String) As DadosAluno

            Dim strSQL As String = "SELECT * FROM I_IdentAluno WHERE NFiscal = @nifAluno "
            ' Passing nifAluno as a parameter keeps its text out of the SQL string itself.
            Dim dt = SQL.Q(ApplicationHelper.GetCnnStrIdent(), strSQL, SQL.Parameter("nifAluno", nifAluno))

            Dim CodPostLst As List(Of Integer) = dt.Distinct("ID_Codigo_Postal")
            strSQL = "SELECT * FROM T_CODIGOS_POSTAIS WHERE ID IN " & Utils.BuildIN(CodPostLst)
            Dim dtCodPostais = SQL.Q(ApplicationHelper.GetCnnStrMISI(), strSQL)

            If dt.Rows.Count = 0 Then
                Return Nothing
            End If
            ' Only the first returned row is used. The query has no ORDER BY, so when several
            ' students share a NIF, which one is chosen is not fixed by this code.
            Dim r = dt.Rows(0)

            Dim nome As String = r.Try("NOME", "")
            Dim Residencia As String = r.Try("RESIDENCIA", "")
            ' Reading NFiscal with an Integer fallback and then calling ToString yields "0" when
            ' the column is absent.
            Dim nif As String = r.Try("NFiscal", 0).ToString
            Dim NumProcesso As Integer = r.Try("NumeroProcesso", 0)
            Dim email As String = r.Try("EMAIL", "")
            Dim pai As String = r.Try("PAI", "")
            Dim mae As String = r.Try("MAE", "")
            ' The id is taken from the row here, whereas GetAluno reuses the caller's IdAluno.
            Dim idaluno As Integer = r.Try("PK_IdentAluno", 0)

            Dim DadosAluno As New DadosAluno(idaluno, nome, Residencia, "", "", "", nif.ToString(), NumProcesso, "", "", nif)
            DadosAluno.Email = email
            '################# IBAN

            Dim iban As String = r.Try("IBAN", "")
            DadosAluno.IBAN = iban

            Dim sWift As String = r.Try("SWIFT_BIC", "")
            DadosAluno.SWIFT = sWift

            DadosAluno.Pai = pai
            DadosAluno.Mae = mae

            DadosAluno.Obs = r.Try("Observ", "")
            DadosAluno.NDocIdent = r.Try("OutroDocIdent", "")
            DadosAluno.Sexo = r.Try("SEXO", "")
            DadosAluno.NISS = r.Try("N_BENEF", "")
            DadosAluno.Nascimento = r.Try("NASCIMENTO", Date.MinValue)

            Dim IdCodPost As Integer = r.Try("ID_Codigo_Postal", 0)

            Dim codPostals() As DataRow = dtCodPostais.Select("ID = " & IdCodPost)
            If codPostals.Length > 0 Then
                Dim Localidade As String = codPostals(0).Try("Localidade", "")
                Dim Cod3 As String = codPostals(0).Try("Codigo", "0000") & "-" & codPostals(0).Try("CP3", "000")
                DadosAluno.Localidade = Localidade
                DadosAluno.CodPostal = Cod3
            End If

            ' Applied after everything else, so the returned Nif follows the school rule.
            If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(NIFEscola) Then
                DadosAluno.Nif = DadosAluno.NumProcesso
            End If

            Return DadosAluno
        End Function


        ''' <summary>
        ''' Single-student loader by primary key, with the same fields as GetAlunoByNIF.
        ''' AtribuiNifAlunoAgenda and the NIF overload of GetPlanosPorAluno rely on it returning
        ''' Nothing for an unknown id.
        ''' </summary>
        Public Function GetAluno(IdAluno As Integer, NIFEscola As String) As DadosAluno

            Dim strSQL As String = "SELECT * FROM I_IdentAluno WHERE PK_IdentAluno = @IdAluno "
            Dim dt = SQL.Q(ApplicationHelper.GetCnnStrIdent(), strSQL, SQL.Parameter("IdAluno", IdAluno))

            Dim CodPostLst As List(Of Integer) = dt.Distinct("ID_Codigo_Postal")
            strSQL = "SELECT * FROM T_CODIGOS_POSTAIS WHERE ID IN " & Utils.BuildIN(CodPostLst)
            Dim dtCodPostais = SQL.Q(ApplicationHelper.GetCnnStrMISI(), strSQL)

            If dt.Rows.Count = 0 Then
                Return Nothing
            End If
            Dim r = dt.Rows(0)

            Dim nome As String = r.Try("NOME", "")
            Dim Residencia As String = r.Try("RESIDENCIA", "")
            Dim nif As String = r.Try("NFiscal", 0).ToString
            Dim NumProcesso As Integer = r.Try("NumeroProcesso", 0)
            Dim email As String = r.Try("EMAIL", "")
            Dim pai As String = r.Try("PAI", "")
            Dim mae As String = r.Try("MAE", "")

            ' IdAluno here is the parameter, which equals the row's PK_IdentAluno because the
            ' query filters on that column.
            Dim DadosAluno As New DadosAluno(IdAluno, nome, Residencia, "", "", "", nif.ToString(), NumProcesso, "", "", nif)
            DadosAluno.Email = email
            '################# IBAN

            Dim iban As String = r.Try("IBAN", "")
            DadosAluno.IBAN = iban

            Dim sWift As String = r.Try("SWIFT_BIC", "")
            DadosAluno.SWIFT = sWift

            DadosAluno.Pai = pai
            DadosAluno.Mae = mae

            DadosAluno.Obs = r.Try("Observ", "")
            DadosAluno.NDocIdent = r.Try("OutroDocIdent", "")
            DadosAluno.Sexo = r.Try("SEXO", "")
            DadosAluno.NISS = r.Try("N_BENEF", "")
            DadosAluno.Nascimento = r.Try("NASCIMENTO", Date.MinValue)

            Dim IdCodPost As Integer = r.Try("ID_Codigo_Postal", 0)

            Dim codPostals() As DataRow = dtCodPostais.Select("ID = " & IdCodPost)
            If codPostals.Length > 0 Then
                Dim Localidade As String = codPostals(0).Try("Localidade", "")
                Dim Cod3 As String = codPostals(0).Try("Codigo", "0000") & "-" & codPostals(0).Try("CP3", "000")
                DadosAluno.Localidade = Localidade
                DadosAluno.CodPostal = Cod3
            End If

            ' With the check true, the caller receives the process number in Nif, not the NFiscal
            ' text.
            If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(NIFEscola) Then
                DadosAluno.Nif = DadosAluno.NumProcesso
            End If

            Return DadosAluno
        End Function
        ''' <summary>
        ''' Minimal single-student read that returns DadosAlunoSimplifcado, or Nothing when the id
        ''' is unknown. No postal-code query is made.
        ''' </summary>
        Public Function GetAlunoSimp(IdAluno As Integer, NIFEscola As String) As DadosAlunoSimplifcado

            Dim strSQL As String = "SELECT PK_IdentAluno, NOME, NFiscal, NumeroProcesso, EMAIL FROM I_IdentAluno WHERE PK_IdentAluno = @IdAluno "
            Dim dt = SQL.Q(ApplicationHelper.GetCnnStrIdent(), strSQL, SQL.Parameter("IdAluno", IdAluno))

            If dt.Rows.Count = 0 Then
                Return Nothing
            End If
            Dim r = dt.Rows(0)

            Dim nome As String = r.Try("NOME", "")
            Dim nif As String = r.Try("NFiscal", "0")
            Dim NumProcesso As Integer = r.Try("NumeroProcesso", 0)
            Dim email As String = r.Try("EMAIL", "")

            ' nif is given twice, mirroring how the full loaders pass the NIF in two constructor
            ' positions.
            Dim DadosAluno As New DadosAlunoSimplifcado(IdAluno, nome, email, nif, NumProcesso, nif)

            If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(NIFEscola) Then
                DadosAluno.Nif = DadosAluno.NumProcesso
            End If
            Return DadosAluno
        End Function
        ''' <summary>
        ''' Returns the students, among the given ids, whose numeric NIF appears on more than one
        ''' row. Students with NIF 0 are never treated as sharing a NIF.
        ''' </summary>
        Public Function GetNifsAlunosRepetidos(ListaIdsAlunos As List(Of Integer), NIFEscola As String) As List(Of DadosAluno)
            Dim DcAlunos As New List(Of DadosAluno)
            Dim DcAlunosRepetidos As New Dictionary(Of Integer, DadosAluno)
            ' With an empty id list, the empty result list is returned before any query.
            If ListaIdsAlunos.Count = 0 Then Return DcAlunos


            Dim strSQL As String = "SELECT * FROM I_IdentAluno WHERE PK_IdentAluno IN " & Utils.BuildIN(ListaIdsAlunos)
            Dim dt = SQL.Q(ApplicationHelper.GetCnnStrIdent(), strSQL)

            Dim CodPostLst As List(Of Integer) = dt.Distinct("ID_Codigo_Postal")
            strSQL = "SELECT * FROM T_CODIGOS_POSTAIS WHERE ID IN " & Utils.BuildIN(CodPostLst)
            Dim dtCodPostais = SQL.Q(ApplicationHelper.GetCnnStrMISI(), strSQL)

            For Each r As DataRow In dt.Rows
                Dim IdAluno As Integer = r.Try("PK_IdentAluno", 0)
                Dim nif As Integer = r.Try("NFiscal", 0)
                ' Skipping 0 here stops every student without a NIF from being reported as a
                ' duplicate of every other.
                If nif = 0 Then Continue For
                Dim nome As String = r.Try("NOME", "")
                Dim Residencia As String = r.Try("RESIDENCIA", "")
                Dim NumProcesso As Integer = r.Try("NumeroProcesso", 0)
                Dim email As String = r.Try("EMAIL", "")

                Dim DadosAluno As New DadosAluno(IdAluno, nome, Residencia, "", "", "", nif.ToString(), NumProcesso, "", "", nif.ToString())
                DadosAluno.Email = email
                Dim iban As String = r.Try("IBAN", "")
                DadosAluno.IBAN = iban

                Dim sWift As String = r.Try("SWIFT_BIC", "")
                DadosAluno.SWIFT = sWift
                Dim IdCodPost As Integer = r.Try("ID_Codigo_Postal", 0)

                Dim codPostals() As DataRow = dtCodPostais.Select("ID = " & IdCodPost)
                If codPostals.Length > 0 Then
                    Dim Localidade As String = codPostals(0).Try("Localidade", "")
                    Dim Cod3 As String = codPostals(0).Try("Codigo", "0000") & "-" & codPostals(0).Try("CP3", "000")
                    DadosAluno.Localidade = Localidade
                    DadosAluno.CodPostal = Cod3
                End If

                ' The Nif replacement changes only the returned record. Duplicates are still
                ' detected on the numeric NFiscal held in nif.
                If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(NIFEscola) Then
                    DadosAluno.Nif = DadosAluno.NumProcesso
                End If
                ' The first row for a NIF is only remembered. From the second row on, both the
                ' remembered row and the current row are appended. With three rows A1, A2 and A3
                ' sharing a NIF, the list becomes A1, A2, A1, A3.
                If Not DcAlunosRepetidos.ContainsKey(nif) Then
                    DcAlunosRepetidos.Add(nif, DadosAluno)
                Else
                    DcAlunos.Add(DcAlunosRepetidos(nif))
                    DcAlunos.Add(DadosAluno)

                End If

            Next
            ' GroupBy on IdAluno removes the repeated first rows and keeps the first occurrence of
            ' each id in order, so the example above yields A1, A2, A3.
            DcAlunos = DcAlunos.GroupBy(Function(x) x.IdAluno).Select(Function(y) y.First).ToList
            Return DcAlunos


        End Function
        ''' <summary>
        ''' Loads students by process number rather than by id. No school check is applied here, so
        ''' Nif always stays the NFiscal text, and every row sharing a process number is returned.
        ''' </summary>
        Public Function GetAlunosPorNumProcesso(ListaNumProc As List(Of Integer)) As List(Of DadosAluno)
            Dim DcAlunos As New List(Of DadosAluno)
            ' Empty input returns an empty list without querying.
            If ListaNumProc.Count = 0 Then Return DcAlunos

            Dim strSQL As String = "SELECT * FROM I_IdentAluno WHERE NumeroProcesso IN " & Utils.BuildIN(ListaNumProc)
            Dim dt = SQL.Q(ApplicationHelper.GetCnnStrIdent(), strSQL)

            Dim CodPostLst As List(Of Integer) = dt.Distinct("ID_Codigo_Postal")
            strSQL = "SELECT * FROM T_CODIGOS_POSTAIS WHERE ID IN " & Utils.BuildIN(CodPostLst)
            Dim dtCodPostais = SQL.Q(ApplicationHelper.GetCnnStrMISI(), strSQL)

            For Each r As DataRow In dt.Rows
                Dim IdAluno As Integer = r.Try("PK_IdentAluno", 0)
                Dim nome As String = r.Try("NOME", "")
                Dim Residencia As String = r.Try("RESIDENCIA", "")
                Dim nif As Integer = r.Try("NFiscal", 0)
                Dim NumProcesso As Integer = r.Try("NumeroProcesso", 0)
                Dim email As String = r.Try("EMAIL", "")

                Dim DadosAluno As New DadosAluno(IdAluno, nome, Residencia, "", "", "", nif.ToString(), NumProcesso, "", "", nif.ToString())
                DadosAluno.Email = email
                Dim iban As String = r.Try("IBAN", "")
                DadosAluno.IBAN = iban

                Dim sWift As String = r.Try("SWIFT_BIC", "")
                DadosAluno.SWIFT = sWift
                Dim IdCodPost As Integer = r.Try("ID_Codigo_Postal", 0)

                Dim codPostals() As DataRow = dtCodPostais.Select("ID = " & IdCodPost)
                If codPostals.Length > 0 Then
                    Dim Localidade As String = codPostals(0).Try("Localidade", "")
                    Dim Cod3 As String = codPostals(0).Try("Codigo", "0000") & "-" & codPostals(0).Try("CP3", "000")
                    DadosAluno.Localidade = Localidade
                    DadosAluno.CodPostal = Cod3
                End If
                DadosAluno.Obs = r.Try("Observ", "")
                DadosAluno.NDocIdent = r.Try("OutroDocIdent", "")
                DadosAluno.Sexo = r.Try("SEXO", "")
                DadosAluno.NISS = r.Try("N_BENEF", "")
                DadosAluno.Nascimento = r.Try("NASCIMENTO", Date.MinValue)

                DcAlunos.Add(DadosAluno)

            Next
            Return DcAlunos

        End Function

        ''' <summary>
        ''' Runs one of two embedded SQL texts, chosen by the school check. Each non-empty Struct
        ''' value in the result is then passed to SQL.X on CnnIdent, one call per row.
        ''' </summary>
        Public Sub AtribuiNifsAlunosAgendas(CnnIdent As String, NIFEscola As String)
            'Verifica se existem alunos que não tendo NIF na agenda o têm no ident
            'Códiso extraido para ficheiro txt, pois só o uso quando é necessário correr
            Try
                Dim strSQL As String = ""
                If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(NIFEscola) Then
                    ' The text is read from resources of the "Faturacao.Web" assembly using the
                    ' system default encoding. The two branches differ only in which resource file
                    ' is loaded.
                    strSQL = Faturacao.Helpers.Utils.LoadEmbeddedText("Faturacao.Web", "AtribuirNumProcQuery.txt", System.Text.Encoding.Default)
                Else
                    strSQL = Faturacao.Helpers.Utils.LoadEmbeddedText("Faturacao.Web", "AtribuirNIFsQuery.txt", System.Text.Encoding.Default)
                End If

                Dim dt = SQL.Q(CnnIdent, strSQL)
                For Each r As DataRow In dt.Rows
                    Dim Struct As String = r.Try("Struct", "")
                    ' Rows without Struct text are skipped, so no empty text reaches SQL.X.
                    If Struct = "" Then Continue For

                    SQL.X(CnnIdent, Struct)
                Next
            Catch ex As Exception
                ' A bare Throw rethrows the same exception with its stack trace. The loop stops at
                ' the first failing row, and rows already passed to SQL.X stay passed.
                Throw
            End Try

        End Sub

        ''' <summary>
        ''' Atribui os nifs ou codigo do cliente a todas as Agendas de um determinado Aluno
        ''' </summary>
        ''' <param name="CnnIdent"></param>
        ''' <param name="IdAluno"></param>
        ''' <remarks></remarks>
        Public Sub AtribuiNifAlunoAgenda(CnnIdent As String, IdAluno As Integer, NIFEscola As String)
            ' A new AgendaService is created per call. Only the student's agendas whose NIF is
            ' blank or whitespace are touched.
            Dim agendaService As New DBASE.Services.Agendas.AgendaService

            '################# OBTER TODAS AS AGENDAS DO ALUNO
            Dim LstAgendas = agendaService.GetAgendasAluno(IdAluno)
            ' No agenda list means nothing to update, and the student is not loaded.
            If LstAgendas Is Nothing Then Exit Sub
            Dim LstAgendasSemNif = LstAgendas.FindAll(Function(x) String.IsNullOrWhiteSpace(x.NIF))

            ' The student is loaded once, and its Nif (the process number when the school check is
            ' true) is given to every blank agenda. If that Nif is blank, no agenda is changed.
            Dim DadosAluno = GetAluno(IdAluno, NIFEscola)
            If DadosAluno Is Nothing Then Exit Sub
            For Each AlunoAgenda In LstAgendasSemNif
                Dim nif = DadosAluno.Nif

                If String.IsNullOrWhiteSpace(nif) Then Continue For

                agendaService.TrataNIFAluno(AlunoAgenda, nif, "")
            Next
        End Sub
        ''' <summary>
        ''' Builds one AlunoPlanoPagamento for each pair of an agenda in the year and a distinct
        ''' payment plan used in that agenda's lines. Each record carries the student's name, Nif
        ''' and process number, the plan name and the plan's line count, and the result is sorted by
        ''' student name.
        ''' </summary>
        Public Function GetPlanosPorAluno(AnoLetivo As Integer, NIFEscola As String) As List(Of DTOs.AlunoPlanoPagamento)
            Dim LstPlanos As New List(Of DTOs.AlunoPlanoPagamento)

            Dim agendaService As New DBASE.Services.Agendas.AgendaService
            Dim planosService As New API.V1.PlanosDePagamento(ApplicationHelper.GetCnnStrIdent())

            '################# OBTER TODAS AS AGENDAS DO ANO

            Dim AgendasAno As List(Of DBASE.Models.Agenda.Agenda) = agendaService.GetAgendasAnoLetivo(AnoLetivo)
            ' The distinct student ids drive a single GetDcIdAlunos call, after which the year's
            ' plans and the agenda lines are each fetched once into dictionaries.
            Dim LstIdsALunoComAgenda As List(Of Integer) = (From r In AgendasAno Select r.IdAluno).Distinct.ToList

            ' With no agendas in the year there is nothing to report.
            If LstIdsALunoComAgenda.Count = 0 Then Return LstPlanos
            ' When the only student id in the year's agendas is 0, there is no real student, so an
            ' empty list is returned. And evaluates both sides, and Contains(0) decides.
            If LstIdsALunoComAgenda.Count = 1 And LstIdsALunoComAgenda.Contains(0) Then Return LstPlanos

            '### OBTER DADOS DOS  ALUNOS COM AGENDA
            Dim DcAlunos As Dictionary(Of Integer, DadosAluno) = GetDcIdAlunos(LstIdsALunoComAgenda, NIFEscola)

            '###### OBTENHO DICIONARIO DE TODOS OS PLANOS COM LINHAS
            Dim DcPlanosComLinhas As Dictionary(Of Integer, PlanoPagamento) = (From x In planosService.GetAnoLetivo(AnoLetivo) Select x).ToDictionary(Function(x) x.Id, Function(y) y)

            '### PRECISO DAS LINHAS COM ID PLANO POR AGENDA
            Dim DcLinhasAgenda = agendaService.GetDicIdAgendaLinhasAgenda((From r In AgendasAno Select r.ID).ToList)

            '############ PARA CADA AGENDA DO ANO
            For Each Agenda In AgendasAno
                '########## SE A AGENDA NÃO TEM LINHAS SALTO
                If Not DcLinhasAgenda.ContainsKey(Agenda.ID) Then Continue For

                ' Lines come from the dictionary built above for all of the year's agendas.
                ' Agendas missing from it have already been skipped. ToDictionary on the year's
                ' plans throws if two plans share an Id.
                Dim LinhasAgenda = DcLinhasAgenda(Agenda.ID)

                ' A plan is reported once per agenda, even when several lines of that agenda use
                ' it.
                Dim LstIdsPlanoDistintoAgenda As List(Of Integer) = (From r In LinhasAgenda Select r.IdPlano).Distinct.ToList

                Dim nomeAluno As String = ""
                Dim nifAluno As String = ""
                Dim NumProcesso As Integer = 0

                ' A student missing from DcAlunos still yields records, with empty name and Nif
                ' and process number 0. A known student whose Nif is "0" or blank skips the whole
                ' agenda.
                If DcAlunos.ContainsKey(Agenda.IdAluno) Then
                    Dim DadosAluno = DcAlunos(Agenda.IdAluno)
                    ' Or evaluates both tests, and either one being true skips the agenda.
                    If DadosAluno.Nif = "0" Or String.IsNullOrWhiteSpace(DadosAluno.Nif) Then Continue For
                    nomeAluno = DadosAluno.Nome
                    nifAluno = DadosAluno.Nif
                    NumProcesso = DadosAluno.NumProcesso
                End If
                '############ PARA CADA LINHA DA AGENDA
                For Each IdPlano In LstIdsPlanoDistintoAgenda
                    ' Plan id 0 is skipped, as are ids not among the year's plans.
                    If IdPlano = 0 Then Continue For
                    '########## SE O PLANO NÃO ESTA NO DICIONARIO SAJO
                    If Not DcPlanosComLinhas.ContainsKey(IdPlano) Then Continue For
                    '########## ADICIONO REGISTO À LISTA DE PLANOS POR ALUNO
                    Dim NomePlano As String = DcPlanosComLinhas(IdPlano).Nome
                    ' nLinhas counts the plan's own lines, not how many agenda lines refer to it.
                    ' A plan with 10 lines reports 10 even if the agenda uses it once.
                    Dim nLinhas As Integer = DcPlanosComLinhas(IdPlano).LinhasPlano.Count
                    Dim reg As New DTOs.AlunoPlanoPagamento(AnoLetivo, Agenda.IdAluno, nomeAluno, nifAluno, NumProcesso, NomePlano, nLinhas)
                    LstPlanos.Add(reg)
                Next

            Next

            ' OrderBy is stable, so records of the same student keep their agenda and plan order.
            LstPlanos = LstPlanos.OrderBy(Function(x) x.NomeAluno).ToList
            Return LstPlanos

        End Function
        ''' <summary>
        ''' Single-student version. It finds the year's agenda for the given Nif and reports its
        ''' plans, returning an empty list unless the agenda, the student and the Nif all agree.
        ''' </summary>
        Public Function GetPlanosPorAluno(AnoLetivo As Integer, Nif As String, NIFEscola As String) As List(Of DTOs.AlunoPlanoPagamento)
            Dim LstPlanos As New List(Of DTOs.AlunoPlanoPagamento)

            Dim agendaService As New DBASE.Services.Agendas.AgendaService
            Dim planosService As New API.V1.PlanosDePagamento(ApplicationHelper.GetCnnStrIdent())

            '################# OBTER A AGENDA DO ANO DO ALUNO

            Dim agenda = agendaService.GetAgendaAnoLetivoNifAluno(AnoLetivo, Nif)

            If agenda Is Nothing Then Return LstPlanos
            If agenda.IdAluno = 0 Then Return LstPlanos
            Dim DadosAluno = GetAluno(agenda.IdAluno, NIFEscola)
            ' GetAluno applies the school rule. With the check true, DadosAluno.Nif holds the
            ' process number and must equal the Nif argument for anything to be returned.
            If DadosAluno Is Nothing OrElse DadosAluno.IdAluno = 0 Then Return LstPlanos
            If Not DadosAluno.IdAluno = agenda.IdAluno Then Return LstPlanos

            ' A Nif argument that matches the agenda but not the student's current Nif yields no
            ' records.
            If Not DadosAluno.Nif = Nif Then Return LstPlanos

            If DadosAluno.Nif = "0" Or String.IsNullOrWhiteSpace(DadosAluno.Nif) Then Return LstPlanos

            Dim ids = agendaService.GetIdsPlanoEmAgendas({agenda.ID}.ToList)

            ' Plan ids come from GetIdsPlanoEmAgendas for this one agenda. Only those plans are
            ' fetched through GetPorIds, not the whole year's plans.
            Dim LstIdsPlanoDistintoAgenda As List(Of Integer) = agendaService.GetIdsPlanoEmAgendas({agenda.ID}.ToList)

            '###### OBTENHO DICIONARIO DE TODOS OS PLANOS COM LINHAS
            Dim LstPlanos1 = planosService.GetPorIds(LstIdsPlanoDistintoAgenda)
            ' ToDictionary throws if GetPorIds returns two plans with the same Id.
            Dim DcPlanosComLinhas As Dictionary(Of Integer, PlanoPagamento) = (From x In LstPlanos1 Select x).ToDictionary(Function(x) x.Id, Function(y) y)


            Dim nomeAluno As String = DadosAluno.Nome
            Dim nifAluno As String = DadosAluno.Nif
            Dim NumProcesso As Integer = DadosAluno.NumProcesso

            '############ PARA CADA LINHA DA AGENDA
            For Each IdPlano In LstIdsPlanoDistintoAgenda
                ' As in the year-wide overload, plan id 0 and plans not returned by GetPorIds
                ' produce no record.
                If IdPlano = 0 Then Continue For
                '########## SE O PLANO NÃO ESTA NO DICIONARIO SAJO
                If Not DcPlanosComLinhas.ContainsKey(IdPlano) Then Continue For
                '########## ADICIONO REGISTO À LISTA DE PLANOS POR ALUNO
                Dim NomePlano As String = DcPlanosComLinhas(IdPlano).Nome
                Dim nLinhas As Integer = DcPlanosComLinhas(IdPlano).LinhasPlano.Count
                Dim reg As New DTOs.AlunoPlanoPagamento(AnoLetivo, agenda.IdAluno, nomeAluno, nifAluno, NumProcesso, NomePlano, nLinhas)
                LstPlanos.Add(reg)
            Next

            ' All records belong to one student, so the stable sort leaves their order unchanged.
            LstPlanos = LstPlanos.OrderBy(Function(x) x.NomeAluno).ToList
            Return LstPlanos

        End Function
        ''' <summary>
        ''' Acts only when the school check is true. It writes each student's process number into
        ''' the NIF of every agenda returned by GetAgendas, with no year filter, and saves each one.
        ''' </summary>
        Public Sub AtribuiNumProcessoAlunosAgendas(CnnIdent As String, NIFEscola As String)
            If Not ApplicationHelper.IsNIF_NumProcessoCodigoCliente(NIFEscola) Then Exit Sub
            Dim agendaService As New DBASE.Services.Agendas.AgendaService

            '################# OBTER TODAS AS AGENDAS 
            Dim LstAgendas = agendaService.GetAgendas

            If LstAgendas Is Nothing Then Exit Sub

            ' One GetDcIdAlunos call covers all students that have agendas.
            Dim LstIdsAlunos As List(Of Integer) = (From r In LstAgendas Select r.IdAluno).Distinct.ToList

            If LstIdsAlunos.Count = 0 Then Exit Sub

            '### OBTER DADOS DOS  ALUNOS COM AGENDA
            Dim DcAlunos As Dictionary(Of Integer, DadosAluno) = GetDcIdAlunos(LstIdsAlunos, NIFEscola)

            For Each Agenda In LstAgendas
                ' Agendas whose student is not found in I_IdentAluno are left untouched.
                If Not DcAlunos.ContainsKey(Agenda.IdAluno) Then Continue For
                ' A student without NumeroProcesso reads 0, so that agenda's NIF becomes "0".
                Dim Processo As Integer = DcAlunos(Agenda.IdAluno).NumProcesso
                Agenda.NIF = Processo.ToString
                ' Every matched agenda is saved, even when its NIF already held this value, and
                ' the label text goes with each save.
                agendaService.SaveAgenda(Agenda, "AtribuiNumProcessoAlunosAgendas")
            Next

        End Sub

        ''' <summary>
        ''' Maps each abbreviated year name to a NivelEnsino through GetNivelPeloId. It reads
        ''' D_NomeAnoEscolar from the CnnIdent given by the caller rather than from GetCnnStrIdent.
        ''' </summary>
        Public Function GetDcNomesAnosNivelEnsino(CnnIdent As String) As Dictionary(Of String, NivelEnsino)
            Dim Dc As New Dictionary(Of String, NivelEnsino)
            Dim strSQL As String = "SELECT Designacao,FK_NivelEnsino,NomeAbreviadoParaTurma,NomeExtensoParaTurma FROM D_NomeAnoEscolar"

            Dim dt = SQL.Q(CnnIdent, strSQL)
            For Each r As DataRow In dt.Rows
                Dim nomeAno = r.Try("NomeAbreviadoParaTurma", "")
                Dim fkNIvel As Integer = r.Try("FK_NivelEnsino", 0)

                ' The first row for a name wins. Rows without NomeAbreviadoParaTurma all share the
                ' fallback name, so only the first of them is kept.
                If Not Dc.ContainsKey(nomeAno) Then
                    Dim nivel = GetNivelPeloId(fkNIvel)
                    Dc.Add(nomeAno, nivel)
                End If
            Next
            Return Dc
        End Function

        ''' <summary>
        ''' From a caller-supplied student dictionary, returns those with AnoEscolar filled in that
        ''' have no agenda in the year, whose agenda has no entry in the line dictionary, or whose
        ''' agenda has zero lines. The result is sorted by name.
        ''' </summary>
        Public Function GetAlunosMatriculadosSemAgendaPagamento(DcAlunos As Dictionary(Of Integer, DadosAluno), AnoLetivo As Integer) As List(Of DadosAluno)
            Dim lst As New List(Of DadosAluno)
            Dim agendaService As New DBASE.Services.Agendas.AgendaService
            Dim Agendas = agendaService.GetAgendasAnoLetivo(AnoLetivo)
            Dim IdsAgendas = (From X In Agendas Select X.ID).ToList
            Dim DcIdAgendaIdsComLinhasAgenda As Dictionary(Of Integer, List(Of DBASE.Models.Agenda.LinhaAgenda)) = agendaService.GetDicIdAgendaLinhasAgenda(IdsAgendas)
            'Crio dicionario de id dos alunos com agenda com a respetiva agenda
            Dim DcIdAlunosComAgenda As New Dictionary(Of Integer, Integer) 'de id do aluno "Key" para Idagenda "Value"
            ' Indexer assignment keeps the last agenda seen per student. With two agendas in the
            ' year, only the later one's lines are examined.
            For Each AlunoAgenda In Agendas
                DcIdAlunosComAgenda(AlunoAgenda.IdAluno) = AlunoAgenda.ID
            Next
            '################# VOU PEGAR EM TODOS OS ALUNOS COM ANOESCOLAR PREENCHIDO 
            Dim DcAlunosSemAgenda = (From x In DcAlunos Where Not String.IsNullOrEmpty(x.Value.AnoEscolar)).ToDictionary(Function(x) x.Key, Function(y) y.Value)

            ' Only students with a non-empty AnoEscolar are candidates; the others are never
            ' reported, whatever their agendas.
            For Each IdAluno In DcAlunosSemAgenda.Keys
                Dim Aluno = DcAlunosSemAgenda(IdAluno)

                If Not DcIdAlunosComAgenda.ContainsKey(IdAluno) Then
                    lst.Add(Aluno)
                    Continue For
                End If
                Dim IdAgenda = DcIdAlunosComAgenda(IdAluno)

                If Not DcIdAgendaIdsComLinhasAgenda.ContainsKey(IdAgenda) Then
                    lst.Add(Aluno)
                    Continue For
                End If

                Dim LinhasAgenda = DcIdAgendaIdsComLinhasAgenda(IdAgenda)

                ' An agenda present in the dictionary with an empty line list still counts as
                ' having no payment lines.
                If LinhasAgenda.Count = 0 Then lst.Add(Aluno)
            Next


            Return lst.OrderBy(Function(x) x.Nome).ToList

        End Function


        ''' <summary>
        ''' Light list of students with id, NIF, process number and email, skipping anyone whose
        ''' final Nif is empty or "0". With the school check true, students without a process number
        ''' are left out even if they have a NIF.
        ''' </summary>
        Public Function GetIdAlunoNIFProcessoEmail(NIFEscola As String) As List(Of DadosAluno)
            Dim lst As New List(Of DadosAluno)

            Dim strSQL As String = "SELECT PK_IdentAluno, NFiscal, NumeroProcesso, EMAIL FROM I_IdentAluno"
            Dim dt = SQL.Q(ApplicationHelper.GetCnnStrIdent(), strSQL)

            For Each r As DataRow In dt.Rows
                Dim IdAluno As Integer = r.Try("PK_IdentAluno", 0)
                Dim nif As Integer = r.Try("NFiscal", 0)
                Dim numProcesso As Integer = r.Try("NumeroProcesso", 0)
                Dim email As String = r.Try("EMAIL", "")
                Dim DadosAluno As New DadosAluno(IdAluno, "", "", "", "", "", nif.ToString(), numProcesso, "", "", nif)
                DadosAluno.Email = email
                If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(NIFEscola) Then
                    DadosAluno.Nif = DadosAluno.NumProcesso
                End If

                ' Checked after the replacement, so the filter applies to whichever identifier the
                ' school uses.
                If DadosAluno.Nif = "" OrElse DadosAluno.Nif = "0" Then Continue For

                lst.Add(DadosAluno)
            Next
            Return lst
        End Function

        ''' <summary>
        ''' Maps each student id to the ids of students linked by a sibling relationship ('Irmão' or
        ''' 'Irmã') in I_FamiliaAluno rows with no DeletedOn. Only fk_aluno is used as the key, so B
        ''' appears under A only if some row has A as fk_aluno.
        ''' </summary>
        Public Function GetDictAlunosRelacaoIrmaos() As Dictionary(Of Integer, List(Of Integer))
            Dim Dc As New Dictionary(Of Integer, List(Of Integer))
            Dim strSQL As String = "SELECT fk_aluno,fk_alunoRelacionado FROM I_FamiliaAluno INNER JOIN u_parentesco ON pk_parentesco=fk_parentesco WHERE u_parentesco.descricao IN('Irmão','Irmã') AND I_FamiliaAluno.DeletedOn IS NULL ORDER BY fk_aluno"

            Dim dt = SQL.Q(ApplicationHelper.GetCnnStrIdent, strSQL)
            For Each r As DataRow In dt.Rows
                Dim IdAluno As Integer = r.Try("fk_aluno", 0)
                Dim IdAlunoRelacionado As Integer = r.Try("fk_alunoRelacionado", 0)
                ' A list is created the first time an id is seen. ORDER BY fk_aluno groups each
                ' student's rows together.
                If Not Dc.ContainsKey(IdAluno) Then
                    Dc.Add(IdAluno, New List(Of Integer)())
                End If
                ' Repeated relationship rows add the same related id again, because a List keeps
                ' duplicates.
                Dc(IdAluno).Add(IdAlunoRelacionado)
            Next
            Return Dc
        End Function
        ''' <summary>
        ''' Returns the given NIF together with its siblings' NIFs. Blank or "0" input gives an
        ''' empty set.
        ''' </summary>
        Public Function GetNIFsAlunosRelacaoIrmaos(nifAluno As String) As HashSet(Of String)
            Dim HashNifsIrmaos As New HashSet(Of String)
            If String.IsNullOrWhiteSpace(nifAluno) OrElse nifAluno = "0" Then Return HashNifsIrmaos
            ' The student's own NIF is added first, so a student without siblings returns a set of
            ' one.
            HashNifsIrmaos.Add(nifAluno)

            '#################### VOU BUSCAR ID DO ALUNO RELACIONADO
            Dim strSQL = "SELECT fk_alunoRelacionado FROM I_FamiliaAluno INNER JOIN u_parentesco ON pk_parentesco=fk_parentesco INNER JOIN I_IdentAluno ON PK_IdentAluno=fk_aluno WHERE u_parentesco.descricao IN('Irmão','Irmã') AND I_FamiliaAluno.DeletedOn IS NULL AND NFISCAL=@nif "
            Dim cnn = ApplicationHelper.GetCnnStrIdent
            ' Filters by NFISCAL through a parameter. If several students share the NIF, the
            ' siblings of all of them are gathered.
            Dim dt = SQL.Q(cnn, strSQL, SQL.Parameter("nif", nifAluno))
            If dt.Rows.Count = 0 Then Return HashNifsIrmaos

            Dim LstIdsIrmaos As New List(Of Integer)
            For Each r As DataRow In dt.Rows
                Dim IdAluno = r.Try("fk_alunoRelacionado", 0)
                LstIdsIrmaos.Add(IdAluno)
            Next
            If LstIdsIrmaos.Count = 0 Then Return HashNifsIrmaos
            '################### BUSCAR OS NIFS DOS IRMAOS
            strSQL = $"SELECT NFISCAL FROM I_IdentAluno WHERE PK_IdentAluno IN {Utils.BuildIN(LstIdsIrmaos)}"
            dt = SQL.Q(cnn, strSQL)
            For Each r As DataRow In dt.Rows
                Dim nifIrmao = r.Try("NFISCAL", "")
                ' Siblings without a usable NIF are left out, and the HashSet drops repeats. For
                ' example, NIF "111" with siblings 7 and 9 whose NIFs are "222" and "0" gives
                ' {"111","222"}.
                If String.IsNullOrWhiteSpace(nifIrmao) OrElse nifIrmao = "0" Then Continue For
                HashNifsIrmaos.Add(nifIrmao)
            Next

            Return HashNifsIrmaos
        End Function

        ''' <summary>
        ''' Maps FK_NivelEnsino ids to the enum. Several ids share a level, and any id not listed,
        ''' such as 0 or 6, falls to Outros. For example, 14 gives SegundoCiclo and 33 gives
        ''' Secundario.
        ''' </summary>
        Private Function GetNivelPeloId(FkNivel As Integer) As NivelEnsino
            Dim nivel As NivelEnsino = NivelEnsino.Outros

            ' Select Case matches each id against the lists below; an id appearing in no Case
            ' keeps the Outros default set above.
            Select Case FkNivel
                Case 1
                    nivel = NivelEnsino.PreEscolar
                Case 2
                    nivel = NivelEnsino.PrimeiroCiclo
                Case 3, 14, 28, 30
                    nivel = NivelEnsino.SegundoCiclo
                Case 4, 16, 17, 29, 31, 32
                    nivel = NivelEnsino.TerceiroCiclo
                Case 5, 33, 34, 35
                    nivel = NivelEnsino.Secundario
                Case 15
                    nivel = NivelEnsino.Recorrente
            End Select

            Return nivel
        End Function

    End Class

End Namespace
