' The start: replaces the web host and the school-management program that opens the module's screens.
' It gives the process an HttpContext with a session, puts in the session the values the host puts
' (school NIF, user and user type), reads the school's students through the project's own
' Services.AlunosService and opens the entry point named on the command line with PopulateForm.
Imports System.Configuration
Imports System.IO
Imports System.Web
Imports System.Web.SessionState
Imports Faturacao.Web
Imports Faturacao.ExternalServices.Domain
Imports Gizmox.WebGUI.Forms

Namespace Host
    Public Module Programa

        Private Function Definicao(chave As String) As String
            Return ConfigurationManager.AppSettings(chave)
        End Function

        ''' <summary>Creates the web request and session that the host would give the module.</summary>
        Public Sub CriaContexto()
            ' Under Mono, System.Web swaps the application's configuration for a web site's when the request is
            ' created, so the program's own (App.config, where the settings are) is put back.
            Dim campo = GetType(ConfigurationManager).GetField("configSystem", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
            Dim configuracao = If(campo Is Nothing, Nothing, campo.GetValue(Nothing))
            Dim ctx As New HttpContext(New HttpRequest("", "http://localhost/", ""), New HttpResponse(New StringWriter()))
            Dim sessao As New HttpSessionStateContainer("sessao", New SessionStateItemCollection(), New HttpStaticObjectsCollection(), 20, True, HttpCookieMode.UseUri, SessionStateMode.InProc, False)
            SessionStateUtility.AddHttpSessionStateToContext(ctx, sessao)
            HttpContext.Current = ctx
            If configuracao IsNot Nothing Then campo.SetValue(Nothing, configuracao)
            ' The school's web server gives every request (every thread) the Portuguese culture (dd-MM-yyyy dates, decimal comma).
            System.Globalization.CultureInfo.DefaultThreadCurrentCulture = New System.Globalization.CultureInfo(Definicao("Cultura"))
            System.Globalization.CultureInfo.DefaultThreadCurrentUICulture = System.Globalization.CultureInfo.DefaultThreadCurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.DefaultThreadCurrentCulture
            Threading.Thread.CurrentThread.CurrentUICulture = System.Globalization.CultureInfo.DefaultThreadCurrentCulture
            SessionHelper.NIFEscola = Definicao("NIFEscola")
            SessionHelper.PKUtilizador = CInt(Definicao("PKUtilizador"))
            SessionHelper.AnoLetivoInteiro = CInt(Definicao("AnoLetivo"))
            SessionHelper.TipoUtilizadorProgramaAdministrador = Definicao("TipoUtilizador") = "Administrador"
            SessionHelper.TipoUtilizadorInovar = False
            SessionHelper.TipoUtilizadorServicos = False
        End Sub

        ''' <summary>Creates the requested screen and fills it as the school program does.</summary>
        Public Function AbreEntrada(args As String()) As System.Windows.Forms.Control
            Dim ano = SessionHelper.AnoLetivoInteiro
            Dim anos As New List(Of Integer) From {ano - 1, ano}
            Dim nifEscola = SessionHelper.NIFEscola
            Dim emailEscola = Definicao("EmailEscola")
            Dim cnnUtilizadores = ConfigurationManager.ConnectionStrings("UtilizadoresCnnStr").ConnectionString
            Dim alunos = New Services.AlunosService().GetDcAlunos(nifEscola)
            ' The school program hands over the students with the school year and class of their enrolment.
            For Each r As System.Data.DataRow In MilaLia.Core.SQL.Q(ApplicationHelper.GetCnnStrIdent(), "SELECT PK_IdentAluno, AnoEscolar, AnoEscolarDescricao, Turma FROM I_IdentAluno").Rows
                Dim id = CInt(r("PK_IdentAluno"))
                If Not alunos.ContainsKey(id) Then Continue For
                alunos(id).AnoEscolar = If(TypeOf r("AnoEscolar") Is DBNull, "", CStr(r("AnoEscolar")))
                alunos(id).Turma = If(TypeOf r("Turma") Is DBNull, "", CStr(r("Turma")))
                alunos(id).AnoEscolarDescricao = If(TypeOf r("AnoEscolarDescricao") Is DBNull, "", CStr(r("AnoEscolarDescricao")))
            Next
            ' Screens are created by name and filled by late binding, as the host opens them.
            Dim tipo = GetType(SessionHelper).Assembly.GetType("Faturacao.Web." & args(0))
            If tipo Is Nothing Then Throw New ArgumentException("Ponto de entrada desconhecido: " & args(0))
            Dim ecra As Object = Activator.CreateInstance(tipo)
            ' "<entry> inovar" opens it for an Inovar user (tabs and buttons of that profile only); the type goes in the session, as the host puts it.
            SessionHelper.TipoUtilizadorInovar = args.Contains("inovar")
            Select Case args(0)
                Case "FormVendas"
                    ecra.PopulateForm(ano, alunos, emailEscola, 1.0)
                Case "FormCC"
                    ecra.PopulateForm(emailEscola, SessionHelper.TipoUtilizadorInovar, ano, anos)
                Case "FormConf"
                    ecra.PopulateForm(SessionHelper.TipoUtilizadorInovar, emailEscola, anos, ano, alunos, 1.0)
                Case "MenuFaturacao"
                    Dim aluno = alunos(CInt(args(1)))
                    Dim filiacao = New Faturacao.API.V1.ResponsaveisFinanceiros(ApplicationHelper.GetCnnStrIdent()).GetResponsaveisAluno(aluno.IdAluno)
                    ecra.PopulateForm(ano, aluno, anos, filiacao, emailEscola, nifEscola, cnnUtilizadores, SessionHelper.PKUtilizador, New DadosEmailAlunos, 1.0)
                Case "MenuFaturacaoDiversos"
                    ' The host hands over the students in the public DcAlunos field before PopulateForm.
                    ecra.DcAlunos = alunos
                    ecra.PopulateForm(ano, anos, nifEscola, emailEscola, SessionHelper.TipoUtilizadorInovar, cnnUtilizadores, SessionHelper.PKUtilizador, True, New DadosEmailAlunos, 1.0, New List(Of Faturacao.DTOs.AtividadesExtraAluno))
                Case "MenuUtilizadores"
                    ecra.PopulateForm(cnnUtilizadores)
                Case Else
                    Throw New ArgumentException("Ponto de entrada desconhecido: " & args(0))
            End Select
            Return CType(ecra, System.Windows.Forms.Control)
        End Function
        <STAThread>
        Public Function Main(args As String()) As Integer
            If args.Length = 0 Then
                Console.Error.WriteLine("Uso: Faturacao.Host <FormVendas|FormCC|FormConf|MenuFaturacao <id aluno>|MenuFaturacaoDiversos|MenuUtilizadores> [inovar]")
                Return 2
            End If
            CriaContexto()
            Dim ecra = AbreEntrada(args)
            Dim janela = TryCast(ecra, System.Windows.Forms.Form)
            If janela Is Nothing Then
                janela = New Form With {.Text = args(0), .StartPosition = System.Windows.Forms.FormStartPosition.Manual, .Bounds = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea}
                ecra.Dock = System.Windows.Forms.DockStyle.Fill
                janela.Controls.Add(ecra)
            End If
            System.Windows.Forms.Application.Run(janela)
            Return 0
        End Function
    End Module
End Namespace
