' The project's own screen, missing from src (Faturacao.Web.JLogAtividadesExtra): "Consulta LOG" of the extra
' activities settings (JConfAtividadesExtraPlano). Shows, between two dates, the application log entries about
' extra activities and their plans (LogsService.ReadAll).
Imports Gizmox.WebGUI.Forms
Imports Faturacao.Logs
Imports Faturacao.Logs.Models

Public Class JLogAtividadesExtra
    Inherits MilaLia.Core.Web.FormBase

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub PopulateForm()
        DpDataInicio.Value = Date.Today.AddMonths(-1)
        DpDataFim.Value = Date.Today
        CarregaDados()
    End Sub

    Private Sub BtFiltrar_Click(sender As Object, e As EventArgs) Handles BtFiltrar.Click
        CarregaDados()
    End Sub

    ''' <summary>An entry belongs to extra activities when its menu, action or detail mentions activities.</summary>
    Private Function EDeAtividades(Reg As LogGeral) As Boolean
        Dim Texto As String = (Reg.Log.FromMenu & " " & Reg.Log.ActionDetailsDescription & " " & Reg.DETALHESLOG).ToUpperInvariant()
        Return Texto.Contains("ATIVIDADE") OrElse Texto.Contains("ACTIVIDADE")
    End Function

    Private Sub CarregaDados()
        Dim DataFim As Date = DpDataFim.Value.Date.AddDays(1).AddSeconds(-1)
        Dim Lista As List(Of LogGeral) = New LogsService().ReadAll(DpDataInicio.Value.Date, DataFim, ApplicationHelper.CnnUtilizadores).ToList()
        LVLogs.Items.Clear()
        For Each Reg In Lista.Where(Function(x) EDeAtividades(x)).OrderByDescending(Function(x) x.Log.CreatedOn)
            Dim Item As New ListViewItem(New String() {Reg.Log.CreatedOn.ToString("dd-MM-yyyy HH:mm"), Reg.Log.CreatedBy, Reg.Log.FromMenu,
                                                       Reg.Log.ActionDetailsDescription, Reg.DETALHESLOG})
            Item.ToolTipText = Reg.DETALHESLOG
            Item.Tag = Reg
            LVLogs.Items.Add(Item)
        Next
        If LVLogs.Items.Count = 0 Then lblInfo.Text = "Não foram encontrados registos" Else lblInfo.Text = LVLogs.Items.Count & " registos"
    End Sub

End Class
