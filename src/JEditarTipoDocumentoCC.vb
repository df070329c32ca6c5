' Lists and edits the current-account document types stored in the service-access record with id
' 1. PopulateForm loads that record, or a blank one if none exists, then fills the nature combo
' and the grid; dirty warnings are switched on only after filling. Clicking a grid row shows that
' entry read-only and remembers it in TipoDocSelecionado, while Adicionar clears the fields for a
' new entry. Saving sends the entry to the billing web service and then persists the record
' through AcessoAoServico; deleting only persists the record. Both reload the record, refill the
' grid and raise GravouDados, and those handlers are detached when the form closes.
Imports Gizmox.WebGUI.Forms

Partial Public Class JEditarTipoDocumentoCC
    Inherits MilaLia.Core.Web.FormBase
    Private CnnIdent As String = ""

    Public Event GravouDados()

    Private DadosAcesso As AcessoServico
    Private dirtyWarning As New WarningOnDirty()

    ''' <summary>
    ''' Nothing means the next save builds a new TipoDocNatureza; a grid click sets it and Adicionar
    ''' clears it.
    ''' </summary>
    Dim TipoDocSelecionado As ExternalServices.Domain.TipoDocNatureza

    Public Sub PopulateForm()
        ' Warnings stay off while the controls are filled, so loading the data does not count as a
        ' user edit.
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        CnnIdent = Web.ApplicationHelper.GetCnnStrIdent()
        CarregaDados()
        PreencheComboNatureza()
        Preenche()
        ' The delete column is shown only for the user type that TipoUtilizadorInovar reports.
        dgImgApagar.Visible = SessionHelper.TipoUtilizadorInovar()
        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private Sub CarregaDados()
        Dim AcessoServ = New API.V1.AcessoAoServico(CnnIdent)

        DadosAcesso = AcessoServ.Get(1)
        ' A blank record lets Preenche and Grava use DadosAcesso without null checks.
        If DadosAcesso Is Nothing Then DadosAcesso = New AcessoServico
    End Sub

    Private Sub Preenche()
        dgImgApagar.Image = MyResources.GetIcon(MyResourcesIcons.delete)
        Me.DGTiposDocumento.Rows.Clear()
        EnableControlsDadosTipoDoc(False)

        ' Each row's Tag keeps its domain object so the click handler can read it back with
        ' TryCast.
        For Each Tipo In DadosAcesso.TipoDocsCC
            Dim Index = Me.DGTiposDocumento.Rows.Add(Tipo.Documento, Tipo.Descricao)
            Dim r = Me.DGTiposDocumento.Rows(Index)
            r.Tag = Tipo
        Next

        ' After a refill, the current row, if any, is shown in the fields with editing disabled.
        Dim Row = Me.DGTiposDocumento.CurrentRow
        If Row IsNot Nothing Then
            Dim Cfg = TryCast(Row.Tag, ExternalServices.Domain.TipoDocNatureza)
            If Cfg IsNot Nothing Then
                MostraDadosTipoDoc(Cfg)
                EnableControlsDadosTipoDoc(False)
            End If
        End If
    End Sub

    Public Sub PreencheComboNatureza()

        Dim dt As New DataTable()
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        dt.Rows.Add("D", "Débito")
        dt.Rows.Add("C", "Crédito")
        dt.AcceptChanges()

        cmbNatureza.DataSource = dt
        cmbNatureza.DisplayMember = "Descricao"
        cmbNatureza.ValueMember = "ID"
        ' The combo starts empty, so BtGravar_Click refuses to save until a nature is picked.
        cmbNatureza.SelectedItem = Nothing
    End Sub

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        ' The checks run in order; the first empty field shows its warning and stops the save.
        If String.IsNullOrWhiteSpace(Me.txtDocumento.Text) Then
            MyMsg.W("Indique o tipo de documento")
            Exit Sub
        End If
        If String.IsNullOrWhiteSpace(Me.txtDescricao.Text) Then
            MyMsg.W("Indique o a descrição")
            Exit Sub
        End If
        If Me.cmbNatureza.SelectedItem Is Nothing Then
            MyMsg.W("Indique a natureza do tipo de documento")
            Exit Sub
        End If
        Grava()
    End Sub

    Private Sub Grava()
        Dim wsDocV3 As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV3(DadosAcesso)
        Dim TipoDoc As ExternalServices.Domain.TipoDocNatureza

        If TipoDocSelecionado Is Nothing Then
            TipoDoc = New ExternalServices.Domain.TipoDocNatureza
        Else
            TipoDoc = TipoDocSelecionado
        End If

        If TipoDoc Is Nothing Then Exit Sub

        ' A code already used by a sales-module document type (CodTipoDoc) is rejected as well as
        ' a duplicate current-account code.
        If DadosAcesso.TipoDocs.Exists(Function(x) x.CodTipoDoc = Me.txtDocumento.Text) Then
            MyMsg.W("Já existe este tipo de documento " + Me.txtDocumento.Text + " no módulo de vendas")
            Exit Sub
        End If
        If DadosAcesso.TipoDocsCC.Exists(Function(x) x.Documento = Me.txtDocumento.Text) Then
            MyMsg.W("Já existe este tipo de documento " + Me.txtDocumento.Text)
            Exit Sub
        End If
        TipoDoc.Documento = Me.txtDocumento.Text
        TipoDoc.Descricao = Me.txtDescricao.Text
        ' SelectedValue is the ID column, so Natureza becomes "D" or "C".
        TipoDoc.Natureza = Me.cmbNatureza.SelectedValue
        Dim Res = wsDocV3.GravaTipoDocContaCorrente(TipoDoc)

        ' On failure, a 404 adds a not-yet-available note. For the TipoUtilizadorInovar user type
        ' the message also says the entry is saved locally, and execution continues; other users
        ' stop here and nothing is persisted.
        If Res.Success = False Then
            Dim Extra = ""
            If Res.StatusCode = Net.HttpStatusCode.NotFound Then
                Extra = ". Esta funcionalidade ainda não está disponivel."
            End If
            If SessionHelper.TipoUtilizadorInovar() Then
                Extra &= " O tipo de documento será gravado localmente."
            End If

            MyMsg.W(Res.Message + Extra)
            If SessionHelper.TipoUtilizadorInovar() = False Then Exit Sub
        End If

        ' The entry is added only when no entry with the same Documento is in the list yet.
        If Not DadosAcesso.TipoDocsCC.Exists(Function(x) x.Documento = TipoDoc.Documento) Then
            DadosAcesso.TipoDocsCC.Add(TipoDoc)
        End If
        Dim AcessoServ = New API.V1.AcessoAoServico(CnnIdent)
        AcessoServ.Save(Me.DadosAcesso)

        ' The record is reloaded from storage, so the grid shows what was actually persisted.
        CarregaDados()
        Preenche()
        RaiseEvent GravouDados()
    End Sub

    Private Sub JEditarTipoDocumentoCC_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.dirtyWarning.SetWarningControl(Me.BtGravar)
        Me.dirtyWarning.SetControlsToHandlerWhenDirty({Me})
    End Sub

    Private Sub DGTiposDocumento_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGTiposDocumento.CellContentClick
        ' Header clicks arrive with RowIndex -1.
        If e.RowIndex < 0 Then Exit Sub
        Dim Row = Me.DGTiposDocumento.Rows(e.RowIndex)
        Dim Info = TryCast(Row.Tag, ExternalServices.Domain.TipoDocNatureza)

        If Info IsNot Nothing Then
            MostraDadosTipoDoc(Info)
            EnableControlsDadosTipoDoc(False)
        End If

        If e.ColumnIndex = dgImgApagar.Index Then
            ' The lambda passed to MyMsg.YN calls ApagarTipoDoc for the clicked entry.
            MyMsg.YN("Deseja apagar tipo de documento " & Info.Documento & "?", Sub()
                                                                                    ApagarTipoDoc(Info)
                                                                                End Sub)
        End If

        Me.TipoDocSelecionado = Info
    End Sub

    Public Sub ApagarTipoDoc(Tipo As ExternalServices.Domain.TipoDocNatureza)
        ' The entry is removed from the in-memory list and the whole record is then saved.
        DadosAcesso.TipoDocsCC.Remove(Tipo)

        Dim AcessoServ = New API.V1.AcessoAoServico(Web.ApplicationHelper.GetCnnStrIdent)
        AcessoServ.Save(Me.DadosAcesso)

        CarregaDados()
        Preenche()
        RaiseEvent GravouDados()
    End Sub

    Private Sub btAdicionar_Click(sender As Object, e As EventArgs) Handles btAdicionar.Click
        Me.txtDescricao.Text = ""
        Me.txtDocumento.Text = ""
        Me.txtDocumento.Focus()
        Me.cmbNatureza.SelectedItem = Nothing
        EnableControlsDadosTipoDoc(True)
        ' Clearing the selection makes Grava create a new object.
        TipoDocSelecionado = Nothing
    End Sub

    Private Sub EnableControlsDadosTipoDoc(Enable As Boolean)
        Me.txtDocumento.Enabled = Enable
        Me.txtDescricao.Enabled = Enable
        Me.cmbNatureza.Enabled = Enable
        Me.BtGravar.Enabled = Enable
    End Sub

    Private Sub MostraDadosTipoDoc(Info As ExternalServices.Domain.TipoDocNatureza)
        If Info IsNot Nothing Then
            Me.txtDocumento.Text = Info.Documento
            Me.txtDescricao.Text = Info.Descricao
            Me.cmbNatureza.SelectedValue = Info.Natureza
            ' An existing entry is shown with saving disabled; the empty case re-enables the
            ' button.
            Me.BtGravar.Enabled = False
        Else
            Me.txtDocumento.Text = ""
            Me.txtDescricao.Text = ""
            Me.cmbNatureza.SelectedItem = Nothing
            Me.BtGravar.Enabled = True
        End If
    End Sub

    Private Sub DisposeHandlers()
        ' GravouDadosEvent is the event's backing delegate; each subscriber is removed so
        ' listeners no longer hold this form after it closes.
        If GravouDadosEvent IsNot Nothing Then
            For Each d As [Delegate] In GravouDadosEvent.GetInvocationList()
                RemoveHandler GravouDados, DirectCast(d, GravouDadosEventHandler)
            Next
        End If
    End Sub

    Private Sub JEditarTipoDocumentoCC_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        DisposeHandlers()
    End Sub

End Class
