''' <summary>
''' Simple dialog: SetTitle sets the caption, SetMessage fills txtMsg, and OK closes and disposes
''' it.
''' </summary>
Public Class MyOwnMessageBox

    Sub SetTitle(title As String)
        Me.Text = title
    End Sub
    Sub SetMessage(message As String)
        Me.txtMsg.Text = message
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
        Me.Dispose()
    End Sub
End Class
