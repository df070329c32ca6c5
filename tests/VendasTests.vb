' Testes dos trabalhos do menu de vendas (FormVendas / MenuVendas), abertos pelo arranque como o programa da escola
' os abre, na base de dados PostgreSQL local. As janelas modais que os ecrãs abrem são tratadas quando aparecem.
Imports System.IO
Imports System.Reflection
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Clientes
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Xunit
Imports WF = System.Windows.Forms

Public Class VendasTests

    Private ReadOnly _menu As Faturacao.Web.MenuVendas
    Private ReadOnly _janela As WF.Form
    Private ReadOnly _textos As New List(Of String)

    Public Sub New()
        Host.Programa.CriaContexto()
        Dim ecra = Host.Programa.AbreEntrada(New String() {"FormVendas"})
        _janela = TryCast(ecra, WF.Form)
        _janela.Show()
        _menu = Procura(Of Faturacao.Web.MenuVendas)(_janela)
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

    Private Shared Function Campo(Of T)(obj As Object, nome As String) As T
        Dim f = obj.GetType().GetField(nome, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.IgnoreCase)
        If f IsNot Nothing Then Return CType(f.GetValue(obj), T)
        Return CType(obj.GetType().GetProperty(nome, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.IgnoreCase).GetValue(obj), T)
    End Function

    ''' <summary>Carrega num botão como o utilizador (dispara o Click).</summary>
    Private Shared Sub CarregaCelula(grelha As WF.DataGridView, coluna As Integer, linha As Integer)
        GetType(WF.DataGridView).GetMethod("OnCellContentClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grelha, New Object() {New WF.DataGridViewCellEventArgs(coluna, linha)})
    End Sub

    Private Shared Sub Clica(botao As WF.Control)
        GetType(WF.Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(botao, New Object() {EventArgs.Empty})
    End Sub

    Private Sub Separador(tabs As WF.TabControl, nome As String)
        tabs.SelectedTab = tabs.TabPages.Cast(Of WF.TabPage)().First(Function(p) p.Name = nome)
        WF.Application.DoEvents()
    End Sub

    Private Shared Function TextoDe(c As WF.Control) As String
        Dim s = c.Text
        For Each f As WF.Control In c.Controls
            s &= " " & TextoDe(f)
        Next
        Return s
    End Function

    ''' <summary>
    ''' Enquanto corre, cada janela modal que se abre é passada a acao (se for do tipo T) e fechada;
    ''' o texto das outras (avisos) fica em _textos e elas são fechadas.
    ''' </summary>
    Private Sub Janelas(Of T As WF.Form)(acao As Action(Of T), corre As Action)
        Dim tratadas As New HashSet(Of WF.Form)
        Dim ctx = System.Web.HttpContext.Current
        Dim olha As WF.MethodInvoker =
            Sub()
                System.Web.HttpContext.Current = ctx
                For Each f In WF.Application.OpenForms.Cast(Of WF.Form)().ToList()
                    If f Is _janela OrElse Not f.Visible OrElse Not f.Modal OrElse tratadas.Contains(f) OrElse TypeOf f Is TaskBarEx.FrmProgressBar Then Continue For
                    tratadas.Add(f)
                    File.AppendAllText("/tmp/vx/trace.txt", Date.Now.ToString("HH:mm:ss.fff") & " " & f.GetType().Name & " " & f.Text & vbLf)
                    If TypeOf f Is T AndAlso acao IsNot Nothing Then
                        Try
                            acao(CType(f, T))
                        Catch ex As Exception
                            _textos.Add("ERRO " & ex.ToString())
                        End Try
                    Else
                        _textos.Add(TextoDe(f))
                    End If
                    If Not f.IsDisposed AndAlso f.Visible Then f.Close()
                Next
            End Sub
        ' O relógio corre noutro fio e pede a verificação ao fio dos ecrãs, que a faz mesmo dentro de janelas modais.
        Using tm As New System.Threading.Timer(Sub(x) If _janela.IsHandleCreated Then _janela.BeginInvoke(olha), Nothing, 100, 100)
            corre()
        End Using
        WF.Application.DoEvents()
    End Sub

    Private Sub Avisos(corre As Action)
        Janelas(Of WF.Form)(Nothing, corre)
    End Sub

    Private Shared Function Descarga(nome As String) As String
        Return Path.Combine(MilaLia.Core.Web.Descargas.Pasta(), nome)
    End Function

    ''' <summary>Emite uma fatura de hoje no programa de faturação para o NIF dado.</summary>
    Private Shared Function Fatura(nif As String, nome As String, valor As Decimal) As Documento
        Dim msg As String = ""
        Dim cli = New WsFaturacaoClientes(Nothing).GuardarCliente(New DadosCliente With {.Nif = nif, .Nome = nome}, msg)
        Dim d As New Documento With {.TipoDocumento = "FA", .Serie = "A", .DataDoc = Date.Today, .Cliente = cli,
            .LinhasDoc = New List(Of LinhasDocumento) From {New LinhasDocumento With {.Descricao = "Propina", .Referencia = "PROP", .Valor = valor, .Quantidade = 1, .Iva = 0}}}
        Dim r = New WsFaturacaoDocumentosV3(Nothing).CriaDocumento(d, "", "testes")
        Assert.True(r.Success, r.Message)
        Return r.Dados
    End Function

#End Region

    <Fact>
    Public Sub MenuAbreComOsSeparadoresDoUtilizador()
        Dim tabs = Procura(Of WF.TabControl)(_menu, "TabControl1")
        Dim nomes = tabs.TabPages.Cast(Of WF.TabPage)().Select(Function(p) p.Name).ToList()
        ' Alunos, Utilitários e Auxilios escondidos; Multas só com configuração de multas.
        Assert.DoesNotContain("TabPageAlunos", nomes)
        Assert.DoesNotContain("TabUtilitarios", nomes)
        Assert.Contains("TabPageValidacoes", nomes)
        For Each p In nomes.ToList()
            Avisos(Sub() Separador(tabs, p))
        Next
        Assert.Empty(_textos)
    End Sub

    Private Function Consulta(nome As String) As WF.TabPage
        Separador(Procura(Of WF.TabControl)(_menu, "TabControl1"), "TabConsulta")
        Dim tabs2 = Procura(Of WF.TabControl)(_menu, "TabControl2")
        Separador(tabs2, nome)
        Return tabs2.SelectedTab
    End Function

    <Fact>
    Public Sub AnaliseDeVendasListaOsDocumentosDoPeriodoEExportaExcel()
        Dim doc = Fatura("245831726", "Ana Sofia Martins", 123.45D)
        Dim analise = Procura(Of Faturacao.Web.AnaliseVendasLiquidacao)(Consulta("TabEstatistica"))
        Procura(Of WF.DateTimePicker)(analise, "DpDataInicio").Value = Date.Today
        Procura(Of WF.DateTimePicker)(analise, "DpDataFim").Value = Date.Today
        Avisos(Sub() Clica(Procura(Of WF.Button)(analise, "BtAtualizarPesquisa")))
        Assert.Empty(_textos)
        Dim grelha = Procura(Of WF.DataGridView)(analise, "DGDocumentos")
        Assert.Contains(grelha.Rows.Cast(Of WF.DataGridViewRow)(), Function(r) CStr(r.Cells("dgtDocumento").Value).Contains(doc.Numero.ToString()) AndAlso CStr(r.Cells("dgtValor").FormattedValue).Contains("123"))

        File.Delete(Descarga("VendasLiquidacao.xls"))
        Janelas(Of Faturacao.Web.JOpcoesEstatisticasVendasLiquid)(
            Sub(j) Clica(Procura(Of WF.Button)(j, "BtImprimir")),
            Sub() Clica(Procura(Of WF.Button)(analise, "BtExcel")))
        Assert.True(File.Exists(Descarga("VendasLiquidacao.xls")), String.Join(" | ", _textos))
    End Sub

    ''' <summary>Carrega no ícone de imprimir do mapa com a descrição dada e trata a janela de opções T.</summary>
    Private Sub Mapa(Of T As WF.Form)(descricao As String, acao As Action(Of T))
        Dim lista = Procura(Of Faturacao.Web.ListaMapasCtrl)(Consulta("TabMapas"))
        Dim grelha = Procura(Of WF.DataGridView)(lista, "DGMapas")
        Dim linha = grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = descricao)
        Janelas(Of T)(acao, Sub() CarregaCelula(grelha, grelha.Columns("dgImgImprimir").Index, linha.Index))
    End Sub

    Private Shared Function Novo(nome As String) As String
        Dim f = Descarga(nome)
        File.Delete(f)
        Return f
    End Function

    <Fact>
    Public Sub EstatisticaDeVendasPedeTiposEGeraPdf()
        Fatura("213456781", "Bruno Miguel Costa", 50D)
        Dim antes = Date.Now.AddSeconds(-1)
        Mapa(Of Faturacao.Web.JOpcoesEstatisticas)("Estatísticas de vendas",
            Sub(j)
                Dim tipos = Procura(Of WF.CheckedListBox)(j, "chkLstTiposDoc")
                For i = 0 To tipos.Items.Count - 1 : tipos.SetItemChecked(i, False) : Next
                Clica(Procura(Of WF.Button)(j, "BtImprimir"))
                Assert.Contains(_textos, Function(x) x.Contains("Indique os tipos de documento a considerar para o mapa"))
                For i = 0 To tipos.Items.Count - 1 : tipos.SetItemChecked(i, True) : Next
                Clica(Procura(Of WF.Button)(j, "BtImprimir"))
            End Sub)
        Dim pdf = Directory.GetFiles(MilaLia.Core.Web.Descargas.Pasta(), "EstatVendas_*.pdf").Where(Function(f) File.GetLastWriteTime(f) >= antes)
        Assert.True(pdf.Count() = 1, String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub PendentesFiltraEImprimeOsClientesEscolhidos()
        Fatura("232115479", "Carla Martins", 77D)
        Dim pdf = Novo("ListaPendentes.pdf")
        Mapa(Of Faturacao.Web.JMapaPendentes)("Documentos pendentes",
            Sub(j)
                Clica(Procura(Of WF.Button)(j, "btFiltrar"))
                Dim lv = Procura(Of WF.ListView)(j, "LVPendentes")
                Assert.Contains(lv.Items.Cast(Of WF.ListViewItem)(), Function(it) CType(it.Tag, DocumentosPendentes).Nif = "232115479")
                For Each it As WF.ListViewItem In lv.Items : it.Checked = False : Next
                Clica(Procura(Of WF.Button)(j, "BtImprimir"))
                Assert.Contains(_textos, Function(x) x.Contains("Selecione um ou mais registos para continuar."))
                lv.Items.Cast(Of WF.ListViewItem)().First(Function(it) CType(it.Tag, DocumentosPendentes).Nif = "232115479").Checked = True
                Clica(Procura(Of WF.Button)(j, "BtImprimir"))
            End Sub)
        Assert.True(File.Exists(pdf), String.Join(" | ", _textos))
    End Sub

End Class
