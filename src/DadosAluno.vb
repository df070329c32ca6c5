''' <summary>
''' Holds a student's identity, address, school-year and billing data, filled by one of two
''' constructors. ConvertParaCliente copies the address and identification fields into an
''' ExternalServices DadosCliente marked as a student. It then adjusts country, currency and
''' identifiers according to the country the school's tax number belongs to. GetCamposUt_GaldeTo
''' builds a list of named user fields (CDU_...) from the descriptive properties, mostly adding each
''' only when it has a value. Both constructors set phone, email, IBAN and SWIFT to empty strings.
''' </summary>
Public Class DadosAluno
    Public Property IdAluno As Integer
    Public Property Nome As String
    Public Property Morada As String
    Public Property Localidade As String
    Public Property CodPostal As String
    Public Property SubZona As String
    Public Property Email As String
    Public Property Telefone As String
    Public Property Nif As String
    Public Property NumProcesso As Integer
    Public Property Turma As String
    Public Property AnoEscolar As String
    Public Property IBAN As String
    Public Property SWIFT As String

    Public Property AnoEscolarDescricao As String
    Public Property Pai As String
    Public Property Mae As String
    Public Property Obs As String
    Public Property TipoDocIdent As String
    Public Property Sexo As String
    Public Property NISS As String
    Public Property Nascimento As DateTime
    Public Property NDocIdent As String
    Public Property AnoLetivo As Integer
    Public Property SistemaSaude As String
    Public Property Nacionalidade As String
    Public Property NIFFaturacao As String

    ''' <summary>
    ''' Short form for when only address and class data are known. AnoEscolarDescricao, Obs, the
    ''' identity-document fields, NISS, SistemaSaude, Nacionalidade and AnoLetivo stay unset, and
    ''' Nascimento keeps the default date, which GetCamposUt_GaldeTo treats as no birth date.
    ''' </summary>
    Public Sub New(IdAluno As Integer, Nome As String, Morada As String, Localidade As String, CodPostal As String, SubZona As String, Nif As String,
                   NumProc As Integer, Turma As String, AnoEscolar As String, NIFFaturacao As String)
        Me.IdAluno = IdAluno
        Me.Nome = Nome
        Me.Morada = Morada
        Me.Localidade = Localidade
        Me.CodPostal = CodPostal
        Me.SubZona = SubZona
        Me.Nif = Nif
        Me.NumProcesso = NumProc
        Me.Turma = Turma
        Me.AnoEscolar = AnoEscolar

        Me.IBAN = ""
        Me.SWIFT = ""

        'Telefones e Email não são utilizados neste momento
        Me.Telefone = ""
        Me.Email = ""
        Me.NIFFaturacao = NIFFaturacao
        ' Both constructors start SituacaoAbr empty and DataSituacao with no value, so a new
        ' student carries no situation until a caller sets one.
        Me.SituacaoAbr = ""
        Me.DataSituacao = Nothing
    End Sub

    ''' <summary>
    ''' Full form, which also fills the fields GetCamposUt_GaldeTo reads to build user fields.
    ''' </summary>
    Public Sub New(IdAluno As Integer, Nome As String, Morada As String, Localidade As String, CodPostal As String,
                   SubZona As String, Nif As String, NumProc As Integer, Turma As String, AnoEscolar As String,
                   AnoEscolarDescricao As String, Obs As String, TipoDocIdent As String, Sexo As String, _
                   NISS As String, Nascimento As Date, NDocIdent As String, SistemaSaude As String, Nacionalidade As String,
                   AnoLetivo As Integer, NIFFaturacao As String)
        Me.IdAluno = IdAluno
        Me.Nome = Nome
        Me.Morada = Morada
        Me.Localidade = Localidade
        Me.CodPostal = CodPostal
        Me.SubZona = SubZona
        Me.Nif = Nif
        Me.NumProcesso = NumProc
        Me.Turma = Turma
        Me.AnoEscolar = AnoEscolar
        Me.IBAN = ""
        Me.SWIFT = ""
        Me.AnoEscolarDescricao = AnoEscolarDescricao
        'Telefones e Email não são utilizados neste momento
        Me.Telefone = ""
        Me.Email = ""
        Me.Obs = Obs
        Me.TipoDocIdent = TipoDocIdent
        Me.Sexo = Sexo
        Me.NISS = NISS
        Me.Nascimento = Nascimento
        Me.NDocIdent = NDocIdent
        Me.SistemaSaude = SistemaSaude
        Me.Nacionalidade = Nacionalidade
        Me.AnoLetivo = AnoLetivo
        Me.NIFFaturacao = NIFFaturacao
        Me.SituacaoAbr = ""
        Me.DataSituacao = Nothing
    End Sub

    ''' <summary>
    ''' Builds a client record from this student, starting from Portugal and euros and then
    ''' overriding these for the school's country. The branches are tested in order, so only the
    ''' first matching country applies.
    ''' </summary>
    Public Function ConvertParaCliente(NIFEscola As String, acesso As AcessoServico, codigoCliente As String) As ExternalServices.Domain.DadosCliente
        Dim coutry As String = "PT"

        Dim aluno As New ExternalServices.Domain.DadosCliente()
        aluno.CodPostal = Me.CodPostal
        aluno.Country = coutry
        aluno.Email = Me.Email
        aluno.Localidade = Me.Localidade
        aluno.Moeda = "EUR"
        aluno.Morada = Me.Morada
        aluno.Nif = Me.Nif
        aluno.Nome = Me.Nome
        aluno.Telefone = Me.Telefone
        aluno.SubZona = Me.SubZona
        aluno.NumProcesso = Me.NumProcesso
        aluno.Aluno = True
        aluno.NIFFaturacao = Me.NIFFaturacao
        aluno.IdAluno = Me.IdAluno


        ' A stored billing NIF of "0" means none, so it is sent as an empty string.
        If (aluno.NIFFaturacao = "0") Then
            aluno.NIFFaturacao = ""
        End If

        If ApplicationHelper.IsNIFMocambique(NIFEscola) Then
            aluno.Country = "MZ"
            ' For these schools the student is identified by the process number, converted to
            ' text, both as NIF and as entity code; e.g. process 1520 becomes "1520".
            aluno.Nif = aluno.NumProcesso
            aluno.CodEntidade = aluno.NumProcesso
        ElseIf ApplicationHelper.IsNIFAngola(NIFEscola) OrElse _
            ApplicationHelper.IsNIF_FendaTo(NIFEscola) OrElse _
            ApplicationHelper.IsNIFDorbezo(NIFEscola) Then
            ' Angola and the two other school checks share the same country code and currency.
            aluno.Country = "AN"
            aluno.Moeda = "AKZ"
            aluno.Nif = aluno.NumProcesso
            aluno.CodEntidade = aluno.NumProcesso
            ' Tratar Codigo Postal (Deve ter apenas 4 digitos por exemplo 2695-085. Atribui 2695)
            If (ApplicationHelper.IsNIF_FendaTo(NIFEscola)) Then
                If (aluno.CodPostal.Length > 4) Then
                    aluno.CodPostal = aluno.CodPostal.Substring(0, 4)
                End If
            End If
        ElseIf ApplicationHelper.IsNIFSaoTome(NIFEscola) Then
            aluno.Country = "ST"
            aluno.Nif = aluno.NumProcesso
            aluno.CodEntidade = aluno.NumProcesso
        End If

        ApplicationHelper.IsNIF_GaldeTo(NIFEscola)

        Return aluno

    End Function

    Private Function GetCamposUt_GaldeTo() As List(Of ExternalServices.Domain.CamposUtilizador)
        ' Any value other than "M", including empty or Nothing, yields Feminino, so CDU_Genero is
        ' always added.
        Dim genero As String = If(Me.Sexo = "M", "Masculino", "Feminino")
        Dim camposUtilizador As New List(Of ExternalServices.Domain.CamposUtilizador)
        Dim turmaStringFinal As String

        If Not String.IsNullOrEmpty(Me.Obs) Then
            ' Observations are cut to their first 50 characters.
            camposUtilizador.Add(New ExternalServices.Domain.CamposUtilizador("CDU_Obs", "", "", "", Left(Me.Obs, 50)))
        End If

        Dim novoAno As Integer = Me.AnoLetivo + 1
        Dim anoLetivoString As String = Me.AnoLetivo.ToString()
        Dim novoAnoString As String = novoAno.ToString()

        ' Builds a school-year prefix from the last two digits of the starting year and of the
        ' next year, followed by the grade and class; e.g. AnoLetivo 2023, AnoEscolar "5", Turma
        ' "A" gives "2324 5A". The space means the string is never empty, so CDU_Turma is always
        ' added.
        turmaStringFinal = Right(anoLetivoString, 2) + Right(novoAnoString, 2) + " " + Me.AnoEscolar + "" + Me.Turma

        If Not String.IsNullOrEmpty(turmaStringFinal) Then
            camposUtilizador.Add(New ExternalServices.Domain.CamposUtilizador("CDU_Turma", "", "", "", turmaStringFinal))
        End If
        If Not String.IsNullOrEmpty(Me.TipoDocIdent) Then
            camposUtilizador.Add(New ExternalServices.Domain.CamposUtilizador("CDU_TipoDocIdentifiq", "", "", "", Me.TipoDocIdent))
        End If
        If Not String.IsNullOrEmpty(genero) Then
            camposUtilizador.Add(New ExternalServices.Domain.CamposUtilizador("CDU_Genero", "", "", "", genero))
        End If
        If Not String.IsNullOrEmpty(Me.NISS) Then
            camposUtilizador.Add(New ExternalServices.Domain.CamposUtilizador("CDU_NISS", "", "", "", Me.NISS))
        End If

        ' A process number of zero is taken as not assigned and is left out.
        If Not Me.NumProcesso = 0 Then
            camposUtilizador.Add(New ExternalServices.Domain.CamposUtilizador("CDU_Cli", "", "", "", Me.NumProcesso.ToString))
        End If

        If Not String.IsNullOrEmpty(Me.NDocIdent) Then
            camposUtilizador.Add(New ExternalServices.Domain.CamposUtilizador("CDU_NDocIdentifica", "", "", "", Me.NDocIdent))
        End If
        ' Only a birth date other than the default date is sent, formatted as year-month-day, e.g.
        ' 2010-03-07.
        If Not Me.Nascimento = Nothing AndAlso Not Me.Nascimento = Date.MinValue Then
            camposUtilizador.Add(New ExternalServices.Domain.CamposUtilizador("CDU_DtNasc", "", "", "", Me.Nascimento.ToString("yyyy-MM-dd")))
        End If

        Return camposUtilizador
    End Function

    '''' SASOE
    Public Property SituacaoAbr As String
    ''' <summary>
    ''' Nothing means no situation date has been recorded.
    ''' </summary>
    Public Property DataSituacao As Nullable(Of Date)
    '''' Fim SASOE
End Class
