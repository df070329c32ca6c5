' Shows the billing product catalogue in a grid and hosts buttons that open dialogs for editing
' products, syncing them, applying them to student agendas, importing meals and requisitions, and
' configuring extra activities. PopulateForm must run first: it stores the school year, student
' dictionary and activity list, builds the API objects from the "IdentificacaoCnnStr" connection
' string, loads the access record and fills the grid. The unfiltered product list is kept in
' LstProdutos. Every grid refresh shows a filtered copy of it, sorted by description. Dialogs that
' save products report back through events that reload the list from the API.
Imports Gizmox.WebGUI.Forms
Imports System.Data.SqlClient
Imports Faturacao.Services
Imports MilaLia.Core.Extensions
Imports MilaLia.Core.Extensions.Data
Imports Faturacao.API.V1
Imports Faturacao.DBASE.Services

Public Class ListaProdutosCtrl
    Inherits MilaLia.Core.Web.UserControlBase
    Private CnnIdent As String = ""
    Private ApiProdutos As ArtigosServicos
    Private ApiPlanos As PlanosDePagamento
    ''' <summary>
    ''' Unfiltered list from the last API load; search, the agenda dialog and the Excel export all
    ''' read it, and removal deletes from it.
    ''' </summary>
    Private LstProdutos As List(Of Artigos)
    Private DadosAcesso As AcessoServico
    ''' <summary>
    ''' When true, products come from an external source: adding, editing and removing are hidden
    ''' and the reload button is shown instead.
    ''' </summary>
    Private UtilizaProdutosExternos As Boolean
    Private AnoLetivo As Integer
    ''' <summary>
    ''' Not used here beyond being passed unchanged to the agenda, meal, requisition and activity
    ''' dialogs.
    ''' </summary>
    Private DicAlunos As Dictionary(Of Integer, DadosAluno)
    Private _ListaAnosLetivos As List(Of Integer)
    Private _lstAtividadesExtra As List(Of DTOs.AtividadeExtraAlunosPlano) = New List(Of DTOs.AtividadeExtraAlunosPlano)

    ''' <summary>
    ''' Stores the caller's data, decides which buttons are visible and loads the product grid.
    ''' </summary>
    Public Sub PopulateForm(_AnoLetivo As Integer, _DcIdAlunoDadosAnoLetivo As Dictionary(Of Integer, DadosAluno), ListaAnosLetivos As List(Of Integer), lstAtividadesExtra As List(Of DTOs.AtividadeExtraAlunosPlano))
        ' Stays false when ApplicationHelper.DadosAcesso is Nothing.
        UtilizaProdutosExternos = False
        If ApplicationHelper.DadosAcesso IsNot Nothing Then
            UtilizaProdutosExternos = ApplicationHelper.DadosAcesso.UsaProdutosExternos
        End If
        _lstAtividadesExtra = lstAtividadesExtra

        btAdicionar.Visible = Not UtilizaProdutosExternos
        btReload.Visible = UtilizaProdutosExternos

        _ListaAnosLetivos = ListaAnosLetivos
        AnoLetivo = _AnoLetivo
        DicAlunos = _DcIdAlunoDadosAnoLetivo

        CnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        ApiProdutos = New Faturacao.API.V1.ArtigosServicos(CnnIdent)
        ApiPlanos = New Faturacao.API.V1.PlanosDePagamento(CnnIdent)
        BtExcel.Text = ""
        BtExcel.Image = MyResources.GetIcon(MyResourcesIcons.Excel)
        BtExcel.Visible = True
        ' Reads the access record with id 1; a blank AcessoServico replaces a missing one, so
        ' later reads of SIGE3Url and the web service constructor get an object.
        Dim api = New AcessoAoServico(CnnIdent)
        DadosAcesso = api.Get(1)
        If DadosAcesso Is Nothing Then
            DadosAcesso = New AcessoServico
        End If
        ' Must follow the creation of ApiProdutos, which PreencheListaProdutos calls.
        PreencheListaProdutos()
        ' The per-cycle and meal buttons show for the Inovar user type or when a SIGE3 URL is
        ' configured.
        btProdutoCiclo.Visible = SessionHelper.TipoUtilizadorInovar OrElse Not String.IsNullOrWhiteSpace(DadosAcesso.SIGE3Url)
        btSincRefeicoes.Visible = SessionHelper.TipoUtilizadorInovar OrElse Not String.IsNullOrWhiteSpace(DadosAcesso.SIGE3Url)
        btObterRequis.Visible = SessionHelper.TipoUtilizadorInovar OrElse ApplicationHelper.IsNIFRalvoVan(SessionHelper.NIFEscola)
        btConfigurarAtividadesExtra.Visible = SessionHelper.TipoUtilizadorInovar OrElse ApplicationHelper.IsNIFRalvoVan(SessionHelper.NIFEscola)
        btAtividades.Visible = btConfigurarAtividadesExtra.Visible
    End Sub
    ''' <summary>
    ''' Reloads products from the API and shows them, hiding cancelled ones unless the checkbox is
    ''' ticked.
    ''' </summary>
    Private Sub PreencheListaProdutos()
        dgImgEditar.Image = StylerInit.ImgEditCellDG
        dgImgRemover.Image = StylerInit.ImgDeleteCellDG
        ' Checking Visible makes the column hiding happen once. The widths of the hidden edit and
        ' remove columns go to the reference column, so the grid keeps its overall width.
        If UtilizaProdutosExternos AndAlso DGProdutos.Columns(dgImgRemover.Index).Visible Then
            DGProdutos.Columns(dgImgRemover.Index).Visible = False
            DGProdutos.Columns(dgTRef.Index).Width += DGProdutos.Columns(dgImgRemover.Index).Width
            DGProdutos.Columns(dgImgEditar.Index).Visible = False
            DGProdutos.Columns(dgTRef.Index).Width += DGProdutos.Columns(dgImgEditar.Index).Width
        End If
        LstProdutos = ApiProdutos.Get(False)
        Dim LstProdutosFiltro = LstProdutos
        If Not chkIncluirAnulados.Checked Then
            LstProdutosFiltro = LstProdutosFiltro.FindAll(Function(x) x.Anulado = False)
        End If
        PopulateGrid(LstProdutosFiltro)
    End Sub
    Private Sub PopulateGrid(Lst As List(Of Artigos))
        ' Sorting builds a new list, so the caller's list keeps its order.
        Lst = (From x In Lst Order By x.Descricao).ToList
        DGProdutos.Rows.Clear()
        For Each art As Artigos In Lst
            Dim Anul As String = If(art.Anulado, "Sim", "Não")
            ' Values must follow the grid's column order. The price gets two decimals, e.g. 3.5
            ' becomes "3.50" in the current culture's separator.
            Dim index As Integer = DGProdutos.Rows.Add(art.Referencia, art.Descricao, art.Preco.ToString("0.00"), art.TaxaIva, art.Familia, art.SubFamilia, Anul)
            ' The row Tag holds the Artigos so edit and remove can recover the object from the
            ' current row.
            DGProdutos.Rows(index).Tag = art
            DGProdutos.Rows(index).Cells(dgImgEditar.Index).ToolTipText = "Editar"
            DGProdutos.Rows(index).Cells(dgImgRemover.Index).ToolTipText = "Remover"
        Next
    End Sub
    ''' <summary>
    ''' Handler for the edit dialog's GravouDados event: shows the message only when there were
    ''' errors, but reloads the list in both cases.
    ''' </summary>
    Private Sub GravouProduto(Msg As String, Erros As Boolean)
        If Erros Then
            MyMsg.W(Msg)
        End If
        PreencheListaProdutos()
    End Sub
    Private Sub btAdicionar_Click(sender As Object, e As System.EventArgs) Handles btAdicionar.Click
        ' A blank product goes to the same dialog used for editing.
        Dim art = New Artigos(0, "", "", 0, -1, "", "UN", True, "", "", False, "", 0, "")
        Dim f = New JEditarProdutoV2
        AddHandler f.GravouDados, AddressOf GravouProduto
        f.PopulateForm(art)
        f.ShowDialog()
    End Sub
    Private Sub EditarProduto()
        Dim drv As DataGridViewRow = DGProdutos.CurrentRow
        Dim prd As Artigos = TryCast(drv.Tag, Artigos)
        If prd Is Nothing Then Exit Sub
        Dim f = New JEditarProdutoV2
        AddHandler f.GravouDados, AddressOf GravouProduto
        f.PopulateForm(prd)
        f.ShowDialog()
    End Sub
    ''' <summary>
    ''' Removal runs in a fixed order. First it checks for references in payment plans. Then it
    ''' removes the product from the external web service. Only after both succeed does it delete
    ''' the product locally. A web service failure therefore leaves the database, list and grid
    ''' unchanged.
    ''' </summary>
    Private Sub RemoverProduto()
        Dim drv As DataGridViewRow = DGProdutos.CurrentRow
        If DGProdutos.CurrentRow Is Nothing Then Exit Sub

        Dim prd As Artigos = TryCast(drv.Tag, Artigos)
        If prd Is Nothing Then Exit Sub

        If Not ApiProdutos.PodeApagar(prd.Id) Then
            MyMsg.W("Não pode apagar este produto porque está referenciado nos planos de pagamento")
            Exit Sub
        End If
        Dim WSServico = New ExternalServices.WebServiceFaturacao.Produtos.WsFaturacaoProdutos(DadosAcesso)
        Dim Msg As String = ""
        Dim Result = WSServico.RemoveProduto(prd.Referencia, Msg)
        If Result = False Then
            MyMsg.W(Msg)
            Exit Sub
        End If

        ' The product is removed from the database, the cached list and the grid together, so the
        ' grid matches without a reload.
        ApiProdutos.Delete(prd)
        LstProdutos.Remove(prd)
        Me.DGProdutos.Rows.Remove(drv)
    End Sub
    Private Sub DGProdutos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGProdutos.CellContentClick
        Dim Dg As DataGridView = CType(sender, DataGridView)
        ' Only image columns react, and a negative row index (header click) is ignored.
        If TypeOf (Dg.Columns(e.ColumnIndex)) Is DataGridViewImageColumn AndAlso e.RowIndex >= 0 Then
            If e.ColumnIndex = dgImgEditar.Index Then
                EditarProduto()
            End If
            If e.ColumnIndex = dgImgRemover.Index Then
                ' Removal runs only from the confirmation callback and acts on whatever row is
                ' current at that moment.
                MyMsg.YN("Deseja Remover o Produto ?", AddressOf RemoverProduto)
            End If
        End If
    End Sub
    Private Sub btReload_Click(sender As Object, e As System.EventArgs) Handles btReload.Click
        Dim f = New JSyncProdutos
        ' A finished sync triggers a full reload from the API.
        AddHandler f.gravado, AddressOf PreencheListaProdutos
        f.PopulateForm(False)
        f.ShowDialog()
    End Sub
    ''' <summary>
    ''' Pressing Enter in the search box runs the same search as the button.
    ''' </summary>
    Private Sub TextBox1_EnterKeyDown(objSender As System.Object, objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtPesquisa.EnterKeyDown
        btnPesquisa.PerformClick()
    End Sub
    Private Sub btnPesquisa_Click(sender As Object, e As System.EventArgs) Handles btnPesquisa.Click
        If String.IsNullOrWhiteSpace(txtPesquisa.Text.Trim) Then
            PopulateGrid(LstProdutos)
        End If
        Dim textoPesquisa = txtPesquisa.Text.Trim.ToLower()
        ' A case-insensitive substring match over family, subfamily, reference and description,
        ' e.g. "lan" matches a description "Lanche".
        Dim LstProdutosFiltro As List(Of Artigos) = LstProdutos.Where(Function(x) x.Familia.ToLower.Contains(textoPesquisa) OrElse
                                                                                  x.SubFamilia.ToLower.Contains(textoPesquisa) OrElse
                                                                                  x.Referencia.ToLower.Contains(textoPesquisa) OrElse
                                                                                  x.Descricao.ToLower.Contains(textoPesquisa)).ToList
        If Not chkIncluirAnulados.Checked Then
            LstProdutosFiltro = LstProdutosFiltro.FindAll(Function(x) x.Anulado = False)
        End If
        PopulateGrid(LstProdutosFiltro)
    End Sub
    Private Sub btAplicarProdutosAlunos_Click(sender As Object, e As EventArgs) Handles btAplicarProdutosAlunos.Click
        Dim f = New JAplicarProdutosAgendaAlunos
        ' Only non-cancelled products are offered, whatever the checkbox says.
        Dim LstProdutosFiltro = LstProdutos.FindAll(Function(x) x.Anulado = False)
        f.PopulateForm(AnoLetivo, LstProdutosFiltro, DicAlunos, _ListaAnosLetivos)
        f.ShowDialog()
    End Sub
    Private Sub BtExcel_Click(sender As Object, e As EventArgs) Handles BtExcel.Click
        Dim BytesFile = GeraExcelProdutos()
        MyBase.SendFile(BytesFile, "Produtos.xls", MilaLia.Core.[Shared].DownloadContentType.Excel)
    End Sub
    ''' <summary>
    ''' Builds an Excel file from the whole of LstProdutos in list order, including cancelled
    ''' products and ignoring the grid's search filter.
    ''' </summary>
    Public Function GeraExcelProdutos() As Byte()
        If LstProdutos.Count = 0 Then
            MyMsg.W("Não foram encontrados produtos")
            Return Nothing
        End If
        Dim Dt = New DataTable
        Dt.Columns.Add("Referência", GetType(String))
        Dt.Columns.Add("Descrição", GetType(String))
        Dt.Columns.Add("Preço", GetType(String))
        Dt.Columns.Add("Iva", GetType(String))
        Dt.Columns.Add("Familia", GetType(String))
        Dt.Columns.Add("Sub Familia", GetType(String))
        Dt.Columns.Add("Anulado", GetType(String))
        Dt.Columns.Add("Código Motivo Isenção", GetType(String))
        Dt.Columns.Add("Descrição motivo isenção", GetType(String))
        ' Only Inovar users get the extra VAT code column; the row arrays below must match this
        ' column count.
        If SessionHelper.TipoUtilizadorInovar Then
            Dt.Columns.Add("Cód. Iva", GetType(String))
        End If
        Dt.AcceptChanges()

        Dim IVASvc = New IvaService
        ' The VAT table is used to look up the exemption description by its code.
        Dim LstIva As List(Of ExternalServices.Domain.CodigosIVA) = IVASvc.GetListaTaxaIva(ApplicationHelper.GetCnnStrIdent)

        For Each Art In LstProdutos
            Dim DescMotivoIsencao As String = ""
            ' The description stays empty when the product has no exemption code or no VAT entry
            ' matches it.
            If Art.MotivoIsencao <> "" Then
                Dim Iva = LstIva.Find(Function(x) x.CodigoMotivoIsencao = Art.MotivoIsencao)
                If Iva IsNot Nothing AndAlso Iva.CodigoMotivoIsencao <> "" Then
                    DescMotivoIsencao = Iva.MotivoIsencao
                End If
            End If
            Dim Anul As String = If(Art.Anulado, "Sim", "Não")
            If SessionHelper.TipoUtilizadorInovar Then
                Dt.Rows.Add(Art.Referencia, Art.Descricao, Art.Preco.ToString("0.00"), Art.Iva, Art.Familia, Art.SubFamilia, Anul, Art.MotivoIsencao, DescMotivoIsencao, Art.CodIva)
            Else
                Dt.Rows.Add(Art.Referencia, Art.Descricao, Art.Preco.ToString("0.00"), Art.Iva, Art.Familia, Art.SubFamilia, Anul, Art.MotivoIsencao, DescMotivoIsencao)
            End If
        Next
        Dt.AcceptChanges()
        Dim ms = New IO.MemoryStream
        ' The ToExcelStream extension writes the table into the memory stream, whose bytes are
        ' returned.
        Dt.ToExcelStream(ms)
        Return ms.ToArray
    End Function
    Private Sub btProdutoCiclo_Click(sender As Object, e As EventArgs) Handles btProdutoCiclo.Click
        Dim f = New JListaConfProdutoCiclo
        f.PopulateForm()
        f.ShowDialog()
    End Sub
    Private Sub btSincRefeicoes_Click(sender As Object, e As EventArgs) Handles btSincRefeicoes.Click
        Dim dbSvc = New ConfProdutoCicloService
        ' The access record is read again here rather than taken from the field. The grouping is 0
        ' when the record is missing.
        Dim DadosAcesso = (New AcessoAoServico(ApplicationHelper.GetCnnStrIdent)).Get(1)
        Dim Agrup As ExternalServices.Domain.AgrupamentoRefeicoesSIGE = If(DadosAcesso Is Nothing, 0, DadosAcesso.AgrupamentoRefeicoesSIGE)
        Dim Dc = dbSvc.GetDcIdNivelTipoRefeicaoProduto(Agrup)
        ' Stops with a warning naming the grouping when no per-cycle product configuration exists
        ' for it.
        If Dc.Count = 0 Then
            MyMsg.W("Não foram encontradas configurações de produtos por ciclo e " & ExternalServices.Domain.AgrupamentosRefeicoesSIGE.GetDescricao(Agrup))
            Exit Sub
        End If
        Dim f = New JImportarRefeicoesSIGE
        AddHandler f.GravouDados, AddressOf GravouRefeicoes
        f.PopulateForm(AnoLetivo, DicAlunos)
        f.ShowDialog()
    End Sub
    Private Sub GravouRefeicoes()

    End Sub
    Private Sub btObterRequis_Click(sender As Object, e As EventArgs) Handles btObterRequis.Click
        Dim f = New JImportarRequisicoes
        AddHandler f.GravouDados, AddressOf GravouRefeicoes
        f.PopulateForm(AnoLetivo, DicAlunos)
        f.ShowDialog()
    End Sub
    Private Sub chkIncluirAnulados_CheckedChanged(sender As Object, e As EventArgs) Handles chkIncluirAnulados.CheckedChanged
        ' The Focused check means only a change made by the user reruns the search; a change made
        ' in code does nothing.
        If Not chkIncluirAnulados.Focused Then
            Exit Sub
        End If
        btnPesquisa.PerformClick()
    End Sub

    Private Sub btConfigurarAtividadesExtra_Click(sender As Object, e As EventArgs) Handles btConfigurarAtividadesExtra.Click
        Dim jconf As JConfAtividadesExtraPlano = New JConfAtividadesExtraPlano()
        jconf.PopulateForm()
        ' The callback is set before ShowDialog so the dialog can report changed plans.
        jconf.PlanosAlterados = AddressOf VePlanosAlterados
        jconf.ShowDialog()
    End Sub

    Private Sub btAtividades_Click(sender As Object, e As EventArgs) Handles btAtividades.Click
        Dim j = New JAtividadesExtra()
        j.PopulateForm(_lstAtividadesExtra, DicAlunos)
        j.ShowDialog()
    End Sub

    ''' <summary>
    ''' Receives the plans changed in the configuration dialog. An empty dictionary ends here;
    ''' otherwise the user confirms before agendas are updated.
    ''' </summary>
    Private Sub VePlanosAlterados(obj As Dictionary(Of Integer, DTOs.AtividadeExtraPlano))
        If obj.Count = 0 Then
            Return
        End If
        MyMsg.YN("Foram alteradas configurações nos planos das atividades. Deseja aplicar estas alterações nas agendas que têm as atividades com o plano diferente?",
                                                             Sub()
                                                                 AplicarAlteracoesAgenda(obj)
                                                             End Sub)
    End Sub

    ''' <summary>
    ''' Sends the changed plans and the current user name to the billing service. A failed result
    ''' shows its message, and success is silent.
    ''' </summary>
    Public Sub AplicarAlteracoesAgenda(obj As Dictionary(Of Integer, DTOs.AtividadeExtraPlano))
        Dim svc = New Faturacao.Services.FaturacaoService
        Dim res = svc.ProcessaAlteracaoPlanoAtividadeExtra(obj, Utils.DaNomeUtilizador())
        If Not res.Ok Then
            MyMsg.W(res.Message)
            Exit Sub
        End If
    End Sub
End Class
