' Dialog for choosing which copy of a document to issue. PopulateForm binds CmbVias to IDs 1–3 and
' styles the button. Confirming closes the form and raises Confirmou with the chosen ID, or 0 when
' Chk2Via is ticked.
Imports Faturacao.Services

Public Class JOcoesVia

#Region "EVENTOS"


    Public Event Confirmou(ByVal IdVia As Integer)
#End Region

    Public Sub PopulateForm()

        PreencheComboVias()

        BtConfirmar.Image = MyResources.GetIcon(MyResourcesIcons.okVerde)
        BtConfirmar.Text = ""

        ' When UsaInovar_SAGE is true for the school's NIF, the checkbox is hidden, so only a
        ' combo value can be confirmed.
        If FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then Chk2Via.Visible = False

    End Sub

    Private Sub PreencheComboVias()
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Valor", GetType(String))
        dt.AcceptChanges()

        dt.Rows.Add(1, "Original")
        dt.Rows.Add(2, "Duplicado")
        dt.Rows.Add(3, "Triplicado")

        dt.AcceptChanges()

        CmbVias.DataSource = dt
        CmbVias.DisplayMember = "Valor"
        CmbVias.ValueMember = "ID"

    End Sub

    Private Sub Chk2Via_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Chk2Via.Click
        CmbVias.Enabled = Not Chk2Via.Checked
    End Sub

    Private Sub BtConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtConfirmar.Click

        If CmbVias.SelectedItem Is Nothing Then Return

        Dim i As Integer = CmbVias.SelectedValue
        ' A ticked checkbox overrides the combo: Duplicado selected plus ticked sends 0, not 2.
        If Chk2Via.Checked Then i = 0

        Me.Close()
        Me.Dispose()

        RaiseEvent Confirmou(i)
    End Sub
End Class
