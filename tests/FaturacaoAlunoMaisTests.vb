' Tests of the jobs of the Faturação tab (LAgenda) of a student's menu: the menu is opened through the start's entry
' and the screens are driven as a user would; the test checks what ends up in the PostgreSQL database.
Imports System.Configuration
Imports Faturacao.ExternalServices.Domain
Imports Xunit
Imports WF = System.Windows.Forms

Partial Public Class FaturacaoAlunoTests

    ''' <summary>The lines of the year's agenda with this description.</summary>
    Private Shared Function LinhasComDescricao(descr As String, Optional idAluno As Integer = IdAluno) As List(Of Faturacao.DBASE.Models.Agenda.LinhaAgenda)
        ' The agenda is looked up for the student and AnoLetivoInteiro, and its lines are filtered
        ' by exact description. An empty list means no line matched.
        Dim ag As New Faturacao.DBASE.Services.Agendas.AgendaService()
        Dim agenda = ag.GetAgenda(idAluno, Faturacao.Web.SessionHelper.AnoLetivoInteiro)
        Return ag.GetLinhasAgendas(agenda.ID).FindAll(Function(l) l.Descricao = descr)
    End Function

    ''' <summary>The product with novo's reference, saved as novo when missing (by default a product of 100,00 exempt of VAT).</summary>
    Private Shared Function ArtigoDeTeste(Optional novo As Artigos = Nothing) As Artigos
        ' The product is looked up by Referencia among all products and saved only when none has
        ' that reference. Later runs, or a novo with the same reference but other fields, get the
        ' stored product instead.
        Dim apiArt As New Faturacao.API.V1.ArtigosServicos(Cnn)
        ' The default product has reference MENSTA, a price of 100 and a VAT rate of 0. The
        ' arguments follow Artigos's positional constructor.
        If novo Is Nothing Then novo = New Artigos(0, "MENSTA", "Mensalidade (testes)", 100, 0, "ISE", "UN", True, "", "", False, "M07", 1, "")
        Dim art = apiArt.Get().Find(Function(a) a.Referencia = novo.Referencia)
        If art Is Nothing Then
            art = novo
            apiArt.Save(art)
        End If
        Return art
    End Function

    ''' <summary>Adds a line through the JCriaLinhaAgenda window (the Faturação tab's "+" button), with the discount percentage typed, if given,
    ''' "Emitir NC" ticked at the rate taxaNC, if given, and the product novo (by default a product of 100,00 exempt of VAT).</summary>
    Private Shared Sub CriaLinha(resp As Respondedor, lg As Object, descr As String, Optional percentagem As String = Nothing, Optional taxaNC As String = Nothing, Optional novo As Artigos = Nothing, Optional valorSemDesconto As String = Nothing)
        Dim art = ArtigoDeTeste(novo)
        ' The handler runs when BtAdicionar opens JCriaLinhaAgenda. The product is chosen by id
        ' through a late-bound call to the selector's SetProdutoSelecionado.
        resp.Acoes("JCriaLinhaAgenda") = Sub(f)
                                             CallByName(Ctl(f, "selecaoProduto"), "SetProdutoSelecionado", CallType.Method, art.Id)
                                             Ctl(f, "TxtDescricao").Text = descr
                                             If valorSemDesconto IsNot Nothing Then Ctl(f, "TxtValorSemDesconto").Text = valorSemDesconto
                                             If percentagem IsNot Nothing Then
                                                 Ctl(f, "TxtDesconto").Text = percentagem
                                                 ' OnLostFocus is raised as leaving the box would, so
                                                 ' whatever the screen does on leaving the discount
                                                 ' field runs before the save.
                                                 Dispara(Ctl(f, "TxtDesconto"), "OnLostFocus", EventArgs.Empty)
                                             End If
                                             If taxaNC IsNot Nothing Then
                                                 CType(Ctl(f, "chkEmitirNC"), WF.CheckBox).Checked = True
                                                 Ctl(f, "txtDescontoNC").Text = taxaNC
                                                 Dispara(Ctl(f, "txtDescontoNC"), "OnLostFocus", EventArgs.Empty)
                                                 ' The planned credit-note date is typed as today in
                                                 ' the dd-MM-yyyy form that the screen reads.
                                                 Ctl(f, "txtDataPrevNC").Text = Date.Today.ToString("dd-MM-yyyy")
                                             End If
                                             ' one click saves
                                             Clica(Ctl(f, "BtGravar"))
                                         End Sub
        ' The handler must be registered before this click, because the click opens the window the
        ' handler fills.
        Clica(Ctl(lg, "BtAdicionar"))
        Espera()
    End Sub

    ' C1: "+" > JCriaLinhaAgenda adds the line to the student's agenda in one click, with the typed percentage discount
    ' and the credit note planned at 50 % of the price (50,00), for the guardian who pays it.
    <Fact>
    Public Sub C1_AcrescentaLinhaAAgenda()
        Dim antes = MudaNifAluno(NifValido)
        ' All guardians are removed first, so the new guardian is the only one the line can be
        ' given to (checked through IdResponsavel).
        SemResponsaveis()
        Dim pai = NovoResponsavel("Pai C1", "123456789", 100)
        Try
            Dim descr = "Visita de estudo " & Guid.NewGuid().ToString("N").Substring(0, 6)
            Using resp As New Respondedor()
                Dim lg = Ctl(AbreSeparador(AbreMenu(), 1), "LAgenda1")
                ' The arguments are a 10 % discount and a credit-note rate of 50 % on the default
                ' product priced at 100.
                CriaLinha(resp, lg, descr, "10", "50")
                Assert.True(LinhasComDescricao(descr).Count = 1, String.Join(" / ", resp.Registo))
                Dim ln = LinhasComDescricao(descr).Single()
                Assert.Equal(10.0, ln.Desconto)
                Assert.True(ln.NC AndAlso ln.ValorNC = 50 AndAlso ln.TxDescontoNC = 50 AndAlso ln.DataPrevNC = Date.Today)
                ' With a price of 100, 100 × 0,9 = 90. Both sides are compared to two decimal
                ' places.
                Assert.Equal(Math.Round(ln.PrSD * 0.9, 2), ln.Valor, 2)
                Assert.Equal(pai.Id, ln.IdResponsavel)
                ' An amount typed with a dot: "12.30" is not a number in the program's culture (pt-PT), so the screen saves the
                ' price without discount as 0; the value shown and saved (TxtValor) is worked out from that same reading.
                CriaLinha(resp, lg, descr & " ponto", "10", valorSemDesconto:="12.30")
                Dim lp = LinhasComDescricao(descr & " ponto").Single()
                ' The check only needs the saved price and discount to be consistent: with PrSD
                ' read as 0 and a 10 % discount, 0 × 0,9 = 0.
                Assert.Equal(Math.Round(lp.PrSD * (1 - lp.Desconto / 100), 2), lp.Valor, 2)
            End Using
        Finally
            SemResponsaveis()
            MudaNifAluno(antes)
        End Try
    End Sub

    ''' <summary>Clicks the button of the agenda line with this description (column 8 edit, 9 remove), as in the group's grid.</summary>
    Private Shared Sub ClicaBotaoDaLinha(lg As Object, descr As String, coluna As Integer)
        ' Each list item that hosts a Panel control is a group. Items without one are skipped, and
        ' each group's own LVLinhas holds its lines.
        For Each it As WF.ListViewItem In CType(Ctl(CType(lg, WF.Control), "LVAgenda"), WF.ListView).Items
            Dim grupo = TryCast(CallByName(it, "Panel", CallType.Get), WF.Control)
            If grupo Is Nothing Then Continue For
            For Each ln As WF.ListViewItem In CType(Ctl(grupo, "LVLinhas"), WF.ListView).Items
                ' A line is matched by the Descricao of the LinhaAgenda in its Tag. Only the first
                ' match is clicked.
                If CType(ln.Tag, Faturacao.DBASE.Models.Agenda.LinhaAgenda).Descricao <> descr Then Continue For
                ' The control hosted in the sub-item at that column is read late-bound, and its
                ' OnClick is raised, as a click would.
                Dim bt = CallByName(CallByName(ln, "SubItems", CallType.Get)(coluna), "Control", CallType.Get)
                Dispara(bt, "OnClick", EventArgs.Empty)
                Espera()
                Exit Sub
            Next
        Next
        ' This is reached only when no group has a line with the description.
        Assert.Fail("Linha não encontrada: " & descr)
    End Sub

    ' C2: the line's pencil opens JEditarLinhaAgenda and the new amount is saved in the line.
    <Fact>
    Public Sub C2_EditaLinhaPorFaturar()
        Dim antes = MudaNifAluno(NifValido)
        Try
            Dim descr = "Seguro escolar " & Guid.NewGuid().ToString("N").Substring(0, 6)
            Using resp As New Respondedor()
                ' livre is declared before the handler, because the lambda captures the variable.
                ' The handler reads the value assigned later, when the edit window opens.
                Dim livre As Date
                resp.Acoes("JEditarLinhaAgenda") = Sub(f)
                                                       Ctl(f, "TxtDataFaturacao").Text = livre.ToString("dd-MM-yyyy")
                                                       ' The line applies until 14 days after the billing
                                                       ' date.
                                                       Ctl(f, "TxtAplicavelAte").Text = livre.AddDays(14).ToString("dd-MM-yyyy")
                                                       Ctl(f, "TxtValorSemDesconto").Text = "45"
                                                       Ctl(f, "TxtValor").Text = "45"
                                                       Clica(Ctl(f, "BtGravar"))
                                                       ' If the first save leaves the window open, the save
                                                       ' is clicked once more. A window already closed is
                                                       ' not touched.
                                                       If Not f.IsDisposed Then Clica(Ctl(f, "BtGravar"))
                                                   End Sub
                Dim lg = Ctl(AbreSeparador(AbreMenu(), 1), "LAgenda1")
                CriaLinha(resp, lg, descr)
                ' a December day with no other line of the same product (the same date would be refused as repeated); the
                ' screen reads the dd-MM-yyyy dates with the culture the start gives, the school's (pt-PT)
                Dim ln = LinhasComDescricao(descr).Single()
                Dim ag As New Faturacao.DBASE.Services.Agendas.AgendaService()
                ' The search starts on 8 December of AnoLetivoInteiro and moves forward one day at
                ' a time while ExisteLinhaAgenda reports another line (not ln itself) of the same
                ' agenda, plan and product on that date.
                livre = New Date(Faturacao.Web.SessionHelper.AnoLetivoInteiro, 12, 8)
                While ag.ExisteLinhaAgenda(ln.AgendaID, ln.IdPlano, ln.IdProduto, livre, ln.ID)
                    livre = livre.AddDays(1)
                End While
                ' Column 8 is the line's edit (pencil) button.
                ClicaBotaoDaLinha(lg, descr, 8)
                Assert.True(LinhasComDescricao(descr).Single().Valor = 45, String.Join(" / ", resp.Registo))
                ' Only the date part is compared, so the time stored with the date does not
                ' matter.
                Assert.Equal(livre, LinhasComDescricao(descr).Single().DataFaturacaoEsperada.Date)
            End Using
        Finally
            MudaNifAluno(antes)
        End Try
    End Sub

    ' C3: the line's bin, after "Deseja Eliminar?", deletes the line and logs it.
    <Fact>
    Public Sub C3_RemoveLinhaPorFaturar()
        Dim antes = MudaNifAluno(NifValido)
        Try
            Dim descr = "Cacifo " & Guid.NewGuid().ToString("N").Substring(0, 6)
            Using resp As New Respondedor()
                Dim lg = Ctl(AbreSeparador(AbreMenu(), 1), "LAgenda1")
                CriaLinha(resp, lg, descr)
                Assert.Equal(1, LinhasComDescricao(descr).Count)
                ' Column 9 is the line's remove button. The extra Espera lets the confirmation and
                ' the deletion finish before the checks.
                ClicaBotaoDaLinha(lg, descr, 9)
                Espera()
                Assert.True(resp.Mostrou("YN: Deseja Eliminar?"), String.Join(" / ", resp.Registo))
                ' The line is gone after the question, so the deletion went through.
                Assert.Empty(LinhasComDescricao(descr))
            End Using
        Finally
            MudaNifAluno(antes)
        End Try
    End Sub

    ' C5: the ticked lines are invoiced: JDadosFaturar > DocumentosService.CriaDocumentoVendaAgenda > JResultadosFaturacao.
    <Fact>
    Public Sub C5_FaturaAsLinhasMarcadasDaAgenda()
        ' Student 3 (valid NIF), who already has an agenda in the processing tests: student 1 keeps uninvoiced lines
        ' (C8's credit notes copy them) and student 2 has no agenda (the sales menu's checks).
        Const Aluno3 As Integer = 3
        SeriesComunicadas()
        Dim descr = "Material escolar " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Using resp As New Respondedor()
            resp.Acoes("JDadosFaturar") = Sub(f)
                                              ' The line is not from a plan: with no series chosen, issuing is refused.
                                              Clica(Ctl(f, "BtFaturar"))
                                              ' Invoice-receipt (cash sale), with the first series and the first payment method.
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
            ' Three messages together show the whole path: the refusal, then the confirmation,
            ' then the results window.
            Assert.True(resp.Mostrou("W: A série '' não é válida para o tipo de documento"), String.Join(" / ", resp.Registo))
            Assert.True(resp.Mostrou("YN: Deseja Criar Documentos?"), String.Join(" / ", resp.Registo))
            Assert.True(resp.Mostrou("Janela: JResultadosFaturacao"), String.Join(" / ", resp.Registo))
            Dim ln = LinhasComDescricao(descr, Aluno3).Single()
            Assert.NotEqual("", ln.IDdoc)
            ' Exactly one FR document must have the line's document id.
            Assert.Equal(1, CInt(MilaLia.Core.SQL.Q(Cnn, "SELECT COUNT(*) FROM ws_documentos WHERE id_doc = @id AND tipo_doc = 'FR'",
                                                  MilaLia.Core.SQL.Parameter("id", ln.IDdoc)).Rows(0)(0)))
        End Using
    End Sub

    ' C5 (discount and VAT): 17,90 less 10 % with 23 % VAT is 16,11 on the agenda, and the invoice is issued for 16,11.
    <Fact>
    Public Sub C5_FaturaOValorDaLinhaComDescontoEIva()
        Dim descr = "Visita " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Using resp As New Respondedor()
            Dim lg = Ctl(AbreSeparador(AbreMenu(idAluno:=3), 1), "LAgenda1")
            ' The VISITA product is priced at 17,90 with 23 % VAT. It is saved on the first run
            ' and reused afterwards.
            CriaLinha(resp, lg, descr, "10", novo:=New Artigos(0, "VISITA", "Visita (testes)", 17.9, 23, "NOR", "UN", True, "", "", False, "", 1, ""))
            FaturaLinhasLAgenda(resp, lg)
            Dim ln = LinhasComDescricao(descr, 3).Single()
            ' 17,90 less 10 % is 17,90 × 0,9 = 16,11. The agenda line and the document's total
            ' must both hold exactly that.
            Assert.Equal(16.11, ln.Valor)
            Assert.Equal(16.11D, CDec(MilaLia.Core.SQL.Q(Cnn, "SELECT total_documento FROM ws_documentos WHERE id_doc = @id",
                                                       MilaLia.Core.SQL.Parameter("id", ln.IDdoc)).Rows(0)(0)))
        End Using
    End Sub

    ' C5 (payment note): the note is stored as a payment note and the lines it bills get the document,
    ' so they are not billed again.
    <Fact>
    Public Sub C5_NotaDePagamentoMarcaAsLinhasDaAgenda()
        Const Aluno3 As Integer = 3
        Dim descr = "Transporte escolar " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Using resp As New Respondedor()
            Dim lg = Ctl(AbreSeparador(AbreMenu(idAluno:=Aluno3), 1), "LAgenda1")
            CriaLinha(resp, lg, descr)
            ' The document type chosen in JDadosFaturar is NP.
            FaturaLinhasLAgenda(resp, lg, "NP")
            Dim ln = LinhasComDescricao(descr, Aluno3).Single()
            Assert.True(Not String.IsNullOrEmpty(ln.IDdoc), String.Join(" / ", resp.Registo))
            ' Rows(0) fails when no NP document has the id. Otherwise nota_pagamento must be true.
            Assert.True(CBool(MilaLia.Core.SQL.Q(Cnn, "SELECT nota_pagamento FROM ws_documentos WHERE id_doc = @id AND tipo_doc = 'NP'",
                                                 MilaLia.Core.SQL.Parameter("id", ln.IDdoc)).Rows(0)(0)))
        End Using
    End Sub

    ' C4 (Inovar user): "M" > JMultiproduto refuses lines without a reference, saves the standard entry
    ' (JEditarDescricao), loads it again (JLancTipoMultiProduto) and applies its lines to the agenda.
    <Fact>
    Public Sub C4_AplicaVariosProdutosDeUmLancamentoTipo()
        Dim antes = MudaNifAluno(NifValido)
        Dim nome = "Lanche " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Try
            Using resp As New Respondedor()
                ' JMultiproduto's save-entry button opens this dialog, which names the standard
                ' entry with the test's unique name.
                resp.Acoes("JEditarDescricao") = Sub(f)
                                                     Ctl(f, "txtDescricao").Text = nome
                                                     Clica(Ctl(f, "BtGravar"))
                                                 End Sub
                resp.Acoes("JLancTipoMultiProduto") = Sub(f)
                                                          Dim cb = CType(Ctl(f, "cmbDescricao"), WF.ComboBox)
                                                          cb.Focus()
                                                          ' FindStringExact picks the entry saved in this run
                                                          ' by its unique name.
                                                          cb.SelectedIndex = cb.FindStringExact(nome)
                                                          Clica(Ctl(f, "BtOk"))
                                                      End Sub
                resp.Acoes("JMultiproduto") = Sub(f)
                                                  Dim g = CType(Ctl(f, "DGLinhas"), WF.DataGridView)
                                                  ' Each step is checked later through a warning:
                                                  ' saving an empty grid, saving a new row with no
                                                  ' reference, then setting the ALMOCO reference,
                                                  ' saving it as a standard entry, clearing the grid
                                                  ' and reloading the entry.
                                                  Clica(Ctl(f, "btGravar"))
                                                  Clica(Ctl(f, "btAdicionar"))
                                                  Clica(Ctl(f, "btGravar"))
                                                  g.Rows(0).Cells("dgtReferencia").Value = "ALMOCO"
                                                  Clica(Ctl(f, "btGuardarLancamento"))
                                                  g.Rows.Clear()
                                                  Clica(Ctl(f, "btLancamentosGravados"))
                                                  ' The reloaded entry must bring back exactly the
                                                  ' single row that was saved.
                                                  Assert.Equal(1, g.Rows.Count)
                                                  Clica(Ctl(f, "btGravar"))
                                              End Sub
                Dim lg = Ctl(AbreSeparador(AbreMenu(inovar:=True), 1), "LAgenda1")
                ' The year's agenda exists since the Financeiro tab opened.
                Dim almocos = LinhasComDescricao("Almoço").Count
                Clica(Ctl(lg, "BtMultiproduto"))
                Espera()
                Assert.True(resp.Mostrou("W: Não existem produtos para gravar na agenda"), String.Join(" / ", resp.Registo))
                Assert.True(resp.Mostrou("W: Existem linhas com produtos sem referência"), String.Join(" / ", resp.Registo))
                Assert.True(resp.Mostrou("W: Gravado com sucesso"), String.Join(" / ", resp.Registo))
                ' Applying the entry adds exactly one more line described as Almoço.
                Assert.True(LinhasComDescricao("Almoço").Count = almocos + 1, String.Join(" / ", resp.Registo))
            End Using
        Finally
            Dim prods As New Faturacao.DBASE.Services.ProdutosGeralService
            ' Every standard entry saved under this run's name is removed, even when the test
            ' fails.
            For Each lt In prods.GetListaLancTipoMultiProduto(Faturacao.Web.SessionHelper.AnoLetivoInteiro).FindAll(Function(x) x.Descricao = nome)
                prods.RemoveLancTipoMultiProduto(lt.ID)
            Next
            ' The user type is reset, so later tests open their menus without it.
            Faturacao.Web.SessionHelper.TipoUtilizadorInovar = False
            MudaNifAluno(antes)
        End Try
    End Sub

    ''' <summary>Issues (FA or FR) the agenda's uninvoiced lines with the "F" button (JDadosFaturar), as in C5.</summary>
    Private Shared Sub FaturaLinhasLAgenda(resp As Respondedor, lg As Object, Optional tipoDoc As String = "FA", Optional notasCredito As List(Of String) = Nothing)
        SeriesComunicadas()
        ' This handler replaces any JDadosFaturar handler already set on resp. It is used by every
        ' test that invoices through the "F" button.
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
                                          ' With no list passed, an empty array makes the loop do
                                          ' nothing. Otherwise each row of the credit-note grid
                                          ' has its cell 4 text (the amount, e.g. "50,00 €")
                                          ' recorded and is ticked for issue.
                                          For Each r As WF.DataGridViewRow In If(notasCredito Is Nothing, {}, CType(Ctl(f, "DGNotasCredito"), WF.DataGridView).Rows.Cast(Of WF.DataGridViewRow).ToArray())
                                              notasCredito.Add(CStr(r.Cells(4).Value))
                                              r.Cells("dgChkEmitirNC").Value = True
                                          Next
                                          Clica(Ctl(f, "BtFaturar"))
                                      End Sub
        ' BtSelecionar selects the agenda's lines, and BtFaturar then opens JDadosFaturar with
        ' them.
        Clica(Ctl(lg, "BtSelecionar"))
        Clica(Ctl(lg, "BtFaturar"))
        Espera()
    End Sub

    ''' <summary>Opens student 3's Faturação tab, adds a line with this description and invoices it (FA); returns the tab's LAgenda.</summary>
    Private Shared Function LinhaFaturada(resp As Respondedor, descr As String) As Object
        ' Student 3's tab is used, so student 1's uninvoiced lines are left alone.
        Dim lg = Ctl(AbreSeparador(AbreMenu(idAluno:=3), 1), "LAgenda1")
        CriaLinha(resp, lg, descr)
        FaturaLinhasLAgenda(resp, lg)
        Return lg
    End Function

    ' C6: in the agenda's invoicing results, the line's printer (JOcoesImpressao) downloads the PDF and e-mails it,
    ' and "I" (JOcoesVia) joins the ticked documents into one PDF.
    <Fact>
    Public Sub C6_ImprimeEEnviaOsDocumentosEmitidos()
        Dim recebidas As New List(Of String)
        ' The local SMTP receiver adds each message it gets to recebidas. It is stopped in
        ' Finally.
        Dim recetor = ContasCorrentesTests.RecetorSmtp(recebidas)
        Dim pasta = MilaLia.Core.Web.Descargas.Pasta()
        For Each nome In {"Documento.pdf", "Documentos.pdf"}
            ' The PDFs from earlier runs are deleted, so the checks at the end see only files
            ' downloaded now. File.Delete does not throw when the file is missing.
            IO.File.Delete(IO.Path.Combine(pasta, nome))
        Next
        Try
            Using resp As New Respondedor()
                resp.Acoes("JOcoesImpressao") = Sub(f)
                                                    CType(Ctl(f, "ChkEnviarEmail"), WF.CheckBox).Checked = True
                                                    Ctl(f, "TxtDE").Text = "secretaria@escola-demo.example.org"
                                                    ' An empty recipient produces the missing-e-mail
                                                    ' warning. The second print, with a recipient filled
                                                    ' in, sends the e-mail.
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
            ' At least one received message must mention the recipient typed in the print options.
            Assert.Contains(recebidas, Function(m) m.Contains("encarregado.c6@example.org"))
        Finally
            recetor.Stop()
        End Try
    End Sub

    ''' <summary>"NV" > JProcessarNotasCredito: no lines, an invalid amount and, last, the credit note of 10 for the invoiced line with this description.</summary>
    Private Shared Sub NotaCreditoDeValorLAgenda(resp As Respondedor, lg As Object, descr As String)
        ' The preview list is confirmed with OK.
        resp.Acoes("JListarGenerico") = Sub(f) Clica(Ctl(f, "btOk"))
        resp.Acoes("JProcessarNotasCredito") = Sub(f)
                                                   ' The first save, with no line ticked, produces the
                                                   ' warning checked in C9.
                                                   Clica(Ctl(f, "BtGravar"))
                                                   For Each r As WF.DataGridViewRow In CType(Ctl(f, "DGLinhas"), WF.DataGridView).Rows
                                                       ' Only the rows with this description are ticked;
                                                       ' every other row is unticked.
                                                       r.Cells("dgChkProcessar").Value = (CStr(r.Cells("dgTDescricao").Value) = descr)
                                                   Next
                                                   ' The text "dez" is not a number, so this save is
                                                   ' refused with the invalid-value warning before 10
                                                   ' is typed.
                                                   Ctl(f, "txtValor").Text = "dez"
                                                   Clica(Ctl(f, "BtGravar"))
                                                   Ctl(f, "txtValor").Text = "10"
                                                   Dim cmb = CType(Ctl(f, "cmbSerie"), WF.ComboBox)
                                                   ' The first series is chosen only when none is
                                                   ' selected yet.
                                                   If cmb.SelectedIndex < 0 Then cmb.SelectedIndex = 0
                                                   Clica(Ctl(f, "BtGravar"))
                                               End Sub
        Clica(Ctl(lg, "BtNotasCreditoValor"))
        Espera()
    End Sub

    ' C9: "NV" > JProcessarNotasCredito creates, for the ticked invoiced line, the credit note of the given amount
    ' (previewed in JListarGenerico) and marks the agenda line with it.
    <Fact>
    Public Sub C9_EmiteNotaDeCreditoDeValorFixo()
        Dim descr = "Prolongamento " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Using resp As New Respondedor()
            Dim lg = LinhaFaturada(resp, descr)
            NotaCreditoDeValorLAgenda(resp, lg, descr)
            Assert.True(resp.Mostrou("W: Não indicou as linhas que pretende criar notas de crédito"), String.Join(" / ", resp.Registo))
            Assert.True(resp.Mostrou("W: O valor não é válido"), String.Join(" / ", resp.Registo))
            Assert.True(resp.Mostrou("Janela: JResultadosFaturacao"), String.Join(" / ", resp.Registo))
            Dim ln = LinhasComDescricao(descr, 3).Single()
            ' IdDocNC links the agenda line to the credit note created from it.
            Assert.False(String.IsNullOrEmpty(ln.IdDocNC), String.Join(" / ", resp.Registo))
            Assert.Equal(10.0, CDbl(MilaLia.Core.SQL.Q(Cnn, "SELECT total_documento FROM ws_documentos WHERE id_doc = @id AND tipo_doc = 'NC'",
                                                       MilaLia.Core.SQL.Parameter("id", ln.IdDocNC)).Rows(0)(0)))
            ' the line holds the credited amount, which the agenda's credit-note group adds up
            Assert.Equal(10.0, ln.ValorNC)
            ' The group item is the one whose Tag is a credit-note group containing a line with
            ' this credit note.
            Dim grupo = CType(Ctl(CType(lg, WF.Control), "LVAgenda"), WF.ListView).Items.Cast(Of WF.ListViewItem)().
                First(Function(it) CType(it.Tag, Faturacao.DBASE.Services.Agendas.LinhaAgendaAgrupada).SaoNotasDeCredito AndAlso
                                   CType(it.Tag, Faturacao.DBASE.Services.Agendas.LinhaAgendaAgrupada).Linhas.Exists(Function(l) l.IdDocNC = ln.IdDocNC))
            ' Sub-item 3 holds the group's amount followed by other text. Its first
            ' space-separated token is parsed with the current culture, and it must equal the
            ' credit of 10.
            Assert.Equal(10D, Decimal.Parse(grupo.SubItems(3).Text.Split(" "c)(0)))
        End Using
    End Sub

    ''' <summary>The receipt the invoicing program issues for the given invoice (like the current account's).</summary>
    Private Shared Function ReciboDaFaturaLAgenda(idFatura As String) As Documento
        ' Access record 1 is read from the database and passed to the service.
        Dim ws As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(New Faturacao.API.V1.AcessoAoServico(Cnn).Get(1))
        Dim msg = ""
        ' The receipt is for 10, in series A, of type REC.
        Dim rec = ws.CriaRecibo(New List(Of Documento) From {New Documento With {.IDdoc = idFatura, .TotalDocumento = 10}}, "NUM", "A", "REC", msg, "", Date.Today, "testes", "", "", "", "")
        Assert.True(rec IsNot Nothing, msg)
        Return rec
    End Function

    ' C10: "LN" > JListaNotasCredito and "R" > JLiquidacoes list the agenda's credit notes and receipts; the line's
    ' printer (JOcoesImpressao) downloads the PDF and the receipt goes by e-mail.
    <Fact>
    Public Sub C10_ListaEImprimeNotasDeCreditoERecibos()
        Dim recebidas As New List(Of String)
        Dim recetor = ContasCorrentesTests.RecetorSmtp(recebidas)
        Dim pasta = MilaLia.Core.Web.Descargas.Pasta()
        Dim descr = "Ginástica " & Guid.NewGuid().ToString("N").Substring(0, 6)
        ' nc and rec are filled by the list handlers below. They stay Nothing if a list did not
        ' open, and the assertion then fails.
        Dim nc As Faturacao.DBASE.Models.Documentos.DocumentoDeVenda = Nothing
        Dim rec As Recibos = Nothing
        Try
            Using resp As New Respondedor()
                Dim lg = LinhaFaturada(resp, descr)
                NotaCreditoDeValorLAgenda(resp, lg, descr)
                Dim ln = LinhasComDescricao(descr, 3).Single()
                Dim idNc = ln.IdDocNC
                ' The invoice's receipt, issued in the current account (FormCC) and recorded in the agenda.
                Dim recibo = ReciboDaFaturaLAgenda(ln.IDdoc)
                ' Recording the receipt against the line's agenda is what lets JLiquidacoes list
                ' it.
                Call New Faturacao.DBASE.Services.Documentos.DocumentosLiquidacaoService().GravaReciboLinhas(recibo, ln.AgendaID, False, New Faturacao.API.V1.AcessoAoServico(Cnn).Get(1), "testes")
                resp.Acoes("JOcoesImpressao") = Sub(f)
                                                    ' The credit-note list opens first, while rec is
                                                    ' still Nothing, so its print only downloads the
                                                    ' PDF. The receipts list sets rec before clicking
                                                    ' the icon, so its print also sends the e-mail.
                                                    If rec Is Nothing Then Clica(Ctl(f, "BtImprimir")) : Exit Sub
                                                    CType(Ctl(f, "ChkEnviarEmail"), WF.CheckBox).Checked = True
                                                    Ctl(f, "TxtDE").Text = "secretaria@escola-demo.example.org"
                                                    Ctl(f, "TxtPara").Text = "recibos.c10@example.org"
                                                    Clica(Ctl(f, "BtImprimir"))
                                                End Sub
                resp.Acoes("JListaNotasCredito") = Sub(f)
                                                       Dim g = CType(Ctl(f, "DGNotasCredito"), WF.DataGridView)
                                                       ' The row is found by its document's ExternalIDdoc,
                                                       ' because the list can hold credit notes from other
                                                       ' runs.
                                                       Dim i = g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) CType(r.Tag, Faturacao.DBASE.Models.Documentos.DocumentoDeVenda).ExternalIDdoc = idNc).Index
                                                       nc = CType(g.Rows(i).Tag, Faturacao.DBASE.Models.Documentos.DocumentoDeVenda)
                                                       ClicaIcone(g, i, "dgImgImprimir")
                                                   End Sub
                resp.Acoes("JLiquidacoes") = Sub(f)
                                                 Dim g = CType(Ctl(f, "DGLiquidacoes"), WF.DataGridView)
                                                 ' The last row of the receipts list is taken as the
                                                 ' newest receipt.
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
            ' The receipt's PDF is named NifEntidade-TipoDocSerieNumero.pdf.
            Assert.True(IO.File.Exists(IO.Path.Combine(pasta, rec.NifEntidade & "-" & rec.TipoDoc & rec.Serie & rec.Numero & ".pdf")))
            Assert.Contains(recebidas, Function(m) m.Contains("recibos.c10@example.org"))
        Finally
            recetor.Stop()
        End Try
    End Sub

    ' C11 (Inovar user): "D" > JGestaoDocumentos asks for the document to cancel and, once confirmed, cancels the chosen
    ' invoice in the invoicing program and in the agenda (the line is uninvoiced again).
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
                                                      ' With no current cell, the cancel button asks which
                                                      ' document to cancel.
                                                      g.CurrentCell = Nothing
                                                      Clica(Ctl(f, "btnAnularDocumento"))
                                                      Dim i = g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) CType(r.Tag, Faturacao.DBASE.Models.Documentos.DocumentoDeVenda).ExternalIDdoc = idFa).Index
                                                      ' Cell 1 of the chosen row becomes current, which
                                                      ' selects the document for cancellation.
                                                      g.CurrentCell = g.Rows(i).Cells(1)
                                                      Clica(Ctl(f, "btnAnularDocumento"))
                                                  End Sub
                Clica(Ctl(lg, "BtDocumentos"))
                Espera()
                Assert.True(resp.Mostrou("W: Indique o Documento que pretende Anular"), String.Join(" / ", resp.Registo))
                Assert.True(resp.Mostrou("YN: Deseja Anular o Documento "), String.Join(" / ", resp.Registo))
                Assert.True(CBool(MilaLia.Core.SQL.Q(Cnn, "SELECT anulado FROM ws_documentos WHERE id_doc = @id", MilaLia.Core.SQL.Parameter("id", idFa)).Rows(0)(0)))
                ' Cancelling also clears the agenda line's document id, so the line counts as
                ' uninvoiced again.
                Assert.True(String.IsNullOrEmpty(LinhasComDescricao(descr, 3).Single().IDdoc), String.Join(" / ", resp.Registo))
            End Using
        Finally
            Faturacao.Web.SessionHelper.TipoUtilizadorInovar = False
        End Try
    End Sub

    ' C11 (Eupago active): "D" > JGestaoDocumentos > "Referências" gives the student's pending invoice its Multibanco reference;
    ' paid at an ATM, FormCC (Inovar) > Multibanco > "Carregar pagamentos" > "Emitir recibos" settles it.
    <Fact>
    Public Sub C11_GeraReferenciaMultibancoDaFaturaPendente()
        ' The current Eupago row is kept, so the Finally block can put its saved data back.
        ' Rows(0) requires the row to exist.
        Dim antes = MilaLia.Core.SQL.Q(Cnn, "SELECT id, dados FROM configmultibanco WHERE classname = 'EupagoConfig'").Rows(0)
        Dim cfg As New Faturacao.DBASE.Models.Multibanco.ConfigMultibanco With {.Servicename = "Eupago", .Ativo = True}
        cfg.SerializeModel(New Faturacao.DBASE.Models.Multibanco.EupagoConfig With {.APIKey = "chave", .ClientId = "escola", .ClientSecret = "segredo", .Entidade = "11249"})
        ' The configuration is saved as active, with test values, before the agenda opens.
        Call New Faturacao.DBASE.Services.Multibanco.ConfigMultibancoService().SaveConfiguracao(cfg, "testes")
        Dim descr = "Visita R5F " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Try
            Using resp As New Respondedor()
                Dim lg = LinhaFaturada(resp, descr)
                Dim idFa = LinhasComDescricao(descr, 3).Single().IDdoc
                resp.Acoes("JDocumentosReferMultibanco") = Sub(f)
                                                               Dim g = CType(Ctl(f, "DGDocumentos"), WF.DataGridView)
                                                               ' Only the row of this test's invoice is ticked for
                                                               ' a reference.
                                                               g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) CType(r.Tag, DocumentosHistorico).Iddoc = idFa).Cells("dgChkSel").Value = True
                                                               Clica(Ctl(f, "btCriar"))
                                                           End Sub
                resp.Acoes("JGestaoDocumentos") = Sub(f) Clica(Ctl(f, "btGerarRefe"))
                Clica(Ctl(lg, "BtDocumentos"))
                Espera()
                ' The newest reference of the invoice that is not cancelled is taken. With none,
                ' the query returns a database null, TryCast gives Nothing, and the check fails.
                Dim referencia = TryCast(MilaLia.Core.SQL.Q(Cnn, "SELECT max(referencia) FROM ws_referencias_mb WHERE id_doc = @id AND NOT cancelada", MilaLia.Core.SQL.Parameter("id", idFa)).Rows(0)(0), String)
                Assert.True(referencia IsNot Nothing, String.Join(" / ", resp.Registo))
                ' The client pays at an ATM; the school loads the payment and issues its receipt.
                MilaLia.Core.SQL.X(Cnn, "INSERT INTO ws_pagamentos_mb (referencia, valor) VALUES (@r, 100)", MilaLia.Core.SQL.Parameter("r", referencia))
                ' The current-account form is opened through the program's entry and kept in
                ' Janelas with the test's other windows.
                Dim cc = CType(Host.Programa.AbreEntrada(New String() {"FormCC", "inovar"}), WF.Form)
                Janelas.Add(cc)
                cc.Show()
                Dim tabs = CType(Ctl(cc, "TabControl1"), WF.TabControl)
                tabs.SelectedTab = tabs.TabPages("TabPage1")
                Espera()
                Dim mb = CType(Ctl(cc, "ifThenPayLista"), WF.Control)
                ' Payments are loaded from today onward, which includes the one inserted above.
                CType(Ctl(mb, "DpDataCobIni"), WF.DateTimePicker).Value = Date.Today
                Clica(Ctl(mb, "BtImportarRelatorio"))
                Dim dg = CType(Ctl(mb, "DG"), WF.DataGridView)
                ' Only the row of this reference is ticked before receipts are issued.
                dg.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) CType(r.Tag, Faturacao.Services.DadosMB).Referencia = referencia).Cells("dgcChecked").Value = True
                resp.Acoes("JReciboPagamentoMB") = Sub(f) Clica(Ctl(f, "BtGravar"))
                Clica(Ctl(mb, "Button1"))
                Espera()
                Assert.True(0D = CDec(MilaLia.Core.SQL.Q(Cnn, "SELECT valor_pendente FROM ws_documentos WHERE id_doc = @id", MilaLia.Core.SQL.Parameter("id", idFa)).Rows(0)(0)), String.Join(" / ", resp.Registo))
            End Using
        Finally
            ' The saved data is put back, and the configuration is left inactive whatever state it
            ' had before.
            MilaLia.Core.SQL.X(Cnn, "UPDATE configmultibanco SET ativo = false, dados = @d WHERE id = @id", MilaLia.Core.SQL.Parameter("d", antes("dados")), MilaLia.Core.SQL.Parameter("id", antes("id")))
        End Try
    End Sub

    ' C12: "DD" > JDadosDocumento fixes the record of the document of the invoiced line chosen in the agenda, after
    ' refusing the mistyped date.
    <Fact>
    Public Sub C12_CorrigeORegistoDoDocumentoDaLinha()
        Dim descr = "Visita " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Using resp As New Respondedor()
            resp.Acoes("JDadosDocumento") = Sub(f)
                                                ' The original date is kept and an impossible day of
                                                ' February is typed. The save must be refused with
                                                ' the date warning before the original date is
                                                ' restored.
                                                Dim data = Ctl(f, "txtDataDoc").Text
                                                Ctl(f, "txtDataDoc").Text = "31-02-2026"
                                                Clica(Ctl(f, "BtGravar"))
                                                Ctl(f, "txtDataDoc").Text = data
                                                ' Only the client's name is changed, so the check
                                                ' can read it back through GetDocumento.
                                                Ctl(f, "txtNomeCli").Text = "Cliente corrigido"
                                                Clica(Ctl(f, "BtGravar"))
                                            End Sub
            Dim lg = LinhaFaturada(resp, descr)
            Dim idFa = LinhasComDescricao(descr, 3).Single().IDdoc
            Dim lv = CType(Ctl(CType(lg, WF.Control), "LVAgenda"), WF.ListView)
            ' The selected group is the one whose first line holds this invoice.
            lv.Items.Cast(Of WF.ListViewItem)().First(Function(it) TypeOf it.Tag Is Faturacao.DBASE.Services.Agendas.LinhaAgendaAgrupada AndAlso
                                                         CType(it.Tag, Faturacao.DBASE.Services.Agendas.LinhaAgendaAgrupada).Linhas(0).IDdoc = idFa).Selected = True
            Clica(Ctl(lg, "BtDadosDocumento"))
            Espera()
            Assert.True(resp.Mostrou("W: A data de documento não é válida"), String.Join(" / ", resp.Registo))
            Assert.Equal("Cliente corrigido", New Faturacao.DBASE.Services.Documentos.DocumentosVendaService().GetDocumento(idFa).NomeEntidade)
        End Using
    End Sub

    ' C13: "T" > JErrosTotalLinhaAgendaDocumento lists the invoiced line whose amount no longer matches the document, suggests
    ' the document's amount and saves it once confirmed.
    <Fact>
    Public Sub C13_CorrigeOValorDaLinhaPeloTotalDoDocumento()
        Dim descr = "Teatro " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Using resp As New Respondedor()
            Dim lg = LinhaFaturada(resp, descr)
            ' The invoiced line's amount no longer matches the document's.
            Dim ln = LinhasComDescricao(descr, 3).Single()
            Dim certo = ln.Valor
            ' Adding 7 to the line's value (e.g. 100 becomes 107) makes it disagree with the
            ' document's total of 100.
            ln.Valor = certo + 7
            Call New Faturacao.DBASE.Services.Agendas.AgendaService().SaveLinhaAgenda(ln, "testes")
            resp.Acoes("JErrosTotalLinhaAgendaDocumento") = Sub(f)
                                                                ' The rows are ticked by matching the Tag's ID with
                                                                ' ln.ID. Rows whose Tag is not a LinhaAgenda are
                                                                ' skipped.
                                                                Dim marca = Sub()
                                                                                For Each r As WF.DataGridViewRow In CType(Ctl(f, "DGDados"), WF.DataGridView).Rows
                                                                                    If TypeOf r.Tag Is Faturacao.DBASE.Models.Agenda.LinhaAgenda AndAlso CType(r.Tag, Faturacao.DBASE.Models.Agenda.LinhaAgenda).ID = ln.ID Then r.Cells("dgChkSelProd").Value = True
                                                                                Next
                                                                            End Sub
                                                                Clica(Ctl(f, "btAtualizar"))
                                                                ' A save before anything is ticked produces the
                                                                ' warning checked below.
                                                                Clica(Ctl(f, "btGravar"))
                                                                marca()
                                                                Clica(Ctl(f, "btSugerirCorrecao"))
                                                                ' The grid rebuilt with the suggestions has the lines to tick again.
                                                                marca()
                                                                ' This save asks for confirmation and writes the
                                                                ' suggested value, the document's amount, back to
                                                                ' the line.
                                                                Clica(Ctl(f, "btGravar"))
                                                            End Sub
            Clica(Ctl(lg, "BtErrosTotais"))
            Espera()
            Assert.True(resp.Mostrou("W: Indique os produtos que pretende corrigir o valor para que o valor fique correto com o total do documento"), String.Join(" / ", resp.Registo))
            Assert.True(resp.Mostrou("YN: Confirma que pretende corrigir o valor dos produtos selecionados?"), String.Join(" / ", resp.Registo))
            ' The suggestion brings the line back to its value before the change (107 back to
            ' 100).
            Assert.Equal(certo, LinhasComDescricao(descr, 3).Single().Valor)
        End Using
    End Sub

    ' C15: the printer of an invoiced agenda line (GrupoLinhaAgenda > JOcoesImpressao) downloads the line's
    ' document (Fatura.pdf).
    <Fact>
    Public Sub C15_DescarregaODocumentoDaLinhaFaturada()
        Dim descr = "Robótica " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim fatura = IO.Path.Combine(MilaLia.Core.Web.Descargas.Pasta(), "Fatura.pdf")
        ' Any Fatura.pdf from an earlier run is deleted first, so the check sees only this run's
        ' download.
        IO.File.Delete(fatura)
        Using resp As New Respondedor()
            resp.Acoes("JOcoesImpressao") = Sub(f) Clica(Ctl(f, "BtImprimir"))
            Dim lg = LinhaFaturada(resp, descr)
            ' Column 10 is the printer of the invoiced line.
            ClicaBotaoDaLinha(lg, descr, 10)
            Assert.True(IO.File.Exists(fatura), String.Join(" / ", resp.Registo))
        End Using
    End Sub

    ' C8: the credit note's line copy (JEscolherLinhas) offers the agenda line already invoiced in an invoice (FA), and the
    ' credit note created refers to that invoice and lands on that line, not on the invoice's other line; copying that line
    ' again is refused, naming the invoice and the credit note that used it.
    <Fact>
    Public Sub C8_CopiaParaANotaDeCreditoALinhaDeUmaFatura()
        Dim descr = "Caderno " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Using resp As New Respondedor()
            Dim lg = Ctl(AbreSeparador(AbreMenu(idAluno:=3), 1), "LAgenda1")
            CriaLinha(resp, lg, descr & " (1)")
            CriaLinha(resp, lg, descr)
            ' Both uninvoiced lines are issued together, so the FA has two lines.
            FaturaLinhasLAgenda(resp, lg)
            Dim idFa = LinhasComDescricao(descr, 3).Single().IDdoc
            ' The credit note's client is chosen by the NIF the invoice was issued to.
            Dim nif = CStr(MilaLia.Core.SQL.Q(Cnn, "SELECT nif FROM ws_documentos WHERE id_doc = @id AND tipo_doc = 'FA'", MilaLia.Core.SQL.Parameter("id", idFa)).Rows(0)(0))
            resp.Acoes("JEscolherLinhas") = Sub(f)
                                                For Each r As WF.DataGridViewRow In CType(Ctl(f, "DGLinhas"), WF.DataGridView).Rows
                                                    ' Only the line with the exact description is
                                                    ' ticked. The " (1)" line belongs to the same
                                                    ' invoice and stays out.
                                                    r.Cells("dgChkProcessar").Value = (CStr(r.Cells("dgTDescricao").Value) = descr)
                                                Next
                                                Clica(Ctl(f, "BtCopiar"))
                                            End Sub
            resp.Acoes("JNotasCredito") = Sub(f)
                                              CType(Ctl(f, "CmbClientes"), WF.ComboBox).SelectedValue = nif
                                              Clica(Ctl(f, "BtCopiaLinhas"))
                                              Clica(Ctl(f, "BtCriarDoc"))
                                          End Sub
            Clica(Ctl(lg, "BtNotaCredito"))
            Espera()
            ' Exactly one credit-note line must refer to the invoice through id_doc_origem.
            Assert.True(1 = CInt(MilaLia.Core.SQL.Q(Cnn, "SELECT count(*) FROM ws_linhas_documento l JOIN ws_documentos d ON d.id_doc = l.id_doc WHERE d.tipo_doc = 'NC' AND l.id_doc_origem = @id",
                                                     MilaLia.Core.SQL.Parameter("id", idFa)).Rows(0)(0)), String.Join(" / ", resp.Registo))
            Assert.NotEqual("", LinhasComDescricao(descr, 3).Single().IdDocNC)
            Assert.Equal("", LinhasComDescricao(descr & " (1)", 3).Single().IdDocNC)
            ' The same handlers run again. The copy must now be refused, naming the invoice and
            ' the credit note that already used the line.
            Clica(Ctl(lg, "BtNotaCredito"))
            Espera()
            Assert.True(resp.Mostrou(descr & " do documento FA A/") AndAlso resp.Mostrou("já foi utilizado no documento NC A/"), String.Join(" / ", resp.Registo))
        End Using
    End Sub

    ' C16: a line planned with a credit note (23 % VAT, "Emitir NC" 50 %) is invoiced; the next Faturar's confirmation
    ' (JDadosFaturar) shows the credit note as it will be issued, with VAT, and issues it.
    <Fact>
    Public Sub C16_ConfirmacaoMostraANotaDeCreditoAEmitir()
        Dim descr = "Visita " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim ncs As New List(Of String)
        ' The MENSTA23 product is priced at 100 with 23 % VAT. It is saved on the first run and
        ' reused afterwards.
        Dim m23 As New Artigos(0, "MENSTA23", "Mensalidade (testes)", 100, 23, "NOR", "UN", True, "", "", False, "", 1, "")
        Using resp As New Respondedor()
            Dim lg = Ctl(AbreSeparador(AbreMenu(idAluno:=3), 1), "LAgenda1")
            CriaLinha(resp, lg, descr, taxaNC:="50", novo:=m23)
            FaturaLinhasLAgenda(resp, lg)
            ' The second line is invoiced with ncs passed, so the credit note planned on the first
            ' line is read from JDadosFaturar's grid and ticked for issue.
            CriaLinha(resp, lg, descr & " (2)", novo:=m23)
            FaturaLinhasLAgenda(resp, lg, notasCredito:=ncs)
            ' The grid shows the credit note as 50,00 €, which is 50 % of 100, and the issued
            ' credit note's total must also be 50.
            Assert.Contains("50,00 €", ncs)
            Assert.True(50 = CDbl(MilaLia.Core.SQL.Q(Cnn, "SELECT total_documento FROM ws_documentos WHERE id_doc = @id AND tipo_doc = 'NC'",
                                                     MilaLia.Core.SQL.Parameter("id", LinhasComDescricao(descr, 3).Single().IdDocNC)).Rows(0)(0)), String.Join(" / ", resp.Registo))
        End Using
    End Sub

    ' C17: "+" > JCriaLinhaAgenda by months with advance billing: September is billed in the August just before the
    ' school year, not in the August at its end.
    <Fact>
    Public Sub C17_FaturacaoAntecipadaDeSetembroEmAgostoAntes()
        Dim antes = MudaNifAluno(NifValido)
        Try
            Dim descr = "Mensalidade " & Guid.NewGuid().ToString("N").Substring(0, 6)
            Dim art = ArtigoDeTeste()
            Using resp As New Respondedor()
                resp.Acoes("JCriaLinhaAgenda") = Sub(f)
                                                     CallByName(Ctl(f, "selecaoProduto"), "SetProdutoSelecionado", CallType.Method, art.Id)
                                                     Ctl(f, "TxtDescricao").Text = descr
                                                     ' Ticking "by months" together with the September
                                                     ' box creates one line, whose description gets "
                                                     ' (setembro)" appended.
                                                     CType(Ctl(f, "cbxCriarPorMeses"), WF.CheckBox).Checked = True
                                                     CType(Ctl(f, "setembro"), WF.CheckBox).Checked = True
                                                     CType(Ctl(f, "ckbFatAntecipada"), WF.CheckBox).Checked = True
                                                     Clica(Ctl(f, "BtGravar"))
                                                 End Sub
                Dim lg = Ctl(AbreSeparador(AbreMenu(), 1), "LAgenda1")
                Clica(Ctl(lg, "BtAdicionar"))
                Espera()
                Dim ln = LinhasComDescricao(descr & " (setembro)").Single()
                ' Both dates are moved to the first of their month, so only the year and month are
                ' compared. The expected month is August of AnoLetivoInteiro's year.
                Assert.True(New Date(Faturacao.Web.SessionHelper.AnoLetivoInteiro, 8, 1) = New Date(ln.DataFaturacaoEsperada.Year, ln.DataFaturacaoEsperada.Month, 1), String.Join(" / ", resp.Registo))
            End Using
        Finally
            MudaNifAluno(antes)
        End Try
    End Sub

    ' C18: "NV" > JProcessarNotasCredito does not offer the line of an invoice already paid in full.
    <Fact>
    Public Sub C18_NotaDeCreditoDeValorNaoOfereceFaturaPaga()
        Dim descr = "Natação " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Using resp As New Respondedor()
            Dim lg = LinhaFaturada(resp, descr)
            Dim idFa = LinhasComDescricao(descr, 3).Single().IDdoc
            ' The invoice's own total is read, so the receipt below pays it in full.
            Dim total = CDbl(MilaLia.Core.SQL.Q(Cnn, "SELECT total_documento FROM ws_documentos WHERE id_doc = @id", MilaLia.Core.SQL.Parameter("id", idFa)).Rows(0)(0))
            Dim ws As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(New Faturacao.API.V1.AcessoAoServico(Cnn).Get(1))
            Dim msg = ""
            Assert.True(ws.CriaRecibo(New List(Of Documento) From {New Documento With {.IDdoc = idFa, .TotalDocumento = total}}, "NUM", "A", "REC", msg, "", Date.Today, "testes", "", "", "", "") IsNot Nothing, msg)
            Dim linhas As List(Of String) = Nothing
            resp.Acoes("JProcessarNotasCredito") = Sub(f)
                                                       ' The rows offered by JProcessarNotasCredito are
                                                       ' recorded when it opens. If linhas stays Nothing,
                                                       ' the window never opened.
                                                       linhas = New List(Of String)
                                                       For Each r As WF.DataGridViewRow In CType(Ctl(f, "DGLinhas"), WF.DataGridView).Rows
                                                           linhas.Add(CStr(r.Cells("dgTDescricao").Value))
                                                       Next
                                                   End Sub
            Clica(Ctl(lg, "BtNotasCreditoValor"))
            Espera()
            Assert.True(linhas IsNot Nothing, String.Join(" / ", resp.Registo))
            ' The fully paid invoice's line must not be among the offered lines.
            Assert.DoesNotContain(descr, linhas)
        End Using
    End Sub

End Class
