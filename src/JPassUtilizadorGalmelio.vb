' Ecrã próprio do projeto em falta no src (Faturacao.Web.JPassUtilizadorGalmelio): pede a
' palavra-passe do dia das operações restritas (Faturacao.Helpers.Utils.PassDiariaValida) e só
' com ela levanta GravouDados.
Public Class JPassUtilizadorGalmelio
    Inherits MilaLia.Core.Web.FormBase

    Public Event GravouDados()

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub PopulateForm()
        TxtPassword.Text = ""
    End Sub

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        If Not Global.Faturacao.Helpers.Utils.PassDiariaValida(TxtPassword.Text) Then
            MyMsg.W("Password incorrecta.")
            Exit Sub
        End If
        Me.Close()
        RaiseEvent GravouDados()
    End Sub

End Class
