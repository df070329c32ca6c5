' The project's own screen, missing from src (Faturacao.Web.JListarMensagensTexto): shows the messages
' received (validation errors, results of an import), one per line.
Public Class JListarMensagensTexto
    Inherits MilaLia.Core.Web.FormBase

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Messages to show. The title, when given, replaces "Mensagens".
    ''' </summary>
    Public Sub PopulateForm(mensagens As List(Of String), Optional titulo As String = "")
        If Not String.IsNullOrWhiteSpace(titulo) Then
            lblTitulo.Text = titulo
            Me.Text = titulo
        End If
        Dim linhas = If(mensagens, New List(Of String)).Where(Function(x) Not String.IsNullOrWhiteSpace(x))
        txtMensagens.Text = String.Join(vbCrLf, linhas)
    End Sub

    Private Sub BtFechar_Click(sender As Object, e As EventArgs) Handles BtFechar.Click
        Me.Close()
    End Sub

End Class
