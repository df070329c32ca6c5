' Copies chosen payment plans into a chosen school year. PopulateForm must be called first: it
' stores the plans, the years and the preselected plan id, reads the connection string, fills the
' year combo and the grid, and tags each grid row with its plan. On save, the checked rows are
' read back through their tags. Each of those plans is copied to the selected year and saved
' through the plans service. The form then closes and raises GravouDados with that year.
Imports System.Data.SqlClient
Imports System.Configuration
Imports Gizmox.WebGUI.Forms

Public Class JEscolherAnoLetivoPlano
    Inherits MilaLia.Core.Web.FormBase

    Private CnnIdent As String = ""
    Private ListaAnos As New List(Of Integer)
    Private LstPlanos As New List(Of PlanoPagamento)
    Private dirtyWarning As New WarningOnDirty
    Private TipoDocSerieEscolhido As ExternalServices.Domain.SeriesDocs

    Private IdPlanoEscolhido As Integer

    Public Delegate Sub GravouDadosEventHandler(ByVal AnoDestino As Integer)
    Public Event GravouDados As GravouDadosEventHandler

    Public Sub PopulateForm(ByVal ListaPlanos As List(Of PlanoPagamento), ByVal ListaAnos As List(Of Integer), ByVal AnoLetivo As Integer, ByVal IdPlanoEscolhido As Integer)

        ' Warnings stay off while the controls are filled in code, so that setting the combo value
        ' is not taken as a user edit. They are turned back on at the end.
        dirtyWarning.SetWarningsToEnableTo(False)
        dirtyWarning.SetOriginalWarningControlTemplate()

        ' BtGravar_Click passes this connection string to the plans service, so saving depends on
        ' PopulateForm having run.
        CnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString

        LstPlanos = ListaPlanos
        Me.ListaAnos = ListaAnos
        Me.IdPlanoEscolhido = IdPlanoEscolhido

        PreencheComboAnoLetivo()

        PreencheGrid()

        ' Set after the combo has been filled from ListaAnos.
        CmbAnoLetivo.SelectedValue = AnoLetivo

        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private Sub PreencheComboAnoLetivo()

        Utils.PreencheComboAnoLetivo(CmbAnoLetivo, Me.ListaAnos, SessionHelper.NIFEscola)

    End Sub

    Private Sub PreencheGrid()

        ' An id of 0 means no single plan, so every row starts checked and the select-all box is
        ' ticked. Otherwise only the row whose Id matches is checked.
        If Me.IdPlanoEscolhido = 0 Then
            chkSelTodos.Checked = True
        Else
            chkSelTodos.Checked = False
        End If

        Me.DGPlanos.Rows.Clear()

        For Each oPlano As PlanoPagamento In LstPlanos

            Dim BChecked As Boolean = False

            If Me.IdPlanoEscolhido = 0 Then
                BChecked = True
            Else
                If oPlano.Id = Me.IdPlanoEscolhido Then
                    BChecked = True
                End If
            End If

            Dim IDRow As Integer = Me.DGPlanos.Rows.Add(oPlano.Nome, BChecked)

            Dim oRow As DataGridViewRow = Me.DGPlanos.Rows(IDRow)
            ' The plan object is kept on the row so GetSel can return it directly.
            oRow.Tag = oPlano

        Next

    End Sub

    Private Function GetSel() As List(Of PlanoPagamento)

        Dim listaPlanos As New List(Of PlanoPagamento)

        Dim drs As IEnumerator = DGPlanos.Rows.GetEnumerator

        While drs.MoveNext

            Dim oRow As DataGridViewRow = drs.Current

            ' Only rows whose copy cell is true are returned, in grid order. CBool turns an empty
            ' cell into False.
            If CBool(oRow.Cells(dgChkCopiar.Index).Value) Then

                Dim oPlanoCopiar As PlanoPagamento = TryCast(oRow.Tag, PlanoPagamento)

                listaPlanos.Add(oPlanoCopiar)

            End If

        End While

        Return listaPlanos

    End Function

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click

        Dim lstCopiar = GetSel()

        ' An empty selection shows a warning and stops before any service is created.
        If lstCopiar.Count = 0 Then
            MyMsg.W("Indique o(s) plano(s) que pretende copiar")
            Exit Sub
        End If

        Dim oServPlanos As New API.V1.PlanosDePagamento(CnnIdent)

        Dim AnoDestino As Integer = CInt(CmbAnoLetivo.SelectedValue)

        For Each oPlano As PlanoPagamento In lstCopiar

            ' Each copy is saved before the next plan is handled.
            Dim oPlanoNovo As PlanoPagamento = oServPlanos.CopiarPlano(oPlano, AnoDestino)
            oServPlanos.Save(oPlanoNovo)

        Next

        Me.Close()
        Me.Dispose()

        ' Raised after the form has closed, and the handler receives the destination year.
        RaiseEvent GravouDados(AnoDestino)


    End Sub

    Private Sub JEscolherAnoLetivoPlano_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub JEscolherAnoLetivoPlano_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(BtGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty(New Gizmox.WebGUI.Forms.Control() {CmbAnoLetivo})
    End Sub

    Private Sub chkSelTodos_CheckedChanged(sender As Object, e As EventArgs) Handles chkSelTodos.CheckedChanged

        ' The grid is hidden while every row's copy cell is set to the select-all state, then
        ' shown again.
        DGPlanos.Visible = False

        Dim drs As IEnumerator = DGPlanos.Rows.GetEnumerator

        While drs.MoveNext

            Dim oRow As DataGridViewRow = drs.Current

            oRow.Cells(dgChkCopiar.Index).Value = chkSelTodos.Checked

        End While

        DGPlanos.Visible = True

    End Sub

End Class
