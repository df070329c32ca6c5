' Edits, for one payment plan, a grid of rows that each pair a repetition count with another plan,
' and stores them through the extra-activities service. PopulateForm keeps the plan key, loads the
' plan ID to description map for the current school year, builds the plan combo column and then
' fills the grid. Each grid row carries its entity in Tag: new rows get an entity with ID 0, and
' removing a row deletes an already stored entity at once. Saving checks every row first, then
' saves each one, calls Gravou and closes the form.
Imports MilaLia.Core.Web
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Common
Imports Faturacao.DBASE.Models


Partial Public Class JConfPlanoAtividadesRepeticoes

    ''' <summary>
    ''' Shared by grid loading, row removal and saving.
    ''' </summary>
    Dim _servAtiv As New DBASE.Services.AtividadesExtraService
    ''' <summary>
    ''' Plan ID to description; replaced in CarregaDados and read only when building the combo
    ''' source.
    ''' </summary>
    Dim _dcIdPlanoDescricao As New Dictionary(Of Integer, String)
    Private _fkPlano As Integer

    Private dirtyWarning As New WarningOnDirty

    Public Sub PopulateForm(fkPlano As Integer)
        'So para controlar o warning dos dirty
        dirtyWarning.SetOriginalWarningControlTemplate()
        ' Warnings stay off while data is loaded, so filling the grid does not count as a user
        ' change.
        dirtyWarning.SetWarningsToEnableTo(False)

        _fkPlano = fkPlano

        ' Must run before PreencheComboPlano, which reads the dictionary this fills.
        CarregaDados()

        PreencheComboPlano()
        PreencheGrid()

        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private Sub CarregaDados()
        Dim planos As New API.V1.PlanosDePagamento(ApplicationHelper.GetCnnStrIdent())
        _dcIdPlanoDescricao = planos.GetDictIdPlanoDescricao(SessionHelper.AnoLetivoInteiro)

    End Sub

    Private Sub JConfPlanoAtividadesRepeticoes_Load(sender As Object, e As EventArgs) Handles Me.Load
        dgImgRemover.Image = MyResources.GetIcon(MyResourcesIcons.EliminarIconFlat)

        ToolTip1.SetToolTip(btAdicionar, "Nova linha")

        'Isto para controlar as mensagens de mudancas
        Me.dirtyWarning.SetWarningControl(Me.btGravar)
        Me.dirtyWarning.SetControlsToHandlerWhenDirty(New Control() {DGDados})

    End Sub

    Private Sub PreencheComboPlano()
        Dim dt As DataTable

        dt = New DataTable
        dt.Columns.Add("ID", GetType(Int32))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        ' The ID 0 entry with empty text is what new rows start with; saving rejects plan 0.
        dt.Rows.Add(New Object() {0, ""})
        For Each kvp As KeyValuePair(Of Integer, String) In _dcIdPlanoDescricao
            dt.Rows.Add(New Object() {kvp.Key, kvp.Value})
        Next
        dt.AcceptChanges()

        dgCmbPlano.DataSource = dt
        dgCmbPlano.DisplayMember = "Descricao"
        dgCmbPlano.ValueMember = "ID"
    End Sub



    Private Sub PreencheGrid()
        DGDados.Rows.Clear()

        Dim list = _servAtiv.GetPlanoAtividadesRepeticoes(_fkPlano)

        For Each pr As PlanoAtividadesRepeticoes In list
            ' Values follow column order (repetitions, linked plan), and Tag keeps the entity so
            ' saving updates the same record.
            Dim rowIndex = DGDados.Rows.Add(New Object() {pr.NumRepeticoes, pr.FkPlanoRepeticao})
            DGDados.Rows(rowIndex).Tag = pr
            DGDados.Rows(rowIndex).Cells(dgImgRemover.Index).ToolTipText = "Remover"

        Next
    End Sub

    Private Sub btAdicionar_Click(sender As Object, e As EventArgs) Handles btAdicionar.Click
        ' ID 0 marks an entity not yet stored, so Remover skips the database delete for it.
        Dim rep As New PlanoAtividadesRepeticoes(0, 0, Me._fkPlano, 0)

        ' Blank repetitions and plan 0 make validation block saving until both are filled.
        Dim rowIndex = DGDados.Rows.Add(New Object() {String.Empty, 0})
        DGDados.Rows(rowIndex).Tag = rep
        DGDados.Rows(rowIndex).Cells(dgImgRemover.Index).ToolTipText = "Remover"

        'Isto para controlar as mensagens de mudancas
        dirtyWarning.IsInEditMode = True

    End Sub

    Private Sub DGDados_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGDados.CellContentClick

        If e.RowIndex < 0 Then Return

        'Remover
        If e.ColumnIndex = dgImgRemover.Index Then
            ' Remover runs only after the user confirms, and it acts on the current row.
            MyMsg.YN("Deseja remover esta linha?", AddressOf Remover)
        End If
    End Sub

    Private Sub Remover()
        Dim dr = DGDados.CurrentRow

        If dr Is Nothing Then Return

        Dim rep = TryCast(dr.Tag, PlanoAtividadesRepeticoes)
        If rep IsNot Nothing Then
            ' A stored row is deleted right away, even if the user never presses Gravar.
            If rep.ID <> 0 Then _servAtiv.DeletePlanoAtividadesRepeticoes(rep.ID)
        End If

        DGDados.Rows.Remove(dr)

        'Isto para controlar as mensagens de mudancas
        dirtyWarning.IsInEditMode = True


    End Sub

    Private Sub btGravar_Click(sender As Object, e As EventArgs) Handles btGravar.Click

        Dim numUtil As String = Utils.DaNomeUtilizador()
        Dim msgErro As String = ""

        ' Collects repetition counts to find duplicates; for rows 3, 5, 3 the third Add returns
        ' False.
        Dim hs As New HashSet(Of Integer)
        For Each dgr In DGDados.Rows
            Dim rep As String = dgr.Cells(dgtRepeticoes.Index).Value
            ' Rejects blank, non-numeric, zero or negative counts; the loop stops at the first
            ' error, so only one message is shown.
            If Not IsNumeric(rep) OrElse Not CInt(rep) > 0 Then
                msgErro = "Existem linhas sem o número de repetições preenchido"
                Exit For
            End If

            Dim plano As Integer = dgr.Cells(dgCmbPlano.Index).Value
            If plano = 0 Then
                msgErro = "Existem linhas sem plano selecionado"
                Exit For
            End If

            If Not hs.Add(rep) Then
                msgErro = "Existem linhas com o número de repetições repetido"
                Exit For
            End If

        Next


        If msgErro <> "" Then
            MyMsg.W(msgErro)

        Else
            ' Reached only when every row passed the checks above.
            For Each dgr In DGDados.Rows
                Dim rep As PlanoAtividadesRepeticoes = dgr.Tag
                rep.NumRepeticoes = dgr.Cells(dgtRepeticoes.Index).Value
                rep.FkPlanoRepeticao = dgr.Cells(dgCmbPlano.Index).Value
                rep.FkPlano = _fkPlano

                ' The entity returned by the service replaces the one in Tag.
                dgr.Tag = _servAtiv.SavePlanoAtividadesRepeticoes(rep, numUtil)

            Next

            ' Called before closing so the caller can react to the save.
            If Me.Gravou IsNot Nothing Then
                Gravou.Invoke()
            End If

            Me.Close()
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Optional callback set by the caller; it runs only after a successful save.
    ''' </summary>
    Public Gravou As Action
End Class
