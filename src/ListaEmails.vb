' Shows sent-email records in a grid, one row each, with date, client, recipient, document
' numbers, a status icon and the error text, and lets the user tick rows for resending. Either
' PopulateForm overload clears and refills the grid and stores each record in its row's Tag.
' GetSelecionados later reads the ticked rows back from those Tags. ChkTodos sets the first tick
' of each new row and, when the user clicks it, ticks or unticks every editable row.
Imports Faturacao.Logs.Models
Imports MilaLia.Core.Extensions
Imports Gizmox.WebGUI.Forms

Public Class ListaEmails
    Inherits MilaLia.Core.Web.UserControlBase

    ''' <summary>
    ''' Maps a NIF to a string of process numbers; the first overload resets it to empty, the second
    ''' takes the caller's dictionary as is.
    ''' </summary>
    Dim _dictNifNumProcessosAluno As New Dictionary(Of String, String)

    Public Sub PopulateForm(logs As List(Of GenericLog(Of Logs.Models.EnvioDeEmail)))
        DGRegistos.Rows.Clear()

        Dim IconSucesso = MyResources.GetIcon(MyResourcesIcons.okVerde)
        Dim IconErro = MyResources.GetIcon(MyResourcesIcons.deleteX)

        _dictNifNumProcessosAluno = New Dictionary(Of String, String)

        For Each log In logs

            Dim docs As New List(Of String)
            If log.Model.Documentos IsNot Nothing Then
                ' Only non-empty NumDoc values are kept, so documents "A1", "" and "B2" show as
                ' "A1,B2".
                docs = log.Model.Documentos.FindAll(Function(x) (Not String.IsNullOrEmpty(x.NumDoc))).Select(Function(x) (x.NumDoc)).ToList
            End If
            Dim Erro = log.Model.Erro
            If Erro Is Nothing Then Erro = ""
            ' Joins multi-line error text into one line for the grid cell.
            Erro = Erro.Replace(vbNewLine, " ")
            Dim strIcon As Object = Nothing
            ' Any other Estado leaves the icon Nothing, so the status cell stays blank.
            If log.Model.Estado = "Enviado" Then
                strIcon = IconSucesso
            ElseIf log.Model.Estado = "Não Enviado" Then
                strIcon = IconErro
            End If

            ' Values follow the grid's column order; the last seeds the row's selection checkbox
            ' from ChkTodos.
            DGRegistos.Rows.Add(log.Model.Data.To_ddmmyyyyhhmmss, log.Model.NomeCliente, log.Model.EmailPara, String.Join(",", docs), strIcon, Erro, ChkTodos.Checked)

            Dim row = DGRegistos.LastRow
            row.Tag = log.Model

            ' A row with no recipient or no document number can't be resent, so its checkbox is
            ' locked and unticked, overriding the seed above.
            If String.IsNullOrEmpty(log.Model.EmailPara) OrElse docs.Count = 0 Then
                row.Cells(dgChkSelRegisto.Index).ReadOnly = True
                row.Cells(dgChkSelRegisto.Index).Value = False
                row.Cells(dgChkSelRegisto.Index).ToolTipText = "Sem dados para re-envio"
            End If
        Next
        DGRegistos.ScrollBars = ScrollBars.Both
    End Sub

    Public Sub PopulateForm(logs As List(Of EnvioDeEmail), dictNifNumProcessosAluno As Dictionary(Of String, String))
        DGRegistos.Rows.Clear()

        Dim IconSucesso = MyResources.GetIcon(MyResourcesIcons.okVerde)
        Dim IconErro = MyResources.GetIcon(MyResourcesIcons.deleteX)

        _dictNifNumProcessosAluno = dictNifNumProcessosAluno

        For Each log In logs

            Dim docs As New List(Of String)
            If log.Documentos IsNot Nothing Then
                docs = log.Documentos.FindAll(Function(x) (Not String.IsNullOrEmpty(x.NumDoc))).Select(Function(x) (x.NumDoc)).ToList
            End If
            Dim Erro = log.Erro
            If Erro Is Nothing Then Erro = ""
            Erro = Erro.Replace(vbNewLine, " ")
            Dim strIcon As Object = Nothing
            If log.Estado = "Enviado" Then
                strIcon = IconSucesso
            ElseIf log.Estado = "Não Enviado" Then
                strIcon = IconErro
            End If

            Dim strProcessos = ""
            If _dictNifNumProcessosAluno.ContainsKey(log.NIF) Then
                strProcessos = _dictNifNumProcessosAluno(log.NIF)
            End If

            DGRegistos.Rows.Add(log.Data.To_ddmmyyyyhhmmss, log.NomeCliente, log.EmailPara, String.Join(",", docs), strIcon, Erro, ChkTodos.Checked)

            Dim row = DGRegistos.LastRow
            row.Tag = log

            If String.IsNullOrEmpty(log.EmailPara) OrElse docs.Count = 0 Then
                row.Cells(dgChkSelRegisto.Index).ReadOnly = True
                row.Cells(dgChkSelRegisto.Index).Value = False
                row.Cells(dgChkSelRegisto.Index).ToolTipText = "Sem dados para re-envio"
            End If
        Next
        DGRegistos.ScrollBars = ScrollBars.Both
    End Sub

    Private Sub ChkTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ChkTodos.CheckedChanged
        ' Reacts only to a click by the user, not to a change made in code while the control lacks
        ' focus.
        If Not ChkTodos.Focused Then Exit Sub
        SelecionarTodos()
    End Sub

    Private Sub SelecionarTodos()
        DGRegistos.Visible = False
        For Each row As DataGridViewRow In DGRegistos.Rows
            ' Locked rows are forced to unticked, so select-all never picks rows with nothing to
            ' resend.
            If row.Cells(dgChkSelRegisto.Index).ReadOnly Then
                row.Cells(dgChkSelRegisto.Index).Value = False
            Else
                row.Cells(dgChkSelRegisto.Index).Value = ChkTodos.Checked
            End If
        Next
        DGRegistos.Visible = True
    End Sub

    Public Function GetSelecionados() As List(Of EnvioDeEmail)

        Dim _logs As New List(Of EnvioDeEmail)

        For Each row As DataGridViewRow In DGRegistos.Rows
            ' An empty cell converts to False, so such rows are skipped.
            If CType(row.Cells(dgChkSelRegisto.Index).Value, Boolean) Then
                Dim log = TryCast(row.Tag, EnvioDeEmail)
                ' Rows whose Tag isn't an EnvioDeEmail are left out of the result.
                If log Is Nothing Then Continue For
                _logs.Add(log)
            End If
        Next

        Return _logs
    End Function

End Class
