''' <summary>
''' Shows a message in lblLegenda and can close itself. When SetMessage is given a lifetime other
''' than None, it starts a timer with the enum value as its interval in milliseconds: 2000 for Short
''' and 5000 for Long. The timer's Tick, or a click on the label, runs CloseMe. CloseMe unhooks,
''' stops and disposes the timer, clears the field, and then closes and disposes the form.
''' </summary>
Public Class JLegenda

    Public Enum Time
        None = 0
        [Short] = 2000
        [Long] = 5000
    End Enum

    Dim timer As Gizmox.WebGUI.Forms.Timer

    Public Sub SetMessage(ByVal message As String, lifeTime As Time)
        Me.SetMessage(message)

        If lifeTime = Time.None Then Exit Sub
        timer = New Gizmox.WebGUI.Forms.Timer()

        AddHandler timer.Tick, AddressOf CloseMe
        timer.Interval = lifeTime
        timer.Enabled = True
        timer.Start()
    End Sub
    Private Sub SetMessage(ByVal message As String)
        Me.lblLegenda.Text = message
    End Sub

    Private Sub lblLegenda_Click(sender As Object, e As EventArgs) Handles lblLegenda.Click
        CloseMe(Nothing, Nothing)
    End Sub
    Private Sub CloseMe(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If timer IsNot Nothing Then
            RemoveHandler timer.Tick, AddressOf CloseMe
            timer.Enabled = False
            timer.Stop()
            timer.Dispose()
            timer = Nothing
        End If
        Me.Close()
        Me.Dispose()
    End Sub

End Class
