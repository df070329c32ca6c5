Option Explicit On
Imports Faturacao.Services
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices
Imports MilaLia.Core.Extensions
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Web

Partial Public Class JDadosFaturar
  Inherits MilaLia.Core.Web.FormBase

  Private _modoPagContaCaixaGalnozo As List(Of String)

#Region "Validação débitos diretos SEPA"

  ''' <summary>
  ''' Runs only when direct-debit collection is ticked. If any bank account fails, every DD document
  ''' is dropped, not only the faulty ones. Otherwise the preview SEPA file is built and its result
  ''' arrives later through MostraValidacaoSEPA.
  ''' </summary>
  Private Sub ProcessaValidaSEPAXmlTesteInicial()

    If Not chkGerarCobrancaDD.Checked Then Exit Sub
    Dim lstDocs As List(Of Documento) = GetDocsDebitoDireto()

    If lstDocs.Count = 0 Then Exit Sub

    Dim cnnstr As String = ApplicationHelper.GetCnnStrIdent()

    Dim FServ As FaturacaoService = New FaturacaoService()
    Dim ListaNIF = lstDocs.Select(Function(x) x.Cliente.Nif).Distinct().ToList()
    If ListaNIF.Count = 0 Then Exit Sub

    Dim erros = FServ.ValidaContasBancarias(ListaNIF, cnnstr)
    If erros.Count > 0 Then
      Dim msgerro As List(Of String) = New List(Of String)
      msgerro.Add("Existem erros na validação dos débitos diretos.")
      msgerro.Add("Os pagamentos de débitos diretos serão retirados da lista de pagamentos.")
      msgerro.Add(("De seguida mostra os erros encontrados." & vbCrLf))
      msgerro.AddRange(erros)

      Dim MsgSelecaoDocs As New JListarMensagensTexto
      MsgSelecaoDocs.PopulateForm(msgerro)
      MsgSelecaoDocs.ShowDialog()
      ' Remove processamento de DD
      ListaDocs.RemoveAll(Function(x) x.ModoPag = "DD")
      Preenche()
      Exit Sub
    Else
      ' Only documents with a non-empty IDdoc go into the remittance, and the current year is
      ' passed for it.
      Dim rmsBcr = FServ.CriaRemessaComBaseDocumentos(lstDocs.FindAll(Function(x) String.IsNullOrEmpty(x.IDdoc) = False), Date.Now.Year, cnnstr, DadosAcesso)

      Dim XmlSdd = FServ.GerarSepaXMLCobrancaPrevisao(rmsBcr, cnnstr, SessionHelper.NIFEscola)
      Dim ValidaServSEPA As SEPAValidator = New SEPAValidator()
      AddHandler ValidaServSEPA.MostraResultados, AddressOf MostraValidacaoSEPA
      ValidaServSEPA.ValidarSEPA_XML(XmlSdd)

    End If

  End Sub

  ''' <summary>
  ''' Returns True when direct debit is off or no date errors are found. On errors it drops only DD
  ''' documents whose IDdoc is in lstDocsMudarData, refills the screen and returns False.
  ''' </summary>
  Private Function ValidaDataCobranca() As Boolean

    If Not chkGerarCobrancaDD.Checked Then Return True
    Dim cnnstr As String = ApplicationHelper.GetCnnStrIdent()

    Dim FServ As FaturacaoService = New FaturacaoService()


    Dim rmsavis = FServ.CriaRemessaComBaseDocumentos(GetDocsDebitoDireto(), Date.Now.Year, cnnstr, DadosAcesso)
    Dim lstDocsMudarData As List(Of String) = New List(Of String)
    Dim erros = FServ.ValidaDataCobranca(rmsavis, cnnstr, lstDocsMudarData)

    If erros.Count > 0 Then
      Dim msgerro As List(Of String) = New List(Of String)
      msgerro.Add("Existem erros na validação dos débitos diretos.")
      msgerro.Add("Os pagamentos de débitos diretos inválidos serão retirados da lista de pagamentos.")
      msgerro.Add(("De seguida mostra os erros encontrados." & vbCrLf))
      msgerro.AddRange(erros)

      Dim MsgSelecaoDocs As New JListarMensagensTexto
      MsgSelecaoDocs.PopulateForm(msgerro)
      MsgSelecaoDocs.ShowDialog()
      Dim docsNaoValidos = From doc In ListaDocs Where doc.ModoPag = "DD" And lstDocsMudarData.Contains(doc.IDdoc)
      ' Remove processamento de DD
      ListaDocs.RemoveAll(Function(x) docsNaoValidos.Any(Function(y) y.IDdoc = x.IDdoc))
      Preenche()
      Return False

    End If
    Return True
  End Function

  ''' <summary>
  ''' The validator passes its message as the sender, not in e. A non-string or empty sender means
  ''' no errors, and the list is left alone.
  ''' </summary>
  Private Sub MostraValidacaoSEPA(ByVal sender As Object, ByVal e As System.EventArgs)
    Dim msgerror As String = TryCast(sender, String)
    If msgerror IsNot Nothing Then
      If msgerror <> "" Then

        Dim MsgSelecaoDocs As New JListarMensagensTexto
        Dim msgerro As List(Of String) = New List(Of String)
        msgerro.Add("Existem erros na validação dos débitos diretos.")
        msgerro.Add("Os pagamentos de débitos diretos serão retirados da lista de pagamentos.")
        msgerro.Add(("De seguida mostra os erros encontrados." & vbCrLf))
        ' Splitting on CR alone leaves the LF of each CRLF at the start of the following line.
        msgerro.AddRange(msgerror.Split(CType(vbCr, Char)).ToList())

        MsgSelecaoDocs.PopulateForm(msgerro)
        MsgSelecaoDocs.ShowDialog()
        ListaDocs.RemoveAll(Function(x) x.ModoPag = "DD")
        Preenche()
      End If
    End If
  End Sub

#End Region

  ''' <summary>
  ''' Exits when there are no guardians, so year and class are not filled either. Credit notes never
  ''' get these fields.
  ''' </summary>
  Private Sub AtribuirCDUs()

    If Me.DcResponsaveis.Count = 0 Then Exit Sub

    Dim tiposDocNC = DadosAcesso.GetTiposDocsNotaCredito()

    For Each doc In ListaDocs
      If tiposDocNC.Contains(doc.TipoDocumento) Then
        ' Não atribui CDU a notas de credito
      Else
        With doc
          If DcResponsaveis.ContainsKey(.RefIdResponsavel) Then .CDU_ENTFINANCEIRA = "Recebeu de: " & DcResponsaveis(.RefIdResponsavel).NomeResponsavel
          If DcAgendaAluno.ContainsKey(.RefIdAgenda) Then
            Dim dadosAluno = DcAgendaAluno(.RefIdAgenda)
            .CDU_ANO = dadosAluno.AnoEscolarDescricao
            .CDU_TURMA = dadosAluno.Turma
          End If
        End With

      End If

    Next
  End Sub

  ''' <summary>
  ''' The tooltip is refreshed on every change. The warning shows only if some invoice-type document
  ''' is not marked EmitirNC.
  ''' </summary>
  Private Sub DpDataVencimento_ValueChanged(sender As Object, e As EventArgs) Handles DpDataVencimento.ValueChanged
    Dim Msg = CalculaPeriodoValidoEnvio()
    Dim tipoDocAPagar = DadosAcesso.GetTiposDocsFaturas()
    Dim docProcessar = ListaDocs.Find(Function(x) x.EmitirNC = False And tipoDocAPagar.Contains(x.TipoDocumento))
    If docProcessar IsNot Nothing Then

      MyMsg.W(Msg)
    End If
  End Sub

  ''' <summary>
  ''' The window runs from 14 to 10 days before the collection date. A collection on day 20 gives
  ''' day 6 to day 10. Dates are written in the current culture's format.
  ''' </summary>
  Private Function CalculaPeriodoValidoEnvio() As String
    Dim min = DpDataVencimento.Value.Date.AddDays(-14)
    Dim max = DpDataVencimento.Value.Date.AddDays(-10)
    Dim Msg = "Com base na Data de Cobrança deve submeter o ficheiro SEPA entre " & min & " e " & max
    ToolTip1.SetToolTip(DpDataVencimento, Msg)
    ToolTip1.SetToolTip(Label2, Msg)
    Return Msg
  End Function

  Private Sub chkSelNC_CheckedChanged(sender As Object, e As EventArgs) Handles chkSelNC.CheckedChanged
    ' Only a user click applies the choice to all rows, so setting the box from code leaves the
    ' grid selection as it is.
    If Not chkSelNC.Focused Then Exit Sub
    DGNotasCredito.Visible = False
    For Each grow As DataGridViewRow In DGNotasCredito.Rows
      grow.Cells(dgChkEmitirNC.Index).Value = chkSelNC.Checked
    Next
    DGNotasCredito.Visible = True
    CalculaTotaisNC()
  End Sub

  Private Sub CalculaTotaisNC()
    Dim lstNCErrosSerie = GetNCProcessar()
    Dim TotalNC = lstNCErrosSerie.Sum(Function(x) x.TotalDocumento)
    ' The total is formatted with two decimals and followed by the school's currency.
    txtTotalNC.Text = TotalNC.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)

  End Sub

  Private Sub DGNotasCredito_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGNotasCredito.CellContentClick
    ' The header row reports index -1.
    If e.RowIndex < 0 Then Exit Sub ' Clique sobre o cabeçalho
    If (e.ColumnIndex = dgChkEmitirNC.Index) Then CalculaTotaisNC()
  End Sub

  Private Sub cmbModoPag_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbModoPag.SelectedValueChanged
    ' Reacts only to user changes on a visible combo.
    If Not cmbModoPag.Focused Then Exit Sub
    If Not cmbModoPag.Visible Then Exit Sub
    MudaVisibilidadeConta()

  End Sub

  ''' <summary>
  ''' Steps run in order. Without cash-account access the panel is hidden. With no config for the
  ''' document type nothing changes. Next the bank account is preselected from MovsBanc or cleared.
  ''' For Angola, modes outside _modoPagContaCaixaGalnozo hide and clear the account. Finally only
  ''' advance-payment types show the panel.
  ''' </summary>
  Private Sub MudaVisibilidadeConta()

    Dim UsaInovarSIGE = FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola)
    Dim modoPag = CStr(cmbModoPag.SelectedValue)
    Dim TemAcessoContasCaixa = ApplicationHelper.TemAcessoContasCaixa(SessionHelper.NIFEscola)
    Dim NifAngola = ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola)

    If TemAcessoContasCaixa = False Then
      pnlConta.Visible = False
      Exit Sub
    End If
    Dim codTipoDoc = CStr(CmbTipoDoc.SelectedValue)
    Dim confTipoDoc = DadosAcesso.TipoDocs.Find(Function(x) x.CodTipoDoc = codTipoDoc)
    If confTipoDoc Is Nothing Then Exit Sub

    If (_confGeral.MovsBanc IsNot Nothing) AndAlso (_confGeral.MovsBanc.Count > 0) Then
      Dim lstTiposDoc = _confGeral.MovsBanc.Find(Function(x) x.CodTipoDoc = codTipoDoc)
      If lstTiposDoc IsNot Nothing Then
        CmbConta.SelectedValue = lstTiposDoc.ContaBanc
      Else
        CmbConta.SelectedItem = Nothing
      End If
    End If

    If NifAngola Then
      If Not _modoPagContaCaixaGalnozo.Contains(modoPag) Then
        pnlConta.Visible = False
        CmbConta.SelectedItem = Nothing
        Exit Sub
      End If
    End If

    If TemAcessoContasCaixa Then
      If confTipoDoc.TipoIdent.IsIn({TipoDoc.PagtoAdiantado, TipoDoc.FactAdiantamanto}) Then
        If UsaInovarSIGE Then
          ' With Inovar SIGE the panel is shown only if MovsBanc preselected an account.
          pnlConta.Visible = CmbConta.SelectedItem IsNot Nothing
        Else
          pnlConta.Visible = True
        End If
      Else
        pnlConta.Visible = False
        CmbConta.SelectedItem = Nothing
      End If
    Else
      pnlConta.Visible = False
      CmbConta.SelectedItem = Nothing
    End If
  End Sub

  ''' <summary>
  ''' The general filled-account check runs first. Angola then also needs an account for MB and RPT,
  ''' but only while the payment mode combo is visible.
  ''' </summary>
  Private Function VerificaModoPagContaBancaria() As Boolean

    Dim NifAngola = ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola)
    If Not ApplicationHelper.ValidaContaBancariaPreenchida(SessionHelper.NIFEscola, CStr(cmbModoPag.SelectedValue), pnlConta.Visible, CmbConta.SelectedItem IsNot Nothing) Then Return False
    If Not NifAngola Then Return True
    If cmbModoPag.Visible = False Then Return True
    Dim modoPag = CStr(cmbModoPag.SelectedValue)
    If modoPag.IsIn({"MB", "RPT"}) Then
      If CmbConta.SelectedItem Is Nothing Then
        MyMsg.W("Indique a conta bancária")
        Return False
      End If
    End If

    Return True
  End Function

  Private Sub btConfigurarSeries_Click(sender As Object, e As EventArgs) Handles btConfigurarSeries.Click

    Dim Jconf = New JConfigurarTipoDocs

    AddHandler Jconf.ConfigurouSeries, AddressOf ConfigurouSeries

    Jconf.PopulateForm()
    Jconf.ShowDialog()

  End Sub

  Private Sub lbErrosSeries_Click(sender As Object, e As EventArgs) Handles lbErrosSeries.Click

  End Sub

  Private Sub ConfigurouSeries()
    ' Clears the cached series before the combo is refilled and the results are shown again.
    _LstSeries = Nothing
    PreencheComboSerie()
    MostraResultados()
  End Sub

  Private Sub cmbSerie_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbSerie.SelectedValueChanged
    ' The Focused guard ignores changes made from code. The chosen series goes to every document
    ' whatever its type, so any non-empty list triggers a refill.
    If Not cmbSerie.Focused Then Exit Sub
    If cmbSerie.SelectedItem Is Nothing Then Exit Sub

    Dim Serie = CStr(cmbSerie.SelectedValue)
    Dim TipoDoc = CStr(CmbTipoDoc.SelectedValue)
    Dim DocsAlterados = False
    For Each g In ListaDocs
      g.Serie = Serie
      DocsAlterados = True
    Next

    If DocsAlterados Then
      'Se alterar a serie de algum doc, volto a preencher pois tenho de remover os docs 
      'que estão com TODOS os documentos deste cliente com erro de serie
      Preenche()
    Else
      pnlSeriesInvalidas.Visible = Not SeriesValidas()
    End If

    ' Both CAE choices are cleared first because SugereCAE only sets a value when the series has a
    ' suggestion, so an old code cannot linger.
    cmbCAE.SelectedItem = Nothing
    cmbCAENC.SelectedItem = Nothing

    SugereCAE(Serie, TipoDoc)
    BuscaDataUltimoDoc(TipoDoc)
  End Sub

  Private Sub SugereCAE(serie As String, codTipoDoc As String)
    ' An empty series falls back to the first document's series.
    If String.IsNullOrEmpty(serie) AndAlso ListaDocs IsNot Nothing AndAlso ListaDocs.Count > 0 Then
      serie = ListaDocs.First.Serie
    End If

    ' Invoice and advance-invoice types fill cmbCAE, credit-note types fill cmbCAENC, and other
    ' types get no suggestion. _LstSeries must be loaded before this runs.
    Dim tiposDocFact = DadosAcesso.GetTiposDocs(New List(Of TipoDoc) From {TipoDoc.Factura, TipoDoc.FactAdiantamanto})

    If tiposDocFact.Contains(codTipoDoc) Then
      Dim tpDoc = _LstSeries.Find(Function(x) x.Serie = serie And x.TipoDoc = codTipoDoc)
      If tpDoc IsNot Nothing AndAlso String.IsNullOrEmpty(tpDoc.CAEsugerido) = False Then
        cmbCAE.SelectedValue = tpDoc.CAEsugerido
      End If
    Else
      Dim tiposDocfactura = DadosAcesso.GetTiposDocsNotaCredito
      If tiposDocfactura.Contains(codTipoDoc) Then
        Dim tpNC = _LstSeries.Find(Function(x) x.Serie = serie And x.TipoDoc = codTipoDoc)
        If tpNC IsNot Nothing AndAlso String.IsNullOrEmpty(tpNC.CAEsugerido) = False Then
          cmbCAENC.SelectedValue = tpNC.CAEsugerido
        End If
      End If
    End If
  End Sub

  Private Sub chkDefinirHora_CheckedChanged(sender As Object, e As EventArgs) Handles chkDefinirHora.CheckedChanged
    If Not chkDefinirHora.Focused Then Exit Sub
    mskHora.Visible = chkDefinirHora.Checked
    ' The time is prefilled with the current hour and minute when the field appears.
    If mskHora.Visible Then mskHora.Text = Date.Now.ToString("HH:mm")
  End Sub

  Private Sub mskHora_Click(sender As Object, e As EventArgs) Handles mskHora.Click
  End Sub
End Class
