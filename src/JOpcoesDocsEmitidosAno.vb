' Collects a year and an optional client, then passes both to whoever handles the Imprimir event.
' PopulateForm runs first: it defaults the year to the current one and, when a student name is
' given, fixes the client and locks the search controls. Otherwise btProcurar opens a client list
' whose Seleccionou event feeds EscolheuCliente, which stores the client read later by the print
' handler.
Imports System
Imports System.Configuration
Imports Gizmox.WebGUI.Forms
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain

Public Class JOpcoesDocsEmitidosAno
    Inherits MilaLia.Core.Web.FormBase

    Dim CnnIdent As String = ""

    Public Event Imprimir(Ano As Integer, Nif As String)

    Dim ClienteEscolhido As DadosCliente

    Public Sub PopulateForm(Optional _nomeAluno As String = "", Optional _NifAluno As String = "")

        CnnIdent = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString

        txtAno.Validator = Utils.PositiveIntegerComVazios

        BtImprimir.Image = MyResources.GetIcon(MyResourcesIcons.printer)
        BtImprimir.Text = ""

        txtAno.Text = DateTime.Today.Year.ToString

        'se nome do cliente preenchido
        If Not String.IsNullOrWhiteSpace(_nomeAluno) Then
            ' The client is built only from the passed name and Nif, flagged as a student.
            Dim aluno = New DadosCliente() With {.Nif = _NifAluno, .Nome = _nomeAluno, .Aluno = True}
            EscolheuCliente(aluno)
            txtCliente.Enabled = False
            btProcurar.Enabled = False
        End If

    End Sub

    Private Sub BtImprimir_Click(sender As Object, e As EventArgs) Handles BtImprimir.Click

        Dim Ano As Integer = DateTime.Today.Year
        ' Non-numeric text, including empty, keeps the current year; "2023" gives 2023.
        If IsNumeric(txtAno.Text) Then Ano = CInt(txtAno.Text)

        Dim Nif As String = ""
        ' With no client chosen the event receives an empty Nif.
        If ClienteEscolhido IsNot Nothing Then Nif = ClienteEscolhido.Nif

        ' The form is closed and disposed before raising, so handlers get only the captured
        ' values.
        Me.Close()
        Me.Dispose()

        RaiseEvent Imprimir(Ano, Nif)

    End Sub

    Private Sub btProcurar_Click(sender As Object, e As EventArgs) Handles btProcurar.Click

        Dim Lista As New JListaClientes
        Lista.PopulateForm(True)
        AddHandler Lista.Seleccionou, AddressOf EscolheuCliente
        Lista.ShowDialog()

    End Sub

    Private Sub EscolheuCliente(Cliente As DadosCliente)
        ' A null selection keeps the previous client and text.
        If Cliente Is Nothing Then Return
        ClienteEscolhido = Cliente
        If ClienteEscolhido Is Nothing = False Then
            txtCliente.Text = ClienteEscolhido.Nome
        End If
    End Sub

End Class
