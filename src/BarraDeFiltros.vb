Public Class BarraDeFiltros

#Region "Representação de filtros"
    Public Class Filtros

        Public Property TextoPesquisar As String
        Public Property DataInicio As Date?
        Public Property DataFim As Date?
        Public Property Estado As String

    End Class
#End Region

#Region "Propriedades"

    Dim ClickAction As Action(Of Filtros)

#End Region

#Region "Construção"

#End Region

#Region "Operações"
    ''' <summary>
    ''' Must run before the filter button is used; without it the click only shows a warning and the
    ''' status list stays empty.
    ''' </summary>
    Sub Init(click As Action(Of Filtros))
        Me.ClickAction = click
        FillComboEstado()
    End Sub
#End Region

#Region "Eventos do apresentador"
    Private Sub tbnFiltrar_Click(sender As Object, e As EventArgs) Handles tbnFiltrar.Click

#Region "Validações a aplicar aos filtros"
#End Region

        If ClickAction Is Nothing Then
            MyMsg.W("Não foi implementada nenhuma acção no botão de filtrar")

        Else

            Dim estado As String = If(cmbEstado.SelectedItem Is Nothing, "", CStr(cmbEstado.SelectedValue))

            ' Dates come straight from the pickers, so they are never Nothing here despite the
            ' nullable type.
            Dim filters As New Filtros With {
                .DataInicio = DpDataInicio.Value,
                .DataFim = DpDataFim.Value,
                .TextoPesquisar = txtTextPesquisa.Text,
                .Estado = estado}

            ClickAction(filters)
        End If
    End Sub
#End Region

    Private Sub FillComboEstado()

        Dim dtEstado As New DataTable
        dtEstado.Columns.Add("ID", GetType(String))
        dtEstado.Columns.Add("Descricao", GetType(String))
        dtEstado.AcceptChanges()

        dtEstado.Rows.Add("", "<Todos>")
        dtEstado.Rows.Add("Enviado", "Enviado")
        dtEstado.Rows.Add("Não Enviado", "Não Enviado")

        dtEstado.AcceptChanges()

        cmbEstado.DataSource = dtEstado
        cmbEstado.DisplayMember = "Descricao"
        cmbEstado.ValueMember = "ID"
    End Sub

End Class
