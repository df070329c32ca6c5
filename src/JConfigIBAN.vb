' Lets a user edit the bank and IBAN entries held in the general configuration and save them.
' PopulateForm must run first: it creates the service, loads the configuration into _conf and
' fills the grid. Each row's Tag holds the same InfoIban object stored in _conf.LstIBANs, so
' adding, removing and editing rows change that list directly, and the save button persists the
' whole configuration.
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Services
Imports MilaLia.Core.Web


Public Class JConfigIBAN
    Inherits MilaLia.Core.Web.FormBase

    Private _serv As Faturacao.Services.ConfiguracoesGeraisService
    ''' <summary>
    ''' Holds the loaded configuration whose LstIBANs the grid edits in place; it is Nothing until
    ''' PopulateForm runs.
    ''' </summary>
    Private _conf As ExternalServices.Domain.ConfiguracoesGerais


    Public Sub PopulateForm()
        _serv = New Faturacao.Services.ConfiguracoesGeraisService(ApplicationHelper.GetCnnStrIdent)
        CarregaDados()
        PreencheGrid(_conf.LstIBANs)
    End Sub

    Private Sub CarregaDados()
        _conf = _serv.GetConfiguracoesGerais()
    End Sub

    Private Sub PreencheGrid(ByVal lst As List(Of ExternalServices.Domain.InfoIban))

        ' Clearing first keeps a repeated call from duplicating rows.
        DGDados.Rows.Clear()

        dgImgRemover.Image = MyResources.GetIcon(MyResourcesIcons.delete)

        For Each iban In lst
            Dim rowIndex = DGDados.Rows.Add(New Object() {iban.Banco, iban.Iban})
            ' The Tag links the row to its list object, so removal and cell edits can find it.
            DGDados.Rows(rowIndex).Tag = iban
        Next

    End Sub

    Private Sub DGDados_CellContentClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGDados.CellContentClick
        If e.RowIndex < 0 Then Exit Sub
        If e.ColumnIndex = dgImgRemover.Index Then
            Dim row = DGDados.Rows(e.RowIndex)
            Dim iban = DirectCast(row.Tag, InfoIban)
            ' List.Remove matches through InfoIban's Equals, and the row is dropped only on
            ' success so grid and list stay in step.
            Dim ret = _conf.LstIBANs.Remove(iban)
            If ret Then
                DGDados.Rows.Remove(row)
                DGDados.Update()
            End If
        End If
    End Sub

    Private Sub btNovo_Click(sender As Object, e As EventArgs) Handles btNovo.Click
        ' A blank entry goes into both list and grid at once, and the user fills it in by editing
        ' cells.
        Dim iban = New InfoIban("", "")
        _conf.LstIBANs.Add(iban)
        Dim rowIndex = DGDados.Rows.Add(New Object() {iban.Banco, iban.Iban})
        DGDados.Rows(rowIndex).Tag = iban
        DGDados.Update()
    End Sub

    Private Sub btGravar_Click(sender As Object, e As EventArgs) Handles btGravar.Click
        ' The returned configuration replaces _conf before the form closes.
        _conf = _serv.SaveConfiguracoesGerais(_conf)
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub DGDados_CellBeginEdit(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellCancelEventArgs) Handles DGDados.CellBeginEdit

    End Sub

    Private Sub DGDados_CellEndEdit(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGDados.CellEndEdit
        If e.RowIndex < 0 Then Exit Sub
        If e.ColumnIndex = dgtBanco.Index OrElse e.ColumnIndex = dgtIBAN.Index Then
            Dim row = DGDados.Rows(e.RowIndex)
            Dim iban = DirectCast(row.Tag, InfoIban)
            ' Both cells are copied back whichever one was edited, so the object mirrors the whole
            ' row.
            iban.Banco = CStr(row.Cells(dgtBanco.Index).Value)
            iban.Iban = CStr(row.Cells(dgtIBAN.Index).Value)
        End If
    End Sub
End Class
