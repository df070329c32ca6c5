' Lets a user apply one VAT code to many products at once. Loading gets the VAT code list, the
' local products and the products from the invoicing web service, keeps the web ones by
' Referencia, and fills the grid and the VAT combo. Saving runs only after the grid selection and
' chosen code pass checks and the JPassUtilizadorInovar form raises GravouDados. Each checked
' product is then sent to the web service and saved locally only if the service accepts it.
' PopulateForm must run first because it creates ApiProdutos and _DadosAcesso, which both the load
' and the save use.
Imports Faturacao.API.V1
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.DiariosFaturacao
Imports Faturacao.ExternalServices.WebServiceFaturacao.Produtos
Imports Faturacao.Services
Imports Gizmox.WebGUI.Forms
Imports TaskBarEx

Public Class CtrAlterarIvaProduto
    Inherits MilaLia.Core.Web.UserControlBase

    Public Event GravouDados(Msg As String, Documento As String, Total As Double, Id As String)
    Dim dirtyWarning As New WarningOnDirty
    Public Event ErroConcurrencial()
    Dim ApiProdutos As ArtigosServicos
    Dim LstProdutos As New List(Of Artigos)
    Dim LstProdutosSelecionados As New List(Of Artigos)
    Dim _DadosAcesso As AcessoServico
    Dim ListaCodigos As New List(Of CodigosIVA)
    Dim IvaService As New IvaService
    ''' <summary>
    ''' External products keyed by Referencia, used only to show the web service's VAT code beside
    ''' each local product.
    ''' </summary>
    Dim _DcProdutosExternos As New Dictionary(Of String, ArtigoExterno)
    ''' <summary>
    ''' Shared by the progress-bar work and completion steps: work sets it, completion reads it to
    ''' choose between showing an error and refreshing.
    ''' </summary>
    Dim _ErroBarraProgresso As String = ""
    Dim _Utilizador As String = ""
    ''' <summary>
    ''' Copied from the combo before the save starts, so the save step reads this field rather than
    ''' the control.
    ''' </summary>
    Dim _CodIva As String = ""

    Sub New()
        InitializeComponent()
    End Sub

    Public Sub PopulateForm()
        dirtyWarning.SetOriginalWarningControlTemplate()
        'ocultar o pedido "A ficha foi alterada, Tem a certeza que quer sair:" - soh passar para false
        dirtyWarning.SetWarningsToEnableTo(False)
        Dim Api = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        ' Record with id 1 supplies the access data passed to every WsFaturacaoProdutos created
        ' here.
        _DadosAcesso = Api.Get(1)

        ApiProdutos = New ArtigosServicos(ApplicationHelper.GetCnnStrIdent)

        'Reabilitar o pedido "A ficha foi alterada, Tem a certeza que quer sair:" - soh passar para true
        dirtyWarning.SetWarningsToEnableTo(True)
        _Utilizador = Utils.DaNomeUtilizador()
    End Sub

    Private Sub callprogressbarCarregar()
        Dim barra = New FrmProgressBar(Guid.NewGuid.ToString, "A processar") 'nunca pode ser repetido entre utilizadores
        ' ExecutarCarregar is handed over as the work and ConcluirTarefaCarregar as the step that
        ' updates the screen afterwards.
        barra.Run(Sub() ExecutarCarregar(barra), Sub() ConcluirTarefaCarregar())
        barra.ShowDialog() 'depois executar isto que começa tudo		  
    End Sub

    Private Sub ExecutarCarregar(pbar As FrmProgressBar)
        _ErroBarraProgresso = ""
        ' Two steps only: 1 is reported before loading and 2 once it ends, whether or not it
        ' threw.
        Dim TotalRegs As Integer = 2
        pbar.SetMinMaxProgressBar(0, TotalRegs)
        pbar.ReportProgress(1)

        Try
            CarregaDados()
        Catch ex As Exception
            ' The full exception text is kept and later shown as a warning; the grid is still
            ' refilled with whatever lists were loaded.
            _ErroBarraProgresso = ex.ToString

        Finally
            pbar.ReportProgress(TotalRegs)
        End Try
    End Sub

    Private Sub ConcluirTarefaCarregar()
        If Not String.IsNullOrEmpty(_ErroBarraProgresso) Then
            MyMsg.W(_ErroBarraProgresso)
        End If
        ' The filter is cleared because the grid is refilled with the whole product list.
        txtProcurar.Text = ""
        PreencheTaxasIVA()
        PreencheGrid(LstProdutos)
    End Sub

    Private Sub callprogressbarGravar()
        _CodIva = CmbIVA.SelectedValue
        Dim barra = New FrmProgressBar(Guid.NewGuid.ToString, "A processar") 'nunca pode ser repetido entre utilizadores
        barra.Run(Sub() ExecutarGravar(barra), Sub() ConcluirTarefaGravar())
        barra.ShowDialog() 'depois executar isto que começa tudo		  
    End Sub

    Private Sub ExecutarGravar(pbar As FrmProgressBar)
        _ErroBarraProgresso = ""
        ' One step per selected product plus one, so three selected products give a maximum of 4,
        ' with 4 reported in the Finally.
        Dim TotalRegs As Integer = LstProdutosSelecionados.Count + 1
        pbar.SetMinMaxProgressBar(0, TotalRegs)
        pbar.ReportProgress(0)
        Try
            Dim TaxaIva = ListaCodigos.Find(Function(x) x.CodIva = _CodIva)
            If TaxaIva Is Nothing Then
                ' Leaving here still runs the Finally, and no error text is set.
                Exit Sub
            End If

            Dim wsProduto As New WsFaturacaoProdutos(_DadosAcesso)
            Dim foiInterrompido As Boolean = False
            Dim qt As Integer = 0
            ' Products are handled in grid order; those before a rejected one stay saved both
            ' remotely and locally.
            For Each Produto In LstProdutosSelecionados
                ' These fields are set on the same objects held in LstProdutos, so a product the
                ' service rejects gets its previous values back before the loop stops.
                Dim CodIvaAnterior = Produto.CodIva
                Dim MotivoIsencaoAnterior = Produto.MotivoIsencao
                Dim TaxaIvaAnterior = Produto.TaxaIva
                Dim IvaTextoAnterior = Produto.IvaTexto
                Dim IvaAnterior = Produto.Iva
                Produto.CodIva = _CodIva
                Produto.MotivoIsencao = TaxaIva.CodigoMotivoIsencao
                Produto.TaxaIva = TaxaIva.Taxa
                Produto.IvaTexto = TaxaIva.Taxa.ToString
                ' A rate of 23 gives Iva 23, and IvaTexto becomes "23".
                Produto.Iva = Convert.ToInt32(TaxaIva.Taxa)
                Dim resultado = wsProduto.GuardarProduto(Produto)
                If Not resultado.Success Then
                    Produto.CodIva = CodIvaAnterior
                    Produto.MotivoIsencao = MotivoIsencaoAnterior
                    Produto.TaxaIva = TaxaIvaAnterior
                    Produto.IvaTexto = IvaTextoAnterior
                    Produto.Iva = IvaAnterior
                    foiInterrompido = True
                    _ErroBarraProgresso = "O produto " & Produto.Descricao & " não foi atualizado. A atualização foi interrompida."
                    pbar.ReportProgress(TotalRegs)
                    Exit For
                End If
                ' The local save happens only after the web service accepted the product, so the
                ' local record does not record a change the service refused.
                ApiProdutos.Save(Produto)
                qt += 1
                pbar.ReportProgress(qt)
            Next
        Catch ex As Exception
            _ErroBarraProgresso = ex.ToString

        Finally
            pbar.ReportProgress(TotalRegs)
        End Try


    End Sub

    Private Sub ConcluirTarefaGravar()
        If Not String.IsNullOrEmpty(_ErroBarraProgresso) Then
            MyMsg.W(_ErroBarraProgresso)
        Else
            ' The grid is rebuilt from the full LstProdutos, so a search filter in use before
            ' saving is dropped.
            MyMsg.W("Concluido")
            PreencheTaxasIVA()
            PreencheGrid(LstProdutos)
        End If
    End Sub

    Private Sub CarregaDados()
        ListaCodigos = IvaService.GetListaTaxaIva(ApplicationHelper.GetCnnStrIdent)
        LstProdutos = ApiProdutos.Get(False)
        Dim wsProduto As New WsFaturacaoProdutos(_DadosAcesso)
        Dim DataStr = ""
        Dim lstProdutosloja = wsProduto.GetLstProdutos(DataStr)

        _DcProdutosExternos = New Dictionary(Of String, ArtigoExterno)
        For Each Art In lstProdutosloja
            ' If the service returns the same Referencia more than once, only the first entry is
            ' kept.
            If Not _DcProdutosExternos.ContainsKey(Art.Referencia) Then
                _DcProdutosExternos.Add(Art.Referencia, Art)
            End If
        Next

    End Sub

    Private Sub PreencheGrid(Lista As List(Of Artigos))
        DGDados.Rows.Clear()
        For Each artigo In Lista
            Dim CodIva = artigo.CodIva
            Dim MotivoIsencao = ""
            If artigo.MotivoIsencao <> "" Then
                ' The exemption description is taken from the first VAT code whose exemption code
                ' matches the product's.
                Dim TaxaIva = ListaCodigos.Find(Function(x) x.CodigoMotivoIsencao = artigo.MotivoIsencao)
                If TaxaIva IsNot Nothing Then
                    If TaxaIva.CodigoMotivoIsencao <> "" Then
                        MotivoIsencao = TaxaIva.MotivoIsencao
                    End If
                End If
            End If
            Dim CodIvaPrimavera = ""

            If _DcProdutosExternos.ContainsKey(artigo.Referencia) Then
                CodIvaPrimavera = _DcProdutosExternos(artigo.Referencia).CodIva
            End If

            ' The selection checkbox of each new row starts with the value of the select-all box.
            Dim row = DGDados.Rows(DGDados.Rows.Add(artigo.Descricao, artigo.Iva, CodIva, artigo.MotivoIsencao, MotivoIsencao, artigo.Preco.ToString("0.00"), CodIvaPrimavera, ChkSelTodos.Checked))
            ' The Tag holds the same Artigos object as the list, so the save changes the objects
            ' in LstProdutos directly.
            row.Tag = artigo
        Next

    End Sub

    Private Sub PreencheTaxasIVA()
        Dim Tabela = New DataTable
        Tabela.Columns.Add("ID", GetType(String))
        Tabela.Columns.Add("Descricao", GetType(String))
        Tabela.AcceptChanges()
        For Each Registo In ListaCodigos
            Dim v1 = ""
            ' Exempt or zero-rate codes also show their exemption code and reason. A record with
            ' CodIva N, Taxa 23 and Descricao Normal displays as "N - 23% Normal ".
            If Registo.TipoTaxa = "ISE" OrElse Registo.Taxa = 0 Then
                v1 = ". Cód. isenção: (" & Registo.CodigoMotivoIsencao & ") - " & Registo.MotivoIsencao
            End If
            Dim Total = Registo.CodIva & " - " & Registo.Taxa & "% " & Registo.Descricao & " " & v1
            Tabela.Rows.Add(Registo.CodIva, Total)
        Next

        ' The combo shows the composed text, while SelectedValue gives the CodIva used to find the
        ' rate.
        CmbIVA.DataSource = Tabela
        CmbIVA.DisplayMember = "Descricao"
        CmbIVA.ValueMember = "ID"
    End Sub

    Private Sub DGDados_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGDados.CellContentClick
        If e.RowIndex < 0 Then Exit Sub

    End Sub

    Private Sub txtProcurar_EnterKeyDown(ByVal objSender As System.Object, ByVal objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtProcurar.EnterKeyDown
        ' The search is a case-insensitive substring match on Descricao, so empty text brings back
        ' every product.
        Dim lista = LstProdutos.FindAll(Function(x) x.Descricao.ToUpper.Contains(txtProcurar.Text.ToUpper))
        PreencheGrid(lista)

    End Sub

    Private Sub ChkSelTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSelTodos.CheckedChanged
        ' Only a change made by the user (box focused) sets every row. Changes made while the box
        ' is not focused leave the rows as they are.
        If Not ChkSelTodos.Focused Then
            Exit Sub
        End If

        SelecionarTodos()
    End Sub

    Private Sub SelecionarTodos()
        ' The grid is hidden while each row's checkbox is set and shown again afterwards.
        DGDados.Visible = False
        For Each row As DataGridViewRow In DGDados.Rows
            row.Cells(dgChkSelProd.Index).Value = ChkSelTodos.Checked
        Next
        DGDados.Visible = True
    End Sub

    Private Function GetSelecionados() As List(Of Artigos)
        Dim Lista = New List(Of Artigos)
        For Each row As DataGridViewRow In DGDados.Rows
            ' The cell value is converted to Boolean, so a cell that was never set counts as
            ' unchecked.
            If row.Cells(dgChkSelProd.Index).Value Then
                Dim pg = TryCast(row.Tag, Artigos)
                Lista.Add(pg)
            End If
        Next
        Return Lista
    End Function

    Private Sub btGravar_Click(sender As Object, e As EventArgs) Handles btGravar.Click
        ' The selection is stored in the field because the save runs later, from the confirmation
        ' callback.
        LstProdutosSelecionados = GetSelecionados()

        If LstProdutosSelecionados.Count = 0 Then
            MyMsg.W("Indique os produtos que pretende atualizar com o código de IVA")
            Exit Sub
        End If
        If CmbIVA.SelectedItem Is Nothing Then
            MyMsg.W("Indique o código do IVA")
            Exit Sub
        End If
        Dim CodIva As String = CmbIVA.SelectedValue

        ' The code is checked against the loaded list here, before the password form, so an
        ' unknown code never reaches confirmation.
        Dim TaxaIva = ListaCodigos.Find(Function(x) x.CodIva = CodIva)
        If TaxaIva Is Nothing Then
            MyMsg.W("Código do IVA inválido")
            Exit Sub
        End If

        Dim Frm As New JPassUtilizadorInovar
        Frm.PopulateForm()
        ' Saving starts only if the form raises GravouDados; closing it otherwise saves nothing.
        AddHandler Frm.GravouDados, AddressOf ConfirmarGravar
        Frm.ShowDialog()

    End Sub

    Private Sub ConfirmarGravar()
        callprogressbarGravar()
    End Sub

    Private Sub btAtualizar_Click(sender As Object, e As EventArgs) Handles btAtualizar.Click
        ' Reloads the VAT codes, local products and web products, then rebuilds the grid and the
        ' combo.
        callprogressbarCarregar()
    End Sub
End Class
