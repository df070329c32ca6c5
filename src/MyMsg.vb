' Static helpers that open modal dialogs. Every W overload fills in the "AVISO" title and the
' default 320×205 size, then ends in the full W, which shows MyOwnMessageBox. The YN overloads end
' in one of two full variants that show MyYesOrNoMessageBox. Parameterless Actions are wired
' straight to the button events. Action(Of Object) callbacks and their arguments go into shared
' fields and are read back by InvokeYesMethod and InvokeNoMethod. MyWarnings texts come from their
' Description attributes through GetDescription.
Imports MilaLia.Core.Extensions
Imports System.ComponentModel

Friend Class MyMsg
    ''' <summary>
    ''' The default dialog size, used by every overload that takes no explicit width and height.
    ''' </summary>
    Private Const W_WIDTH As Integer = 320
    Private Const W_HEIGHT As Integer = 205

    ' Para execução de algo caso seja selecionado o Sim
    Private Shared _yes As Action(Of Object)
    ' Para execução de algo caso seja selecionado o Nao
    Private Shared _no As Action(Of Object)
    ''' <summary>
    ''' The argument handed to _yes on a Yes click. These shared fields hold the callbacks of the
    ''' most recent parameterised YN call, and a later call overwrites them.
    ''' </summary>
    Private Shared _yes_param As Object
    Private Shared _no_param As Object

    ''' <summary>
    ''' Each member's text is read from its Description attribute by GetDescription. Members with a
    ''' {0} placeholder need the ParamArray overload of W.
    ''' </summary>
    Friend Enum MyWarnings
        <Description("Não selecionou a turma.")>
        NaoSelecionouATurma

        <Description("Não selecionou o(a) aluno(a).")>
        NaoSelecionouOAluno

        <Description("Não existem registos para imprimir.")>
        NaoExistemRegistosParaImprimir

        <Description("Dados gravados com sucesso.")>
        DadosGravadosComSucesso

        ''' <summary>
        ''' With W(body, "12") this shows "Foram importados 12 registo(s) com sucesso.". Through
        ''' W(body) alone, the "{0}" is shown literally.
        ''' </summary>
        <Description("Foram importados {0} registo(s) com sucesso.")>
        ForamImportadosXRegistosComSucesso

        <Description("Ainda não existe informação sobre o estágio deste(a) aluno(a).")>
        FaltaDeInformacaoSobreEstagioDoAluno

        ''' <summary>
        ''' Worded as a question, so it suits YN(MyWarnings, yes) rather than W.
        ''' </summary>
        <Description("Aplicar alterações em todas as turmas do mesmo nível?")>
        AplicarAlteracoesTurmasMesmoNivel

        <Description("Não selecionou o(a) docente.")>
        NaoSelecionouODocente

        <Description("Não selecionou a empresa.")>
        NaoSelecionouAEmpresa

        <Description("Não selecionou a disciplina.")>
        NaoSelecionouADisciplina

    End Enum

#Region " Funções Warning"
    Friend Shared Sub W(body As String, subject As String)
        W(body, subject, W_WIDTH, W_HEIGHT)
    End Sub
    Friend Shared Sub W(body As String)
        W(body, "AVISO", W_WIDTH, W_HEIGHT)
    End Sub
    Friend Shared Sub W(body As String, width As Integer, height As Integer)
        W(body, "AVISO", width, height)
    End Sub
    Friend Shared Sub W(body As MyWarnings)
        W(body.GetDescription, "AVISO", W_WIDTH, W_HEIGHT)
    End Sub
    ''' <summary>
    ''' The placeholders are filled by String.Format. Arguments are strings, so callers convert
    ''' numbers themselves.
    ''' </summary>
    Friend Shared Sub W(body As MyWarnings, ParamArray args() As String)
        W(String.Format(body.GetDescription, args), "AVISO", W_WIDTH, W_HEIGHT)
    End Sub
    ''' <summary>
    ''' Joins the lines into one body. With the default CRLF separator, {"a", "b"} shows on two
    ''' lines, and an empty sequence gives an empty message.
    ''' </summary>
    Friend Shared Sub W(body As IEnumerable(Of String), Optional separator As String = vbCrLf)
        W(String.Join(separator, body), "AVISO", W_WIDTH, W_HEIGHT)
    End Sub

#End Region

#Region " Funções Yes or No"
    ''' <summary>
    ''' The single place every W overload ends. The body goes through SetMessage, the title through
    ''' SetTitle, and the dialog is disposed after ShowDialog.
    ''' </summary>
    Friend Shared Sub W(body As String, subject As String, width As Integer, height As Integer)
        Dim msg As New MyOwnMessageBox
        msg.SetMessage(body)
        msg.SetTitle(subject)
        msg.Height = height
        msg.Width = width
        msg.ShowDialog()
        msg.Dispose()
    End Sub

    ''' <summary>
    ''' The overloads differ only in which of subject, close button, No action and size they accept.
    ''' Omitted ones default to "AVISO", False, Nothing and 320×205.
    ''' </summary>
    Friend Shared Sub YN(body As String, showCloseButton As Boolean, yes As Action, no As Action)
        YN(body, "AVISO", showCloseButton, yes, no, W_WIDTH, W_HEIGHT)
    End Sub

    Friend Shared Sub YN(body As String, subject As String, showCloseButton As Boolean, yes As Action)
        YN(body, subject, showCloseButton, yes, Nothing, W_WIDTH, W_HEIGHT)
    End Sub

    Friend Shared Sub YN(body As String, showCloseButton As Boolean, yes As Action)
        YN(body, "AVISO", showCloseButton, yes, Nothing, W_WIDTH, W_HEIGHT)
    End Sub
    Friend Shared Sub YN(body As String, subject As String, yes As Action)
        YN(body, subject, False, yes, Nothing, W_WIDTH, W_HEIGHT)
    End Sub
    Friend Shared Sub YN(body As String, subject As String, yes As Action, no As Action)
        YN(body, subject, False, yes, no, W_WIDTH, W_HEIGHT)
    End Sub
    Friend Shared Sub YN(body As String, subject As String, yes As Action, no As Action, width As Integer, height As Integer)
        YN(body, subject, False, yes, no, width, height)
    End Sub
    Friend Shared Sub YN(body As String, yes As Action, no As Action)
        YN(body, "AVISO", False, yes, no, W_WIDTH, W_HEIGHT)
    End Sub
    Friend Shared Sub YN(body As String, yes As Action)
        YN(body, "AVISO", False, yes, Nothing, W_WIDTH, W_HEIGHT)
    End Sub
    Friend Shared Sub YN(body As String, yes As Action, width As Integer, height As Integer)
        YN(body, "AVISO", False, yes, Nothing, width, height)
    End Sub
    Friend Shared Sub YN(body As MyWarnings, yes As Action)
        YN(body.GetDescription, "AVISO", False, yes, Nothing, W_WIDTH, W_HEIGHT)
    End Sub

    Friend Shared Sub YN(body As String, subject As String, showCloseButton As Boolean, yes As Action, no As Action)
        YN(body, subject, showCloseButton, yes, no, W_WIDTH, W_HEIGHT)
    End Sub

    ''' <summary>
    ''' Full variant for parameterless Actions. The underscore fields are set on the dialog before
    ''' it is shown. A Nothing action leaves that button event without a handler from here.
    ''' </summary>
    Friend Shared Sub YN(body As String, subject As String, showCloseButton As Boolean, yes As Action, no As Action, width As Integer, height As Integer)
        Dim msg As New MyYesOrNoMessageBox
        msg._ConteudoMensagem = body
        msg._TituloMensagem = subject
        msg._MostraBotaoFechar = showCloseButton

        msg.Width = width
        msg.Height = height

        If yes IsNot Nothing Then AddHandler msg.BotaoSimClicked, AddressOf yes.Invoke
        If no IsNot Nothing Then AddHandler msg.BotaoNaoClicked, AddressOf no.Invoke

        msg.ShowDialog()
        msg.Dispose()
    End Sub


    ''' <summary>
    ''' Parameterised family: each callback receives its own argument when its button is clicked.
    ''' </summary>
    Friend Shared Sub YN(body As String, showCloseButton As Boolean, yes As Action(Of Object), yes_param As Object, no As Action(Of Object), no_param As Object)
        YN(body, "AVISO", showCloseButton, yes, yes_param, no, no_param, W_WIDTH, W_HEIGHT)
    End Sub
    Friend Shared Sub YN(body As String, subject As String, showCloseButton As Boolean, yes As Action(Of Object), yes_param As Object)
        YN(body, subject, showCloseButton, yes, yes_param, Nothing, Nothing, W_WIDTH, W_HEIGHT)
    End Sub
    Friend Shared Sub YN(body As String, showCloseButton As Boolean, yes As Action(Of Object), yes_param As Object)
        YN(body, "AVISO", showCloseButton, yes, yes_param, Nothing, Nothing, W_WIDTH, W_HEIGHT)
    End Sub

    Friend Shared Sub YN(body As String, subject As String, yes As Action(Of Object), yes_param As Object)
        YN(body, subject, False, yes, yes_param, Nothing, Nothing, W_WIDTH, W_HEIGHT)
    End Sub

    Friend Shared Sub YN(body As String, yes As Action(Of Object), yes_param As Object, no As Action(Of Object), no_param As Object)
        YN(body, "AVISO", False, yes, yes_param, no, no_param, W_WIDTH, W_HEIGHT)
    End Sub

    ''' <summary>
    ''' No no_param is taken here, so the No callback receives Nothing.
    ''' </summary>
    Friend Shared Sub YN(body As String, yes As Action(Of Object), yes_param As Object, no As Action(Of Object))
        YN(body, "AVISO", False, yes, yes_param, no, Nothing, W_WIDTH, W_HEIGHT)
    End Sub

    Friend Shared Sub YN(body As String, yes As Action(Of Object), yes_param As Object)
        YN(body, "AVISO", False, yes, yes_param, Nothing, Nothing, W_WIDTH, W_HEIGHT)
    End Sub
    Friend Shared Sub YN(body As String, yes As Action(Of Object), yes_param As Object, width As Integer, height As Integer)
        YN(body, "AVISO", False, yes, yes_param, Nothing, Nothing, width, height)
    End Sub

    ''' <summary>
    ''' The callbacks and arguments are stored in shared fields first, because the attached handlers
    ''' take no arguments and read them from those fields.
    ''' </summary>
    Friend Shared Sub YN(body As String, subject As String, showCloseButton As Boolean, yes As Action(Of Object), yes_param As Object, no As Action(Of Object), no_param As Object, width As Integer, height As Integer)
        _yes = yes
        _no = no
        _yes_param = yes_param
        _no_param = no_param

        Dim msg As New MyYesOrNoMessageBox
        msg._ConteudoMensagem = body
        msg._TituloMensagem = subject
        msg._MostraBotaoFechar = showCloseButton

        msg.Width = width
        msg.Height = height

        ' A handler is attached only for a non-Nothing action, so a button without a callback
        ' never reaches InvokeYesMethod or InvokeNoMethod.
        If yes IsNot Nothing Then AddHandler msg.BotaoSimClicked, AddressOf InvokeYesMethod
        If no IsNot Nothing Then AddHandler msg.BotaoNaoClicked, AddressOf InvokeNoMethod

        msg.ShowDialog()
        msg.Dispose()
    End Sub

    ''' <summary>
    ''' Reads the shared fields at click time, using the values from the latest parameterised YN
    ''' call.
    ''' </summary>
    Private Shared Sub InvokeYesMethod()
        _yes(_yes_param)
    End Sub
    Private Shared Sub InvokeNoMethod()
        _no(_no_param)
    End Sub
#End Region

End Class
