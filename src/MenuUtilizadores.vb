' Shows each staff member's document permissions in a grid and saves edits back through
' PermissoesService. PopulateForm must run first, because it builds the service from the
' configured identification connection string and the given one, and loads the list that the other
' handlers reuse. PopulateGrid rebuilds the rows from that list, applying either the name search
' or the show-all filter, and keeps each source object in its row's Tag. Saving copies the
' checkboxes back into those objects, sends them to the service and redraws the grid from the list
' it returns.
Imports System.Configuration
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Services

Public Class MenuUtilizadores
    Inherits MilaLia.Core.Web.UserControlBase

#Region "Private"
    Private CnnIdent As String
    'CONFIG
    Private permissoesSrv As PermissoesService

    Private permissoes As List(Of FuncionarioPermissoes)

#End Region

#Region "Public Methods"
    Public Sub PopulateForm(cnnUtilizadores As String)
        ' Starts at 1 so the name column keeps its default header alignment while the seven
        ' permission headers are centred.
        For i = 1 To dg.Columns.Count - 1
            dg.Columns(i).HeaderCell.Style.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        Next

        CnnIdent = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        permissoesSrv = New PermissoesService(CnnIdent, cnnUtilizadores)

        permissoes = permissoesSrv.GetAllPessoalConfiguracoes()
        PopulateGrid(permissoes)

    End Sub

#End Region

#Region "Delegate Methods"

    Private Sub dg_DataError(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewDataErrorEventArgs) Handles dg.DataError

    End Sub

#End Region

#Region "Control Events"
    Private Sub BtCriarDoc_Click(sender As Object, e As EventArgs) Handles BtCriarDoc.Click
        Dim lista As New List(Of FuncionarioPermissoes)()

        ' Commits a checkbox still being edited, so the last click is already in the cell value
        ' read below.
        dg.EndEdit()

        For Each row In dg.Rows
            Dim dgRow As Gizmox.WebGUI.Forms.DataGridViewRow = row
            ' Rows without a tagged item are skipped. Only rows currently shown are sent, so an
            ' active search or filter limits what is saved.
            Dim item As FuncionarioPermissoes = dgRow.Tag
            If item Is Nothing Then
                Continue For
            End If

            ' Cells are read by each column's Index, not by position. Every item needs an entry
            ' for all seven features, since First throws when none matches.
            item.Permissoes.First(Function(x) x.Funcionalidade = TipoFuncionalidade.AnularFa).Permite = dgRow.Cells(colAnularFA.Index).Value
            item.Permissoes.First(Function(x) x.Funcionalidade = TipoFuncionalidade.AnularFac).Permite = dgRow.Cells(colAnularFAC.Index).Value
            item.Permissoes.First(Function(x) x.Funcionalidade = TipoFuncionalidade.AnularNc).Permite = dgRow.Cells(colAnularNC.Index).Value
            item.Permissoes.First(Function(x) x.Funcionalidade = TipoFuncionalidade.AnularRc).Permite = dgRow.Cells(colAnularRE.Index).Value
            item.Permissoes.First(Function(x) x.Funcionalidade = TipoFuncionalidade.EmitirFa).Permite = dgRow.Cells(colCriarFA.Index).Value
            item.Permissoes.First(Function(x) x.Funcionalidade = TipoFuncionalidade.EmitirNc).Permite = dgRow.Cells(colCriarNC.Index).Value
            item.Permissoes.First(Function(x) x.Funcionalidade = TipoFuncionalidade.EmitirRc).Permite = dgRow.Cells(colCriarRE.Index).Value

            lista.Add(item)
        Next

        ' The returned list replaces the cached one, so later searches and filter changes work on
        ' the saved data.
        permissoes = permissoesSrv.SetFuncionariosConfiguracoes(lista)
        PopulateGrid(permissoes)
    End Sub

#End Region

#Region "Private Methods"
    Private Sub PopulateGrid(_permissoes As List(Of FuncionarioPermissoes), Optional fromPesquisa As Boolean = False)
        dg.Rows.Clear()

        Dim lista As List(Of FuncionarioPermissoes)

        If fromPesquisa Then
            ' Case-insensitive substring match that ignores the show-all checkbox. For example,
            ' "ana" matches "Mariana", and empty text matches everyone.
            lista = _permissoes.FindAll(Function(x) x.Nome.ToLower.Contains((txtNome.Text.ToLower)))
        Else
            If cbMostrarTodos.Checked OrElse Not ApplicationHelper.TemPermissoesConfiguradas() Then
                lista = _permissoes
            Else
                ' Keeps only staff with at least one allowed feature, so someone with all seven
                ' off stays hidden until show-all is ticked.
                lista = _permissoes _
                .Where(Function(permissao) permissao.Permissoes.Any(Function(x) x.Permite)) _
                .Select(Function(permissao) permissao) _
                .ToList()
            End If
        End If

        For Each item In lista
            Dim criarFA = item.Permissoes.First(Function(x) x.Funcionalidade = TipoFuncionalidade.EmitirFa).Permite
            Dim criarNC = item.Permissoes.First(Function(x) x.Funcionalidade = TipoFuncionalidade.EmitirNc).Permite
            Dim criarRC = item.Permissoes.First(Function(x) x.Funcionalidade = TipoFuncionalidade.EmitirRc).Permite
            Dim anularNC = item.Permissoes.First(Function(x) x.Funcionalidade = TipoFuncionalidade.AnularNc).Permite
            Dim anularFAC = item.Permissoes.First(Function(x) x.Funcionalidade = TipoFuncionalidade.AnularFac).Permite
            Dim anularFA = item.Permissoes.First(Function(x) x.Funcionalidade = TipoFuncionalidade.AnularFa).Permite
            Dim anularRC = item.Permissoes.First(Function(x) x.Funcionalidade = TipoFuncionalidade.AnularRc).Permite

            ' Values fill the columns by position: name, then issue NC, FA, RC, then cancel NC,
            ' FAC, FA, RC.
            dg.Rows.Add(New Object() {item.Nome, criarNC, criarFA, criarRC, anularNC, anularFAC, anularFA, anularRC})
            ' Links the new row to its source object, which the save handler updates in place.
            dg.Rows(dg.Rows.Count() - 1).Tag = item
        Next
    End Sub
#End Region

    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
        PopulateGrid(permissoes, True)
    End Sub

    Private Sub cbMostrarTodos_CheckedChanged(sender As Object, e As EventArgs) Handles cbMostrarTodos.CheckedChanged
        PopulateGrid(permissoes)
    End Sub

    Private Sub txtNome_EnterKeyDown(ByVal objSender As Object, ByVal objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtNome.EnterKeyDown
        btnPesquisar.PerformClick()
    End Sub
End Class
