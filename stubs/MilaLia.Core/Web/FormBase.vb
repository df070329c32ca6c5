' Substitui MilaLia.Core.Web.FormBase e UserControlBase da framework MilaLia: bases das janelas e controlos (envio de ficheiros, tarefas, estilos).
Imports MilaLia.Core.Shared

Namespace MilaLia.Core.Web

    ''' <summary>
    ''' Base das janelas do programa: aplica os estilos (CustomTemplate) ao carregar, envia ficheiros para a
    ''' pasta de descargas e corre tarefas com o seu fim.
    ''' </summary>
    Public Class FormBase
        Inherits Gizmox.WebGUI.Forms.Form

        Private ReadOnly _tarefa As New TarefaAssincrona()

        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            Global.MilaLia.Core.Web.Style.Styler.ApplyAll(Me)
        End Sub

        ''' <summary>Envia o ficheiro ao utilizador (grava-o na pasta de descargas da configuração).</summary>
        Public Sub SendFile(conteudo As Byte(), nomeFicheiro As String, Optional tipo As DownloadContentType = DownloadContentType.Default)
            Descargas.Grava(conteudo, nomeFicheiro, tipo)
        End Sub

        ''' <summary>Corre o trabalho e, no fim, a conclusão.</summary>
        Public Sub StartAsyncTask(trabalho As Action, conclusao As Action, Optional tempoLimiteSegundos As Integer = 0, Optional mensagem As String = "", Optional dados As Object = Nothing)
            _tarefa.Corre(Me, trabalho, conclusao)
        End Sub

        ''' <summary>Marca a tarefa em curso como terminada.</summary>
        Public Sub SetAsyncTaskAsFinished()
            _tarefa.Terminada = True
        End Sub

    End Class

    ''' <summary>
    ''' Base dos controlos do programa: aplica os estilos (CustomTemplate) ao carregar, envia ficheiros para a
    ''' pasta de descargas e corre tarefas com o seu fim.
    ''' </summary>
    Public Class UserControlBase
        Inherits Gizmox.WebGUI.Forms.UserControl

        Private ReadOnly _tarefa As New TarefaAssincrona()

        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            Global.MilaLia.Core.Web.Style.Styler.ApplyAll(Me)
        End Sub

        ''' <summary>Envia o ficheiro ao utilizador (grava-o na pasta de descargas da configuração).</summary>
        Public Sub SendFile(conteudo As Byte(), nomeFicheiro As String, Optional tipo As DownloadContentType = DownloadContentType.Default)
            Descargas.Grava(conteudo, nomeFicheiro, tipo)
        End Sub

        ''' <summary>Corre o trabalho e, no fim, a conclusão.</summary>
        Public Sub StartAsyncTask(trabalho As Action, conclusao As Action, Optional tempoLimiteSegundos As Integer = 0, Optional mensagem As String = "", Optional dados As Object = Nothing)
            _tarefa.Corre(Me, trabalho, conclusao)
        End Sub

        ''' <summary>Marca a tarefa em curso como terminada.</summary>
        Public Sub SetAsyncTaskAsFinished()
            _tarefa.Terminada = True
        End Sub

    End Class

    ''' <summary>
    ''' Tarefa de uma janela: o trabalho corre no fio da interface (com o cursor de espera) e a conclusão
    ''' corre a seguir, como quando a tarefa do browser acaba.
    ''' </summary>
    Friend Class TarefaAssincrona
        Public Property Terminada As Boolean

        Public Sub Corre(dono As System.Windows.Forms.Control, trabalho As Action, conclusao As Action)
            Terminada = False
            Dim cursorAntes = dono.Cursor
            dono.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Try
                If trabalho IsNot Nothing Then trabalho()
            Finally
                Terminada = True
                dono.Cursor = cursorAntes
            End Try
            If conclusao IsNot Nothing Then conclusao()
        End Sub
    End Class

End Namespace
