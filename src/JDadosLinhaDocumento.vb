' Edits a single document line (product, description, unit price, quantity, VAT rate and an
' optional percentage discount) and hands the updated line back to its caller. The caller must
' call PopulateForm first. It loads the product list and the VAT rates, then fills the controls
' from the line while dirty warnings are switched off. On save, the inputs are checked, copied
' into both the line and its agenda reference, and raised through GravouDados; the form then
' closes. Picking a product in the focused product combo refills price, description and VAT from
' that product.
Imports MilaLia.Core
Imports System.Data.SqlClient
Imports Faturacao.Services
Imports Faturacao.DBASE.Data
Imports Faturacao.API.V1
Public Class JDadosLinhaDocumento
    Inherits MilaLia.Core.Web.FormBase

    Public Event GravouDados(ByVal Linha As Faturacao.ExternalServices.Domain.LinhasDocumento)

    Public Novo As Boolean = False
    Dim CnnIdent As String = ""

    ''' <summary>
    ''' Products keyed by Id; PopulateForm replaces it with a filtered copy.
    ''' </summary>
    Dim DcProdutos As New Dictionary(Of Integer, Artigos)()
    ''' <summary>
    ''' Replaced by the object given to PopulateForm; saving mutates that same object and passes it
    ''' in GravouDados.
    ''' </summary>
    Dim LinhaDoc As New Faturacao.ExternalServices.Domain.LinhasDocumento()
    Private ApiPlanos As PlanosDePagamento
    Private ApiAgenda As DBASE.Services.Agendas.AgendaService
    Dim dirtyWarning As New WarningOnDirty()
    ''' <summary>
    ''' Evaluated once per form instance from the session's school tax number; together with the
    ''' user type it decides whether the discount field is shown.
    ''' </summary>
    Private _usarInovarSIGE As Boolean = FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola)


    Public Sub PopulateForm(ByVal LinhaDoc As Faturacao.ExternalServices.Domain.LinhasDocumento)
        ' Warnings stay off while the controls are filled, so the loaded values don't count as
        ' user edits; they are switched back on at the end.
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        Me.CnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        ApiPlanos = New PlanosDePagamento(Me.CnnIdent)
        ApiAgenda = New DBASE.Services.Agendas.AgendaService

        Dim ApiArtigos As New API.V1.ArtigosServicos(Me.CnnIdent)

        TxtValor.Validator = Utils.PositiveDecimal
        txtQuant.Validator = Utils.PositiveDecimal

        txtDescontoPersonalizado.Validator = Utils.PositiveIntegerComVazios()
        txtDescontoPersonalizado.Visible = _usarInovarSIGE Or SessionHelper.TipoUtilizadorInovar
        lblDesconto.Visible = _usarInovarSIGE Or SessionHelper.TipoUtilizadorInovar

        DcProdutos = ApiArtigos.GetDcArtigos(False)
        ' Must be assigned before CheckProdutosComboBox, which reads this line's product Id.
        Me.LinhaDoc = LinhaDoc

        CheckProdutosComboBox()
        ' Fills the VAT combo before its SelectedValue is set from the line below.
        PreencheTaxasIVA()

        TxtDescricao.Text = LinhaDoc.Descricao

        SelecaoProduto1.PopulateForm(AddressOf Produtos_SelectedValueChanged, LinhaDoc.RefLinhaAgenda.ID = 0)
        SelecaoProduto1.SetProdutoSelecionado(LinhaDoc.RefLinhaAgenda.IdProduto)

        CmbIVA.SelectedValue = LinhaDoc.Iva
        ' The price comes from the agenda reference, not from LinhaDoc.Valor, formatted to two
        ' decimals (12.5 shows "12.50").
        TxtValor.Text = LinhaDoc.RefLinhaAgenda.Valor.ToString("0.00")
        txtQuant.Text = LinhaDoc.Quantidade.ToString()
        txtDescontoPersonalizado.Text = LinhaDoc.Desconto.ToString()

        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    ''' <summary>
    ''' Keeps only products not marked Anulado, plus the line's current product even if it is
    ''' cancelled. Example: 1 active, 2 cancelled, line on 2 gives {1, 2}; a line on a missing
    ''' product 3 gives {1}.
    ''' </summary>
    Private Sub CheckProdutosComboBox()
        Dim ProdutosNotAnulados = DcProdutos.Where(Function(x) Not x.Value.Anulado)
        Dim Result = ProdutosNotAnulados.ToDictionary(Function(x) x.Key, Function(y) y.Value)

        If DcProdutos.ContainsKey(LinhaDoc.RefLinhaAgenda.IdProduto) Then
            Dim ArtigoAtual = DcProdutos(LinhaDoc.RefLinhaAgenda.IdProduto)
            If Not Result.ContainsKey(LinhaDoc.RefLinhaAgenda.IdProduto) Then
                Result.Add(LinhaDoc.RefLinhaAgenda.IdProduto, ArtigoAtual)
            End If
        End If
        DcProdutos = Result
    End Sub

    Private Sub PreencheTaxasIVA()
        Dim serviceIva As New IvaService
        ' Uses the helper's connection string rather than CnnIdent.
        Dim dtTaxasIva As DataTable = serviceIva.GetDTTaxasIva(ApplicationHelper.GetCnnStrIdent())

        CmbIVA.DataSource = dtTaxasIva
        CmbIVA.DisplayMember = "Descricao"
        CmbIVA.ValueMember = "ID"
    End Sub
    ''' <summary>
    ''' The checks run in order, and the first failure warns and exits before LinhaDoc is touched.
    ''' </summary>
    Private Sub BtGravar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtGravar.Click

        Dim produto As Artigos = SelecaoProduto1.GetProdutoSelecionado()

        If produto Is Nothing Then
            MyMsg.W("Indique o Produto")
            Exit Sub
        End If

        Dim IdProd As Integer = produto.Id

        If CmbIVA.Visible AndAlso CmbIVA.SelectedItem Is Nothing Then
            MyMsg.W("Indique a Taxa de IVA")
            Exit Sub
        End If

        If String.IsNullOrWhiteSpace(TxtDescricao.Text) Then
            MyMsg.W("Indique a Descrição do Produto")
            Exit Sub
        End If

        ' A blank discount passes and is saved as 0; "150" or "-5" is rejected.
        If txtDescontoPersonalizado.Visible AndAlso Not String.IsNullOrWhiteSpace(txtDescontoPersonalizado.Text) Then
            If Not (IsNumeric(txtDescontoPersonalizado.Text) AndAlso CDbl(txtDescontoPersonalizado.Text) >= 0 AndAlso CDbl(txtDescontoPersonalizado.Text) <= 100) Then
                MyMsg.W("O Desconto tem de estar entre 0 e 100 (%)")
                Exit Sub
            End If
        End If


        LinhaDoc.RefLinhaAgenda.IdProduto = IdProd

        Dim dblPreco As Double = 0

        ' Non-numeric price or quantity text is saved as 0.
        If IsNumeric(TxtValor.Text) Then
            dblPreco = CDbl(TxtValor.Text)
        End If

        Dim dblQuant As Double = 0

        If IsNumeric(txtQuant.Text) Then
            dblQuant = CDbl(txtQuant.Text)
        End If

        LinhaDoc.RefLinhaAgenda.Descricao = TxtDescricao.Text
        LinhaDoc.Descricao = TxtDescricao.Text

        LinhaDoc.RefLinhaAgenda.IdProduto = IdProd
        LinhaDoc.RefLinhaAgenda.Valor = dblPreco
        LinhaDoc.Valor = dblPreco
        LinhaDoc.Referencia = produto.Referencia

        Dim dblDesconto As Double = 0

        ' A hidden discount field saves 0, replacing any discount the line had.
        If txtDescontoPersonalizado.Visible AndAlso IsNumeric(txtDescontoPersonalizado.Text) Then
            dblDesconto = CDbl(txtDescontoPersonalizado.Text)
        End If

        LinhaDoc.RefLinhaAgenda.Desconto = dblDesconto
        LinhaDoc.Desconto = dblDesconto
        LinhaDoc.RefLinhaAgenda.NomeProd = produto.Descricao
        LinhaDoc.RefLinhaAgenda.Iva = CInt(CmbIVA.SelectedValue)
        LinhaDoc.Iva = CInt(CmbIVA.SelectedValue)

        ' The selected VAT value is treated as a percentage: 23 gives 0.23.
        LinhaDoc.TaxaIva = Utils.Arredonda(LinhaDoc.Iva / 100, 2)

        LinhaDoc.Quantidade = dblQuant

        ' The exemption reason is set only at rate 0; otherwise CodigoIva is cleared.
        If LinhaDoc.Iva = 0 Then
            LinhaDoc.CodigoIva = produto.MotivoIsencao
        Else
            LinhaDoc.CodigoIva = ""
        End If

        ' Handlers run before the form closes and are disposed.
        RaiseEvent GravouDados(LinhaDoc)

        Me.Close()
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Reacts only while the product combo has focus, so a selection not made there leaves the
    ''' loaded fields as they are.
    ''' </summary>
    Private Sub Produtos_SelectedValueChanged(produto As Artigos)
        If SelecaoProduto1.cmbProdutos.Focused Then
            ' Clearing the product empties the description only; price and VAT keep their values.
            If produto Is Nothing Then
                TxtDescricao.Text = ""
            Else
                TxtValor.Text = produto.Preco.ToString("0.00")
                TxtDescricao.Text = produto.Descricao
                CmbIVA.SelectedValue = produto.Iva
            End If
        End If
    End Sub

    Private Sub JDadosLinhaDocumento_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The save button becomes the dirty indicator, and the whole form is watched for changes.
        dirtyWarning.SetWarningControl(BtGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty(New Gizmox.WebGUI.Forms.Control() {Me})
    End Sub

End Class
