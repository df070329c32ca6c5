' Lets the user pick one active discount-rate type for an agenda from a combo box. PopulateForm
' must run first: it loads the discount types from the service, keeps the active ones, and binds
' them behind a blank entry. While the combo is filled, the dirty-warning helper is switched off
' so binding isn't counted as a user edit. On load, the helper is attached to the save button and
' all form controls.
Imports Faturacao.DBASE.Models
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Services
Imports Faturacao.DBASE.Models.Faturas
Imports Faturacao.DBASE.Models.Alunos
Imports System
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Web

Public Class JValorDescontoAluno
    Inherits FormBase

#Region "Campos Privados"

    Dim dirtyWarning As New WarningOnDirty

    '//Evento a devolver resposta
    Public Event GravouDados()

#End Region

    Private _lstDados As New List(Of TipoTaxaDesconto)
    Private _serv As New ProdutosGeralService
    Private _agenda As Agenda

    ''' <summary>
    ''' Popula o form com os dados.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PopulateForm(ByVal agenda As Agenda)

        dirtyWarning.SetOriginalWarningControlTemplate()
        ' Warnings stay off until the combo is bound, then are turned back on.
        dirtyWarning.SetWarningsToEnableTo(False)

        _agenda = agenda
        'Preenche Combo com tipos de taxas de desconto ativos
        _lstDados = _serv.GetAllTiposTaxasDescontos()
        _lstDados = _lstDados.FindAll(Function(x) x.Ativo)

        PreencheCombo()

        dirtyWarning.SetWarningsToEnableTo(True)

    End Sub

    Private Sub BtGravar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtGravar.Click
        Dim retorno As Integer = CInt(cmbDesconto.SelectedValue)
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub PreencheCombo()
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()
        ' Row with ID 0 and empty text gives a blank choice ahead of the real types.
        dt.Rows.Add(0, "")
        For Each d As TipoTaxaDesconto In _lstDados
            dt.Rows.Add(d.ID, d.GetDescricao)
        Next
        dt.AcceptChanges()
        Me.cmbDesconto.DataSource = dt
        Me.cmbDesconto.DisplayMember = "Descricao"
        Me.cmbDesconto.ValueMember = "ID"
        ' Clears the selection so no type starts out chosen.
        cmbDesconto.SelectedItem = Nothing
    End Sub

    Private Sub JValorDescontoAluno_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(BtGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty(Me)
    End Sub
End Class
