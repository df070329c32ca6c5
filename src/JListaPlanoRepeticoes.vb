''' <summary>
''' Shows the payment plans of the session's school year in a grid and opens a
''' repetition-configuration dialog for the plan whose config icon is clicked. Callers must run
''' PopulateForm, which reads access record 1, loads the plan id-to-description dictionary and
''' rebuilds the grid, with dirty warnings switched off during loading and back on afterwards. Each
''' grid row keeps its plan id in Tag, which the click handler reads back. The form's Load handler
''' hooks the close button and the grid into the dirty warning.
''' </summary>
Public Class JListaPlanoRepeticoes
    Inherits MilaLia.Core.Web.FormBase
    Private _dadosAcesso As AcessoServico
    Private dirtyWarning As New WarningOnDirty
    Public Gravou As Action(Of List(Of Faturacao.DTOs.AtividadeExtraPlano))
    Private _servAtiv As New Faturacao.DBASE.Services.AtividadesExtraService
    Private _dcIdPlanoDescricao As New Dictionary(Of Integer, String)

    Public Sub PopulateForm()

        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        Dim _servAceso As New Faturacao.API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
        _dadosAcesso = _servAceso.Get(1)

        CarregaDados()

        PreencheGrid()

        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private Sub CarregaDados()
        Dim _servicoPlano As New Faturacao.API.V1.PlanosDePagamento(ApplicationHelper.GetCnnStrIdent())

        ' Replaces the whole dictionary, keyed by plan id, for the current session year.
        _dcIdPlanoDescricao = _servicoPlano.GetDictIdPlanoDescricao(SessionHelper.AnoLetivoInteiro)
    End Sub

    Private Sub JListaPlanoRepeticoes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dgImgConfig.Image = MyResources.GetIcon(MyResourcesIcons.Config)
        dirtyWarning.SetWarningControl(btFechar)
        dirtyWarning.SetControlsToHandlerWhenDirty(DGDados)
    End Sub

    Private Sub PreencheGrid()
        ' Clearing first keeps repeated PopulateForm calls from duplicating rows.
        DGDados.Rows.Clear()

        For Each _kvp In _dcIdPlanoDescricao
            Dim iRow As Integer
            iRow = DGDados.Rows.Add(_kvp.Value)
            DGDados.Rows(iRow).Tag = _kvp.Key
            DGDados.Rows(iRow).Cells(dgImgConfig.Index).ToolTipText = "Configurar Repetições"
        Next
    End Sub

    Private Sub DGDados_CellContentClick(ByVal sender As System.Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGDados.CellContentClick
        ' Header clicks arrive with a negative row index.
        If e.RowIndex < 0 Then Exit Sub

        If e.ColumnIndex = dgImgConfig.Index Then

            Dim _linha As Gizmox.WebGUI.Forms.DataGridViewRow = DGDados.Rows(e.RowIndex)
            ' Tag holds the dictionary key set in PreencheGrid; an id of zero is refused below.
            Dim _idPlano As Integer = _linha.Tag

            If _idPlano = 0 Then
                MyMsg.W("Selecione primeiro um plano para esta atividade")
                Exit Sub
            End If

            Dim _frm As New JConfPlanoAtividadesRepeticoes
            _frm.PopulateForm(_idPlano)
            _frm.ShowDialog()
        End If

    End Sub

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
        Me.Dispose()
    End Sub
End Class
