' Edits a single description: PopulateForm loads the text, the Gravar button rejects blank input,
' then closes the form and hands the typed text to the GravouDados callback, while Load links the
' dirty-change warning to the Gravar button.
Imports Gizmox.WebGUI.Forms

Public Class JEditarDescricao
    Inherits MilaLia.Core.Web.FormBase

    Public GravouDados As Action(Of String)

    Dim dirtyWarning As New WarningOnDirty()

    Public Sub PopulateForm(ByVal descricao As String)
        dirtyWarning.SetOriginalWarningControlTemplate()
        ' Warnings are switched off while the text box is filled and switched back on afterwards.
        dirtyWarning.SetWarningsToEnableTo(False)


        Me.txtDescricao.Text = descricao
        dirtyWarning.SetWarningsToEnableTo(True)

    End Sub

    Private Sub BtGravar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtGravar.Click

        If String.IsNullOrWhiteSpace(Me.txtDescricao.Text) Then
            MyMsg.W("Indique a descrição")
            Exit Sub
        End If

        Me.Close()
        Me.Dispose()
        ' The callback is optional; with none assigned, the text goes nowhere.
        If GravouDados IsNot Nothing Then GravouDados.Invoke(Me.txtDescricao.Text)

    End Sub

    Private Sub JEditarDescricao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        dirtyWarning.SetWarningControl(BtGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty(New Control() {Me})
    End Sub

End Class
