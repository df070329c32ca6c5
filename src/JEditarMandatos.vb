' Shows, edits, saves and prints the direct-debit mandates stored for one client NIF. PopulateForm
' runs first: it builds the API objects, loads LstMandatos, fills both combos, selects the mandate
' GetNIFAtivo returns and copies it to the controls. The Mand field holds the mandate on screen,
' and an Id of 0 marks one that is not yet saved. Saving goes from BtGravar_Click through
' ContinuarGravacao, and optionally CriarNovoMand, to Guardar, which reloads the list and raises
' GravouDados. dirtyWarning is muted while the controls are filled by code.
Imports Gizmox.WebGUI.Common
Imports MilaLia.Core
Imports MilaLia.Core.Web
Imports MilaLia.Reporting
Imports Telerik.Reporting

''' <summary>
''' Apresenta dados dos Mandatos de Cliente
''' </summary>
Public Class JEditarMandatos
    Inherits FormBase

    Private DadosAcesso As AcessoServico
    Private dirtyWarning As New WarningOnDirty
    Private APIMandatos As API.V2.MandatosCliente
    ''' <summary>
    ''' Cache of the NIF's mandates, used to fill CmbMandatos and to find mandates by Id. It is
    ''' reloaded after every save.
    ''' </summary>
    Private LstMandatos As New List(Of Mandatos)
    Private NIF As String
    Private NomeCli As String
    Private IdResponsavel As Integer
    Private IdAluno As Integer
    ''' <summary>
    ''' The mandate currently on screen. Save and print read from it, and an Id of 0 means it has
    ''' not been stored yet.
    ''' </summary>
    Private Mand As New Mandatos

    ''' <summary>
    ''' Raised at the end of Guardar with the mandate as re-read from the reloaded list.
    ''' </summary>
    Public Event GravouDados(Mandato As Mandatos)

    Private APICredor As API.V2.DadosDoCredor
    Private DadosCredor As ExternalServices.Domain.DadosCredor

    Public Sub PopulateForm(IdResponsavel As Integer, IdAluno As Integer, NIF As String, NomeCli As String)

        ' Warnings stay off while the code fills the controls, so these assignments do not count
        ' as user edits. They are switched back on before the sub returns.
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)


        Dim CnnStr As String = ApplicationHelper.GetCnnStrIdent()
        APIMandatos = New API.V2.MandatosCliente(CnnStr)
        APICredor = New API.V2.DadosDoCredor(CnnStr)
        Dim APIAcesso = New API.V1.AcessoAoServico(CnnStr)
        DadosAcesso = APIAcesso.[Get](1)
        If DadosAcesso Is Nothing Then
            ' Falls back to an empty object so DadosAcesso is never Nothing after this point.
            DadosAcesso = New AcessoServico
        End If

        ' ---------------------------------------------------
        ' PREENCHE CONTROLOS
        ' inicializar controles
        ' ----------------------------------------------------
        Me.NIF = NIF
        Me.NomeCli = NomeCli
        Me.IdResponsavel = IdResponsavel
        Me.IdAluno = IdAluno
        ' Order matters here. The combo is built from LstMandatos, so the list must load first.
        ' PreencheEstados must also run before PreencheDados assigns CmbEstado.SelectedValue.
        CarregaDados()
        PreencheComboMandatos()
        PreencheEstados()

        Dim MandativoAtivo As Mandatos = APIMandatos.GetNIFAtivo(NIF)
        If MandativoAtivo IsNot Nothing Then
            Me.CmbMandatos.SelectedValue = MandativoAtivo.Id
        End If

        Dim Id As Integer = Me.CmbMandatos.SelectedValue
        Mand = LstMandatos.Find(Function(x) x.Id = Id)
        ' When no listed mandate has the selected Id, a blank unsaved RCUR mandate is shown
        ' instead.
        If Mand Is Nothing Then
            Mand = New Mandatos(0, "", "", Me.DpDataAssinatura.Value, IdAluno, Me.IdResponsavel, False, "", NIF, NomeCli, "RCUR")
        End If
        ' altera nome das labels conforme o pais onde está o Faturacao
        AlteraNomesControlos()


        PreencheDados(Mand)

        Me.btImprimir.Text = ""
        Me.btImprimir.Image = MyResources.GetIcon(MyResourcesIcons.printer)

        ' This may be Nothing. BtGravar_Click then asks for confirmation, and btImprimir_Click
        ' refuses to print.
        Me.DadosCredor = APICredor.[Get](1)

        dirtyWarning.SetWarningsToEnableTo(True)

        Return

    End Sub

    Private Sub AlteraNomesControlos()
        Me.lblNIF.Text = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
    End Sub

    Private Sub CarregaDados()
        LstMandatos = APIMandatos.GetNIF(NIF)
        Return
    End Sub

    Public Sub PreencheDados(Mand As Mandatos)

        TxtCliente.Text = Mand.NomeCliente
        TxtNIF.Text = Mand.NIF
        txtMandato.Text = Mand.GetMandatoStr
        TxtDescricao.Text = Mand.Descricao
        TxtIBAN.Text = Mand.IBAN
        TxtSwift.Text = Mand.BIC
        DpDataAssinatura.Value = Mand.DataAssinatura
        ChkAtiva.Checked = Mand.AutorizacaoAtiva
        Me.CmbEstado.SelectedValue = Mand.TipoCobranca

        ' Printing is only offered for mandates that already have a stored Id.
        btImprimir.Enabled = Mand.Id > 0
        Return

    End Sub

    ''' <summary>
    ''' The combo's ValueMember is the mandate Id, so SelectedValue can be matched against
    ''' LstMandatos.
    ''' </summary>
    Public Sub PreencheComboMandatos()

        Dim Tab As New DataTable
        Tab.Columns.Add("ID", GetType(Integer))
        Tab.Columns.Add("Descricao", GetType(String))
        Tab.AcceptChanges()

        For Each Linha In LstMandatos
            Tab.Rows.Add(Linha.Id, Linha.Descricao)
        Next

        Tab.AcceptChanges()

        Me.CmbMandatos.DataSource = Tab
        Me.CmbMandatos.DisplayMember = "Descricao"
        Me.CmbMandatos.ValueMember = "ID"

    End Sub

    Public Sub PreencheEstados()

        Dim Tab As New DataTable
        Tab.Columns.Add("ID", GetType(String))
        Tab.Columns.Add("Descricao", GetType(String))
        Tab.AcceptChanges()

        ' RCUR is the only collection type offered here, although printing also handles OOFF.
        Tab.Rows.Add("RCUR", "Cobranças Recorrentes")

        Tab.AcceptChanges()

        Me.CmbEstado.DataSource = Tab
        Me.CmbEstado.DisplayMember = "Descricao"
        Me.CmbEstado.ValueMember = "ID"

    End Sub

    Private Sub BtGravar_Click(sender As System.Object, e As System.EventArgs) Handles BtGravar.Click

        ' The checks run in order: description, then IBAN, then BIC. The first failure shows a
        ' warning and nothing is saved.
        If TxtDescricao.Text = "" Then
            MyMsg.W("Indique a descrição do mandato")
            Return
        End If

        ' valida o IBAN
        If Not Utils.IsValidIBAN(TxtIBAN.Text) Then
            MyMsg.W("IBAN Inválido")
            Return
        End If

        If Not Utils.IsValidSwift(TxtSwift.Text) Then
            MyMsg.W("B.I.C Inválido")
            Return
        End If

        ' Missing creditor data does not block saving. Answering no simply leaves the mandate
        ' unsaved.
        If Me.DadosCredor Is Nothing Then
            Dim Msg2 = New MyYesOrNoMessageBox
            ' Confirming calls ContinuarGravacao, which also runs the remittance-history check.
            AddHandler Msg2.BotaoSimClicked, AddressOf ContinuarGravacao
            Msg2._ConteudoMensagem = "Os dados relativos ao Credor são inválidos. Deve Preencher esta informação para que este mandato seja válido. Deseja proceder com a gravação?"
            Msg2.ShowDialog()
            Return
        End If

        ContinuarGravacao()

    End Sub

    ''' <summary>
    ''' Called when the user agrees to replace a mandate that already has collections. It builds an
    ''' active mandate with Id 0, signed today, so Guardar stores it as a new record.
    ''' </summary>
    Private Sub CriarNovoMand()

        ' Criar Novo Mandato
        DpDataAssinatura.Value = Date.Today
        Dim IBAN As String = Mand.IBAN
        Dim BIC As String = Mand.BIC
        Dim Desc As String = Mand.Descricao

        ' Guardar overwrites IBAN, BIC and description with the text box values, so the copied
        ' ones are only kept until then.
        Mand = New Mandatos(0, IBAN, BIC, Me.DpDataAssinatura.Value, IdAluno, Me.IdResponsavel, True, Desc, NIF, NomeCli, CmbEstado.SelectedValue)
        Guardar(True)

    End Sub

    Private Sub Guardar(ByVal ForcarAtivo As Boolean)

        ' A new mandate always starts with sending state FRST.
        If Mand.Id = 0 Then
            Mand.EstadoEnvio = "FRST"
        End If

        ' This must run before the text boxes are copied into Mand below, or the comparison would
        ' always be equal. For example, a saved mandate with state RCUR whose IBAN was edited goes
        ' back to FRST.
        If Mand.Id > 0 And Mand.EstadoEnvio <> "FRST" Then
            If Mand.BIC <> TxtSwift.Text Or Mand.IBAN <> TxtIBAN.Text Then
                Mand.EstadoEnvio = "FRST"
            End If
        End If

        Mand.NomeCliente = NomeCli
        Mand.NIF = NIF
        Mand.Descricao = TxtDescricao.Text
        Mand.IBAN = TxtIBAN.Text
        Mand.BIC = TxtSwift.Text
        Mand.TipoCobranca = CmbEstado.SelectedValue
        Mand.DataAssinatura = DpDataAssinatura.Value
        If ForcarAtivo Then
            Mand.AutorizacaoAtiva = True
        Else
            Mand.AutorizacaoAtiva = ChkAtiva.Checked
        End If

        ' The object returned by Save replaces Mand, so the later lookups use that returned Id.
        Mand = APIMandatos.Save(Mand)
        ' SetAtivo is called only when the box is ticked or activation is forced. Otherwise the
        ' mandate is just saved with AutorizacaoAtiva False.
        If ChkAtiva.Checked Or ForcarAtivo Then APIMandatos.SetAtivo(Mand.Id)

        ' Reloads the list and combo so new or renamed mandates appear. The saved mandate is then
        ' found again by Id and shown.
        CarregaDados()
        PreencheComboMandatos()
        Mand = LstMandatos.Find(Function(x) x.Id = Mand.Id)
        If Mand Is Nothing Then
            Mand = New Mandatos(0, "", "", DpDataAssinatura.Value, IdAluno, IdResponsavel, False, "", NIF, NomeCli, "RCUR")
        End If
        Me.CmbMandatos.SelectedValue = Mand.Id
        PreencheDados(Mand)
        MyMsg.W("Dados guardados")
        RaiseEvent GravouDados(Mand)
        Return

    End Sub

    Private Sub JEditarMandatos_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(Me.BtGravar)
        ' The whole form is watched, so any user edit on it enables the warning on BtGravar.
        dirtyWarning.SetControlsToHandlerWhenDirty(New Gizmox.WebGUI.Forms.Control() {Me})
        Return
    End Sub

    Private Sub btAdicionarMandato_Click(sender As System.Object, e As System.EventArgs) Handles btAdicionarMandato.Click
        DpDataAssinatura.Value = Date.Today
        ' Only prepares a blank mandate with Id 0 on screen. It keeps the current active flag and
        ' collection type, and nothing is stored until it is saved.
        Mand = New Mandatos(0, "", "", DpDataAssinatura.Value, Me.IdAluno, Me.IdResponsavel, ChkAtiva.Checked, "", NIF, NomeCli, CmbEstado.SelectedValue)
        PreencheDados(Mand)
        Return
    End Sub

    Private Sub CmbMandatos_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles CmbMandatos.SelectedValueChanged

        ' Changes made while the combo is not focused, such as the code's own SelectedValue
        ' assignments, are ignored so they do not replace Mand.
        If Me.CmbMandatos.Focused = False Then Return
        Dim Id As Integer = Me.CmbMandatos.SelectedValue
        Mand = LstMandatos.Find(Function(x) x.Id = Id)
        If Mand Is Nothing Then
            Mand = New Mandatos(0, "", "", Me.DpDataAssinatura.Value, Me.IdAluno, Me.IdResponsavel, False, "", NIF, NomeCli, Me.CmbEstado.SelectedValue)
        End If
        PreencheDados(Mand)

        Return

    End Sub

    Private Sub btImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btImprimir.Click


        If Me.DadosCredor Is Nothing Then
            MyMsg.W("É necessário preencher os dados do Credor. Pode ir ao menu Diversos em Dados Financeiros")
            Return
        End If


        ' The report data comes from Mand as last loaded or saved, not from unsaved edits in the
        ' text boxes. The address fields are left blank and both countries are fixed to Portugal.
        Dim DadosMandato As New RelatoriosFaturacao.AutorizacaoDD.Dados
        DadosMandato.CidadeCredor = ""
        DadosMandato.CidadeDevedor = ""
        DadosMandato.CodigoCredor = Me.DadosCredor.NumSEPA
        DadosMandato.CodigoPostalCredor = ""
        DadosMandato.CodigoPostalDevedor = ""
        DadosMandato.DataAssinatura = Mand.DataAssinatura.ToString("dd-MM-yyyy")
        DadosMandato.IBANDevedor = Mand.IBAN
        DadosMandato.Mandato = Mand.GetMandatoStr
        DadosMandato.NomeCredor = Me.DadosCredor.NomeCredor
        DadosMandato.NomeDevedor = Mand.NomeCliente
        DadosMandato.NomeRuaNumero_Credor = ""
        DadosMandato.NomeRuaNumero_Devedor = ""
        DadosMandato.PaisCredor = "Portugal"
        DadosMandato.PaisDevedor = "Portugal"
        DadosMandato.TipoPagamentoPontual = ""
        DadosMandato.TipoPagamentoRec = ""
        DadosMandato.SwiftDevedor = Mand.BIC
        ' The X marks which payment-type box the report ticks: RCUR for recurring, OOFF for
        ' one-off.
        If Mand.TipoCobranca = "RCUR" Then DadosMandato.TipoPagamentoRec = "X"
        If Mand.TipoCobranca = "OOFF" Then DadosMandato.TipoPagamentoPontual = "X"

        Dim Relat = New RelatoriosFaturacao.AutorizacaoDD(DadosMandato)
        ' The report is rendered to PDF bytes and sent as a download named after the mandate
        ' string.
        Dim Pdf() As Byte = Relat.ToPDF

        SendFile(Pdf, "Mandato N" & Mand.GetMandatoStr & ".pdf", MilaLia.Core.[Shared].DownloadContentType.PDF)

        Return

    End Sub

    Private Sub ContinuarGravacao()
        ' Only saved mandates are checked against the bank remittance history, looked up by
        ' mandate string. If a last collection exists, answering yes saves through CriarNovoMand
        ' instead of changing the existing record.
        If Me.Mand.Id > 0 Then
            Dim APIHistCobr As New API.V2.RemessasBanco(ApplicationHelper.GetCnnStrIdent)
            Dim UltimaCobr = APIHistCobr.GetInformacaoMandatoUltimaCobranca(Mand.GetMandatoStr)
            If UltimaCobr IsNot Nothing Then
                MyMsg.YN("Esta nº de mandato já tem referências em débito direto. Se continuar será criado um novo mandato. Deseja continuar?", AddressOf CriarNovoMand)
                Return
            End If
        End If
        ' New mandates, and saved ones with no collections found, are updated in place without
        ' forcing activation.
        Guardar(False)
    End Sub


End Class
