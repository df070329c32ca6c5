' The project's own screen, missing from src (Faturacao.Web.JSeries): lists a document type's series
' (those of the invoicing program) and returns the chosen one in the EscolheuSerie event.
Imports Gizmox.WebGUI.Forms
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain

Public Class JSeries
    Inherits MilaLia.Core.Web.FormBase

    Public Event EscolheuSerie(serie As SeriesDocs)

    Private _series As New List(Of SeriesDocs)

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Shows the series of document type codTipoDoc (active ones only, unless incluirInativas).
    ''' The title uses the type's description when known.
    ''' </summary>
    Public Sub PopulateForm(codTipoDoc As String, titulo As String, incluirInativas As Boolean, conf As ConfigTipoDoc)
        Dim api As New Global.Faturacao.API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
        Dim todas = api.GetListaSeries()
        _series = If(todas, New List(Of SeriesDocs)).FindAll(Function(s) s.TipoDoc = codTipoDoc AndAlso (incluirInativas OrElse Not s.Inativa))

        Dim descricaoTipo = If(conf IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(conf.Descr), conf.Descr, titulo)
        lblTitulo.Text = "Séries de " & descricaoTipo

        DGSeries.Rows.Clear()
        For Each s In _series
            Dim i = DGSeries.Rows.Add(s.Serie, s.DescricaoSerie, DataSerie(s.DataInicial), DataSerie(s.DataFinal))
            DGSeries.Rows(i).Tag = s
        Next
    End Sub

    ''' <summary>
    ''' Date of a series (a date, or a yyyyMMdd number). Without a date it is empty.
    ''' </summary>
    Private Shared Function DataSerie(valor As Object) As String
        If valor Is Nothing Then Return ""
        If TypeOf valor Is Date Then
            Dim d = CDate(valor)
            If d.Year <= 1900 Then Return ""
            Return d.ToString("dd-MM-yyyy")
        End If
        Dim texto = Convert.ToString(valor, Globalization.CultureInfo.InvariantCulture)
        If texto.Length <> 8 Then Return ""
        Return texto.Substring(6, 2) & "-" & texto.Substring(4, 2) & "-" & texto.Substring(0, 4)
    End Function

    Private Sub Escolhe(linha As Integer)
        If linha < 0 OrElse linha >= DGSeries.Rows.Count Then Exit Sub
        Dim serie = TryCast(DGSeries.Rows(linha).Tag, SeriesDocs)
        If serie Is Nothing Then Exit Sub
        Me.Close()
        RaiseEvent EscolheuSerie(serie)
    End Sub

    Private Sub BtEscolher_Click(sender As Object, e As EventArgs) Handles BtEscolher.Click
        If DGSeries.CurrentRow Is Nothing Then
            MyMsg.W("Indique a série")
            Exit Sub
        End If
        Escolhe(DGSeries.CurrentRow.Index)
    End Sub

    Private Sub DGSeries_CellDoubleClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGSeries.CellDoubleClick
        Escolhe(e.RowIndex)
    End Sub

End Class
