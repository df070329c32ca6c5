' Lets the user pick a date period, one user and a set of payment modes, then hands these choices
' to a listener and closes. PopulateForm must run first: it reads the connection string into
' CnnIdent, which the payment-mode load needs. It also fills the user combo and the payment-mode
' list. The user combo is rebuilt whenever either date changes, so it only offers users with
' logged issuing actions in the current range. The print button gathers the checked mode
' descriptions, raises Imprimir and disposes the form.
Imports System.Collections.Generic
Imports Faturacao.API.V1
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Logs
Imports Faturacao.Logs.Models

Imports System.Configuration

Imports MilaLia.Core.Web
Imports System.Data

Public Class JOpcoesDataPeriodo
    Inherits FormBase

    ''' <summary>
    ''' Stays empty until PopulateForm assigns it, so PreencheModosPagamento must not run before
    ''' that.
    ''' </summary>
    Private CnnIdent As String = ""

    Public Event Imprimir(ByVal DataInicial As DateTime, ByVal DataFinal As DateTime, ByVal userID As String, ByVal tiposPagamento As List(Of String), ByVal ImprimirComNumProcesso As Boolean, ByVal MostraNumDocumentos As Boolean)
    Private ClienteEscolhido As DadosCliente

    Public Sub PopulateForm()
        CnnIdent = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        PreencheComboUtilizadores()

        Me.BtImprimir.Image = MyResources.GetIcon(MyResourcesIcons.printer)
        Me.BtImprimir.Text = ""
        ' This may fire dpInicial_ValueChanged and rebuild the user combo again for the new range.
        Me.dpInicial.Value = New Date(Date.Today.Year, 1, 1)
        PreencheModosPagamento()


    End Sub

    Private Sub PreencheModosPagamento()

        Dim acS As New AcessoAoServico(CnnIdent)
        Dim artS As New ArtigosServicos(CnnIdent)

        ' Service access settings are read from record 1.
        Dim s As AcessoServico = acS.Get(1)

        Dim asss As New WsFaturacaoDocumentosV2(s)

        Dim mensagem As String = ""
        Dim listaModos As List(Of ModosPagamento) = asss.GetModosPagamento(mensagem, True)

        chkLstModosPagamento.Items.Clear()
        ' Every mode starts checked, so printing without touching the list includes all of them.
        For Each o As ModosPagamento In listaModos
            Dim ind As Integer = chkLstModosPagamento.Items.Add(o.Desc)
            chkLstModosPagamento.SetItemChecked(ind, True)
        Next
    End Sub

    Private Sub PreencheComboUtilizadores()
        '** preencher combo dos utilizadores
        Dim tbUtilizador As DataTable = New DataTable()
        tbUtilizador.Columns.Add("ID", GetType(System.String))
        tbUtilizador.Columns.Add("Valor", GetType(System.String))
        tbUtilizador.AcceptChanges()

        Dim dt As Dictionary(Of String, String)
        Dim logService As New LogsService

        ' Only users with log entries for these three issuing types within the chosen dates are
        ' returned.
        dt = logService.GetDicNomeUtilizador(ApplicationHelper.CnnUtilizadores, {New EmissaoFaturaRecibo().GetType().Name, New EmissaoRecibo().GetType().Name, New EmissaoPendente().GetType().Name}, dpInicial.Value, dpFinal.Value)

        tbUtilizador.Rows.Add("0", "Todos")
        For Each ke As KeyValuePair(Of String, String) In dt.OrderBy(Function(x) x.Value)
            tbUtilizador.Rows.Add(ke.Key, ke.Value)
        Next

        tbUtilizador.AcceptChanges()

        'preencher a combo
        cmbUtilizador.DataSource = tbUtilizador
        cmbUtilizador.DisplayMember = "Valor"
        cmbUtilizador.ValueMember = "ID"

        cmbUtilizador.SelectedValue = "0"
    End Sub

    Private Sub BtImprimir_Click(sender As Object, e As EventArgs) Handles BtImprimir.Click
        Dim mp As New List(Of String)

        Dim i As Integer
        For i = 0 To chkLstModosPagamento.Items.Count - 1
            If chkLstModosPagamento.GetItemChecked(i) Then
                mp.Add(CStr(chkLstModosPagamento.Items.Item(i)))
            End If
        Next

        RaiseEvent Imprimir(Me.dpInicial.Value.Date, Me.dpFinal.Value.Date, Me.cmbUtilizador.SelectedValue.ToString(), mp, Me.ChkMostrarNumProcesso.Checked, Me.chkMostraDocumentos.Checked)

        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub dpFinal_ValueChanged(sender As Object, e As EventArgs) Handles dpFinal.ValueChanged
        PreencheComboUtilizadores()
    End Sub

    Private Sub dpInicial_ValueChanged(sender As Object, e As EventArgs) Handles dpInicial.ValueChanged
        PreencheComboUtilizadores()
    End Sub

    Private Sub CheckBox7_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub chkMarcar_CheckedChanged(sender As Object, e As EventArgs) Handles chkMarcar.CheckedChanged
        ' Only a click by the user toggles all items, so changes made from code do nothing here.
        If Not chkMarcar.Focused Then
            Exit Sub
        End If

        Dim i As Integer
        For i = 0 To chkLstModosPagamento.Items.Count - 1
            chkLstModosPagamento.SetItemChecked(i, chkMarcar.Checked)
        Next
    End Sub
End Class
