' A student picker that lists students in a grid, narrows the list by a typed prefix and hands the
' chosen ones back through the Seleccionou event. PopulateForm must run first: it stores the full
' dictionary and fills the grid, tagging each row with its DadosAluno. Both selection paths close
' and dispose the form, then raise the event with a list of students.
Imports Faturacao.ExternalServices.Domain

Public Class JListaAlunosV2

    ''' <summary>
    ''' Each filter is rebuilt from this full set, not from the rows currently shown.
    ''' </summary>
    Private DcAlunos As Dictionary(Of Integer, DadosAluno)
    Public Event Seleccionou(ByVal LstAlunos As List(Of DadosAluno))

    Public Sub PopulateForm(ByVal DcAl As Dictionary(Of Integer, DadosAluno))

        DcAlunos = DcAl

        AlteraNomesControlos()
        Preenche(DcAlunos)

    End Sub

    Private Sub AlteraNomesControlos()
        Dim TextoEntidade As String = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
        dgTNif.HeaderText = TextoEntidade
    End Sub
    Private Sub Preenche(ByVal Dc As Dictionary(Of Integer, DadosAluno))
        Dim NumLinha As Integer

        ' Clearing first makes each call replace the rows, so refiltering does not add duplicates.
        DGClientes.Rows.Clear()
        For Each DaAl In Dc
            NumLinha = DGClientes.Rows.Add(DaAl.Value.NumProcesso, DaAl.Value.Nif, DaAl.Value.Nome)
            ' Both selection handlers read the student back from this Tag.
            DGClientes.Rows(NumLinha).Tag = DaAl.Value
        Next

    End Sub
    Private Sub DGClientes_CellContentDoubleClick(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGClientes.CellContentDoubleClick
        Dim LstAlunos As List(Of DadosAluno)

        If DGClientes.CurrentRow Is Nothing Then
            MyMsg.W("Não indicou o Aluno")
            Exit Sub
        End If
        ' ALUNO SELECIONADO 
        Dim AlunoSel As DadosAluno = TryCast(DGClientes.CurrentRow.Tag, DadosAluno)

        ' GESTÃO DE ERROS ENTRADA 
        If AlunoSel Is Nothing Then
            MyMsg.W("Não indicou o(s) Aluno(s)")
            Exit Sub
        End If
        LstAlunos = New List(Of DadosAluno)
        LstAlunos.Add(AlunoSel)
        ' Subscribers get the list only after the form is closed and disposed.
        Me.Close()
        Me.Dispose()
        RaiseEvent Seleccionou(LstAlunos)
    End Sub

    Private Sub BtAplicar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtAplicar.Click
        Dim LstAlunos As List(Of DadosAluno)

        LstAlunos = GetSelecionados()

        If LstAlunos.Count = 0 Then
            MyMsg.W("Não indicou o(s) Aluno(s)")
            Exit Sub
        End If

        Me.Close()
        Me.Dispose()
        RaiseEvent Seleccionou(LstAlunos)
    End Sub

    Private Sub FiltrarPreencher()
        Dim Filtro As String = txtCliente.Text.ToUpper

        ' A student is kept when its NIF, upper-cased name or process number begins with the
        ' upper-cased text, so typing 12 keeps process number 1234, and an empty box keeps
        ' everyone.
        Dim NovoDc As Dictionary(Of Integer, DadosAluno) = (From x In DcAlunos Where x.Value.Nif.StartsWith(Filtro) Or x.Value.Nome.ToUpper.StartsWith(Filtro) Or CStr(x.Value.NumProcesso).StartsWith(Filtro)).ToDictionary(Function(x) x.Key, Function(y) y.Value)
        Preenche(NovoDc)
    End Sub
    Private Sub txtCliente_EnterKeyDown(ByVal objSender As Object, ByVal objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtCliente.EnterKeyDown
        FiltrarPreencher()
    End Sub
    Private Function GetSelecionados() As List(Of DadosAluno)
        Dim Lst As New List(Of DadosAluno)

        For Each LinhasDG As Gizmox.WebGUI.Forms.DataGridViewRow In DGClientes.Rows
            ' Only rows whose checkbox cell converts to True are collected, in grid order.
            If CBool(LinhasDG.Cells(dgChkSel.Index).Value) Then
                Lst.Add(TryCast(LinhasDG.Tag, DadosAluno))
            End If
        Next

        Return Lst
    End Function

    Private Sub chkSelTodos_CheckedChanged(sender As Object, e As EventArgs) Handles chkSelTodos.CheckedChanged
        ' Changes made while the box lacks focus leave the rows untouched.
        If Not chkSelTodos.Focused Then Exit Sub

        DGClientes.Visible = False
        For Each LinhasDG As Gizmox.WebGUI.Forms.DataGridViewRow In DGClientes.Rows
            LinhasDG.Cells(dgChkSel.Index).Value = chkSelTodos.Checked
        Next
        DGClientes.Visible = True
    End Sub
End Class
