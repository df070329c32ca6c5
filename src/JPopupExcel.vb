' Popup offering a choice between the selected items and all items. When the button is clicked it
' raises the matching event and then closes.
Imports Gizmox.WebGUI.Common.Resources
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Web

Public Class JPopupExcel
    Inherits MilaLia.Core.Web.FormBase

    Public Event ImprimirSelecionados()
    Public Event ImprimirTodos()

    Public Sub PopulateForm()
        BtExcel.Image = DirectCast(MyResources.GetIcon(MyResourcesIcons.okVerde), ResourceHandle)
    End Sub

    Private Sub BtExcel_Click(sender As System.Object, e As System.EventArgs) Handles BtExcel.Click
        ' Any state other than rbImprimirSelec being checked, including no option checked, raises
        ' ImprimirTodos.
        If rbImprimirSelec.Checked Then
            RaiseEvent ImprimirSelecionados()
        Else
            RaiseEvent ImprimirTodos()
        End If
        Me.Close()
    End Sub

End Class
