' Edits one financial responsible of a student. PopulateForm loads the record and its lookup data
' into the controls. BtGravar_Click validates the input and the percentage total. Grava copies the
' controls back into the Responsavel, stores it as a client through the billing web service when
' the client box is ticked, saves it, and raises GravouDados as it closes. Typing a NIF runs
' CheckCliente, which looks the client up and offers a confirmation dialog whose choice refills
' the fields through PreencheCampos. PopulateForm must run first, because it creates the API
' objects, DadosAcesso and Resp that the other methods use.
Imports MilaLia.Core.General
Imports Faturacao.Services
Imports Faturacao.API.V1
Imports Faturacao.API.V2
Imports Faturacao.Web.Services
Imports Faturacao.ExternalServices.Domain

''' <summary>
''' Keeps the edited Responsavel in Resp and in step with the controls; many handlers read Resp.Id
''' to tell a new record (0) from a saved one.
''' </summary>
Public Class JEditarResponsaveis
    Inherits MilaLia.Core.Web.FormBase
    Dim CnnIdent As String = ""
    Dim ApiResponsaveis As ResponsaveisFinanceiros
    Dim ApiMandatos As MandatosCliente
    ''' <summary>
    ''' Raised once at the end of Grava, after the form has closed, with the message gathered while
    ''' saving, whether an exception occurred, and the result of ExistemAlteracoesQueAlteramAgenda.
    ''' </summary>
    Public Event GravouDados(ByVal Msg As String, ByVal Erros As Boolean, ByVal ExisteAlteracoesQueAlteramAgenda As Boolean)
    Dim Resp As Responsavel
    Dim LstFiliacao As List(Of Responsavel)
    Dim DadosAcesso As AcessoServico
    ''' <summary>
    ''' Tracks unsaved edits. PopulateForm turns its warnings off while it fills the controls and
    ''' back on at the end, so only the user's edits count as changes.
    ''' </summary>
    Dim dirtyWarning As WarningOnDirty = New WarningOnDirty
    Dim Aluno As DadosAluno
    ''' <summary>
    ''' Clients of the current school keyed by NIF, loaded in PopulateForm; CheckCliente consults it
    ''' before asking the web service alone.
    ''' </summary>
    Dim DcNifsClientes As New Dictionary(Of String, ExternalServices.Domain.DadosCliente)
    Dim ServClientes As New ClientesService
    ''' <summary>
    ''' Caption of btProdutos captured once in PopulateForm, so the product count can be appended
    ''' again and again without stacking suffixes.
    ''' </summary>
    Dim _textoBotaoProdutos As String = ""
    ''' <summary>
    ''' When False, CheckCliente does nothing. SelecionouCliente clears it around PreencheCampos, so
    ''' filling TxtNIFCodigo from a chosen client does not reopen the confirmation dialog.
    ''' </summary>
    Dim _ValidaCampoNifEntidade As Boolean = True

    ''' <summary>
    ''' Must be called before the form is shown. It builds the service objects, loads access data
    ''' and the combo lists, trims Resp's text fields and copies Resp into the controls. An Id of 0
    ''' marks a new responsible and drives several defaults below.
    ''' </summary>
    Public Sub PopulateForm(ByVal Resp As Responsavel, ByVal LstFiliacao As List(Of Responsavel), ByVal Aluno As DadosAluno)
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        CnnIdent = ApplicationHelper.GetCnnStrIdent

        ApiResponsaveis = New ResponsaveisFinanceiros(CnnIdent)

        Dim ApiAcessoServico As New AcessoAoServico(CnnIdent)

        ApiMandatos = New MandatosCliente(CnnIdent)

        ' Service access record 1 is loaded before PreencheComboCountry and the web service calls,
        ' all of which read DadosAcesso; a blank AcessoServico is used when none exists, so those
        ' calls never receive Nothing.
        Me.DadosAcesso = ApiAcessoServico.Get(1)
        If Me.DadosAcesso Is Nothing Then
            Me.DadosAcesso = New AcessoServico
        End If

        DcNifsClientes = ServClientes.GetDcNIFSClientes(CnnIdent, SessionHelper.NIFEscola)

        TxtPercentagem.Validator = Utils.PositiveIntegerComVazios()

        ' The combos are filled before SelectedValue is set from Resp further down, since a value
        ' can only be selected once the data source holds it.
        PreencheComboParentesco()
        PreencheComboMoeda()
        PreencheComboCountry()
        Me.Aluno = Aluno

        ' A new record whose NIF arrives as "0" is shown with an empty NIF field, so the
        ' required-NIF check in BtGravar_Click makes the user type one.
        If Resp.Id = 0 Then
            If Resp.Nif = "0" Then
                Resp.Nif = ""
            End If
        End If

        ' Resp is stored before TxtNIFCodigo is filled, so the TextChanged handler sees the text
        ' equal to Resp.Nif and skips the client lookup.
        Me.Resp = Resp
        ' Values are cut to the lengths this form allows: 50 for locality, address and name, 60
        ' for email and 20 for phone. For example, a 55-character address keeps its first 50
        ' characters.
        If Resp.Localidade.Length > 50 Then
            Resp.Localidade = Resp.Localidade.Substring(0, 50)
        End If
        If Resp.Morada.Length > 50 Then
            Resp.Morada = Resp.Morada.Substring(0, 50)
        End If
        If Resp.NomeResponsavel.Length > 50 Then
            Resp.NomeResponsavel = Resp.NomeResponsavel.Substring(0, 50)
        End If
        If Resp.Email.Length > 60 Then
            Resp.Email = Resp.Email.Substring(0, 60)
        End If
        If Resp.Telefone.Length > 20 Then
            Resp.Telefone = Resp.Telefone.Substring(0, 20)
        End If

        Me.LstFiliacao = LstFiliacao

        TxtEmail.Text = Resp.Email
        CmbParentesco.SelectedValue = Resp.Parentesco
        TxtNome.Text = Resp.NomeResponsavel
        TxtNIFCodigo.Text = Resp.Nif
        ' The checkbox is the inverse of FaturarEmNomeAluno: ticked means the responsible is
        ' billed as a client. Grava writes the inverse back.
        ChkCliente.Checked = Not Resp.FaturarEmNomeAluno
        TxtLocalidade.Text = Resp.Localidade
        TxtMorada.Text = Resp.Morada
        TxtTelefone.Text = Resp.Telefone

        ' For the schools matched here the postal code uses a four-digit mask: stored codes are
        ' cut to 4 characters, and a new record without one defaults to "0000". For the school
        ' with that constant, a new record also starts with the client box ticked.
        If ApplicationHelper.IsNIF_FendaTo(SessionHelper.NIFEscola) OrElse SessionHelper.NIFEscola = "600087611" Then
            MTxtCodPostal.Mask = "9999"

            If Resp.CodPostal.Length > 4 Then
                Resp.CodPostal = Resp.CodPostal.Substring(0, 4)
            End If

            If Resp.Id = 0 Then
                If Resp.CodPostal = "" Then
                    ' Mudar a mascara do codigo postal e default 0000
                    Resp.CodPostal = "0000"
                End If
            End If

            If SessionHelper.NIFEscola = "600087611" Then
                If Resp.Id = 0 Then
                    ChkCliente.Checked = True
                End If
            End If

        End If

        MTxtCodPostal.Text = Resp.CodPostal
        TxtPercentagem.Text = Resp.ContribuicaoPerc.ToString
        ' A new record always starts at 100 percent, whatever ContribuicaoPerc holds.
        If Resp.Id = 0 Then
            TxtPercentagem.Text = "100"
        End If
        CmbMoeda.SelectedValue = Resp.Moeda
        CmbCodigoPais.SelectedValue = Resp.Country
        txtNIFfaturacao.Text = Resp.NIFfaturacao

        If Resp.Parentesco = "Outro" Then
            TxtDescOutro.Visible = True
            TxtDescOutro.Text = Resp.DescParentesco
        Else
            TxtDescOutro.Visible = False
        End If

        btMandatos.Image = MyResources.GetIcon(MyResourcesIcons.Lista)
        ' Mandates need a saved record, so the button stays disabled while Id is 0.
        btMandatos.Enabled = Resp.Id > 0

        ' An explicit PagtmoDD value wins. When it is unset, the active mandate found for the NIF
        ' decides it, and the direct-debit box is shown only while that mandate is authorised.
        If Resp.PagtmoDD.HasValue Then
            chkPagamentoPorDD.Checked = Resp.PagtmoDD
        End If
        Dim Mandato As Mandatos
        Mandato = ApiMandatos.GetNIFAtivo(Resp.Nif)

        If Mandato IsNot Nothing Then
            txtNumMandato.Text = Mandato.GetMandatoStr
            If Not Resp.PagtmoDD.HasValue Then
                Resp.PagtmoDD = Mandato.AutorizacaoAtiva
            End If
            chkPagamentoPorDD.Checked = Resp.PagtmoDD
            chkPagamentoPorDD.Visible = Mandato.AutorizacaoAtiva
        End If
        chkInativo.Checked = Resp.Inativo

        AlteraNomesControlos()

        ' The billing-NIF panel is shown for some user types and school groups. Its visibility
        ' later decides, in BtGravar_Click and Grava, whether the billing NIF is required or
        ' derived from the NIF.
        PnlNIF.Visible = SessionHelper.TipoUtilizadorInovar OrElse ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola) OrElse ApplicationHelper.IsNIF_FendaTo(SessionHelper.NIFEscola) OrElse FaturacaoService.hClientesSIGE_Angola.Contains(SessionHelper.NIFEscola)

        ' A billing NIF that is already filled is locked for users who are not of that user type.
        If txtNIFfaturacao.Text <> "" Then
            If Not SessionHelper.TipoUtilizadorInovar Then
                txtNIFfaturacao.Enabled = False
            End If
        End If

        btProcurarCliente.Image = MyResources.GetIcon(MyResourcesIcons.Find)

        ' For the school matched by the constant, client search is offered only while creating a
        ' new responsible.
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then
            If SessionHelper.NIFEscola = "600087611" Then
                btProcurarCliente.Visible = (Resp.Id = 0)
            End If
        End If

        chkRecebeEmailDocumentos.Checked = Resp.RecebeMailDocPartilhado
        ' The documents-email option is only offered at 0 percent, so a new record, starting at
        ' 100, hides it. TxtPercentagem_TextChanged keeps this in step afterwards.
        chkRecebeEmailDocumentos.Visible = Resp.ContribuicaoPerc = 0 AndAlso TxtPercentagem.Text = "0"

        _textoBotaoProdutos = btProdutos.Text
        AtualizaTextoBotaoProdutos()

        ' Warnings come back on only now, so none of the assignments above mark the form as dirty.
        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    ''' <summary>
    ''' Sets the label of the NIF field from the text ApplicationHelper gives for the current
    ''' school.
    ''' </summary>
    Private Sub AlteraNomesControlos()
        Dim label As String = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
        lblNIF.Text = label
    End Sub

    ''' <summary>
    ''' Kinship is stored by ID. "Outro" is the value that reveals TxtDescOutro and makes Grava keep
    ''' the typed description.
    ''' </summary>
    Public Sub PreencheComboParentesco()
        Dim DtTemp As New DataTable()

        DtTemp.Columns.Add("ID", GetType(String))
        DtTemp.Columns.Add("Descricao", GetType(String))
        DtTemp.AcceptChanges()

        DtTemp.Rows.Add(New Object() {"Pai", "Pai"})
        DtTemp.Rows.Add(New Object() {"Mãe", "Mãe"})
        DtTemp.Rows.Add(New Object() {"EE", "Encarregado de educação"})
        DtTemp.Rows.Add(New Object() {"Outro", "Outro"})

        DtTemp.AcceptChanges()
        CmbParentesco.DataSource = DtTemp
        CmbParentesco.DisplayMember = "Descricao"
        CmbParentesco.ValueMember = "ID"
    End Sub

    ''' <summary>
    ''' Only EUR is offered and preselected; Grava stores "EUR" whatever this combo shows.
    ''' </summary>
    Public Sub PreencheComboMoeda()
        Dim DtTemp As New DataTable()

        DtTemp.Columns.Add("ID", GetType(String))
        DtTemp.Columns.Add("Descricao", GetType(String))
        DtTemp.AcceptChanges()

        DtTemp.Rows.Add(New Object() {"EUR", "EUR"})

        DtTemp.AcceptChanges()
        CmbMoeda.DataSource = DtTemp
        CmbMoeda.DisplayMember = "Descricao"
        CmbMoeda.ValueMember = "ID"
        CmbMoeda.SelectedValue = "EUR"
    End Sub

    ''' <summary>
    ''' Needs DadosAcesso already loaded. Countries come from the billing web service as
    ''' code-to-name pairs; if none come back, a fixed list is used. Either way the default
    ''' selection is "PT", or "PRT" where UsaInovar_SAGE is true.
    ''' </summary>
    Public Sub PreencheComboCountry()
        Dim DtTemp As New DataTable()

        DtTemp.Columns.Add("ID", GetType(String))
        DtTemp.Columns.Add("Descricao", GetType(String))
        DtTemp.AcceptChanges()

        Dim ServDocs As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV3(Me.DadosAcesso)
        Dim APIRes = ServDocs.GetPaises()
        Dim CodDefault = "PT"
        If FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then
            CodDefault = "PRT"
        End If

        ' Each pair becomes a row whose ID is the code and whose text is "code - name"; for
        ' example, "PT" with "Portugal" shows as "PT - Portugal".
        If APIRes.Dados IsNot Nothing AndAlso APIRes.Dados.Count > 0 Then
            For Each LinhaPais In APIRes.Dados.Keys
                Dim PaisNome = APIRes.Dados(LinhaPais)
                DtTemp.Rows.Add(New Object() {LinhaPais, LinhaPais & " - " & PaisNome})
            Next
            DtTemp.AcceptChanges()
            CmbCodigoPais.DataSource = DtTemp
            CmbCodigoPais.DisplayMember = "Descricao"
            CmbCodigoPais.ValueMember = "ID"
            CmbCodigoPais.SelectedValue = CodDefault
        Else

            ' The two fixed lists differ only in the Angola code, "AO" or "AN", chosen by the
            ' prefix of the service address.
            If DadosAcesso.WsUrl.StartsWith("https://invoicing.example/portugal") Then
                DtTemp.Rows.Add(New Object() {"AO", "AO - Angola"})
                DtTemp.Rows.Add(New Object() {"BE", "BE - Bélgica"})
                DtTemp.Rows.Add(New Object() {"BR", "BR - Brazil"})
                DtTemp.Rows.Add(New Object() {"DE", "DE - Alemanha"})
                DtTemp.Rows.Add(New Object() {"ES", "ES - Espanha"})
                DtTemp.Rows.Add(New Object() {"FR", "FR - França"})
                DtTemp.Rows.Add(New Object() {"GB", "GB - Inglaterra"})
                DtTemp.Rows.Add(New Object() {"GR", "GR - Grécia"})
                DtTemp.Rows.Add(New Object() {"IT", "IT - Itália"})
                DtTemp.Rows.Add(New Object() {"LU", "LU - Luxemburgo"})
                DtTemp.Rows.Add(New Object() {"NL", "NL - Holanda"})
                DtTemp.Rows.Add(New Object() {"PT", "PT - Portugal"})
                DtTemp.Rows.Add(New Object() {"SE", "SE - Suécia"})
                DtTemp.Rows.Add(New Object() {"MZ", "MZ - Moçambique"})
                DtTemp.Rows.Add(New Object() {"ST", "ST - São Tomé e Príncipe"})
            Else
                DtTemp.Rows.Add(New Object() {"AN", "AN - Angola"})
                DtTemp.Rows.Add(New Object() {"BE", "BE - Bélgica"})
                DtTemp.Rows.Add(New Object() {"BR", "BR - Brazil"})
                DtTemp.Rows.Add(New Object() {"DE", "DE - Alemanha"})
                DtTemp.Rows.Add(New Object() {"ES", "ES - Espanha"})
                DtTemp.Rows.Add(New Object() {"FR", "FR - França"})
                DtTemp.Rows.Add(New Object() {"GB", "GB - Inglaterra"})
                DtTemp.Rows.Add(New Object() {"GR", "GR - Grécia"})
                DtTemp.Rows.Add(New Object() {"IT", "IT - Itália"})
                DtTemp.Rows.Add(New Object() {"LU", "LU - Luxemburgo"})
                DtTemp.Rows.Add(New Object() {"NL", "NL - Holanda"})
                DtTemp.Rows.Add(New Object() {"PT", "PT - Portugal"})
                DtTemp.Rows.Add(New Object() {"SE", "SE - Suécia"})
                DtTemp.Rows.Add(New Object() {"MZ", "MZ - Moçambique"})
                DtTemp.Rows.Add(New Object() {"ST", "ST - São Tomé e Príncipe"})
            End If

            DtTemp.AcceptChanges()
            CmbCodigoPais.DataSource = DtTemp
            CmbCodigoPais.DisplayMember = "Descricao"
            CmbCodigoPais.ValueMember = "ID"
            CmbCodigoPais.SelectedValue = CodDefault
        End If


    End Sub


    ''' <summary>
    ''' Validates in a fixed order and stops at the first failure with a warning. The order is:
    ''' trial limit, duplicate NIF for the student, name, NIF, billing NIF, country, NIF validity,
    ''' kinship, address and postal code, then the percentage range and total. Only after all of
    ''' these does it save, or first ask for confirmation when a saved responsible's NIF has
    ''' changed.
    ''' </summary>
    Private Sub BtGravar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtGravar.Click
        ' In entity-code mode the NIF field is treated as an entity code: the messages change and
        ' NIF validation is skipped.
        Dim IsEntidade As Boolean = ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola)

        If Not Utils.TemPermissaoParaAdicionarResponsaveis() Then
            MyMsg.W("Devido a estar a usar uma versão de teste já atingiu o máximo de responsáveis financeiros possíveis.")
            Exit Sub
        End If


        If ApiResponsaveis.ExisteResponsavelAluno(Resp.Id, TxtNIFCodigo.Text, Resp.IdAluno) Then

            If IsEntidade Then
                MyMsg.W("Já existe um Responsável para este Aluno com a Entidade " & TxtNIFCodigo.Text)
            Else
                MyMsg.W("Já existe um Responsável para este Aluno com o NIF " & TxtNIFCodigo.Text)
            End If

            Exit Sub
        End If
        If String.IsNullOrWhiteSpace(TxtNome.Text) Then
            MyMsg.W("Indique um nome para o Responsável")
            Exit Sub
        End If

        If String.IsNullOrWhiteSpace(TxtNIFCodigo.Text) Then
            If IsEntidade Then
                MyMsg.W("Indique o codigo da entidade")
            Else
                MyMsg.W("Indique o Nº de Contribuinte")
            End If

            Exit Sub
        End If
        ' With the panel shown, an empty billing NIF blocks saving, except for schools in the
        ' Angola client set, where it may stay empty.
        If PnlNIF.Visible Then
            If txtNIFfaturacao.Text = "" Then
                'entidade para todas as escolas menos angola. em angola cada um deve preencher
                If Not FaturacaoService.hClientesSIGE_Angola.Contains(SessionHelper.NIFEscola) Then
                    MyMsg.W("Indique o Nº de Contribuinte")
                    Exit Sub
                End If

            End If
        End If

        ' The default country, whose NIFs are validated, is "PT", or "PRT" where UsaInovar_SAGE is
        ' true; those schools must also pick a country.
        Dim CodPaisDefault = "PT"
        If FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then
            CodPaisDefault = "PRT"
            If CmbCodigoPais.SelectedItem Is Nothing Then
                MyMsg.W("Indique o país")
                Exit Sub
            End If
        End If

        ' Only NIFs for the default country are checked, and never in entity-code mode. For
        ' example, a client with country "ES" saves without a NIF check.
        If CStr(CmbCodigoPais.SelectedValue) = CodPaisDefault AndAlso Not IsEntidade Then
            If Not Utils.ValidaNIF(TxtNIFCodigo.Text) Then
                MyMsg.W("O Nº de Contribuinte é inválido")
                Exit Sub
            End If
        End If

        If CmbParentesco.SelectedItem Is Nothing Then
            MyMsg.W("Indique o Grau de Parentesco")
            Exit Sub
        End If

        ' Schools where UsaInovar_SAGE is true must give an address and a valid postal code. Other
        ' schools only have a non-empty postal code checked below.
        If FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then
            'Conteudo dos parametros Faturacao:->Morada; Numero Contribuinte Faturacao; Codigo Postal; 
            If TxtMorada.Text = "" Then
                MyMsg.W("Indique a morada")
                Exit Sub
            End If

            If Not Utils.CodigoPostalValido(MTxtCodPostal.Text) Then
                Dim Msg = "O Codigo Postal é inválido. Tem que respeitar o formato "
                ' The format quoted in the message follows the mask: a mask of four or fewer
                ' characters gives "0000", otherwise "0000-000".
                If MTxtCodPostal.Mask.Length <= 4 Then
                    Msg = Msg & "0000"
                Else
                    Msg = Msg & "0000-000"
                End If
                MyMsg.W(Msg)
                Exit Sub
            End If

        End If

        If MTxtCodPostal.Text <> "" Then
            If Not Utils.CodigoPostalValido(MTxtCodPostal.Text) Then
                Dim Msg = "O Codigo Postal é inválido. Tem que respeitar o formato "
                If MTxtCodPostal.Mask.Length <= 4 Then
                    Msg = Msg & "0000"
                Else
                    Msg = Msg & "0000-000"
                End If
                MyMsg.W(Msg)
                Exit Sub
            End If
        End If

        ' Non-numeric text counts as 0, so an empty percentage field passes this check.
        Dim Perc As Double = 0
        If IsNumeric(TxtPercentagem.Text) Then
            Perc = TxtPercentagem.Text
        End If

        If Perc < 0 Or Perc > 100 Then
            MyMsg.W("O valor da contribuição não é válida")
            Exit Sub
        End If

        ' Fazer controle do limite da contribuição

        '  colocar a percentagem inicial a 100
        Dim LstResp As List(Of Responsavel)
        ' The other responsibles' percentages plus this one must not exceed 100. The edited record
        ' is removed from the list so its old value is not counted twice.
        LstResp = ApiResponsaveis.GetResponsaveisAluno(Aluno.IdAluno)
        ' Buscar o numero total de responsaveis do aluno
        Dim TotalResponsaveis As Integer = LstResp.Count
        ' Tirar o responsavel que estamos a editar
        LstResp.RemoveAll(Function(x) x.Id = Resp.Id)

        ' These rewrites only change the text box. Perc keeps the value read above for the total
        ' check, while Grava re-reads the box and saves 100.
        If TotalResponsaveis = 0 Then
            TxtPercentagem.Text = "100"
        End If
        ' Se for uma edição, e so existir um responsável, ficar a 100
        If Resp.Id > 0 AndAlso TotalResponsaveis = 1 AndAlso Perc = 0 Then
            TxtPercentagem.Text = "100"
        End If
        Dim SomaTotal As Double
        ' Example: others at 60 and 30 plus this one at 20 give 110, a difference of -10, and the
        ' warning reports 10%. A total below 100 is allowed.
        SomaTotal = LstResp.Sum(Function(x) x.ContribuicaoPerc) + Perc
        Dim Diferenca = 100 - SomaTotal
        Dim ValidaPerc As Boolean = True
        If Diferenca < 0 Then
            ValidaPerc = False
        End If

        If Not ValidaPerc Then
            MyMsg.W("A Soma Total da Percentagem não é válida. Faz uma diferença de " & Math.Abs(Diferenca) & "%")
            Exit Sub
        End If

        ' A changed NIF on a saved responsible goes through CriarNovoResp only after a Yes answer.
        ' Otherwise the record is saved under its current Id.
        If Resp.Id > 0 And Resp.Nif <> TxtNIFCodigo.Text Then
            If IsEntidade Then
                MyMsg.YN("Alterou o Cod. Entidade do Cliente. Se continuar será criado um novo cliente com este Cod. Entidade. Deseja continuar?", AddressOf CriarNovoResp)

            Else
                MyMsg.YN("Alterou o NIF do Cliente. Se continuar será criado um novo cliente com este NIF. Deseja continuar?", AddressOf CriarNovoResp)
            End If
        Else
            Grava(Resp.Id)
        End If

    End Sub

    ''' <summary>
    ''' Copies the controls into Resp and settles the billing NIF. It stores the client in the web
    ''' service when the box is ticked, saves Resp, then closes the form and raises GravouDados. An
    ''' IdResponsavel of 0 resets Resp.Id to 0 before the save.
    ''' </summary>
    Private Sub Grava(ByVal IdResponsavel As Integer)
        Dim Parentesco As String = CmbParentesco.SelectedValue.ToString

        Dim Perc As Double = 0
        If IsNumeric(TxtPercentagem.Text) Then
            Perc = TxtPercentagem.Text
        End If

        ' Out-of-range values leave without saving, closing the form or raising the event.
        If Perc < 0 Or Perc > 100 Then
            Exit Sub
        End If


        ' Runs before Resp.ContribuicaoPerc is overwritten, because the log compares the stored
        ' value with the text box. emailInicial is captured for the same reason and is logged
        ' after the save.
        GravaLogAlteracaoPercentagem()
        Dim emailInicial = Resp.Email

        Resp.NomeResponsavel = TxtNome.Text
        Resp.Parentesco = CmbParentesco.SelectedValue.ToString
        Resp.Nif = TxtNIFCodigo.Text
        Resp.ContribuicaoPerc = Perc
        Resp.Email = TxtEmail.Text
        Resp.FaturarEmNomeAluno = Not ChkCliente.Checked
        Resp.Telefone = TxtTelefone.Text
        Resp.CodPostal = MTxtCodPostal.Text
        Resp.Morada = TxtMorada.Text
        Resp.Localidade = TxtLocalidade.Text
        Resp.Moeda = "EUR"
        Resp.Country = CmbCodigoPais.SelectedValue
        ' The entity code starts equal to the NIF and is replaced by the code returned when the
        ' client is stored.
        Resp.CodEntidade = Resp.Nif

        ' For "Outro" the typed description is kept; any other kinship stores its own ID as the
        ' description.
        If Parentesco = "Outro" Then
            Resp.DescParentesco = TxtDescOutro.Text
        Else
            Resp.DescParentesco = Parentesco
        End If

        Resp.Inativo = chkInativo.Checked

        Dim Servico As New ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes(Me.DadosAcesso)

        ' ir buscar sempre os dados do cliente pois pode preencher os campos faltantes no NIFfaturacao
        Dim DadosCliente As ExternalServices.Domain.DadosCliente
        Dim Msg As String = ""

        ' A billing NIF that was never set is looked up by NIF in the web service, falling back to
        ' the form field when that field is non-empty. A billing NIF that is already set is always
        ' taken from the form field.
        If Resp.NIFfaturacao Is Nothing Then
            DadosCliente = Servico.GetClienteNif(Resp.Nif, Msg)
            If DadosCliente IsNot Nothing AndAlso Not String.IsNullOrEmpty(DadosCliente.NIFFaturacao) Then
                Resp.NIFfaturacao = DadosCliente.NIFFaturacao
            Else
                If txtNIFfaturacao.Text <> "" Then
                    Resp.NIFfaturacao = txtNIFfaturacao.Text
                End If
            End If
        Else
            Resp.NIFfaturacao = txtNIFfaturacao.Text
        End If


        Resp.RecebeMailDocPartilhado = chkRecebeEmailDocumentos.Checked
        ' With the panel hidden the billing NIF is derived: for UsaInovarSIGE schools it always
        ' becomes the NIF, and for UsaInovar_SAGE schools it becomes the NIF only when empty.
        If PnlNIF.Visible = False Then
            If FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola) Then
                Resp.NIFfaturacao = Resp.Nif
                'Vais ficar vazio entretanto sempre igual ao NIF
            End If
            ' O SAGE nunca deixa o Nif de faturacao vazio, porque nao obriga a preenher o nif da escola
            If FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then
                If Resp.NIFfaturacao = "" Then
                    Resp.NIFfaturacao = Resp.Nif
                End If
            End If
        End If

        If ApplicationHelper.IsNIFDorbezo(SessionHelper.NIFEscola) OrElse ApplicationHelper.IsNIFLordeTix(SessionHelper.NIFEscola) Then
        End If

        Dim Cli As ExternalServices.Domain.DadosCliente
        ' The client payload is built from Resp only after all the field copies above.
        Cli = Resp.ConvertParaCliente

        Dim ErroGeral As Boolean = False
        Dim AlteraAgenda As Boolean = False


        Resp.PagtmoDD = chkPagamentoPorDD.Checked

        Try


            ' The client is stored in the web service only when it is billed as a client. A
            ' Nothing result shows the service message and returns, with the form still open and
            ' nothing saved.
            If ChkCliente.Checked Then
                Msg = ""
                Dim CliRes As ExternalServices.Domain.DadosCliente = Servico.GuardarCliente(Cli, Msg)
                If CliRes Is Nothing Then
                    MyMsg.W(Msg)
                    Exit Sub
                End If

                If IdResponsavel = 0 Then
                    Resp.Id = IdResponsavel
                End If
                ' The entity code returned by the service replaces the NIF copy. For a new record,
                ' the service's billing NIF also replaces the local one when it is present.
                Resp.CodEntidade = CliRes.CodEntidade
                If Resp.Id = 0 Then

                    If Not String.IsNullOrEmpty(CliRes.NIFFaturacao) Then
                        Resp.NIFfaturacao = CliRes.NIFFaturacao
                    End If
                End If
            End If


            ' For new records and NIF changes, Id becomes 0 before the agenda check, which
            ' therefore reports True.
            If IdResponsavel = 0 Then
                Resp.Id = IdResponsavel
            End If

            AlteraAgenda = ExistemAlteracoesQueAlteramAgenda()

            ApiResponsaveis.Save(Resp, Utils.DaNomeUtilizador)

            GravaLogAlteracaoEmail(emailInicial)


        Catch ex As Exception
            ' Any exception from the service or the save is reported through the event as an error
            ' with a fixed message, not shown here; the form still closes.
            ErroGeral = True
            Msg = "Não foi possivel guardar o Cliente. Verifique se as definições estão correctas em Diversos->Faturação->Serviços Externos"
        End Try

        ' The form is closed and disposed before the event is raised, so handlers should not rely
        ' on its controls.
        Me.Close()
        Me.Dispose()

        RaiseEvent GravouDados(Msg, ErroGeral, AlteraAgenda)
    End Sub

    ''' <summary>
    ''' Ignores changes that do not come from the user: PopulateForm and PreencheCampos set the
    ''' value while the combo has no focus.
    ''' </summary>
    Private Sub CmbParentesco_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CmbParentesco.SelectedValueChanged
        If Not CmbParentesco.Focused Then
            Exit Sub
        End If

        If CmbParentesco.SelectedValue.ToString = "Outro" Then
            TxtDescOutro.Visible = True
        Else
            TxtDescOutro.Visible = False
        End If

        ' Only a new responsible is prefilled. The first LstFiliacao entry with the chosen kinship
        ' supplies the contact data and NIF at 0 percent; no match clears the fields.
        If Resp.Id > 0 Then
            Exit Sub
        End If

        If LstFiliacao Is Nothing Then
            Exit Sub
        End If

        If CmbParentesco.SelectedItem Is Nothing Then
            Exit Sub
        End If

        Dim CorrespParentesco = CmbParentesco.SelectedValue.ToString

        Dim item = LstFiliacao.Find(Function(x) x.Parentesco = CorrespParentesco)
        If item IsNot Nothing Then
            MTxtCodPostal.Text = item.CodPostal
            TxtEmail.Text = item.Email
            TxtLocalidade.Text = item.Localidade
            TxtMorada.Text = item.Morada
            TxtNIFCodigo.Text = item.Nif
            TxtNome.Text = item.NomeResponsavel
            TxtPercentagem.Text = "0"
            TxtTelefone.Text = item.Telefone
            If SessionHelper.NIFEscola = "600087611" Then
                ChkCliente.Checked = True
            End If
        Else
            LimpaCampos()
        End If

    End Sub

    ''' <summary>
    ''' Resets the contact fields, the percentage to 0, the client box and the billing NIF. It
    ''' re-enables the billing NIF field, which PopulateForm or EscolheuOpcaoCliente may have
    ''' locked. The emptied NIF text makes CheckCliente return at once.
    ''' </summary>
    Private Sub LimpaCampos()
        MTxtCodPostal.Text = ""
        TxtEmail.Text = ""
        TxtLocalidade.Text = ""
        TxtMorada.Text = ""
        TxtNIFCodigo.Text = ""
        TxtNome.Text = ""
        TxtPercentagem.Text = "0"
        TxtTelefone.Text = ""

        TxtPercentagem.Text = "0"
        ChkCliente.Checked = False

        txtNIFfaturacao.Text = ""
        txtNIFfaturacao.Enabled = True

    End Sub

    ''' <summary>
    ''' Registers the save button as the dirty-warning target and watches every control of the form.
    ''' </summary>
    Private Sub JEditarResponsaveis_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(BtGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty(New Gizmox.WebGUI.Forms.Control() {Me})
    End Sub

    ''' <summary>
    ''' Mandates need a saved record with a NIF; the chosen mandate comes back through
    ''' EscolheuMandato.
    ''' </summary>
    Private Sub btMandatos_Click(sender As Object, e As EventArgs) Handles btMandatos.Click
        If Resp.Id = 0 Then
            Exit Sub
        End If
        If Resp.Nif = "" Then
            Exit Sub
        End If

        Dim frm As New JEditarMandatos
        AddHandler frm.GravouDados, AddressOf EscolheuMandato
        frm.PopulateForm(Resp.Id, 0, Resp.Nif, Resp.NomeResponsavel)
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Id 0 means no mandate was chosen, and only the number is cleared. Otherwise an unset
    ''' PagtmoDD takes the authorisation state. An active mandate shows and ticks the direct-debit
    ''' box, and an inactive one hides and clears it.
    ''' </summary>
    Private Sub EscolheuMandato(ByVal Mandato As Mandatos)
        If Mandato.Id = 0 Then
            txtNumMandato.Text = ""

        Else
            If Not Resp.PagtmoDD.HasValue Then
                Resp.PagtmoDD = Mandato.AutorizacaoAtiva
            End If
            If Mandato.AutorizacaoAtiva Then
                txtNumMandato.Text = Mandato.GetMandatoStr
                chkPagamentoPorDD.Visible = True
                chkPagamentoPorDD.Checked = True
            Else
                txtNumMandato.Text = ""
                chkPagamentoPorDD.Checked = False
                chkPagamentoPorDD.Visible = False
            End If
        End If

    End Sub

    Private Sub TxtNIF_EnterKeyDown(ByVal objSender As Object, ByVal objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles TxtNIFCodigo.EnterKeyDown

    End Sub

    ''' <summary>
    ''' Shows a client's data using the same truncation as PopulateForm, first turning a missing
    ''' phone or email into empty text. The percentage, billing NIF, client box and kinship
    ''' description still come from Resp, not from the client. The active mandate number for the
    ''' client's NIF is shown when one exists.
    ''' </summary>
    Private Sub PreencheCampos(ByVal DadosCliente As ExternalServices.Domain.DadosCliente)

        If DadosCliente.Telefone Is Nothing Then
            DadosCliente.Telefone = ""
        End If
        If DadosCliente.Email Is Nothing Then
            DadosCliente.Email = ""
        End If

        If DadosCliente.Localidade.Length > 50 Then
            DadosCliente.Localidade = DadosCliente.Localidade.Substring(0, 50)
        End If
        If DadosCliente.Morada.Length > 50 Then
            DadosCliente.Morada = DadosCliente.Morada.Substring(0, 50)
        End If
        If DadosCliente.Nome.Length > 50 Then
            DadosCliente.Nome = DadosCliente.Nome.Substring(0, 50)
        End If
        If DadosCliente.Email.Length > 60 Then
            DadosCliente.Email = DadosCliente.Email.Substring(0, 60)
        End If
        If DadosCliente.Telefone.Length > 20 Then
            DadosCliente.Telefone = DadosCliente.Telefone.Substring(0, 20)
        End If

        TxtEmail.Text = DadosCliente.Email
        CmbParentesco.SelectedValue = DadosCliente.Parentesco
        TxtNome.Text = DadosCliente.Nome
        ' Setting the NIF text fires TextChanged, and so CheckCliente, unless the text is
        ' unchanged or the caller has cleared _ValidaCampoNifEntidade.
        TxtNIFCodigo.Text = DadosCliente.Nif
        ChkCliente.Checked = Not Resp.FaturarEmNomeAluno
        TxtLocalidade.Text = DadosCliente.Localidade
        TxtMorada.Text = DadosCliente.Morada
        TxtTelefone.Text = DadosCliente.Telefone
        MTxtCodPostal.Text = DadosCliente.CodPostal
        TxtPercentagem.Text = Resp.ContribuicaoPerc.ToString
        txtNIFfaturacao.Text = Resp.NIFfaturacao

        CmbMoeda.SelectedValue = DadosCliente.Moeda
        CmbCodigoPais.SelectedValue = DadosCliente.Country

        If Resp.Parentesco = "Outro" Then
            TxtDescOutro.Visible = True
            TxtDescOutro.Text = Resp.DescParentesco
        Else
            TxtDescOutro.Visible = False
        End If

        btMandatos.Enabled = Resp.Id > 0

        Dim Mandato As Mandatos
        Mandato = ApiMandatos.GetNIFAtivo(DadosCliente.Nif)

        If Mandato IsNot Nothing Then
            txtNumMandato.Text = Mandato.GetMandatoStr
        End If

        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private Sub TxtNIF_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtNIFCodigo.LostFocus

    End Sub

    ''' <summary>
    ''' Clearing the entity code and passing 0 makes Grava save the edited data with Resp.Id reset
    ''' to 0.
    ''' </summary>
    Private Sub CriarNovoResp()
        Resp.CodEntidade = ""
        Grava(0)
    End Sub

    Private Sub TxtNIF_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TxtNIFCodigo.TextChanged
        CheckCliente()
    End Sub

    ''' <summary>
    ''' Returns True when the save may affect the schedule. That is always the case for a new record
    ''' or one not found in storage. Otherwise it is when the product sets differ, or when the
    ''' percentage, the billing-in-student's-name flag, the inactive flag or the kinship changed.
    ''' </summary>
    Private Function ExistemAlteracoesQueAlteramAgenda() As Boolean
        If Resp.Id = 0 Then
            ExistemAlteracoesQueAlteramAgenda = True
            Exit Function
        End If


        Dim RespLoaded = ApiResponsaveis.Get(Resp.Id)
        If RespLoaded Is Nothing Then
            'novo pai
            ' alteração de produtos, percentagem, inativo
            ExistemAlteracoesQueAlteramAgenda = True
            Exit Function
        End If

        ' Equal counts are checked first, so the index-by-index walk below stays inside both
        ' lists.
        If RespLoaded.IdsProdutos.Count <> Resp.IdsProdutos.Count Then
            ExistemAlteracoesQueAlteramAgenda = True
            Exit Function
        End If
        Dim ExisteDiferencaProdutos As Boolean = False
        If RespLoaded.IdsProdutos.Count > 0 Then

            ' Products are compared as sorted lists. For example, stored {3, 7} and on-screen {7,
            ' 4} become [3, 7] and [4, 7], which differ at the first position.
            Dim LstProdutosResp = RespLoaded.IdsProdutos.OrderBy(Function(x) x).ToList
            Dim LstProdutosRespTela = Resp.IdsProdutos.OrderBy(Function(x) x).ToList
            For indice As Integer = 0 To LstProdutosResp.Count - 1
                Dim IdProdResp = LstProdutosResp(indice)
                Dim IdProdRespTela = LstProdutosRespTela(indice)
                If IdProdResp <> IdProdRespTela Then
                    ExisteDiferencaProdutos = True
                    Exit For
                End If
            Next
        End If

        If ExisteDiferencaProdutos Then
            ExistemAlteracoesQueAlteramAgenda = True
            Exit Function
        End If
        Return Not (Resp.ContribuicaoPerc = RespLoaded.ContribuicaoPerc AndAlso
                   Resp.FaturarEmNomeAluno = RespLoaded.FaturarEmNomeAluno AndAlso
                   Resp.Inativo = RespLoaded.Inativo AndAlso
                   Resp.Parentesco = RespLoaded.Parentesco)


    End Function

    ''' <summary>
    ''' Runs on each NIF text change and does nothing while suppressed, for an empty field, or when
    ''' the text equals Resp.Nif. A known school client is taken from DcNifsClientes, with name,
    ''' billing NIF and entity code refreshed from the web service when it answers; otherwise the
    ''' service alone is asked. A found client opens the confirmation dialog; none clears and
    ''' unlocks the billing NIF.
    ''' </summary>
    Private Sub CheckCliente()
        If Not _ValidaCampoNifEntidade Then
            Exit Sub
        End If
        If TxtNIFCodigo.Text = "" Then
            Exit Sub
        End If

        Dim DadosCliente As ExternalServices.Domain.DadosCliente = Nothing
        Dim ServcCliente As New ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes(Me.DadosAcesso)
        If Resp.Nif <> TxtNIFCodigo.Text Then

            If DcNifsClientes.ContainsKey(TxtNIFCodigo.Text) Then
                DadosCliente = DcNifsClientes(TxtNIFCodigo.Text)
                Dim Msg As String = ""
                Dim DadosClienteAPI = ServcCliente.GetClienteNif(TxtNIFCodigo.Text, Msg)
                If DadosClienteAPI IsNot Nothing Then
                    DadosCliente.Nome = DadosClienteAPI.Nome
                    DadosCliente.NIFFaturacao = DadosClienteAPI.NIFFaturacao
                    DadosCliente.CodEntidade = DadosClienteAPI.CodEntidade
                End If
            Else
                Dim Msg As String = ""
                DadosCliente = ServcCliente.GetClienteNif(TxtNIFCodigo.Text, Msg)
            End If

            If DadosCliente IsNot Nothing Then
                Dim JD As New JDadosConfirmacaoCliente
                ' The currently selected kinship is attached to the client before it is shown, so
                ' PreencheCampos keeps that selection after confirmation.
                DadosCliente.Parentesco = CmbParentesco.SelectedValue
                JD.PopulateForm(DadosCliente)
                AddHandler JD.EscolheuOpcao, AddressOf EscolheuOpcaoCliente
                AddHandler JD.FormClosed, AddressOf FechouDadosCliente
                JD.ShowDialog()
            Else
                txtNIFfaturacao.Text = ""
                txtNIFfaturacao.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces Resp with a fresh record of Id 0 that keeps the student, percentage, kinship and
    ''' its description. Kinship defaults to "Mãe" when none is selected, and in entity-code mode
    ''' the entity code goes into the NIF field. After filling, both NIF fields are locked; a
    ''' Nothing choice clears the fields instead.
    ''' </summary>
    Private Sub EscolheuOpcaoCliente(ByVal DadosCli As ExternalServices.Domain.DadosCliente)
        Resp = New Responsavel(0, Resp.IdAluno, "", "", Resp.ContribuicaoPerc, True, Resp.Parentesco, "", "", "", "", "", Resp.DescParentesco, False, "", "")
        If CmbParentesco.SelectedItem Is Nothing Then
            CmbParentesco.SelectedValue = "Mãe"
        End If
        If DadosCli IsNot Nothing AndAlso String.IsNullOrEmpty(DadosCli.Parentesco) Then
            DadosCli.Parentesco = CmbParentesco.SelectedValue
        End If
        If DadosCli IsNot Nothing Then
            If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then
                DadosCli.Nif = DadosCli.CodEntidade
            End If
            PreencheCampos(DadosCli)
            txtNIFfaturacao.Text = DadosCli.NIFFaturacao

            TxtNIFCodigo.Enabled = False
            txtNIFfaturacao.Enabled = False
        Else
            LimpaCampos()
        End If
    End Sub

    ''' <summary>
    ''' If the confirmation dialog closes without a choice, the typed NIF is cleared; the resulting
    ''' text change finds an empty field and does no lookup.
    ''' </summary>
    Private Sub FechouDadosCliente(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.FormClosedEventArgs)
        Dim frm As JDadosConfirmacaoCliente = TryCast(sender, JDadosConfirmacaoCliente)
        If Not frm.UtilizouOpcao Then
            TxtNIFCodigo.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Opens the client list; the choice comes back through SelecionouCliente.
    ''' </summary>
    Private Sub btProcurarCliente_Click(sender As Object, e As EventArgs) Handles btProcurarCliente.Click
        Dim frm As New JListaClientes
        frm.PopulateForm(True)
        AddHandler frm.Seleccionou, AddressOf SelecionouCliente
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Re-reads the chosen client from the web service by its entity code and rejects it when not
    ''' found. It applies the current kinship (default "Mãe") and uses the entity code as NIF in
    ''' entity-code mode. It then fills the form with the lookup suppressed, so no confirmation
    ''' dialog follows.
    ''' </summary>
    Private Sub SelecionouCliente(ByVal Cliente As ExternalServices.Domain.DadosCliente)
        Dim Servico As New ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes(Me.DadosAcesso)
        Dim Msg As String = ""
        ' Caso seja escolhido um cliente da BD
        Dim ClienteAPI = Servico.GetClienteNif(Cliente.CodEntidade, Msg)

        If ClienteAPI Is Nothing Then
            MyMsg.W("Cliente inválido")
            Exit Sub
        End If
        If CmbParentesco.SelectedItem Is Nothing Then
            CmbParentesco.SelectedValue = "Mãe"
        End If
        ClienteAPI.Parentesco = CmbParentesco.SelectedValue
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then
            ClienteAPI.Nif = ClienteAPI.CodEntidade
        End If
        _ValidaCampoNifEntidade = False
        PreencheCampos(ClienteAPI)
        _ValidaCampoNifEntidade = True
    End Sub
    ''' <summary>
    ''' Logs only for a saved responsible whose stored percentage differs from the text box. For
    ''' example, moving from 50 to 30 writes "...alterou percentagem de 50 para 30".
    ''' </summary>
    Private Sub GravaLogAlteracaoPercentagem()
        If Resp.Id = 0 Then
            Exit Sub
        End If

        Dim Perc As Double = 0
        If IsNumeric(TxtPercentagem.Text) Then
            Perc = TxtPercentagem.Text
        End If
        If Resp.ContribuicaoPerc = Perc Then
            Exit Sub
        End If
        Dim LogService As New Logs.LogsService
        Dim Msg = "Resp. financeiro " & Resp.NomeResponsavel & ", ID: " & Resp.Id & ", entidade: " & Resp.Nif &
                  ", alterou percentagem de " & Resp.ContribuicaoPerc & " para " & Perc

        LogService.GravaLogGeneralizado(SessionHelper.PKUtilizador,
                                       "JEditarResponsavies ()=> Grava", "Alterou percentagem resp. financeiro",
                                       Msg, Utils.DaNomeUtilizador())
    End Sub

    ''' <summary>
    ''' Compares the email captured before Grava copied the form with the text box, and logs only
    ''' real changes on saved records. A missing initial email is written as empty text.
    ''' </summary>
    Private Sub GravaLogAlteracaoEmail(emailInicial As String)
        If Resp.Id = 0 Then
            Exit Sub
        End If

        If emailInicial = TxtEmail.Text Then
            Exit Sub
        End If
        Dim EmailAntes As String = If(emailInicial Is Nothing, "", emailInicial)
        Dim LogService As New Logs.LogsService
        Dim Msg = "Resp. financeiro " & Resp.NomeResponsavel & ", ID: " & Resp.Id & ", entidade: " & Resp.Nif &
                  ", alterou email de " & EmailAntes & " para " & TxtEmail.Text

        LogService.GravaLogGeneralizado(SessionHelper.PKUtilizador,
                                       "JEditarResponsavies ()=> Grava", "Alterou email resp. financeiro",
                                       Msg, Utils.DaNomeUtilizador())
    End Sub


    ''' <summary>
    ''' The documents-email box is offered only at exactly "0". Any other text, such as "50" or
    ''' "00", hides and unticks it.
    ''' </summary>
    Private Sub TxtPercentagem_TextChanged(sender As Object, e As EventArgs) Handles TxtPercentagem.TextChanged
        chkRecebeEmailDocumentos.Visible = TxtPercentagem.Text = "0"
        If TxtPercentagem.Text <> "0" Then
            chkRecebeEmailDocumentos.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick products for Resp; the button caption is refreshed on return.
    ''' </summary>
    Private Sub btProdutos_Click(sender As Object, e As EventArgs) Handles btProdutos.Click
        Dim frm As New JProdutosResponsavel
        AddHandler frm.Seleccionou, AddressOf SelecionouProdutos
        frm.PopulateForm(Resp)
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Ignores the argument and recounts from the form's own Resp.
    ''' </summary>
    Private Sub SelecionouProdutos(resp As Responsavel)
        AtualizaTextoBotaoProdutos()
    End Sub

    ''' <summary>
    ''' Appends the product count to the original caption; for example, three products add " (3)".
    ''' </summary>
    Private Sub AtualizaTextoBotaoProdutos()
        btProdutos.Text = _textoBotaoProdutos & " (" & Resp.IdsProdutos.Count & ")"
    End Sub

End Class
