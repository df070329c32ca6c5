' Shows the payment plans of one school year as a ticked list in a grid, lets the user narrow it
' by name and returns the ticked plans through the EscolheuDados event when OK is pressed. Ticks
' are kept as plan ids in _lstIdsPlanosSelecionados, so they survive each refill of the grid. The
' grid is only read back into that list by GuardaSel, and it is rebuilt from that list by
' PreencheGrid. PopulateForm must run first, since it loads _lstPlanos, which the filter and OK
' depend on.
Imports Faturacao.API.V1
Imports System.Configuration
Imports Gizmox.WebGUI.Forms

Public Class JEscolherPlanos
    Inherits MilaLia.Core.Web.FormBase

    Dim CnnIdent As String = ""
    Dim _lstPlanos As List(Of PlanoPagamento)
    Dim dirtyWarning As New WarningOnDirty
    Public Event EscolheuDados(lstPlanos As List(Of PlanoPagamento))
    Dim _lstIdsPlanosSelecionados As New List(Of Integer)

    Public Sub PopulateForm(anoLetivo As Integer, lstIdsPlanosSelecionados As List(Of Integer))
        ' Copies the caller's ids, so GuardaSel never changes the list that was passed in.
        _lstIdsPlanosSelecionados = New List(Of Integer)(lstIdsPlanosSelecionados)

        dirtyWarning.SetWarningsToEnableTo(False)
        dirtyWarning.SetOriginalWarningControlTemplate()

        CnnIdent = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString

        Dim _dao As New PlanosDePagamento(CnnIdent)
        ' Sorting by name here also orders filtered views, because FindAll keeps the list order.
        _lstPlanos = _dao.GetAnoLetivo(anoLetivo).OrderBy(Function(x) x.Nome).ToList()

        PreencheGrid(_lstPlanos)

        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private Sub PreencheGrid(lista As List(Of PlanoPagamento))
        DGPlanos.Rows.Clear()

        For Each plano In lista
            ' Ticks come from the kept ids; GuardaSel stores the grid ticks there before a refill.
            Dim TemSel As Boolean = _lstIdsPlanosSelecionados.Contains(plano.Id)

            Dim i As Integer = DGPlanos.Rows.Add(plano.Nome, TemSel)
            Dim row As DataGridViewRow = DGPlanos.Rows(i)
            row.Tag = plano
        Next
    End Sub

    Private Sub GuardaSel()
        For Each row As DataGridViewRow In DGPlanos.Rows
            Dim obj As PlanoPagamento = TryCast(row.Tag, PlanoPagamento)
            ' Removing the id before re-adding it keeps each id at most once and drops unticked
            ' ones. Ids of rows hidden by the filter stay; with kept {3,7} and only plan 7 shown
            ' unticked, {3} remains.
            _lstIdsPlanosSelecionados.RemoveAll(Function(id) id = obj.Id)
            If CBool(row.Cells(dgChkUsar.Index).Value) Then _lstIdsPlanosSelecionados.Add(obj.Id)
        Next
    End Sub

    ''' <summary>
    ''' Reads only the rows now in the grid.
    ''' </summary>
    Private Function GetSel() As List(Of PlanoPagamento)
        Dim lst As New List(Of PlanoPagamento)
        For Each row As DataGridViewRow In DGPlanos.Rows
            If CBool(row.Cells(dgChkUsar.Index).Value) Then
                Dim obj As PlanoPagamento = TryCast(row.Tag, PlanoPagamento)
                lst.Add(obj)
            End If
        Next
        Return lst
    End Function

    Private Sub JEscolherPlano_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(BtOk)
        dirtyWarning.SetControlsToHandlerWhenDirty(BtOk)
    End Sub

    Private Sub chkSelTodos_CheckedChanged(sender As Object, e As EventArgs) Handles chkSelTodos.CheckedChanged
        DGPlanos.Visible = False

        ' Only rows in the current, possibly filtered, view change.
        For Each row As DataGridViewRow In DGPlanos.Rows
            row.Cells(dgChkUsar.Index).Value = chkSelTodos.Checked
        Next

        DGPlanos.Visible = True
    End Sub

    Private Sub BtOk_Click(sender As Object, e As EventArgs) Handles BtOk.Click
        GuardaSel()
        ' Refilling with every plan lets GetSel see ticks on plans hidden by the filter.
        PreencheGrid(_lstPlanos)
        Dim lstRequisicoesSelecionadas As List(Of PlanoPagamento) = GetSel()

        Me.Close()
        Me.Dispose()

        RaiseEvent EscolheuDados(lstRequisicoesSelecionadas)
    End Sub

    Private Sub JEscolherPlanos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub txtProcurar_EnterKeyDown(objSender As Object, objArgs As KeyEventArgs) Handles txtProcurar.EnterKeyDown
        Dim textoProcurar As String = txtProcurar.Text.ToUpper
        ' Upper-casing both sides makes the match case-insensitive, and empty text matches every
        ' name.
        Dim LstRequisicoesFiltrada As List(Of PlanoPagamento) = _lstPlanos.FindAll(Function(x) x.Nome.ToUpper.Contains(textoProcurar))
        GuardaSel()
        PreencheGrid(LstRequisicoesFiltrada)
    End Sub
End Class
