' A user control that asks a web service, through CriarSAFT, for a file covering a chosen date
' range and type, then offers it as a binary download. PopulateForm must run first: it fills the
' month and type combos and sets the date pickers to the current month. It does this while dirty
' warnings are switched off and turns them back on at the end. The export handler reads the
' pickers and the type combo, and it reloads access data on every click.
Imports Faturacao.DLL
Imports Faturacao.ExternalServices.WebServiceFaturacao
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Shared
Imports MilaLia.Core.Web

Public Class ComunicacaoAT
    Inherits UserControlBase
    Private Acesso As AcessoServico

    Dim dirtyWarningAT As New WarningOnDirty()

    Public Sub PopulateForm()

        dirtyWarningAT.SetOriginalWarningControlTemplate()

        ' This call and the one at the end bracket all of the programmatic filling below.
        dirtyWarningAT.SetWarningsToEnableTo(False)

        Dim Mes As Integer = DateTime.Now.Month
        Dim Ano As Integer = DateTime.Now.Year
        PreencheComboMeses()
        PreencheComboTipo()
        ' The combo must be bound first so that its ID values from 1 to 12 exist to match the
        ' current month number.
        CmbMes.SelectedValue = Mes
        MudaPeriodo(Ano, Mes)
        dirtyWarningAT.SetWarningsToEnableTo(True)
    End Sub

    Private Sub btExportarSaft_Click(sender As System.Object, e As System.EventArgs) Handles btExportarSaft.Click

        Acesso = ApplicationHelper.DadosAcesso()

        ' With no type selected, the handler returns without any message.
        If CmbTipo.SelectedItem Is Nothing Then Exit Sub

        Dim webservice As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(Acesso)
        Dim byteSaft As Byte()
        Dim msgErro As String = ""
        Dim nomeFicheiro As String = ""

        byteSaft = webservice.CriarSAFT(DpInicio.Value, DpFim.Value, CInt(CmbTipo.SelectedValue), msgErro, nomeFicheiro)

        ' A null byte array or an empty file name stops the export, and the user sees something
        ' only if the service set msgErro.
        If (byteSaft Is Nothing) Or (nomeFicheiro = "") Then
            If msgErro <> "" Then MessageBox.Show(msgErro)
            Exit Sub
        End If

        SendFile(byteSaft, nomeFicheiro, DownloadContentType.Binary)
    End Sub

    Private Sub PreencheComboMeses()
        Dim dt As New DataTable

        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        dt.Rows.Add(1, "Janeiro")
        dt.Rows.Add(2, "Fevereiro")
        dt.Rows.Add(3, "Março")
        dt.Rows.Add(4, "Abril")
        dt.Rows.Add(5, "Maio")
        dt.Rows.Add(6, "Junho")
        dt.Rows.Add(7, "Julho")
        dt.Rows.Add(8, "Agosto")
        dt.Rows.Add(9, "Setembro")
        dt.Rows.Add(10, "Outubro")
        dt.Rows.Add(11, "Novembro")
        dt.Rows.Add(12, "Dezembro")
        dt.AcceptChanges()

        CmbMes.DataSource = dt
        CmbMes.DisplayMember = "Descricao"
        CmbMes.ValueMember = "ID"
    End Sub

    Private Sub MudaPeriodo(ByVal Ano As Integer, ByVal Mes As Integer)

        Dim DataInicio As Date
        Dim DataFim As Date
        Dim Dias As Integer

        DataInicio = New Date(Ano, Mes, 1)
        ' For February of a leap year, DaysInMonth gives 29, so the range runs from day 1 to day
        ' 29.
        Dias = Date.DaysInMonth(Ano, Mes)
        DataFim = New Date(Ano, Mes, Dias)

        DpInicio.Value = DataInicio
        DpFim.Value = DataFim
    End Sub

    Private Sub PreencheComboTipo()
        Dim dt As New DataTable

        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        ' The ID of the chosen row is what the handler passes to CriarSAFT as the type.
        dt.Rows.Add(1, "Simplificado")
        dt.Rows.Add(2, "Normal")
        dt.AcceptChanges()

        CmbTipo.DataSource = dt
        CmbTipo.DisplayMember = "Descricao"
        CmbTipo.ValueMember = "ID"
    End Sub

End Class
