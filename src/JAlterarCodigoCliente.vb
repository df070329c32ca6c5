' Lets the user replace a client's code through the invoicing web service. PopulateForm runs
' first: it stores the connection identifier and an optional preselected client, hiding the search
' button when one is given. Otherwise btProcurar opens a client list, and its selection fills the
' fields through EscolheuCliente. On save, btGravar checks the inputs, gets service access, and
' asks the service to change the code. On success it updates the held client, writes a log, clears
' a cache, raises AlterouCodigo and empties the form.
Imports MilaLia.Core.Web
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Web.Services
Public Class JAlterarCodigoCliente

    ''' <summary>
    ''' Set by PopulateForm and used by btGravar to build the access object, so PopulateForm must
    ''' run before saving.
    ''' </summary>
    Private _cnnIdent As String = ""
    Private _clienteEscolhido As DadosCliente

    Public Sub PopulateForm(ByVal clienteEscolhido As DadosCliente)
        btProcurar.Image = MyResources.GetIcon(MyResourcesIcons.Find)
        _cnnIdent = ApplicationHelper.GetCnnStrIdent
        _clienteEscolhido = clienteEscolhido

        btProcurar.Visible = True
        If _clienteEscolhido IsNot Nothing Then
            txtCodigoAtual.Text = _clienteEscolhido.CodEntidade
            txtNome.Text = _clienteEscolhido.Nome
            btProcurar.Visible = False
        End If

    End Sub

    Private Sub btGravar_Click(sender As Object, e As EventArgs) Handles btGravar.Click

        If _clienteEscolhido Is Nothing OrElse txtCodigoAtual.Text = "" Then
            MyMsg.W("Indique o cliente que pretende mudar o código de cliente")
            Exit Sub
        End If

        If txtCodigoNovo.Text = "" Then
            MyMsg.W("Indique o novo código de cliente")
            Exit Sub
        End If

        Dim accessoServ As New Faturacao.API.V1.AcessoAoServico(_cnnIdent)
        ' Reads the access record with key 1; if Nothing comes back, the save stops before any web
        ' service call.
        Dim acessoAoServico As AcessoServico = accessoServ.Get(1)

        If acessoAoServico Is Nothing Then
            MyMsg.W("Acesso inválido")
            Exit Sub
        End If

        Dim wsFaturacao As New WebServiceFaturacao.Clientes.WsFaturacaoClientes(acessoAoServico)

        ' Altera cliente
        Dim resp = wsFaturacao.AlteraCodigoCliente(txtCodigoAtual.Text, txtCodigoNovo.Text)
        ' Any non-empty message counts as failure, even when Success is true.
        If resp.Message <> "" OrElse Not resp.Success Then
            MyMsg.W(resp.Message)
            Exit Sub
        Else

            If _clienteEscolhido IsNot Nothing Then
                ' Writes to the same object the caller passed in, so the caller's DadosCliente
                ' shows the new code.
                _clienteEscolhido.CodEntidade = txtCodigoNovo.Text
            End If

            Dim logSrv As New Logs.LogsService
            Dim origem As String = "JAlterarCodigoCliente ()=> btGravar"
            Dim descricao As String = $"Código antigo: {txtCodigoAtual.Text}, código novo: {txtCodigoNovo.Text}, nome: {_clienteEscolhido.Nome}"
            logSrv.GravaLogGeneralizado(SessionHelper.PKUtilizador, origem, "Alterar código do cliente", descricao, Utils.DaNomeUtilizador())

            AlunosService.HashIdAlunoClienteCriado.Clear()

            ' Raised before the fields are cleared, so handlers still receive the old and new
            ' codes.
            RaiseEvent AlterouCodigo(txtCodigoAtual.Text, txtCodigoNovo.Text)

            txtCodigoAtual.Text = ""
            txtCodigoNovo.Text = ""
            txtNome.Text = ""
            _clienteEscolhido = Nothing

            MyMsg.W("Código alterado com sucesso")

        End If

    End Sub

    Private Sub btProcurar_Click(sender As Object, e As EventArgs) Handles btProcurar.Click
        Dim lista As New JListaClientes
        lista.PopulateForm(True)
        AddHandler lista.Seleccionou, AddressOf EscolheuCliente
        lista.ShowDialog()
    End Sub

    Private Sub EscolheuCliente(ByVal cliente As DadosCliente)
        _clienteEscolhido = cliente

        ' Clears everything first, so a Nothing selection leaves the form empty and any typed new
        ' code is dropped.
        txtCodigoAtual.Text = ""
        txtCodigoNovo.Text = ""
        txtNome.Text = ""

        If _clienteEscolhido IsNot Nothing Then
            txtCodigoAtual.Text = _clienteEscolhido.CodEntidade
            txtNome.Text = _clienteEscolhido.Nome
        End If

    End Sub

    Public Event AlterouCodigo(ByVal codigoAntigo As String, ByVal codigoNovo As String)
End Class
