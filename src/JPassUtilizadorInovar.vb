''' <summary>
''' Password dialog that raises GravouDados only when the typed text matches the expected value.
''' WarningOnDirty is set up in two places: PopulateForm sets its template and toggles it, and Load
''' registers the controls.
''' </summary>
Public Class JPassUtilizadorInovar


    Private dirtyWarning As New WarningOnDirty

    Public Event GravouDados()

    Public Sub PopulateForm()

        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)
        ' Warnings are turned off and then back on once the template has been set.
        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub
    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click

        ' On any mismatch, the dialog warns and stays open without raising the event.
        If TxtPassword.Text <> "PASSWORD_PLACEHOLDER" Then
            MyMsg.W("Password incorrecta.")
            Exit Sub
        End If

        Me.Close()
        Me.Dispose()
        ' The event is raised after Close and Dispose, so handlers run once the dialog is closed.
        RaiseEvent GravouDados()

    End Sub

    Private Sub JPassUtilizadorInovar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(BtGravar)
        ' The whole form is registered as the control watched for changes.
        dirtyWarning.SetControlsToHandlerWhenDirty(New Gizmox.WebGUI.Forms.Control() {Me})
    End Sub
End Class
