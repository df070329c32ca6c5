' A form lists payment plans in a grid with one checkbox per row and lets the user choose which
' plans to update. After a yes/no confirmation, it asks the billing API to recompute their prices
' from current product prices and discounts. PopulateForm must be called before the form is used:
' it reads the connection string, stores the plans and the preselected id, and fills the grid.
' Each row carries its plan object in Tag, which GetSel reads back. After the update the form
' closes itself and raises GravouDados.
Imports System.Configuration

Public Class JEscolherPlanoAplicarPrecos
    Inherits MilaLia.Core.Web.FormBase

    Private _cnnIdent As String = ""
    Private _lstPlanos As List(Of PlanoPagamento) = New List(Of PlanoPagamento)
    Private dirtyWarning As WarningOnDirty = New WarningOnDirty()
    Private _idPlanoEscolhido As Integer
    Public Event GravouDados()

    ''' <summary>
    ''' The dirty-change warning is switched off while the grid is filled, so rows added by code are
    ''' not taken as user edits, and it is switched back on at the end.
    ''' </summary>
    Public Sub PopulateForm(listaPlanos As List(Of PlanoPagamento), idPlanoEscolhido As Integer)
        dirtyWarning.SetWarningsToEnableTo(False)
        dirtyWarning.SetOriginalWarningControlTemplate()
        _cnnIdent = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        _lstPlanos = listaPlanos
        _idPlanoEscolhido = idPlanoEscolhido

        PreencheGrid()

        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private Sub PreencheGrid()

        ' An id of 0 means no particular plan: every row starts ticked and "select all" is
        ' checked. Otherwise only the matching row is ticked; with id 5, only the plan whose Id is
        ' 5.
        chkSelTodos.Checked = (_idPlanoEscolhido = 0)

        DGPlanos.Rows.Clear()
        For Each pl In _lstPlanos
            Dim chkSel As Boolean = False
            If _idPlanoEscolhido = 0 Then
                chkSel = True
            ElseIf pl.Id = _idPlanoEscolhido Then
                chkSel = True
            End If

            Dim indxLin As Integer = Me.DGPlanos.Rows.Add({pl.Nome,
                                                           chkSel})
            Dim lin As Gizmox.WebGUI.Forms.DataGridViewRow = Me.DGPlanos.Rows(indxLin)
            lin.Tag = pl
        Next
    End Sub

    ''' <summary>
    ''' Returns the plans whose checkbox cell is true, in grid order, taking each plan object from
    ''' the row Tag set in PreencheGrid.
    ''' </summary>
    Private Function GetSel() As List(Of PlanoPagamento)
        Dim lstRes As New List(Of PlanoPagamento)
        For Each lin As Gizmox.WebGUI.Forms.DataGridViewRow In DGPlanos.Rows
            If CBool(lin.Cells(Me.dgChkSel.Index).Value) Then
                Dim objPl As PlanoPagamento = TryCast(lin.Tag, PlanoPagamento)
                lstRes.Add(objPl)
            End If
        Next

        Return lstRes
    End Function

    Private Sub BtGravar_Click(sender As Object, e As System.EventArgs) Handles BtGravar.Click
        Dim lstSel As List(Of PlanoPagamento) = GetSel()
        If lstSel.Count = 0 Then
            MyMsg.W("Indique o(s) plano(s) que pretende aplicar")
            Exit Sub
        End If

        ' The price update runs only through this callback, when the user answers yes.
        MyMsg.YN("Ao continuar, todos os preços serão atualizados de acordo com o preço atual de cada produto e desconto atribuído. Deseja continuar?", Sub() ConfirmaAtualizarPrecos())
    End Sub

    Private Sub ConfirmaAtualizarPrecos()
        Dim strIdUser As String = SessionHelper.PKUtilizador
        Dim strNomeUser As String = DaNomeUtilizador()

        Dim objPlanos As Faturacao.API.V1.PlanosDePagamento = New Faturacao.API.V1.PlanosDePagamento(_cnnIdent)
        ' GetSel is read again here, so the selection used is the one at confirmation time. The
        ' last argument passes the state of chkAplicarNasAgendas.
        objPlanos.AtualizarPrecosComBaseNoProduto(GetSel(),
                                                  strIdUser,
                                                  strNomeUser,
                                                  chkAplicarNasAgendas.Checked)

        Me.Close()
        Me.Dispose()

        ' The event is raised after Close and Dispose, so handlers should not rely on this form's
        ' controls.
        RaiseEvent GravouDados()
    End Sub

    Private Sub JEscolherPlanoAplicarPrecos_FormClosing(sender As Object, e As Gizmox.WebGUI.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub JEscolherPlanoAplicarPrecos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(BtGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty(Me)
    End Sub

    Private Sub chkSelTodos_CheckedChanged(sender As Object, e As EventArgs) Handles chkSelTodos.CheckedChanged
        ' The grid is hidden while every row's checkbox is set to match "select all", then shown
        ' again.
        Me.DGPlanos.Visible = False

        For Each lin As Gizmox.WebGUI.Forms.DataGridViewRow In DGPlanos.Rows
            lin.Cells(Me.dgChkSel.Index).Value = chkSelTodos.Checked
        Next

        Me.DGPlanos.Visible = True
    End Sub

End Class
