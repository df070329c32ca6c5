' Shows a client's billing data in a form, lets the user edit it and saves it to an external
' invoicing web service. PopulateForm runs first: it loads the service access settings into
' dadosAcesso, fetches the client by NIF, fills the country list and the controls, and pauses the
' dirty-tracking while it does so. The other service calls rely on dadosAcesso, so it must run
' before any of them. Clicking save checks the inputs in a fixed order. Grava then sends the
' record, stores the email locally, closes the form and raises GravouDados.
Imports Faturacao.API.V1
Imports Faturacao.DBASE.Models.Cliente
Imports Faturacao.DBASE.Services.Cliente
Imports Faturacao.ExternalServices.WebServiceFaturacao.Clientes
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.Web.Services
Imports MilaLia.Core.Web

Public Class JDadosCliente
    Inherits FormBase

    Private cnnIdent As String = ""
    ''' <summary>
    ''' Raised by Grava after the form closes: Msg carries the error text, Erros is True only when
    ''' saving threw an exception, and DadosCli is the record that was sent.
    ''' </summary>
    Public Event GravouDados(Msg As String, Erros As Boolean, DadosCli As DadosCliente)


    ''' <summary>
    ''' _dadosCli is the record being edited, set in PopulateForm and overwritten from the controls
    ''' in Grava; dadosAcesso holds the service access settings shared by every web service call in
    ''' the form.
    ''' </summary>
    Private _dadosCli As DadosCliente, dadosAcesso As AcessoServico
    Private dirtyWarning As New WarningOnDirty
    Private servClientes As New ClientesService
    Private _scli As New ClienteService

    ''' <summary>
    ''' Any record the service already holds for the given Nif replaces the one passed in, so the
    ''' form shows the service's data when it exists.
    ''' </summary>
    Public Sub PopulateForm(DadosCli As DadosCliente)
        ' Warnings stay off while the controls are filled from code, so populating the form does
        ' not mark it as changed; they are turned back on at the end.
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)
        cnnIdent = ApplicationHelper.GetCnnStrIdent
        Dim api As New AcessoAoServico(cnnIdent)
        dadosAcesso = api.Get(1)
        ' Falls back to an empty settings object so the web service constructors below are never
        ' handed Nothing.
        If dadosAcesso Is Nothing Then dadosAcesso = New AcessoServico
        Dim ws = New WsFaturacaoClientes(dadosAcesso)
        Dim err As String = ""
        Dim cliComNif = ws.GetClienteNif(DadosCli.Nif, err)
        If Not cliComNif Is Nothing Then
            DadosCli = cliComNif
        End If

        'faz cascata. Não meter em ingles que os clientes beneficiam
        Me.PreencheComboCountry()
        _dadosCli = DadosCli
        ' Trims values to the lengths the form accepts, 50 characters for Localidade, Morada and
        ' Nome and 20 for Telefone; a 63-character Morada keeps only its first 50.
        If DadosCli.Localidade.Length > 50 Then DadosCli.Localidade = DadosCli.Localidade.Substring(0, 50)
        If DadosCli.Morada.Length > 50 Then DadosCli.Morada = DadosCli.Morada.Substring(0, 50)
        If DadosCli.Nome.Length > 50 Then DadosCli.Nome = DadosCli.Nome.Substring(0, 50)
        If DadosCli.Telefone.Length > 20 Then DadosCli.Telefone = DadosCli.Telefone.Substring(0, 20)
        txtNome.Text = DadosCli.Nome
        txtNIF.Text = DadosCli.NIFFaturacao
        txtLocalidade.Text = DadosCli.Localidade
        txtMorada.Text = DadosCli.Morada
        txtTelefone.Text = DadosCli.Telefone
        mTxtCodPostal.Text = DadosCli.CodPostal
        txtCodCli.Text = DadosCli.CodEntidade       '28/08/2014, o VPR não pode ficar como cod Entidade

        '02/05/2016 Vem o código de cliente preenchido
        If DadosCli.CodEntidade <> "" Then
            txtCodCli.Enabled = False
            txtNIF.Enabled = False
        End If
        '14/04/2017
        '02/05/2016, passei a ter o email do cliente na tabela de Contribuintes, que pode ser prenchido pelo Fact. Ao Cliente
        '14/04/2017, a procura será efectuada na tabela de clientes...
        If Not String.IsNullOrWhiteSpace(DadosCli.Email) Then
            txtEmail.Text = DadosCli.Email
        Else
            Dim cliContacto As ClienteContacto = _scli.GetClienteContacto(DadosCli.CodEntidade)
            If cliContacto IsNot Nothing Then txtEmail.Text = cliContacto.Email
        End If
        ' Replaces the default country chosen by PreencheComboCountry with the client's own.
        cmbCodigoPais.SelectedValue = DadosCli.Country
        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub
    

    ''' <summary>
    ''' Builds an ID/Descricao table for the country combo, preferring the list returned by the
    ''' service; only when that list is Nothing or empty is a fixed list used. The default selection
    ''' is PT, or PRT when UsaInovar_SAGE holds for the session's school NIF.
    ''' </summary>
    Public Sub PreencheComboCountry()

        Dim Tbl As New DataTable
        Tbl.Columns.Add("ID", GetType(String))
        Tbl.Columns.Add("Descricao", GetType(String))
        Tbl.AcceptChanges()

        Dim ServWS As New WsFaturacaoDocumentosV3(dadosAcesso)
        Dim result As APIResponse(Of Dictionary(Of String, String))
        result = ServWS.GetPaises()

        Dim DefaultValue As String = "PT"
        If Global.Faturacao.Services.FaturacaoService.UsaInovar_SAGE(SessionHelper.NifEscola) Then DefaultValue = "PRT"

        If Not result.Dados Is Nothing AndAlso result.Dados.Count > 0 Then
            For Each codigo As String In result.Dados.Keys
                Dim desc As String = result.Dados(codigo)
                ' The value is the code and the text joins code and name, so a key PT with the
                ' value Portugal shows as "PT - Portugal".
                Tbl.Rows.Add(codigo, codigo & " - " & desc)
            Next
            Tbl.AcceptChanges()
            cmbCodigoPais.DataSource = Tbl
            cmbCodigoPais.DisplayMember = "Descricao"
            cmbCodigoPais.ValueMember = "ID"
            cmbCodigoPais.SelectedValue = DefaultValue
            Exit Sub
        End If

        ' The two fixed lists differ only in the code used for Angola, chosen by the start of the
        ' service URL.
        If dadosAcesso.WsUrl.StartsWith("https://faturacao.example/portugal") Then
            Tbl.Rows.Add("AO", "AO - Angola")
            Tbl.Rows.Add("BE", "BE - Bélgica")
            Tbl.Rows.Add("BR", "BR - Brazil")
            Tbl.Rows.Add("DE", "DE - Alemanha")
            Tbl.Rows.Add("ES", "ES - Espanha")
            Tbl.Rows.Add("FR", "FR - França")
            Tbl.Rows.Add("GB", "GB - Inglaterra")
            Tbl.Rows.Add("GR", "GR - Grécia")
            Tbl.Rows.Add("IT", "IT - Itália")
            Tbl.Rows.Add("LU", "LU - Luxemburgo")
            Tbl.Rows.Add("NL", "NL - Holanda")
            Tbl.Rows.Add("PT", "PT - Portugal")
            Tbl.Rows.Add("SE", "SE - Suécia")
            Tbl.Rows.Add("MZ", "MZ - Moçambique")
            Tbl.Rows.Add("ST", "ST - São Tomé e Príncipe")
        Else
            Tbl.Rows.Add("AN", "AN - Angola")
            Tbl.Rows.Add("BE", "BE - Bélgica")
            Tbl.Rows.Add("BR", "BR - Brazil")
            Tbl.Rows.Add("DE", "DE - Alemanha")
            Tbl.Rows.Add("ES", "ES - Espanha")
            Tbl.Rows.Add("FR", "FR - França")
            Tbl.Rows.Add("GB", "GB - Inglaterra")
            Tbl.Rows.Add("GR", "GR - Grécia")
            Tbl.Rows.Add("IT", "IT - Itália")
            Tbl.Rows.Add("LU", "LU - Luxemburgo")
            Tbl.Rows.Add("NL", "NL - Holanda")
            Tbl.Rows.Add("PT", "PT - Portugal")
            Tbl.Rows.Add("SE", "SE - Suécia")
            Tbl.Rows.Add("MZ", "MZ - Moçambique")
            Tbl.Rows.Add("ST", "ST - São Tomé e Príncipe")
        End If
        Tbl.AcceptChanges()
        cmbCodigoPais.DataSource = Tbl
        cmbCodigoPais.DisplayMember = "Descricao"
        cmbCodigoPais.ValueMember = "ID"
        cmbCodigoPais.SelectedValue = DefaultValue
    End Sub

    ''' <summary>
    ''' Checks run in order and each failure warns and stops. They are: client code, then duplicates
    ''' by code and by NIF for new clients, then name and country, then the SAGE-specific address,
    ''' then NIF and postal code. Grava is called only after all of them pass.
    ''' </summary>
    Private Sub btGravar_Click(sender As Object, e As EventArgs) Handles btGravar.Click
        If String.IsNullOrWhiteSpace(txtCodCli.Text) Then
            MyMsg.W("Indique o código de cliente")
            Exit Sub
        End If
        If txtCodCli.Enabled Then
            Dim ws = New WsFaturacaoClientes(dadosAcesso)
            Dim err As String = ""
            Dim Item As DadosCliente = ws.GetCliente(txtCodCli.Text, err)
            If Item IsNot Nothing Then
                MyMsg.W("Já existe um cliente com este código de cliente. Código cliente: " & Item.CodEntidade & ", NIF: " & Item.NIFFaturacao)
                Exit Sub
            Else
                err = ""
                Dim ExisteCliNif = ws.GetClienteNif(txtNIF.Text, err)
                If Not ExisteCliNif Is Nothing Then
                    MyMsg.W("Já existe um cliente com este NIF. Código cliente: " & ExisteCliNif.CodEntidade)
                    Exit Sub
                End If
            End If
        End If

        If String.IsNullOrWhiteSpace(txtNome.Text) Then
            MyMsg.W("Indique um nome para o cliente")
            Exit Sub
        End If

        If cmbCodigoPais.SelectedItem Is Nothing Then
            MyMsg.W("Indique o país")
            Exit Sub
        End If

        'Modificar a despeito do que é obrigatório dependendo do Pais
        Dim PaisObrigatorioNif As String = "PT"
        ' In SAGE mode the address becomes mandatory and the country whose NIF must be valid
        ' changes from PT to PRT.
        If Global.Faturacao.Services.FaturacaoService.UsaInovar_SAGE(SessionHelper.NifEscola) Then
            If txtMorada.Text = "" Then
                MyMsg.W("Indique a morada")
                Exit Sub
            End If

            PaisObrigatorioNif = "PRT"
            If cmbCodigoPais.SelectedItem Is Nothing Then
                MyMsg.W("Indique o País")
                Exit Sub
            End If
        End If

        ' The NIF is checked only for that one country: with PT required, an invalid NIF is
        ' rejected for PT but accepted for ES.
        If CStr(cmbCodigoPais.SelectedValue) = PaisObrigatorioNif AndAlso Not Utils.ValidaNIF(txtNIF.Text) Then
            MyMsg.W("NIF inválido")
            Exit Sub
        End If

        ' The postal code is optional, but a non-empty value must pass Utils.CodigoPostalValido.
        If mTxtCodPostal.Text <> "" Then
            If Not Utils.CodigoPostalValido(mTxtCodPostal.Text) Then
                MyMsg.W("O Codigo Postal é inválido. Tem que respeitar o formato 0000-000")
                Exit Sub
            End If
        End If
        Grava()
    End Sub

    ''' <summary>
    ''' Copies the controls into _dadosCli and sends it to GuardarCliente. A Nothing reply shows err
    ''' and keeps the form open without raising the event. A saved client also gets its email
    ''' recorded locally under its code and the current user name.
    ''' </summary>
    Private Sub Grava()
        _dadosCli.Nome = txtNome.Text
        ' Under this school setting Nif takes the client code text, while NIFFaturacao below
        ' always takes the NIF box.
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NifEscola) Then
            _dadosCli.Nif = txtCodCli.Text
        Else
            _dadosCli.Nif = txtNIF.Text
        End If
        _dadosCli.Telefone = txtTelefone.Text
        _dadosCli.CodPostal = mTxtCodPostal.Text
        _dadosCli.Morada = txtMorada.Text
        _dadosCli.Localidade = txtLocalidade.Text
        _dadosCli.Country = CStr(cmbCodigoPais.SelectedValue)
        _dadosCli.CodEntidade = txtCodCli.Text
        _dadosCli.NIFFaturacao = txtNIF.Text
        _dadosCli.Moeda = "EUR"
        _dadosCli.CodCliAtribuir = txtCodCli.Text
        'GuardarCliente
        Dim ws = New WsFaturacaoClientes(dadosAcesso)
        Dim err As String = ""
        Dim Erro As Boolean = False
        Dim ncliente As DadosCliente
        Try
            ncliente = ws.GuardarCliente(_dadosCli, err)
            If ncliente Is Nothing Then
                MyMsg.W(err)
                Exit Sub
            Else
                '02/05/2016 Tabela de Clientes contacto com o Email para users Fact.
                _scli.SaveClienteContacto(_dadosCli.CodEntidade, txtEmail.Text, Utils.DaNomeUtilizador)
            End If
        Catch ex As Exception
            Erro = True
            err = "Não foi possivel guardar o Cliente. Verifique se as definições estão correctas em Diversos->Faturação->Serviços Externos"
        End Try
        ' Both the success and exception paths reach here, so the form closes and the event is
        ' raised in either case.
        Me.Close()
        Me.Dispose()
        RaiseEvent GravouDados(err, Erro, _dadosCli)
    End Sub

    Private Sub JDadosCliente_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' btGravar shows the unsaved-changes warning, and the whole form is the set of controls
        ' watched for changes.
        dirtyWarning.SetWarningControl(btGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty(New Gizmox.WebGUI.Forms.Control() {Me})
    End Sub

    Private Sub TxtNIF_EnterKeyDown(objSender As Object, objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtNIF.EnterKeyDown

    End Sub

    ''' <summary>
    ''' Saves straight away, without the checks btGravar_Click performs.
    ''' </summary>
    Private Sub CriarNovoCliente()
        Grava()
    End Sub
End Class
