' Lets the user link each payment mode from the invoicing web service to a bank account, and saves
' those links into the general configuration. PopulateForm must run first. It loads the access
' data and the configuration, then the payment modes and the accounts, and only then fills the
' grid, because the grid looks up both lists. Each grid row keeps its payment mode in Tag, and the
' save handler reads it back from there. Dirty warnings are switched off while the form fills, so
' loading does not count as an edit.
Imports Faturacao.ExternalServices.Domain
Imports MilaLia.Core.Web

Public Class JConfigurarMovBanc

    Private _dadosAcesso As AcessoServico
    Private dirtyWarning As New WarningOnDirty

    Public Event Gravou()

    Dim _listaModosPagamento As New List(Of ModosPagamento)

    Dim _confServ As Faturacao.Services.ConfiguracoesGeraisService
    Dim _confGeral As ExternalServices.Domain.ConfiguracoesGerais
    Dim _lstBancos As New List(Of ContasBancarias)

    Private IDUtilizador As String
    Private Utilizador As String

    Public Sub PopulateForm()
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)
        Dim ap As New Faturacao.API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        ' _dadosAcesso must be set here, because both web-service calls and every GetId lookup
        ' below use it.
        _dadosAcesso = ap.Get(1)

        _confServ = New Faturacao.Services.ConfiguracoesGeraisService(ApplicationHelper.GetCnnStrIdent)
        _confGeral = _confServ.GetConfiguracoesGerais

        CarregaModosPagamento()
        PreencheComboContaBancaria()
        PreencheGrid()

        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private Sub CarregaModosPagamento()
        Dim WsDocs As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(_dadosAcesso)
        Dim erro As String = ""
        _listaModosPagamento = WsDocs.GetModosPagamento(erro, True)
        ' Saving rebuilds every mapping from the grid, so it stays off when the list was not read.
        If erro <> "" Then MyMsg.W(erro) : BtGravar.Enabled = False
    End Sub

    Private Sub PreencheComboContaBancaria()
        Dim ContaWS As New DataTable
        ContaWS.Columns.Add("ID", GetType(String))
        ContaWS.Columns.Add("Descricao", GetType(String))

        ContaWS.AcceptChanges()

        Dim WsDocs As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(_dadosAcesso)
        Dim erro As String = ""
        _lstBancos = WsDocs.GetContasBancarias(erro)
        ' Without the accounts every saved one would show empty and the next save would drop it.
        If erro <> "" Then MyMsg.W(erro) : BtGravar.Enabled = False

        ' This blank first entry lets a row have no account. The save handler then stores nothing
        ' for that mode.
        ContaWS.Rows.Add("", "")
        For Each d2 As ExternalServices.Domain.ContasBancarias In _lstBancos
            ' The ID comes from GetId. It is the same key that PreencheGrid compares and that
            ' MovsBanc stores.
            ContaWS.Rows.Add(d2.GetId(_dadosAcesso), d2.Conta & " - " & d2.Descr)
        Next
        ContaWS.AcceptChanges()

        dgCmbBanco.DataSource = ContaWS
        dgCmbBanco.DisplayMember = "Descricao"
        dgCmbBanco.ValueMember = "ID"
        dgCmbBanco.DropDownWidth = 260
    End Sub

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        ' Because the list is rebuilt from scratch, clearing a row's account removes its saved
        ' link.
        _confGeral.MovsBanc.Clear()
        For Each L As DataGridViewRow In DGDados.Rows
            Dim M As ModosPagamento = L.Tag
            ' The cell holds the combo's ID string, which is empty or Nothing for the blank entry.
            Dim ct As String = L.Cells(dgCmbBanco.Index).Value

            If String.IsNullOrEmpty(ct) Then
                'não grava, é para usar a conta genérica
            Else
                _confGeral.MovsBanc.Add(New MovimentoBancConta(M.CodMov, ct))
            End If
        Next

        _confServ.SaveConfiguracoesGerais(_confGeral)
        MyMsg.W("Gravado com sucesso")
    End Sub

    Private Sub JConfigurarMovBanc_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Grid edits mark the form dirty, and BtGravar shows the warning.
        dirtyWarning.SetWarningControl(BtGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty(DGDados)
    End Sub

    Private Sub PreencheGrid()

        ' Clearing first keeps a repeated PopulateForm call from duplicating rows.
        DGDados.Rows.Clear()

        For Each L As ModosPagamento In _listaModosPagamento

            Dim Mov As ExternalServices.Domain.MovimentoBancConta = _confGeral.MovsBanc.Find(Function(x) x.CodMov = L.CodMov)
            Dim cc As String = ""
            If Mov IsNot Nothing Then
                ' A stored account that the service no longer returns is shown blank, so the next
                ' save drops that link.
                If _lstBancos.Exists(Function(x) x.GetId(_dadosAcesso) = Mov.ContaBanc) Then
                    cc = Mov.ContaBanc
                End If

            End If

            Dim ind As Integer = DGDados.Rows.Add(L.CodMov, L.Desc, cc)
            DGDados.Rows(ind).Tag = L
        Next

    End Sub
End Class
