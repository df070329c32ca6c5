' A form that shows a payment plan's lines in an embedded control, passes on the control's save
' event to its own listeners, and then closes and disposes itself.
Imports Faturacao.Core

Public Class JLinhasPlano

    Public Event GravouDados()

    Private Plano As New PlanoPagamento

    Public Sub PopulateForm(Plano As PlanoPagamento)
        Me.Plano = Plano
        LinhasPlanoControl1.PopulateForm(Plano)
        LinhasPlanoControl1.Width = 400
        AddHandler LinhasPlanoControl1.GravouDados, AddressOf Gravou
    End Sub

    Private Sub Gravou()
        ' Raised before closing so that listeners run while the form is still open.
        RaiseEvent GravouDados()
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub JLinhasPlano_FormClosing(sender As Object, e As Gizmox.WebGUI.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub
End Class
