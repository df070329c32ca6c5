' Shows a client's entity code, name, tax number, address, postal code, locality and phone as
' text, and lets the user either use that client or create a new one. PopulateForm must run first:
' it loads the access settings, keeps the client and fills the text box. Either choice sets
' UtilizouOpcao, closes and disposes the form, and then raises EscolheuOpcao.
Imports Faturacao.ExternalServices.Domain
Imports System.Text

Public Class JDadosConfirmacaoCliente
    Inherits MilaLia.Core.Web.FormBase

#Region "Declarações"

    Private CnnIdent As String = "" 'ClogCnn
    Private DadosAcesso As AcessoServico
    Dim dirtyWarning As New WarningOnDirty
    Public Event EscolheuOpcao(ByVal DadosCli As Faturacao.ExternalServices.Domain.DadosCliente)

    Private ServClientes As New Faturacao.Web.Services.ClientesService

    Private _DadosCli As DadosCliente
    Public UtilizouOpcao As Boolean = False 'podem clicar mas depois sair, tenho que verificar antes de guardar se fizeram alguma opção

#End Region

#Region "Preenche Form"
    Public Sub PopulateForm(ByVal DadosCli As DadosCliente)

        ' Dirty warnings stay off while the form is filled in code, so the filling is not taken as
        ' a user edit. They are turned back on once PreencheDados finishes.
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)
        CnnIdent = ApplicationHelper.GetCnnStrIdent

        'Configurações que estão na tabela acesso ao serviço
        DadosAcesso = New API.V1.AcessoAoServico(CnnIdent).Get(1)
        ' Get(1) can return Nothing, so an empty AcessoServico takes its place and DadosAcesso is
        ' never left null.
        If DadosAcesso Is Nothing Then
            DadosAcesso = New AcessoServico
        End If

        _DadosCli = DadosCli


        PreencheDados()

        dirtyWarning.SetWarningsToEnableTo(True)



    End Sub

    Private Sub PreencheDados()

        ' Needs _DadosCli set by PopulateForm. A blank line follows every field except the last
        ' one, the phone.
        Dim DadosMsg As New StringBuilder

        DadosMsg.AppendLine("Entidade: " & _DadosCli.CodEntidade)
        DadosMsg.AppendLine()
        DadosMsg.AppendLine("Nome: " & _DadosCli.Nome)
        DadosMsg.AppendLine()
        DadosMsg.AppendLine("NIF: " & _DadosCli.NIFFaturacao)
        DadosMsg.AppendLine()
        DadosMsg.AppendLine("Morada: " & _DadosCli.Morada)
        DadosMsg.AppendLine()
        DadosMsg.AppendLine("Cod. Postal: " & _DadosCli.CodPostal)
        DadosMsg.AppendLine()
        DadosMsg.AppendLine("Localidade: " & _DadosCli.Localidade)
        DadosMsg.AppendLine()
        DadosMsg.AppendLine("Telefone: " & _DadosCli.Telefone)

        TxtDadosCliente.Text = DadosMsg.ToString

    End Sub

#End Region

    Private Sub JDadosConfirmacaoCliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btCriarNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCriarNovo.Click
        ' CriarNovo is passed as the action of the yes/no prompt, not called directly here.
        MyMsg.YN("Ao criar um novo cliente, terá que definir um novo nº de entidade. Pretende continuar?", New Action(AddressOf CriarNovo))


    End Sub

    Private Sub BtUsarDadoscliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUsarDadoscliente.Click

        UtilizouOpcao = True
        Me.Close()
        Me.Dispose()

        ' The event is raised after Close and Dispose, using the client still held in _DadosCli.
        RaiseEvent EscolheuOpcao(_DadosCli)

    End Sub

    Private Sub CriarNovo()
        UtilizouOpcao = True
        Me.Close()
        Me.Dispose()

        ' Nothing tells handlers to create a new client instead of using the one shown.
        RaiseEvent EscolheuOpcao(Nothing)
    End Sub
End Class
