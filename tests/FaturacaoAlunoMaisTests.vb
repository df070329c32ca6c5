' Testes dos trabalhos do separador Faturação (LAgenda) do menu de um aluno: o menu é aberto pela entrada do arranque
' e os ecrãs são conduzidos como um utilizador; verifica-se o que fica na base de dados PostgreSQL.
Imports System.Configuration
Imports Faturacao.ExternalServices.Domain
Imports Xunit
Imports WF = System.Windows.Forms

Public Class FaturacaoAlunoMaisTests

    Private Const IdAluno As Integer = 1
    Private Const NifValido As String = "245831720"

    #Region "Condução dos ecrãs"

    ''' <summary>Responde às janelas modais que os ecrãs abrem, como o utilizador, e regista o que mostram.</summary>
    Private Class Respondedor
        Implements IDisposable
        Public ReadOnly Registo As New List(Of String)
        Public ReadOnly Acoes As New Dictionary(Of String, Action(Of WF.Form))
        Public ReadOnly RespostasYN As New Queue(Of Boolean)
        Private ReadOnly Relogio As New WF.Timer With {.Interval = 50}
        Private ReadOnly Tratadas As New HashSet(Of WF.Form)

        Public Sub New()
            AddHandler Relogio.Tick, AddressOf Tique
            Relogio.Start()
        End Sub

        Private Sub Tique(s As Object, e As EventArgs)
            Dim f = WF.Application.OpenForms.Cast(Of WF.Form)().LastOrDefault(Function(x) x.Visible AndAlso x.Modal AndAlso Not x.InvokeRequired AndAlso Not Tratadas.Contains(x))
            If f Is Nothing Then Exit Sub
            Tratadas.Add(f)
            ' sob o Mono a sessão web não passa para o BeginInvoke: repõe-se
            Dim ctx = System.Web.HttpContext.Current
            f.BeginInvoke(New Action(Sub()
                                         System.Web.HttpContext.Current = ctx
                                         Trata(f)
                                     End Sub))
        End Sub

        Private Sub Trata(f As WF.Form)
            Dim nome = f.GetType().Name
            Try
                If Acoes.ContainsKey(nome) Then
                    Acoes(nome)(f)
                ElseIf nome = "MyOwnMessageBox" Then
                    Registo.Add("W: " & Ctl(f, "txtMsg").Text)
                ElseIf nome = "MyYesOrNoMessageBox" Then
                    Registo.Add("YN: " & CStr(CallByName(f, "_ConteudoMensagem", CallType.Get)))
                    Dim sim = RespostasYN.Count = 0 OrElse RespostasYN.Dequeue()
                    Clica(Ctl(f, If(sim, "btnSim", "btnNao")))
                ElseIf nome = "JAvisos" Then
                    Registo.Add("Avisos[" & f.Text & "]: " & Ctl(f, "TxtAvisos").Text)
                Else
                    Registo.Add("Janela: " & nome)
                End If
            Catch ex As Exception
                Registo.Add("ERRO em " & nome & ": " & ex.Message)
            End Try
            If Not f.IsDisposed AndAlso f.Visible Then f.Close()
        End Sub

        Public Function Mostrou(texto As String) As Boolean
            Return Registo.Exists(Function(l) l.Contains(texto))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Relogio.Stop()
            Relogio.Dispose()
            For Each j In Janelas
                j.Close()
            Next
            Janelas.Clear()
        End Sub
    End Class

    ''' <summary>As janelas onde os menus foram abertos (fechadas no fim de cada teste).</summary>
    Private Shared ReadOnly Janelas As New List(Of WF.Form)

    Private Shared Function Ctl(raiz As WF.Control, nome As String) As Object
        Return raiz.Controls.Find(nome, True).First()
    End Function

    Private Shared Sub Clica(b As Object)
        CType(b, WF.Button).PerformClick()
    End Sub

    ''' <summary>Dispara um evento do controlo pelo seu On... (como o faria o clique do utilizador).</summary>
    Private Shared Sub Dispara(c As Object, metodo As String, e As EventArgs)
        Dim m = c.GetType().GetMethods(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).
            First(Function(x) x.Name = metodo AndAlso x.GetParameters().Length = 1 AndAlso x.GetParameters()(0).ParameterType.IsAssignableFrom(e.GetType()))
        m.Invoke(c, New Object() {e})
    End Sub

    Private Shared Sub ClicaIcone(grelha As Object, linha As Integer, coluna As String)
        Dim g = CType(grelha, WF.DataGridView)
        Dim ci = g.Columns(coluna).Index
        g.CurrentCell = g.Rows(linha).Cells(ci)
        Dispara(g, "OnCellContentClick", New WF.DataGridViewCellEventArgs(ci, linha))
    End Sub

    Private Shared Sub Espera(Optional ms As Integer = 300)
        Dim fim = Date.Now.AddMilliseconds(ms)
        While Date.Now < fim
            WF.Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>Abre o menu do aluno (MenuFaturacao) como o arranque o faz, numa janela.</summary>
    Private Shared Function AbreMenu(Optional inovar As Boolean = False, Optional idAluno As Integer = IdAluno) As WF.Control
        Faturacao.Web.SessionHelper.TipoUtilizadorInovar = inovar
        Dim menu = Host.Programa.AbreEntrada(New String() {"MenuFaturacao", idAluno.ToString()})
        Dim janela As New WF.Form With {.Width = 1280, .Height = 800}
        Janelas.Add(janela)
        menu.Dock = WF.DockStyle.Fill
        janela.Controls.Add(menu)
        janela.Show()
        Espera()
        Return menu
    End Function

    ''' <summary>O separador Financeiro (ListaResponsaveis) do menu do aluno.</summary>
    Private Shared Function AbreFinanceiro(Optional inovar As Boolean = False) As WF.Control
        Return CType(Ctl(AbreMenu(inovar), "ListaResponsaveis1"), WF.Control)
    End Function

#End Region

#Region "Dados"

    Private Shared ReadOnly Property Cnn As String
        Get
            Return ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        End Get
    End Property

    ''' <summary>Põe o NIF do aluno na tabela da escola (do programa anfitrião) e devolve o que lá estava.</summary>
    Private Shared Function MudaNifAluno(nif As String, Optional idAluno As Integer = IdAluno) As String
        Dim antes = CStr(MilaLia.Core.SQL.Q(Cnn, "SELECT NFiscal FROM I_IdentAluno WHERE PK_IdentAluno = @id", MilaLia.Core.SQL.Parameter("id", idAluno)).Rows(0)(0))
        MilaLia.Core.SQL.X(Cnn, "UPDATE I_IdentAluno SET NFiscal = @nif WHERE PK_IdentAluno = @id", MilaLia.Core.SQL.Parameter("nif", nif), MilaLia.Core.SQL.Parameter("id", idAluno))
        Return antes
    End Function

    Private Shared Function Responsaveis() As Faturacao.API.V1.ResponsaveisFinanceiros
        Return New Faturacao.API.V1.ResponsaveisFinanceiros(Cnn)
    End Function

    Private Shared Function Clientes() As Faturacao.ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes
        Return New Faturacao.ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes(New Faturacao.API.V1.AcessoAoServico(Cnn).Get(1))
    End Function

    ''' <summary>Retira os responsáveis do aluno (e os seus clientes de faturação), para o teste começar do zero.</summary>
    Private Shared Sub SemResponsaveis()
        For Each r In Responsaveis().GetResponsaveisAluno(IdAluno)
            Clientes().RemoveCliente(r.Nif, "")
            Responsaveis().Delete(r)
        Next
    End Sub

    Private Shared Function NovoResponsavel(nome As String, nif As String, perc As Double) As Responsavel
        Dim r As New Responsavel(0, IdAluno, nome, nif, perc, False, "Mãe", "", "", "", "", "", "Mãe", False, nif, nif)
        r.Country = "PT" : r.Moeda = "EUR"
        Responsaveis().Save(r, "testes")
        Return r
    End Function

    ''' <summary>Um artigo e um plano de três mensalidades no ano letivo da sessão, como o menu de configuração os grava.</summary>
    Private Shared Function PlanoDeTeste() As Faturacao.DBASE.Models.Planos.PlanoPagamento
        Dim apiPl As New Faturacao.API.V1.PlanosDePagamento(Cnn)
        Dim ano = Faturacao.Web.SessionHelper.AnoLetivoInteiro
        Dim pl = apiPl.GetAnoLetivo(ano).Find(Function(p) p.Nome = "Plano testes aluno")
        If pl IsNot Nothing Then Return pl
        Dim apiArt As New Faturacao.API.V1.ArtigosServicos(Cnn)
        Dim art = apiArt.Get().Find(Function(a) a.Referencia = "MENSTA")
        If art Is Nothing Then
            art = New Artigos(0, "MENSTA", "Mensalidade (testes)", 100, 0, "ISE", "UN", True, "", "", False, "M07", 1, "")
            apiArt.Save(art)
        End If
        pl = New Faturacao.DBASE.Models.Planos.PlanoPagamento(0, "Plano testes aluno", ano, New List(Of Faturacao.DBASE.Models.Planos.LinhasPlano))
        For m = 0 To 2
            Dim d = New Date(ano, 9, 1).AddMonths(m)
            pl.LinhasPlano.Add(New Faturacao.DBASE.Models.Planos.LinhasPlano With {.IdProduto = art.Id, .NomeProduto = art.Descricao, .Referencia = art.Referencia,
                               .Descricao = "Mensalidade " & d.ToString("MM/yyyy"), .DataFaturacaoEsperada = d, .AplicavelAte = d.AddYears(2), .PrSD = 100, .Valor = 100})
        Next
        apiPl.Save(pl)
        Return pl
    End Function

    Private Shared Function MarcaPlano(lr As WF.Control, nome As String) As Boolean
        CType(Ctl(lr, "cbxMostraTodosOsPlanosDisponiveis"), WF.CheckBox).Checked = True
        For Each r As WF.DataGridViewRow In CType(Ctl(lr, "dgplanos"), WF.DataGridView).Rows
            If CStr(r.Cells(1).Value) = nome Then r.Cells(0).Value = True : Return True
        Next
        Return False
    End Function

    ''' <summary>Comunica à AT as séries configuradas (o que o ecrã ExportacaoAT do menu de configuração faz).</summary>
    Private Shared Sub SeriesComunicadas()
        Dim acesso = New Faturacao.API.V1.AcessoAoServico(Cnn)
        Dim ws As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV3(acesso.Get(1))
        Assert.True(ws.ComunicarSeries(acesso.GetListaSeries(), "utilizador-at", "senha-at").Success)
    End Sub

    Private Shared Function ContaDocumentos(tipo As String) As Integer
        Return CInt(MilaLia.Core.SQL.Q(Cnn, "SELECT COUNT(*) FROM ws_documentos WHERE tipo_doc = @t AND nif = @nif",
                                       MilaLia.Core.SQL.Parameter("t", tipo), MilaLia.Core.SQL.Parameter("nif", NifValido)).Rows(0)(0))
    End Function

    Private Shared Function AbreSeparador(menu As WF.Control, indice As Integer) As WF.Control
        CType(Ctl(menu, "TabControl1"), WF.TabControl).SelectedIndex = indice
        Espera()
        Return menu
    End Function

    Private Shared Function LinhasDoPlano(idPlano As Integer) As Integer
        Dim ag As New Faturacao.DBASE.Services.Agendas.AgendaService()
        Dim agenda = ag.GetAgenda(IdAluno, Faturacao.Web.SessionHelper.AnoLetivoInteiro)
        ' sem responsáveis, é o aluno que paga: linhas sem responsável
        Return ag.GetLinhasAgendas(agenda.ID).FindAll(Function(l) l.IdPlano = idPlano AndAlso Not l.PlanoRemovido AndAlso l.IdResponsavel = 0).Count
    End Function

    Public Sub New()
        Dim n = ConfigurationManager.ConnectionStrings.Count
        Host.Programa.CriaContexto()
    End Sub

#End Region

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

End Class
