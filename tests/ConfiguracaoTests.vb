' Testes dos trabalhos dos menus de configuração (FormConf / MenuConfiguracao) e do menu geral
' (MenuFaturacaoDiversos), abertos pelo arranque como o programa da escola os abre, na base de dados
' PostgreSQL local. Os ecrãs são tratados pelo nome (chamada tardia), como o arranque os cria.
Imports System.IO
Imports System.Reflection
Imports Xunit
Imports WF = System.Windows.Forms

Public Class ConfiguracaoTests

    Private ReadOnly _janela As WF.Form
    Private ReadOnly _menu As WF.Control
    Private ReadOnly _textos As New List(Of String)

    Public Sub New()
        Host.Programa.CriaContexto()
        _janela = CType(Host.Programa.AbreEntrada(New String() {"FormConf"}), WF.Form)
        _janela.Show()
        _menu = Procura(Of WF.Control)(_janela, "MenuConfiguracao1")
    End Sub

#Region "Ajudas"

    ''' <summary>Primeiro controlo do tipo T (e com o nome dado, se dado) dentro de raiz.</summary>
    Private Shared Function Procura(Of T As WF.Control)(raiz As WF.Control, Optional nome As String = Nothing) As T
        For Each c As WF.Control In raiz.Controls
            If TypeOf c Is T AndAlso (nome Is Nothing OrElse c.Name = nome) Then Return CType(c, T)
            Dim r = Procura(Of T)(c, nome)
            If r IsNot Nothing Then Return r
        Next
        Return Nothing
    End Function

    Private Shared Function Campo(obj As Object, nome As String) As Object
        Dim f = obj.GetType().GetField(nome, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.IgnoreCase)
        If f IsNot Nothing Then Return f.GetValue(obj)
        Return obj.GetType().GetProperty(nome, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.IgnoreCase).GetValue(obj)
    End Function

    ''' <summary>Carrega num botão como o utilizador (dispara o Click).</summary>
    Private Shared Sub Clica(botao As Object)
        GetType(WF.Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(botao, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>Carrega na célula (linha, coluna) de uma grelha.</summary>
    Private Shared Sub ClicaCelula(grelha As WF.DataGridView, linha As Integer, coluna As Integer)
        GetType(WF.DataGridView).GetMethod("OnCellContentClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grelha, New Object() {New WF.DataGridViewCellEventArgs(coluna, linha)})
    End Sub

    Private Function Separador(nome As String) As WF.TabPage
        Dim tabs = Procura(Of WF.TabControl)(_menu, "tabPages")
        Dim pagina = tabs.TabPages.Cast(Of WF.TabPage)().First(Function(p) p.Name = nome)
        tabs.SelectedTab = pagina
        WF.Application.DoEvents()
        Return pagina
    End Function

    Private Shared Function TextoDe(c As WF.Control) As String
        Dim s = c.Text
        For Each f As WF.Control In c.Controls
            s &= " " & TextoDe(f)
        Next
        Return s
    End Function

    ''' <summary>
    ''' Enquanto corre, cada janela modal que se abre e se chama nome é passada a acao e fechada; o
    ''' texto das outras (avisos, perguntas: respondidas com Sim) fica em _textos.
    ''' </summary>
    Private Sub Janelas(nome As String, acao As Action(Of WF.Form), corre As Action)
        Dim tratadas As New HashSet(Of WF.Form)
        Dim tm As New WF.Timer With {.Interval = 50}
        AddHandler tm.Tick,
            Sub()
                For Each f In WF.Application.OpenForms.Cast(Of WF.Form)().ToList()
                    If f Is _janela OrElse Not f.Visible OrElse Not f.Modal OrElse tratadas.Contains(f) Then Continue For
                    If TypeOf f Is TaskBarEx.FrmProgressBar Then Continue For
                    tratadas.Add(f)
                    ' Fora do Tick, para que as janelas que esta abrir sejam tratadas também.
                    Dim janela = f
                    f.BeginInvoke(New Action(
                        Sub()
                            If janela.GetType().Name = nome AndAlso acao IsNot Nothing Then
                                acao(janela)
                            Else
                                _textos.Add(TextoDe(janela))
                                Dim sim = Procura(Of WF.Button)(janela, "btnSim")
                                If sim IsNot Nothing Then Clica(sim)
                            End If
                            If Not janela.IsDisposed AndAlso janela.Visible Then janela.Close()
                        End Sub))
                Next
            End Sub
        tm.Start()
        Try
            corre()
        Finally
            tm.Stop()
        End Try
    End Sub

    Private Sub Avisos(corre As Action)
        Janelas("", Nothing, corre)
    End Sub

    Private Shared Function Escalar(sql As String, ParamArray valores As Object()) As Object
        Using c As New Npgsql.NpgsqlConnection(Faturacao.Web.ApplicationHelper.GetCnnStrIdent())
            c.Open()
            Using cmd As New Npgsql.NpgsqlCommand(sql, c)
                For i = 0 To valores.Length - 1
                    cmd.Parameters.AddWithValue("p" & i, valores(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

#End Region

    <Fact>
    Public Sub CadaSeparadorAbreSemErros()
        Dim tabs = Procura(Of WF.TabControl)(_menu, "tabPages")
        For Each p In tabs.TabPages.Cast(Of WF.TabPage)().ToList()
            Avisos(Sub() Separador(p.Name))
        Next
        Assert.Empty(_textos)
    End Sub

    ''' <summary>Abre o separador Produtos e cria um produto pela janela de edição.</summary>
    Private Function CriaProduto(referencia As String, descricao As String, preco As String) As WF.Control
        Dim lista = Separador("TabProdutos").Controls(0)
        Janelas("JEditarProdutoV2",
                Sub(f)
                    Procura(Of WF.TextBox)(f, "TxtReferencia").Text = referencia
                    Procura(Of WF.TextBox)(f, "TxtDescricao").Text = descricao
                    Procura(Of WF.TextBox)(f, "TxtPreco").Text = preco
                    Dim iva = Procura(Of WF.ComboBox)(f, "CmbIVA")
                    If iva.SelectedIndex < 0 Then iva.SelectedIndex = 0
                    Clica(Procura(Of WF.Button)(f, "BtGravar"))
                End Sub,
                Sub() Clica(Procura(Of WF.Button)(lista, "btAdicionar")))
        Return lista
    End Function

    Private Shared Sub ApagaProduto(referencia As String)
        Escalar("DELETE FROM artigos WHERE referencia = @p0", referencia)
    End Sub

    Private Shared Function TemLinha(grelha As WF.DataGridView, teste As Func(Of Object, Boolean)) As Boolean
        Return grelha.Rows.Cast(Of WF.DataGridViewRow)().Any(Function(r) r.Tag IsNot Nothing AndAlso teste(r.Tag))
    End Function

    <Fact>
    Public Sub J02_CriaProdutoComPrecoEIva()
        Dim ref = "TK" & DateTime.Now.ToString("HHmmssfff")
        Try
            Dim lista = CriaProduto(ref, "Visita de estudo", 12.5D.ToString())
            Assert.Empty(_textos)
            Assert.Equal(12.5D, CDec(Escalar("SELECT (dados::json->>'Preco')::numeric FROM artigos WHERE referencia = @p0", ref)))
            Assert.True(TemLinha(Procura(Of WF.DataGridView)(lista, "DGProdutos"), Function(a) a.Referencia = ref))
            ' A mesma referência outra vez: o aviso da verificação.
            CriaProduto(ref, "Outra", "1")
            Assert.Contains(_textos, Function(t) t.Contains("Já Existe um produto com a Referência " & ref))
        Finally
            ApagaProduto(ref)
        End Try
    End Sub

    <Fact>
    Public Sub J03_RemoveProduto()
        Dim ref = "TK" & DateTime.Now.ToString("HHmmssfff")
        Try
            Dim lista = CriaProduto(ref, "Material escolar", "3")
            Dim grelha = Procura(Of WF.DataGridView)(lista, "DGProdutos")
            Dim linha = grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag.Referencia = ref)
            grelha.CurrentCell = linha.Cells(1)
            Avisos(Sub() ClicaCelula(grelha, linha.Index, CInt(Campo(lista, "dgImgRemover").Index)))
            Assert.Contains(_textos, Function(t) t.Contains("Deseja Remover o Produto ?"))
            Assert.Equal(0L, CLng(Escalar("SELECT count(*) FROM artigos WHERE referencia = @p0", ref)))
            Assert.False(TemLinha(grelha, Function(a) a.Referencia = ref))
        Finally
            ApagaProduto(ref)
        End Try
    End Sub

    <Fact>
    Public Sub J04_PesquisaEExportaProdutos()
        Dim ref = "TK" & DateTime.Now.ToString("HHmmssfff")
        Try
            Dim lista = CriaProduto(ref, "Caderno pautado", "2")
            Procura(Of WF.TextBox)(lista, "txtPesquisa").Text = "pautado"
            Avisos(Sub() Clica(Procura(Of WF.Button)(lista, "btnPesquisa")))
            Assert.Equal(1, Procura(Of WF.DataGridView)(lista, "DGProdutos").Rows.Count)
            Dim ficheiro = Path.Combine(MilaLia.Core.Web.Descargas.Pasta(), "Produtos.xls")
            If File.Exists(ficheiro) Then File.Delete(ficheiro)
            Avisos(Sub() Clica(Procura(Of WF.Button)(lista, "BtExcel")))
            Assert.True(File.Exists(ficheiro))
            Procura(Of WF.TextBox)(lista, "txtPesquisa").Text = "nada-disto"
            Avisos(Sub() Clica(Procura(Of WF.Button)(lista, "btnPesquisa")))
            Assert.Contains(_textos, Function(t) t.Contains("Não foram encontrados produtos"))
        Finally
            ApagaProduto(ref)
        End Try
    End Sub

    ''' <summary>Abre o separador Planos e cria um plano pela janela de edição.</summary>
    Private Function CriaPlano(nome As String) As WF.Control
        Dim lista = Separador("TabPlanos").Controls(0)
        Janelas("JEditarPlano",
                Sub(f)
                    Procura(Of WF.TextBox)(f, "TxtDescricao").Text = nome
                    Clica(Procura(Of WF.Button)(f, "BtGravar"))
                End Sub,
                Sub() Clica(Procura(Of WF.Button)(lista, "btAdicionar")))
        Return lista
    End Function

    Private Shared Sub ApagaPlano(nome As String)
        Escalar("DELETE FROM planospagamento WHERE nome = @p0", nome)
    End Sub

    <Fact>
    Public Sub J12_CriaPlanoDePagamento()
        Dim nome = "Plano K " & DateTime.Now.ToString("HHmmssfff")
        Try
            Dim lista = CriaPlano(nome)
            Assert.Empty(_textos)
            Assert.Equal(1L, CLng(Escalar("SELECT count(*) FROM planospagamento WHERE nome = @p0", nome)))
            Assert.True(TemLinha(Procura(Of WF.DataGridView)(lista, "DGPlanos"), Function(p) p.Nome = nome))
            CriaPlano(nome)
            Assert.Contains(_textos, Function(t) t.Contains("Já existe um plano com este nome no ano letivo selecionado"))
        Finally
            ApagaPlano(nome)
        End Try
    End Sub

    <Fact>
    Public Sub J14_RemovePlano()
        Dim nome = "Plano K " & DateTime.Now.ToString("HHmmssfff")
        Try
            Dim lista = CriaPlano(nome)
            Dim grelha = Procura(Of WF.DataGridView)(lista, "DGPlanos")
            Dim linha = grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag.Nome = nome)
            grelha.CurrentCell = linha.Cells(1)
            Avisos(Sub() ClicaCelula(grelha, linha.Index, CInt(Campo(lista, "DgImgRemover").Index)))
            Assert.Contains(_textos, Function(t) t.Contains("Deseja remover este plano?"))
            Assert.Equal(0L, CLng(Escalar("SELECT count(*) FROM planospagamento WHERE nome = @p0", nome)))
        Finally
            ApagaPlano(nome)
        End Try
    End Sub

    <Fact>
    Public Sub J18_ExportaAlunosPorPlano()
        Dim lista = Separador("TabPlanos").Controls(0)
        Dim ficheiro = Path.Combine(MilaLia.Core.Web.Descargas.Pasta(), "AlunosPorPlano.xls")
        If File.Exists(ficheiro) Then File.Delete(ficheiro)
        Avisos(Sub() Clica(Procura(Of WF.Button)(lista, "btExportarExcelAlunosPlano")))
        Assert.Empty(_textos)
        Assert.True(File.Exists(ficheiro))
    End Sub

End Class
