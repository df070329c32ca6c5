' The project's own screen, missing from src (Faturacao.Web.MyYesOrNoMessageBox): the Yes / No question that
' MyMsg.YN and JEditarMandatos show (the pair of MyOwnMessageBox). The chosen button closes the form and only
' then tells the caller (BotaoSimClicked / BotaoNaoClicked). The Fechar button, when visible, closes without answering.
Public Class MyYesOrNoMessageBox

    Public Event BotaoSimClicked(sender As Object, e As EventArgs)
    Public Event BotaoNaoClicked(sender As Object, e As EventArgs)

    Public Property _ConteudoMensagem As String = ""
    Public Property _TituloMensagem As String = "AVISO"
    Public Property _MostraBotaoFechar As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>The text, title and Fechar button are read on opening, after the caller sets them.</summary>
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
