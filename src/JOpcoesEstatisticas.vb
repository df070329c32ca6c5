' Collects the options for a sales statistics map and passes them to listeners through the
' Imprimir event. PopulateForm runs first: it loads a connection string, sets both dates to today,
' fills the map combo and document-type list, and shows the Excel option only when UsaDalraBex
' holds for the session's NIFEscola. On click, the chosen values are copied into locals, the form
' is closed and disposed, and then the event is raised.
Imports System.Configuration
Imports Faturacao.ExternalServices.Data
Imports Faturacao.ExternalServices.Domain

Public Class JOpcoesEstatisticas
    Inherits MilaLia.Core.Web.FormBase
    Private CnnIdent As String = ""

    Public Sub PopulateForm()
        CnnIdent = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString

        Me.dpInicial.Value = Date.Today
        Me.dpFinal.Value = Date.Today

        PreencheComboMapa()
        PreencheTiposDoc()

        BtImprimir.Image = MyResources.GetIcon(MyResourcesIcons.printer)
        BtImprimir.Text = ""

        chkExcel.Visible = Faturacao.Services.FaturacaoService.UsaDalraBex(SessionHelper.NIFEscola)
    End Sub

    Private Sub PreencheComboMapa()
        Dim Table As New DataTable

        Table.Columns.Add("ID", GetType(String))
        Table.Columns.Add("Valor", GetType(String))
        Table.AcceptChanges()

        Dim Stats As New EstatisticaVendas
        Dim Maps As List(Of EstatisticaVendas.Mapa) = Stats.GetMapas()
        For Each Row In Maps
            ' Codigo becomes the bound value (ID) and Descricao the shown text (Valor).
            Table.Rows.Add(Row.Codigo, Row.Descricao)
        Next
        Table.AcceptChanges()

        cmbMapa.DataSource = Table
        cmbMapa.DisplayMember = "Valor"
        cmbMapa.ValueMember = "ID"
    End Sub

    Event Imprimir(ByVal dataInicial As Date, ByVal dataFinal As Date, ByVal mapa As String,
                   ByVal incluirAnulados As Boolean, ByVal tiposDoc As List(Of String), ByVal formatoExcel As Boolean)

    Private Sub BtImprimir_Click(sender As Object, e As EventArgs) Handles BtImprimir.Click
        Dim DataInicial As Date = dpInicial.Value.Date
        ' The final date is stretched to 23:59:59 so that day's documents count, e.g. 5 March
        ' becomes 5 March 23:59:59.
        Dim DataFinal As New Date(dpFinal.Value.Year, dpFinal.Value.Month, dpFinal.Value.Day, 23, 59, 59)

        ' A reversed range collapses to the initial day, e.g. initial 10th, final 8th gives the
        ' 10th 00:00:00 to 23:59:59.
        If DataFinal < DataInicial Then DataFinal = DataInicial.Add(New TimeSpan(23, 59, 59))

        Dim TiposDoc As New List(Of String)()
        Dim Count As Integer = Me.chkLstTiposDoc.Items.Count - 1
        For i As Integer = 0 To Count
            If Me.chkLstTiposDoc.GetItemChecked(i) Then
                Dim Text As String = CStr(Me.chkLstTiposDoc.Items(i))
                ' The type code is the text before the first hyphen, trimmed; "FT - Fatura" gives
                ' "FT". An item with no hyphen yields its whole text, and blank codes are skipped.
                Dim Values() As String = Text.Split("-"c)
                Dim Tipo As String = Trim(Values(0))
                If Not String.IsNullOrEmpty(Tipo) Then TiposDoc.Add(Tipo)
            End If
        Next

        If TiposDoc.Count = 0 Then
            MyMsg.W("Indique os tipos de documento a considerar para o mapa")
        Else
            Dim SelMapa As String = CStr(cmbMapa.SelectedValue)
            Dim SelAnulados As Boolean = ckbImprimirAnulados.Checked
            Dim SelExcel As Boolean = chkExcel.Checked
            Me.Close()
            Me.Dispose()
            RaiseEvent Imprimir(DataInicial, DataFinal, SelMapa, SelAnulados, TiposDoc, SelExcel)
        End If
    End Sub

    Private Sub cmbMapa_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbMapa.SelectedIndexChanged
    End Sub

    Private Sub chkMarcarTipos_CheckedChanged(sender As Object, e As EventArgs) Handles chkMarcarTipos.CheckedChanged
        ' Only a user toggle of the focused checkbox marks or clears every item; programmatic
        ' changes are ignored.
        If chkMarcarTipos.Focused = False Then Return

        Dim Count As Integer = Me.chkLstTiposDoc.Items.Count - 1
        For i As Integer = 0 To Count
            Me.chkLstTiposDoc.SetItemChecked(i, chkMarcarTipos.Checked)
        Next
    End Sub
End Class
