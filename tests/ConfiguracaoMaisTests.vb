' Tests of more jobs of the configuration menu (FormConf / MenuConfiguracao): document types,
' e-mail messages per type and access to the invoicing service, opened by the start as the school's
' program opens them (an Inovar user, who sees these tabs and buttons), on the local PostgreSQL database.
Imports System.IO
Imports System.Reflection
Imports Xunit
Imports WF = System.Windows.Forms

Public Class ConfiguracaoMaisTests
    Inherits TestesDoMenuConfiguracao

    Public Sub New()
        MyBase.New("FormConf", "inovar")
    End Sub

    ''' <summary>Runs acao and at the end puts the access data (record 1) back as it was.</summary>
    Private Shared Sub RepoeAcesso(acao As Action)
        ' The original text is read before acao runs, so the Finally can write it back exactly,
        ' even when an assertion inside acao throws.
        Dim original = Escalar("SELECT dados FROM acessoservico WHERE id = 1")
        Try
            acao()
        Finally
            Escalar("UPDATE acessoservico SET dados = @p0 WHERE id = 1", original)
            ' Called after the row is restored, as J05 also does after changing the row directly,
            ' so the program's state follows the table and later tests do not see values this test
            ' saved.
            Faturacao.Web.ApplicationHelper.SetDadosAcesso()
        End Try
    End Sub

    <Fact>
    Public Sub J20_CriaTipoDeDocumento()
        RepoeAcesso(
            Sub()
                ' The tab page's first control is the embedded screen, and all its buttons and
                ' grids are searched from it.
                Dim ctrl = Separador("TabDocumentosSeries").Controls(0)
                ' The same fill action runs twice: first it creates KFT, then it tries to create
                ' the same code again.
                Dim preenche As Action(Of WF.Form) =
                    Sub(f)
                        Procura(Of WF.TextBox)(f, "txtCodigo").Text = "KFT"
                        Procura(Of WF.TextBox)(f, "txtDescricao").Text = "Fatura de teste"
                        For Each nome In {"cmbTipo", "cmbModulo", "cmbNatureza"}
                            Dim cb = Procura(Of WF.ComboBox)(f, nome)
                            ' Only a combo with nothing selected is changed, and it gets its last
                            ' item. A default the dialog already picked is kept.
                            If cb.SelectedIndex < 0 Then cb.SelectedIndex = cb.Items.Count - 1
                        Next
                        Clica(Procura(Of WF.Button)(f, "btGravar"))
                    End Sub
                Janelas("JEditarTipoDocumentos", preenche, Sub() Clica(Procura(Of WF.Button)(ctrl, "btNovoTipoDoc")))
                ' Document types are stored inside the JSON text of acessoservico record 1, so a
                ' substring match on the serialized property proves the save.
                Assert.Contains("""CodTipoDoc"":""KFT""", CStr(Escalar("SELECT dados FROM acessoservico WHERE id = 1")))
                ' The same code again: the check's warning.
                Janelas("JEditarTipoDocumentos", preenche, Sub() Clica(Procura(Of WF.Button)(ctrl, "btNovoTipoDoc")))
                ' The second save of KFT must be refused with the duplicate-code message rather
                ' than stored twice.
                Assert.Contains(_textos, Function(t) t.Contains("Já existe um tipo de documento com este código KFT"))
                ' Editing a type (FA): the dialog opens with its type selected, so it saves.
                Dim g = Procura(Of WF.DataGridView)(ctrl, "DGTipoDocs")
                ' Each row's Tag holds the type object, read late-bound. The index of the FA row
                ' is used to click that row's edit-image cell.
                Dim linha = g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag.CodTipoDoc = "FA").Index
                Janelas("JEditarTipoDocumentos", Sub(f)
                                                     Procura(Of WF.TextBox)(f, "txtDescricao").Text = "Fatura editada"
                                                     Clica(Procura(Of WF.Button)(f, "btGravar"))
                                                 End Sub, Sub() ClicaCelula(g, linha, g.Columns("dgImgEditarTipo").Index))
                ' The edited description reaching record 1 shows the dialog saved the selected
                ' type rather than refusing it.
                Assert.Contains("Fatura editada", CStr(Escalar("SELECT dados FROM acessoservico WHERE id = 1")))
            End Sub)
    End Sub

    <Fact>
    Public Sub J21_VerificaTipoAUL()
        Dim ctrl = Separador("TabDocumentosSeries").Controls(0)
        ' With the default data, REC counts as a receipt, so the check reports it as the
        ' self-settlement type.
        Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "btVerificarAUL")))
        Assert.Contains(_textos, Function(t) t.Contains("auto-liquidação para a Fatura/Recibo: REC"))
        ' With REC not a receipt type in the invoicing program, there is no self-settlement type.
        Escalar("UPDATE ws_tipos_doc SET liquidacao = false WHERE tipo_doc = 'REC'")
        Try
            Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "btVerificarAUL")))
        Finally
            Escalar("UPDATE ws_tipos_doc SET liquidacao = true WHERE tipo_doc = 'REC'")
        End Try
        Assert.Contains(_textos, Function(t) t.Contains("'REC' não é um recibo"))
    End Sub

    <Fact>
    Public Sub J25_MensagemDeEmailDeOutroTipo()
        RepoeAcesso(
            Sub()
                Dim ctrl = Separador("TabEMAIL").Controls(0)
                ' A function that returns the fill action, so the same steps run once with an
                ' empty subject and once with a real one.
                Dim preenche = Function(assunto As String) As Action(Of WF.Form)
                                   Return Sub(f)
                                              Dim cb = Procura(Of WF.ComboBox)(f, "cmbTipo")
                                              ' The first document type is chosen only when the
                                              ' dialog has none selected.
                                              If cb.SelectedIndex < 0 Then cb.SelectedIndex = 0
                                              Procura(Of WF.TextBox)(f, "txtAssunto").Text = assunto
                                              Procura(Of WF.TextBox)(f, "txtEmailMsg").Text = "Segue em anexo."
                                              Clica(Procura(Of WF.Button)(f, "btGravar"))
                                          End Sub
                               End Function
                ' With an empty subject, the save must give the 'Indique o assunto' message.
                Janelas("JConfigEmailTipoDocumentos", preenche(""), Sub() Clica(Procura(Of WF.Button)(ctrl, "btMensagensEmail")))
                Assert.Contains(_textos, Function(t) t.Contains("Indique o assunto"))
                Janelas("JConfigEmailTipoDocumentos", preenche("Regularização K25"), Sub() Clica(Procura(Of WF.Button)(ctrl, "btMensagensEmail")))
                ' The subject with its accented text must appear in the JSON of record 1 after the
                ' second save.
                Assert.Contains("Regularização K25", CStr(Escalar("SELECT dados FROM acessoservico WHERE id = 1")))
            End Sub)
    End Sub

    <Fact>
    Public Sub J27_TestaAcessoAoServico()
        RepoeAcesso(
            Sub()
                Dim ctrl = Separador("TabServicosExternos").Controls(0)
                ' With the NIF emptied, BtGravar must be refused before anything is stored.
                Procura(Of WF.TextBox)(ctrl, "txtNIF").Text = ""
                Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "BtGravar")))
                Assert.Contains(_textos, Function(t) t.Contains("Indique o NIF"))
                Procura(Of WF.TextBox)(ctrl, "txtNIF").Text = "999999001"
                ' BtTestar with a NIF must report success and also store the NIF, as the database
                ' check two lines below shows.
                Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "BtTestar")))
                Assert.Contains(_textos, Function(t) t.Contains("Ligado com Sucesso"))
                Assert.Contains("999999001", CStr(Escalar("SELECT dados FROM acessoservico WHERE id = 1")))
            End Sub)
    End Sub

    ''' <summary>Opens the Ferramentas tab and in it the given tool's tab. Returns the tool's control.</summary>
    Private Function FerramentaConfiguracao(nome As String) As WF.Control
        ' The tool pages sit inside TabControlFerramentas on the Ferramentas tab. Selecting the
        ' page and then calling DoEvents lets the page's selection handlers run before its control
        ' is used.
        Dim tabs = Procura(Of WF.TabControl)(Separador("TabFerramentas"), "TabControlFerramentas")
        Dim pagina = tabs.TabPages.Cast(Of WF.TabPage)().First(Function(p) p.Name = nome)
        tabs.SelectedTab = pagina
        WF.Application.DoEvents()
        ' The page's first control is the tool's own screen, which callers search for buttons and
        ' grids.
        Return pagina.Controls(0)
    End Function

    ''' <summary>A lunch line (not yet invoiced) on Bruno's (student 2) 2026 agenda, created if needed.</summary>
    Private Shared Sub AlmocoNaAgendaConfiguracao(descricao As String)
        ' Fetches student 2's 2026 agenda, or creates it, then adds one lunch line worth 3.5 due
        ' on 1 October 2026. Each call adds another line, so callers delete the lines above their
        ' saved maximum id.
        Dim ag As New Global.Faturacao.DBASE.Services.Agendas.AgendaService()
        Dim agenda = ag.GetAgenda(2, 2026)
        If agenda Is Nothing Then agenda = ag.SaveAgenda(New Global.Faturacao.DBASE.Models.Agenda.Agenda(0, 2026, 2, "213456788"), "testes")
        ' The lunch product id is looked up by its reference, so the line points at the existing
        ' product.
        Dim idAlmoco = CInt(Escalar("SELECT id FROM artigos WHERE referencia = 'ALMOCO'"))
        ag.SaveLinhaAgenda(New Global.Faturacao.DBASE.Models.Agenda.LinhaAgenda With {.AgendaID = agenda.ID, .IdProduto = idAlmoco, .NomeProd = "Almoço", .Descricao = descricao,
                                                                                     .Referencia = "ALMOCO", .Valor = 3.5, .DataFaturacaoEsperada = New Date(2026, 10, 1)}, "testes")
    End Sub

    ''' <summary>Deletes the agendas created after maximo and resets the numbering (other tests count on agenda 1 of student 1).</summary>
    Private Shared Sub ApagaAgendasNovasConfiguracao(maximo As Long)
        ' Removes the agendas whose id is above maximo, then resets the id sequence. setval(seq,
        ' greatest(maximo, 1), maximo > 0) makes the next id maximo + 1; for example, maximo 5
        ' gives next id 6, and maximo 0 sets 1 with is_called false, so the next id is 1.
        Escalar("DELETE FROM agendas WHERE id > @p0", maximo)
        Escalar("SELECT setval(pg_get_serial_sequence('agendas', 'id'), greatest(@p0, 1), @p0 > 0)", maximo)
    End Sub

    ''' <summary>Runs acao and at the end puts the general settings (record 1) back as they were.</summary>
    Private Shared Sub RepoeConfGerais(acao As Action)
        ' Unlike RepoeAcesso, this reloads nothing after the restore; it only writes the saved
        ' text back.
        Dim original = Escalar("SELECT dados FROM configuracoes_gerais WHERE id = 1")
        Try
            acao()
        Finally
            ' With no record before, the saved one stays (other tests read record 1).
            If original IsNot Nothing Then Escalar("UPDATE configuracoes_gerais SET dados = @p0 WHERE id = 1", original)
        End Try
    End Sub

    <Fact>
    Public Sub J30_IbanDedicado()
        RepoeAcesso(
            Sub()
                Dim ctrl = Separador("TabconfiguracoesGerais").Controls(0)
                ' With the dedicated IBAN switched on, an empty IBAN must be refused with 'Indique
                ' o IBAN.' before anything is saved.
                Procura(Of WF.CheckBox)(ctrl, "chkUtilizarIBANdedicado").Checked = True
                Procura(Of WF.TextBox)(ctrl, "txtIBANDedicado").Text = ""
                Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "btGravarIBANdedicado")))
                Assert.Contains(_textos, Function(t) t.Contains("Indique o IBAN."))
                Procura(Of WF.TextBox)(ctrl, "txtIBANDedicado").Text = "PT50000201231234567890154"
                Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "btGravarIBANdedicado")))
                Assert.Contains(_textos, Function(t) t.Contains("Dados gravados."))
                ' The value is read from the JSON property IBANdedicado of acessoservico record 1,
                ' so the stored text must equal what was typed.
                Assert.Equal("PT50000201231234567890154", CStr(Escalar("SELECT dados::json->>'IBANdedicado' FROM acessoservico WHERE id = 1")))
            End Sub)
    End Sub

    <Fact>
    Public Sub J33_ModosDePagamentoPorBanco()
        RepoeConfGerais(
            Sub()
                Dim ctrl = Separador("TabconfiguracoesGerais").Controls(0)
                Janelas("JConfigurarMovBanc",
                        Sub(f)
                            Dim grelha = Procura(Of WF.DataGridView)(f, "DGDados")
                            ' The bank column is a designer field reached through Campo. Its
                            ' DataSource is a DataTable of accounts, and its Index gives the grid
                            ' column.
                            Dim combo As Object = Campo(f, "dgCmbBanco")
                            Dim contas As DataTable = combo.DataSource
                            ' Row 0 is mapped to the last account's ID, whatever that ID is, so
                            ' the test does not depend on fixed account ids.
                            grelha.Rows(0).Cells(CInt(combo.Index)).Value = contas.Rows(contas.Rows.Count - 1)("ID")
                            Avisos(Sub() Clica(Procura(Of WF.Button)(f, "BtGravar")))
                        End Sub,
                        Sub() Clica(Procura(Of WF.Button)(ctrl, "btConfContasBancos")))
                Assert.Contains(_textos, Function(t) t.Contains("Gravado com sucesso"))
                ' After the save, the MovsBanc array in configuracoes_gerais record 1 must hold
                ' exactly one mapping.
                Assert.Equal(1L, CLng(Escalar("SELECT json_array_length(dados::json->'MovsBanc') FROM configuracoes_gerais WHERE id = 1")))
            End Sub)
    End Sub

    <Fact>
    Public Sub J34_ListaDeIbans()
        RepoeConfGerais(
            Sub()
                Dim ctrl = Separador("TabconfiguracoesGerais").Controls(0)
                Janelas("JConfigIBAN",
                        Sub(f)
                            Dim grelha = Procura(Of WF.DataGridView)(f, "DGDados")
                            ' btNovo appends a row at the end of the grid, and that last row is
                            ' filled next.
                            Clica(Procura(Of WF.Button)(f, "btNovo"))
                            Dim linha = grelha.Rows(grelha.Rows.Count - 1)
                            linha.Cells(0).Value = "Banco K34"
                            linha.Cells(1).Value = "PT50003300004531234567833"
                            ' Setting Cell.Value does not end an edit, so OnCellEndEdit is raised
                            ' by reflection for column 1 of the new row. The screen then reacts as
                            ' when the user leaves the IBAN cell.
                            GetType(WF.DataGridView).GetMethod("OnCellEndEdit", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grelha, New Object() {New WF.DataGridViewCellEventArgs(1, linha.Index)})
                            Clica(Procura(Of WF.Button)(f, "btGravar"))
                        End Sub,
                        Sub() Clica(Procura(Of WF.Button)(ctrl, "btListaIBAN")))
                Assert.Contains("Banco K34", CStr(Escalar("SELECT dados FROM configuracoes_gerais WHERE id = 1")))
            End Sub)
    End Sub

    <Fact>
    Public Sub J23_ComunicaSeriesAAT()
        ' Before the communication changes any columns, the whole ws_series table is saved as a
        ' JSON array with one [tipo_doc, serie, codigo_at, estado_com, resposta_at] entry per row,
        ' or '[]' when the table is empty.
        Dim series = CStr(Escalar("SELECT coalesce(json_agg(json_build_array(tipo_doc, serie, codigo_at, estado_com, resposta_at))::text, '[]') FROM ws_series"))
        Try
            RepoeAcesso(
                Sub()
                    Dim ctrl = Separador("TabComunicacaoAT").Controls(0)
                    ' The refresh uses a range from 2000 to 2099, so the date filter does not hide
                    ' the series the test needs in the grid.
                    Procura(Of WF.DateTimePicker)(ctrl, "dpDataInicialSer").Value = New Date(2000, 1, 1)
                    Procura(Of WF.DateTimePicker)(ctrl, "dpDataFinalSer").Value = New Date(2099, 12, 31)
                    Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "btAtualizarListaSeries")))
                    Dim grelha = Procura(Of WF.DataGridView)(ctrl, "DGseriesComunicacoes")
                    Procura(Of WF.TextBox)(ctrl, "txtUsernameComSerie").Text = "999999001/1"
                    Procura(Of WF.TextBox)(ctrl, "txtSerieComPass").Text = "segredo"
                    ' Communicating before any series is ticked must give the 'Não indicou as
                    ' séries' warning.
                    Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "btComunicarSeries")))
                    Assert.Contains(_textos, Function(t) t.Contains("Não indicou as séries que pretende comunicar"))
                    ' The Tag of row 0 carries the series. Its TipoDoc and Serie locate the row to
                    ' check in ws_series afterwards.
                    Dim serie = grelha.Rows(0).Tag
                    grelha.Rows(0).Cells(CInt(Campo(ctrl, "dgchkSelecionarSer").Index)).Value = True
                    Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "btComunicarSeries")))
                    Assert.Contains(_textos, Function(t) t.Contains("Concluido"))
                    ' The ticked series' estado_com must now be 1 after the 'Concluido' message.
                    Assert.Equal(1, CInt(Escalar("SELECT estado_com FROM ws_series WHERE tipo_doc = @p0 AND serie = @p1", CStr(serie.TipoDoc), CStr(serie.Serie))))
                End Sub)
        Finally
            ' Writes the snapshot back by position: elements 0 and 1 locate the row by tipo_doc
            ' and serie, and elements 2 to 4 restore codigo_at, estado_com and resposta_at.
            Escalar("UPDATE ws_series w SET codigo_at = x.value->>2, estado_com = (x.value->>3)::int, resposta_at = x.value->>4 FROM json_array_elements(@p0::json) x WHERE w.tipo_doc = x.value->>0 AND w.serie = x.value->>1", series)
        End Try
    End Sub

    <Fact>
    Public Sub J05_EscolheProdutosExternos()
        Try
            RepoeAcesso(
                Sub()
                    ' A product made in the program, priced 12.30 with VAT (23 %) included.
                    Dim lista = Separador("TabProdutos").Controls(0)
                    Janelas("JEditarProdutoV2",
                            Sub(f)
                                Procura(Of WF.TextBox)(f, "TxtReferencia").Text = "K05-VISITA"
                                Procura(Of WF.TextBox)(f, "TxtDescricao").Text = "Visita de estudo"
                                ' The price text comes from ToString in the current culture, so it
                                ' carries the decimal separator the screen parses.
                                Procura(Of WF.TextBox)(f, "TxtPreco").Text = 12.3D.ToString()
                                Procura(Of WF.ComboBox)(f, "CmbIVA").SelectedValue = "NOR"
                                Clica(Procura(Of WF.Button)(f, "BtGravar"))
                            End Sub,
                            Sub() Clica(Procura(Of WF.Button)(lista, "btAdicionar")))
                    ' Turns on UsaProdutosExternos in the JSON of record 1 and reloads it before
                    ' the reload click. RepoeAcesso later restores the whole row, flag included.
                    Escalar("UPDATE acessoservico SET dados = jsonb_set(dados::jsonb, '{UsaProdutosExternos}', 'true')::text WHERE id = 1")
                    Faturacao.Web.ApplicationHelper.SetDadosAcesso()
                    Janelas("JSyncProdutos",
                            Sub(f)
                                Clica(Procura(Of WF.Button)(f, "btObterProdutos"))
                                ' Only the external product and the product created above are
                                ' ticked, each matched by the Referencia in its row's Tag.
                                For Each linha In Procura(Of WF.DataGridView)(f, "dg").Rows.Cast(Of WF.DataGridViewRow)().Where(Function(r) r.Tag.Referencia = "EXT-NATACAO" OrElse r.Tag.Referencia = "K05-VISITA")
                                    linha.Cells(CInt(Campo(f, "colSel").Index)).Value = True
                                Next
                                Clica(Procura(Of WF.Button)(f, "btnGravar"))
                            End Sub,
                            Sub() Clica(Procura(Of WF.Button)(lista, "btReload")))
                    ' No message may appear anywhere in the create-and-sync flow.
                    Assert.Empty(_textos)
                    ' Imported price without VAT: 20 at 23% gives 24,60.
                    ' The program's own product keeps its price.
                    Assert.Equal(24.6D, CDec(Escalar("SELECT (dados::json->>'Preco')::numeric FROM artigos WHERE referencia = 'EXT-NATACAO'")))
                    Assert.Equal(12.3D, CDec(Escalar("SELECT (dados::json->>'Preco')::numeric FROM artigos WHERE referencia = 'K05-VISITA'")))
                    ' Rows without a Tag are skipped before Referencia is read, and the external
                    ' product must now be listed in the products grid.
                    Assert.True(Procura(Of WF.DataGridView)(lista, "DGProdutos").Rows.Cast(Of WF.DataGridViewRow)().Any(Function(r) r.Tag IsNot Nothing AndAlso r.Tag.Referencia = "EXT-NATACAO"))
                End Sub)
        Finally
            ' Both products are removed even when the test fails midway, together with the
            ' ws_artigos row for K05-VISITA.
            Escalar("DELETE FROM artigos WHERE referencia IN ('EXT-NATACAO', 'K05-VISITA')")
            Escalar("DELETE FROM ws_artigos WHERE artigo = 'K05-VISITA'")
        End Try
    End Sub

    <Fact>
    Public Sub J07_ProdutoDeAlimentacaoPorNivel()
        ' Ids above the current maximum belong to this test. coalesce gives 0 on an empty table,
        ' and then every row counts as new.
        Dim maximo = CLng(Escalar("SELECT coalesce(max(id), 0) FROM confprodutociclo"))
        Dim tipos As New List(Of String)
        Try
            Dim lista = Separador("TabProdutos").Controls(0)
            Dim edita As Action(Of WF.Form) =
                Sub(f)
                    ' The meal types come from the demo school's SIGE.
                    Dim tipo = Procura(Of WF.ComboBox)(f, "cmbTipoRefeicaoSige")
                    ' The combo's item texts are captured before any selection is made, so the
                    ' assertion sees the full list of meal types.
                    tipos.AddRange(tipo.Items.Cast(Of Object)().Select(Function(i) tipo.GetItemText(i)))
                    For Each nome In {"cmbTipoRefeicaoSige", "cmbNivelEnsino", "CmbProdutos"}
                        Dim cb = Procura(Of WF.ComboBox)(f, nome)
                        If cb.SelectedIndex < 0 Then cb.SelectedIndex = 0
                    Next
                    ' A non-numeric maximum is saved first to get the validation message. A valid
                    ' "4,5" with a decimal comma is saved right after.
                    Procura(Of WF.TextBox)(f, "txtValorMaximo").Text = "muito"
                    Clica(Procura(Of WF.Button)(f, "BtGravar"))
                    Procura(Of WF.TextBox)(f, "txtValorMaximo").Text = "4,5"
                    Clica(Procura(Of WF.Button)(f, "BtGravar"))
                End Sub
            ' Each key names a dialog, paired with the steps for it: the list dialog's btAdicionar
            ' opens the editor, which the edita steps fill.
            Janelas(New Dictionary(Of String, Action(Of WF.Form)) From {
                        {"JListaConfProdutoCiclo", Sub(f) Clica(Procura(Of WF.Button)(f, "btAdicionar"))},
                        {"JEditarProdutoCiclo", edita}},
                    Sub() Clica(Procura(Of WF.Button)(lista, "btProdutoCiclo")))
            ' The captured texts must be exactly these two meal types, in this order.
            Assert.Equal({"Almoço", "Lanche"}, tipos)
            Assert.True(_textos.Any(Function(t) t.Contains("O valor máximo não é válido")), String.Join(" | ", _textos))
            ' Only the valid save may add a row, so exactly one new confprodutociclo row must
            ' exist.
            Assert.Equal(1L, CLng(Escalar("SELECT count(*) FROM confprodutociclo WHERE id > @p0", maximo)))
        Finally
            Escalar("DELETE FROM confprodutociclo WHERE id > @p0", maximo)
        End Try
    End Sub

    <Fact>
    Public Sub J35_TabelaDeTaxasDeDesconto()
        Dim maximo = CLng(Escalar("SELECT coalesce(max(id), 0) FROM tipostaxasdesconto"))
        Try
            Dim ctrl = Separador("TabconfiguracoesGerais").Controls(0)
            Janelas("JConfigurarTaxasDesconto",
                    Sub(f)
                        Dim grelha = Procura(Of WF.DataGridView)(f, "DGDados")
                        Clica(Procura(Of WF.Button)(f, "btNovo"))
                        Dim linha = grelha.Rows(grelha.Rows.Count - 1)
                        ' The rate is typed with a decimal comma, as at the school (the start's pt-PT culture).
                        linha.Cells(CInt(Campo(f, "dgtAlimentacao").Index)).Value = "20,5"
                        linha.Cells(CInt(Campo(f, "dgtMensalidade").Index)).Value = "10"
                        linha.Cells(CInt(Campo(f, "dgChkAtivo").Index)).Value = True
                        ' OnCellValidated is raised by reflection for the food-rate cell, because
                        ' setting Value alone does not run the screen's validation of the typed
                        ' text.
                        GetType(WF.DataGridView).GetMethod("OnCellValidated", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grelha, New Object() {New WF.DataGridViewCellEventArgs(CInt(Campo(f, "dgtAlimentacao").Index), linha.Index)})
                        ' Without the 'Tabela' discount type for the year, the bulk application is refused.
                        Clica(Procura(Of WF.Button)(f, "btAplicarDescontos"))
                        ' Gravar runs after the refused bulk apply and must still store the tier.
                        Clica(Procura(Of WF.Button)(f, "btGravar"))
                    End Sub,
                    Sub() Clica(Procura(Of WF.Button)(ctrl, "btConfigDescontos")))
            Assert.True(_textos.Any(Function(t) t.Contains("Não tem configurado o tipo de desconto 'Tabela'")), String.Join(" | ", _textos))
            ' A stored rate of 20.5 shows that "20,5" was read with the decimal comma. The query
            ' expects this single new row.
            Assert.Equal(20.5D, CDec(Escalar("SELECT (dados::json->>'TaxaAlimentacao')::numeric FROM tipostaxasdesconto WHERE id > @p0", maximo)))
        Finally
            Escalar("DELETE FROM tipostaxasdesconto WHERE id > @p0", maximo)
        End Try
    End Sub

    <Fact>
    Public Sub J09_AtividadeExtraNumPlano()
        ' The plan is saved through the API before the Try, so its Id exists both for the grid's
        ' plan combo and for the cleanup.
        Dim api As New Global.Faturacao.API.V1.PlanosDePagamento(Faturacao.Web.ApplicationHelper.GetCnnStrIdent())
        Dim plano As New Global.Faturacao.DBASE.Models.Planos.PlanoPagamento With {.Nome = "Plano K09 Natação", .AnoLetivo = 2026}
        api.Save(plano)
        Try
            Dim lista = Separador("TabProdutos").Controls(0)
            Janelas("JConfAtividadesExtraPlano",
                    Sub(f)
                        Dim grelha = Procura(Of WF.DataGridView)(f, "DGDados")
                        ' The row for activity 12 is found through FkAtividade in its Tag.
                        Dim linha = grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag.FkAtividade = 12)
                        linha.Cells(CInt(Campo(f, "dgCmbPlano").Index)).Value = plano.Id
                        Clica(Procura(Of WF.Button)(f, "btGravar"))
                    End Sub,
                    Sub() Clica(Procura(Of WF.Button)(lista, "btConfigurarAtividadesExtra")))
            Assert.Empty(_textos)
            ' After the save, the 2026 row of activity 12 in atividadesextraplano must point at
            ' the new plan.
            Assert.Equal(plano.Id, CInt(Escalar("SELECT fkplano FROM atividadesextraplano WHERE anoletivo = 2026 AND fkatividade = 12")))
        Finally
            ' The activity's link is cleared to 0 before the plan is deleted, so no row is left
            ' pointing at a removed plan.
            Escalar("UPDATE atividadesextraplano SET fkplano = 0 WHERE fkplano = @p0", plano.Id)
            api.Delete(plano)
        End Try
    End Sub

    <Fact>
    Public Sub J31_DocumentosDeAdiantamento()
        ' The document type codes are saved as a JSON array, or '[]' when there are none, so the
        ' Finally can remove any type the test created and keep the others.
        Dim tiposErp = CStr(Escalar("SELECT coalesce(json_agg(tipo_doc)::text, '[]') FROM ws_tipos_doc"))
        Try
            RepoeAcesso(
                Sub()
                    Dim ctrl = Separador("TabconfiguracoesGerais").Controls(0)
                    Procura(Of WF.CheckBox)(ctrl, "chkUsarAdiantamentos").Checked = True
                    Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "btGravarConfAdiantamento")))
                    ' The advance receipt type (RA) is created in the invoicing program if it is not there yet.
                    Assert.Contains(_textos, Function(t) t.Contains("Tipo de documento RA - Recibo de Adiantamento"))
                    Assert.Equal("true", CStr(Escalar("SELECT dados::json->>'UsaDocsAdiantamentos' FROM acessoservico WHERE id = 1")))
                    Assert.Equal(1L, CLng(Escalar("SELECT count(*) FROM ws_tipos_doc WHERE tipo_doc = 'RA'")))
                End Sub)
        Finally
            ' to_jsonb(tipo_doc) <@ array is true when the code is an element of the saved array.
            ' For example, with ["FA","REC"] saved, a new "RA" row is deleted and FA stays.
            Escalar("DELETE FROM ws_tipos_doc WHERE NOT (to_jsonb(tipo_doc) <@ @p0::jsonb)", tiposErp)
        End Try
    End Sub

    <Fact>
    Public Sub J32_PreInscricao()
        RepoeAcesso(
            Sub()
                Dim ctrl = Separador("TabconfiguracoesGerais").Controls(0)
                ' Turning on the pre-enrolment references with a students' address and saving must
                ' give no message.
                Procura(Of WF.CheckBox)(ctrl, "chkUsaRefeMB_PreInsc").Checked = True
                Procura(Of WF.TextBox)(ctrl, "txtUrlAlunos").Text = "http://127.0.0.1:8090/alunos"
                Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "btGravarConfPreInsc")))
                Assert.Empty(_textos)
                ' Both the address and the flag must be stored as properties of the JSON in record
                ' 1.
                Assert.Equal("http://127.0.0.1:8090/alunos", CStr(Escalar("SELECT dados::json->>'EndPoint_Alunos' FROM acessoservico WHERE id = 1")))
                Assert.Equal("true", CStr(Escalar("SELECT dados::json->>'UsaReferenciasPreInsc' FROM acessoservico WHERE id = 1")))
            End Sub)
    End Sub

    <Fact>
    Public Sub J10_InscricoesNasAtividades()
        Dim lista = Separador("TabProdutos").Controls(0)
        Dim linhas As New List(Of String)
        Janelas("JAtividadesExtra",
                Sub(f)
                    ' Each row's cell values are joined with | into one string, so the check below
                    ' can test whole rows.
                    For Each r As WF.DataGridViewRow In Procura(Of WF.DataGridView)(f, "DGAtividades").Rows
                        linhas.Add(String.Join("|", r.Cells.Cast(Of WF.DataGridViewCell)().Select(Function(c) CStr(c.Value))))
                    Next
                End Sub,
                Sub() Clica(Procura(Of WF.Button)(lista, "btAtividades")))
        Assert.Empty(_textos)
        ' linhas.Count > 0 keeps an empty grid from passing, since All is true on an empty list.
        Assert.True(linhas.Count > 0 AndAlso linhas.All(Function(l) l.Contains("Teste")), String.Join(" / ", linhas))
    End Sub

    <Fact>
    Public Sub J06_ProdutoNaAgendaDeVariosAlunos()
        ' Both maximum ids are read first, so the Finally removes only the lines and agendas
        ' created by this test.
        Dim maximo = CLng(Escalar("SELECT coalesce(max(id), 0) FROM linhasagenda"))
        Dim agendas = CLng(Escalar("SELECT coalesce(max(id), 0) FROM agendas"))
        Try
            Dim lista = Separador("TabProdutos").Controls(0)
            Janelas("JAplicarProdutosAgendaAlunos",
                    Sub(f)
                        Dim idAlmoco = CInt(Escalar("SELECT id FROM artigos WHERE referencia = 'ALMOCO'"))
                        ' The product is set through a late-bound call on the selection control's
                        ' field, not through the screen's own picker.
                        Campo(f, "selecaoProduto").SetProdutoSelecionado(idAlmoco)
                        ' Each "G" that changes the computed values only shows them; the next one goes on.
                        Dim grava = Sub(quantidade As String)
                                        Procura(Of WF.TextBox)(f, "txtQuantidade").Text = quantidade
                                        Clica(Procura(Of WF.Button)(f, "BtGravar"))
                                        Clica(Procura(Of WF.Button)(f, "BtGravar"))
                                    End Sub
                        ' "x" is not a number, so it must raise the quantity message.
                        grava("x")
                        Dim grelha = Procura(Of WF.DataGridView)(f, "DGAlunos")
                        ' The student's row is found by the name in column 2.
                        Dim linha = grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) CStr(r.Cells(2).Value) = "Bruno Miguel Costa")
                        ' The tick is set first and the cell is clicked after, so the screen's
                        ' cell handler sees the checked value.
                        linha.Cells(CInt(Campo(f, "dgChkAplicar").Index)).Value = True
                        ClicaCelula(grelha, linha.Index, CInt(Campo(f, "dgChkAplicar").Index))
                        grava("2")
                    End Sub,
                    Sub() Clica(Procura(Of WF.Button)(lista, "btAplicarProdutosAlunos")))
            Assert.True(_textos.Any(Function(t) t.Contains("A quantidade não é válida")), String.Join(" | ", _textos))
            ' Exactly one new agenda line must belong to student 2 (idaluno 2). The messages are
            ' shown if the check fails.
            Assert.True(1L = CLng(Escalar("SELECT count(*) FROM linhasagenda l JOIN agendas a ON a.id = l.idagenda WHERE l.id > @p0 AND a.idaluno = 2", maximo)), String.Join(" | ", _textos))
        Finally
            Escalar("DELETE FROM linhasagenda WHERE id > @p0", maximo)
            ApagaAgendasNovasConfiguracao(agendas)
        End Try
    End Sub

    <Fact>
    Public Sub J35_AplicaDescontoEmMassa()
        Dim maximo = CLng(Escalar("SELECT coalesce(max(id), 0) FROM tipostaxasdesconto"))
        Dim agendas = CLng(Escalar("SELECT coalesce(max(id), 0) FROM agendas"))
        ' Student 2's 2026 agenda JSON is saved, so the Finally can undo the discount the apply
        ' writes into it. The value is Nothing when there is no such agenda.
        Dim agendaBruno = Escalar("SELECT dados FROM agendas WHERE idaluno = 2 AND anoletivo = 2026")
        Try
            RepoeAcesso(
                Sub()
                    ' The year uses the 'Tabela' discount (Configurações Gerais).
                    Escalar("UPDATE acessoservico SET dados = jsonb_set(dados::jsonb, '{DescAplicAnosLetivos}', '""2026=2""')::text WHERE id = 1")
                    Dim ctrl = Separador("TabconfiguracoesGerais").Controls(0)
                    Dim aplica As Action(Of WF.Form) =
                        Sub(f)
                            ' Gravar with no discount chosen must give 'Indique o desconto'. The
                            ' last discount in the combo is then chosen.
                            Clica(Procura(Of WF.Button)(f, "BtGravar"))
                            Dim combo = Procura(Of WF.ComboBox)(f, "cmbDesconto")
                            ' The assertion below relies on the last item being the tier created
                            ' in the first dialog.
                            combo.SelectedIndex = combo.Items.Count - 1
                            Dim grelha = Procura(Of WF.DataGridView)(f, "DGAlunos")
                            Dim linha = grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) CStr(r.Cells(2).Value) = "Bruno Miguel Costa")
                            linha.Cells(CInt(Campo(f, "dgChkAplicar").Index)).Value = True
                            ClicaCelula(grelha, linha.Index, CInt(Campo(f, "dgChkAplicar").Index))
                            Clica(Procura(Of WF.Button)(f, "BtGravar"))
                        End Sub
                    Janelas(New Dictionary(Of String, Action(Of WF.Form)) From {
                                {"JConfigurarTaxasDesconto",
                                 Sub(f)
                                     Dim grelha = Procura(Of WF.DataGridView)(f, "DGDados")
                                     Clica(Procura(Of WF.Button)(f, "btNovo"))
                                     Dim linha = grelha.Rows(grelha.Rows.Count - 1)
                                     linha.Cells(CInt(Campo(f, "dgtMensalidade").Index)).Value = "10"
                                     linha.Cells(CInt(Campo(f, "dgChkAtivo").Index)).Value = True
                                     ' Setting Value does not run the screen's validation, so it
                                     ' is raised by reflection for the monthly-fee cell of the new
                                     ' row.
                                     GetType(WF.DataGridView).GetMethod("OnCellValidated", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grelha, New Object() {New WF.DataGridViewCellEventArgs(CInt(Campo(f, "dgtMensalidade").Index), linha.Index)})
                                     ' This time the bulk apply is accepted, because the year now
                                     ' has the 'Tabela' discount set above; the apply dialog that
                                     ' follows runs the aplica steps.
                                     Clica(Procura(Of WF.Button)(f, "btAplicarDescontos"))
                                 End Sub},
                                {"JAplicarProdutosDescontosAlunos", aplica}},
                            Sub() Clica(Procura(Of WF.Button)(ctrl, "btConfigDescontos")))
                End Sub)
            Assert.True(_textos.Any(Function(t) t.Contains("Indique o desconto")), String.Join(" | ", _textos))
            ' Exactly one tier is new, and its id must be the IdDesconto stored in student 2's
            ' 2026 agenda.
            Dim idDesconto = CLng(Escalar("SELECT id FROM tipostaxasdesconto WHERE id > @p0", maximo))
            Assert.Equal(idDesconto, CLng(Escalar("SELECT (dados::json->>'IdDesconto')::int FROM agendas WHERE idaluno = 2 AND anoletivo = 2026")))
        Finally
            Escalar("DELETE FROM tipostaxasdesconto WHERE id > @p0", maximo)
            ApagaAgendasNovasConfiguracao(agendas)
            ' The agenda is restored only when one existed before; an agenda the test created is
            ' removed by ApagaAgendasNovasConfiguracao.
            If agendaBruno IsNot Nothing Then Escalar("UPDATE agendas SET dados = @p0 WHERE idaluno = 2 AND anoletivo = 2026", agendaBruno)
        End Try
    End Sub

    <Fact>
    Public Sub J37_ServicoDeReferenciasMultibanco()
        ' Every configmultibanco row is saved as [id, ativo, dados] and restored by id in the
        ' Finally.
        Dim original = CStr(Escalar("SELECT json_agg(json_build_array(id, ativo, dados))::text FROM configmultibanco"))
        Try
            Dim ctrl = Separador("TabNultibancoPage").Controls(0)
            Dim paineis As New Dictionary(Of String, WF.Control)
            ' Each list item's Tag gives the service name and its Panel holds that service's
            ' settings. The dictionary maps the name to the panel.
            For Each item In CType(Campo(ctrl, "LVDados"), WF.ListView).Items
                paineis(item.Tag.Servicename) = item.Panel
            Next
            Dim ifthen = paineis("IfThenPay")
            ' Each panel lies below the previous one: Eupago's does not cover IfThenPay's fields, nor IZIpay's Eupago's.
            Assert.False(paineis("Eupago").Bounds.IntersectsWith(ifthen.Bounds) OrElse paineis("IZIpay").Bounds.IntersectsWith(paineis("Eupago").Bounds))
            ' Turning on two services at once must be refused with 'Só pode ter um serviço ativo'.
            Procura(Of WF.CheckBox)(ifthen, "chkAtivo").Checked = True
            Procura(Of WF.CheckBox)(paineis("Eupago"), "chkAtivo").Checked = True
            Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "btnGravar")))
            Assert.Contains(_textos, Function(t) t.Contains("Só pode ter um serviço ativo"))
            Procura(Of WF.CheckBox)(paineis("Eupago"), "chkAtivo").Checked = False
            ' With only the first service active, its entity, sub-entity and key are filled before
            ' saving again.
            Procura(Of WF.TextBox)(ifthen, "txtEntidade").Text = "12345"
            Procura(Of WF.TextBox)(ifthen, "txtSubentidade").Text = "123"
            Procura(Of WF.TextBox)(ifthen, "txtApiKey").Text = "CHAVE-K37"
            Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "btnGravar")))
            ' Exactly one message is allowed in total: the refusal from the first save, which
            ' means the second save added none.
            Assert.Equal(1, _textos.Count)
            ' The row for class IFTHENPAYConfigNew must be active, and its JsonModel must contain
            ' the entity typed above.
            Assert.True(CBool(Escalar("SELECT ativo FROM configmultibanco WHERE classname = 'IFTHENPAYConfigNew'")))
            Assert.Contains("12345", CStr(Escalar("SELECT dados::json->>'JsonModel' FROM configmultibanco WHERE classname = 'IFTHENPAYConfigNew'")))
        Finally
            Escalar("UPDATE configmultibanco c SET ativo = (x.value->>1)::boolean, dados = x.value->>2 FROM json_array_elements(@p0::json) x WHERE c.id = (x.value->>0)::int", original)
        End Try
    End Sub

    <Fact>
    Public Sub J08_ImportaRefeicoesDoSige()
        Dim maxConf = CLng(Escalar("SELECT coalesce(max(id), 0) FROM confprodutociclo"))
        Dim maxLinhas = CLng(Escalar("SELECT coalesce(max(id), 0) FROM linhasagenda"))
        Try
            ' The demo school's SIGE: in October Bruno (process 102, 6th year) ate 17 of the 22 lunches booked.
            Dim idAlmoco = CInt(Escalar("SELECT id FROM artigos WHERE referencia = 'ALMOCO'"))
            ' A configuration for the lunch product is saved directly through the service, so the
            ' import has one to use.
            Call New Global.Faturacao.DBASE.Services.ConfProdutoCicloService().SaveConf(New Global.Faturacao.DBASE.Models.ConfProdutoCiclo(0, 3, idAlmoco, 100, 1, False, 0), "testes")
            Dim lista = Separador("TabProdutos").Controls(0)
            Janelas("JImportarRefeicoesSIGE",
                    Sub(f)
                        Procura(Of WF.ComboBox)(f, "cmbAnoSIGE").SelectedValue = 2026
                        Procura(Of WF.CheckBox)(f, "chkEntreDatas").Checked = True
                        ' A range from December 2026 to January 2027 leaves the year 2026, so the
                        ' first sync must give the 'ano 2026' message.
                        Procura(Of WF.MaskedTextBox)(f, "txtDataInicio").Text = "01-12-2026"
                        Procura(Of WF.MaskedTextBox)(f, "txtDataFim").Text = "01-01-2027"
                        Clica(Procura(Of WF.Button)(f, "btSincronizar"))
                        Procura(Of WF.CheckBox)(f, "chkEntreDatas").Checked = False
                        ' Dates are switched off and item 9 of the month list is ticked before the
                        ' second sync. Every row it lists is then ticked and saved.
                        Procura(Of WF.CheckedListBox)(f, "chkListaMeses").SetItemChecked(9, True)
                        Clica(Procura(Of WF.Button)(f, "btSincronizar"))
                        For Each linha As WF.DataGridViewRow In Procura(Of WF.DataGridView)(f, "DGDados").Rows
                            linha.Cells(CInt(Campo(f, "chkSel").Index)).Value = True
                        Next
                        Clica(Procura(Of WF.Button)(f, "BtGravar"))
                    End Sub,
                    Sub() Clica(Procura(Of WF.Button)(lista, "btSincRefeicoes")))
            Assert.True(_textos.Any(Function(t) t.Contains("O intervalo de datas tem que pertencer ao ano 2026")), String.Join(" | ", _textos))
            ' The expected 59.5 is 17 × 3.5, seventeen meals at the 3.5 lunch price these tests
            ' use. The line is found by the text 'outubro (17 dias)' in its JSON.
            Assert.Equal(59.5D, CDec(Escalar("SELECT (l.dados::json->>'Valor')::numeric FROM linhasagenda l JOIN agendas a ON a.id = l.idagenda WHERE l.id > @p0 AND a.idaluno = 2 AND l.dados LIKE '%outubro (17 dias)%'", maxLinhas)))
        Finally
            Escalar("DELETE FROM linhasagenda WHERE id > @p0", maxLinhas)
            Escalar("DELETE FROM confprodutociclo WHERE id > @p0", maxConf)
        End Try
    End Sub

    <Fact>
    Public Sub J09_PlanoPorNumeroDeRepeticoes()
        Dim api As New Global.Faturacao.API.V1.PlanosDePagamento(Faturacao.Web.ApplicationHelper.GetCnnStrIdent())
        Dim plano As New Global.Faturacao.DBASE.Models.Planos.PlanoPagamento With {.Nome = "Plano K09 Música", .AnoLetivo = 2026}
        Dim repetido As New Global.Faturacao.DBASE.Models.Planos.PlanoPagamento With {.Nome = "Plano K09 Música x3", .AnoLetivo = 2026}
        ' Both plans are saved before the Try, so their ids exist for the grids and for the
        ' cleanup.
        api.Save(plano)
        api.Save(repetido)
        Try
            Dim lista = Separador("TabProdutos").Controls(0)
            Dim repeticoes As Action(Of WF.Form) =
                Sub(f)
                    Dim grelha = Procura(Of WF.DataGridView)(f, "DGDados")
                    ' Fills a row's repetitions and plan columns. Both rows get the same plan, so
                    ' the repetitions alone decide whether rows are duplicates.
                    Dim preenche = Sub(linha As Integer, vezes As String)
                                       grelha.Rows(linha).Cells(CInt(Campo(f, "dgtRepeticoes").Index)).Value = vezes
                                       grelha.Rows(linha).Cells(CInt(Campo(f, "dgCmbPlano").Index)).Value = repetido.Id
                                   End Sub
                    Clica(Procura(Of WF.Button)(f, "btAdicionar"))
                    Clica(Procura(Of WF.Button)(f, "btAdicionar"))
                    ' Two rows with 3 repetitions must be refused as duplicates. Row 1 then
                    ' becomes 6, and the save goes through.
                    preenche(0, "3")
                    preenche(1, "3")
                    Clica(Procura(Of WF.Button)(f, "btGravar"))
                    preenche(1, "6")
                    Clica(Procura(Of WF.Button)(f, "btGravar"))
                End Sub
            Janelas(New Dictionary(Of String, Action(Of WF.Form)) From {
                        {"JConfAtividadesExtraPlano", Sub(f) Clica(Procura(Of WF.Button)(f, "btConfigurar"))},
                        {"JListaPlanoRepeticoes",
                         Sub(f)
                             Dim grelha = Procura(Of WF.DataGridView)(f, "DGDados")
                             ' In this list the row Tag is the plan id itself; the edit-image cell
                             ' of the first plan's row opens its repetitions.
                             Dim linha = grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) CInt(r.Tag) = plano.Id)
                             ClicaCelula(grelha, linha.Index, CInt(Campo(f, "dgImgConfig").Index))
                         End Sub},
                        {"JConfPlanoAtividadesRepeticoes", repeticoes}},
                    Sub() Clica(Procura(Of WF.Button)(lista, "btConfigurarAtividadesExtra")))
            Assert.True(_textos.Any(Function(t) t.Contains("Existem linhas com o número de repetições repetido")), String.Join(" | ", _textos))
            ' string_agg in id order must give "3,6", which shows only the second save stored
            ' rows.
            Assert.Equal("3,6", CStr(Escalar("SELECT string_agg(dados::json->>'NumRepeticoes', ',' ORDER BY id) FROM planoatividadesrepeticoes WHERE fkplano = @p0", plano.Id)))
        Finally
            ' Repetition rows go first, then both plans are deleted through the API.
            Escalar("DELETE FROM planoatividadesrepeticoes WHERE fkplano = @p0", plano.Id)
            api.Delete(plano)
            api.Delete(repetido)
        End Try
    End Sub

    <Fact>
    Public Sub J10_ObtemRequisicoesParaAsAgendas()
        Dim maxLinhas = CLng(Escalar("SELECT coalesce(max(id), 0) FROM linhasagenda"))
        Dim maxAgendas = CLng(Escalar("SELECT coalesce(max(id), 0) FROM agendas"))
        ' A requisition made in the invoicing program by student 102 (Bruno), and another by a client who is not a student.
        Escalar("INSERT INTO ws_documentos (id_doc, tipo_doc, serie, numero, data_doc, cod_entidade, nome_cliente) VALUES ('K10-1', 'REQ', 'K10', 1, '2026-10-05', '102', 'Bruno Miguel Costa'), ('K10-2', 'REQ', 'K10', 2, '2026-10-06', '999', 'Outro')")
        Escalar("INSERT INTO ws_linhas_documento (id_doc, num_linha, artigo, descricao, total_linha) VALUES ('K10-1', 1, 'ALMOCO', 'Almoço', 7), ('K10-2', 1, 'ALMOCO', 'Almoço', 3.5)")
        Try
            Dim ag As New Global.Faturacao.DBASE.Services.Agendas.AgendaService()
            ' Makes sure student 2's 2026 agenda exists before the requisitions are imported.
            If ag.GetAgenda(2, 2026) Is Nothing Then ag.SaveAgenda(New Global.Faturacao.DBASE.Models.Agenda.Agenda(0, 2026, 2, "213456788"), "testes")
            Dim lista = Separador("TabProdutos").Controls(0)
            Dim avisos As String = ""
            Janelas("JImportarRequisicoes",
                    Sub(f)
                        ' The month is chosen by its value, a date text for the first day of the
                        ' month.
                        Procura(Of WF.ComboBox)(f, "CmbMes").SelectedValue = "2026-10-01"
                        Clica(Procura(Of WF.Button)(f, "BtObter"))
                        ' Column 5 of each listed line holds its warning. The warnings are joined,
                        ' so the one for client 999 can be checked after the dialog closes.
                        avisos = String.Join(" / ", Procura(Of WF.ListView)(f, "LVLinhas").Items.Cast(Of WF.ListViewItem)().Select(Function(i) i.SubItems(5).Text))
                        Clica(Procura(Of WF.Button)(f, "BtGravar"))
                    End Sub,
                    Sub() Clica(Procura(Of WF.Button)(lista, "btObterRequis")))
            Assert.Contains("Aluno como cliente 999, não foi encontrado", avisos)
            Assert.True(_textos.Any(Function(t) t.Contains("Concluido")), String.Join(" | ", _textos))
            ' Only the requisition of student 2 adds a line, so exactly one new line is found in
            ' student 2's agenda.
            Assert.Equal(1L, CLng(Escalar("SELECT count(*) FROM linhasagenda l JOIN agendas a ON a.id = l.idagenda WHERE l.id > @p0 AND a.idaluno = 2", maxLinhas)))
        Finally
            Escalar("DELETE FROM linhasagenda WHERE id > @p0", maxLinhas)
            ApagaAgendasNovasConfiguracao(maxAgendas)
            ' Document lines are deleted before their documents, the reverse of the insert order.
            Escalar("DELETE FROM ws_linhas_documento WHERE id_doc LIKE 'K10-%'")
            Escalar("DELETE FROM ws_documentos WHERE id_doc LIKE 'K10-%'")
        End Try
    End Sub

    <Fact>
    Public Sub Ferramentas_RetiraProdutoDasAgendas()
        Dim maxLinhas = CLng(Escalar("SELECT coalesce(max(id), 0) FROM linhasagenda"))
        Dim maxAgendas = CLng(Escalar("SELECT coalesce(max(id), 0) FROM agendas"))
        Try
            ' The lunch line gets a unique description, so its grid row can be found by it.
            AlmocoNaAgendaConfiguracao("Almoço da visita K")
            Dim ctrl = FerramentaConfiguracao("TabCtrRetirarProdutosAgenda")
            Dim ano = Procura(Of WF.ComboBox)(ctrl, "CmbAnoLetivo")
            ano.Focus()
            ano.SelectedValue = 2026
            ' Deleting with nothing ticked must be refused with the 'Indique os produtos' message.
            Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "btApagar")))
            Assert.Contains(_textos, Function(t) t.Contains("Indique os produtos que pretende remover"))
            Dim grelha = Procura(Of WF.DataGridView)(ctrl, "DGAgenda")
            grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) CStr(r.Cells(1).Value) = "Almoço da visita K").Cells(CInt(Campo(ctrl, "dgChkUsar").Index)).Value = True
            Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "btApagar")))
            Assert.Contains(_textos, Function(t) t.Contains("Concluido"))
            ' The line must be gone from linhasagenda and recorded once in
            ' produtosagendaremovidos.
            Assert.Equal(0L, CLng(Escalar("SELECT count(*) FROM linhasagenda WHERE id > @p0", maxLinhas)))
            Assert.Equal(1L, CLng(Escalar("SELECT count(*) FROM produtosagendaremovidos WHERE descricao = 'Almoço da visita K'")))
        Finally
            Escalar("DELETE FROM produtosagendaremovidos WHERE descricao = 'Almoço da visita K'")
            Escalar("DELETE FROM linhasagenda WHERE id > @p0", maxLinhas)
            ApagaAgendasNovasConfiguracao(maxAgendas)
        End Try
    End Sub

    <Fact>
    Public Sub Ferramentas_ListagemDeProdutosDosAlunos()
        Dim maxLinhas = CLng(Escalar("SELECT coalesce(max(id), 0) FROM linhasagenda"))
        Dim maxAgendas = CLng(Escalar("SELECT coalesce(max(id), 0) FROM agendas"))
        Try
            AlmocoNaAgendaConfiguracao("Almoço de outubro")
            Dim ctrl = FerramentaConfiguracao("TabCtrlListagemProdutosDeAlunos")
            ' It opens already listing the given year.
            Dim dados = CType(Procura(Of WF.DataGridView)(ctrl, "dgLista").DataSource, DataTable)
            ' The grid's DataSource is a DataTable, and it must hold the student's lunch row with
            ' Valor 3.5, as added by AlmocoNaAgendaConfiguracao.
            Assert.Contains(dados.Rows.Cast(Of DataRow)(), Function(r) CStr(r("Aluno")) = "Bruno Miguel Costa" AndAlso CStr(r("Produto")) = "Almoço" AndAlso CDbl(r("Valor")) = 3.5)
            ' Any old export file is deleted first, so File.Exists afterwards proves this click
            ' wrote it.
            Dim ficheiro = Path.Combine(MilaLia.Core.Web.Descargas.Pasta(), "ListagemProdutosAlunos.xls")
            If File.Exists(ficheiro) Then File.Delete(ficheiro)
            Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "btnExcel")))
            Assert.Empty(_textos)
            Assert.True(File.Exists(ficheiro))
        Finally
            Escalar("DELETE FROM linhasagenda WHERE id > @p0", maxLinhas)
            ApagaAgendasNovasConfiguracao(maxAgendas)
        End Try
    End Sub

    <Fact>
    Public Sub Ferramentas_RegistoDePagamentosMultibanco()
        ' Reference payment received today (recorded by the handling of the Multibanco service's payments).
        Call New Global.Faturacao.DBASE.Services.Multibanco.LogPagamentoMBService().Save("123456789", Date.Now, 24.6D, "", "K-MB", "K-DOC-1", "FA K/1")
        Try
            ' The search must list the log row saved above without any message. Its cells 0 and 6
            ' hold the first argument and the document text.
            Dim ctrl = FerramentaConfiguracao("TabCtrLogPagamentosMB")
            Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "btPesquisar")))
            Assert.Empty(_textos)
            Dim linhas = Procura(Of WF.DataGridView)(ctrl, "DGLogs").Rows.Cast(Of WF.DataGridViewRow)()
            Assert.Contains(linhas, Function(r) CStr(r.Cells(0).Value) = "123456789" AndAlso CStr(r.Cells(6).Value) = "FA K/1")
        Finally
            ' The log row is removed by its origem 'K-MB', the fifth argument given to Save.
            Escalar("DELETE FROM logpagamentosmb WHERE origem = 'K-MB'")
        End Try
    End Sub

    <Fact>
    Public Sub Ferramentas_ReciclaAppPoolDoServico()
        Dim ferr = Separador("TabFerramentas").Controls(0)
        Try
            Janelas("JOpcoesReciclar",
                    Sub(f)
                        ' Saving with an empty app pool must give 'Indique a app pool'.
                        Procura(Of WF.TextBox)(f, "txtUrlOrdemReciclar").Text = "http://127.0.0.1:8085/WebApiEscola"
                        Procura(Of WF.TextBox)(f, "txtAppPool").Text = ""
                        Clica(Procura(Of WF.Button)(f, "btGravarOutro"))
                        ' The app pool name is read from the service address.
                        Procura(Of WF.TextBox)(f, "txtUrlReciclar").Text = "http://127.0.0.1:8085/WebApiEscola"
                        ' btVerificar fills the app pool from the service address, per the comment
                        ' above, so the next save succeeds.
                        Clica(Procura(Of WF.Button)(f, "btVerificar"))
                        Clica(Procura(Of WF.Button)(f, "btGravarOutro"))
                    End Sub,
                    Sub() Clica(Procura(Of WF.Button)(ferr, "btReciclarWebAPI")))
            Assert.True(_textos.Any(Function(t) t.Contains("Indique a app pool")), String.Join(" | ", _textos))
            Assert.Contains(_textos, Function(t) t.Contains("Concluido"))
            ' The stored value starts with the app pool and the address, each followed by |.
            Assert.StartsWith("WebApiEscola|http://127.0.0.1:8085/WebApiEscola|", CStr(Escalar("SELECT valor FROM ws_config WHERE chave = 'UltimaReciclagemAppPool'")))
        Finally
            Escalar("DELETE FROM ws_config WHERE chave = 'UltimaReciclagemAppPool'")
        End Try
    End Sub

    <Fact>
    Public Sub Ferramentas_CorrigeDatasDosDocumentos()
        ' Invoice issued today in the invoicing program, with the local copy (documentosvenda) dated 40 days ago.
        Escalar("INSERT INTO ws_documentos (id_doc, tipo_doc, serie, numero, data_doc, data_vencimento, cod_entidade, nome_cliente) VALUES ('K-COR-1', 'FA', 'KC', 1, current_date, current_date, '102', 'Bruno Miguel Costa')")
        ' The local copy is saved through the service with both dates 40 days back, while
        ' ws_documentos holds today's date.
        Dim local As New Global.Faturacao.DBASE.Models.Documentos.DocumentoDeVenda With {.ExternalIDdoc = "K-COR-1", .TipoDoc = "FA", .Serie = "KC", .Numero = "1", .CodEntidade = "102",
            .NomeEntidade = "Bruno Miguel Costa", .DataDocumento = Date.Today.AddDays(-40), .DataVencimento = Date.Today.AddDays(-40)}
        Call New Global.Faturacao.DBASE.Services.Documentos.DocumentosVendaService().SaveDocumento(local, "testes")
        Try
            Dim ferr = Separador("TabFerramentas").Controls(0)
            Janelas("JCorrigeDadosDocumentos",
                    Sub(f)
                        ' Correcting before any document is ticked must be refused with 'Indique
                        ' os documentos'.
                        Clica(Procura(Of WF.Button)(f, "btCorrigir"))
                        ' The list is refreshed before the document's row is looked up and ticked.
                        Clica(Procura(Of WF.Button)(f, "btRefrescar"))
                        Dim grelha = Procura(Of WF.DataGridView)(f, "DGDocumentos")
                        Dim linha = grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag.DocVenda.ExternalIDdoc = "K-COR-1")
                        linha.Cells(CInt(Campo(f, "dgChkSel").Index)).Value = True
                        Clica(Procura(Of WF.Button)(f, "btCorrigir"))
                    End Sub,
                    Sub() Clica(Procura(Of WF.Button)(ferr, "btCorrigirDatasDocumentos")))
            Assert.True(_textos.Any(Function(t) t.Contains("Indique os documentos que pretende corrigir")), String.Join(" | ", _textos))
            ' The local date must now be today's. On failure, the messages and the stored JSON are
            ' shown.
            Assert.True(Date.Today = CDate(Escalar("SELECT datadoc FROM documentosvenda WHERE iddoc = 'K-COR-1'")), String.Join(" | ", _textos) & CStr(Escalar("SELECT dados FROM documentosvenda WHERE iddoc = 'K-COR-1'")))
        Finally
            ' Both rows are removed even if the test fails, the local copy first.
            Escalar("DELETE FROM documentosvenda WHERE iddoc = 'K-COR-1'")
            Escalar("DELETE FROM ws_documentos WHERE id_doc = 'K-COR-1'")
        End Try
    End Sub

    <Fact>
    Public Sub Ferramentas_RecuperaRecibosDoProgramaDeFaturacao()
        ' C14 of the student menu: the receipt only the invoicing program has is recorded in the school's invoicing.
        ' Receipt issued in the invoicing program that the school's invoicing did not record.
        Escalar("INSERT INTO ws_documentos (id_doc, tipo_doc, serie, numero, data_doc, cod_entidade, nif, nome_cliente, total_documento, natureza) VALUES ('K-REC-1', 'REC', 'KR', 1, current_date, '102', '213456788', 'Bruno Miguel Costa', 10, 'C')")
        Try
            Dim ferr = Separador("TabFerramentas").Controls(0)
            Janelas("JRecuperarRecibos",
                    Sub(f)
                        Dim grelha = Procura(Of WF.DataGridView)(f, "dg")
                        ' Each row's Tag holds a Historico with its Iddoc, and the receipt
                        ' inserted above is ticked.
                        Dim linha = grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag.Historico.Iddoc = "K-REC-1")
                        ' colSel is a field of the embedded CtrlCorrigeRecibos control rather than
                        ' of the form, so Campo is given that control.
                        linha.Cells(CInt(Campo(Procura(Of Faturacao.Web.CtrlCorrigeRecibos)(f), "colSel").Index)).Value = True
                        Clica(Procura(Of WF.Button)(f, "BtGravar"))
                        ' Once recorded, the receipt leaves the list.
                        Assert.DoesNotContain(grelha.Rows.Cast(Of WF.DataGridViewRow)(), Function(r) r.Tag.Historico.Iddoc = "K-REC-1")
                    End Sub,
                    Sub() Clica(Procura(Of WF.Button)(ferr, "btRecuperarRecibos")))
            Assert.Empty(_textos)
            ' Exactly one liquidation document must exist for the recovered receipt.
            Assert.Equal(1L, CLng(Escalar("SELECT count(*) FROM documentosliquidacao WHERE iddoc = 'K-REC-1'")))
        Finally
            ' Liquidation lines go first, then their document, then the source row, so no line is
            ' left without its document.
            Escalar("DELETE FROM linhasdocliquidacao WHERE iddocliquidacao IN (SELECT id FROM documentosliquidacao WHERE iddoc = 'K-REC-1')")
            Escalar("DELETE FROM documentosliquidacao WHERE iddoc = 'K-REC-1'")
            Escalar("DELETE FROM ws_documentos WHERE id_doc = 'K-REC-1'")
        End Try
    End Sub

    <Fact>
    Public Sub J01_PesquisaEPermissoesPeloMenuUtilizadores()
        ' The previous permission is read first; it is Nothing when the row is missing.
        Dim original = Escalar("SELECT permite FROM permissoes_funcionario WHERE id_funcionario = 2 AND funcionalidade = 'AnularRc'")
        ' The school's program also opens the users menu on its own.
        Dim menu = Host.Programa.AbreEntrada(New String() {"MenuUtilizadores"})
        Using janela As New WF.Form With {.Width = 1000, .Height = 600}
            janela.Controls.Add(menu)
            janela.Show()
            Try
                Procura(Of WF.TextBox)(menu, "txtNome").Text = "SECR"
                Avisos(Sub() Clica(Procura(Of WF.Button)(menu, "btnPesquisar")))
                Dim grelha = Procura(Of WF.DataGridView)(menu, "dg")
                ' Searching "SECR" must list exactly one user, Secretaria, in the first column.
                Assert.Equal({"Secretaria"}, grelha.Rows.Cast(Of WF.DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)).ToArray())
                ' Ticking the AnularRE column on that row and saving must set AnularRc for
                ' employee 2.
                grelha.Rows(0).Cells(CInt(Campo(menu, "colAnularRE").Index)).Value = True
                Avisos(Sub() Clica(Procura(Of WF.Button)(menu, "BtCriarDoc")))
                Assert.Empty(_textos)
                Assert.True(CBool(Escalar("SELECT permite FROM permissoes_funcionario WHERE id_funcionario = 2 AND funcionalidade = 'AnularRc'")))
            Finally
                ' Restores the previous value, or False when there was no row before.
                Escalar("UPDATE permissoes_funcionario SET permite = @p0 WHERE id_funcionario = 2 AND funcionalidade = 'AnularRc'", If(original Is Nothing, False, CBool(original)))
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub J09_ReprocessaAgendasComOutroPlanoDaAtividade()
        Dim cnn = Faturacao.Web.ApplicationHelper.GetCnnStrIdent()
        Dim api As New Global.Faturacao.API.V1.PlanosDePagamento(cnn)
        Dim idMensalidade = CInt(Escalar("SELECT id FROM artigos WHERE referencia = 'MENSALIDADE'"))
        ' Builds and saves a 2026 plan with one monthly-fee line due in May 2027 at the given
        ' value, used both as PrSD and as Valor.
        Dim novoPlano = Function(nome As String, valor As Double)
                            Dim p As New Global.Faturacao.DBASE.Models.Planos.PlanoPagamento With {.Nome = nome, .AnoLetivo = 2026}
                            p.LinhasPlano.Add(New Global.Faturacao.DBASE.Models.Planos.LinhasPlano With {.IdProduto = idMensalidade, .NomeProduto = "Mensalidade", .Referencia = "MENSALIDADE",
                                              .Descricao = nome & " (maio)", .DataFaturacaoEsperada = New Date(2027, 5, 1), .AplicavelAte = New Date(2027, 5, 31), .PrSD = valor, .Valor = valor})
                            api.Save(p)
                            Return p
                        End Function
        Dim antigo = novoPlano("Plano K09 Natação 1x", 20)
        Dim novo = novoPlano("Plano K09 Natação 2x", 35)
        Dim maxAgendas = CLng(Escalar("SELECT coalesce(max(id), 0) FROM agendas"))
        Try
            ' Bruno's agenda already has the old plan of activity 12 (Natação).
            Escalar("UPDATE atividadesextraplano SET fkplano = @p0 WHERE anoletivo = 2026 AND fkatividade = 12", antigo.Id)
            Dim ag As New Global.Faturacao.DBASE.Services.Agendas.AgendaService()
            ' Student 2's agenda is built from the old plan through AgendaService, so its lines
            ' carry the old plan's id before the screen changes anything.
            Dim agenda = ag.AplicarPlano(antigo.Id, 2, 2026, Date.Today, "213456788", False, True, cnn, "testes", New Global.Faturacao.API.V1.AcessoAoServico(cnn).Get(1))
            Dim lista = Separador("TabProdutos").Controls(0)
            Janelas("JConfAtividadesExtraPlano",
                    Sub(f)
                        Dim grelha = Procura(Of WF.DataGridView)(f, "DGDados")
                        ' Activity 12's plan is switched to the new plan, and saving must
                        ' reprocess the agendas that use the old one.
                        grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag.FkAtividade = 12).Cells(CInt(Campo(f, "dgCmbPlano").Index)).Value = novo.Id
                        Clica(Procura(Of WF.Button)(f, "btGravar"))
                    End Sub,
                    Sub() Clica(Procura(Of WF.Button)(lista, "btConfigurarAtividadesExtra")))
            ' Exactly one message is allowed: the notice about changed plan settings.
            Assert.True(_textos.Count = 1 AndAlso _textos(0).Contains("Foram alteradas configurações nos planos das atividades"), String.Join(" | ", _textos))
            ' DISTINCT idplano over the agenda's lines must give only the new plan's id, so no
            ' line keeps the old plan.
            Assert.Equal(CStr(novo.Id), CStr(Escalar("SELECT string_agg(DISTINCT idplano::text, ',') FROM linhasagenda WHERE idagenda = @p0", agenda.ID)))
        Finally
            Escalar("UPDATE atividadesextraplano SET fkplano = 0 WHERE anoletivo = 2026 AND fkatividade = 12")
            For Each p In {antigo, novo}
                ' Agenda lines and plan lines of each plan are deleted before the plan itself.
                Escalar("DELETE FROM linhasagenda WHERE idplano = @p0", p.Id)
                Escalar("DELETE FROM linhasplano WHERE idplano = @p0", p.Id)
                api.Delete(p)
            Next
            ApagaAgendasNovasConfiguracao(maxAgendas)
        End Try
    End Sub

    ''' <summary>Opens the bank mapping screen with the service's table renamed (its call fails) and saves if the screen lets the user.</summary>
    Private Sub AbreMovBancComFalhaEm(tabela As String)
        RepoeConfGerais(
            Sub()
                Dim ctrl = Separador("TabconfiguracoesGerais").Controls(0)
                Janelas("JConfigurarMovBanc",
                        Sub(f)
                            Dim combo As Object = Campo(f, "dgCmbBanco")
                            Dim contas As DataTable = combo.DataSource
                            ' The first pass stores one mapping to the last account, as in J33, so
                            ' the later check has a saved mapping to look for.
                            Procura(Of WF.DataGridView)(f, "DGDados").Rows(0).Cells(CInt(combo.Index)).Value = contas.Rows(contas.Rows.Count - 1)("ID")
                            Avisos(Sub() Clica(Procura(Of WF.Button)(f, "BtGravar")))
                        End Sub,
                        Sub() Clica(Procura(Of WF.Button)(ctrl, "btConfContasBancos")))
                ' The table is renamed, so the screen's read of it fails on the second opening.
                ' The Finally renames it back even if the dialog throws.
                Escalar("ALTER TABLE " & tabela & " RENAME TO " & tabela & "_falha")
                Try
                    Janelas("JConfigurarMovBanc",
                            Sub(f)
                                Dim gravar = Procura(Of WF.Button)(f, "BtGravar")
                                ' Saves only when the screen left Gravar enabled after the
                                ' failure.
                                If gravar.Enabled Then Avisos(Sub() Clica(gravar))
                            End Sub,
                            Sub() Clica(Procura(Of WF.Button)(ctrl, "btConfContasBancos")))
                Finally
                    Escalar("ALTER TABLE " & tabela & "_falha RENAME TO " & tabela)
                End Try
                ' The mapping from the first pass must still be stored, and a message must name
                ' the failing table.
                Assert.Equal(1L, CLng(Escalar("SELECT json_array_length(dados::json->'MovsBanc') FROM configuracoes_gerais WHERE id = 1")))
                Assert.Contains(_textos, Function(t) t.Contains(tabela))
            End Sub)
    End Sub

    <Fact>
    Public Sub J38_FalhaDosModosDePagamentoNaoApagaAsContas()
        AbreMovBancComFalhaEm("ws_modos_pagamento")
    End Sub

    <Fact>
    Public Sub J39_FalhaDasContasBancariasNaoApagaAsContas()
        AbreMovBancComFalhaEm("ws_contas_bancarias")
    End Sub

    <Fact>
    Public Sub J35_AplicaDescontoGravaATaxaEditada()
        ' A stored tier's rate edited in the grid reaches the bulk apply without pressing Gravar first.
        Dim maximo = CLng(Escalar("SELECT coalesce(max(id), 0) FROM tipostaxasdesconto"))
        Dim servico As New Global.Faturacao.DBASE.Services.ProdutosGeralService()
        ' A 2026 tier is saved through the service before the screen opens, so it appears as a
        ' stored row in the grid.
        servico.SaveTipoTaxaDesconto(New List(Of Global.Faturacao.DBASE.Models.TipoTaxaDesconto) From {New Global.Faturacao.DBASE.Models.TipoTaxaDesconto(0, 5, 5, True, 2026)}, "testes")
        Dim descontos As New List(Of String)
        Try
            RepoeAcesso(
                Sub()
                    Escalar("UPDATE acessoservico SET dados = jsonb_set(dados::jsonb, '{DescAplicAnosLetivos}', '""2026=2""')::text WHERE id = 1")
                    Dim ctrl = Separador("TabconfiguracoesGerais").Controls(0)
                    Janelas(New Dictionary(Of String, Action(Of WF.Form)) From {
                                {"JConfigurarTaxasDesconto",
                                 Sub(f)
                                     Dim grelha = Procura(Of WF.DataGridView)(f, "DGDados")
                                     ' The tier saved above is the row whose Tag.ID is above
                                     ' maximo.
                                     Dim linha = grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag.ID > maximo)
                                     linha.Cells(CInt(Campo(f, "dgtAlimentacao").Index)).Value = "30"
                                     ' Validation is raised by reflection for the edited food-rate
                                     ' cell, since setting Value alone does not run it.
                                     GetType(WF.DataGridView).GetMethod("OnCellValidated", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grelha, New Object() {New WF.DataGridViewCellEventArgs(CInt(Campo(f, "dgtAlimentacao").Index), linha.Index)})
                                     ' Apply is clicked with no Gravar in between, so the edited
                                     ' rate must be saved by the apply itself.
                                     Clica(Procura(Of WF.Button)(f, "btAplicarDescontos"))
                                 End Sub},
                                {"JAplicarProdutosDescontosAlunos",
                                 Sub(f) descontos.AddRange(Procura(Of WF.ComboBox)(f, "cmbDesconto").Items.Cast(Of System.Data.DataRowView)().Select(Function(i) CStr(i("Descricao"))))}},
                            Sub() Clica(Procura(Of WF.Button)(ctrl, "btConfigDescontos")))
                End Sub)
            ' The apply dialog's combo must already describe the tier with the edited 30%, and the
            ' table must hold 30.
            Assert.Contains("Alimentação 30% / Mensalidade 5%", descontos)
            Assert.Equal(30D, CDec(Escalar("SELECT (dados::json->>'TaxaAlimentacao')::numeric FROM tipostaxasdesconto WHERE id > @p0", maximo)))
        Finally
            Escalar("DELETE FROM tipostaxasdesconto WHERE id > @p0", maximo)
        End Try
    End Sub

End Class
