' Converts a student record into a billing customer record whose country, currency and identifiers
' depend on the school's tax number, and builds custom user fields for one school group.
' ConvertParaCliente copies the student fields first. The school checks that follow then overwrite
' country, currency, tax number, entity code and postal code, so the later branches win over the
' defaults.
Imports Faturacao.Services
Imports Faturacao.ExternalServices.Domain
Imports libs = MilaLia.Core

Public Class DadosAlunoUtils
    Public Shared Function ConvertParaCliente(ByVal al As DadosAluno,
                                              ByVal NIFEscola As String,
                                              ByVal acesso As AcessoServico,
                                              ByVal codigoCliente As String) As DadosCliente
        ' The default country code becomes the three-letter form when the school uses Inovar_SAGE,
        ' and the country branches below may overwrite it again.
        Dim pais = "PT"
        If FaturacaoService.UsaInovar_SAGE(NIFEscola) = True Then
            pais = "PRT"
        End If

        Dim c As New DadosCliente
        c.CodPostal = al.CodPostal
        c.Country = pais
        c.Email = al.Email
        c.Localidade = al.Localidade
        c.Moeda = "EUR"
        c.Morada = al.Morada
        c.Nif = al.Nif
        c.Nome = al.Nome
        c.Telefone = al.Telefone
        c.SubZona = al.SubZona
        c.NumProcesso = al.NumProcesso
        c.Aluno = True

        c.NIFFaturacao = al.NIFFaturacao
        c.IdAluno = al.IdAluno


        ' A stored billing NIF of "0" counts as no billing NIF, so the customer gets an empty
        ' value.
        If c.NIFFaturacao = "0" Then
            c.NIFFaturacao = ""
        End If


        ' For these schools the process number serves as both the tax number and the entity code,
        ' replacing the student NIF copied above.
        If ApplicationHelper.IsNIFMocambique(NIFEscola) = True Then
            c.Country = "MZ"
            c.Nif = c.NumProcesso
            c.CodEntidade = c.NumProcesso
        ElseIf ApplicationHelper.IsNIFAngola(NIFEscola) = True _
            OrElse ApplicationHelper.IsNIF_FendaTo(NIFEscola) _
            OrElse ApplicationHelper.IsNIFDorbezo(NIFEscola) _
            OrElse ApplicationHelper.IsNIFLordeTix(NIFEscola) _
            OrElse NIFEscola = "600087611" Then

            ' Only this branch switches the currency from EUR to AKZ, and every other case keeps
            ' EUR.
            c.Country = "AN"
            c.Moeda = "AKZ"
            c.Nif = c.NumProcesso
            c.CodEntidade = c.NumProcesso

            If ApplicationHelper.IsNIF_FendaTo(NIFEscola) = True Then
                ' A postal code longer than four characters keeps only its first four, e.g.
                ' "1234-567" becomes "1234".
                If c.CodPostal.Length > 4 Then
                    c.CodPostal = c.CodPostal.Substring(0, 4)
                End If
            End If

            If NIFEscola = "600087611" Then
                If c.CodPostal.Length > 4 Then
                    c.CodPostal = c.CodPostal.Substring(0, 4)
                End If
            End If

        ElseIf ApplicationHelper.IsNIFSaoTome(NIFEscola) = True Then
            c.Country = "ST"
            c.Nif = c.NumProcesso
            c.CodEntidade = c.NumProcesso
        End If


        If ApplicationHelper.IsNIF_GaldeTo(NIFEscola) = True Then
        End If

        Return c

    End Function

    ''' <summary>
    ''' Builds the GaldeTo custom fields. A field is added only when its value is present, so the
    ''' list can be empty.
    ''' </summary>
    Private Shared Function GetCamposUt_GaldeTo(ByVal al As DadosAluno) As List(Of CamposUtilizador)
        Const MAX_TAM_OBS = 50
        ' Any value other than "M", including an empty one, maps to "Feminino".
        Dim sexo = If(al.Sexo = "M", "Masculino", "Feminino")
        Dim exCU As New List(Of CamposUtilizador)

        If String.IsNullOrEmpty(al.Obs) = False Then
            ' Observations are cut to their first 50 characters.
            exCU.Add(New CamposUtilizador("CDU_Obs", "", "", "", Left(al.Obs, MAX_TAM_OBS)))
        End If

        Dim stAno1 As Int32 = al.AnoLetivo + 1
        Dim stAno1Txt = al.AnoLetivo.ToString
        Dim stAno2Txt = stAno1.ToString
        ' Joins the last two digits of the school year and of the next year with the grade and
        ' class. For example, AnoLetivo 2023, AnoEscolar "7" and Turma "A" give "2324 7A". The
        ' space keeps the string non-empty, so the class field and the gender field are always
        ' added.
        Dim Turma As String = Right(stAno1Txt, 2) + Right(stAno2Txt, 2) + " " + al.AnoEscolar + al.Turma

        If String.IsNullOrEmpty(Turma) = False Then exCU.Add(New CamposUtilizador("CDU_Turma", "", "", "", Turma))
        If String.IsNullOrEmpty(al.TipoDocIdent) = False Then exCU.Add(New CamposUtilizador("CDU_TipoDocIdentifiq", "", "", "", al.TipoDocIdent))
        If String.IsNullOrEmpty(sexo) = False Then exCU.Add(New CamposUtilizador("CDU_Genero", "", "", "", sexo))
        If String.IsNullOrEmpty(al.NISS) = False Then exCU.Add(New CamposUtilizador("CDU_NISS", "", "", "", al.NISS))
        If al.NumProcesso <> 0 Then exCU.Add(New CamposUtilizador("CDU_Cli", "", "", "", al.NumProcesso.ToString))
        If String.IsNullOrEmpty(al.NDocIdent) = False Then exCU.Add(New CamposUtilizador("CDU_NDocIdentifica", "", "", "", al.NDocIdent))

        ' The birth date is sent as yyyy-MM-dd only when it differs from the default date value.
        If Not al.Nascimento = #12:00:00 AM# AndAlso
           Not al.Nascimento = #12:00:00 AM# Then
            exCU.Add(New CamposUtilizador("CDU_DtNasc", "", "", "", al.Nascimento.ToString("yyyy-MM-dd")))
        End If

        Return exCU
    End Function

End Class
