' Ecrã próprio do projeto em falta no src (Faturacao.Web.MyYesOrNoMessageBox): a pergunta Sim / Não que o MyMsg.YN
' e o JEditarMandatos mostram (par do MyOwnMessageBox). O botão escolhido fecha a janela e só depois avisa o
' chamador (BotaoSimClicked / BotaoNaoClicked); o botão Fechar, quando visível, fecha sem responder.
Public Class MyYesOrNoMessageBox

    Public Event BotaoSimClicked(sender As Object, e As EventArgs)
    Public Event BotaoNaoClicked(sender As Object, e As EventArgs)

    Public Property _ConteudoMensagem As String = ""
    Public Property _TituloMensagem As String = "AVISO"
    Public Property _MostraBotaoFechar As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>O texto, o título e o botão Fechar são lidos ao abrir, depois de o chamador os indicar.</summary>
    Private Sub MyYesOrNoMessageBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = If(String.IsNullOrEmpty(_TituloMensagem), "AVISO", _TituloMensagem)
        Me.txtMsg.Text = _ConteudoMensagem
        Me.btnFechar.Visible = _MostraBotaoFechar
    End Sub

    Private Sub btnSim_Click(sender As Object, e As EventArgs) Handles btnSim.Click
        Me.DialogResult = Gizmox.WebGUI.Forms.DialogResult.Yes
        Me.Close()
        RaiseEvent BotaoSimClicked(Me, EventArgs.Empty)
    End Sub

    Private Sub btnNao_Click(sender As Object, e As EventArgs) Handles btnNao.Click
        Me.DialogResult = Gizmox.WebGUI.Forms.DialogResult.No
        Me.Close()
        RaiseEvent BotaoNaoClicked(Me, EventArgs.Empty)
    End Sub

    Private Sub btnFechar_Click(sender As Object, e As EventArgs) Handles btnFechar.Click
        Me.Close()
    End Sub

End Class
