''' <summary>
''' Lets the user pick a client and request printing for them. The search button opens a client list
''' dialog, and the selection is stored in ClienteEscolhido with the client's name shown in
''' txtCliente. The print button closes and disposes the form, then raises Imprimir with the chosen
''' client's Nif, or an empty string if none was chosen.
''' </summary>
Public Class JOpcoesPendentes
    Inherits MilaLia.Core.Web.FormBase


    Private CnnIdent As String = ""
    Public Event Imprimir(Nif As String)

    Private ClienteEscolhido As Global.Faturacao.ExternalServices.Domain.DadosCliente
    Public Sub PopulateForm()

        CnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString


        BtImprimir.Image = MyResources.GetIcon(MyResourcesIcons.printer)
        BtImprimir.Text = ""

    End Sub


    Private Sub BtImprimir_Click(sender As Object, e As EventArgs) Handles BtImprimir.Click

        Me.Close()
        Me.Dispose()

        ' Stays empty when no client was chosen or the choice was Nothing.
        Dim Nif As String = ""
        If ClienteEscolhido IsNot Nothing Then Nif = ClienteEscolhido.Nif

        RaiseEvent Imprimir(Nif)


    End Sub

    Private Sub btProcurar_Click(sender As Object, e As EventArgs) Handles btProcurar.Click
        Dim JConLista As New JListaClientes
        JConLista.PopulateForm(True)

        ' The handler is attached before the modal ShowDialog call, so a selection made inside the
        ' dialog reaches EscolheuCliente.
        AddHandler JConLista.Seleccionou, AddressOf EscolheuCliente
        JConLista.ShowDialog()

    End Sub

    Private Sub EscolheuCliente(ByVal Cliente As Global.Faturacao.ExternalServices.Domain.DadosCliente)

        ClienteEscolhido = Cliente

        ' A Nothing selection clears the stored client but leaves the previous name in the text
        ' box.
        If ClienteEscolhido IsNot Nothing Then txtCliente.Text = ClienteEscolhido.Nome

    End Sub

End Class
