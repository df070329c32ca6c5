' Manages the fine (Multa) rules held by MultasServices in the grid dg, with each row carrying its
' Multa in Tag. The constructor builds the service from ApplicationHelper.CnnIdent and fills the
' grid. Adding a rule or double-clicking a row opens a JMulta editor, whose Gravou event reloads
' the grid. The delete column asks for confirmation through MyMsg.YN, which hands the row's Multa
' to Apagar. Save copies numeric cell edits back onto the tagged objects and stores each one.
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.Data
Imports Faturacao.Services

Public Class UCMultas
    Inherits MilaLia.Core.Web.UserControlBase

    Private multasSrv As MultasServices

    Public Sub New()

        ' This call is required by the Web Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim cnn = ApplicationHelper.CnnIdent
        multasSrv = New MultasServices(cnn)

        PopulateMulta()

    End Sub

    Private Sub PopulateMulta()
        ' Rows are cleared first so that each reload after a save or delete rebuilds the grid
        ' instead of appending to it.
        dg.Rows.Clear()
        Dim lst As List(Of Multa)
        lst = multasSrv.GetMultas
        Dim icon = MyResources.GetIcon(MyResourcesIcons.delete)
        For Each m In lst
            dg.Rows.Add(m.DiaDe, m.DiaAte, m.Taxa, m.Montante, If(m.ByMontante, "Montante", "Taxa"), icon)
            dg.LastRow.Tag = m
        Next
        ' Once any rule exists, the mode radios are locked and set from the first rule, so new
        ' rules inherit that mode. For example, if the first rule has ByMontante True, rbtValor is
        ' checked and btnAddMulta creates Montante rules.
        rbtPercentagem.Enabled = Not lst.Any
        rbtValor.Enabled = Not lst.Any
        If lst.Any Then
            Dim mu = lst.FirstOrDefault
            rbtPercentagem.Checked = Not mu.ByMontante
            rbtValor.Checked = mu.ByMontante
        End If
    End Sub

    Private Sub dg_CellDoubleClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs)
        ' A negative row index means the header row was clicked.
        If e.RowIndex < 0 Then Exit Sub
        Dim oMulta = CType(dg.Rows(e.RowIndex).Tag, Multa)
        If oMulta Is Nothing Then Exit Sub
        Dim f As New JMulta
        f.PopulateForm(oMulta, multasSrv)
        AddHandler f.Gravou, AddressOf PopulateMulta
        f.ShowDialog()
    End Sub

    Private Sub dg_CellClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles dg.CellClick
        If colApagar.Index = e.ColumnIndex Then
            If e.RowIndex < 0 Then Exit Sub
            Dim oMulta = CType(dg.Rows(e.RowIndex).Tag, Multa)
            If oMulta Is Nothing Then Exit Sub
            Dim str = String.Format("Deseja apagar a configuração da multa de {0} dias até {1} com taxa de {2}", oMulta.DiaDe, oMulta.DiaAte, oMulta.Taxa)
            ' The Multa is passed as state, so Apagar receives it only after the user confirms.
            MyMsg.YN(str, AddressOf Apagar, oMulta, Nothing)
        End If
    End Sub

    Private Sub Apagar(_multa As Object)
        Dim oMulta As Multa = _multa
        If oMulta Is Nothing Then Exit Sub
        multasSrv.DeleteMulta(oMulta)
        PopulateMulta()
    End Sub

    Private Sub btnAddMulta_Click(sender As Object, e As EventArgs) Handles btnAddMulta.Click
        Dim oMulta As New Multa
        oMulta.ByMontante = rbtValor.Checked
        Dim f As New JMulta
        f.PopulateForm(oMulta, multasSrv)
        AddHandler f.Gravou, AddressOf PopulateMulta
        f.ShowDialog()
    End Sub

    Public Sub Save()
        For Each r As Gizmox.WebGUI.Forms.DataGridViewRow In dg.Rows
            Dim oMulta = TryCast(r.Tag, Multa)
            If oMulta Is Nothing Then Continue For
            Dim pDiaDe = r.Cells(Me.colDiasDe.Index).Value
            Dim pDiaAte = r.Cells(Me.colDiasAte.Index).Value
            Dim pTaxa = r.Cells(Me.colTaxa.Index).Value
            Dim pMontante = r.Cells(Me.DataGridViewTextBoxColumn2.Index).Value
            ' Blank or non-numeric cells leave the stored value unchanged.
            If IsNumeric(pDiaDe) Then oMulta.DiaDe = pDiaDe
            If IsNumeric(pDiaAte) Then oMulta.DiaAte = pDiaAte
            If IsNumeric(pTaxa) Then oMulta.Taxa = pTaxa
            If IsNumeric(pMontante) Then oMulta.Montante = pMontante
            multasSrv.SaveMulta(oMulta)
        Next
    End Sub
End Class
