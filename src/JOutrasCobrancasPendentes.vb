' Shows the pending bank remittances built from documents whose direct debits were fully rejected,
' and lets the user choose whether to charge them again together with the documents about to be
' invoiced. PopulateForm keeps only the "DD" documents, builds RemessaBanc from the rejected
' documents, stores it in ListaRemessas and draws one list-view row per remittance, each with a
' checkbox and a hidden detail panel. On save, the checkboxes set ReExportar. When it is set, bank
' accounts are checked, a combined remittance is built and its SEPA XML is validated, and the
' validator's handler either shows the errors or raises GravouDados. RemessaBanc, ListaOutrosDocs
' and ListaRemessas are shared across these steps, so PopulateForm must run before BtGravar is
' clicked.
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Web
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Services

Imports SisoDb.Querying


Public Class JOutrasCobrancasPendentes
    Inherits FormBase

    ''' <summary>
    ''' Carries the rejected documents, emptied when the user unchecks a row, and the remittance
    ''' whose ReExportar flag tells the caller whether to charge them again.
    ''' </summary>
    Public Event GravouDados(ByVal ListaOutrosDocs As List(Of Faturacao.ExternalServices.Domain.Documento), ByVal RemessaBanc As RemessaBancaria)
    ''' <summary>
    ''' Set up in the Load handler to watch LVRemessa and flag BtGravar.
    ''' </summary>
    Private dirtyWarning As New WarningOnDirty()
    Public Event ErroConcurrencial()
    Dim ListaResultados As New List(Of ResultadosFaturacao)
    Dim ApiAgenda As Faturacao.API.V1.AgendasDePagamentos
    Dim ApiRemessa As Faturacao.API.V2.RemessasBanco

    ''' <summary>
    ''' The working remittance: it is replaced by the combined remittance during validation and
    ''' restored from ListaRemessas(0) when validation fails.
    ''' </summary>
    Private RemessaBanc As New RemessaBancaria
    Private RemessaEscolhida As New RemessaBancaria
    Private ItemEscolhidoAtual As New ListViewItem
    ''' <summary>
    ''' Id of the last clicked remittance; 0 means none, and ProcuraItemIdRemessa then returns
    ''' Nothing.
    ''' </summary>
    Dim IdRemessaEscolhida As Integer
    Dim DataVencimento As Date
    Dim ListaRemessas As New List(Of RemessaBancaria)
    Dim ListaOutrosDocs As List(Of Documento)
    Dim LstDocs As List(Of Documento)
    Dim PodeExportar As Boolean = False

    Public Sub PopulateForm(ByVal LstDocs As List(Of Documento), ByVal DataVencimento As Date, _
                            ByVal PodeExportar As Boolean)

        ' Warnings stay off while the form is filled, so the initial load does not mark it dirty.
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        ApiAgenda = New API.V1.AgendasDePagamentos(ApplicationHelper.GetCnnStrIdent)
        ApiRemessa = New API.V2.RemessasBanco(ApplicationHelper.GetCnnStrIdent)

        Me.DataVencimento = DataVencimento
        '============ Excluir os 'OUTROS' por causa dos débitos diretos
        Me.LstDocs = LstDocs.FindAll(Function(x) x.ModoPag = "DD")

        '=========== Criar Remessa bancaria com outros documentos (ainda por pagar)
        GetDocsTotalmenteRejeitadosParaNovaCobranca()

        '' Para manté-la sempre dentro da lista de remessas bancarias

        RemessaBanc.ReExportar = PodeExportar
        ' This is the first entry of ListaRemessas, which MostraValidacaoSEPAOutrosDocumentos
        ' reads back at index 0 after a failed validation.
        ListaRemessas.Add(RemessaBanc)

        Me.PodeExportar = PodeExportar

        Dim ListaIdsDocumentos As List(Of String) = ApiRemessa.GetListaIdsDocumentos

        PreencheRemessasBancarias(ListaRemessas)

        dirtyWarning.SetWarningsToEnableTo(True)

    End Sub

    Public Sub PreencheRemessasBancarias(ByVal Lista As List(Of RemessaBancaria))

        LVRemessa.Items.Clear()

        For Each Linha As RemessaBancaria In Lista
            AddRow(Linha)
        Next


        ' Sums the field ListaRemessas rather than the Lista parameter; "F" formats fixed-point,
        ' so totals of 12.5 and 30 show as 42.50 with two default decimals.
        TxtTotalRemessas.Text = ListaRemessas.Sum(Function(x) CDbl(x.ValorTotal)).ToString("F")

        AjustaLV()

    End Sub

    Private Sub AddRow(ByVal Linha As RemessaBancaria)

        Dim Cor As System.Drawing.Color
        Dim Texto As String

        Cor = Drawing.Color.White

        Dim Item As New ListViewItem(New String() {})

        ' Detail panel listing the remittance lines; it starts hidden and LVRemessa_Click toggles
        ' it.
        Dim Panel As New GrupoLinhaRemessaPend
        Panel.Visible = False
        Panel.LarguraLVpai = Me.Width
        Panel.PopulateForm(Linha.LinhasRem)

        ' ====== Check Exportar
        Dim DGC As New CheckBox
        ToolTip1.SetToolTip(DGC, "Agregar com os documentos que vão ser faturados")

        DGC.BackColor = Cor
        DGC.Visible = True

        DGC.Checked = Linha.ReExportar

        ' Items.Add returns the panel row, which replaces the empty item created above; the first
        ' column is the remittance date.
        Item = LVRemessa.Items.Add(Panel, Linha.DataRemessa.ToString("dd-MM-yyyy"))
        Texto = ""

        ' Fixed "N/A" and "Rejeitado" columns surround the collection date.
        Item.SubItems.AddRange(New String() {"N/A ", Linha.DataCobranca.ToString("dd-MM-yyyy"), "Rejeitado"})

        Item.SubItems.Add(Linha.ValorTotal.ToString("0.00") + " " + ApplicationHelper.GetMoeda(SessionHelper.NIFEscola))
        Item.SubItems.Add(Texto)
        ' BtGravar_Click finds this checkbox through cReExportar.Index, so it must stay in that
        ' column position.
        Item.SubItems.Add(DGC)
        Item.BackColor = Cor
        Item.Font = New System.Drawing.Font(Me.Font, Drawing.FontStyle.Regular)
        Item.Update()

        ' Both the row and its checkbox keep the remittance, so handlers can reach it from either.
        Item.Tag = Linha
        DGC.Tag = Linha

        AddHandler DGC.Click, AddressOf ReExportaCobranca

    End Sub

    Private Sub AjustaLV()

        Dim LarguraTotalColunas As Integer = 0
        ' Each column's width plus 4 for its separator, e.g. three columns of 100 give 312.
        For Col As Integer = 0 To LVRemessa.Columns.Count - 1
            ' Adicionando 4 para cada coluna para inclui a barra de separação
            LarguraTotalColunas += LVRemessa.Columns(Col).Width + 4
        Next
        ' cEstado takes the leftover form width minus 24, e.g. 120 + (800 - 700) - 24 = 196, with
        ' a floor of 100.
        Dim NovoTamanho As Integer = cEstado.Width + (Me.Width - LarguraTotalColunas) - 24
        If NovoTamanho < 100 Then
            NovoTamanho = 100
        End If
        cEstado.Width = NovoTamanho

    End Sub

    ''' <summary>
    ''' Yields Nothing when the row is not a panel row or its panel is not of type T.
    ''' </summary>
    Function TryCastObjectPanelTo(Of T As {Class, Control})(ByVal item As ListViewItem) As T

        Dim lItemRemessa = TryCast(item, ListViewPanelItem)
        If lItemRemessa Is Nothing Then Return Nothing

        Return TryCast(lItemRemessa.Panel, T)

    End Function

    Private Sub LVRemessa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVRemessa.Click

        Dim Item As ListViewItem = LVRemessa.SelectedItem
        Dim Grupo As GrupoLinhaRemessaPend = TryCastObjectPanelTo(Of GrupoLinhaRemessaPend)(Item)

        If Grupo Is Nothing Then Exit Sub

        ' Toggles the detail panel and records the row and the remittance Id for
        ' ProcuraItemIdRemessa.
        Grupo.Visible = Not Grupo.Visible
        ItemEscolhidoAtual = Item
        Dim [Rem] = TryCast(Item.Tag, RemessaBancaria)

        If Not [Rem] Is Nothing Then
            IdRemessaEscolhida = [Rem].Id
        End If

    End Sub

    Private Function ProcuraItemIdRemessa() As ListViewItem

        Dim Item As ListViewItem = Nothing

        If IdRemessaEscolhida = 0 Then
            Return Item
        End If

        ' Linear scan; rows without a remittance tag are skipped and the first matching Id wins.
        For Each x As ListViewItem In LVRemessa.Items
            Dim IdItem As RemessaBancaria = TryCast(x.Tag, RemessaBancaria)

            If IdItem Is Nothing Then
                Continue For
            ElseIf IdItem.Id = IdRemessaEscolhida Then
                Item = x
                Exit For
            End If
        Next

        ' Left as Nothing when no row matches.
        ItemEscolhidoAtual = Item

        Return Item

    End Function

    Private Sub Expande(ByVal Item As ListViewItem)

        Dim Grupo As GrupoLinhaRemessaPend = TryCastObjectPanelTo(Of GrupoLinhaRemessaPend)(Item)
        If Grupo Is Nothing Then Exit Sub

        ' Only shows the panel and never hides it, unlike the click toggle.
        Grupo.Visible = True

    End Sub

    Private Sub ReExportaCobranca(ByVal sender As Object, ByVal e As EventArgs)

        ' Não deve funcionar daqui!!
        ' mandar do habitual

    End Sub

    Private Sub JOutrasCobrancasPendentes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        dirtyWarning.SetWarningControl(BtGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty(LVRemessa)

    End Sub

    ''' <summary>
    ''' RemessaBanc is only built when at least one rejected document exists; otherwise it stays
    ''' the empty remittance it starts as.
    ''' </summary>
    Private Sub GetDocsTotalmenteRejeitadosParaNovaCobranca()

        Dim Api As New Faturacao.API.V2.RemessasBanco(ApplicationHelper.GetCnnStrIdent)
        Dim ListaIdsDocs As List(Of String)
        Dim Fat As New FaturacaoService

        ListaOutrosDocs = Api.GetDocsTotalmenteRejeitadosParaNovaCobranca(DataVencimento)
        ' Distinct client NIFs serve only to detect an empty result, which leaves RemessaBanc
        ' unchanged.
        ListaIdsDocs = ListaOutrosDocs.Select(Function(x) x.Cliente.Nif).Distinct.ToList
        If ListaIdsDocs.Count = 0 Then Exit Sub

        ' The remittance is created for the current calendar year.
        RemessaBanc = Fat.CriaRemessaComBaseDocumentos(ListaOutrosDocs, Now.Year, ApplicationHelper.GetCnnStrIdent)

    End Sub

    Private Sub ValidaConjuntoDocumentosParaNovaCobranca()

        Dim Fat As New FaturacaoService

        ' Distinct is applied to each list separately, so a NIF found in both lists appears twice.
        Dim ListaNIFs As List(Of String) = ListaOutrosDocs.FindAll(Function(x) x.ModoPag = "DD").Select(Function(x) x.Cliente.Nif).Distinct.ToList
        ListaNIFs.AddRange(LstDocs.FindAll(Function(x) x.ModoPag = "DD").Select(Function(x) x.Cliente.Nif).Distinct.ToList)
        If ListaNIFs.Count = 0 Then Exit Sub

        ' A non-empty result lists the bank-account errors and stops the combined charge.
        Dim MsgErro As List(Of String) = Fat.ValidaContasBancarias(ListaNIFs, ApplicationHelper.GetCnnStrIdent)

        If MsgErro.Count > 0 Then

            Dim ListaAvisos As New List(Of String)
            ListaAvisos.Add("Existem erros na validação dos débitos diretos.")
            ListaAvisos.Add("Os pagamentos de débitos diretos não serão processados.")
            ListaAvisos.Add("De seguida mostra os erros encontrados." + vbCrLf)
            ListaAvisos.AddRange(MsgErro)
            Dim JAviso As New JAvisos
            JAviso.PopulateForm(ListaAvisos)
            JAviso.ShowDialog()
            ' Turning ReExportar off and redrawing makes the row's checkbox show unchecked.
            RemessaBanc.ReExportar = False

            PreencheRemessasBancarias(ListaRemessas)

            Exit Sub

        End If

        ' Aqui junta as duas listas para criar a remessa e validá-la
        Dim ListGeral As New List(Of Documento)
        ListGeral.AddRange(ListaOutrosDocs)
        ListGeral.AddRange(LstDocs)

        ' Podes exportar fica introduzido na remessa na cobrança e perde-se quando criamos a remessa
        PodeExportar = RemessaBanc.ReExportar

        RemessaBanc = Fat.CriaRemessaComBaseDocumentos(ListGeral, Now.Year, ApplicationHelper.GetCnnStrIdent)
        RemessaBanc.ReExportar = PodeExportar

        ' The preview XML is passed to SEPAValidator, which reports through MostraResultados to
        ' the handler below.
        Dim StrFichXML As String = Fat.GerarSepaXMLCobrancaPrevisao(RemessaBanc, ApplicationHelper.GetCnnStrIdent)
        Dim ValidaSEPA As New SEPAValidator
        AddHandler ValidaSEPA.MostraResultados, AddressOf MostraValidacaoSEPAOutrosDocumentos
        ValidaSEPA.ValidarSEPA_XML(StrFichXML)

    End Sub

    Private Sub MostraValidacaoSEPAOutrosDocumentos(ByVal sender As Object, ByVal e As EventArgs)

        ' The validator's error text arrives as sender; a non-string sender is ignored and an
        ' empty string means the XML passed.
        Dim Erros As String = TryCast(sender, String)

        If Erros Is Nothing Then Exit Sub

        If Erros <> "" Then
            ' Mostrar erros e sair

            Dim JAviso As New JAvisos
            Dim Avisos As New List(Of String)
            Avisos.Add("Existem erros na validação dos débitos diretos.")
            Avisos.Add("Os pagamentos de débitos diretos não serão processados.")
            Avisos.Add("De seguida mostra os erros encontrados." + vbCrLf)
            ' Each CR-separated error becomes its own notice line.
            Avisos.AddRange(Erros.Split(vbCr).ToList)
            JAviso.PopulateForm(Avisos)
            JAviso.ShowDialog()
            ' Drops the combined remittance and goes back to the one built in PopulateForm.
            RemessaBanc = ListaRemessas(0)
            RemessaBanc.ReExportar = False

            PreencheRemessasBancarias(ListaRemessas)

        Else

            ' On success the caller receives the combined remittance with the saved ReExportar
            ' flag.
            Me.Close()
            Me.Dispose()

            ' Se leva o flag outros deve significar que só há outros documentos
            RaiseEvent GravouDados(ListaOutrosDocs, RemessaBanc)

        End If

    End Sub

    Private Sub BtGravar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtGravar.Click

        ' Vê quais os documentos que têm marcada a reexportação

        ' Ver na lista de outros documentos se tem algum marcado a não!
        For Each Item As ListViewItem In LVRemessa.Items
            ' A row whose last cell is not a control cell ends the handler without saving.
            Dim CellValue As ListViewItem.ListViewSubControlItem = TryCast(Item.SubItems(cReExportar.Index), ListViewItem.ListViewSubControlItem)
            If CellValue Is Nothing Then Exit Sub
            If CellValue.Control Is Nothing Then Exit Sub

            Dim VSM = TryCast(CellValue.Control, CheckBox)
            ' One unchecked row clears the rejected documents and disables re-export; rows that
            ' are all checked leave ReExportar True.
            If Not VSM.Checked Then
                ListaOutrosDocs.Clear()
                RemessaBanc.ReExportar = False
                Exit For
            Else
                RemessaBanc.ReExportar = True
            End If
        Next


        ' Re-export goes through account and SEPA validation; otherwise the form closes at once
        ' with the cleared list.
        If RemessaBanc.ReExportar Then
            ValidaConjuntoDocumentosParaNovaCobranca()

        Else

            Me.Close()
            Me.Dispose()

            ' Se leva o flag outros deve significar que só há outros documentos
            RaiseEvent GravouDados(ListaOutrosDocs, RemessaBanc)

        End If

    End Sub

End Class
