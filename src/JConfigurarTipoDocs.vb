''' <summary>
''' Hosts DocumentosSeries1, which is filled with the session's user type by PopulateForm. The form
''' attaches its GravouDados handler on Load, and when that event fires the form closes, disposes
''' itself, then raises ConfigurouSeries.
''' </summary>
Public Class JConfigurarTipoDocs

    Public Event ConfigurouSeries()

    Public Sub PopulateForm()
        Me.DocumentosSeries1.PopulateForm(SessionHelper.TipoUtilizadorInovar)
    End Sub

    Private Sub JConfigurarTipoDocs_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AddHandler DocumentosSeries1.GravouDados, AddressOf Me.GravouDados
    End Sub

    Private Sub GravouDados()
        Me.Close()
        Me.Dispose()
        RaiseEvent ConfigurouSeries()
    End Sub

End Class
