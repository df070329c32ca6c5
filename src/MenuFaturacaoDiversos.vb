' A billing settings form that receives the school year, the student data, NIF and user flags
' through PopulateForm. That method stores the shared values in SessionHelper, ApplicationHelper
' and fields, fills the service-access and creditor boxes, and decides which tabs are visible from
' the user type and NIF checks. The child control on each tab is loaded only when that tab is
' selected, in TabControl1_Mudou, using the state PopulateForm stored, so PopulateForm must run
' first. Guardar writes the service-access settings and also runs before the connection test.
' Creditor data is read into DadosCredor and saved back through APICredor.
Imports Faturacao.ExternalServices.Domain
Public Class MenuFaturacaoDiversos

    Dim CnnIdent As String = ""
    Dim ListaAnosLetivos As List(Of Integer)
    Public AnoLetivo As Integer
    Dim ApiAgenda As DBASE.Services.Agendas.AgendaService
    Dim baseUrl As String = ""
    Dim Nif As String
    Dim Acesso As AcessoServico
    Dim dirtyWarningServExt As WarningOnDirty = New WarningOnDirty
    Dim dirtyWarningAT As WarningOnDirty = New WarningOnDirty
    Public PreencheuTabComunicacao As Boolean = False
    ''' <summary>
    ''' Set by the caller before PopulateForm, which copies this reference at its start. Several
    ''' tabs read it directly.
    ''' </summary>
    Public DcAlunos As Dictionary(Of Integer, DadosAluno)
    Dim EmailDaEscola As String = ""
    Dim APICredor As API.V2.DadosDoCredor
    Dim DadosCredor As New DadosCredor
    Dim UtInovar As Boolean
    ''' <summary>
    ''' The empty dictionary is replaced in PopulateForm by the same object as DcAlunos, so both
    ''' fields then refer to one dictionary.
    ''' </summary>
    Dim _DcIdAlunoDadosAnoLetivo As Dictionary(Of Integer, DadosAluno) = New Dictionary(Of Integer, DadosAluno)

    ''' <summary>
    ''' These flags make some tabs load only on their first selection. They are public, so code
    ''' outside the form can set them back to True to force a reload on the next selection.
    ''' </summary>
    Public NeedRefrefhAnaliseVendas As Boolean = True
    Public NeedRefreshOutros As Boolean = True

    ''' <summary>
    ''' Plans built from the activity list passed to PopulateForm for the chosen year.
    ''' ListaProdutosCtrl1 receives them each time it is loaded.
    ''' </summary>
    Private _lstAtividadesExtra As List(Of DTOs.AtividadeExtraAlunosPlano) = New List(Of DTOs.AtividadeExtraAlunosPlano)


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DBASE.BaseService.CheckConnection(ApplicationHelper.GetCnnStrIdent)
    End Sub

    Public Sub PopulateForm(ByVal AnoLetivo As Integer, ByVal ListaAnosLetivos As List(Of Integer), ByVal Nif As String, ByVal EmailEscola As String, ByVal UtilizadorInovar As Boolean, ByVal CnnUtilizadores As String, ByVal pkUtilizador As Integer, ByVal SuperVisor As Boolean, ByVal dadosEmail As DadosEmailAlunos, ByVal taxaEurosMeticais As Double, ByVal lstAtividadesExtra As List(Of DTOs.AtividadesExtraAluno))
        Dim faturacaoService As Faturacao.Services.FaturacaoService = New Faturacao.Services.FaturacaoService
        ' Uses the AnoLetivo parameter, because the field of the same name is assigned further
        ' down.
        _lstAtividadesExtra = faturacaoService.GetPlanosAtividadesAluno(lstAtividadesExtra, AnoLetivo)
        SessionHelper.NIFEscola = Nif
        SessionHelper.PKUtilizador = pkUtilizador
        SessionHelper.DadosEmailAlunos = dadosEmail
        ApplicationHelper.TaxaEuroMeticais = taxaEurosMeticais
        ' The Angola pending-import tab is hidden for users whose UtilizadorInovar flag is off.
        If Not UtilizadorInovar Then
            tabImportarPedentesAngola.Hide()
        End If

        ApplicationHelper.CnnUtilizadores = CnnUtilizadores
        ' Hides the AT tab for schools whose NIF uses the process number as client code, except
        ' Dorbezo.
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) AndAlso Not ApplicationHelper.IsNIFDorbezo(SessionHelper.NIFEscola) Then
            TabComunicacaoAT.Hide()
        End If
        _DcIdAlunoDadosAnoLetivo = DcAlunos
        ' Runs on the shared dictionary, so any change it makes in place is also seen through
        ' DcAlunos.
        ApplicationHelper.VerificaTrocaNIFPorNumProcesso(SessionHelper.NIFEscola, _DcIdAlunoDadosAnoLetivo)

        ' CnnIdent must be set before the API objects below and CheckMail are created or called,
        ' since each of them takes it.
        CnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        dirtyWarningServExt.SetOriginalWarningControlTemplate()

        ApiAgenda = New DBASE.Services.Agendas.AgendaService

        Dim ApiArtigosServicos As API.V1.ArtigosServicos = New API.V1.ArtigosServicos(CnnIdent)

        APICredor = New API.V2.DadosDoCredor(CnnIdent)

        Me.ListaAnosLetivos = ListaAnosLetivos

        Me.AnoLetivo = AnoLetivo
        Me.Nif = Nif

        EmailDaEscola = AcessoServico.CheckMail(CnnIdent, EmailEscola)
        ListaProdutosCtrl1.PopulateForm(AnoLetivo, _DcIdAlunoDadosAnoLetivo, ListaAnosLetivos, _lstAtividadesExtra)
        UtInovar = UtilizadorInovar
        Acesso = ApplicationHelper.DadosAcesso
        ' With no stored access record the boxes keep their designer values, and Guardar creates
        ' the record later.
        If Acesso IsNot Nothing Then
            TxtSecret.Text = Acesso.Secret
            TxtServidor.Text = Acesso.WsUrl
            txtNIF.Text = Acesso.Nif
            ckbContabilidadePublica.Checked = Acesso.UsaFaturacaoPublica
            ckbUsaProdutosExternos.Checked = Acesso.UsaProdutosExternos
        End If

        ' The handler is attached here rather than with Handles, so tab loading can only begin
        ' after the fields above have been set.
        AddHandler TabControl1.SelectedIndexChanged, AddressOf TabControl1_Mudou
        txtNIF.Enabled = UtilizadorInovar

        ' Depends on APICredor, which is created a few lines above.
        PreencheDadosCredor()

        If UtilizadorInovar Then
            TabFerramentas.Show()
            TabServicos.Show()
            Ferramentas1.PopulateForm(EmailEscola, UtilizadorInovar, Me.AnoLetivo, Me.ListaAnosLetivos)
        Else
            TabFerramentas.Hide()
            TabServicos.Hide()
        End If

        ' A Mozambique NIF hides both the pending-import and other-documents tabs. Any other NIF
        ' shows the pending tab and leaves TabOutrosDocs as it was.
        If ApplicationHelper.IsNIFMocambique(SessionHelper.NIFEscola) Then
            TabImpPendentes.Hide()
            TabOutrosDocs.Hide()
        Else
            TabImpPendentes.Show()
        End If


        ' The fines tab needs one of the NIF checks together with support rights, or
        ' TipoUtilizadorInovar on its own. For example, an Angolan NIF with SuperVisor True gives
        ' permissaoAngola True and shows the tab. The same NIF for an ordinary user hides it
        ' unless TipoUtilizadorInovar is set.
        Dim suportePiloto As Boolean = (UtilizadorInovar OrElse SuperVisor OrElse SessionHelper.TipoUtilizadorServicos)

        Dim permissaoMocambique As Boolean = (ApplicationHelper.IsNIFMocambique(SessionHelper.NIFEscola) AndAlso suportePiloto)
        Dim permissaoAngola As Boolean = (ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola) AndAlso suportePiloto)
        Dim permissaoCcasteloBranco As Boolean = (ApplicationHelper.IsNIF_FendaTo(SessionHelper.NIFEscola) AndAlso suportePiloto)
        Dim permissaoDorbeZo As Boolean = (ApplicationHelper.IsNIFDorbezo(SessionHelper.NIFEscola) AndAlso suportePiloto)
        Dim permissaoGaldenix As Boolean = (ApplicationHelper.IsNIFGaldenix(SessionHelper.NIFEscola) AndAlso suportePiloto)

        If (permissaoMocambique OrElse permissaoAngola OrElse permissaoCcasteloBranco OrElse permissaoDorbeZo OrElse permissaoGaldenix) OrElse SessionHelper.TipoUtilizadorInovar Then
            TabMultas.Show()
        Else
            TabMultas.Hide()
        End If

        If ApplicationHelper.IsNIFExtDratefen(SessionHelper.NIFEscola) Or UtilizadorInovar Then
            TabLogEmails.Show()
        Else
            TabLogEmails.Hide()
        End If

        ' Warnings are switched on only after every field above has been filled.
        dirtyWarningServExt.SetWarningsToEnableTo(True)

    End Sub

    ''' <summary>
    ''' The creditor record is always read with id 1. A Nothing result is replaced by an empty
    ''' object, so the text boxes and a later save always have an instance to work with.
    ''' </summary>
    Private Sub PreencheDadosCredor()
        DadosCredor = APICredor.Get(1)
        If DadosCredor Is Nothing Then
            DadosCredor = New DadosCredor
        End If
        txtNomeCredor.Text = DadosCredor.NomeCredor
        txtNumCredorSEPA.Text = DadosCredor.NumSEPA
        txtIBAN.Text = DadosCredor.IBAN
        txtBIC.Text = DadosCredor.BIC
    End Sub

    ''' <summary>
    ''' The NIF is the only value required. The record always gets Id 1, so there is a single access
    ''' record, either created here or updated in place.
    ''' </summary>
    Private Sub Guardar()
        If String.IsNullOrWhiteSpace(txtNIF.Text) Then
            MyMsg.W("Indique o NIF")
            Exit Sub
        End If

        If Acesso Is Nothing Then

            Acesso = New AcessoServico(1, txtNIF.Text, TxtSecret.Text, TxtServidor.Text, ckbUsaProdutosExternos.Checked, ckbContabilidadePublica.Checked)
        Else
            Acesso.Id = 1
            Acesso.Nif = txtNIF.Text
            Acesso.Secret = TxtSecret.Text
            Acesso.WsUrl = TxtServidor.Text
            Acesso.UsaFaturacaoPublica = ckbContabilidadePublica.Checked
            Acesso.UsaProdutosExternos = ckbUsaProdutosExternos.Checked
        End If

        Dim apiAcesso As API.V1.AcessoAoServico = New API.V1.AcessoAoServico(CnnIdent)
        apiAcesso.Save(Acesso)
        ' Refreshes the application-wide copy, which the AT tab reads when it is next selected.
        ApplicationHelper.SetDadosAcesso()

    End Sub

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        Guardar()
    End Sub

    ''' <summary>
    ''' Each matching tab reloads its control on every selection, except the two blocks guarded by a
    ''' refresh flag.
    ''' </summary>
    Private Sub TabControl1_Mudou(sender As Object, e As EventArgs)
        If TabControl1.SelectedItem Is TabPlanos Then
            ' The NIF swap is checked again before the plans are loaded, because the plan list
            ' uses the shared dictionary.
            ApplicationHelper.VerificaTrocaNIFPorNumProcesso(SessionHelper.NIFEscola, _DcIdAlunoDadosAnoLetivo)
            ListaPlanos1.PopulateForm(ListaAnosLetivos, AnoLetivo, _DcIdAlunoDadosAnoLetivo)
        End If

        If TabControl1.SelectedItem Is TabProdutos Then
            ListaProdutosCtrl1.PopulateForm(AnoLetivo, _DcIdAlunoDadosAnoLetivo, ListaAnosLetivos, _lstAtividadesExtra)
        End If

        If TabControl1.SelectedItem Is TabComunicacaoAT Then
            comunicacaoAT.PopulateForm(ApplicationHelper.DadosAcesso)
        End If

        If TabControl1.SelectedItem Is TabProcDoc Then
            ProcessarDocumentos1.PopulateForm(AnoLetivo, DcAlunos)
            ' ProcessarDocumentos1 reloads every time. The other four controls load once, until
            ' NeedRefreshOutros is set back to True.
            If NeedRefreshOutros Then
                EmitirDocumentosVenda1.PopulateForm()
                OperacoesContaCorrente1.PopulateForm(EmailDaEscola)
                ImportarPendentes1.PopulateForm(AnoLetivo, ListaAnosLetivos)
                ipendentesAngola.PopulateForm(AnoLetivo, ListaAnosLetivos)
                NeedRefreshOutros = False
            End If

        End If

        If TabControl1.SelectedItem Is TabDebitoDireto Then
            CobrancasBancarias1.PopulateForm(EmailDaEscola, UtInovar)
        End If

        If TabControl1.SelectedItem Is TabMapas Then
            ListaMapasCtrl1.PopulateForm(AnoLetivo, "", "", _DcIdAlunoDadosAnoLetivo, TipoMapas.TodosMapas, Nothing)
        End If

        If TabControl1.SelectedItem Is TabConfig Then
            CtrConfiguracao1.PopulateForm(UtInovar, _DcIdAlunoDadosAnoLetivo, ListaAnosLetivos)
        End If
        If TabControl1.SelectedItem Is TabAnalise Then
            ' The flag is cleared before loading, so if PopulateForm throws, the tab is not loaded
            ' again until the flag is reset.
            If NeedRefrefhAnaliseVendas Then
                NeedRefrefhAnaliseVendas = False
                AnaliseVendasLiquidacao1.PopulateForm(DcAlunos, AnoLetivo)
            End If
        End If


        If TabControl1.SelectedItem Is TabMultas Then
            Multas1.PopulateForm(DcAlunos, AnoLetivo)
        End If

        If TabControl1.SelectedItem Is TabLogEmails Then
            ConsultaDeLogsEmail1.PopulateForm()
        End If
    End Sub

    Private Sub BtTestar_Click(sender As Object, e As EventArgs) Handles BtTestar.Click
        ' Guardar runs before the test. Its early exit on an empty NIF does not stop the test,
        ' because only Guardar itself returns. On failure Msg holds the text that is shown.
        Guardar()
        Dim Msg As String = ""
        If Utils.TestarLigacao(Msg) = False Then
            MyMsg.W(Msg)
            Exit Sub
        End If
        MyMsg.W("Ligado com Sucesso")
    End Sub

    Private Sub MenuFaturacaoDiversos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub



    ''' <summary>
    ''' The checks run in order, and the first one that fails shows its warning and saves nothing.
    ''' </summary>
    Private Sub btGravarDadosFin_Click(sender As Object, e As EventArgs) Handles btGravarDadosFin.Click
        If txtNomeCredor.Text = "" Then
            MyMsg.W("O nome do credor não está preenchido")
            Exit Sub
        End If
        If String.IsNullOrWhiteSpace(txtNumCredorSEPA.Text) Then
            MyMsg.W("O Nº de identificação de credor é Inválido")
            Exit Sub
        End If
        If Not Utils.IsValidIBAN(txtIBAN.Text) Then
            MyMsg.W("IBAN Inválido")
            Exit Sub
        End If
        If Not Utils.IsValidSwift(txtBIC.Text) Then
            MyMsg.W("B.I.C Inválido")
            Exit Sub
        End If

        With DadosCredor
            .NomeCredor = txtNomeCredor.Text
            .NumSEPA = txtNumCredorSEPA.Text
            .IBAN = txtIBAN.Text
            .BIC = txtBIC.Text
            ' The object returned by Save replaces the field, so later saves start from the
            ' returned record.
            DadosCredor = APICredor.Save(DadosCredor)
        End With
    End Sub

    Private Sub CtrConfiguracao1_Load(sender As Object, e As EventArgs) Handles CtrConfiguracao1.Load

    End Sub
End Class
