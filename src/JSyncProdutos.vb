' Lists external products in a grid, lets the user tick rows and saves the ticked items through
' ProdutosService with SessionHelper.NIFEscola. PopulateForm must run first: it stores the close
' flag, creates the service and shows lstProdutos, which stays empty until the fetch button runs
' the sync as a progress-bar task. ConcluirTarefa is that task's completion callback; it reports
' any captured error and redraws the grid.
Imports Gizmox.WebGUI.Forms

Imports TaskBarEx

Partial Public Class JSyncProdutos
    Private lstProdutos As List(Of ArtigoExterno) = New List(Of ArtigoExterno)()
    Private srvArtigos As ProdutosService

    Private _fechaJanelaAposGravar As Boolean

    Public Event gravado()

    Public Sub PopulateForm(ByVal fechaJanelaAposGravar As Boolean)
        _fechaJanelaAposGravar = fechaJanelaAposGravar
        srvArtigos = New ProdutosService()
        Preenche(lstProdutos)
    End Sub

    Private Sub Preenche(Lista As List(Of ArtigoExterno))
        dg.Rows.Clear()
        For Each ai As ArtigoExterno In Lista
            Dim anu = If(ai.Anulado, "Sim", "Não")
            Dim i As Integer = dg.Rows.Add(ai.Referencia, ai.Descricao, ai.Preco, anu, ai.EmUso)
            ' The row keeps its source item, so saving reads back objects rather than cell text.
            dg.Rows(i).Tag = ai
        Next
    End Sub

    Private Sub btnGravar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGravar.Click
        Dim lstToSave As List(Of ArtigoExterno) = New List(Of ArtigoExterno)()

        For Each dr As DataGridViewRow In dg.Rows
            Dim ai As ArtigoExterno = DirectCast(dr.Tag, ArtigoExterno)
            ' A never-ticked cell holds Nothing, which CBool turns into False, so such rows are
            ' skipped.
            Dim selected As Boolean = CBool(dr.Cells(colSel.Index).Value)
            If selected Then
                lstToSave.Add(ai)
            End If
        Next

        srvArtigos.GravarArtigosParaUso(lstToSave, SessionHelper.NIFEscola)
        ' With the flag set, the window is closed and disposed before gravado is raised.
        If _fechaJanelaAposGravar Then Me.Close() : Me.Dispose()
        RaiseEvent gravado()
    End Sub

    Private Sub txtProcurar_EnterKeyDown(objSender As [Object], objArgs As KeyEventArgs) Handles txtProcurar.EnterKeyDown
        Dim sd As String = txtProcurar.Text.ToUpper()
        ' Both sides are upper-cased for a case-insensitive match; empty search text matches every
        ' item, since Contains("") is True, restoring the full list.
        Dim FoundIt As List(Of ArtigoExterno) = lstProdutos.FindAll(Function(x) x.Descricao.ToUpper().Contains(sd) Or x.Referencia.ToUpper().Contains(sd))
        Preenche(FoundIt)

    End Sub

    Private Sub chkSelecionar_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSelecionar.CheckedChanged
        If Not chkSelecionar.Focused Then Exit Sub
        dg.Visible = False
        For Each dr As DataGridViewRow In dg.Rows
            dr.Cells(colSel.Index).Value = chkSelecionar.Checked
        Next
        dg.Visible = True
    End Sub


    Private Sub btObterProdutos_Click(sender As System.Object, e As System.EventArgs) Handles btObterProdutos.Click
        CallProgressBarLerProdutos()
    End Sub

    Private Sub CallProgressBarLerProdutos()
        _erroBarraProgresso = ""
        PBar = New FrmProgressBar("JSyncProdutos", True)
        PBar.SetTitle("Obter produtos")
        PBar.Terminou(Sub() Call ConcluirTarefa())

        Try
            PBar.RunTask(AddressOf Executar)
        Catch ex As Exception
            _erroBarraProgresso = ex.ToString
        End Try
    End Sub

    Private _erroBarraProgresso As String = ""

    Private PBar As FrmProgressBar

    Private Sub Executar()
        _erroBarraProgresso = ""
        ' Step 2 shows during the sync; reporting serie (3) fills the bar whether the sync
        ' succeeds or throws.
        Dim serie As Integer = 3
        Try
            PBar.SetMinMaxProgressBar(1, serie)
            PBar.ReportProgress(2, "", "preparar dados...")
            ' The list is replaced, not appended to; later searches filter this new list.
            lstProdutos = srvArtigos.SyncProdutosExternos()
            PBar.ReportProgress(serie, "", "")
        Catch ex As Exception
            _erroBarraProgresso = ex.ToString
            PBar.ReportProgress(serie, "", "")
        Finally
            PBar.ReportProgress(serie, "", "")
        End Try
        PBar.ReportProgress(serie, "", "")
    End Sub

    Private Sub ConcluirTarefa()
        If _erroBarraProgresso <> "" Then
            MyMsg.W(_erroBarraProgresso)
        End If
        ' Runs even after an error, showing the previous list when the sync threw before
        ' assignment.
        Preenche(lstProdutos)
    End Sub
End Class
