' A date-range form: PopulateForm sets the print icon and a January 1 start date, and the print
' button closes the form and raises Imprimir with both dates.
Imports Gizmox.WebGUI.Forms

Public Class JOpcoesData
    Inherits MilaLia.Core.Web.FormBase

    Dim CnnIdent As String = ""

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub PopulateForm()
        Me.BtImprimir.Image = MyResources.GetIcon(MyResourcesIcons.printer)
        Me.BtImprimir.Text = ""

        dpInicial.Value = New DateTime(Date.Today.Year, 1, 1)
    End Sub

    Private Sub BtImprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtImprimir.Click
        ' Moves the end to 23:59:59 so any time later on the chosen final day still falls inside
        ' the range.
        Dim FDataFinal As New DateTime(dpFinal.Value.Year, dpFinal.Value.Month, dpFinal.Value.Day, 23, 59, 59)

        Me.Close()
        Me.Dispose()
        RaiseEvent Imprimir(dpInicial.Value.Date, FDataFinal)
    End Sub


    Public Event Imprimir(ByVal DataInicial As DateTime, ByVal DataFinal As DateTime)
End Class
