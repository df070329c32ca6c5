' Liga o duplo clique da grelha das multas ao método dg_CellDoubleClick de UCMultas, que tinha
' perdido a cláusula Handles (abre a multa para edição).
Partial Public Class UCMultas

    Private Sub dg_CellDoubleClick_Liga(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles dg.CellDoubleClick
        dg_CellDoubleClick(sender, e)
    End Sub

End Class
