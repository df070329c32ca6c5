' The project's own screen, missing from src (Faturacao.Web.JPassUtilizadorGalmelio): asks for the daily
' password of restricted operations (Faturacao.Helpers.Utils.PassDiariaValida) and raises GravouDados only
' with it.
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
