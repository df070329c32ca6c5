' Testes dos trabalhos do separador Faturação (LAgenda) do menu de um aluno: o menu é aberto pela entrada do arranque
' e os ecrãs são conduzidos como um utilizador; verifica-se o que fica na base de dados PostgreSQL.
Imports System.Configuration
Imports Faturacao.ExternalServices.Domain
Imports Xunit
Imports WF = System.Windows.Forms

Partial Public Class FaturacaoAlunoTests

    ''' <summary>As linhas da agenda do ano com esta descrição.</summary>
    Private Shared Function LinhasComDescricao(descr As String, Optional idAluno As Integer = IdAluno) As List(Of Faturacao.DBASE.Models.Agenda.LinhaAgenda)
        Dim ag As New Faturacao.DBASE.Services.Agendas.AgendaService()
        Dim agenda = ag.GetAgenda(idAluno, Faturacao.Web.SessionHelper.AnoLetivoInteiro)
        Return ag.GetLinhasAgendas(agenda.ID).FindAll(Function(l) l.Descricao = descr)
    End Function

    ''' <summary>Acrescenta uma linha pela janela JCriaLinhaAgenda (botão "+" do separador Faturação).</summary>
    Private Shared Sub CriaLinha(resp As Respondedor, lg As Object, descr As String)
        Dim apiArt As New Faturacao.API.V1.ArtigosServicos(Cnn)
        Dim art = apiArt.Get().Find(Function(a) a.Referencia = "MENSTA")
        If art Is Nothing Then
            art = New Artigos(0, "MENSTA", "Mensalidade (testes)", 100, 0, "ISE", "UN", True, "", "", False, "M07", 1, "")
            apiArt.Save(art)
        End If
        resp.Acoes("JCriaLinhaAgenda") = Sub(f)
                                             CallByName(Ctl(f, "selecaoProduto"), "SetProdutoSelecionado", CallType.Method, art.Id)
                                             Ctl(f, "TxtDescricao").Text = descr
                                             Ctl(f, "TxtValor").Text = "40"
                                             ' o primeiro clique só acerta os valores com desconto (como o utilizador vê)
                                             Clica(Ctl(f, "BtGravar"))
                                             Clica(Ctl(f, "BtGravar"))
                                         End Sub
        Clica(Ctl(lg, "BtAdicionar"))
        Espera()
    End Sub

    ' C1: "+" > JCriaLinhaAgenda acrescenta a linha à agenda do aluno.
    <Fact>
    Public Sub C1_AcrescentaLinhaAAgenda()
        Dim antes = MudaNifAluno(NifValido)
        Try
            Dim descr = "Visita de estudo " & Guid.NewGuid().ToString("N").Substring(0, 6)
            Using resp As New Respondedor()
                Dim lg = Ctl(AbreSeparador(AbreMenu(), 1), "LAgenda1")
                CriaLinha(resp, lg, descr)
                Assert.True(LinhasComDescricao(descr).Count = 1, String.Join(" / ", resp.Registo))
            End Using
        Finally
            MudaNifAluno(antes)
        End Try
    End Sub

    ''' <summary>Clica no botão da linha da agenda com esta descrição (coluna 8 editar, 9 remover), como na grelha do grupo.</summary>
    Private Shared Sub ClicaBotaoDaLinha(lg As Object, descr As String, coluna As Integer)
        For Each it As WF.ListViewItem In CType(Ctl(CType(lg, WF.Control), "LVAgenda"), WF.ListView).Items
            Dim grupo = TryCast(CallByName(it, "Panel", CallType.Get), WF.Control)
            If grupo Is Nothing Then Continue For
            For Each ln As WF.ListViewItem In CType(Ctl(grupo, "LVLinhas"), WF.ListView).Items
                If CType(ln.Tag, Faturacao.DBASE.Models.Agenda.LinhaAgenda).Descricao <> descr Then Continue For
                Dim bt = CallByName(CallByName(ln, "SubItems", CallType.Get)(coluna), "Control", CallType.Get)
                Dispara(bt, "OnClick", EventArgs.Empty)
                Espera()
                Exit Sub
            Next
        Next
        Assert.Fail("Linha não encontrada: " & descr)
    End Sub

    ' C2: o lápis da linha abre o JEditarLinhaAgenda e o novo valor fica gravado na linha.
    <Fact>
    Public Sub C2_EditaLinhaPorFaturar()
        Dim antes = MudaNifAluno(NifValido)
        Try
            Dim descr = "Seguro escolar " & Guid.NewGuid().ToString("N").Substring(0, 6)
            ' o ecrã lê as datas dd-MM-yyyy com a cultura corrente: a da escola (pt-PT)
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("pt-PT")
            Using resp As New Respondedor()
                Dim livre As Date
                resp.Acoes("JEditarLinhaAgenda") = Sub(f)
                                                       Ctl(f, "TxtDataFaturacao").Text = livre.ToString("dd-MM-yyyy")
                                                       Ctl(f, "TxtAplicavelAte").Text = livre.AddMonths(1).ToString("dd-MM-yyyy")
                                                       Ctl(f, "TxtValorSemDesconto").Text = "45"
                                                       Ctl(f, "TxtValor").Text = "45"
                                                       Clica(Ctl(f, "BtGravar"))
                                                       If Not f.IsDisposed Then Clica(Ctl(f, "BtGravar"))
                                                   End Sub
                Dim lg = Ctl(AbreSeparador(AbreMenu(), 1), "LAgenda1")
                CriaLinha(resp, lg, descr)
                ' um dia do ano letivo sem outra linha do mesmo produto (a mesma data seria recusada como repetida)
                Dim ln = LinhasComDescricao(descr).Single()
                Dim ag As New Faturacao.DBASE.Services.Agendas.AgendaService()
                livre = New Date(Faturacao.Web.SessionHelper.AnoLetivoInteiro, 9, 1)
                While ag.ExisteLinhaAgenda(ln.AgendaID, ln.IdPlano, ln.IdProduto, livre, ln.ID)
                    livre = livre.AddDays(1)
                End While
                ClicaBotaoDaLinha(lg, descr, 8)
                Assert.True(LinhasComDescricao(descr).Single().Valor = 45, String.Join(" / ", resp.Registo))
                Assert.Equal(livre, LinhasComDescricao(descr).Single().DataFaturacaoEsperada.Date)
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
            MudaNifAluno(antes)
        End Try
    End Sub

    ' C3: o caixote da linha, depois de "Deseja Eliminar?", apaga a linha e regista-o no log.
    <Fact>
    Public Sub C3_RemoveLinhaPorFaturar()
        Dim antes = MudaNifAluno(NifValido)
        Try
            Dim descr = "Cacifo " & Guid.NewGuid().ToString("N").Substring(0, 6)
            Using resp As New Respondedor()
                Dim lg = Ctl(AbreSeparador(AbreMenu(), 1), "LAgenda1")
                CriaLinha(resp, lg, descr)
                Assert.Equal(1, LinhasComDescricao(descr).Count)
                ClicaBotaoDaLinha(lg, descr, 9)
                Espera()
                Assert.True(resp.Mostrou("YN: Deseja Eliminar?"), String.Join(" / ", resp.Registo))
                Assert.Empty(LinhasComDescricao(descr))
            End Using
        Finally
            MudaNifAluno(antes)
        End Try
    End Sub

    ' C5: as linhas marcadas são faturadas: JDadosFaturar > DocumentosService.CriaDocumentoVendaAgenda > JResultadosFaturacao.
    <Fact>
    Public Sub C5_FaturaAsLinhasMarcadasDaAgenda()
        ' o aluno 3 (NIF válido), que já tem agenda nos testes do processamento: o aluno 1 fica com linhas por faturar
        ' (as notas de crédito do C8 copiam-nas) e o aluno 2 sem agenda (validações do menu de vendas)
        Const Aluno3 As Integer = 3
        SeriesComunicadas()
        Dim descr = "Material escolar " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Using resp As New Respondedor()
            resp.Acoes("JDadosFaturar") = Sub(f)
                                              ' a linha não é de um plano: sem série escolhida a emissão é recusada
                                              Clica(Ctl(f, "BtFaturar"))
                                              ' fatura-recibo (venda a dinheiro), com a primeira série e o primeiro modo de pagamento
                                              f.Activate()
                                              Dim tipo = CType(Ctl(f, "CmbTipoDoc"), WF.ComboBox)
                                              tipo.Focus()
                                              tipo.SelectedValue = "FR"
                                              Dim cmb = CType(Ctl(f, "cmbSerie"), WF.ComboBox)
                                              cmb.Focus()
                                              cmb.SelectedIndex = 0
                                              Dim modo = CType(Ctl(f, "cmbModoPag"), WF.ComboBox)
                                              If modo.Items.Count > 0 Then modo.SelectedIndex = 0
                                              Clica(Ctl(f, "BtFaturar"))
                                          End Sub
            Dim lg = Ctl(AbreSeparador(AbreMenu(idAluno:=Aluno3), 1), "LAgenda1")
            CriaLinha(resp, lg, descr)
            Clica(Ctl(lg, "BtSelecionar"))
            Clica(Ctl(lg, "BtFaturar"))
            Espera()
            Assert.True(resp.Mostrou("W: A série '' não é válida para o tipo de documento"), String.Join(" / ", resp.Registo))
            Assert.True(resp.Mostrou("YN: Deseja Criar Documentos?"), String.Join(" / ", resp.Registo))
            Assert.True(resp.Mostrou("Janela: JResultadosFaturacao"), String.Join(" / ", resp.Registo))
            Dim ln = LinhasComDescricao(descr, Aluno3).Single()
            Assert.NotEqual("", ln.IDdoc)
            Assert.Equal(1, CInt(MilaLia.Core.SQL.Q(Cnn, "SELECT COUNT(*) FROM ws_documentos WHERE id_doc = @id AND tipo_doc = 'FR'",
                                                  MilaLia.Core.SQL.Parameter("id", ln.IDdoc)).Rows(0)(0)))
        End Using
    End Sub

    ' C4 (utilizador Inovar): "M" > JMultiproduto recusa linhas sem referência, guarda o lançamento tipo
    ' (JEditarDescricao), volta a carregá-lo (JLancTipoMultiProduto) e aplica as suas linhas à agenda.
    <Fact>
    Public Sub C4_AplicaVariosProdutosDeUmLancamentoTipo()
        Dim antes = MudaNifAluno(NifValido)
        Dim nome = "Lanche " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Try
            Using resp As New Respondedor()
                resp.Acoes("JEditarDescricao") = Sub(f)
                                                     Ctl(f, "txtDescricao").Text = nome
                                                     Clica(Ctl(f, "BtGravar"))
                                                 End Sub
                resp.Acoes("JLancTipoMultiProduto") = Sub(f)
                                                          Dim cb = CType(Ctl(f, "cmbDescricao"), WF.ComboBox)
                                                          cb.Focus()
                                                          cb.SelectedIndex = cb.FindStringExact(nome)
                                                          Clica(Ctl(f, "BtOk"))
                                                      End Sub
                resp.Acoes("JMultiproduto") = Sub(f)
                                                  Dim g = CType(Ctl(f, "DGLinhas"), WF.DataGridView)
                                                  Clica(Ctl(f, "btGravar"))
                                                  Clica(Ctl(f, "btAdicionar"))
                                                  Clica(Ctl(f, "btGravar"))
                                                  g.Rows(0).Cells("dgtReferencia").Value = "ALMOCO"
                                                  Clica(Ctl(f, "btGuardarLancamento"))
                                                  g.Rows.Clear()
                                                  Clica(Ctl(f, "btLancamentosGravados"))
                                                  Assert.Equal(1, g.Rows.Count)
                                                  Clica(Ctl(f, "btGravar"))
                                              End Sub
                Dim lg = Ctl(AbreSeparador(AbreMenu(inovar:=True), 1), "LAgenda1")
                ' a agenda do ano existe desde que o separador Financeiro abriu
                Dim almocos = LinhasComDescricao("Almoço").Count
                Clica(Ctl(lg, "BtMultiproduto"))
                Espera()
                Assert.True(resp.Mostrou("W: Não existem produtos para gravar na agenda"), String.Join(" / ", resp.Registo))
                Assert.True(resp.Mostrou("W: Existem linhas com produtos sem referência"), String.Join(" / ", resp.Registo))
                Assert.True(resp.Mostrou("W: Gravado com sucesso"), String.Join(" / ", resp.Registo))
                Assert.True(LinhasComDescricao("Almoço").Count = almocos + 1, String.Join(" / ", resp.Registo))
            End Using
        Finally
            Dim prods As New Faturacao.DBASE.Services.ProdutosGeralService
            For Each lt In prods.GetListaLancTipoMultiProduto(Faturacao.Web.SessionHelper.AnoLetivoInteiro).FindAll(Function(x) x.Descricao = nome)
                prods.RemoveLancTipoMultiProduto(lt.ID)
            Next
            Faturacao.Web.SessionHelper.TipoUtilizadorInovar = False
            MudaNifAluno(antes)
        End Try
    End Sub

    ''' <summary>Emite (FA ou FR) as linhas por faturar da agenda pelo botão "F" (JDadosFaturar), como no C5.</summary>
    Private Shared Sub FaturaLinhasLAgenda(resp As Respondedor, lg As Object, Optional tipoDoc As String = "FA")
        SeriesComunicadas()
        resp.Acoes("JDadosFaturar") = Sub(f)
                                          f.Activate()
                                          Dim tipo = CType(Ctl(f, "CmbTipoDoc"), WF.ComboBox)
                                          tipo.Focus()
                                          tipo.SelectedValue = tipoDoc
                                          Dim cmb = CType(Ctl(f, "cmbSerie"), WF.ComboBox)
                                          cmb.Focus()
                                          cmb.SelectedIndex = 0
                                          Dim modo = CType(Ctl(f, "cmbModoPag"), WF.ComboBox)
                                          If modo.Items.Count > 0 Then modo.SelectedIndex = 0
                                          Clica(Ctl(f, "BtFaturar"))
                                      End Sub
        Clica(Ctl(lg, "BtSelecionar"))
        Clica(Ctl(lg, "BtFaturar"))
        Espera()
    End Sub

    ' C6: nos resultados da faturação da agenda, a impressora da linha (JOcoesImpressao) descarrega o PDF e envia-o por
    ' e-mail, e "I" (JOcoesVia) junta os documentos marcados num só PDF.
    <Fact>
    Public Sub C6_ImprimeEEnviaOsDocumentosEmitidos()
        Dim recebidas As New List(Of String)
        Dim recetor = ContasCorrentesTests.RecetorSmtp(recebidas)
        Dim pasta = MilaLia.Core.Web.Descargas.Pasta()
        For Each nome In {"Documento.pdf", "Documentos.pdf"}
            IO.File.Delete(IO.Path.Combine(pasta, nome))
        Next
        Try
            Using resp As New Respondedor()
                resp.Acoes("JOcoesImpressao") = Sub(f)
                                                    CType(Ctl(f, "ChkEnviarEmail"), WF.CheckBox).Checked = True
                                                    Ctl(f, "TxtDE").Text = "secretaria@escola-demo.example.org"
                                                    Ctl(f, "TxtPara").Text = ""
                                                    Clica(Ctl(f, "BtImprimir"))
                                                    Ctl(f, "TxtPara").Text = "encarregado.c6@example.org"
                                                    Clica(Ctl(f, "BtImprimir"))
                                                End Sub
                resp.Acoes("JOcoesVia") = Sub(f) Clica(Ctl(f, "BtConfirmar"))
                resp.Acoes("JResultadosFaturacao") = Sub(f)
                                                         ClicaIcone(Ctl(f, "DGResultados"), 0, "dgImgImprimir")
                                                         Clica(Ctl(f, "BtImprimirTodos"))
                                                     End Sub
                Dim lg = Ctl(AbreSeparador(AbreMenu(idAluno:=3), 1), "LAgenda1")
                CriaLinha(resp, lg, "Transporte " & Guid.NewGuid().ToString("N").Substring(0, 6))
                FaturaLinhasLAgenda(resp, lg)
                Assert.True(resp.Mostrou("W: Existem destinatários sem email preenchido"), String.Join(" / ", resp.Registo))
                Assert.True(resp.Mostrou("W: Email Enviado"), String.Join(" / ", resp.Registo))
            End Using
            Assert.True(IO.File.Exists(IO.Path.Combine(pasta, "Documento.pdf")))
            Assert.True(IO.File.Exists(IO.Path.Combine(pasta, "Documentos.pdf")))
            Assert.Contains(recebidas, Function(m) m.Contains("encarregado.c6@example.org"))
        Finally
            recetor.Stop()
        End Try
    End Sub

    ''' <summary>"NV" > JProcessarNotasCredito: sem linhas, com valor inválido e, por fim, a nota de crédito de 10 para a linha faturada com esta descrição.</summary>
    Private Shared Sub NotaCreditoDeValorLAgenda(resp As Respondedor, lg As Object, descr As String)
        resp.Acoes("JListarGenerico") = Sub(f) Clica(Ctl(f, "btOk"))
        resp.Acoes("JProcessarNotasCredito") = Sub(f)
                                                   Clica(Ctl(f, "BtGravar"))
                                                   For Each r As WF.DataGridViewRow In CType(Ctl(f, "DGLinhas"), WF.DataGridView).Rows
                                                       r.Cells("dgChkProcessar").Value = (CStr(r.Cells("dgTDescricao").Value) = descr)
                                                   Next
                                                   Ctl(f, "txtValor").Text = "dez"
                                                   Clica(Ctl(f, "BtGravar"))
                                                   Ctl(f, "txtValor").Text = "10"
                                                   Dim cmb = CType(Ctl(f, "cmbSerie"), WF.ComboBox)
                                                   If cmb.SelectedIndex < 0 Then cmb.SelectedIndex = 0
                                                   Clica(Ctl(f, "BtGravar"))
                                               End Sub
        Clica(Ctl(lg, "BtNotasCreditoValor"))
        Espera()
    End Sub

    ' C9: "NV" > JProcessarNotasCredito cria, para a linha faturada marcada, a nota de crédito do valor indicado
    ' (pré-visualizada no JListarGenerico) e marca a linha da agenda com ela.
    <Fact>
    Public Sub C9_EmiteNotaDeCreditoDeValorFixo()
        Dim descr = "Prolongamento " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Using resp As New Respondedor()
            Dim lg = Ctl(AbreSeparador(AbreMenu(idAluno:=3), 1), "LAgenda1")
            CriaLinha(resp, lg, descr)
            FaturaLinhasLAgenda(resp, lg)
            NotaCreditoDeValorLAgenda(resp, lg, descr)
            Assert.True(resp.Mostrou("W: Não indicou as linhas que pretende criar notas de crédito"), String.Join(" / ", resp.Registo))
            Assert.True(resp.Mostrou("W: O valor não é válido"), String.Join(" / ", resp.Registo))
            Assert.True(resp.Mostrou("Janela: JResultadosFaturacao"), String.Join(" / ", resp.Registo))
            Dim ln = LinhasComDescricao(descr, 3).Single()
            Assert.False(String.IsNullOrEmpty(ln.IdDocNC), String.Join(" / ", resp.Registo))
            Assert.Equal(10.0, CDbl(MilaLia.Core.SQL.Q(Cnn, "SELECT total_documento FROM ws_documentos WHERE id_doc = @id AND tipo_doc = 'NC'",
                                                       MilaLia.Core.SQL.Parameter("id", ln.IdDocNC)).Rows(0)(0)))
            ' a linha fica com o valor creditado, que o grupo da nota de crédito na agenda soma
            Assert.Equal(10.0, ln.ValorNC)
            Dim grupo = CType(Ctl(CType(lg, WF.Control), "LVAgenda"), WF.ListView).Items.Cast(Of WF.ListViewItem)().
                First(Function(it) CType(it.Tag, Faturacao.DBASE.Services.Agendas.LinhaAgendaAgrupada).SaoNotasDeCredito AndAlso
                                   CType(it.Tag, Faturacao.DBASE.Services.Agendas.LinhaAgendaAgrupada).Linhas.Exists(Function(l) l.IdDocNC = ln.IdDocNC))
            Assert.Equal(10D, Decimal.Parse(grupo.SubItems(3).Text.Split(" "c)(0)))
        End Using
    End Sub

    ''' <summary>O recibo que o programa de faturação passa para a fatura indicada (como o da conta corrente).</summary>
    Private Shared Function ReciboDaFaturaLAgenda(idFatura As String) As Documento
        Dim ws As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(New Faturacao.API.V1.AcessoAoServico(Cnn).Get(1))
        Dim msg = ""
        Dim rec = ws.CriaRecibo(New List(Of Documento) From {New Documento With {.IDdoc = idFatura, .TotalDocumento = 10}}, "NUM", "A", "REC", msg, "", Date.Today, "testes", "", "", "", "")
        Assert.True(rec IsNot Nothing, msg)
        Return rec
    End Function

    ' C10: "LN" > JListaNotasCredito e "R" > JLiquidacoes listam as notas de crédito e os recibos da agenda; a impressora
    ' da linha (JOcoesImpressao) descarrega o PDF e o recibo segue por e-mail.
    <Fact>
    Public Sub C10_ListaEImprimeNotasDeCreditoERecibos()
        Dim recebidas As New List(Of String)
        Dim recetor = ContasCorrentesTests.RecetorSmtp(recebidas)
        Dim pasta = MilaLia.Core.Web.Descargas.Pasta()
        Dim descr = "Ginástica " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim nc As Faturacao.DBASE.Models.Documentos.DocumentoDeVenda = Nothing
        Dim rec As Recibos = Nothing
        Try
            Using resp As New Respondedor()
                Dim lg = Ctl(AbreSeparador(AbreMenu(idAluno:=3), 1), "LAgenda1")
                CriaLinha(resp, lg, descr)
                FaturaLinhasLAgenda(resp, lg)
                NotaCreditoDeValorLAgenda(resp, lg, descr)
                Dim ln = LinhasComDescricao(descr, 3).Single()
                Dim idNc = ln.IdDocNC
                ' o recibo da fatura, passado na conta corrente (FormCC) e registado na agenda
                Dim recibo = ReciboDaFaturaLAgenda(ln.IDdoc)
                Call New Faturacao.DBASE.Services.Documentos.DocumentosLiquidacaoService().GravaReciboLinhas(recibo, ln.AgendaID, False, New Faturacao.API.V1.AcessoAoServico(Cnn).Get(1), "testes")
                resp.Acoes("JOcoesImpressao") = Sub(f)
                                                    If rec Is Nothing Then Clica(Ctl(f, "BtImprimir")) : Exit Sub
                                                    CType(Ctl(f, "ChkEnviarEmail"), WF.CheckBox).Checked = True
                                                    Ctl(f, "TxtDE").Text = "secretaria@escola-demo.example.org"
                                                    Ctl(f, "TxtPara").Text = "recibos.c10@example.org"
                                                    Clica(Ctl(f, "BtImprimir"))
                                                End Sub
                resp.Acoes("JListaNotasCredito") = Sub(f)
                                                       Dim g = CType(Ctl(f, "DGNotasCredito"), WF.DataGridView)
                                                       Dim i = g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) CType(r.Tag, Faturacao.DBASE.Models.Documentos.DocumentoDeVenda).ExternalIDdoc = idNc).Index
                                                       nc = CType(g.Rows(i).Tag, Faturacao.DBASE.Models.Documentos.DocumentoDeVenda)
                                                       ClicaIcone(g, i, "dgImgImprimir")
                                                   End Sub
                resp.Acoes("JLiquidacoes") = Sub(f)
                                                 Dim g = CType(Ctl(f, "DGLiquidacoes"), WF.DataGridView)
                                                 rec = CType(g.Rows(g.Rows.Count - 1).Tag, Recibos)
                                                 ClicaIcone(g, g.Rows.Count - 1, "dgImgImprimir")
                                             End Sub
                Clica(Ctl(lg, "BtListaNotasCredito"))
                Clica(Ctl(lg, "BtRecibos"))
                Espera()
                Assert.True(nc IsNot Nothing AndAlso rec IsNot Nothing, String.Join(" / ", resp.Registo))
                Assert.True(resp.Mostrou("W: Email Enviado"), String.Join(" / ", resp.Registo))
            End Using
            Assert.True(IO.File.Exists(IO.Path.Combine(pasta, "NotaCredito.pdf")))
            Assert.True(IO.File.Exists(IO.Path.Combine(pasta, rec.NifEntidade & "-" & rec.TipoDoc & rec.Serie & rec.Numero & ".pdf")))
            Assert.Contains(recebidas, Function(m) m.Contains("recibos.c10@example.org"))
        Finally
            recetor.Stop()
        End Try
    End Sub

    ' C11 (utilizador Inovar): "D" > JGestaoDocumentos pede o documento a anular, anula a fatura escolhida depois de
    ' confirmado, no programa de faturação e na agenda (a linha volta a estar por faturar).
    <Fact>
    Public Sub C11_AnulaFaturaNaGestaoDeDocumentos()
        Dim descr = "Explicações " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Try
            Using resp As New Respondedor()
                Dim lg = Ctl(AbreSeparador(AbreMenu(inovar:=True, idAluno:=3), 1), "LAgenda1")
                CriaLinha(resp, lg, descr)
                FaturaLinhasLAgenda(resp, lg)
                Dim idFa = LinhasComDescricao(descr, 3).Single().IDdoc
                resp.Acoes("JGestaoDocumentos") = Sub(f)
                                                      Dim g = CType(Ctl(f, "DGDocumentos"), WF.DataGridView)
                                                      g.CurrentCell = Nothing
                                                      Clica(Ctl(f, "btnAnularDocumento"))
                                                      Dim i = g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) CType(r.Tag, Faturacao.DBASE.Models.Documentos.DocumentoDeVenda).ExternalIDdoc = idFa).Index
                                                      g.CurrentCell = g.Rows(i).Cells(1)
                                                      Clica(Ctl(f, "btnAnularDocumento"))
                                                  End Sub
                Clica(Ctl(lg, "BtDocumentos"))
                Espera()
                Assert.True(resp.Mostrou("W: Indique o Documento que pretende Anular"), String.Join(" / ", resp.Registo))
                Assert.True(resp.Mostrou("YN: Deseja Anular o Documento "), String.Join(" / ", resp.Registo))
                Assert.True(CBool(MilaLia.Core.SQL.Q(Cnn, "SELECT anulado FROM ws_documentos WHERE id_doc = @id", MilaLia.Core.SQL.Parameter("id", idFa)).Rows(0)(0)))
                Assert.True(String.IsNullOrEmpty(LinhasComDescricao(descr, 3).Single().IDdoc), String.Join(" / ", resp.Registo))
            End Using
        Finally
            Faturacao.Web.SessionHelper.TipoUtilizadorInovar = False
        End Try
    End Sub

    ' C12: "DD" > JDadosDocumento corrige o registo do documento da linha faturada escolhida na agenda, depois de
    ' recusar a data mal escrita.
    <Fact>
    Public Sub C12_CorrigeORegistoDoDocumentoDaLinha()
        Dim descr = "Visita " & Guid.NewGuid().ToString("N").Substring(0, 6)
        ' o ecrã lê as datas dd-MM-yyyy com a cultura corrente: a da escola (pt-PT)
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("pt-PT")
        Try
            Using resp As New Respondedor()
                resp.Acoes("JDadosDocumento") = Sub(f)
                                                    Dim data = Ctl(f, "txtDataDoc").Text
                                                    Ctl(f, "txtDataDoc").Text = "31-02-2026"
                                                    Clica(Ctl(f, "BtGravar"))
                                                    Ctl(f, "txtDataDoc").Text = data
                                                    Ctl(f, "txtNomeCli").Text = "Cliente corrigido"
                                                    Clica(Ctl(f, "BtGravar"))
                                                End Sub
                Dim lg = Ctl(AbreSeparador(AbreMenu(idAluno:=3), 1), "LAgenda1")
                CriaLinha(resp, lg, descr)
                FaturaLinhasLAgenda(resp, lg)
                Dim idFa = LinhasComDescricao(descr, 3).Single().IDdoc
                Dim lv = CType(Ctl(CType(lg, WF.Control), "LVAgenda"), WF.ListView)
                lv.Items.Cast(Of WF.ListViewItem)().First(Function(it) TypeOf it.Tag Is Faturacao.DBASE.Services.Agendas.LinhaAgendaAgrupada AndAlso
                                                             CType(it.Tag, Faturacao.DBASE.Services.Agendas.LinhaAgendaAgrupada).Linhas(0).IDdoc = idFa).Selected = True
                Clica(Ctl(lg, "BtDadosDocumento"))
                Espera()
                Assert.True(resp.Mostrou("W: A data de documento não é válida"), String.Join(" / ", resp.Registo))
                Assert.Equal("Cliente corrigido", New Faturacao.DBASE.Services.Documentos.DocumentosVendaService().GetDocumento(idFa).NomeEntidade)
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        End Try
    End Sub

    ' C13: "T" > JErrosTotalLinhaAgendaDocumento lista a linha faturada cujo valor já não bate com o documento, sugere o
    ' valor do documento e grava-o depois de confirmado.
    <Fact>
    Public Sub C13_CorrigeOValorDaLinhaPeloTotalDoDocumento()
        Dim descr = "Teatro " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Using resp As New Respondedor()
            Dim lg = Ctl(AbreSeparador(AbreMenu(idAluno:=3), 1), "LAgenda1")
            CriaLinha(resp, lg, descr)
            FaturaLinhasLAgenda(resp, lg)
            ' o valor da linha faturada deixa de bater com o do documento
            Dim ln = LinhasComDescricao(descr, 3).Single()
            Dim certo = ln.Valor
            ln.Valor = certo + 7
            Call New Faturacao.DBASE.Services.Agendas.AgendaService().SaveLinhaAgenda(ln, "testes")
            resp.Acoes("JErrosTotalLinhaAgendaDocumento") = Sub(f)
                                                                Dim marca = Sub()
                                                                                For Each r As WF.DataGridViewRow In CType(Ctl(f, "DGDados"), WF.DataGridView).Rows
                                                                                    If TypeOf r.Tag Is Faturacao.DBASE.Models.Agenda.LinhaAgenda AndAlso CType(r.Tag, Faturacao.DBASE.Models.Agenda.LinhaAgenda).ID = ln.ID Then r.Cells("dgChkSelProd").Value = True
                                                                                Next
                                                                            End Sub
                                                                Clica(Ctl(f, "btAtualizar"))
                                                                Clica(Ctl(f, "btGravar"))
                                                                marca()
                                                                Clica(Ctl(f, "btSugerirCorrecao"))
                                                                ' a grelha refeita com as sugestões volta a ter as linhas por marcar
                                                                marca()
                                                                Clica(Ctl(f, "btGravar"))
                                                            End Sub
            Clica(Ctl(lg, "BtErrosTotais"))
            Espera()
            Assert.True(resp.Mostrou("W: Indique os produtos que pretende corrigir o valor para que o valor fique correto com o total do documento"), String.Join(" / ", resp.Registo))
            Assert.True(resp.Mostrou("YN: Confirma que pretende corrigir o valor dos produtos selecionados?"), String.Join(" / ", resp.Registo))
            Assert.Equal(certo, LinhasComDescricao(descr, 3).Single().Valor)
        End Using
    End Sub

    ' C15: a impressora de uma linha faturada da agenda (GrupoLinhaAgenda > JOcoesImpressao) descarrega o documento
    ' da linha (Fatura.pdf).
    <Fact>
    Public Sub C15_DescarregaODocumentoDaLinhaFaturada()
        Dim descr = "Robótica " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim fatura = IO.Path.Combine(MilaLia.Core.Web.Descargas.Pasta(), "Fatura.pdf")
        IO.File.Delete(fatura)
        Using resp As New Respondedor()
            resp.Acoes("JOcoesImpressao") = Sub(f) Clica(Ctl(f, "BtImprimir"))
            Dim lg = Ctl(AbreSeparador(AbreMenu(idAluno:=3), 1), "LAgenda1")
            CriaLinha(resp, lg, descr)
            FaturaLinhasLAgenda(resp, lg)
            ClicaBotaoDaLinha(lg, descr, 10)
            Assert.True(IO.File.Exists(fatura), String.Join(" / ", resp.Registo))
        End Using
    End Sub

End Class
