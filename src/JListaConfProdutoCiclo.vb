' Shows product-per-cycle configurations in a grid for the meal grouping read from access
' settings, and lets the user add, edit or delete them. PopulateForm must run first: it creates
' the configuration service and builds the product, level and meal-grouping lookups, then loads
' and fills the grid. Each row keeps its configuration object in Tag for the click handlers. After
' a save in the editor or a delete, the list is reloaded from the service and the grid is rebuilt.
Imports Faturacao.API.V1
Imports Faturacao.DBASE.Models
Imports Faturacao.DBASE.Services
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Services
Imports MilaLia.Core.Extensions.Collections

Public Class JListaConfProdutoCiclo


#Region "Props & Ctor"

    ''' <summary>
    ''' Assigned only in PopulateForm, so CarregaDados and Apagar depend on that call having run.
    ''' </summary>
    Private ApiConf As ConfProdutoCicloService
    Private DcProdutos As New Dictionary(Of Int32, Artigos)
    Private _LstConfs As New List(Of ConfProdutoCiclo)
    Private ServProd As New ProdutosService
    Private _DcIdNiveis As New Dictionary(Of Int32, String)
    Private _DcIdTipoRefeicao As New Dictionary(Of Int64, String)
    Private _Agrupamento As AgrupamentoRefeicoesSIGE = Nothing
    Private SIGESev As SIGEservice

#End Region

#Region "Inicialização"

    Public Sub PopulateForm()

        DcProdutos = DcProdutos

        ApiConf = New ConfProdutoCicloService
        Dim api As New ArtigosServicos(ApplicationHelper.GetCnnStrIdent)
        DcProdutos = api.GetDcArtigos(False)

        _DcIdNiveis = ServProd.GetDcNivelEnsino

        Dim Scv2 As New AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        Dim Acsv = Scv2.[Get](1)
        _Agrupamento = Acsv.AgrupamentoRefeicoesSIGE
        SIGESev = New SIGEservice(Acsv.SIGE3Url)
        ' Grouping names are fetched only when a SIGE3 URL is set; otherwise the dictionary stays
        ' empty and the first grid column shows no names.
        If Not String.IsNullOrEmpty(Acsv.SIGE3Url) Then
            _DcIdTipoRefeicao = SIGESev.GetAgrupamentos(_Agrupamento)
        End If

        dgtTipoRefeicaoSIGE.HeaderText = AgrupamentosRefeicoesSIGE.GetTitulo(_Agrupamento)
        dgtTipoRefeicaoSIGE.Visible = True

        dgtRefMulta.Visible = True

        CarregaDados()

        Preenche()

    End Sub

    Private Sub CarregaDados()

        _LstConfs = ApiConf.GetAll(_Agrupamento)

    End Sub

    Private Sub Preenche()

        dgImgEditar.Image = MyResources.GetIcon(MyResourcesIcons.lapis)
        dgImgApagar.Image = MyResources.GetIcon(MyResourcesIcons.deleteX)

        DGConfig.Rows.Clear()
        For Each c As ConfProdutoCiclo In _LstConfs
            Dim IdNivel As Int32 = c.IdNivel
            Dim NomeTipoRefeicao As String = _DcIdTipoRefeicao.Try(c.GetIdAgrupamento(_Agrupamento), "")
            Dim ComMulta As String = If(c.ComMulta, "Sim", "")
            Dim IdProduto As Int32 = c.IdProduto
            Dim NomeProduto As String = ""
            ' A product id with no matching article leaves the product cell empty instead of
            ' failing.
            If DcProdutos.ContainsKey(IdProduto) Then NomeProduto = DcProdutos(IdProduto).Descricao
            ' Cell order must match the column order. The maximum value uses the "n" format, so
            ' 1234.5 shows with group separators and two decimals. Rows.Add returns the new row's
            ' index, which is used to attach the Tag.
            Dim Nr As Int32 = DGConfig.Rows.Add({NomeTipoRefeicao, _DcIdNiveis.Try(IdNivel, ""), NomeProduto, c.ValorMaximo.ToString("n"), ComMulta})
            Dim line As Gizmox.WebGUI.Forms.DataGridViewRow = Me.DGConfig.Rows.Item(Nr)
            line.Tag = c
        Next

    End Sub

#End Region

#Region "Click"

    Private Sub DGConfig_CellContentClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGConfig.CellContentClick

        ' Header-row clicks arrive with RowIndex -1.
        If (e.RowIndex < 0) Then
            Return
        End If

        Dim row As Gizmox.WebGUI.Forms.DataGridViewRow = Me.DGConfig.Rows(e.RowIndex)
        Dim conf As ConfProdutoCiclo = TryCast(row.Tag, ConfProdutoCiclo)

        If (e.ColumnIndex = Me.dgImgEditar.Index) Then

            Dim ecf As New JEditarProdutoCiclo
            ' Subscribing to GravouDados makes a save in the editor refresh this list.
            AddHandler ecf.GravouDados, AddressOf GravouDados
            ecf.PopulateForm(conf)
            ecf.ShowDialog()
            Return

        End If

        ' Deletion runs only through the confirmation callback.
        If (e.ColumnIndex = Me.dgImgApagar.Index) Then _
            MyMsg.YN("Deseja eliminar este item?", Sub() Apagar(conf))

    End Sub

    Private Sub Apagar(Info As ConfProdutoCiclo)
        ApiConf.Remove(Info.ID)
        CarregaDados()
        Preenche()
    End Sub

    Private Sub btAdicionar_Click(sender As Object, e As EventArgs) Handles btAdicionar.Click

        Dim jec As New JEditarProdutoCiclo
        ' The handler is attached before ShowDialog, so a save made in the dialog still triggers
        ' the refresh.
        jec.PopulateForm(New ConfProdutoCiclo(0, 0, 0, 0, -1, False, 0))
        AddHandler jec.GravouDados, AddressOf GravouDados
        jec.ShowDialog()

    End Sub

    Private Sub GravouDados()
        CarregaDados()
        Preenche()
    End Sub

#End Region

End Class
