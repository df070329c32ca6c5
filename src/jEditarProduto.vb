' Edits one product in a WebGUI form: PopulateForm must run first, because it builds the service
' objects from the identification connection string, fills the combo boxes and copies the
' product's fields into the controls. BtGravar_Click checks the input and fills a clone of the
' product from the controls. It sends the clone through WsFaturacaoProdutos and saves it locally
' only if that call accepts it, then closes the form and raises GravouDados. The family combo
' drives the subfamily combo. The dirty-change warning stays off while the form is filled, so
' loading data does not count as an edit.
Imports System.Configuration
Imports Faturacao.API.V1
Imports Faturacao.ExternalServices.WebServiceFaturacao
Imports MilaLia.Core.Web
Imports Faturacao.Services

Public Class JEditarProduto
    Inherits MilaLia.Core.Web.FormBase

    ''' <summary>
    ''' Raised after the form has closed. Erros is True only when saving threw, and Msg then holds
    ''' the fixed failure text.
    ''' </summary>
    Public Event GravouDados(Msg As String, Erros As Boolean)

    Private CnnIdent As String = ""
    Public Novo As Boolean = False
    Dim ApiArtigos As Faturacao.API.V1.ArtigosServicos
    ''' <summary>
    ''' The product being edited. It is replaced by the saved copy only after the web service
    ''' accepts the changes.
    ''' </summary>
    Dim Produto As Artigos
    ''' <summary>
    ''' PopulateForm never leaves this as Nothing, and it sets WsUrl to empty text when it is
    ''' missing.
    ''' </summary>
    Dim DadosAcesso As AcessoServico

    Dim dirtyWarning As New WarningOnDirty()

    Dim IvaService As New Faturacao.Services.IvaService
    Dim FamiliaService As FamiliasService
    ''' <summary>
    ''' VAT codes read in PopulateForm. PreencheMotivosIsencaoIVA builds the exemption-reason list
    ''' from them, so they must be loaded first.
    ''' </summary>
    Dim ListaCodigos As New List(Of ExternalServices.Domain.CodigosIVA)

    ''' <summary>
    ''' Creates ApiArtigos, FamiliaService and DadosAcesso, which BtGravar_Click uses, so it must be
    ''' called before the form is shown.
    ''' </summary>
    Public Sub PopulateForm(Produto As Artigos)

        CnnIdent = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString

        ApiArtigos = New Faturacao.API.V1.ArtigosServicos(CnnIdent)
        Dim ApiAcessoAoServico As New Faturacao.API.V1.AcessoAoServico(CnnIdent)
        FamiliaService = New FamiliasService(CnnIdent)

        ' Warnings stay off while the controls are filled from code and are switched back on at
        ' the end of this method.
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        TxtPreco.Validator = Utils.PositiveDecimal

        Me.Produto = Produto

        ListaCodigos = IvaService.GetListaTaxaIva(ApplicationHelper.GetCnnStrIdent)

        PreencheTaxasIVA()
        PreencheUnidades()
        PreencheMotivosIsencaoIVA()
        PreencheFamilias()

        TxtDescricao.Text = Produto.Descricao
        CmbMotivoISE.SelectedValue = Produto.MotivoIsencao

        TxtPreco.Text = Produto.Preco.ToString
        TxtReferencia.Text = Produto.Referencia

        CmbIVA.SelectedValue = Produto.Iva
        CmbUnidade.SelectedValue = Produto.Unidade

        ' The combo is already bound by PreencheFamilias. The family change handler ignores
        ' changes made from code, so subfamilies are loaded here directly, and only when the
        ' product has a family.
        cmbFamilia.SelectedValue = Produto.Familia

        If String.IsNullOrWhiteSpace(Produto.Familia) = False Then

            PreencheSubFamilias()

            cmbSubFamilia.SelectedValue = Produto.SubFamilia

        End If

        chkAnulado.Checked = Produto.Anulado

        ' Reads the access record with key 1. When none exists, an empty object is used so the
        ' service can still be built.
        DadosAcesso = ApiAcessoAoServico.Get(1)

        If DadosAcesso Is Nothing Then
            DadosAcesso = New AcessoServico
        End If

        If DadosAcesso.WsUrl Is Nothing Then
            DadosAcesso.WsUrl = ""
        End If

        ' The exemption-reason panel is shown only for a 0 VAT value. Any other value hides it.
        PnlMotivo.Visible = Produto.Iva = 0

        dirtyWarning.SetWarningsToEnableTo(True)

    End Sub

    Private Sub PreencheTaxasIVA()

        Dim dtIVAs As DataTable = IvaService.GetDTTaxasIva(ApplicationHelper.GetCnnStrIdent)

        CmbIVA.DataSource = dtIVAs
        CmbIVA.DisplayMember = "Descricao"
        CmbIVA.ValueMember = "ID"

    End Sub

    Private Sub PreencheUnidades()

        Dim dtUnidades As New DataTable()

        dtUnidades.Columns.Add("ID", GetType(System.String))
        dtUnidades.Columns.Add("Descricao", GetType(System.String))
        dtUnidades.AcceptChanges()

        dtUnidades.Rows.Add(New Object() {"UN", "UN"})

        dtUnidades.AcceptChanges()

        CmbUnidade.DataSource = dtUnidades
        CmbUnidade.DisplayMember = "Descricao"
        CmbUnidade.ValueMember = "ID"

    End Sub

    Private Sub PreencheMotivosIsencaoIVA()

        Dim dtMotivosIsencaoIVA As DataTable = IvaService.GetDTMotivosIsencaoIva(ListaCodigos)

        CmbMotivoISE.DataSource = dtMotivosIsencaoIVA
        CmbMotivoISE.DisplayMember = "Descricao"
        CmbMotivoISE.ValueMember = "ID"

    End Sub
    Private Sub PreencheFamilias()

        Dim dtFamilias As DataTable = FamiliaService.GetDTFamilia()

        cmbFamilia.DataSource = dtFamilias
        cmbFamilia.DisplayMember = "Descricao"
        cmbFamilia.ValueMember = "ID"

    End Sub

    Private Sub PreencheSubFamilias()

        Dim SelectedFamilyId As String = CStr(cmbFamilia.SelectedValue)

        Dim dtSubFamilias As DataTable = FamiliaService.GetDTSubFamilias(SelectedFamilyId)

        cmbSubFamilia.DataSource = dtSubFamilias
        cmbSubFamilia.DisplayMember = "Descricao"
        cmbSubFamilia.ValueMember = "ID"

    End Sub

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click

        If Not Utils.TemPermissaoParaAdicionarProdutos Then

            MyMsg.W("Devido a estar a usar uma versão de teste já atingiu o número máximo de produtos.")

            Exit Sub

        End If

        If String.IsNullOrWhiteSpace(TxtDescricao.Text) = True Then
            MyMsg.W("Indique a Descrição do Produto")
            Exit Sub
        End If

        If TxtDescricao.Text.Length < 2 Then
            MyMsg.W("A Descrição do Produto deve ter no mínimo duas letras")
            Exit Sub
        End If

        If String.IsNullOrWhiteSpace(TxtReferencia.Text) = True Then
            MyMsg.W("Indique a Referência do Produto")
            Exit Sub
        End If

        ' The check is given the product's own Id together with the reference typed in.
        If ApiArtigos.ExisteArtigoReferencia(Produto.Id, TxtReferencia.Text) = True Then
            MyMsg.W("Já Existe um produto com a Referência " & TxtReferencia.Text)
            Exit Sub
        End If

        If CmbIVA.SelectedItem Is Nothing Then
            MyMsg.W("Indique o IVA")
            Exit Sub
        End If

        Dim Iva As Integer = CInt(CmbIVA.SelectedValue)

        Dim Familia As String = ""

        ' Position 0 is never saved as a family. Selecting the first entry leaves Familia empty,
        ' and the same applies to SubFamilia below.
        If cmbFamilia.SelectedIndex > 0 Then
            Familia = CStr(cmbFamilia.SelectedValue)
        End If

        Dim SubFamilia As String = ""

        If cmbSubFamilia.SelectedIndex > 0 Then
            SubFamilia = CStr(cmbSubFamilia.SelectedValue)
        End If

        ' Changes go to a clone, so Produto stays as it was if the service rejects them.
        Dim NovoProduto As Artigos = Produto.Clone

        Dim Preco As Double = 0
        ' Text that is not numeric is saved as a price of 0.
        If IsNumeric(TxtPreco.Text) Then Preco = CDbl(TxtPreco.Text)

        Iva = CInt(CmbIVA.SelectedValue)

        NovoProduto.Descricao = TxtDescricao.Text
        NovoProduto.MotivoIsencao = CStr(CmbMotivoISE.SelectedValue)
        NovoProduto.Preco = Preco
        NovoProduto.Referencia = TxtReferencia.Text
        NovoProduto.Iva = Iva
        NovoProduto.IvaTexto = Iva.ToString
        NovoProduto.Unidade = CStr(CmbUnidade.SelectedValue)
        ' The price is always stored with VAT included.
        NovoProduto.IvaIncluido = True
        NovoProduto.Familia = Familia
        NovoProduto.SubFamilia = SubFamilia
        NovoProduto.Anulado = chkAnulado.Checked

        Dim Msg As String = ""

        Dim Erros As Boolean = False

        Try

            Dim Servico As New WsFaturacaoProdutos(DadosAcesso)

            ' On rejection the service message is shown and the form stays open for correction.
            If Servico.GuardarProduto(NovoProduto, Msg) = False Then
                MyMsg.W(Msg)
                Exit Sub
            End If

            ' The local save happens only after the service has accepted the product.
            Produto = NovoProduto
            ApiArtigos.Save(Produto)

        Catch ex As Exception

            ' An exception from the service or from the local save sets Erros, and the form still
            ' closes below.
            Erros = True
            Msg = "Não foi possivel guardar o produto. Verifique se as definições estão correctas em Diversos->Faturação->Serviços Externos"

        End Try

        ' The form closes before the event is raised, so subscribers get the result after it is
        ' gone.
        Me.Close()
        Me.Dispose()
        RaiseEvent GravouDados(Msg, Erros)

    End Sub

    Private Sub CmbIVA_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbIVA.SelectedValueChanged

        ' Only changes made by the user react here. The value set in PopulateForm is handled there
        ' instead.
        If CmbIVA.Focused = False Then Exit Sub

        If CmbIVA.SelectedItem Is Nothing Then Exit Sub

        Dim pIva As Integer = CInt(CmbIVA.SelectedValue)

        PnlMotivo.Visible = pIva = 0

    End Sub

    Private Sub JEditarProduto_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        dirtyWarning.SetWarningControl(BtGravar)
        ' Watches every control on the form for changes that mark it dirty.
        dirtyWarning.SetControlsToHandlerWhenDirty(New Gizmox.WebGUI.Forms.Control() {Me})

    End Sub

    Private Sub cmbFamilia_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbFamilia.SelectedValueChanged

        ' Ignores changes made from code, such as binding in PopulateForm, so the subfamily list
        ' reloads only when the user picks a family.
        If cmbFamilia.Focused = False Then Exit Sub

        PreencheSubFamilias()

    End Sub
End Class
