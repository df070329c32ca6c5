' Shows a message while a named background task runs, and lets the user minimize the form or
' cancel the task. PopulateForm must run before Load, because Load uses the stored name to find
' the task and routes its progress callback to MostraEstado.
Imports System
Imports Faturacao.Web.TaskService
Imports Gizmox.WebGUI.Forms

Public Class JMensagemProgess : Inherits MilaLia.Core.Web.FormBase

    Private _NomeTarefa As String
    Private _Tarefa As Tarefas

    Public Sub PopulateForm(Msg As String, NomeTarefa As String)
        Me.txtMensagem.Text = Msg
        _NomeTarefa = NomeTarefa
    End Sub

    Private Sub JMensagemProgess_Load(sender As Object, e As EventArgs) Handles Me.Load
        _Tarefa = GetCurentProgress(_NomeTarefa)
        If _Tarefa Is Nothing Then Exit Sub
        ' Assigning the field replaces any handler set earlier, so only this form receives the
        ' task's progress updates.
        _Tarefa.Task._ProgressValueChanged = AddressOf MostraEstado
    End Sub


    Private Sub btMinimizar_Click(sender As Object, e As EventArgs) Handles btMinimizar.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub
    ''' <summary>
    ''' The Progress value is not used; each callback overwrites the text with the latest message.
    ''' </summary>
    Private Sub MostraEstado(Progress As Integer, Msg As String)
        Me.txtMensagem.Text = Msg
    End Sub

    Private Sub btCancelar_Click(sender As Object, e As EventArgs) Handles btCancelar.Click

        ' Looked up again by name. With no task found, the form just closes.
        _Tarefa = GetCurentProgress(_NomeTarefa)
        If _Tarefa IsNot Nothing Then _Tarefa.Task.CancelTask()
        Me.Close()
        Me.Dispose()
    End Sub

End Class
