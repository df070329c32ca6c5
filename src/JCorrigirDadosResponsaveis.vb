' Edits one Responsavel record in a form. PopulateForm must run first, because it builds the API
' clients and loads the service access data that the country list and the save button depend on.
' PopulateForm trims the record's text fields to the form's lengths, fills the currency and
' country combos, copies the record into the controls and decides whether the billing NIF panel is
' shown. BtGravar_Click runs a fixed chain of checks and only then calls Grava, which copies the
' controls back into the same Responsavel instance, saves it, closes the form and raises
' GravouDados. The dirty warning is switched off while controls are filled in code and switched
' back on afterwards.
Imports Faturacao
Imports Faturacao.API.V1
Imports MilaLia.Report
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Common.Resources
Imports Faturacao.Web.Services
Imports Faturacao.Services
Imports MilaLia.Core
Imports System.Globalization.CultureInfo
Imports System.Security.Cryptography.X509Certificates
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.ExternalServices.Domain

Public Class JCorrigirDadosResponsaveis

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub


#End Region

    Dim CnnIdent As String = ""
    ''' <summary>
    ''' Created in PopulateForm from the connection identity in CnnIdent, so BtGravar_Click and
    ''' Grava fail if PopulateForm was never called.
    ''' </summary>
    Private ApiResponsaveis As API.V1.ResponsaveisFinanceiros
    Private ApiMandatos As API.V2.MandatosCliente
    Public Event GravouDados()
    ''' <summary>
    ''' The instance passed to PopulateForm; Grava writes the edited values into this same object,
    ''' so the caller's reference sees the changes.
    ''' </summary>
    Dim Resp As Responsavel
    ''' <summary>
    ''' Service access settings read in PopulateForm; PreencheComboCountry builds its web service
    ''' client from them, so they must be set before that call.
    ''' </summary>
    Dim DadosAcesso As AcessoServico
    Private dirtyWarning As New WarningOnDirty

    Private ServClientes As New ClientesService
    Private _textoBotaoProdutos As String = ""

    Public Sub PopulateForm(Resp As Responsavel)

        ' Warnings are disabled while the fields are filled here, so that these assignments do not
        ' mark the form as changed; they are enabled again at the end of this method.
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        CnnIdent = ApplicationHelper.GetCnnStrIdent()
        ApiResponsaveis = New API.V1.ResponsaveisFinanceiros(CnnIdent)

        Dim ApiAcesso = New API.V1.AcessoAoServico(CnnIdent)
        ApiMandatos = New API.V2.MandatosCliente(CnnIdent)

        ' If no access record is returned, an empty AcessoServico is used so PreencheComboCountry
        ' still gets a non-null object.
        DadosAcesso = ApiAcesso.Get(1)

        If DadosAcesso Is Nothing Then
            DadosAcesso = New AcessoServico
        End If

        PreencheComboMoeda()
        PreencheComboCountry()

        ' A new record (Id 0) whose NIF is "0" starts with an empty NIF box instead of showing the
        ' zero.
        If Resp.Id = 0 AndAlso Resp.Nif = "0" Then
            Resp.Nif = ""
        End If


        Me.Resp = Resp
        ' Values are cut to the form's limits, for example a 65-character Localidade keeps its
        ' first 50 characters. The Resp object itself is changed, not only the text boxes.
        If Resp.Localidade.Length > 50 Then Resp.Localidade = Resp.Localidade.Substring(0, 50)
        If Resp.Morada.Length > 50 Then Resp.Morada = Resp.Morada.Substring(0, 50)
        If Resp.NomeResponsavel.Length > 50 Then Resp.NomeResponsavel = Resp.NomeResponsavel.Substring(0, 50)
        If Resp.Email.Length > 60 Then Resp.Email = Resp.Email.Substring(0, 60)
        If Resp.Telefone.Length > 20 Then Resp.Telefone = Resp.Telefone.Substring(0, 20)

        TxtEmail.Text = Resp.Email
        TxtNome.Text = Resp.NomeResponsavel
        TxtNIFCodigo.Text = Resp.Nif
        ' The checkbox is the inverse of FaturarEmNomeAluno; Grava applies the same inversion when
        ' saving.
        ChkCliente.Checked = Not Resp.FaturarEmNomeAluno

        TxtLocalidade.Text = Resp.Localidade
        TxtMorada.Text = Resp.Morada
        TxtTelefone.Text = Resp.Telefone

        ' In this case the postal code is four digits: "1234-567" becomes "1234", and a new record
        ' with no code starts as "0000".
        If ApplicationHelper.IsNIF_FendaTo(NIFEscola) Then
            MTxtCodPostal.Mask = "9999"
            If Resp.CodPostal.Length > 4 Then Resp.CodPostal = Resp.CodPostal.Substring(0, 4)
            If Resp.Id = 0 AndAlso Resp.CodPostal = "" Then Resp.CodPostal = "0000"
        End If

        MTxtCodPostal.Text = Resp.CodPostal

        ' The combos are filled before this point, so these selections can match existing rows; a
        ' value with no matching row leaves the default chosen in the fill methods.
        CmbMoeda.SelectedValue = Resp.Moeda
        CmbCodigoPais.SelectedValue = Resp.Country

        txtNIFfaturacao.Text = Resp.NIFfaturacao
        txtCodigo.Text = Resp.CodEntidade
        chkInativo.Checked = Resp.Inativo

        AlteraNomesControlos()

        ' The billing NIF panel is shown for TipoUtilizadorInovar users or when IsNIFAngola or
        ' IsNIF_FendaTo holds for NIFEscola; its visibility also decides whether BtGravar_Click
        ' requires txtNIFfaturacao.
        PnlNIF.Visible = SessionHelper.TipoUtilizadorInovar OrElse IsNIFAngola(NIFEscola) OrElse IsNIF_FendaTo(NIFEscola)

        ' Once a billing NIF is stored, only TipoUtilizadorInovar users may still edit it.
        If txtNIFfaturacao.Text <> "" AndAlso (Not SessionHelper.TipoUtilizadorInovar) Then
            txtNIFfaturacao.Enabled = False
        End If

        dirtyWarning.SetWarningsToEnableTo(True)

    End Sub

    Private Sub AlteraNomesControlos()
        Dim txtEntidade = ApplicationHelper.GetTxtEntidade(NIFEscola)

        lblNIF.Text = txtEntidade
    End Sub

    ''' <summary>
    ''' Offers EUR as the single currency; Grava also writes "EUR" regardless of the selection.
    ''' </summary>
    Sub PreencheComboMoeda()
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()
        dt.Rows.Add("EUR", "EUR")
        dt.AcceptChanges()
        CmbMoeda.DataSource = dt
        CmbMoeda.DisplayMember = "Descricao"
        CmbMoeda.ValueMember = "ID"

        CmbMoeda.SelectedValue = "EUR"

    End Sub

    ''' <summary>
    ''' Country rows come from the web service GetPaises as "code - name". If it returns nothing,
    ''' one of two fixed lists is used, chosen by the start of DadosAcesso.WsUrl; the two lists
    ''' differ only in the code used for Angola.
    ''' </summary>
    Sub PreencheComboCountry()

        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))

        dt.AcceptChanges()

        Dim ws = New WsFaturacaoDocumentosV3(DadosAcesso)

        Dim resultWs = ws.GetPaises()

        ' The default selection is "PT", or the three-letter "PRT" when UsaInovar_SAGE holds;
        ' BtGravar_Click uses the same rule to decide when to run ValidaNIF.
        Dim codigoPaisDefault = "PT"
        If FaturacaoService.UsaInovar_SAGE(NIFEscola) Then
            codigoPaisDefault = "PRT"
        End If

        If resultWs.Dados IsNot Nothing AndAlso resultWs.Dados.Count > 0 Then
            For Each key In resultWs.Dados.Keys
                Dim descricaoPais = resultWs.Dados(key)
                dt.Rows.Add(key, key + " - " + descricaoPais)
            Next

            dt.AcceptChanges()
            CmbCodigoPais.DataSource = dt
            CmbCodigoPais.DisplayMember = "Descricao"
            CmbCodigoPais.ValueMember = "ID"
            CmbCodigoPais.SelectedValue = codigoPaisDefault
        Else
            If DadosAcesso.WsUrl.StartsWith("https://billing.example/portugal") Then
                dt.Rows.Add("AO", "AO - Angola")
                dt.Rows.Add("BE", "BE - Bélgica")
                dt.Rows.Add("BR", "BR - Brazil")
                dt.Rows.Add("DE", "DE - Alemanha")
                dt.Rows.Add("ES", "ES - Espanha")
                dt.Rows.Add("FR", "FR - França")
                dt.Rows.Add("GB", "GB - Inglaterra")
                dt.Rows.Add("GR", "GR - Grécia")
                dt.Rows.Add("IT", "IT - Itália")
                dt.Rows.Add("LU", "LU - Luxemburgo")
                dt.Rows.Add("NL", "NL - Holanda")
                dt.Rows.Add("PT", "PT - Portugal")
                dt.Rows.Add("SE", "SE - Suécia")
                dt.Rows.Add("MZ", "MZ - Moçambique")
                dt.Rows.Add("ST", "ST - São Tomé e Príncipe")
            Else
                dt.Rows.Add("AN", "AN - Angola")
                dt.Rows.Add("BE", "BE - Bélgica")
                dt.Rows.Add("BR", "BR - Brazil")
                dt.Rows.Add("DE", "DE - Alemanha")
                dt.Rows.Add("ES", "ES - Espanha")
                dt.Rows.Add("FR", "FR - França")
                dt.Rows.Add("GB", "GB - Inglaterra")
                dt.Rows.Add("GR", "GR - Grécia")
                dt.Rows.Add("IT", "IT - Itália")
                dt.Rows.Add("LU", "LU - Luxemburgo")
                dt.Rows.Add("NL", "NL - Holanda")
                dt.Rows.Add("PT", "PT - Portugal")
                dt.Rows.Add("SE", "SE - Suécia")
                dt.Rows.Add("MZ", "MZ - Moçambique")
                dt.Rows.Add("ST", "ST - São Tomé e Príncipe")
            End If
            dt.AcceptChanges()
            CmbCodigoPais.DataSource = dt
            CmbCodigoPais.DisplayMember = "Descricao"
            CmbCodigoPais.ValueMember = "ID"
            CmbCodigoPais.SelectedValue = codigoPaisDefault
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure: duplicate NIF for the same student, name,
    ''' NIF or entity code, billing NIF when its panel is visible, country, NIF check digits, postal
    ''' code. Only when all pass is Grava called.
    ''' </summary>
    Private Sub BtGravar_Click(sender As Object, e As System.EventArgs) Handles BtGravar.Click

        ' When true, TxtNIFCodigo holds an entity code instead of a taxpayer number, which changes
        ' the messages and skips ValidaNIF.
        Dim isNumEntidade As Boolean = IsNIF_NumProcessoCodigoCliente(NIFEscola)

        ' The duplicate check runs before the empty-field checks, so it is also called with an
        ' empty NIF; Resp.Id is passed so the record being edited can be told apart from other
        ' records.
        If ApiResponsaveis.ExisteResponsavelAluno(Resp.Id, TxtNIFCodigo.Text, Resp.IdAluno) Then
            If isNumEntidade Then
                MyMsg.W("Já existe um Responsável para este Aluno com a Entidade " + TxtNIFCodigo.Text)
            Else
                MyMsg.W("Já existe um Responsável para este Aluno com o NIF " + TxtNIFCodigo.Text)
            End If
        Else
            If String.IsNullOrWhiteSpace(TxtNome.Text) Then
                MyMsg.W("Indique um nome para o Responsável")
            Else
                If String.IsNullOrWhiteSpace(TxtNIFCodigo.Text) Then
                    If isNumEntidade Then
                        MyMsg.W("Indique o codigo da entidade")
                    Else
                        MyMsg.W("Indique o Nº de Contribuinte")
                    End If

                Else
                    If PnlNIF.Visible Then
                        If txtNIFfaturacao.Text = "" Then
                            MyMsg.W("Indique o Nº de Contribuinte")
                            Exit Sub
                        End If
                    End If

                    Dim codigoPaisDefault = "PT"
                    If FaturacaoService.UsaInovar_SAGE(NIFEscola) Then
                        codigoPaisDefault = "PRT"
                        If CmbCodigoPais.SelectedItem Is Nothing Then
                            MyMsg.W("Indique o País")
                            Exit Sub
                        End If
                    End If

                    ' ValidaNIF only runs when the selected country equals the default code. For
                    ' example, with the default "PT", selecting "ES" accepts any non-empty NIF.
                    If CStr(CmbCodigoPais.SelectedValue) = codigoPaisDefault AndAlso Not isNumEntidade Then
                        If Not ValidaNIF(TxtNIFCodigo.Text) Then
                            MyMsg.W("O Nº de Contribuinte é inválido")
                            Exit Sub
                        End If
                    End If

                    If MTxtCodPostal.Text <> "" AndAlso Not CodigoPostalValido(MTxtCodPostal.Text) Then
                        ' The format hint follows the mask: the four-character mask "9999" gives
                        ' "0000", and a longer mask gives "0000-000".
                        Dim psEstrutura = If(MTxtCodPostal.Mask.Length <= 4, "0000", "0000-000")
                        MyMsg.W("O Codigo Postal é inválido. Tem que respeitar o formato " + psEstrutura)
                        Exit Sub
                    End If

                    Grava()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies every editable control into Resp, then saves. On an exception the form stays open
    ''' with the user's input, and GravouDados is not raised.
    ''' </summary>
    Private Sub Grava()
        Dim oldEmail = Resp.Email
        Resp.NomeResponsavel = TxtNome.Text
        Resp.Nif = TxtNIFCodigo.Text
        Resp.Email = TxtEmail.Text
        Resp.FaturarEmNomeAluno = Not ChkCliente.Checked
        Resp.Telefone = TxtTelefone.Text
        Resp.CodPostal = MTxtCodPostal.Text
        Resp.Morada = TxtMorada.Text
        Resp.Localidade = TxtLocalidade.Text
        ' Currency is always stored as EUR, whatever CmbMoeda shows.
        Resp.Moeda = "EUR"
        Resp.Country = CStr(CmbCodigoPais.SelectedValue)
        Resp.Inativo = chkInativo.Checked
        Resp.NIFfaturacao = txtNIFfaturacao.Text
        Resp.CodEntidade = txtCodigo.Text


        Try
            'vou atualizar o objeto Resp com o Cliente criado, assim não preciso ir buscar o Cliente à base de Dados
            ApiResponsaveis.Save(Resp, Utils.DaNomeUtilizador())

        Catch ex As Exception
            MyMsg.W("Não foi possivel guardar o Cliente.")
            Exit Sub
        End Try

        ' GravouDados is raised only after a successful save, so listeners can reload their data.
        Me.Close()
        Me.Dispose()
        RaiseEvent GravouDados()

    End Sub

    ''' <summary>
    ''' Also re-enables txtNIFfaturacao, which PopulateForm may have locked.
    ''' </summary>
    Private Sub LimpaCampos()
        MTxtCodPostal.Text = ""
        TxtEmail.Text = ""
        TxtLocalidade.Text = ""
        TxtMorada.Text = ""
        TxtNIFCodigo.Text = ""
        TxtNome.Text = ""
        TxtTelefone.Text = ""
        ChkCliente.Checked = False
        txtNIFfaturacao.Text = ""
        txtNIFfaturacao.Enabled = True
    End Sub

    ''' <summary>
    ''' BtGravar is the control that reflects unsaved changes, and the change handlers are attached
    ''' to the controls of the whole form.
    ''' </summary>
    Private Sub JCorrigirDadosResponsaveis_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(BtGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty(Me)
    End Sub

    ''' <summary>
    ''' Fills the controls from a DadosCliente using the same length limits as PopulateForm. The
    ''' checkbox and billing NIF still come from Resp, not from DadosCliente.
    ''' </summary>
    Private Sub PreencheCampos(DadosCliente As DadosCliente)

        ' Null Telefone and Email become empty strings so the length checks below do not fail on
        ' them.
        If DadosCliente.Telefone Is Nothing Then DadosCliente.Telefone = ""
        If DadosCliente.Email Is Nothing Then DadosCliente.Email = ""

        If DadosCliente.Localidade.Length > 50 Then DadosCliente.Localidade = DadosCliente.Localidade.Substring(0, 50)
        If DadosCliente.Morada.Length > 50 Then DadosCliente.Morada = DadosCliente.Morada.Substring(0, 50)
        If DadosCliente.Nome.Length > 50 Then DadosCliente.Nome = DadosCliente.Nome.Substring(0, 50)
        If DadosCliente.Email.Length > 60 Then DadosCliente.Email = DadosCliente.Email.Substring(0, 60)
        If DadosCliente.Telefone.Length > 20 Then DadosCliente.Telefone = DadosCliente.Telefone.Substring(0, 20)

        TxtEmail.Text = DadosCliente.Email
        TxtNome.Text = DadosCliente.Nome
        TxtNIFCodigo.Text = DadosCliente.Nif
        ChkCliente.Checked = Not Resp.FaturarEmNomeAluno

        TxtLocalidade.Text = DadosCliente.Localidade
        TxtMorada.Text = DadosCliente.Morada
        TxtTelefone.Text = DadosCliente.Telefone

        MTxtCodPostal.Text = DadosCliente.CodPostal

        txtNIFfaturacao.Text = Resp.NIFfaturacao

        CmbMoeda.SelectedValue = DadosCliente.Moeda
        CmbCodigoPais.SelectedValue = DadosCliente.Country

        dirtyWarning.SetWarningsToEnableTo(True)

    End Sub

End Class
