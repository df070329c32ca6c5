' Ecrã próprio do projeto em falta no src (Faturacao.Web.JListarMensagensTexto): mostra as
' mensagens recebidas (erros de validação, resultados de uma importação), uma por linha.
Public Class JListarMensagensTexto
    Inherits MilaLia.Core.Web.FormBase

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Mensagens a mostrar; o título, quando indicado, substitui "Mensagens".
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
