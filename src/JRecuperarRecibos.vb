''' <summary>
''' Hosts CtrlCorrigeRecibos1 and relays its GravouDados event as this form's own.
''' </summary>
Public Class JRecuperarRecibos
    Private dirtyWarning As New WarningOnDirty

    Public Event GravouDados()

    Public Sub PopulateForm()


        CtrlCorrigeRecibos1.PopulateForm()
        ' Each PopulateForm call adds another handler, so repeated calls raise GravouDados once
        ' per added handler for each save.
        AddHandler CtrlCorrigeRecibos1.GravouDados, AddressOf RecuperouRecibos


    End Sub

    Private Sub JPassUtilizadorInovar_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub RecuperouRecibos()
        RaiseEvent GravouDados()
    End Sub


End Class
