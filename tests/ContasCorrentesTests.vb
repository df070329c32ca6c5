' Testes dos trabalhos do menu de contas correntes (FormCC / MenuContasCorrentes), abertos pelo arranque como o
' programa da escola os abre, na base de dados PostgreSQL local. As janelas modais que os ecrãs abrem são tratadas
' quando aparecem.
Imports System.IO
Imports System.Reflection
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Clientes
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Xunit
Imports WF = System.Windows.Forms

Partial Public Class ContasCorrentesTests
    Implements IDisposable

    Private Shared ReadOnly Cnn As String = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
    Private ReadOnly _menu As Faturacao.Web.MenuContasCorrentes
    Private ReadOnly _janela As WF.Form
    Private ReadOnly _textos As New List(Of String)

    Public Sub New()
        Host.Programa.CriaContexto()
        Dim ecra = Host.Programa.AbreEntrada(New String() {"FormCC"})
        _janela = TryCast(ecra, WF.Form)
        _janela.Show()
        _menu = Procura(Of Faturacao.Web.MenuContasCorrentes)(_janela)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _janela.Close()
    End Sub

#Region "Ajudas"

    Private Shared Sub CarregaCelula(grelha As WF.DataGridView, coluna As Integer, linha As Integer)
        GetType(WF.DataGridView).GetMethod("OnCellContentClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grelha, New Object() {New WF.DataGridViewCellEventArgs(coluna, linha)})
    End Sub

    Private Sub Separador(tabs As WF.TabControl, nome As String)
        tabs.SelectedTab = tabs.TabPages.Cast(Of WF.TabPage)().First(Function(p) p.Name = nome)
        WF.Application.DoEvents()
    End Sub

    ''' <summary>Nível da chamada de Janelas mais interior: só ela trata as janelas que se abrem.</summary>
    Private _nivel As Integer

    ''' <summary>
    ''' Enquanto corre, cada janela modal que se abre é passada a acao (se for do tipo T) e fechada;
    ''' o texto das outras (avisos) fica em _textos e elas são fechadas. A acao corre fora do relógio
    ''' (BeginInvoke), para que as janelas que ela própria abre também sejam tratadas.
    ''' </summary>
    Private Sub Janelas(Of T As WF.Form)(acao As Action(Of T), corre As Action)
        _nivel += 1
        Dim meu = _nivel
        Dim ctx = System.Web.HttpContext.Current
        Dim tratadas As New HashSet(Of WF.Form)(WF.Application.OpenForms.Cast(Of WF.Form)())
        Dim tm As New WF.Timer With {.Interval = 50}
        AddHandler tm.Tick,
            Sub()
                If _nivel <> meu Then Return
                For Each f In WF.Application.OpenForms.Cast(Of WF.Form)().ToList()
                    If f Is _janela OrElse Not f.Visible OrElse Not f.Modal OrElse tratadas.Contains(f) Then Continue For
                    tratadas.Add(f)
                    If TypeOf f Is T AndAlso acao IsNot Nothing Then
                        Dim janela = f
                        f.BeginInvoke(New Action(
                            Sub()
                                System.Web.HttpContext.Current = ctx
                                Try
                                    acao(CType(janela, T))
                                Catch ex As Exception
                                    _textos.Add(ex.ToString())
                                End Try
                                If Not janela.IsDisposed AndAlso janela.Visible Then janela.Close()
                            End Sub))
                        Continue For
                    ElseIf TypeOf f Is TaskBarEx.FrmProgressBar Then
                        tratadas.Remove(f)
                        Continue For
                    Else
                        _textos.Add(TextoDe(f))
                    End If
                    If Not f.IsDisposed AndAlso f.Visible Then f.Close()
                Next
            End Sub
        tm.Start()
        Try
            corre()
        Finally
            tm.Stop()
            _nivel -= 1
        End Try
    End Sub

    Private Sub Avisos(corre As Action)
        Janelas(Of WF.Form)(Nothing, corre)
    End Sub

    Private Shared Function Descarga(nome As String) As String
        Return Path.Combine(MilaLia.Core.Web.Descargas.Pasta(), nome)
    End Function

    Private Shared Function Escalar(sql As String, ParamArray valores() As Object) As Object
        Using c As New Npgsql.NpgsqlConnection(Cnn)
            c.Open()
            Using cmd As New Npgsql.NpgsqlCommand(sql, c)
                For i = 0 To valores.Length - 1
                    cmd.Parameters.AddWithValue("p" & i, valores(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>NIF português válido e novo (dígito de controlo certo), para um cliente só deste teste.</summary>
    Friend Shared Function NovoNif() As String
        Dim r As New Random(Guid.NewGuid().GetHashCode())
        Dim b = "2" & r.Next(1000000, 9999999).ToString()
        Dim soma = 0
        For i = 0 To 7
            soma += CInt(b(i).ToString()) * (9 - i)
        Next
        Dim d = 11 - (soma Mod 11)
        If d >= 10 Then d = 0
        Return b & d
    End Function

    ''' <summary>Emite uma fatura de hoje no programa de faturação para o NIF dado.</summary>
    Friend Shared Function Fatura(nif As String, nome As String, valor As Decimal) As Documento
        Dim msg As String = ""
        Dim cli = New WsFaturacaoClientes(Nothing).GuardarCliente(New DadosCliente With {.Nif = nif, .Nome = nome}, msg)
        Dim d As New Documento With {.TipoDocumento = "FA", .Serie = "A", .DataDoc = Date.Today, .Cliente = cli,
            .LinhasDoc = New List(Of LinhasDocumento) From {New LinhasDocumento With {.Descricao = "Propina", .Referencia = "PROP", .Valor = valor, .Quantidade = 1, .Iva = 0}}}
        Dim r = New WsFaturacaoDocumentosV3(Nothing).CriaDocumento(d, "", "testes")
        Assert.True(r.Success, r.Message)
        Return r.Dados
    End Function

    ''' <summary>Operações conta corrente: escolhe o cliente pelo "..." (JListaClientes) como o utilizador.</summary>
    Private Function EscolheCliente(nif As String) As Faturacao.Web.OperacoesContaCorrente
        Dim op = Procura(Of Faturacao.Web.OperacoesContaCorrente)(_menu)
        Janelas(Of Faturacao.Web.JListaClientes)(
            Sub(j)
                Dim g = Campo(Of WF.DataGridView)(j, "DGClientes")
                Dim linha = g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(x) CType(x.Tag, DadosCliente).Nif = nif)
                g.CurrentCell = linha.Cells(1)
                Clica(Campo(Of WF.Control)(j, "BtAplicar"))
            End Sub, Sub() Clica(Campo(Of WF.Control)(op, "BtProcCliente")))
        Return op
    End Function


    ''' <summary>Responde "Sim" às perguntas (MyYesOrNoMessageBox) enquanto corre; os outros avisos ficam em _textos.</summary>
    Private Sub Sim(corre As Action)
        Janelas(Of Faturacao.Web.MyYesOrNoMessageBox)(Sub(j) Clica(Campo(Of WF.Control)(j, "btnSim")), corre)
    End Sub

    ''' <summary>Fatura a pagar por débito direto, com o mandato ativo do cliente (gravado pela API dos mandatos).</summary>
    Private Shared Function FaturaDD(nif As String, valor As Decimal) As Documento
        Dim m As New Mandatos With {.NIF = nif, .NomeCliente = "Cliente DD " & nif, .IBAN = "PT50000201231234567890154", .BIC = "CGDIPTPL",
                                    .AutorizacaoAtiva = True, .TipoCobranca = "FRST", .EstadoEnvio = "Aceite", .DataAssinatura = Date.Today.AddMonths(-1)}
        Dim api As New Faturacao.API.V2.MandatosCliente(Cnn)
        m = api.Save(m)
        Dim msg As String = ""
        Dim cli = New WsFaturacaoClientes(Nothing).GuardarCliente(New DadosCliente With {.Nif = nif, .Nome = "Cliente DD " & nif}, msg)
        Dim d As New Documento With {.TipoDocumento = "FA", .Serie = "A", .DataDoc = Date.Today, .Cliente = cli, .ModoPag = "DD", .NifResponsavel = nif,
            .LinhasDoc = New List(Of LinhasDocumento) From {New LinhasDocumento With {.Descricao = "Propina", .Referencia = "PROP", .Valor = valor, .Quantidade = 1, .Iva = 0}}}
        Dim r = New WsFaturacaoDocumentosV3(Nothing).CriaDocumento(d, "", "testes")
        Assert.True(r.Success, r.Message)
        Return r.Dados
    End Function

    ''' <summary>Débito Directo: abre o separador e devolve o ecrã das cobranças.</summary>
    Private Function DebitoDirecto() As Faturacao.Web.CobrancasBancarias
        Separador(Procura(Of WF.TabControl)(_menu, "TabControl1"), "TabDD")
        Return Procura(Of Faturacao.Web.CobrancasBancarias)(_menu)
    End Function

    ''' <summary>Cria a cobrança (JCriarRemBancariaDocs) do documento dado, como o utilizador, e devolve o id da remessa.</summary>
    Private Function NovaCobranca(cb As Faturacao.Web.CobrancasBancarias, doc As Documento) As Integer
        Janelas(Of Faturacao.Web.JCriarRemBancariaDocs)(
            Sub(j)
                Dim g = Campo(Of WF.DataGridView)(j, "DGListaDocumentos")
                Dim linha = g.Rows.Cast(Of WF.DataGridViewRow)().FirstOrDefault(Function(x) CType(x.Tag, Documento).IDdoc = doc.IDdoc)
                Assert.True(linha IsNot Nothing, String.Join(" / ", g.Rows.Cast(Of WF.DataGridViewRow)().Select(Function(x) String.Join(";", x.Cells.Cast(Of WF.DataGridViewCell)().Select(Function(c) CStr(c.FormattedValue))))))
                Dim usar = Campo(Of WF.DataGridViewColumn)(j, "dgChkUsar").Index
                Assert.False(linha.Cells(usar).ReadOnly, "linha sem mandato")
                linha.Cells(usar).Value = True
                Campo(Of WF.DateTimePicker)(j, "dtDataNovaCobranca").Value = Date.Today.AddDays(14)
                Sim(Sub() Clica(Campo(Of WF.Control)(j, "BtCriarCobranca")))
            End Sub, Sub() Clica(Campo(Of WF.Control)(cb, "btNovasCobrancas")))
        Dim id = Escalar("SELECT max(idremessa) FROM linhasremessa WHERE iddocorig = @p0", doc.IDdoc)
        Assert.True(id IsNot Nothing AndAlso Not IsDBNull(id), String.Join(" | ", _textos))
        Return CInt(id)
    End Function

    ''' <summary>A linha da lista de cobranças (LVRemessa) da remessa dada.</summary>
    Private Shared Function ItemDaRemessa(cb As Faturacao.Web.CobrancasBancarias, id As Integer) As WF.ListViewItem
        Dim lv = Campo(Of WF.ListView)(cb, "LVRemessa")
        Return lv.Items.Cast(Of WF.ListViewItem)().First(Function(i) CType(i.Tag, Faturacao.RemessaBancaria).Id = id)
    End Function

    ''' <summary>Os controlos (botões, caixas) que a linha da cobrança mostra nas suas colunas.</summary>
    Private Shared Function ControlosDoItem(item As WF.ListViewItem) As List(Of WF.Control)
        Return item.SubItems.Cast(Of WF.ListViewItem.ListViewSubItem)().OfType(Of Gizmox.WebGUI.Forms.ListViewItem.ListViewSubControlItem)().
            Select(Function(s) s.Control).ToList()
    End Function

    ''' <summary>Relatório de retorno do banco (pain.002 num zip) para a transação dada da remessa.</summary>
    Private Shared Function RelatorioBanco(idRemessa As Integer, estadoTx As String, motivo As String) As String
        Dim msgId = CStr(Escalar("SELECT msg_id FROM ficheiros_sepa_gerados WHERE id_remessa = @p0 ORDER BY id DESC LIMIT 1", idRemessa))
        Dim xml = CStr(Escalar("SELECT xml FROM ficheiros_sepa_gerados WHERE id_remessa = @p0 ORDER BY id DESC LIMIT 1", idRemessa))
        Dim e2e = Text.RegularExpressions.Regex.Match(xml, "<EndToEndId>([^<]*)</EndToEndId>").Groups(1).Value
        Dim rsn = If(motivo = "", "", "<StsRsnInf><Rsn><Cd>" & motivo & "</Cd></Rsn></StsRsnInf>")
        Dim rel = "<?xml version=""1.0"" encoding=""UTF-8""?><Document xmlns=""urn:iso:std:iso:20022:tech:xsd:pain.002.001.03""><CstmrPmtStsRpt>" &
                  "<GrpHdr><MsgId>RET1</MsgId></GrpHdr><OrgnlGrpInfAndSts><OrgnlMsgId>" & msgId & "</OrgnlMsgId><OrgnlMsgNmId>pain.008.001.02</OrgnlMsgNmId>" &
                  "<GrpSts>PART</GrpSts></OrgnlGrpInfAndSts><OrgnlPmtInfAndSts><TxInfAndSts><OrgnlEndToEndId>" & e2e & "</OrgnlEndToEndId><TxSts>" & estadoTx & "</TxSts>" &
                  rsn & "</TxInfAndSts></OrgnlPmtInfAndSts></CstmrPmtStsRpt></Document>"
        Dim zip = Path.Combine(Path.GetTempPath(), "retorno" & idRemessa & ".zip")
        File.Delete(zip)
        Using z = IO.Compression.ZipFile.Open(zip, IO.Compression.ZipArchiveMode.Create)
            Using w As New StreamWriter(z.CreateEntry("relatorio.xml").Open())
                w.Write(rel)
            End Using
        End Using
        Return zip
    End Function

    ''' <summary>Importar relatórios: o ficheiro escolhido na janela de abrir ficheiro é o dado.</summary>
    Private Sub ImportaRelatorio(cb As Faturacao.Web.CobrancasBancarias, ficheiro As String)
        Dim dlg = Campo(Of Gizmox.WebGUI.Forms.OpenFileDialog)(cb, "OpenFileDialog1")
        dlg.FileName = ficheiro
        Dim env = GetType(Gizmox.WebGUI.Forms.OpenFileDialog.FicheiroEnviado).GetConstructors(BindingFlags.Instance Or BindingFlags.NonPublic)(0).Invoke(New Object() {ficheiro})
        GetType(Gizmox.WebGUI.Forms.OpenFileDialog).GetField("_File", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(dlg, env)
        Avisos(Sub() cb.GetType().GetMethod("OpenFileDialog1_FileOk", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(cb, New Object() {dlg, New ComponentModel.CancelEventArgs()}))
    End Sub

    Private Shared Function DadosRemessa(id As Integer) As String
        Return CStr(Escalar("SELECT dados FROM remessasbanco WHERE id = @p0", id))
    End Function

#End Region

    <Fact>
    Public Sub RegularizaPendentesDoClienteComRecibo()
        Dim nif = NovoNif()
        Dim fa = Fatura(nif, "Cliente CC recibo", 80D)
        ' Registada como as vendas avulsas (Vendas (Outros)): documento de venda sem agenda.
        Call New Faturacao.DBASE.Services.Documentos.DocumentosVendaService().SaveDocumento(
            New Faturacao.DBASE.Models.Documentos.DocumentoDeVenda With {.ExternalIDdoc = fa.IDdoc, .TipoDoc = fa.TipoDocumento, .Serie = fa.Serie, .Numero = fa.Numero.ToString()}, "testes")
        Dim op = EscolheCliente(nif)
        Dim g = Campo(Of WF.DataGridView)(op, "DGPendentes")
        Assert.Equal(1, g.Rows.Count)
        g.Rows(0).Cells(0).Value = True
        Avisos(Sub() Clica(Campo(Of WF.Control)(op, "BtGravar")))
        Assert.True(0D = CDec(Escalar("SELECT valor_pendente FROM ws_documentos WHERE id_doc = @p0", fa.IDdoc)), String.Join(" | ", _textos))
        Assert.Equal(1L, CLng(Escalar("SELECT count(*) FROM ws_documentos WHERE nif = @p0 AND tipo_doc = 'REC'", nif)))
    End Sub

    <Fact>
    Public Sub RegularizarSemLinhasMarcadasAvisa()
        Dim nif = NovoNif()
        Fatura(nif, "Cliente CC sem linhas", 10D)
        Dim op = EscolheCliente(nif)
        Avisos(Sub() Clica(Campo(Of WF.Control)(op, "BtGravar")))
        Assert.Contains(_textos, Function(t) t.Contains("Indique os documentos que pretende regularizar"))
    End Sub

    <Fact>
    Public Sub CriaCobrancaSepaDosDocumentosEmDebitoDireto()
        Dim nif = NovoNif()
        Dim fa = FaturaDD(nif, 55D)
        Dim cb = DebitoDirecto()
        Dim id = NovaCobranca(cb, fa)
        Dim xml = CStr(Escalar("SELECT xml FROM ficheiros_sepa_gerados WHERE id_remessa = @p0 ORDER BY id DESC LIMIT 1", id))
        Assert.Contains("<InstdAmt Ccy=""EUR"">55.00</InstdAmt>", xml)
        Assert.Equal("RCUR", New Faturacao.API.V2.MandatosCliente(Cnn).GetNIFAtivo(nif).TipoCobranca)
    End Sub

    <Fact>
    Public Sub ListaCobrancasEExportaExcel()
        Dim nif = NovoNif()
        Dim id = NovaCobranca(DebitoDirecto(), FaturaDD(nif, 20D))
        Dim cb = DebitoDirecto()
        Dim lv = Campo(Of WF.ListView)(cb, "LVRemessa")
        Assert.Contains(lv.Items.Cast(Of WF.ListViewItem)(), Function(i) CType(i.Tag, Faturacao.RemessaBancaria).Id = id)
        File.Delete(Descarga("Cobrança bancária.xls"))
        Avisos(Sub() Clica(Campo(Of WF.Control)(cb, "btExcel")))
        Assert.True(File.Exists(Descarga("Cobrança bancária.xls")), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub DescarregaFicheiroSepaDaCobranca()
        Dim id = NovaCobranca(DebitoDirecto(), FaturaDD(NovoNif(), 31D))
        Dim cb = DebitoDirecto()
        Dim nome = CStr(Escalar("SELECT nome_ficheiro FROM ficheiros_sepa_gerados WHERE id_remessa = @p0 ORDER BY id DESC LIMIT 1", id))
        Dim bt = ControlosDoItem(ItemDaRemessa(cb, id)).First(Function(c) TypeOf c Is WF.Button AndAlso c.Text = "")
        Avisos(Sub() Clica(bt))
        Assert.True(File.Exists(Descarga(nome)), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub ImportaRelatorioDoBancoEAtualizaAsCobrancas()
        Dim id = NovaCobranca(DebitoDirecto(), FaturaDD(NovoNif(), 33D))
        Dim cb = DebitoDirecto()
        ImportaRelatorio(cb, RelatorioBanco(id, "RJCT", "AM04"))
        Dim dados = DadosRemessa(id)
        Assert.Contains("""CodigoReversao"":""AM04""", dados)
        Assert.Contains("""RespCodigoMsgCabecalho"":""PART""", dados)
        Assert.Equal(True, Escalar("SELECT rejeitada FROM linhasremessa WHERE idremessa = @p0", id))
        ImportaRelatorio(cb, Path.ChangeExtension(RelatorioBanco(id, "RJCT", "AM04"), ".txt"))
        Assert.Contains(_textos, Function(t) t.Contains("Indique o ficheiro no formato .zip"))
    End Sub

    <Fact>
    Public Sub MarcaCobrancaComoTotalmenteRejeitada()
        Dim id = NovaCobranca(DebitoDirecto(), FaturaDD(NovoNif(), 12D))
        Dim cb = DebitoDirecto()
        Dim chk = ControlosDoItem(ItemDaRemessa(cb, id)).OfType(Of WF.CheckBox)().First(Function(c) c.Visible)
        Clica(chk)
        Assert.Contains("""TotalmenteRejeitada"":true", DadosRemessa(id))
    End Sub

    <Fact>
    Public Sub EmiteRecibosDasCobrancasEfetuadas()
        Assert.True(New WsFaturacaoDocumentosV3(Nothing).ComunicarSeries(New Faturacao.API.V1.AcessoAoServico(Cnn).GetListaSeries(), "escola", "senha").Success)
        Dim fa = FaturaDD(NovoNif(), 41D)
        Dim id = NovaCobranca(DebitoDirecto(), fa)
        Dim cb = DebitoDirecto()
        ImportaRelatorio(cb, RelatorioBanco(id, "ACSC", ""))
        Janelas(Of Faturacao.Web.JReciboPagamentoEmMassa)(
            Sub(j)
                Dim g = Campo(Of WF.DataGridView)(j, "DG")
                Dim sel = Campo(Of WF.DataGridViewColumn)(j, "dgChkSel").Index
                For Each r As WF.DataGridViewRow In g.Rows
                    r.Cells(sel).Value = (CType(r.Tag, DocumentosHistorico).Iddoc = fa.IDdoc)
                Next
                Clica(Campo(Of WF.Control)(j, "BtGravar"))
            End Sub, Sub() Clica(Campo(Of WF.Control)(cb, "btRecibos")))
        Assert.True(0D = CDec(Escalar("SELECT valor_pendente FROM ws_documentos WHERE id_doc = @p0", fa.IDdoc)), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub RemoveLinhaDaCobranca()
        Dim id = NovaCobranca(DebitoDirecto(), FaturaDD(NovoNif(), 17D))
        Dim cb = DebitoDirecto()
        Dim item = ItemDaRemessa(cb, id)
        Dim lv = Campo(Of WF.ListView)(cb, "LVRemessa")
        item.Selected = True
        Clica(lv)
        Dim grupo = CType(CType(item, Gizmox.WebGUI.Forms.ListViewPanelItem).Panel, Faturacao.Web.GrupoLinhaRemessa)
        Assert.True(grupo.Visible)
        Dim g = Campo(Of WF.DataGridView)(grupo, "DGListaRemessa")
        g.CurrentCell = g.Rows(0).Cells(0)
        Sim(Sub() CarregaCelula(g, Campo(Of WF.DataGridViewColumn)(grupo, "dgImgRemover").Index, 0))
        Assert.Contains(_textos, Function(t) t.Contains("Removido"))
        Assert.Equal(0L, CLng(Escalar("SELECT count(*) FROM linhasremessa WHERE idremessa = @p0", id)))
    End Sub

    <Fact>
    Public Sub RecobraDocumentosRejeitados()
        Dim fa = FaturaDD(NovoNif(), 23D)
        Dim id = NovaCobranca(DebitoDirecto(), fa)
        Dim cb = DebitoDirecto()
        ImportaRelatorio(cb, RelatorioBanco(id, "RJCT", "MS02"))
        Janelas(Of Faturacao.Web.JCriarRemBancaria)(
            Sub(j)
                Dim g = Campo(Of WF.DataGridView)(j, "DGListaDocumentos")
                Dim usar = Campo(Of WF.DataGridViewColumn)(j, "dgChkUsar").Index
                For Each r As WF.DataGridViewRow In g.Rows
                    r.Cells(usar).Value = (CType(r.Tag, Faturacao.LinhasRemessasBanc).IDDocOrig = fa.IDdoc)
                Next
                Sim(Sub() Clica(Campo(Of WF.Control)(j, "BtCriarCobranca")))
            End Sub, Sub() Clica(Campo(Of WF.Control)(cb, "btReCobrarInvalidas")))
        Assert.True(CLng(Escalar("SELECT count(*) FROM linhasremessa WHERE iddocorig = @p0 AND idremessa > @p1", fa.IDdoc, id)) = 1, String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub LancaPendenteOutros()
        Dim nif = NovoNif()
        Dim msg As String = ""
        Call New WsFaturacaoClientes(Nothing).GuardarCliente(New DadosCliente With {.Nif = nif, .Nome = "Cliente outros " & nif}, msg)
        Separador(Procura(Of WF.TabControl)(_menu, "TabControl1"), "TabUtilitarios")
        Separador(Procura(Of WF.TabControl)(_menu, "TabControl2"), "TabPendentesOutros")
        Dim np = Procura(Of Faturacao.Web.NovoPendenteOutros)(_menu)
        Janelas(Of Faturacao.Web.JListaClientes)(
            Sub(j)
                Dim g = Campo(Of WF.DataGridView)(j, "DGClientes")
                g.CurrentCell = g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(x) CType(x.Tag, DadosCliente).Nif = nif).Cells(1)
                Clica(Campo(Of WF.Control)(j, "BtAplicar"))
            End Sub, Sub() Clica(Campo(Of WF.Control)(np, "BtProcesso")))
        Avisos(Sub() Clica(Campo(Of WF.Control)(np, "BtCriarDoc")))
        Assert.Contains(_textos, Function(t) t.Contains("Não existem linhas para criar o documento"))
        Janelas(Of Faturacao.Web.JEditarLinhaDocumentoPen)(
            Sub(j)
                Campo(Of WF.Control)(j, "TxtDescricao").Text = "Material escolar"
                Campo(Of WF.Control)(j, "TxtValor").Text = "15"
                Clica(Campo(Of WF.Control)(j, "BtGravar"))
            End Sub, Sub() Clica(Campo(Of WF.Control)(np, "btAdicionar")))
        Sim(Sub() Clica(Campo(Of WF.Control)(np, "BtCriarDoc")))
        Assert.True(CLng(Escalar("SELECT count(*) FROM ws_documentos WHERE nif = @p0", nif)) = 1, String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub ConsultasListaOsMapasDeContaCorrente()
        Avisos(Sub() Separador(Procura(Of WF.TabControl)(_menu, "TabControl1"), "TabConsultaCC"))
        Dim g = Campo(Of WF.DataGridView)(Procura(Of Faturacao.Web.ListaMapasCtrl)(_menu), "DGMapas")
        Assert.True(g.Rows.Count > 0, String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub ExtratoMostraOsDocumentosDoCliente()
        Dim nif = NovoNif()
        Dim doc = Fatura(nif, "Responsável grupo " & nif, 37D)
        Dim linhas As New List(Of String)
        AbreMapa(Of Faturacao.Web.JExtratoContaCorrente)(Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa.ExtratoContaCorrente,
            Sub(j)
                Campo(Of WF.Control)(j, "txtCliente").Text = nif
                Clica(Campo(Of WF.Control)(j, "BtAtualizarPesquisa"))
                ' Carregar no cliente abre o painel com os seus documentos (GrupoLinhaExtratoConta).
                Dim lv = Campo(Of WF.ListView)(j, "LVDocumentos")
                Dim item = CType(lv.Items(0), Gizmox.WebGUI.Forms.ListViewPanelItem)
                item.Selected = True
                GetType(WF.Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(lv, New Object() {EventArgs.Empty})
                Dim grupo = CType(item.Panel, Faturacao.Web.GrupoLinhaExtratoConta)
                Assert.True(grupo.Visible)
                For Each l As WF.ListViewItem In Campo(Of WF.ListView)(grupo, "LVLinhas").Items
                    linhas.Add(String.Join(" ", l.SubItems.Cast(Of WF.ListViewItem.ListViewSubItem)().Select(Function(x) x.Text)))
                Next
            End Sub)
        Assert.True(linhas.Count = 1, String.Join(" | ", linhas.Concat(_textos)))
        Assert.Contains(doc.Numero.ToString(), linhas(0))
        Assert.Contains(37D.ToString("F"), linhas(0))
    End Sub

    <Fact>
    Public Sub CobrancaComIbanInvalidoListaOsErros()
        ' Fatura em débito direto de um cliente cujo mandato tem o IBAN errado.
        Dim nif = NovoNif()
        Dim cnnIdent = Faturacao.Web.ApplicationHelper.GetCnnStrIdent()
        Call New Faturacao.API.V2.MandatosCliente(cnnIdent).Save(New Mandatos With {.NIF = nif, .NomeCliente = "Cliente DD " & nif, .IBAN = "PT50000201231234567890199", .BIC = "CGDIPTPL",
                                    .AutorizacaoAtiva = True, .TipoCobranca = "FRST", .EstadoEnvio = "Aceite", .DataAssinatura = Date.Today.AddMonths(-1)})
        Dim msg As String = ""
        Dim cli = New WsFaturacaoClientes(Nothing).GuardarCliente(New DadosCliente With {.Nif = nif, .Nome = "Cliente DD " & nif}, msg)
        Dim fa = New WsFaturacaoDocumentosV3(Nothing).CriaDocumento(New Documento With {.TipoDocumento = "FA", .Serie = "A", .DataDoc = Date.Today, .Cliente = cli, .ModoPag = "DD", .NifResponsavel = nif,
            .LinhasDoc = New List(Of LinhasDocumento) From {New LinhasDocumento With {.Descricao = "Propina", .Referencia = "PROP", .Valor = 21D, .Quantidade = 1, .Iva = 0}}}, "", "testes").Dados
        ' Novas cobranças: marca a fatura e cria a cobrança; a validação das contas mostra os erros (JListarMensagensTexto).
        Janelas(Of Faturacao.Web.JCriarRemBancariaDocs)(
            Sub(j)
                Dim g = Campo(Of WF.DataGridView)(j, "DGListaDocumentos")
                Dim linha = g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(x) CType(x.Tag, Documento).IDdoc = fa.IDdoc)
                linha.Cells(Campo(Of WF.DataGridViewColumn)(j, "dgChkUsar").Index).Value = True
                Campo(Of WF.DateTimePicker)(j, "dtDataNovaCobranca").Value = Date.Today.AddDays(14)
                Sim(Sub() Clica(Campo(Of WF.Control)(j, "BtCriarCobranca")))
            End Sub, Sub() Clica(Campo(Of WF.Control)(DebitoDirecto(), "btNovasCobrancas")))
        Assert.Contains(_textos, Function(t) t.Contains("Existem erros na validação dos débitos diretos.") AndAlso t.Contains("O NIF " & nif & " tem o IBAN inválido"))
    End Sub

End Class
