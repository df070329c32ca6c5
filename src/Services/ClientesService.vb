' Builds customer records for invoicing from students who have an agenda and from financial
' guardians, and registers them with the Primavera invoicing web service. GetDcNIFSClientes
' returns a dictionary keyed by NIF that holds students first and then guardians whose NIF is not
' already present. CriaClientesNoPrimavera walks the same two groups, looks up each NIF through
' WsFaturacaoClientes and saves the ones the lookup does not return, then reports counts as
' Portuguese summary lines. Both methods read the agenda student ids from AgendaService and the
' access settings from AcessoAoServico record 1.
Imports Faturacao.ExternalServices.Domain

Namespace Services
    Public Class ClientesService

        ''' <summary>
        ''' Student entries take precedence: a guardian whose NIF already belongs to a student is
        ''' not added.
        ''' </summary>
        Public Function GetDcNIFSClientes(ByVal CnnIdent As String, ByVal NIFEscola As String) As Dictionary(Of String, DadosCliente)
            Dim ResDict As New Dictionary(Of String, Faturacao.ExternalServices.Domain.DadosCliente)

            Dim aSE As New AlunosService()
            Dim apiRespFin As New API.V1.ResponsaveisFinanceiros(CnnIdent)
            Dim ServiceAgenda As New Faturacao.DBASE.Services.Agendas.AgendaService()
            Dim lstIdsAlunosAgenda As List(Of Integer) = ServiceAgenda.GetIdsAlunosComAgenda()


            Dim apiAcessoWS As New API.V1.AcessoAoServico(CnnIdent)
            ' The access settings read here are passed into each student conversion below.
            Dim objAcessoWS As AcessoServico = apiAcessoWS.Get(1)


            ' Adiciona as informações dos clientes

            'Adicionar "alunos" que não estejam em bi_alunos
            ' geralemente são alunos com apenas nif de aluno
            Dim dcsAlunos As Dictionary(Of String, DadosAluno) = aSE.GetDcNifsAlunos(lstIdsAlunosAgenda, NIFEscola)
            Dim colRespFin As List(Of Responsavel) = apiRespFin.Get()
            ' Each student is converted with no existing entity code (Nothing), and its Parentesco
            ' is then overwritten with "Outro".
            For Each nif As String In dcsAlunos.Keys
                Dim dadAl As DadosAluno = dcsAlunos(nif)
                If Not ResDict.ContainsKey(nif) Then
                    Dim cli As DadosCliente = DadosAlunoUtils.ConvertParaCliente(dadAl, NIFEscola, objAcessoWS, Nothing)
                    cli.Parentesco = "Outro"
                    ResDict.Add(nif, cli)
                End If
            Next

            For Each rf As Responsavel In colRespFin

                ' Only Nothing is filtered here; an empty-string NIF becomes a key, and any later
                ' guardian with the same NIF is skipped, so the first one listed wins.
                If rf.Nif Is Nothing OrElse ResDict.ContainsKey(rf.Nif) Then
                    ' client already exists or has no NIF
                Else
                    Dim cli As New Faturacao.ExternalServices.Domain.DadosCliente
                    cli.Nif = rf.Nif
                    cli.Nome = rf.NomeResponsavel
                    cli.CodPostal = rf.CodPostal
                    cli.Country = rf.Country
                    cli.Email = rf.Email
                    cli.Localidade = rf.Localidade
                    cli.Moeda = rf.Moeda
                    cli.Morada = rf.Morada
                    cli.Telefone = rf.Telefone
                    cli.Parentesco = rf.Parentesco
                    ' Aluno = False marks entries built from guardians, as distinct from student
                    ' conversions.
                    cli.Aluno = False
                    cli.CodEntidade = rf.CodEntidade

                    ResDict.Add(cli.Nif, cli)

                End If
            Next


            Return ResDict

        End Function



        ''' <summary>
        ''' The connection identity comes from ApplicationHelper rather than from a parameter,
        ''' unlike GetDcNIFSClientes.
        ''' </summary>
        Public Function CriaClientesNoPrimavera(NIFEscola As String) As List(Of String)
            Dim lstStr As New List(Of String)
            Dim CnnIdent As String = ApplicationHelper.GetCnnStrIdent()
            Dim apiAcessoWS As New API.V1.AcessoAoServico(CnnIdent)
            Dim objAcessoWS As AcessoServico = apiAcessoWS.Get(1)

            Dim nClientesCriados As Integer = 0
            Dim nClientesJaCriados As Integer = 0


            Dim aSE As New AlunosService()
            Dim wsFaturamento As New ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes(objAcessoWS)


            'Verifica se existe na tabela de agenda
            Dim ServiceAgenda As New Faturacao.DBASE.Services.Agendas.AgendaService()
            Dim lstIdsAlunosAgenda As List(Of Integer) = ServiceAgenda.GetIdsAlunosComAgenda()


            Dim dcIdsAlunos As Dictionary(Of Integer, DadosAluno) = aSE.GetDcIdAlunos(ListaIdsAlunos:=lstIdsAlunosAgenda, NifEscola:=NIFEscola)

            For Each idAl As Integer In dcIdsAlunos.Keys
                Dim dadAl As DadosAluno = dcIdsAlunos(idAl)
                If dadAl.Nif = "0" Or String.IsNullOrEmpty(dadAl.Nif) Then
                Else
                    ' Students whose NIF fails ValidaNIF_v2 are skipped silently and are not
                    ' counted as created or existing.
                    If Utils.ValidaNIF_v2(dadAl.Nif, NIFEscola) Then
                        Dim msgObtemCliente As String = ""

                        ' Existence is judged only by whether GetClienteNif returns Nothing;
                        ' msgObtemCliente is never inspected.
                        Dim clienteJaExistePrimavera As DadosCliente = wsFaturamento.GetClienteNif(dadAl.Nif, msgObtemCliente)
                        ' The ?. operator passes the existing CodEntidade when a customer was
                        ' found and Nothing when it was not.
                        Dim cliente As DadosCliente = DadosAlunoUtils.ConvertParaCliente(dadAl, NIFEscola, objAcessoWS, clienteJaExistePrimavera?.CodEntidade)
                        If clienteJaExistePrimavera Is Nothing Then
                            Dim msgInsert As String = ""
                            ' The count rises only when GuardarCliente returns with msgInsert
                            ' empty.
                            wsFaturamento.GuardarCliente(cliente, msgInsert)
                            If String.IsNullOrEmpty(msgInsert) Then nClientesCriados += 1
                        Else
                            nClientesJaCriados += 1
                        End If
                    End If
                End If
            Next

            'Resp Fin
            Dim serv As New API.V1.ResponsaveisFinanceiros(CnnIdent)
            Dim lstResp As List(Of Responsavel) = serv.Get()
            ' This counts distinct NIF values, including Nothing or empty as one value each; for
            ' example, NIFs "1", "1" and Nothing give 2.
            Dim nRespsFin As List(Of String) = lstResp.Select(Function(x) x.Nif).Distinct().ToList()

            Dim nResponsCriados As Integer = 0
            Dim nResponsJaCriados As Integer = 0

            ' dcHelper works as a set, so each guardian NIF is looked up and saved at most once;
            ' unlike students, guardian NIFs are not checked with ValidaNIF_v2.
            Dim dcHelper As New Dictionary(Of String, String)
            For Each Resp As Responsavel In lstResp
                If String.IsNullOrEmpty(Resp.Nif) Then
                    'Ja ta ok

                Else

                    If dcHelper.ContainsKey(Resp.Nif) Then
                    Else
                        dcHelper.Add(Resp.Nif, "")
                        Dim msgObtemCliente As String = ""
                        Dim clienteJaExistePrimavera As DadosCliente = wsFaturamento.GetClienteNif(Resp.Nif, msgObtemCliente)
                        Dim cliente As DadosCliente = Resp.ConvertParaCliente()
                        If clienteJaExistePrimavera Is Nothing Then
                            Dim msgInsert As String = ""
                            wsFaturamento.GuardarCliente(cliente, msgInsert)
                            ' A failed insert with a non-empty msgInsert raises neither counter,
                            ' so created plus existing can be smaller than the distinct NIF count.
                            If String.IsNullOrEmpty(msgInsert) Then nResponsCriados += 1
                        Else
                            nResponsJaCriados += 1
                        End If
                    End If

                End If
            Next

            ' This reports the number of agenda ids, which can exceed the students processed,
            ' because students with an empty, "0" or invalid NIF are skipped.
            lstStr.Add("Existem " & lstIdsAlunosAgenda.Count & " alunos com agenda.")
            lstStr.Add("Foram criados " & nClientesCriados & " alunos no programa Primavera.")
            lstStr.Add(nClientesJaCriados & " alunos já estavam criados no programa Primavera.")
            lstStr.Add("Existem " & nRespsFin.Count & " responsáveis financeiros nas agendas.")
            lstStr.Add("Foram criados " & nResponsCriados & " responsáveis financeiros no programa Primavera.")
            lstStr.Add(nResponsJaCriados & " responsáveis financeiros já estavam criados no programa Primavera.")

            Return lstStr

        End Function

    End Class

End Namespace
