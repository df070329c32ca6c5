' Shows the clients in a grid so the user can pick one, and raises Seleccionou with the chosen
' DadosCliente. PopulateForm must be called first. It loads the clients from the external billing
' web service or from the local ClientesService into DcClientes. It keys them by CodEntidade or by
' NIF, depending on the school's NIF, and then Preenche fills the grid sorted by name. The search
' box and the add and edit dialogs build filtered copies of DcClientes and refill the grid through
' Preenche. Each grid row keeps its DadosCliente in Tag, which the selection and edit handlers
' read back.
Imports Faturacao.Web.Services
Imports Faturacao.ExternalServices.Domain
Imports MilaLia.Core.Web

Public Partial Class JListaClientes
    Inherits FormBase


#Region "Constantes e Variaveis"

    ''' <summary>
    ''' Holds the client set from the last load, and searches filter a copy of it. The ListaNifs
    ''' overload replaces it with the filtered subset, and AdicionouCliente replaces it with a fresh
    ''' load.
    ''' </summary>
    Private DcClientes As Dictionary(Of String, DadosCliente)
    ''' <summary>
    ''' Remembers which source PopulateForm used, so AdicionouCliente reloads from that same source.
    ''' </summary>
    Private CarregarNoProgramaExterno As Boolean = False
    ''' <summary>
    ''' Access data for the web-service client; a new empty AcessoServico is used when the stored
    ''' one comes back as Nothing.
    ''' </summary>
    Private DadosAcesso As AcessoServico
    Private ApiAcesso As API.V1.AcessoAoServico
#End Region

    ''' <summary>
    ''' Raised only after the form has been closed and disposed, carrying the client from the
    ''' current row.
    ''' </summary>
    Public Event Seleccionou(Cliente As DadosCliente)

#Region "Dados Cliente"

    ''' <summary>
    ''' Key choice: when IsNIF_NumProcessoCodigoCliente is true for the school, service clients with
    ''' an empty CodEntidade are dropped and the rest are keyed by CodEntidade; otherwise each
    ''' client is keyed by Nif. Keys compare ignoring case, so "a1" and "A1" count as the same key
    ''' and ToDictionary throws on them.
    ''' </summary>
    Public Sub PopulateForm(CarregarNoProgramaExterno As Boolean)
        Dim Cnn As String = GetCnnStrIdent()
        ApiAcesso = New API.V1.AcessoAoServico(Cnn)
        DadosAcesso = ApiAcesso.Get(1)

        If DadosAcesso Is Nothing Then
            DadosAcesso = New AcessoServico
        End If

        Me.CarregarNoProgramaExterno = CarregarNoProgramaExterno

        If CarregarNoProgramaExterno Then
            Dim WsClientes As New ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes(DadosAcesso)
            Dim Erro As String = ""
            ' Erro is passed to the call to receive a failure message; the message is shown, but
            ' loading goes on with whatever list came back.
            Dim ListaClientes = WsClientes.GetListaClientes(Erro)

            If Not String.IsNullOrEmpty(Erro) Then MyMsg.W(Erro)

            ' A Nothing list leaves an empty dictionary, so the grid shows no rows.
            If ListaClientes Is Nothing Then
                DcClientes = New Dictionary(Of String, DadosCliente)(StringComparer.OrdinalIgnoreCase)
            ElseIf IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then
                ' As entidades começa pelo numero do processo e nao deve estar vazio
                ListaClientes.RemoveAll(Function(x) String.IsNullOrEmpty(x.CodEntidade))
                DcClientes = ListaClientes.ToDictionary(Function(x) x.CodEntidade, Function(y) y, StringComparer.OrdinalIgnoreCase)
            Else
                DcClientes = ListaClientes.ToDictionary(Function(x) x.Nif, Function(y) y, StringComparer.OrdinalIgnoreCase)
            End If

        Else
            Dim objClientesServic As New ClientesService
            DcClientes = objClientesServic.GetDcNIFSClientes(GetCnnStrIdent, SessionHelper.NIFEscola)
        End If

        ' Renamed before filling, so the first column's header matches the school's entity label.
        AlteraNomesControlos()

        Preenche(DcClientes)
    End Sub

    Private Sub AlteraNomesControlos()
        Dim NomeEntidade As String = GetTxtEntidade(SessionHelper.NIFEscola)
        dgTNif.HeaderText = NomeEntidade
    End Sub


    ''' <summary>
    ''' Loads like the other overload, then keeps only the clients whose Nif appears in ListaNifs.
    ''' </summary>
    Public Sub PopulateForm(CarregarNoProgramaExterno As Boolean, ListaNifs As List(Of String))
        Dim Cnn As String = GetCnnStrIdent()
        ApiAcesso = New API.V1.AcessoAoServico(Cnn)
        DadosAcesso = ApiAcesso.Get(1)

        If DadosAcesso Is Nothing Then
            DadosAcesso = New AcessoServico
        End If

        Me.CarregarNoProgramaExterno = CarregarNoProgramaExterno

        If CarregarNoProgramaExterno Then
            Dim WsClientes As New ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes(DadosAcesso)
            Dim Erro As String = ""
            Dim ListaClientes = WsClientes.GetListaClientes(Erro)
            If Not String.IsNullOrEmpty(Erro) Then MyMsg.W(Erro)
            If IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then
                ListaClientes.RemoveAll(Function(x) String.IsNullOrEmpty(x.CodEntidade))
                DcClientes = ListaClientes.ToDictionary(Function(x) x.CodEntidade, Function(y) y, StringComparer.OrdinalIgnoreCase)
            Else
                DcClientes = ListaClientes.ToDictionary(Function(x) x.Nif, Function(y) y, StringComparer.OrdinalIgnoreCase)
            End If
        Else
            Dim objClientesServic As New ClientesService
            DcClientes = objClientesServic.GetDcNIFSClientes(GetCnnStrIdent, SessionHelper.NIFEscola)
        End If

        ' Filters by Nif even when the keys are CodEntidade, and the rebuilt dictionary uses the
        ' default case-sensitive comparer. Example: ListaNifs {"500"} keeps only clients whose Nif
        ' is exactly "500".
        DcClientes = DcClientes.Where(Function(x) ListaNifs.Contains(x.Value.Nif)).ToDictionary(Function(x) x.Key, Function(y) y.Value)

        AlteraNomesControlos()

        Preenche(DcClientes)

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch with Dc's values sorted by Nome. The first column shows Nif,
    ''' or CodEntidade in CodEntidade mode, and the third column always shows CodEntidade.
    ''' </summary>
    Private Sub Preenche(ByVal Dc As Dictionary(Of String, DadosCliente))
        Me.dgImgEditar.Image = MyResources.GetIcon(MyResourcesIcons.lapis)

        DGClientes.Rows.Clear()

        Dim Lista = Dc.Values.OrderBy(Function(x) x.Nome).ToList
        Dim ApresentarCodEntidade As Boolean = IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola)

        For Each objCliente In Lista
            Dim objTexto As String = objCliente.Nif

            If ApresentarCodEntidade Then
                objTexto = objCliente.CodEntidade
            End If

            Dim linha As Int32 = DGClientes.Rows.Add(objTexto, objCliente.Nome, objCliente.CodEntidade)

            ' The row keeps the client object, so the click handlers get it back without another
            ' lookup.
            DGClientes.Rows(linha).Tag = objCliente
        Next

    End Sub

    Private Sub DGClientes_CellContentDoubleClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGClientes.CellContentDoubleClick
        ' Double-clicks on the edit-icon column are left to DGClientes_CellContentClick.
        If e.ColumnIndex = dgImgEditar.Index Then Exit Sub

        If DGClientes.CurrentRow Is Nothing Then
            MyMsg.W("Não indicou o Cliente")
            Exit Sub
        End If

        Dim Cliente As DadosCliente = TryCast(DGClientes.CurrentRow.Tag, DadosCliente)

        If Cliente Is Nothing Then
            MyMsg.W("Não indicou o Cliente")
            Exit Sub
        End If

        ' The form is closed and disposed before the event is raised, so subscribers receive the
        ' client after the list has gone.
        Me.Close()
        Me.Dispose()

        RaiseEvent Seleccionou(Cliente)
    End Sub

    ''' <summary>
    ''' Same selection path as a double-click, applied to the current row.
    ''' </summary>
    Private Sub BtAplicar_Click(sender As Object, e As EventArgs) Handles BtAplicar.Click
        If DGClientes.CurrentRow Is Nothing Then
            MyMsg.W("Não indicou o Cliente")
            Exit Sub
        End If

        Dim Cliente As DadosCliente = TryCast(DGClientes.CurrentRow.Tag, DadosCliente)

        If Cliente Is Nothing Then
            MyMsg.W("Não indicou o Cliente")
            Exit Sub
        End If

        Me.Close()
        Me.Dispose()

        RaiseEvent Seleccionou(Cliente)
    End Sub

    ''' <summary>
    ''' Case-insensitive substring match on Nome, plus prefix matches on Nif or CodEntidade, always
    ''' starting from the full DcClientes. Example: "ana" becomes "ANA" and matches Nome "Mariana".
    ''' An empty box matches every client, because Contains("") is true.
    ''' </summary>
    Private Sub txtCliente_EnterKeyDown(objSender As Object, objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtCliente.EnterKeyDown
        Dim Texto As String = txtCliente.Text.ToUpper
        Dim DcNovos As Dictionary(Of String, DadosCliente) = DcClientes.Where(Function(x) ((x.Value.Nome.ToUpper.Contains(Texto) OrElse x.Value.Nif.StartsWith(Texto)) OrElse x.Value.CodEntidade.StartsWith(Texto))) _
                                                                       .ToDictionary(Function(x) x.Key, Function(y) y.Value)
        Preenche(DcNovos)

    End Sub

    ''' <summary>
    ''' Opens the client dialog with an empty DadosCliente; AdicionouCliente runs when that dialog
    ''' reports a save.
    ''' </summary>
    Private Sub btAdicionarCliente_Click(sender As Object, e As EventArgs) Handles btAdicionarCliente.Click
        Dim dfCliente = New JDadosCliente

        AddHandler dfCliente.GravouDados, AddressOf AdicionouCliente

        Dim cli As New DadosCliente
        dfCliente.PopulateForm(cli)

        dfCliente.ShowDialog()

    End Sub

    ''' <summary>
    ''' Only an error that has a non-empty message stops here; otherwise the list is reloaded and
    ''' narrowed to the new client.
    ''' </summary>
    Private Sub AdicionouCliente(ByVal Msg As String, ByVal Erros As Boolean, ByVal DadosCli As DadosCliente)
        If Erros And Msg <> "" Then
            MyMsg.W(Msg)
            Exit Sub
        End If

        ' The list is reloaded from the source the form was populated from.
        If CarregarNoProgramaExterno Then
            Dim WsClientes As New ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes(DadosAcesso)
            Dim Erro As String = ""
            Dim ListaClientes = WsClientes.GetListaClientes(Erro)
            If Not String.IsNullOrEmpty(Erro) Then MyMsg.W(Erro)
            ' In NIF mode keys are NIFs with no custom comparer, so a repeated NIF in the service list
            ' throws here.
            If IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then
                ListaClientes.RemoveAll(Function(x) String.IsNullOrEmpty(x.CodEntidade))
                DcClientes = ListaClientes.ToDictionary(Function(x) x.CodEntidade, Function(y) y, StringComparer.OrdinalIgnoreCase)
            Else
                DcClientes = ListaClientes.ToDictionary(Function(x) x.Nif, Function(y) y)
            End If
        Else
            DcClientes = New ClientesService().GetDcNIFSClientes(GetCnnStrIdent, SessionHelper.NIFEscola)
        End If

        ' The search box is set to the new client's NIF so the refreshed list shows that client, if
        ' the source holds it.
        txtCliente.Text = DadosCli.Nif
        Dim Texto As String = txtCliente.Text.ToUpper
        ' Unlike the search box, this matches Nome by prefix and does not search CodEntidade.
        Dim DcNovos As Dictionary(Of String, DadosCliente) = DcClientes.Where(Function(x) (x.Value.Nome.ToUpper.StartsWith(Texto) Or x.Value.Nif.StartsWith(Texto))) _
                                                                       .ToDictionary(Function(x) x.Key, Function(y) y.Value)
        Preenche(DcNovos)
    End Sub

    ''' <summary>
    ''' Clicks on the header row have RowIndex -1 and are ignored.
    ''' </summary>
    Private Sub DGClientes_CellContentClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGClientes.CellContentClick
        If e.RowIndex < 0 Then Exit Sub

        If e.ColumnIndex = dgImgEditar.Index Then
            Dim row As Gizmox.WebGUI.Forms.DataGridViewRow = DGClientes.Rows(e.RowIndex)
            Dim objCliente As DadosCliente = TryCast(row.Tag, DadosCliente)

            ' The final-consumer client is shown but cannot be edited.
            If objCliente.ConsumidorFinal Then
                MyMsg.W("Não pode editar os dados do consumidor final")
                Exit Sub
            End If

            ' AlterouCliente is wired to this dialog's save event, so the grid refreshes after an
            ' edit.
            Dim dcCliente As New JDadosCliente

            AddHandler dcCliente.GravouDados, AddressOf AlterouCliente

            dcCliente.PopulateForm(objCliente)
            dcCliente.ShowDialog()

        End If
    End Sub

    ''' <summary>
    ''' No source is queried here. The grid is refilled from the cached DcClientes, filtered by the
    ''' current search text with prefix matches on Nome or Nif.
    ''' </summary>
    Private Sub AlterouCliente(ByVal Msg As String, ByVal Erros As Boolean, ByVal DadosCli As DadosCliente)
        If Erros Then
            If Msg <> "" Then MyMsg.W(Msg)
            Exit Sub
        End If

        Dim Texto As String = txtCliente.Text.ToUpper
        Dim DcNovos As Dictionary(Of String, DadosCliente) = DcClientes.Where(Function(x) (x.Value.Nome.ToUpper.StartsWith(Texto) Or x.Value.Nif.StartsWith(Texto))) _
                                                                       .ToDictionary(Function(x) x.Key, Function(y) y.Value)
        Preenche(DcNovos)

    End Sub

#End Region
End Class
