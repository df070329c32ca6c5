' Replaces MilaLia.Core.Web.FormBase and UserControlBase of the MilaLia framework: base of forms and controls (file sending, tasks, styles).
Imports MilaLia.Core.Shared

Namespace MilaLia.Core.Web

    ''' <summary>
    ''' Base of the program's forms: applies the styles (CustomTemplate) on load, sends files to the downloads
    ''' folder and runs tasks with their completion.
    ''' </summary>
    Public Class FormBase
        Inherits Gizmox.WebGUI.Forms.Form

        Private ReadOnly _tarefa As New TarefaAssincrona()

        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            Global.MilaLia.Core.Web.Style.Styler.ApplyAll(Me)
        End Sub

        ''' <summary>Sends the file to the user (saves it in the configured downloads folder).</summary>
        Public Sub SendFile(conteudo As Byte(), nomeFicheiro As String, Optional tipo As DownloadContentType = DownloadContentType.Default)
            Descargas.Grava(conteudo, nomeFicheiro, tipo)
        End Sub

        ''' <summary>Runs the work and then the completion.</summary>
        Public Sub StartAsyncTask(trabalho As Action, conclusao As Action, Optional tempoLimiteSegundos As Integer = 0, Optional mensagem As String = "", Optional dados As Object = Nothing)
            _tarefa.Corre(Me, trabalho, conclusao)
        End Sub

        ''' <summary>Marks the running task as finished.</summary>
        Public Sub SetAsyncTaskAsFinished()
            _tarefa.Terminada = True
        End Sub

    End Class

    ''' <summary>
    ''' Base of the program's controls: applies the styles (CustomTemplate) on load, sends files to the downloads
    ''' folder and runs tasks with their completion.
    ''' </summary>
    Public Class UserControlBase
        Inherits Gizmox.WebGUI.Forms.UserControl

        Private ReadOnly _tarefa As New TarefaAssincrona()

        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            Global.MilaLia.Core.Web.Style.Styler.ApplyAll(Me)
        End Sub

        ''' <summary>Sends the file to the user (saves it in the configured downloads folder).</summary>
        Public Sub SendFile(conteudo As Byte(), nomeFicheiro As String, Optional tipo As DownloadContentType = DownloadContentType.Default)
            Descargas.Grava(conteudo, nomeFicheiro, tipo)
        End Sub

        ''' <summary>Runs the work and then the completion.</summary>
        Public Sub StartAsyncTask(trabalho As Action, conclusao As Action, Optional tempoLimiteSegundos As Integer = 0, Optional mensagem As String = "", Optional dados As Object = Nothing)
            _tarefa.Corre(Me, trabalho, conclusao)
        End Sub

        ''' <summary>Marks the running task as finished.</summary>
        Public Sub SetAsyncTaskAsFinished()
            _tarefa.Terminada = True
        End Sub

    End Class

    ''' <summary>
    ''' A form's task: the work runs on the UI thread (with the wait cursor) and the completion runs next,
    ''' as when the browser's task ends.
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
