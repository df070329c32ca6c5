' Edits one product cycle configuration. PopulateForm receives the record and loads products,
' education levels and SIGE meal types from services. It fills the three combo boxes and copies
' the record's values into the controls. Saving validates the inputs and asks the service whether
' a configuration already exists. It then writes the control values back into the same record,
' persists it, closes the form and raises GravouDados. PopulateForm must run first, because the
' save handler and PrencheDados read the record, grouping and services it sets.
Imports MilaLia.Core.Extensions.Collections

Public Class JEditarProdutoCiclo

    Public Event GravouDados()

    Private CnnIdent As String = ""
    ''' <summary>
    ''' Articles keyed by id; after CheckProdutosComboBox it holds only the articles the product
    ''' combo offers.
    ''' </summary>
    Private DcProdutos As New Dictionary(Of Integer, Artigos)
    Private ApiConf As DBASE.Services.ConfProdutoCicloService

    Private dirtyWarning As New WarningOnDirty
    Private _ConfProduto As DBASE.Models.ConfProdutoCiclo
    Private ServProd As New ProdutosService
    Private _DcIdNiveis As New Dictionary(Of Integer, String)


    ''' <summary>
    ''' Meal-type ids mapped to titles from SIGE. It stays empty when the service has no SIGE URL,
    ''' so the combo is empty and saving stops at its first check.
    ''' </summary>
    Dim _DcIdTipoRefeicao As New Dictionary(Of Long, String)
    Dim _Agrupamento As ExternalServices.Domain.AgrupamentoRefeicoesSIGE = Nothing

    Dim SIGESev As Faturacao.Services.SIGEservice

    Public Sub PopulateForm(ConfProduto As DBASE.Models.ConfProdutoCiclo)

        ' Dirty warnings are switched off while the controls are filled and switched on again at
        ' the end, so only later changes count.
        Me.dirtyWarning.SetOriginalWarningControlTemplate()
        Me.dirtyWarning.SetWarningsToEnableTo(False)

        Me.CnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString

        Me.ApiConf = New DBASE.Services.ConfProdutoCicloService()

        Me.txtValorMaximo.Validator = Utils.PositiveDecimal()
        Me.txtValorMulta.Validator = Utils.PositiveDecimal()

        Me._ConfProduto = ConfProduto

        Me.DcProdutos = Me.DcProdutos

        Dim apArtigos As New API.V1.ArtigosServicos(CnnIdent)

        Me.DcProdutos = apArtigos.GetDcArtigos(False)

        Dim apAcessoServico As New API.V1.AcessoAoServico(Me.CnnIdent)

        Dim Servico As AcessoServico = apAcessoServico.Get(AcessosServicos.Tipo.Tabelas)

        Me._Agrupamento = Servico.AgrupamentoRefeicoesSIGE

        ' The service is built even with an empty URL, but it is only queried when the URL is set.
        Me.SIGESev = New Faturacao.Services.SIGEservice(Servico.SIGE3Url)
        '_ Ação social escolar refeições
        If String.IsNullOrEmpty(Servico.SIGE3Url) = False Then
            Me._DcIdTipoRefeicao = SIGESev.GetAgrupamentos(_Agrupamento)
        End If

        lblTipoRefeicao.Text = ExternalServices.Domain.AgrupamentosRefeicoesSIGE.GetTitulo(_Agrupamento)

        ' Needs DcProdutos loaded and _ConfProduto set, and must run before PreencheComboProdutos,
        ' which lists whatever this leaves.
        Me.CheckProdutosComboBox()

        Me._DcIdNiveis = ServProd.GetDcNivelEnsino()
        Me.PreencheComboNivelEnsino()
        Me.PreencheComboProdutos()
        Me.PreencheComboTipoRefeicaoSIGE()
        Me.PrencheDados()

        Me.cmbTipoRefeicaoSige.Visible = True
        Me.lblTipoRefeicao.Visible = True
        Me.chkMulta.Visible = True
        chkMulta.Checked = ConfProduto.ComMulta
        txtValorMulta.Text = ConfProduto.ValorMulta.ToString("N")
        pnlValorMulta.Visible = chkMulta.Checked

        Me.dirtyWarning.SetWarningsToEnableTo(True)

    End Sub
    Private Sub CheckProdutosComboBox()

        ' Keeps non-cancelled articles, then re-adds the record's own product. Example: with
        ' article 1 active, article 2 cancelled and the record on 2, the result is {1, 2}, so a
        ' cancelled product already in use stays selectable.
        Dim dcProServ = (From x In Me.DcProdutos Where x.Value.Anulado = False).ToDictionary(Function(x) x.Key, Function(y) y.Value)

        If Me._ConfProduto Is Nothing = False Then

            Dim IdProd = Me._ConfProduto.IdProduto

            If Me.DcProdutos.ContainsKey(IdProd) Then

                Dim Produto = Me.DcProdutos(IdProd)

                If dcProServ.ContainsKey(IdProd) = False Then dcProServ.Add(IdProd, Produto)
            End If

        End If

        Me.DcProdutos = dcProServ

    End Sub
    Private Sub PreencheComboProdutos()
        Dim DtProdutos As New DataTable
        DtProdutos.Columns.Add("ID", GetType(Integer))
        DtProdutos.Columns.Add("Valor", GetType(String))
        DtProdutos.AcceptChanges()
        For Each it In Me.DcProdutos
            DtProdutos.Rows.Add(it.Key, it.Value.Descricao)
        Next

        DtProdutos.AcceptChanges()
        ' Binding with ValueMember "ID" lets PrencheDados select rows by setting SelectedValue to
        ' an id.
        Me.CmbProdutos.DataSource = DtProdutos
        Me.CmbProdutos.DisplayMember = "Valor"
        Me.CmbProdutos.ValueMember = "ID"
    End Sub
    Private Sub PreencheComboNivelEnsino()

        Dim DtNiveis As New DataTable
        DtNiveis.Columns.Add("ID", GetType(Integer))
        DtNiveis.Columns.Add("Valor", GetType(String))
        DtNiveis.AcceptChanges()
        For Each it In Me._DcIdNiveis.Keys
            DtNiveis.Rows.Add(it, Me._DcIdNiveis(it))
        Next

        DtNiveis.AcceptChanges()
        Me.cmbNivelEnsino.DataSource = DtNiveis
        Me.cmbNivelEnsino.DisplayMember = "Valor"
        Me.cmbNivelEnsino.ValueMember = "ID"

    End Sub
    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click

        ' Checks run in order, and the first failure shows a warning and stops the save without
        ' changing the record.
        If Me.cmbTipoRefeicaoSige.SelectedItem Is Nothing Then
            MyMsg.W("Indique o " & ExternalServices.Domain.AgrupamentosRefeicoesSIGE.GetDescricao(_Agrupamento))
            Exit Sub
        End If

        If Me.cmbNivelEnsino.SelectedItem Is Nothing Then
            MyMsg.W("Indique o nivel de ensino")
            Exit Sub
        End If

        If Me.CmbProdutos.SelectedItem Is Nothing Then
            MyMsg.W("Indique o produto")
            Exit Sub
        End If
        If IsNumeric(Me.txtValorMaximo.Text) = False Then
            MyMsg.W("O valor máximo não é válido")
            Exit Sub
        End If
        ' The fine is only validated when the box is both ticked and shown.
        If Me.chkMulta.Checked AndAlso Me.chkMulta.Visible AndAlso IsNumeric(Me.txtValorMulta.Text) = False Then
            MyMsg.W("Valor da multa inválido")
            Exit Sub
        End If

        Dim IdProduto = CInt(Me.CmbProdutos.SelectedValue)
        Dim ValorMaximo = CDbl(Me.txtValorMaximo.Text)
        Dim IdNivel = CInt(Me.cmbNivelEnsino.SelectedValue)

        Dim IdtipoRefeicao = CLng(Me.cmbTipoRefeicaoSige.SelectedValue)

        ' Passes the record's own ID with the chosen level, meal type and grouping. A True result
        ' blocks the save.
        If Me.ApiConf.ExisteNivel(Me._ConfProduto.ID, IdNivel, IdtipoRefeicao, _Agrupamento) Then

            MyMsg.W("Já existe uma configuração para este nivel de ensino e " & ExternalServices.Domain.AgrupamentosRefeicoesSIGE.GetDescricao(_Agrupamento))
            Exit Sub

        End If

        Dim ValorMulta As Double = 0
        ' An unticked fine is stored as 0 whatever the text box holds.
        If Me.chkMulta.Checked AndAlso IsNumeric(Me.txtValorMulta.Text) Then
            ValorMulta = CDbl(Me.txtValorMulta.Text)
        End If


        Me._ConfProduto.IdNivel = IdNivel
        Me._ConfProduto.IdProduto = IdProduto
        Me._ConfProduto.ValorMaximo = ValorMaximo

        ' The meal-type id is stored through the grouping, and PrencheDados reads it back with
        ' GetIdAgrupamento for the same grouping.
        Me._ConfProduto.SetIdAgrupamento(_Agrupamento, IdtipoRefeicao)
        Me._ConfProduto.ComMulta = Me.chkMulta.Checked
        Me._ConfProduto.ValorMulta = ValorMulta

        ' The record is replaced by the object SaveConf returns.
        Me._ConfProduto = Me.ApiConf.SaveConf(Me._ConfProduto, Utils.DaNomeUtilizador())

        Me.Close()
        Me.Dispose()

        ' Raised after Close and Dispose, so listeners run once the form is already gone.
        RaiseEvent GravouDados()


    End Sub

    Private Sub JEditarProdutoCiclo_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.dirtyWarning.SetWarningControl(Me.BtGravar)

        Me.dirtyWarning.SetControlsToHandlerWhenDirty(New Gizmox.WebGUI.Forms.Control() {Me})

    End Sub

    Private Sub CmbProdutos_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbProdutos.SelectedValueChanged

        ' Only a user-driven change updates the price; the initial selection's price is set in
        ' PrencheDados.
        If Me.CmbProdutos.Focused = False Then Exit Sub

        If Me.CmbProdutos.SelectedItem Is Nothing Then Exit Sub

        Dim IdProduto = CInt(Me.CmbProdutos.SelectedValue)

        ' A missing id yields the Nothing fallback and leaves the price text untouched.
        Dim Artigo = Me.DcProdutos.Try(IdProduto, Nothing)

        If Artigo Is Nothing Then Exit Sub

        Me.txtValorProduto.Text = Artigo.Preco.ToString("0.00")


    End Sub
    Private Sub PrencheDados()

        Me.txtValorMaximo.Text = Me._ConfProduto.ValorMaximo.ToString("0.00")
        Me.CmbProdutos.SelectedValue = Me._ConfProduto.IdProduto
        Me.cmbNivelEnsino.SelectedValue = Me._ConfProduto.IdNivel
        Me.cmbTipoRefeicaoSige.SelectedValue = Me._ConfProduto.GetIdAgrupamento(_Agrupamento)

        ' If the product id was not in the combo, SelectedValue stays unset and CInt gives 0,
        ' which normally finds no article.
        Dim IdProduto = CInt(Me.CmbProdutos.SelectedValue)

        Dim Artigo = Me.DcProdutos.Try(IdProduto, Nothing)

        If Artigo Is Nothing Then Exit Sub

        Me.txtValorProduto.Text = Artigo.Preco.ToString("0.00")


    End Sub
    Private Sub PreencheComboTipoRefeicaoSIGE()

        Dim DtNiveis As New DataTable
        DtNiveis.Columns.Add("ID", GetType(Long))
        DtNiveis.Columns.Add("Valor", GetType(String))
        DtNiveis.AcceptChanges()
        For Each it In Me._DcIdTipoRefeicao.Keys
            DtNiveis.Rows.Add(it, Me._DcIdTipoRefeicao(it))
        Next

        DtNiveis.AcceptChanges()
        Me.cmbTipoRefeicaoSige.DataSource = DtNiveis
        Me.cmbTipoRefeicaoSige.DisplayMember = "Valor"
        Me.cmbTipoRefeicaoSige.ValueMember = "ID"

        ' Clears the automatic first-row selection, so no meal type is chosen unless PrencheDados
        ' finds the record's id.
        Me.cmbTipoRefeicaoSige.SelectedItem = Nothing

    End Sub

    Private Sub chkMulta_CheckedChanged(sender As Object, e As EventArgs) Handles chkMulta.CheckedChanged

        ' Only a user click toggles the panel; PopulateForm sets its visibility directly.
        If Me.chkMulta.Focused = False Then Exit Sub

        Me.pnlValorMulta.Visible = chkMulta.Checked

    End Sub
End Class
