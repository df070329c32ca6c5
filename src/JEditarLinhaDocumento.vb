' Dialog for editing one agenda line: product, description, value, IVA rate, a percentage applied
' to the undiscounted value and, when the school uses variable quantities, the quantity.
' PopulateForm must run first: it loads the product dictionary, fills the combos and copies the
' line into the controls while dirty warnings are disabled. The discount combo, the custom
' percentage box and Enter in the value box all funnel into CalculaDesconto, which rewrites
' TxtValor. BtGravar validates the inputs, writes them back into the line, raises GravouDados and
' closes the form.
Imports MilaLia.Core
Imports MilaLia.Core.Extensions.Collections
Imports Gizmox.WebGUI.Forms

Public Class JEditarLinhaDocumento

    Private CnnIdent As String = ""
    ''' <summary>
    ''' Starts with every article, then CheckProdutosComboBox narrows it to active articles plus the
    ''' line's own product; the product combo and the product lookup both read this narrowed set.
    ''' </summary>
    Private DcProdutos As Dictionary(Of Integer, Artigos) = New Dictionary(Of Integer, Artigos)

    Private LinhaAgenda As New DBASE.Models.Agenda.LinhaAgenda
    Public Novo As Boolean = False

    ''' <summary>
    ''' Raised only after every check in BtGravar_Click passes, carrying the edited line just before
    ''' the form closes.
    ''' </summary>
    Public Event GravouDados(ByVal Linha As DBASE.Models.Agenda.LinhaAgenda)

    Private ApiPlanos As API.V1.PlanosDePagamento
    Private ApiAgenda As DBASE.Services.Agendas.AgendaService

    Private dirtyWarning As New WarningOnDirty
    ''' <summary>
    ''' Both flags are read once, when the form is built, for the school in the current session;
    ''' later changes to the setting do not reach an open form.
    ''' </summary>
    Private _usarDalraBex As Boolean = Faturacao.Services.FaturacaoService.UsaDalraBex(SessionHelper.NIFEscola)
    Private _usaQtVariavel As Boolean = ApplicationHelper.UsaQuantidadesNasNotasDeCredito(SessionHelper.NIFEscola)

    Sub PopulateForm(ByVal LinhaAgenda As DBASE.Models.Agenda.LinhaAgenda)
        ' Warnings stay off while the controls are filled, so these programmatic changes do not
        ' count as user edits; they are turned back on at the end.
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        CnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        ApiPlanos = New API.V1.PlanosDePagamento(CnnIdent)
        ApiAgenda = New DBASE.Services.Agendas.AgendaService()

        Dim objArtigos = New API.V1.ArtigosServicos(CnnIdent)

        TxtValor.Validator = Utils.PositiveDecimal
        txtDescontoPersonalizado.Validator = Utils.PositiveDecimal
        ' The custom percentage starts at 100, which in CalculaDesconto leaves the value
        ' unchanged.
        txtDescontoPersonalizado.Text = CDbl("100").ToString("0.00")

        DcProdutos = objArtigos.GetDcArtigos(False)

        ' Must be set before CheckProdutosComboBox, which reads its IdProduto, and that check must
        ' run before PreencheComboProdutos so the combo lists the filtered set.
        Me.LinhaAgenda = LinhaAgenda
        CheckProdutosComboBox()
        'Combos
        PreencheComboDescontos()
        PreencheComboProdutos()
        PreencheTaxasIVA()

        With Me.LinhaAgenda
            CmbIVA.SelectedValue = LinhaAgenda.Iva
            TxtDescricao.Text = LinhaAgenda.Descricao
            CmbProdutos.SelectedValue = LinhaAgenda.IdProduto
            ' TxtValor takes the raw value while TxtValorSemDesconto gets it with two decimals, so
            ' both start from the same stored value.
            TxtValor.Text = LinhaAgenda.Valor.ToString
            Dim PlanoPEstagio As Double = LinhaAgenda.Valor
            TxtValorSemDesconto.Text = PlanoPEstagio.ToString("0.00")
        End With

        ' quando usamos quantidade nas notas de credito
        txtQuant.Validator = Utils.PositiveDecimal
        ' Same condition BtGravar_Click uses to decide whether to read and check the quantity.
        pnlQuant.Visible = _usaQtVariavel AndAlso (Me.LinhaAgenda.QuantVariavel OrElse Me.LinhaAgenda.Quantidade > 1)
        txtQuant.Text = Me.LinhaAgenda.Quantidade.ToString()

        If _usarDalraBex Then
            CmbIVA.Visible = False
            lblIva.Visible = False
        End If

        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    ''' <summary>
    ''' Apenas os produtos ativos no Dic. Produtos devem ser usados. Todavia, o produto na linha pode ja não estar ativo 
    ''' (por erro em vez na Criacao para Cliente/Prestacao de Servicos esses produtos estavam a passar). 
    ''' Neste caso, a Descricao do artigo esta uma anormalidade.
    ''' </summary>    
    Private Sub CheckProdutosComboBox()
        ' Keeps only articles whose Anulado flag is False.
        Dim dcProdutosOk As Dictionary(Of Integer, Artigos) = (From p In DcProdutos
                                                               Where p.Value.Anulado = False
                                                               Select p).ToDictionary(Function(x) x.Key, Function(y) y.Value)

        ' Guardar o produto em LinhaAgenda para nao acontecer erros, mas nao lo apresentaremos no combo box para novas seleccoes
        If DcProdutos.ContainsKey(LinhaAgenda.IdProduto) Then
            Dim Artigo = DcProdutos(LinhaAgenda.IdProduto)
            ' Re-adds the line's current product even when it is annulled, so SelectedValue in
            ' PopulateForm still finds it.
            If Not dcProdutosOk.ContainsKey(LinhaAgenda.IdProduto) Then dcProdutosOk.Add(LinhaAgenda.IdProduto, Artigo)
        End If

        DcProdutos = dcProdutosOk
    End Sub

    Private Sub PreencheTaxasIVA()
        Dim serviceIva = New Faturacao.Services.IvaService

        Dim dtDados As DataTable = serviceIva.GetDTTaxasIva(ApplicationHelper.GetCnnStrIdent)

        CmbIVA.DataSource = dtDados
        CmbIVA.DisplayMember = "Descricao"
        CmbIVA.ValueMember = "ID"

    End Sub

    Private Sub PreencheComboProdutos()
        ' cria datatable
        Dim dt As New DataTable()

        ' cria as colunas
        dt.Columns.Add("ID", GetType(System.Int32))
        ' The description goes in a string column shown by the combo, while the article key is the
        ' value.
        dt.Columns.Add("Valor", GetType(System.String))

        ' aceita as alteracoes
        dt.AcceptChanges()

        Dim i As KeyValuePair(Of Integer, Artigos)
        For Each i In DcProdutos
            ' adiciona linha
            dt.Rows.Add(i.Key, i.Value.Descricao)
        Next


        ' aceita alteracoes
        dt.AcceptChanges()

        ' indica qual a propriedade usar como DataSource
        CmbProdutos.DataSource = dt

        ' indica qual a propriedade que queremos apresentar/mostrar
        CmbProdutos.DisplayMember = "Valor"

        ' indica qual a propriedade que serve como valor/chave primiaria
        CmbProdutos.ValueMember = "ID"
    End Sub

    ''' <summary>
    ''' The ID column holds the percentage that CalculaDesconto applies, and -1 marks the custom
    ''' entry.
    ''' </summary>
    Private Sub PreencheComboDescontos()
        ' cria datatable
        Dim dt As New DataTable()

        ' cria as colunas
        dt.Columns.Add("ID", GetType(System.Decimal))
        dt.Columns.Add("Valor", GetType(System.String))

        ' aceita alteracoes
        dt.AcceptChanges()

        ' adiciona linha
        dt.Rows.Add(-1, "Personalizado")
        ' Each ID is used as pSD * ID / 100, so 85 turns an undiscounted 40.00 into 34.00.
        dt.Rows.Add(100, "100%")
        dt.Rows.Add(85, "85%")
        dt.Rows.Add(70, "70%")
        dt.Rows.Add(50, "50%")
        dt.Rows.Add(25, "25%")

        ' aceita alteracoes
        dt.AcceptChanges()

        ' indica qual a propriedade usar como DataSource
        CmbDesconto.DataSource = dt

        ' indica qual a propriedade que queremos apresentar/mostrar
        CmbDesconto.DisplayMember = "Valor"

        ' indica qual a propriedade que serve como valor/chave primiaria
        CmbDesconto.ValueMember = "ID"
        ' -1 selects the custom row, which is why the custom box starts visible.
        CmbDesconto.SelectedValue = -1 ' seleciona o primeiro
        txtDescontoPersonalizado.Visible = True
    End Sub

    Private Sub BtGravar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtGravar.Click
        Dim ValorOriginal As String = TxtValor.Text
        Dim SemDescontoOriginal As String = TxtValorSemDesconto.Text

        'Calcular o desconto, para não
        'recalcular a Linha quando não
        'existe desconto atribuido.
        CalculaDesconto()
        ' If recalculation changed the shown value, this click only refreshes the display; the
        ' user sees the new value and must click again to save.
        If (TxtValor.Text <> ValorOriginal) Then
            Exit Sub
        End If

        If (TxtValorSemDesconto.Text <> SemDescontoOriginal) Then
            Exit Sub
        End If

        If CmbProdutos.SelectedItem Is Nothing Then
            MyMsg.W("Indique o Produto")
            Exit Sub
        End If

        ' The IVA rate is only required when DalraBex is off, since its combo is hidden then.
        If CmbIVA.SelectedItem Is Nothing And Not _usarDalraBex Then
            MyMsg.W("Indique a Taxa de IVA")
            Exit Sub
        End If

        ' SelectedValue is the article key from the ID column filled in PreencheComboProdutos.
        Dim IdProduto As Integer = CmbProdutos.SelectedValue
        If String.IsNullOrWhiteSpace(TxtDescricao.Text) Then
            MyMsg.W("Indique a Descrição do Produto")
            Exit Sub
        End If

        Dim Valor As Double = 0.0
        If IsNumeric(TxtValor.Text) Then
            Valor = CDbl(TxtValor.Text)
        End If

        Dim Desconto As Double = 0.0
        Dim PrByD As Double = 0.0
        If IsNumeric(TxtValorSemDesconto.Text) Then
            PrByD = CDbl(TxtValorSemDesconto.Text)
        End If

        If _usaQtVariavel AndAlso (LinhaAgenda.QuantVariavel OrElse LinhaAgenda.Quantidade > 1) Then
            If Not IsNumeric(txtQuant.Text) Then
                MyMsg.W("Quantidade do produto inválida")
                Exit Sub
            End If
            Dim quant As Double = CDbl(txtQuant.Text)

            ' The quantity may only stay the same or go down from the line's current quantity; a
            ' higher value is rejected before anything is written.
            If quant > LinhaAgenda.Quantidade Then
                MyMsg.W("A quantidade indicada não pode ser superior a " & LinhaAgenda.Quantidade)
                Exit Sub
            End If
            LinhaAgenda.Quantidade = quant

            ' The unit price is the total divided by quantity, rounded to 4 decimals: Valor 30
            ' with quantity 4 gives 7.5. A quantity of 0 avoids the division and keeps the total
            ' as unit price.
            If quant > 0 Then
                LinhaAgenda.PrecoUnitario = Utils.Arredonda(Valor / quant, 4)
            Else
                LinhaAgenda.PrecoUnitario = Valor
            End If
        End If

        LinhaAgenda.IdProduto = IdProduto
        LinhaAgenda.Descricao = TxtDescricao.Text
        LinhaAgenda.IdProduto = IdProduto
        LinhaAgenda.Valor = Valor
        ' Stores the text shown for the selected product, not its key.
        LinhaAgenda.NomeProd = CmbProdutos.GetItemText(CmbProdutos.SelectedItem)
        LinhaAgenda.Iva = CmbIVA.SelectedValue
        LinhaAgenda.Desconto = Desconto
        LinhaAgenda.PrSD = PrByD

        ' Subscribers get the line object holding the values just written; Close and Dispose
        ' follow, so the form cannot be used again.
        RaiseEvent GravouDados(LinhaAgenda)

        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub CmbProdutos_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbProdutos.SelectedValueChanged
        ' Reacts only when the user has the combo focused, so the SelectedValue set in
        ' PopulateForm does not overwrite the line's own price and description.
        If CmbProdutos.Focused Then
            Dim IdProduto As Integer = CmbProdutos.SelectedValue
            Dim Produto As Artigos = DcProdutos.Try(IdProduto, Nothing)
            If Produto IsNot Nothing Then
                ' Both value boxes take the article price, so the current percentage is not
                ' applied until CalculaDesconto runs again.
                TxtValor.Text = Produto.Preco.ToString("0.00")
                TxtValorSemDesconto.Text = Produto.Preco.ToString("0.00")
                TxtDescricao.Text = Produto.Descricao
                CmbIVA.SelectedValue = Produto.Iva
            End If
        End If
    End Sub

    Private Sub JEditarLinhaDocumento_Load(sender As Object, e As EventArgs) Handles Me.Load
        dirtyWarning.SetWarningControl(BtGravar)
        ' Any change under the form marks it dirty and triggers the warning set on BtGravar.
        dirtyWarning.SetControlsToHandlerWhenDirty({Me})
    End Sub

    Private Sub CalculaDesconto()

        ' Rounding places come from the school settings, not from the two decimals used for
        ' display.
        Dim numCasasDecArredondamento As Integer = ApplicationHelper.DaNumCasasDecimaisArredProdutos(SessionHelper.NIFEscola)

        ' Falls back to the stored line value when the undiscounted box does not hold a number.
        Dim pSD As Decimal = LinhaAgenda.Valor

        If IsNumeric(TxtValorSemDesconto.Text) Then
            pSD = TxtValorSemDesconto.Text
        End If

        Dim desconto As Decimal = CmbDesconto.SelectedValue

        ' The custom entry reads the typed percentage, treats non-numeric text as 0 and clamps it
        ' to 0..100, rewriting the box when clamped, so -5 becomes 0.00 and 120 becomes 100.00.
        If desconto = -1 Then
            desconto = 0
            If IsNumeric(txtDescontoPersonalizado.Text) Then
                desconto = txtDescontoPersonalizado.Text
            End If
            If desconto < 0 Then
                desconto = 0
                txtDescontoPersonalizado.Text = CDbl("0").ToString("0.00")
            ElseIf desconto > 100 Then
                desconto = 100
                txtDescontoPersonalizado.Text = CDbl("100").ToString("0.00")
            End If
        End If
        Dim vDesc As Decimal = Utils.Arredonda(pSD * (desconto / 100), numCasasDecArredondamento)

        Dim pCD As Decimal = pSD - vDesc
        ' pCD ends up equal to vDesc, so the shown value is the rounded pSD * percentage / 100: 80
        ' at 85% gives 68.00.
        pCD = pSD - pCD

        TxtValor.Text = pCD.ToString("0.00")
    End Sub

    Private Sub CalculaValorSemDesconto()
        ' Enter in TxtValor makes the typed amount the new undiscounted value, storing it in the
        ' line at once, before any save.
        Dim ValSemDescontoIva As Double = LinhaAgenda.Valor
        If IsNumeric(TxtValor.Text) Then
            ValSemDescontoIva = TxtValor.Text
        End If
        LinhaAgenda.Valor = ValSemDescontoIva
        TxtValorSemDesconto.Text = ValSemDescontoIva.ToString("0.00")

        ' The percentage is then reapplied: typing 40 with 50% selected shows 40.00 as
        ' undiscounted and 20.00 as value.
        CalculaDesconto()
    End Sub

    Private Sub TxtValor_EnterKeyDown(ByVal objSender As Object, ByVal objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles TxtValor.EnterKeyDown
        CalculaValorSemDesconto()
    End Sub

    Private Sub TxtValor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValor.LostFocus
    End Sub

    Private Sub CmbDesconto_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbDesconto.SelectedValueChanged
        If CmbDesconto.Focused Then
            ' The custom box is shown only for the -1 entry, and its text is reset to 100 on every
            ' user change, so switching back to custom starts from 100%.
            txtDescontoPersonalizado.Visible = If(CDec(CmbDesconto.SelectedValue) = -1, True, False)
            txtDescontoPersonalizado.Text = CDec("100").ToString("0.00")
            CalculaDesconto()
        End If
    End Sub

    Private Sub txtDescontoPersonalizado_EnterKeyDown(ByVal objSender As Object, ByVal objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtDescontoPersonalizado.EnterKeyDown
        If IsNumeric(txtDescontoPersonalizado.Text) Then
            ' Formats valid input to two decimals; invalid text is left as is and CalculaDesconto
            ' then treats it as 0.
            txtDescontoPersonalizado.Text = CDec(txtDescontoPersonalizado.Text).ToString("0.00")
        End If
        CalculaDesconto()
    End Sub
End Class
