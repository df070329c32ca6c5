' Wires the fines grid's double click to UCMultas.dg_CellDoubleClick, which had lost its Handles
' clause (opens the fine for editing).
Partial Public Class UCMultas

    Private Sub dg_CellDoubleClick_Liga(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles dg.CellDoubleClick
        dg_CellDoubleClick(sender, e)
    End Sub

End Class
