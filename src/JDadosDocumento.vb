' Shows and edits the sales document linked to an agenda line. PopulateForm must be called first:
' it looks up the document by the line's IDdoc, or builds a blank one tied to the line's AgendaID,
' and copies its fields into the controls. The save button validates the fields and writes them
' back into the same document and agenda line objects. It then saves through
' DocumentosVendaService, closes the form and raises GravouDados with the updated line.
Imports Gizmox.WebGUI.Forms

Imports System.Configuration
Imports Faturacao.DBASE.Services
Imports Faturacao.DBASE.Models
Imports Faturacao.DBASE.Models.Documentos
Imports Faturacao.DBASE.Services.Documentos

Imports Faturacao.API.V1
Imports Faturacao.DBASE.Services.Agendas

Public Class JDadosDocumento
    Inherits MilaLia.Core.Web.FormBase
    Private CnnIdent As String = ""

    Public Event GravouDados(ByVal Linha As DBASE.Models.Agenda.LinhaAgenda)
    Public Novo As Boolean = False

    Private ApiPlanos As PlanosDePagamento
    Private ApiAgenda As AgendaService
    Private dirtyWarning As New WarningOnDirty
    ''' <summary>
    ''' Agenda line received in PopulateForm; the save updates its IDdoc and DescricaoDocumento and
    ''' passes it to GravouDados.
    ''' </summary>
    Private _LinhaAg As DBASE.Models.Agenda.LinhaAgenda
    Private _Documento As New DBASE.Models.Documentos.DocumentoDeVenda

    Public Sub PopulateForm(ByVal LinhaAg As DBASE.Models.Agenda.LinhaAgenda)
        ' Warnings stay off while the controls are filled, so loading data does not count as an
        ' edit; they are switched back on at the end.
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        CnnIdent = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        ApiAgenda = New AgendaService
        _LinhaAg = LinhaAg

        '' validators
        txtValor.Validator = Utils.PositiveNegativeDecimal()
        txtNumero.Validator = Utils.PositiveIntegerComVazios()
        txtIdAgenda.Validator = Utils.PositiveIntegerComVazios()

        Dim e As New DocumentosVendaService
        '' busca o documento pelo IDexternal (IDdoc) e desta foma
        '' confirma-se se já existe documento grav. com este Id
        _Documento = e.GetDocumento(LinhaAg.IDdoc)

        ' No saved document for this IDdoc, so a new one is built with Id 0, empty texts, zero
        ' amounts and Date.MinValue dates, linked to the line's AgendaID.
        If (_Documento Is Nothing) Then
            _Documento = New DocumentoDeVenda(0, LinhaAg.IDdoc, "", "", "", "", "", "", 0, Date.MinValue, Date.MinValue, 0, False, "", "", "", "", Date.MinValue, Date.MinValue, LinhaAg.AgendaID, "", "", False)
        End If

        txtIDDoc.Text = _Documento.ExternalIDdoc
        txtCodEnt.Text = _Documento.CodEntidade
        txtNIF.Text = _Documento.NIFEntidade
        txtValor.Text = _Documento.ValorTotal.ToString
        txtTipoDoc.Text = _Documento.TipoDoc
        txtSerie.Text = _Documento.Serie
        txtNumero.Text = _Documento.Numero.ToString
        ' With a new document this shows Date.MinValue, i.e. "01-01-0001"; the recording and
        ' update dates below use the default ToString format instead.
        txtDataDoc.Text = _Documento.DataDocumento.Value.ToString("dd-MM-yyyy")
        txtDataGravacao.Text = _Documento.CreatedOnExternal.ToString
        txtDataVenc.Text = _Documento.DataVencimento.Value.ToString("dd-MM-yyyy")
        txtNomeCli.Text = _Documento.NomeEntidade
        txtModoPag.Text = _Documento.ModoPag
        chkAnulado.Checked = _Documento.Anulado
        txtIdAgenda.Text = _Documento.IdAgenda.ToString
        txtTipoDocExterno.Text = _Documento.TipoDocExternal
        txtDataAtualizacao.Text = _Documento.ModifiedOnExternal.ToString

        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    ''' <summary>
    ''' Checks run in order and only the first failing field is reported, so the user fixes one
    ''' problem per save attempt.
    ''' </summary>
    Private Function DadosValidos() As Boolean
        If String.IsNullOrWhiteSpace(txtIDDoc.Text) Then
            MyMsg.W("Indique o Id do documento")
            Return False
        End If

        If Not (IsNumeric(txtValor.Text)) Then
            MyMsg.W("O valor não é válido")
            Return False
        End If

        ' The validators on txtNumero and txtIdAgenda accept empty text, but IsNumeric("") is
        ' False, so an empty value is still rejected here.
        If Not (IsNumeric(txtNumero.Text)) Then
            MyMsg.W("O número de documento não é válido")
            Return False
        End If

        If Not (IsNumeric(txtIdAgenda.Text)) Then
            MyMsg.W("O IdAgenda não é válido")
            Return False
        End If

        ' IsDate follows the current culture, so "31-12-2024" passes only where day-month order is
        ' accepted.
        If Not (IsDate(txtDataDoc.Text)) Then
            MyMsg.W("A data de documento não é válida")
            Return False
        End If

        If Not (IsDate(txtDataGravacao.Text)) Then
            MyMsg.W("A data de gravação não é válida")
            Return False
        End If

        If Not (IsDate(txtDataAtualizacao.Text)) Then
            MyMsg.W("A data de atualização não é válida")
            Return False
        End If

        If Not (IsDate(txtDataVenc.Text)) Then
            MyMsg.W("A data de vencimento não é válida")
            Return False
        End If

        Return True
    End Function

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        If Not DadosValidos() Then Return

        '' agenda
        _LinhaAg.IDdoc = txtIDDoc.Text
        ''documento
        _Documento.ExternalIDdoc = txtIDDoc.Text
        _Documento.CodEntidade = txtCodEnt.Text
        _Documento.NIFEntidade = txtNIF.Text
        ' Text goes into numeric and date properties by implicit conversion, which relies on
        ' DadosValidos having passed.
        _Documento.ValorTotal = txtValor.Text
        _Documento.TipoDocExternal = txtTipoDocExterno.Text
        _Documento.Serie = txtSerie.Text
        _Documento.Numero = txtNumero.Text
        _Documento.DataDocumento = txtDataDoc.Text
        _Documento.CreatedOnExternal = txtDataGravacao.Text
        _Documento.DataVencimento = txtDataVenc.Text
        _Documento.NomeEntidade = txtNomeCli.Text
        _Documento.ModoPag = txtModoPag.Text
        _Documento.Anulado = chkAnulado.Checked
        _Documento.TipoDoc = txtTipoDoc.Text
        _Documento.IdAgenda = txtIdAgenda.Text
        _Documento.ModifiedOnExternal = txtDataAtualizacao.Text
        ' The description is built only after every field has been copied, so it reflects the
        ' edited values.
        _LinhaAg.DescricaoDocumento = _Documento.GetDescricaoDoc()

        Dim f As New DocumentosVendaService
        f.SaveDocumento(_Documento, Utils.DaNomeUtilizador())

        ' The form is closed and disposed before GravouDados is raised, so handlers receive only
        ' the agenda line and should not touch this form.
        Me.Close()
        Dispose()
        RaiseEvent GravouDados(_LinhaAg)
    End Sub

    Private Sub JDadosDocumento_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The save button is the control the dirty warning highlights when any control on the form
        ' changes.
        dirtyWarning.SetWarningControl(BtGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty(Me)
    End Sub
End Class
