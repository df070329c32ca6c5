' Edits a single product and keeps it in step with a remote invoicing web service and a local
' store. PopulateForm must run first: it reads the connection string and access data, loads the
' VAT codes, and may fill in a missing VAT code from the remote product and save it locally. It
' then fills the combos and shows or hides panels according to the school's NIF settings.
' BtGravar_Click checks the inputs and builds a clone with the edited values. It sends the clone
' to the web service and saves it locally only if that succeeds, then closes the form and raises
' GravouDados. DadosAcesso, ListaCodigos, Produto and ApiArtigos are set in PopulateForm and read
' by the save and helper methods.
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports MilaLia.Core.Helpers
Imports Faturacao.API.V1
Imports Faturacao.Services

Public Class JEditarProdutoV2

    ''' <summary>
    ''' Raised after the form is closed and disposed. Erros is True only when the save threw an
    ''' exception, and Msg is empty after a successful save.
    ''' </summary>
    Public Event GravouDados(Msg As String, Erros As Boolean)

    Dim CnnIdent As String = ""
    Public Novo As Boolean = False

    Private ApiArtigos As API.V1.ArtigosServicos
    ''' <summary>
    ''' The product being edited. It is replaced by the edited clone only after the remote save
    ''' succeeds.
    ''' </summary>
    Private Produto As Artigos

    ''' <summary>
    ''' Access data for the invoicing web service. After PopulateForm it is never Nothing, and its
    ''' WsUrl is at least an empty string.
    ''' </summary>
    Private DadosAcesso As AcessoServico

    ''' <summary>
    ''' Tracks unsaved edits. Its target controls are wired in the Load handler.
    ''' </summary>
    Private dirtyWarning As New WarningOnDirty

    Private IvaService As New IvaService
    Private FamiliaService As FamiliasService

    ''' <summary>
    ''' VAT codes used both to fill CmbIVA and, on save, to look up the rate and exemption reason of
    ''' the chosen code.
    ''' </summary>
    Private ListaCodigos As New List(Of Faturacao.ExternalServices.Domain.CodigosIVA)

    ''' <summary>
    ''' Entry point of the form. It must be called before the user can save, because the save and
    ''' helper methods use the fields set here.
    ''' </summary>
    Public Sub PopulateForm(ByVal Produto As Artigos)
        CnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString


        ApiArtigos = New API.V1.ArtigosServicos(CnnIdent)

        Dim ApiAcesso As New API.V1.AcessoAoServico(CnnIdent)

        FamiliaService = New FamiliasService(CnnIdent)

        ' Dirty warnings are turned off while the controls are filled from code, so those values
        ' do not count as edits. They are turned back on once the controls are loaded.
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        Me.TxtPreco.Validator = Utils.PositiveDecimal

        'guarda o objeto com o produto
        Me.Produto = Produto

        ' Reads the access record with Id 1. A missing record becomes an empty AcessoServico so
        ' the web service wrappers still get a non-null object.
        DadosAcesso = ApiAcesso.Get(1)

        If DadosAcesso Is Nothing Then
            DadosAcesso = New AcessoServico
        End If

        If DadosAcesso.WsUrl Is Nothing Then
            DadosAcesso.WsUrl = ""
        End If

        ListaCodigos = IvaService.GetListaTaxaIva(ApplicationHelper.GetCnnStrIdent)

        ' Backfill runs only for a product already stored (Id above 0) that has a reference but no
        ' VAT code. It asks the remote service for the product by reference, and if the service
        ' returns Nothing the product is left untouched.
        If Produto.Id > 0 AndAlso String.IsNullOrEmpty(Produto.CodIva) AndAlso Not String.IsNullOrEmpty(Produto.Referencia) Then
            'Faz read produto e actualiza CodIva no produto na bd local
            Dim wsProdutos As New Faturacao.ExternalServices.WebServiceFaturacao.Produtos.WsFaturacaoProdutos(DadosAcesso)
            Dim strErro As String = ""

            Dim info As Faturacao.ExternalServices.Domain.Artigos = wsProdutos.GetProduto(Produto.Referencia, strErro)

            If info IsNot Nothing Then
                ' For an exempt product (rate 0 with an exemption reason), the local VAT code is
                ' chosen in order: a code with the same reason and the remote CodIva, then the
                ' first code with that reason, then the remote CodIva itself. Example: if two
                ' codes share the reason and neither matches the remote code, the one listed first
                ' wins.
                If Produto.TaxaIva = 0 And Not String.IsNullOrEmpty(Produto.MotivoIsencao) Then
                    Dim CodIva = ListaCodigos.Find(Function(x As Faturacao.ExternalServices.Domain.CodigosIVA)
                                                       'obtem o codigo de isenção para a taxa definida no produto. Em projetos futuros existe a possibilidade do mesmo motivo de 
                                                       'isenção ser aplicavel a diferentes taxas de iva
                                                       Return x.CodigoMotivoIsencao = Produto.MotivoIsencao And x.CodIva = info.CodIva
                                                   End Function)

                    If CodIva Is Nothing Then
                        CodIva = ListaCodigos.Find(Function(x As Faturacao.ExternalServices.Domain.CodigosIVA)
                                                       Return x.CodigoMotivoIsencao = Produto.MotivoIsencao
                                                   End Function)
                    End If

                    If CodIva IsNot Nothing Then
                        Produto.CodIva = CodIva.CodIva
                    Else
                        Produto.CodIva = info.CodIva
                    End If

                Else
                    Produto.CodIva = info.CodIva
                End If


                ' Ensures a non-null code before saving.
                If Produto.CodIva Is Nothing Then
                    Produto.CodIva = ""
                End If

                ' Saved while the form loads, so the backfilled code persists even if the user
                ' never presses save.
                ApiArtigos.Save(Produto)
            End If
        End If

        ' Data sources are bound before any SelectedValue is set, since a combo can only select a
        ' value among its bound rows.
        PreencheTaxasIVA()
        PreencheUnidades()
        PreencheFamilias()

        TxtDescricao.Text = Produto.Descricao
        TxtPreco.Text = Produto.Preco.ToString
        TxtReferencia.Text = Produto.Referencia
        CmbIVA.SelectedValue = Produto.CodIva
        CmbUnidade.SelectedValue = Produto.Unidade

        cmbFamilia.SelectedValue = Produto.Familia

        ' Subfamilies are loaded only when a family is set. Otherwise cmbSubFamilia keeps no data
        ' source.
        If Not String.IsNullOrWhiteSpace(Produto.Familia) Then
            PreencheSubFamilias()
            cmbSubFamilia.SelectedValue = Produto.SubFamilia
        End If

        chkAnulado.Checked = Produto.Anulado

        'Caso seja produto novo não bloqueia a referência
        TxtReferencia.Enabled = (Produto.Id = 0)

        dirtyWarning.SetWarningsToEnableTo(True)

        pnlInfo.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.alert)
        ' Calls the remote service each time the form opens. The result is False when the
        ' reference is empty or the call is not successful.
        Dim TemArtigosEmDocCertificados As Boolean = ExistemDocumentosCertificadosArtigo(Produto.Referencia)
        pnlInfo.Visible = TemArtigosEmDocCertificados

        'se tem documentos certificados associados, não pode aletrar a descrição do produto
        TxtDescricao.Enabled = Not TemArtigosEmDocCertificados

        pnlPerfilFinanceiro.Visible = False

        ' In this mode the subfamily controls are hidden, and the financial profile panel is shown
        ' unless the school matches the excluded NIF.
        If FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola) Then

            lblSubFamilia.Visible = False
            cmbSubFamilia.Visible = False

            If SessionHelper.NIFEscola <> "5417187526" Then 'os produtos deste cliente não são mapeados para perfis
                pnlPerfilFinanceiro.Visible = True
                PreencheComboPerfilFinanceiro()

                ' A product with no profile starts with nothing selected, so the save check forces
                ' the user to choose one.
                If Produto.IdPerfilFinanc Is Nothing Then
                    cmbPerfilFinanceiro.SelectedItem = Nothing
                Else
                    cmbPerfilFinanceiro.SelectedValue = Produto.IdPerfilFinanc
                End If
            End If

        End If

        If FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then
            pnlFornecedor.Visible = True
            PreencheComboFornecedores()
        End If
        ' Assigned even when the supplier panel is hidden and the combo may have no rows.
        cmbFornecedor.SelectedValue = Produto.SupplierID

        rbAlimentacao.Checked = False
        rbMensalidade.Checked = False
        gbTipoDesconto.Visible = False

        pnlDesconto.Visible = False
        If SessionHelper.TipoUtilizadorInovar OrElse ApplicationHelper.TemAcessoNovaConfiguracaoDesconto(SessionHelper.NIFEscola) Then

            If Produto.TipoDesc = Artigos.TipoDesconto.Alimentacao Then
                rbAlimentacao.Checked = True
            ElseIf Produto.TipoDesc = Artigos.TipoDesconto.Mensalidade Then
                rbMensalidade.Checked = True
            End If

            ' The checkbox reflects any discount type other than Nenhum, and the type group box is
            ' shown only when it is ticked.
            chkAplicaDesconto.Checked = Produto.TipoDesc <> Artigos.TipoDesconto.Nenhum
            pnlDesconto.Visible = True
            gbTipoDesconto.Visible = chkAplicaDesconto.Checked

        End If

    End Sub

    ''' <summary>
    ''' IDs are stored as strings so that SelectedValue can match the product's string
    ''' IdPerfilFinanc.
    ''' </summary>
    Private Sub PreencheComboPerfilFinanceiro()
        Dim dt As DataTable
        dt = New DataTable

        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))

        dt.AcceptChanges()

        Dim wsProdutos As New Faturacao.ExternalServices.WebServiceFaturacao.Produtos.WsFaturacaoProdutos(DadosAcesso)

        Dim lista As List(Of Domain.NamedItem) = wsProdutos.GetPerfilParaProdutos(Nothing)

        For Each Item As Domain.NamedItem In lista
            dt.Rows.Add(CStr(Item.ID), Item.Name)
        Next

        cmbPerfilFinanceiro.DataSource = dt
        cmbPerfilFinanceiro.DisplayMember = "Descricao"
        cmbPerfilFinanceiro.ValueMember = "ID"

    End Sub


    ''' <summary>
    ''' Supplier IDs are converted to strings to match the product's SupplierID on selection.
    ''' </summary>
    Private Sub PreencheComboFornecedores()
        Dim dt As DataTable
        dt = New DataTable

        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))

        dt.AcceptChanges()
        Dim wsProdutos As New Faturacao.ExternalServices.WebServiceFaturacao.SAGE.ProdutosService(DadosAcesso)

        Dim lista As List(Of Domain.SAGE.Fornecedor) = wsProdutos.GetFornecedores

        For Each Item In lista
            dt.Rows.Add(CStr(Item.SupplierID), Item.OrganizationName)
        Next

        cmbFornecedor.DataSource = dt
        cmbFornecedor.DisplayMember = "Descricao"
        cmbFornecedor.ValueMember = "ID"

    End Sub

    ''' <summary>
    ''' Builds one row per VAT code, keyed by CodIva. Example: code "X", rate 23, description
    ''' "Normal" shows as "X - 23% Normal " (with a trailing space). An exempt or zero rate also
    ''' appends the exemption code and reason.
    ''' </summary>
    Private Sub PreencheTaxasIVA()
        Dim dt As DataTable
        dt = New DataTable

        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))

        dt.AcceptChanges()

        For Each iva In ListaCodigos

            Dim strIsencao As String = ""

            'se for isento, dá info sobre o código de isenção
            If iva.TipoTaxa = "ISE" OrElse iva.Taxa = 0 Then
                strIsencao = ". Cód. isenção: (" & iva.CodigoMotivoIsencao & ") - " & iva.MotivoIsencao
            End If

            Dim Desc As String = iva.CodIva & " - " & iva.Taxa & "% " & iva.Descricao & " " & strIsencao
            dt.Rows.Add(iva.CodIva, Desc)
        Next

        CmbIVA.DataSource = dt
        CmbIVA.DisplayMember = "Descricao"
        CmbIVA.ValueMember = "ID"

    End Sub

    ''' <summary>
    ''' Offers a single unit, "UN", so every saved product gets that unit.
    ''' </summary>
    Private Sub PreencheUnidades()
        Dim dt As DataTable
        dt = New DataTable

        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))

        dt.AcceptChanges()

        dt.Rows.Add("UN", "UN")

        dt.AcceptChanges()

        CmbUnidade.DataSource = dt
        CmbUnidade.DisplayMember = "Descricao"
        CmbUnidade.ValueMember = "ID"

    End Sub

    ''' <summary>
    ''' The family table comes from FamiliaService and is expected to have ID and Descricao columns.
    ''' </summary>
    Private Sub PreencheFamilias()
        Dim dt As DataTable = FamiliaService.GetDTFamilia
        cmbFamilia.DataSource = dt
        cmbFamilia.DisplayMember = "Descricao"
        cmbFamilia.ValueMember = "ID"
    End Sub

    ''' <summary>
    ''' Uses whatever family is currently selected. This runs during PopulateForm after the family
    ''' value is set, and again when the user changes the family.
    ''' </summary>
    Private Sub PreencheSubFamilias()
        Dim IdFam As String = CStr(cmbFamilia.SelectedValue)

        Dim dtSubFam As DataTable = FamiliaService.GetDTSubFamilias(IdFam)

        cmbSubFamilia.DataSource = dtSubFam
        cmbSubFamilia.DisplayMember = "Descricao"
        cmbSubFamilia.ValueMember = "ID"
    End Sub

    ''' <summary>
    ''' Runs the checks in a fixed order. Each failing check shows a warning and returns with the
    ''' form still open and nothing saved.
    ''' </summary>
    Private Sub BtGravar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtGravar.Click


        If Not Utils.TemPermissaoParaAdicionarProdutos Then
            MyMsg.W("Devido a estar a usar uma versão de teste já atingiu o número máximo de produtos.")
            Exit Sub
        End If

        If String.IsNullOrWhiteSpace(Me.TxtDescricao.Text) Then
            MyMsg.W("Indique a Descrição do Produto")
            Exit Sub
        End If

        If Me.TxtDescricao.Text.Length < 2 Then
            MyMsg.W("A Descrição do Produto deve ter no mínimo duas letras")
            Exit Sub
        End If

        If String.IsNullOrWhiteSpace(Me.TxtReferencia.Text) Then
            MyMsg.W("Indique a Referência do Produto")
            Exit Sub
        End If

        ' The product's own Id is passed along with the typed reference.
        If ApiArtigos.ExisteArtigoReferencia(Me.Produto.Id, Me.TxtReferencia.Text) Then
            MyMsg.W("Já Existe um produto com a Referência " & Me.TxtReferencia.Text)
            Exit Sub
        End If

        If Me.CmbIVA.SelectedItem Is Nothing Then
            MyMsg.W("Indique o IVA")
            Exit Sub
        End If

        If pnlPerfilFinanceiro.Visible Then
            If Me.cmbPerfilFinanceiro.SelectedItem Is Nothing Then
                MyMsg.W("Indique o perfil financeiro")
                Exit Sub
            End If
        End If

        ' A discount type is required only when the discount panel is shown and the checkbox is
        ' ticked.
        If pnlDesconto.Visible AndAlso chkAplicaDesconto.Checked AndAlso Not rbAlimentacao.Checked AndAlso Not rbMensalidade.Checked Then
            MyMsg.W("Indique o tipo de desconto")
            Exit Sub
        End If

        Dim CodIva As String = CStr(CmbIVA.SelectedValue)

        ' Looks the selected code up again in ListaCodigos to get its rate and exemption reason. A
        ' code that is missing from the list stops the save.
        Dim taxaIva = ListaCodigos.Find(Function(x As Faturacao.ExternalServices.Domain.CodigosIVA)
                                            Return x.CodIva = CodIva
                                        End Function)

        If taxaIva Is Nothing Then
            MyMsg.W("O Iva não é válido")
            Exit Sub
        End If

        If pnlFornecedor.Visible Then
            If Me.cmbFornecedor.SelectedItem Is Nothing Then
                MyMsg.W("Indique o fornecedor")
                Exit Sub
            End If
        End If

        If FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) OrElse FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola) Then
            'sage e sige é obrigatório preencher a familia
            If Me.cmbFamilia.SelectedItem Is Nothing Then
                MyMsg.W("Indique a familia")
                Exit Sub
            End If
        End If

        Dim Familia As String = ""
        Dim SubFamilia As String = ""

        ' Index 0 is treated as "no family". Example: index 0 or -1 saves Familia as "", and index
        ' 2 saves that row's ID.
        If cmbFamilia.SelectedIndex > 0 Then
            Familia = CStr(cmbFamilia.SelectedValue)
        End If

        If cmbSubFamilia.SelectedIndex > 0 Then
            SubFamilia = CStr(cmbSubFamilia.SelectedValue)
        End If

        ' Edits go into a clone, so Produto stays as loaded if the remote save fails.
        Dim Art As Artigos = Produto.Clone()

        Dim preco As Double = 0
        ' A price that is not numeric is saved as 0.
        If IsNumeric(TxtPreco.Text) Then
            preco = CDbl(TxtPreco.Text)
        End If

        Dim taxa As Double = taxaIva.Taxa

        Art.Descricao = Me.TxtDescricao.Text
        Art.MotivoIsencao = taxaIva.CodigoMotivoIsencao
        Art.Preco = preco
        Art.Referencia = Me.TxtReferencia.Text
        ' Convert.ToInt32 rounds half to even. Example: 13.5 becomes 14, while 6.5 becomes 6.
        Art.Iva = Convert.ToInt32(taxaIva.Taxa)
        Art.CodIva = taxaIva.CodIva
        Art.TaxaIva = taxaIva.Taxa
        Art.IvaTexto = taxaIva.Taxa.ToString
        Art.Unidade = CStr(CmbUnidade.SelectedValue)

        ' Every product saved from this form is marked with VAT included.
        Art.IvaIncluido = True

        Art.Familia = Familia
        Art.SubFamilia = SubFamilia
        Art.Anulado = chkAnulado.Checked

        ' When the profile panel is hidden, the clone keeps the profile it copied from the
        ' original product.
        If cmbPerfilFinanceiro.SelectedItem IsNot Nothing AndAlso pnlPerfilFinanceiro.Visible Then
            Art.IdPerfilFinanc = CStr(cmbPerfilFinanceiro.SelectedValue)
        End If

        If rbAlimentacao.Checked Then
            Art.TipoDesc = Artigos.TipoDesconto.Alimentacao
        ElseIf rbMensalidade.Checked Then
            Art.TipoDesc = Artigos.TipoDesconto.Mensalidade
        Else
            Art.TipoDesc = Artigos.TipoDesconto.Nenhum
        End If

        ' Taken from the combo even when the supplier panel is hidden.
        Art.SupplierID = CStr(cmbFornecedor.SelectedValue)

        ''guarda em produção
        Dim Msg As String = ""
        Dim Erros As Boolean = False

        ' The remote save comes first. An unsuccessful response shows its message and leaves the
        ' form open. An exception marks Erros and skips the local save, yet the form still closes
        ' and raises the event.
        Try
            Dim wsProdutos As New Faturacao.ExternalServices.WebServiceFaturacao.Produtos.WsFaturacaoProdutos(DadosAcesso)

            Dim Response As APIResponse(Of Faturacao.ExternalServices.Domain.Artigos) = wsProdutos.GuardarProduto(Art)

            If Not Response.Success Then
                Msg = Response.Message
                MyMsg.W(Msg)
                Exit Sub
            End If

            'guarda localmente
            Me.Produto = Art
            ApiArtigos.Save(Produto)

        Catch ex As Exception
            Erros = True
            Msg = "Não foi possivel guardar o produto. Verifique se as definições estão correctas em Diversos->Faturação->Serviços Externos"
        End Try

        ' The form is closed and disposed before the event is raised, so handlers receive only the
        ' message and the error flag.
        Me.Close()
        Me.Dispose()

        RaiseEvent GravouDados(Msg, Erros)

    End Sub

    Private Sub CmbIVA_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbIVA.SelectedValueChanged

        If Not Me.CmbIVA.Focused Then Exit Sub

        If Me.CmbIVA.SelectedItem Is Nothing Then

        End If

    End Sub

    ''' <summary>
    ''' Attaches the dirty tracking to the save button and to the form's controls once the form
    ''' loads.
    ''' </summary>
    Private Sub JEditarProdutoV2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(BtGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty(Me)
    End Sub

    Private Sub cmbFamilia_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbFamilia.SelectedValueChanged
        ' The focus check ignores value changes made from code while the form is being filled, so
        ' subfamilies reload only when the user picks a family.
        If Not Me.cmbFamilia.Focused Then Exit Sub
        PreencheSubFamilias()
    End Sub

    ''' <summary>
    ''' Any unsuccessful response from the service is treated as "no certified documents", which
    ''' leaves the description editable.
    ''' </summary>
    Private Function ExistemDocumentosCertificadosArtigo(Referencia As String) As Boolean
        If String.IsNullOrEmpty(Referencia) Then
            Return False
        End If

        Dim wsProdutos As New Faturacao.ExternalServices.WebServiceFaturacao.Produtos.WsFaturacaoProdutos(DadosAcesso)

        Dim Response As APIResponse(Of Boolean) = wsProdutos.ExistemDocumentosCertificadosArtigo(Referencia)
        If Not Response.Success Then
            Return False
        End If

        Return Response.Dados

    End Function

    Private Sub TxtDesconto_LostFocus(sender As Object, e As EventArgs)
    End Sub


    Private Sub TxtDesconto_EnterKeyDown(objSender As Object, objArgs As Gizmox.WebGUI.Forms.KeyEventArgs)
    End Sub

    Private Sub RdDescValor_CheckedChanged(sender As Object, e As EventArgs)
    End Sub

    Private Sub RdDescPercent_CheckedChanged(sender As Object, e As EventArgs)
    End Sub

    Private Sub chkAplicaDesconto_CheckedChanged(sender As Object, e As EventArgs) Handles chkAplicaDesconto.CheckedChanged
        ' Reacts only to user clicks. Unticking clears both radio buttons, so the save then stores
        ' TipoDesconto.Nenhum.
        If Not chkAplicaDesconto.Focused Then Exit Sub
        gbTipoDesconto.Visible = chkAplicaDesconto.Checked
        If Not chkAplicaDesconto.Checked Then
            rbAlimentacao.Checked = False
            rbMensalidade.Checked = False
        End If

    End Sub

End Class
