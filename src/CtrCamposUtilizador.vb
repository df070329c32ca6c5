' Lets a user define a custom field on a table and send it to a billing web service. PopulateForm
' resets the unsaved-changes warning and fills the table list. The create button checks the
' inputs, then opens a credentials dialog. CriarCampo runs only when that dialog raises
' GravouDados.
Imports Faturacao.Web.ServiceReference1
Imports Faturacao.ExternalServices.Domain

Public Class CtrCamposUtilizador
    Inherits MilaLia.Core.Web.UserControlBase

    Private dirtyWarning As New MilaLia.Core.Web.WarningOnDirty

#Region "Loading"
    Public Sub PopulateForm()
        Me.dirtyWarning.SetOriginalWarningControlTemplate()
        Me.dirtyWarning.SetWarningsToEnableTo(False)
        Me.dirtyWarning.SetWarningsToEnableTo(True)
        Me.PreencheComboTabelas()
    End Sub

    Public Sub PreencheComboTabelas()

        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()
        ' Only one table is offered. Its ID, not the description, is what CriarCampo sends as the
        ' table name.
        dt.Rows.Add("CabecDoc", "CabecDoc - Tabela de vendas")
        dt.AcceptChanges()

        cmbTabela.DataSource = dt
        cmbTabela.DisplayMember = "Descricao"
        cmbTabela.ValueMember = "ID"

    End Sub

#End Region

    Private Sub CriarCampo()

        ' criar o campo

        Dim strConn As String = ApplicationHelper.GetCnnStrIdent()

        Dim acessoServico As New Faturacao.API.V1.AcessoAoServico(strConn)

        ' WsGerais is built from the access record fetched with key 1.
        Dim servico As AcessoServico = acessoServico.Get(1)

        Dim ws As New Faturacao.ExternalServices.WebServiceFaturacao.WsGerais(servico)
        Dim lista As New List(Of CamposUtilizador)
        lista.Add(New CamposUtilizador(txtNomeCampo.Text, CStr(cmbTabela.SelectedValue), txtTipoDados.Text, txtDescricao.Text, 0))

        Dim rxAPI As APIResponse(Of List(Of CamposUtilizador)) = ws.CriaCampoUtilizador(lista)

        ' Success and failure are both shown through MyMsg.W; only the message text differs.
        If rxAPI.Success = False Then
            MyMsg.W(rxAPI.Message)
        Else
            MyMsg.W("Campo criado com sucesso")
        End If

    End Sub

    Private Sub btCriar_Click(sender As Object, e As EventArgs) Handles btCriar.Click

        ' The checks stop at the first empty input, so only one warning shows at a time;
        ' whitespace-only text passes.
        If txtNomeCampo.Text = "" Then
            MyMsg.W("Indique o nome do campo")
            Exit Sub
        End If

        If txtTipoDados.Text = "" Then
            MyMsg.W("Indique o tipo de dados SQL")
            Exit Sub
        End If

        If txtDescricao.Text = "" Then
            MyMsg.W("Indique a descrição da coluna")
            Exit Sub
        End If

        If cmbTabela.SelectedItem Is Nothing Then
            MyMsg.W("Indique a tabela")
            Exit Sub
        End If

        Dim form2 As New JPassUtilizadorInovar
        form2.PopulateForm()
        ' The handler is attached before ShowDialog, which blocks until the dialog closes.
        AddHandler form2.GravouDados, AddressOf CriarCampo
        form2.ShowDialog()

    End Sub

End Class
