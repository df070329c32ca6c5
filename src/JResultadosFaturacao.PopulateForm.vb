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

        ' "Gerar referências" is shown as JGestaoDocumentos decides for its own button (an active service that creates
        ' references in real time, so not IFTHENPAYConfigNew) when the results hold payment notes, the documents it takes.
        Dim servicoMB = New DBASE.Services.Multibanco.ConfigMultibancoService().GetService()
        btGerarRefe.Visible = servicoMB IsNot Nothing AndAlso servicoMB.GetObjectConfigStruct().GetType() IsNot GetType(ExternalServices.Multibanco.IFTHENPAYConfigNew) AndAlso
            DadosAcesso IsNot Nothing AndAlso ListaResultados.Exists(Function(x) DadosAcesso.GetTiposDocs(New List(Of ExternalServices.TipoDoc) From {ExternalServices.TipoDoc.NotaPagamento}).Contains(x.TipoDoc))

        AlteraNomesControlos()
        MostraResultados()
    End Sub

End Class
