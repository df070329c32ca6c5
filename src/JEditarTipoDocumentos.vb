' Edits one document-type configuration record and saves it back through the billing service.
' PopulateForm must run first: it creates the service access object that two of the combos are
' filled from, then copies the record into the controls and decides whether it is a new record.
' The save click checks the required fields and, for new records, rejects a code already in the
' access object's list. Grava then copies the controls back into the record, adds it to that list
' if needed, saves the whole access object, closes the form and raises GravouDados.
Imports MilaLia.Core.Web
Imports MilaLia.Core.Web.My.Resources
Imports Gizmox.WebGUI.Forms
Imports Faturacao.API.V1
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain

Public Class JEditarTipoDocumentos
    Inherits FormBase
    Public Event GravouDados(ByVal dados As ConfigTipoDoc)

    ''' <summary>
    ''' Shadows the base member of the same name and is set in PopulateForm from the application's
    ''' connection identifier.
    ''' </summary>
    Private Shadows CnnIdent As String = ""
    Private _dados As ConfigTipoDoc
    Private _dadosAcesso As AcessoServico
    Private dirtyWarning As New WarningOnDirty
    Private _apiAcesso As AcessoAoServico
    ''' <summary>
    ''' Decides both whether the code box can be edited and whether the save click checks for a
    ''' duplicate code.
    ''' </summary>
    Private _registoNovo As Boolean = True

    Public Overloads Sub PopulateForm(ByVal acesso As AcessoServico, ByVal dados As ConfigTipoDoc)
        ' Warnings are switched off while the controls are filled by code, so loading a record
        ' does not count as a user edit; they are switched back on at the end.
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        CnnIdent = ApplicationHelper.GetCnnStrIdent
        ' This must come before the combo fills, because PreencheComboTipos and
        ' PreencheComboModulo call it.
        _apiAcesso = New AcessoAoServico(CnnIdent)
        _dadosAcesso = acesso

        ' The combos are bound before the record's values are assigned, so each SelectedValue can
        ' match a row.
        PreencheComboNatureza()
        PreencheComboTipos()
        PreencheComboModulo()

        '================================================
        ' Preenche dados do Tipo de Documento
        _dados = dados
        txtCodigo.Text = _dados.CodTipoDoc
        txtDescricao.Text = _dados.Descr
        cmbTipo.SelectedValue = _dados.TipoIdent
        cmbModulo.SelectedValue = _dados.Modulo
        '================================================

        txtCodigo.Enabled = False
        chkAtivo.Checked = _dados.Ativo
        cmbNatureza.SelectedValue = _dados.Natureza

        'Registo Novo
        _registoNovo = (_dados.TipoIdent = TipoDoc.Nenhum OrElse String.IsNullOrEmpty(_dados.CodTipoDoc))
        If _registoNovo Then txtCodigo.Enabled = True
        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Public Sub PreencheComboTipos()
        Dim dadostipos As New DataTable
        ' The ID column holds the enum itself, so SelectedValue comes back as a TipoDoc and can be
        ' cast in Grava.
        dadostipos.Columns.Add("ID", GetType(TipoDoc))
        dadostipos.Columns.Add("Descricao", GetType(String))
        dadostipos.AcceptChanges()

        Dim tipos As Dictionary(Of TipoDoc, String) = _apiAcesso.GetTiposDocsFaturacao()
        For Each key As TipoDoc In tipos.Keys
            dadostipos.Rows.Add(New Object() {key, tipos.Item(key)})
        Next
        dadostipos.AcceptChanges()

        cmbTipo.DataSource = dadostipos
        cmbTipo.DisplayMember = "Descricao"
        cmbTipo.ValueMember = "ID"
    End Sub

    Public Sub PreencheComboModulo()
        Dim dadosmodulo As New DataTable
        dadosmodulo.Columns.Add("ID", GetType(ModuloFaturacao))
        dadosmodulo.Columns.Add("Descricao", GetType(String))
        dadosmodulo.AcceptChanges()

        Dim modulos As Dictionary(Of ModuloFaturacao, String) = _apiAcesso.GetModulosFaturacao()
        For Each key As ModuloFaturacao In modulos.Keys
            dadosmodulo.Rows.Add(New Object() {key, modulos.Item(key)})
        Next
        dadosmodulo.AcceptChanges()

        cmbModulo.DataSource = dadosmodulo
        cmbModulo.DisplayMember = "Descricao"
        cmbModulo.ValueMember = "ID"
    End Sub

    Public Sub PreencheComboNatureza()
        Dim dadosnatureza As New DataTable
        dadosnatureza.Columns.Add("ID", GetType(String))
        dadosnatureza.Columns.Add("Descricao", GetType(String))
        dadosnatureza.AcceptChanges()

        ' Natureza is stored as the single letter "D" or "C".
        dadosnatureza.Rows.Add(New Object() {"D", "Débito"})
        dadosnatureza.Rows.Add(New Object() {"C", "Crédito"})
        dadosnatureza.AcceptChanges()

        cmbNatureza.DataSource = dadosnatureza
        cmbNatureza.DisplayMember = "Descricao"
        cmbNatureza.ValueMember = "ID"
    End Sub

    Private Sub BtGravar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btGravar.Click
        ' The checks run in order, and the first one that fails shows its warning and stops the
        ' save.
        If txtCodigo.Text = "" Then MyMsg.w("Indique o código") : Exit Sub
        If txtDescricao.Text = "" Then MyMsg.w("Indique a descrição") : Exit Sub
        If cmbTipo.SelectedItem Is Nothing Then MyMsg.w("Indique o tipo") : Exit Sub
        If cmbModulo.SelectedItem Is Nothing Then MyMsg.w("Indique o módulo") : Exit Sub
        If cmbNatureza.SelectedItem Is Nothing Then MyMsg.w("Indique a natureza") : Exit Sub

        If _registoNovo = True Then
            Dim Existe As Boolean
            Existe = _dadosAcesso.TipoDocs.Exists(Function(x) x.CodTipoDoc = Me.txtCodigo.Text)

            If Existe Then
                MyMsg.w("Já existe um tipo de documento com este código " & txtCodigo.Text)
                Exit Sub
            End If
        End If

        Grava()
    End Sub

    Private Sub Grava()
        _dados.CodTipoDoc = txtCodigo.Text
        _dados.Descr = txtDescricao.Text
        _dados.Modulo = CType(cmbModulo.SelectedValue, ModuloFaturacao)
        _dados.TipoIdent = CType(cmbTipo.SelectedValue, TipoDoc)
        _dados.Ativo = chkAtivo.Checked
        _dados.Natureza = CType(cmbNatureza.SelectedValue, String)

        ' When Tipo is empty, it takes the code as its value.
        If String.IsNullOrEmpty(_dados.Tipo) Then _dados.Tipo = Me.txtCodigo.Text

        ' The record is added only when no entry in the list has this code, so saving an existing
        ' code does not add a second entry.
        If _dadosAcesso.TipoDocs.Exists(Function(x) x.CodTipoDoc = Me.txtCodigo.Text) = False Then
            _dadosAcesso.TipoDocs.Add(_dados)
        End If

        ' The whole access object is saved, including every document type in its list.
        _apiAcesso.Save(_dadosAcesso)

        MyMsg.w("Dados gravados com sucesso")
        Me.Close()
        Me.Dispose()
        ' The event is raised after Close and Dispose, so handlers get the record while the form
        ' is already disposed.
        RaiseEvent GravouDados(_dados)
    End Sub

    Private Sub JEditarTipoDocumentos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(btGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty({Me})
    End Sub
End Class
