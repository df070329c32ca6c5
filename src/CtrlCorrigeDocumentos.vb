' Lists sales documents the service reports as invalid and lets the user tick some and send them
' back for correction. PopulateForm loads the documents into the grid, storing each one in its
' row's Tag. The save button collects the ticked rows into LstDocsGravar and asks for a password.
' Only after that form raises GravouDados does a background task pass the document IDs to the
' service. When the task ends, the grid is reloaded and any error text from the task is shown.
Imports Faturacao.API.V1
Imports Faturacao.Services
Imports Faturacao.ExternalServices.Domain
Imports Helpers = MilaLia.Helpers
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Extensions.Collections

Public Class CtrlCorrigeDocumentos
    Inherits MilaLia.Core.Web.UserControlBase

    Private ApiAgenda As AgendasDePagamentos
    Private LstAgenda As New List(Of AgendaPagamento)
    Private LstDocs As New List(Of Documento)
    Private LstDocsGravar As New List(Of Documento)

    Private ServFat As New FaturacaoService

    Public Sub PopulateForm()
        'facturas com erro!
        LstDocs = ServFat.GetDocumentosVendaInvalidos(ApplicationHelper.GetCnnStrIdent)

        Preenche()

        AlteraNomesControlos()
    End Sub

    Private Sub Preenche()
        DGDocs.Rows.Clear()
        Dim idx As Integer

        For Each Doc As Documento In LstDocs
            idx = DGDocs.Rows.Add(Doc.DataDoc.ToString("dd-MM-yyyy"), _
                                      Doc.TipoDocumento & " " & Doc.Serie & "/" & Doc.Numero, _
                                      Doc.Cliente.Nif, _
                                      Doc.Cliente.Nome)

            ' The save handler reads the Documento back from the Tag, not from the formatted cell
            ' text.
            DGDocs.Rows(idx).Tag = Doc

        Next
    End Sub

    Private Sub AlteraNomesControlos()
        Dim txtEnt As String = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)

        colNIF.HeaderText = txtEnt
    End Sub

#Region "Corrigir"
    Private Sub BtGravar_Click(sender As Object, e As System.EventArgs) Handles BtGravar.Click
        ' A new list on each click, so ticks from an earlier attempt are not carried over.
        LstDocsGravar = New List(Of Documento)


        For Each Row As DataGridViewRow In DGDocs.Rows
            ' An unset checkbox value converts to False, so rows never ticked are skipped.
            If Row.Cells(colSel.Index).Value Then
                LstDocsGravar.Add(Row.Tag)
            End If
        Next

        If LstDocsGravar.Count = 0 Then
            MyMsg.W("Indique os documentos que pretende corrigir")
            Exit Sub
        End If

        'pede password
        Dim FormPass As New JPassUtilizadorInovar
        FormPass.PopulateForm()
        ' Correction starts only when the password form raises GravouDados; closing it without
        ' that event does nothing.
        AddHandler FormPass.GravouDados, AddressOf Corrigir
        FormPass.ShowDialog()
    End Sub

    Private Sub Corrigir()
        StartAsyncTask(AddressOf TaskCorrige, AddressOf Concluiu, 300, "", Nothing)
    End Sub

    Private _ErroBarraProgresso As String
    Private Sub TaskCorrige()
        ' Cleared first so an error from an earlier run is not reported again.
        _ErroBarraProgresso = ""
        Try
            Dim LstIDS As List(Of String) = LstDocsGravar.Distinct(Function(x) x.IDdoc).ToList

            ServFat.AtualizaDocumentosVendaInvalidos(ApplicationHelper.GetCnnStrIdent, LstIDS)

        Catch ex As Exception
            _ErroBarraProgresso = ex.Message.ToString + vbNewLine + vbNewLine + ex.StackTrace.ToString
        Finally
            ' In Finally so the task is marked finished even when the update throws.
            SetAsyncTaskAsFinished()
        End Try
    End Sub

    Private Sub Concluiu()
        ' The grid is reloaded before any message, whether or not the update failed.
        PopulateForm()

        If Not String.IsNullOrEmpty(_ErroBarraProgresso) Then
            MyMsg.W(_ErroBarraProgresso)
            Exit Sub
        End If

        MyMsg.W("Concluido")
    End Sub
#End Region

    Public Event GravouDados()


#Region "Botoes"
    Private Sub ChkSelTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSelTodos.CheckedChanged

        ' Unticking the box leaves the row ticks as they are; it only ever ticks all rows.
        If Not ChkSelTodos.Checked Then Exit Sub

        DGDocs.Visible = False

        For Each Row As DataGridViewRow In DGDocs.Rows
            Row.Cells(colSel.Index).Value = ChkSelTodos.Checked
        Next

        DGDocs.Visible = True
    End Sub

#End Region


End Class
