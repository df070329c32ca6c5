' Missing member of the JResultadosFaturacao class: takes the results of an issue run and the access
' data, prepares sending by e-mail (the school's sender, subject and message) and shows the grid.
Imports Faturacao.ExternalServices.Domain

Partial Public Class JResultadosFaturacao

    Public Sub PopulateForm(lista As List(Of ResultadosFaturacao), acesso As AcessoServico)
        ListaResultados = If(lista, New List(Of ResultadosFaturacao))
        DadosAcesso = If(acesso, ApplicationHelper.DadosAcesso())
        dadosEmail = SessionHelper.DadosEmailAlunos
        cnnIdent = ApplicationHelper.GetCnnStrIdent()
        _NIFEscola = SessionHelper.NIFEscola
        _Utilizador = Utils.DaNomeUtilizador()

        txtDe.Text = AcessoServico.GetMail(cnnIdent)
        If DadosAcesso IsNot Nothing Then
            txtAssunto.Text = DadosAcesso.AssuntoDocsVenda
            txtMensagem.Text = DadosAcesso.MsgEmaiDocsVenda
        End If

        AlteraNomesControlos()
        MostraResultados()
    End Sub

End Class
