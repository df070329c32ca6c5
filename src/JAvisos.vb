' Shows each warning in one text box, with a blank line between them; PopulateForm simply passes
' the list to MostraResultados.
Partial Public Class JAvisos
    Inherits MilaLia.Core.Web.FormBase

    Public Sub PopulateForm(ByVal Avisos As List(Of String))
        MostraResultados(Avisos)
    End Sub

    Public Sub MostraResultados(ByVal Avisos As List(Of String))
        TxtAvisos.Text = String.Join(ControlChars.NewLine & ControlChars.NewLine, Avisos)
    End Sub
End Class
