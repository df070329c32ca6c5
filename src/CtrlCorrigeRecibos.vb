''' <summary>
''' Shows the receipts returned for SessionHelper.NIFEscola in a grid, lets the user tick rows, and
''' rewrites the ticked ones in a background task. PopulateForm must run first, as it creates the
''' service the task uses; the completion handler reloads the grid, then shows any captured error or
''' raises GravouDados.
''' </summary>
Public Class CtrlCorrigeRecibos

    Private ApiAgenda As Global.Faturacao.API.V1.AgendasDePagamentos
    Private LstAgenda As New List(Of AgendaPagamento)
    Private lstRecibosFinal As New List(Of DocumentosARetificar)

    Private ds As DocumentosService


    Public Event GravouDados()
    Public Sub PopulateForm()

        ds = New DocumentosService()

        Dim lstRecibos As List(Of DocumentosARetificar) = ds.GetListaRecibosSoPrimavera(SessionHelper.NIFEscola)
        Dim Linha As Integer
        dg.Rows.Clear()
        For Each r As DocumentosARetificar In lstRecibos
            Linha = dg.Rows.Add(r.Data.ToString("dd-MM-yyyy"), r.DescDocumento(), r.NIF, r.Nome)
            ' Tag keeps the record so the save handler can read it back from a ticked row.
            dg.Rows(Linha).Tag = r
        Next

        AlteraNomesControlos()
    End Sub


    Private Sub AlteraNomesControlos()
        Dim strEntidade As String = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)

        colNIF.HeaderText = strEntidade
    End Sub

    Private Sub BtGravar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtGravar.Click
        'Constroi lista final com os recibos a corrigir(marcados com )
        lstRecibosFinal.Clear()
        For Each Linha As Gizmox.WebGUI.Forms.DataGridViewRow In dg.Rows
            If (CBool(Linha.Cells(colSel.Index).Value)) Then
                lstRecibosFinal.Add(CType(Linha.Tag, DocumentosARetificar))
            End If

        Next

        ' With no row ticked, no task starts.
        If lstRecibosFinal.Count > 0 Then
            StartAsyncTask(AddressOf TaskCorrige, AddressOf Concluiu, 300, "", Nothing)
        End If


    End Sub

    Private _ErroBarraProgresso As String
    Private Sub TaskCorrige()

        _ErroBarraProgresso = ""
        Try
            ds.GravaReciboDoPrimavera(lstRecibosFinal)

        Catch ex As Exception
            _ErroBarraProgresso = ex.Message.ToString & vbCrLf & vbCrLf & ex.StackTrace.ToString
        Finally
            ' In Finally so the task ends even if saving throws, letting Concluiu run.
            SetAsyncTaskAsFinished()
        End Try
    End Sub

    Private Sub Concluiu()
        ' Reloads before checking the error, so the grid refreshes whether saving failed or not.
        PopulateForm()

        If Not String.IsNullOrEmpty(_ErroBarraProgresso) Then
            MyMsg.W(_ErroBarraProgresso)
            Exit Sub
        End If

        RaiseEvent GravouDados()
    End Sub


End Class
