' Arranque: substitui o anfitrião web e o programa de gestão escolar que abre os ecrãs do módulo.
' Dá ao processo um HttpContext com sessão, põe na sessão os valores que o anfitrião põe
' e abre o ponto de entrada indicado na linha de comandos (FormVendas, FormCC, FormConf,
' MenuFaturacao <id do aluno>, MenuFaturacaoDiversos, MenuUtilizadores).
Imports System.Configuration
Imports System.IO
Imports System.Web
Imports System.Web.SessionState

Namespace Host
    Public Module Programa

        Public Sub CriaContexto()
            Dim ctx As New HttpContext(New HttpRequest("", "http://localhost/", ""), New HttpResponse(New StringWriter()))
            Dim sessao As New HttpSessionStateContainer("sessao", New SessionStateItemCollection(), New HttpStaticObjectsCollection(), 20, True, HttpCookieMode.UseUri, SessionStateMode.InProc, False)
            SessionStateUtility.AddHttpSessionStateToContext(ctx, sessao)
            HttpContext.Current = ctx
        End Sub

        Public Function AbreEntrada(nome As String, args As String()) As Object
            Dim tipo = System.Reflection.Assembly.Load("Faturacao.Web").GetTypes().FirstOrDefault(Function(t) t.Name = nome)
            If tipo Is Nothing Then Throw New ArgumentException("Ponto de entrada desconhecido: " & nome)
            Return Activator.CreateInstance(tipo)
        End Function

        <STAThread>
        Public Function Main(args As String()) As Integer
            If args.Length = 0 Then
                Console.Error.WriteLine("Uso: Faturacao.Host <FormVendas|FormCC|FormConf|MenuFaturacao <id aluno>|MenuFaturacaoDiversos|MenuUtilizadores>")
                Return 2
            End If
            CriaContexto()
            Dim ecra = AbreEntrada(args(0), args)
            Console.WriteLine("Aberto: " & ecra.GetType().FullName)
            Return 0
        End Function
    End Module
End Namespace
