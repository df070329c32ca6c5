' Classes próprias do projeto em Faturacao.Web.Services, em falta no src. Nos ficheiros do projeto,
' "Services.X" liga-se a Faturacao.Web.Services (onde estão AlunosService, MapasService, ...), mas
' o serviço é o do back end (Faturacao.Services.X): cada classe aqui é esse mesmo serviço com o
' nome que os ficheiros usam (herda tudo; só repete os construtores). FaturacaoService e
' ConfiguracoesGeraisService não estão aqui: muitos ficheiros importam Faturacao.Services e
' Faturacao.Web.Services e usam esses nomes sem prefixo.

Namespace Services

    ''' <summary>
    ''' Taxas de IVA (Faturacao.Services.IvaService).
    ''' </summary>
    Public Class IvaService
        Inherits Global.Faturacao.Services.IvaService
    End Class

    ''' <summary>
    ''' Validação de ficheiros SEPA (Faturacao.Services.SEPAValidator); o resultado chega pelo
    ''' evento MostraResultados.
    ''' </summary>
    Public Class SEPAValidator
        Inherits Global.Faturacao.Services.SEPAValidator
    End Class

    ''' <summary>
    ''' Serviço de refeições SIGE (Faturacao.Services.SIGEservice).
    ''' </summary>
    Public Class SIGEservice
        Inherits Global.Faturacao.Services.SIGEservice

        Public Sub New(url As String)
            MyBase.New(url)
        End Sub
    End Class

    ''' <summary>
    ''' Envio de e-mails do projeto (a classe EmailService de src/EmailService.vb).
    ''' </summary>
    Public Class EmailService
        Inherits Global.Faturacao.Web.EmailService

        Public Sub New(dadosEmail As Global.Faturacao.ExternalServices.Domain.DadosEmailAlunos)
            MyBase.New(dadosEmail)
        End Sub
    End Class

End Namespace
