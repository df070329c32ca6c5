' Dialog where the user picks a year, a month and a report type, then hands those choices to
' whoever listens for Imprimir. PopulateForm must run first: it binds both combos and sets the
' defaults. The month panel is shown only for the two receipt-statistics reports. On print, the
' values are read with fallbacks, the form closes, and the event is raised.
Imports MilaLia.Core.Extensions.Collections
Imports MilaLia.Core.Web
Imports System.Configuration
Imports Gizmox.WebGUI.Forms

Public Class JOpcoesEstatisticasVendasLiquid
    Inherits FormBase

#Region "Variáveis Globais"
    Dim CnnIdent As String = ""

#End Region

    ''' <summary>
    ''' Values stored in the ID column of the report combo and passed back through Imprimir.
    ''' </summary>
    Public Enum TipoMapa
        VendasLiq
        VendasLiqComDatasRecibos
        EstatisticaReceitasPDF
        EstatisticaReceitasXLS
    End Enum

#Region "Preenchimento da Janela"
    Public Sub PopulateForm(Ano As Integer, Mes As Integer)
        CnnIdent = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        txtAno.Validator = Utils.PositiveIntegerComVazios()
        PreencheComboMes()
        ' Works only after PreencheComboMes has bound the month table, so these two steps must
        ' keep this order.
        CmbMes.SelectedValue = Mes
        PreencheComboMapa()
        txtAno.Text = Ano.ToString

        BtImprimir.Image = MyResources.GetIcon(MyResourcesIcons.printer)
        BtImprimir.Text = ""
    End Sub

    Private Sub PreencheComboMes()
        Dim Tabela As New DataTable
        Tabela.Columns.Add("ID", GetType(Integer))
        Tabela.Columns.Add("Valor", GetType(String))

        Tabela.AcceptChanges()
        Tabela.Rows.Add(1, "Janeiro")
        Tabela.Rows.Add(2, "Fevereiro")
        Tabela.Rows.Add(3, "Março")
        Tabela.Rows.Add(4, "Abril")
        Tabela.Rows.Add(5, "Maio")
        Tabela.Rows.Add(6, "Junho")
        Tabela.Rows.Add(7, "Julho")
        Tabela.Rows.Add(8, "Agosto")
        Tabela.Rows.Add(9, "Setembro")
        Tabela.Rows.Add(10, "Outubro")
        Tabela.Rows.Add(11, "Novembro")
        Tabela.Rows.Add(12, "Dezembro")
        Tabela.AcceptChanges()

        CmbMes.DataSource = Tabela
        CmbMes.DisplayMember = "Valor"
        CmbMes.ValueMember = "ID"
    End Sub

    Private Sub PreencheComboMapa()
        Dim Tabela As New DataTable
        Tabela.Columns.Add("ID", GetType(TipoMapa))
        Tabela.Columns.Add("Valor", GetType(String))

        Tabela.AcceptChanges()
        ' Row order is display order, so the first row is the first listed choice.
        Tabela.Rows.Add(TipoMapa.VendasLiq, "Análise de Vendas e Liquidações (EXCEL)")
        Tabela.Rows.Add(TipoMapa.VendasLiqComDatasRecibos, "Análise de Vendas e Liquidações (Datas Liquidações) (EXCEL)")
        Tabela.Rows.Add(TipoMapa.EstatisticaReceitasPDF, "Estatística de receitas (PDF)")
        Tabela.Rows.Add(TipoMapa.EstatisticaReceitasXLS, "Estatística de receitas (EXCEL)")
        Tabela.AcceptChanges()

        cmbMapa.DataSource = Tabela
        cmbMapa.DisplayMember = "Valor"
        cmbMapa.ValueMember = "ID"
    End Sub

#End Region

    Private Sub BtImprimir_Click(sender As Object, e As EventArgs) Handles BtImprimir.Click
        Dim AnoSelecionado = Date.Today.Year
        ' Non-numeric text, including empty, keeps the current year; numeric text such as "2023"
        ' is converted implicitly.
        If IsNumeric(txtAno.Text) Then AnoSelecionado = txtAno.Text

        Dim MesSelecionado As Integer = 1
        ' With no month selected, month 1 is sent.
        If CmbMes.SelectedItem IsNot Nothing Then MesSelecionado = CmbMes.SelectedValue
        Dim MapaSelecionado As TipoMapa = cmbMapa.SelectedValue
        ' The selections are already held in locals, so raising the event after closing and
        ' disposing needs nothing from the controls.
        Me.Close()
        Me.Dispose()
        RaiseEvent Imprimir(AnoSelecionado, MesSelecionado, MapaSelecionado)
    End Sub

    Private Sub cmbMapa_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbMapa.SelectedIndexChanged
        ' Changes made while the combo lacks focus leave the panel unchanged.
        If Not cmbMapa.Focused Then
            Return
        End If
        Dim Opcao As TipoMapa = cmbMapa.SelectedValue
        If Opcao.IsIn(TipoMapa.EstatisticaReceitasPDF, TipoMapa.EstatisticaReceitasXLS) Then
            PnlMes.Visible = True
        Else
            PnlMes.Visible = False
        End If
    End Sub

#Region "Eventos"
    Event Imprimir(Ano As Integer, Mes As Integer, Mapa As TipoMapa)
#End Region
End Class
