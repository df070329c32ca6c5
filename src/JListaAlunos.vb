' Shows a grid of students supplied by the caller, lets the user narrow it by a typed prefix, and
' returns the chosen student through the Seleccionou event. PopulateForm stores the full
' dictionary and fills the grid, and each row keeps its DadosAluno in Tag. Double-click and the
' apply button read that Tag back, close the form and raise the event. Each search starts again
' from the stored dictionary, so one search never narrows the next.
Imports Faturacao
Imports Faturacao.ExternalServices.Domain
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Web

Partial Public Class JListaAlunos
    Inherits FormBase


#Region "Enventos da forma"
    Public Event Seleccionou(ByVal Aluno As DadosAluno)
    ''' <summary>
    ''' Holds the full list from PopulateForm. Filtering reads it but never changes it, so pressing
    ''' Enter with an empty box shows every row again, because every string starts with the empty
    ''' string.
    ''' </summary>
    Private DcAlunos As Dictionary(Of Integer, DadosAluno)

#End Region

#Region "Preencher Forma"
    ''' <summary>
    ''' Must run before any search, since FiltrarPreencher queries DcAlunos.
    ''' </summary>
    Public Sub PopulateForm(ByVal DcAl As Dictionary(Of Integer, DadosAluno))

        DcAlunos = DcAl
        AlteraNomesControlos()
        Preenche(DcAlunos)

    End Sub

    Private Sub AlteraNomesControlos()
        Dim TxtEntidade As String = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
        dgTNif.HeaderText = TxtEntidade
    End Sub

    Private Sub Preenche(ByVal Dc As Dictionary(Of Integer, DadosAluno))
        Dim RowNum As Integer
        DGClientes.Rows.Clear()

        For Each Pair As KeyValuePair(Of Integer, DadosAluno) In Dc
            RowNum = DGClientes.Rows.Add(Pair.Value.NumProcesso, Pair.Value.Nif, Pair.Value.Nome)
            DGClientes.Rows.Item(RowNum).Tag = Pair.Value
        Next
    End Sub

#End Region

#Region "Duplo click nas linhas da grelha"
    Private Sub DGClientes_CellContentDoubleClick(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGClientes.CellContentDoubleClick
        If DGClientes.CurrentRow Is Nothing Then
            MyMsg.W("Não indicou o Aluno")
            Exit Sub
        End If

        Dim Aluno As DadosAluno = TryCast(DGClientes.CurrentRow.Tag, DadosAluno)

        ' A warning is shown and the form stays open when the current row has no DadosAluno in its
        ' Tag.
        If Aluno Is Nothing Then
            MyMsg.W("Não indicou o Aluno")
            Exit Sub
        End If

        Me.Close()
        Me.Dispose()
        RaiseEvent Seleccionou(Aluno)
    End Sub
#End Region

#Region "Escolher Aluno"
    Private Sub BtAplicar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtAplicar.Click

        If DGClientes.CurrentRow Is Nothing Then
            MyMsg.W("Não indicou o Aluno")
            Exit Sub
        End If

        Dim Aluno As DadosAluno = TryCast(DGClientes.CurrentRow.Tag, DadosAluno)

        If Aluno Is Nothing Then
            MyMsg.W("Não indicou o Aluno")
            Exit Sub
        End If

        Me.Close()
        Me.Dispose()
        RaiseEvent Seleccionou(Aluno)

    End Sub
#End Region

#Region "Procurar de Aluno pelo nr. Contribuinte, Nif ou Numero de Processo"
    Private Sub FiltrarPreencher()
        ' Only the name is uppercased before the comparison. Nif is matched as stored and the
        ' process number by its text, so "12" matches process 123 as well as a Nif beginning with
        ' 12.
        Dim strLetra As String = txtCliente.Text.ToUpper

        Dim DcLista As Dictionary(Of Integer, DadosAluno) = (From x In DcAlunos Where x.Value.Nif.StartsWith(strLetra) Or x.Value.Nome.ToUpper.StartsWith(strLetra) Or x.Value.NumProcesso.ToString.StartsWith(strLetra) _
                         Select x).ToDictionary(Of Integer, DadosAluno)(Function(x) x.Key, Function(y) y.Value)

        Preenche(DcLista)

    End Sub

    Private Sub txtCliente_EnterKeyDown(ByVal objSender As System.Object, ByVal objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtCliente.EnterKeyDown
        FiltrarPreencher()
    End Sub

#End Region

End Class
