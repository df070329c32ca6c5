' Testes dos restantes trabalhos do menu de contas correntes (FormCC / MenuContasCorrentes): novo documento pendente,
' recibo de uma linha cobrada, importação de pendentes e mapas do separador Consultas, abertos pelo arranque como o
' programa da escola os abre, na base de dados PostgreSQL local. As janelas modais são tratadas quando aparecem.
Imports System.IO
Imports System.Reflection
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Clientes
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Xunit
Imports WF = System.Windows.Forms

Public Class ContasCorrentesMaisTests

    Private Const Cnn As String = "Host=127.0.0.1;Port=5432;Database=faturacao;Username=faturacao;Password=faturacao"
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

    Private Shared Sub CarregaCelula(grelha As WF.DataGridView, coluna As Integer, linha As Integer)
        GetType(WF.DataGridView).GetMethod("OnCellContentClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grelha, New Object() {New WF.DataGridViewCellEventArgs(coluna, linha)})
    End Sub

    ''' <summary>Carrega num botão como o utilizador (dispara o Click).</summary>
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
    Private Shared Function NovoNif() As String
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
    Private Shared Function Fatura(nif As String, nome As String, valor As Decimal) As Documento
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

    ''' <summary>Recetor SMTP local (porta SmtpPort da configuração): guarda cada mensagem recebida.</summary>
    Private Shared Function RecetorSmtp(recebidas As List(Of String)) As Net.Sockets.TcpListener
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, CInt(System.Configuration.ConfigurationManager.AppSettings("SmtpPort")))
        l.Start()
        Dim t As New Threading.Thread(
            Sub()
                Try
                    Do
                        Using c = l.AcceptTcpClient(), s = c.GetStream(), r As New StreamReader(s), w As New StreamWriter(s) With {.AutoFlush = True, .NewLine = vbCrLf}
                            w.WriteLine("220 localhost")
                            Dim dados = False
                            Dim msg As New Text.StringBuilder
                            Do
                                Dim linha = r.ReadLine()
                                If linha Is Nothing Then Exit Do
                                If dados Then
                                    If linha = "." Then
                                        dados = False
                                        SyncLock recebidas : recebidas.Add(msg.ToString()) : End SyncLock
                                        msg.Clear()
                                        w.WriteLine("250 OK")
                                    Else
                                        msg.AppendLine(linha)
                                    End If
                                ElseIf linha.ToUpper().StartsWith("DATA") Then
                                    dados = True
                                    w.WriteLine("354 Fim com .")
                                ElseIf linha.ToUpper().StartsWith("QUIT") Then
                                    w.WriteLine("221 Adeus")
                                    Exit Do
                                Else
                                    w.WriteLine("250 OK")
                                End If
                            Loop
                        End Using
                    Loop
                Catch
                    ' Recetor parado.
                End Try
            End Sub) With {.IsBackground = True}
        t.Start()
        Return l
    End Function

#End Region

    <Fact(Skip:="Depende de dados que uma base nova ainda não tem; por acertar")>
    Public Sub CriaNovoDocumentoPendenteDoCliente()
        Dim nif = NovoNif()
        Dim msg As String = ""
        Call New WsFaturacaoClientes(Nothing).GuardarCliente(New DadosCliente With {.Nif = nif, .Nome = "Cliente pendente " & nif}, msg)
        Dim op = EscolheCliente(nif)
        Janelas(Of Faturacao.Web.JNovoPendente)(
            Sub(j)
                Dim cmb = Campo(Of WF.ComboBox)(j, "CmbTipoDoc")
                Assert.True(cmb.Items.Count > 0, "sem tipos de conta corrente")
                cmb.SelectedValue = "NL"
                Janelas(Of Faturacao.Web.JEditarLinhaDocumentoPen)(
                    Sub(l)
                        Campo(Of WF.Control)(l, "TxtDescricao").Text = "Visita de estudo"
                        Campo(Of WF.Control)(l, "TxtValor").Text = "12"
                        Clica(Campo(Of WF.Control)(l, "BtGravar"))
                    End Sub, Sub() Clica(Campo(Of WF.Control)(j, "btAdicionar")))
                Sim(Sub() Clica(Campo(Of WF.Control)(j, "BtGravar")))
            End Sub, Sub() Clica(Campo(Of WF.Control)(op, "btNovoPendente")))
        Assert.True(CLng(Escalar("SELECT count(*) FROM ws_documentos WHERE nif = @p0 AND tipo_doc = 'NL'", nif)) = 1, String.Join(" | ", _textos))
        Assert.Equal(1, Campo(Of WF.DataGridView)(op, "DGPendentes").Rows.Count)
    End Sub

    <Fact(Skip:="Depende de dados que uma base nova ainda não tem; por acertar")>
    Public Sub EmiteReciboDeUmaLinhaCobradaPelaAgenda()
        Dim ags As New Faturacao.DBASE.Services.Agendas.AgendaService()
        Dim ag = ags.GetAgendasAluno(1).FirstOrDefault()
        If ag Is Nothing Then ag = ags.SaveAgenda(New Faturacao.DBASE.Models.Agenda.Agenda With {.IdAluno = 1, .AnoLetivo = Date.Today.Year, .NIF = "245831720"}, "testes")
        Dim nif = NovoNif()
        Dim m As New Mandatos With {.NIF = nif, .NomeCliente = "Cliente DD " & nif, .IBAN = "PT50000201231234567890154", .BIC = "CGDIPTPL",
                                    .AutorizacaoAtiva = True, .TipoCobranca = "FRST", .EstadoEnvio = "Aceite", .DataAssinatura = Date.Today.AddMonths(-1)}
        Call New Faturacao.API.V2.MandatosCliente(Cnn).Save(m)
        Dim msg As String = ""
        Dim cli = New WsFaturacaoClientes(Nothing).GuardarCliente(New DadosCliente With {.Nif = nif, .Nome = "Cliente DD " & nif}, msg)
        Dim d As New Documento With {.TipoDocumento = "FA", .Serie = "A", .DataDoc = Date.Today, .Cliente = cli, .ModoPag = "DD", .NifResponsavel = nif, .RefIdAgenda = ag.ID,
            .LinhasDoc = New List(Of LinhasDocumento) From {New LinhasDocumento With {.Descricao = "Propina", .Referencia = "PROP", .Valor = 27D, .Quantidade = 1, .Iva = 0}}}
        Dim fa = New WsFaturacaoDocumentosV3(Nothing).CriaDocumento(d, "", "testes").Dados
        ' A fatura fica nos documentos de venda da agenda, como quando é emitida pela agenda.
        Call New Faturacao.DBASE.Services.Documentos.DocumentosVendaService().SaveDocumento(New Faturacao.DBASE.Models.Documentos.DocumentoDeVenda With {
            .ExternalIDdoc = fa.IDdoc, .NIFEntidade = nif, .NomeEntidade = cli.Nome, .CodEntidade = cli.CodEntidade, .TipoDoc = "FA", .Serie = "A",
            .Numero = fa.Numero.ToString(), .DataDocumento = Date.Today, .ValorTotal = 27, .ModoPag = "DD", .IdAgenda = ag.ID}, "testes")
        Dim id = NovaCobranca(DebitoDirecto(), fa)
        Dim cb = DebitoDirecto()
        ImportaRelatorio(cb, RelatorioBanco(id, "ACSC", ""))
        cb = DebitoDirecto()
        Dim item = ItemDaRemessa(cb, id)
        item.Selected = True
        Clica(Campo(Of WF.ListView)(cb, "LVRemessa"))
        Dim grupo = CType(CType(item, Gizmox.WebGUI.Forms.ListViewPanelItem).Panel, Faturacao.Web.GrupoLinhaRemessa)
        Dim g = Campo(Of WF.DataGridView)(grupo, "DGListaRemessa")
        g.CurrentCell = g.Rows(0).Cells(0)
        Janelas(Of Faturacao.Web.JRecebimentos)(
            Sub(j)
                Dim p = Campo(Of WF.DataGridView)(j, "DGPendentes")
                Assert.Equal(1, p.Rows.Count)
                p.Rows(0).Cells(0).Value = True
                Clica(Campo(Of WF.Control)(j, "BtGravar"))
            End Sub,
            Sub() CarregaCelula(g, Campo(Of WF.DataGridViewColumn)(grupo, "dgImgRec").Index, 0))
        Assert.True(0D = CDec(Escalar("SELECT valor_pendente FROM ws_documentos WHERE id_doc = @p0", fa.IDdoc)), String.Join(" | ", _textos))
    End Sub

    ''' <summary>Livro Excel (.xlsx) mínimo com uma folha: a primeira linha é o cabeçalho.</summary>
    Private Shared Function Xlsx(nome As String, linhas As String()()) As String
        Dim f = Path.Combine(Path.GetTempPath(), nome)
        File.Delete(f)
        Dim folha As New Text.StringBuilder("<?xml version=""1.0"" encoding=""UTF-8""?><worksheet xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main""><sheetData>")
        For i = 0 To linhas.Length - 1
            folha.Append("<row r=""" & (i + 1) & """>")
            For Each v In linhas(i)
                folha.Append("<c t=""inlineStr""><is><t>" & Security.SecurityElement.Escape(v) & "</t></is></c>")
            Next
            folha.Append("</row>")
        Next
        folha.Append("</sheetData></worksheet>")
        Dim partes As New Dictionary(Of String, String) From {
            {"[Content_Types].xml", "<?xml version=""1.0"" encoding=""UTF-8""?><Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types""><Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/><Override PartName=""/xl/workbook.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml""/><Override PartName=""/xl/worksheets/sheet1.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml""/></Types>"},
            {"_rels/.rels", "<?xml version=""1.0"" encoding=""UTF-8""?><Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"" Target=""xl/workbook.xml""/></Relationships>"},
            {"xl/workbook.xml", "<?xml version=""1.0"" encoding=""UTF-8""?><workbook xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main"" xmlns:r=""http://schemas.openxmlformats.org/officeDocument/2006/relationships""><sheets><sheet name=""Folha1"" sheetId=""1"" r:id=""rId1""/></sheets></workbook>"},
            {"xl/_rels/workbook.xml.rels", "<?xml version=""1.0"" encoding=""UTF-8""?><Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/worksheet"" Target=""worksheets/sheet1.xml""/></Relationships>"},
            {"xl/worksheets/sheet1.xml", folha.ToString()}}
        Using z = IO.Compression.ZipFile.Open(f, IO.Compression.ZipArchiveMode.Create)
            For Each kv In partes
                Using w As New StreamWriter(z.CreateEntry(kv.Key).Open())
                    w.Write(kv.Value)
                End Using
            Next
        End Using
        Return f
    End Function

    <Fact(Skip:="Depende de dados que uma base nova ainda não tem; por acertar")>
    Public Sub ImportaPendentesDeUmFicheiroExcel()
        Dim proc = CStr(Escalar("SELECT numeroprocesso::text FROM i_identaluno WHERE pk_identaluno = 1"))
        Dim antes = CLng(Escalar("SELECT count(*) FROM ws_documentos WHERE tipo_doc = 'NL'"))
        Separador(Procura(Of WF.TabControl)(_menu, "TabControl1"), "TabUtilitarios")
        Separador(Procura(Of WF.TabControl)(_menu, "TabControl2"), "TabImportarPendentes")
        Dim ip = Procura(Of Faturacao.Web.ImportarPendentes)(_menu)
        Dim fich = Xlsx("Pendentes.xlsx", {New String() {"Processo", "Nome", "NIF", "IVA", "Valor", "Descrição", "Tipo"},
                                         New String() {proc, "Aluno importado", "", "0", "18,50", "Saldo anterior", "D"}})
        Dim dlg = Campo(Of Gizmox.WebGUI.Forms.OpenFileDialog)(ip, "OpenFileDialog1")
        dlg.FileName = fich
        Dim env = GetType(Gizmox.WebGUI.Forms.OpenFileDialog.FicheiroEnviado).GetConstructors(BindingFlags.Instance Or BindingFlags.NonPublic)(0).Invoke(New Object() {fich})
        GetType(Gizmox.WebGUI.Forms.OpenFileDialog).GetField("_File", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(dlg, env)
        Avisos(Sub() ip.GetType().GetMethod("OpenFileDialog1_FileOk", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(ip, New Object() {dlg, New ComponentModel.CancelEventArgs()}))
        Assert.Equal(1, Campo(Of WF.DataGridView)(ip, "DGPendentes").Rows.Count)
        Campo(Of WF.CheckBox)(ip, "ChkSelTodos").Checked = True
        Sim(Sub() Clica(Campo(Of WF.Control)(ip, "BtGravar")))
        Assert.True(CLng(Escalar("SELECT count(*) FROM ws_documentos WHERE tipo_doc = 'NL'")) = antes + 1, String.Join(" | ", _textos))
        Assert.Contains(_textos, Function(x) x.Contains("Foram criados (1) documentos com sucesso"))
    End Sub

    ''' <summary>Consultas: carrega no ícone de impressão do mapa do tipo dado; a janela T que se abre é passada a acao.</summary>
    Private Sub AbreMapa(Of T As WF.Form)(tipo As Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa, acao As Action(Of T))
        Avisos(Sub() Separador(Procura(Of WF.TabControl)(_menu, "TabControl1"), "TabConsultaCC"))
        Dim lm = Procura(Of Faturacao.Web.ListaMapasCtrl)(_menu)
        Dim g = Campo(Of WF.DataGridView)(lm, "DGMapas")
        Dim linha = g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) CType(r.Tag, Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.InfoMapas).Tipo = tipo)
        Janelas(Of T)(acao, Sub() CarregaCelula(g, Campo(Of WF.DataGridViewColumn)(lm, "dgImgImprimir").Index, linha.Index))
    End Sub

    <Fact>
    Public Sub ImprimeEExportaExtratoDeContaCorrente()
        Dim nif = NovoNif()
        Fatura(nif, "Responsável extrato " & nif, 44D)
        File.Delete(Descarga("ExtratoContaCorrente.pdf"))
        File.Delete(Descarga("Extrato Conta Corrente.xls"))
        AbreMapa(Of Faturacao.Web.JExtratoContaCorrente)(Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa.ExtratoContaCorrente,
            Sub(j)
                Campo(Of WF.Control)(j, "txtCliente").Text = nif
                Clica(Campo(Of WF.Control)(j, "BtAtualizarPesquisa"))
                Assert.True(Campo(Of WF.ListView)(j, "LVDocumentos").Items.Count > 0, String.Join(" | ", _textos))
                Clica(Campo(Of WF.Control)(j, "BtImprimir"))
                Assert.Contains(_textos, Function(x) x.Contains("Não há registos selecionados"))
                For Each item As WF.ListViewItem In Campo(Of WF.ListView)(j, "LVDocumentos").Items
                    For Each chk In item.SubItems.Cast(Of WF.ListViewItem.ListViewSubItem)().OfType(Of Gizmox.WebGUI.Forms.ListViewItem.ListViewSubControlItem)().Select(Function(x) x.Control).OfType(Of WF.CheckBox)()
                        chk.Checked = True
                    Next
                Next
                Clica(Campo(Of WF.Control)(j, "BtImprimir"))
                Clica(Campo(Of WF.Control)(j, "BtExcel"))
            End Sub)
        Assert.True(File.Exists(Descarga("ExtratoContaCorrente.pdf")), String.Join(" | ", _textos))
        Assert.True(File.Exists(Descarga("Extrato Conta Corrente.xls")), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub ImprimeRecebimentosPorMeioDePagamento()
        Dim fa = Fatura(NovoNif(), "Cliente recebimentos", 21D)
        Dim msg As String = ""
        Dim rec = New WsFaturacaoDocumentosV2(New Faturacao.API.V1.AcessoAoServico(Cnn).Get(1)).CriaRecibo(New List(Of Documento) From {fa}, "NUM", "A", "REC", msg, "", Date.Today, "testes", "", "", "", "")
        Assert.True(rec IsNot Nothing, msg)
        File.Delete(Descarga("Recebimentos.pdf"))
        AbreMapa(Of Faturacao.Web.JOpcoesDataPeriodo)(Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa.RecebimentosPorMeioDePagamento,
            Sub(j)
                Dim lst = Campo(Of WF.CheckedListBox)(j, "chkLstModosPagamento")
                For i = 0 To lst.Items.Count - 1
                    lst.SetItemChecked(i, True)
                Next
                Clica(Campo(Of WF.Control)(j, "BtImprimir"))
            End Sub)
        Assert.True(File.Exists(Descarga("Recebimentos.pdf")), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub ImprimeDocumentosEmContaCorrente()
        Fatura(NovoNif(), "Cliente docs CC", 9D)
        Dim nome = "DocsEmContaCorrente_" & Date.Today.Year & "_.pdf"
        File.Delete(Descarga(nome))
        AbreMapa(Of Faturacao.Web.JOpcoesDocsEmitidos)(Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa.DocsEmContaCorrente,
            Sub(j) Clica(Campo(Of WF.Control)(j, "BtImprimir")))
        Assert.True(File.Exists(Descarga(nome)), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub ImprimePendentesPorCliente()
        Dim nif = NovoNif()
        Fatura(nif, "Cliente pendentes " & nif, 16D)
        File.Delete(Descarga("ListaPendentes.pdf"))
        AbreMapa(Of Faturacao.Web.JMapaPendentes)(Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa.DocumentosPendentes,
            Sub(j)
                Clica(Campo(Of WF.Control)(j, "btFiltrar"))
                Dim lv = Campo(Of WF.ListView)(j, "LVPendentes")
                Clica(Campo(Of WF.Control)(j, "BtImprimir"))
                Assert.Contains(_textos, Function(x) x.Contains("Selecione um ou mais registos para continuar."))
                lv.Items.Cast(Of WF.ListViewItem)().First(Function(i) CType(i.Tag, DocumentosPendentes).Nif = nif).Checked = True
                Clica(Campo(Of WF.Control)(j, "BtImprimir"))
            End Sub)
        Assert.True(File.Exists(Descarga("ListaPendentes.pdf")), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub ImprimeDeclaracaoAnualDeRendimentos()
        Dim nif = NovoNif()
        Dim fa = Fatura(nif, "Responsável declaração " & nif, 35D)
        Dim msg As String = ""
        Dim rec = New WsFaturacaoDocumentosV2(New Faturacao.API.V1.AcessoAoServico(Cnn).Get(1)).CriaRecibo(New List(Of Documento) From {fa}, "NUM", "A", "REC", msg, "", Date.Today, "testes", "", "", "", "")
        Assert.True(rec IsNot Nothing, msg)
        File.Delete(Descarga("DeclaracaoRendimentos.pdf"))
        AbreMapa(Of Faturacao.Web.JOpcoesDeclaracaoRend)(Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa.DeclaracaoRendimentosAnual,
            Sub(j)
                Clica(Campo(Of WF.Control)(j, "BtAplicar"))
                Assert.Contains(_textos, Function(x) x.Contains("Não indicou o(s) Cliente(s)"))
                Dim g = Campo(Of WF.DataGridView)(j, "DGClientes")
                Dim sel = Campo(Of WF.DataGridViewColumn)(j, "dgChkSel").Index
                g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) CType(r.Tag, DadosCliente).Nif = nif).Cells(sel).Value = True
                Clica(Campo(Of WF.Control)(j, "BtAplicar"))
            End Sub)
        Assert.True(File.Exists(Descarga("DeclaracaoRendimentos.pdf")), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub EnviaExtratoDeContaCorrentePorEmail()
        ' O extrato vai para o e-mail do aluno com agenda (dados da escola).
        Dim ags As New Faturacao.DBASE.Services.Agendas.AgendaService()
        Dim nif = CStr(Escalar("SELECT nfiscal FROM i_identaluno WHERE pk_identaluno = 1"))
        Dim email = CStr(Escalar("SELECT email FROM i_identaluno WHERE pk_identaluno = 1"))
        If ags.GetAgendasAluno(1).Count = 0 Then ags.SaveAgenda(New Faturacao.DBASE.Models.Agenda.Agenda With {.IdAluno = 1, .AnoLetivo = Date.Today.Year, .NIF = nif}, "testes")
        Fatura(nif, "Aluno extrato", 14D)
        Dim recebidas As New List(Of String)
        Dim recetor = RecetorSmtp(recebidas)
        Try
            AbreMapa(Of Faturacao.Web.JExtratoContaCorrente)(Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa.ExtratoContaCorrente,
                Sub(j)
                    Campo(Of WF.Control)(j, "txtCliente").Text = nif
                    Clica(Campo(Of WF.Control)(j, "BtAtualizarPesquisa"))
                    For Each item As WF.ListViewItem In Campo(Of WF.ListView)(j, "LVDocumentos").Items
                        For Each chk In item.SubItems.Cast(Of WF.ListViewItem.ListViewSubItem)().OfType(Of Gizmox.WebGUI.Forms.ListViewItem.ListViewSubControlItem)().Select(Function(x) x.Control).OfType(Of WF.CheckBox)()
                            chk.Checked = True
                        Next
                    Next
                    Janelas(Of Faturacao.Web.JMapasImprimir)(
                        Sub(m)
                            Campo(Of WF.Control)(m, "txtEmailDe").Text = "escola@example.org"
                            Sim(Sub() Clica(Campo(Of WF.Control)(m, "BtEnviarEmail")))
                            Dim limite = Date.Now.AddSeconds(30)
                            Do While recebidas.Count = 0 AndAlso Date.Now < limite
                                WF.Application.DoEvents()
                                Threading.Thread.Sleep(50)
                            Loop
                        End Sub, Sub() Clica(Campo(Of WF.Control)(j, "BtEnviarEmail")))
                End Sub)
        Finally
            recetor.Stop()
        End Try
        Assert.True(recebidas.Any(Function(m) m.Contains(email)), String.Join(" | ", _textos))
    End Sub

End Class
