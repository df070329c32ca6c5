Imports Gizmox.WebGUI.Forms
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.API.V1
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.ExternalServices.WebServiceFaturacao.Clientes
Imports Faturacao.Services
Imports InovarMais.Core.Extensions.Collections

Partial Public Class JDadosFaturar
    Inherits InovarMais.Core.Web.FormBase

    Private Sub PreencheComboSerie()
        Dim FacSrv As New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)

        ' Series are loaded once per form and reused on each type change.
        If _LstSeries Is Nothing Then
            _LstSeries = FacSrv.GetListaSeries
        End If

        Dim TipoDoc As String = CmbTipoDoc.SelectedValue
        ' Only the series of the selected document type are offered.
        Dim Series As List(Of SeriesDocs) = _LstSeries.FindAll(Function(x) x.TipoDoc = TipoDoc)

        Dim BSerie As New DataTable
        BSerie.Columns.Add("ID", GetType(String))
        BSerie.Columns.Add("Descricao", GetType(String))
        BSerie.AcceptChanges()

        For Each itm As SeriesDocs In Series
            BSerie.Rows.Add(itm.Serie, itm.Serie & " - " & itm.DescricaoSerie)
        Next
        BSerie.AcceptChanges()

        cmbSerie.DataSource = BSerie
        cmbSerie.DisplayMember = "Descricao"
        cmbSerie.ValueMember = "ID"

        Dim fs As New FaturacaoService

        DadosAcesso = FacSrv.Get(1)

        ' Selections are cleared so the user must choose again after the type changes.
        cmbSerie.SelectedItem = Nothing
        cmbCAE.SelectedItem = Nothing
        cmbCAENC.SelectedItem = Nothing

        pnlSeriesInvalidas.Visible = Not SeriesValidas()


    End Sub

    'filtra as notas de crédito a partir da lista de docs
    Private Sub PreencheNC()
        Me.DGNotasCredito.Rows.Clear()

        Dim HashNC As HashSet(Of String) = DadosAcesso.GetTiposDocsNotaCredito
        Dim LNC As List(Of Documento) = ListaDocs.FindAll(Function(x) HashNC.Contains(x.TipoDocumento))

        For Each item As Documento In LNC
            ' The total is the sum of the line values, for example 10.5 and 2 shown as "12.50"
            ' followed by the currency.
            Dim COlSalgo As Double = item.LinhasDoc.Sum(Function(x) x.Valor)
            Dim Serie As String = item.Serie

            ' New rows start ticked or unticked according to chkSelNC.
            Dim index As Integer = Me.DGNotasCredito.Rows.Add(item.Cliente.Nome, item.Cliente.Nif, Serie, item.DescricaoDoc, COlSalgo.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola), chkSelNC.Checked)
            Me.DGNotasCredito.Rows(index).Tag = item
            Me.DGNotasCredito.Rows(index).Cells(dgtEntidade.Index).ToolTipText = item.Cliente.Nome
        Next


        CalculaTotaisNC()
    End Sub

    'percorrer o datagrid assim optimizamos porque só escolhe os documentos de NC que figuram no grid
    Private Function GetNCProcessar() As List(Of Documento)
        Dim Lista As New List(Of Documento)

        Dim HashNC As HashSet(Of String) = DadosAcesso.GetTiposDocsNotaCredito

        For Each row As DataGridViewRow In Me.DGNotasCredito.Rows()
            Dim item As Documento = TryCast(row.Tag, Documento)
            If Not HashNC.Contains(item.TipoDocumento) Then Continue For
            ' EmitirNC is written on every credit note row, so rows that are unticked are cleared
            ' as well as ticked ones set.
            If CBool(row.Cells(dgChkEmitirNC.Index).Value) Then
                item.EmitirNC = True
                Lista.Add(item)
            Else
                item.EmitirNC = False
            End If
        Next


        Return Lista
    End Function

    Private Sub Faturar()
        Me.GravaCliente()

        Dim HashNC As HashSet(Of String) = DadosAcesso.GetTiposDocsNotaCredito

        Dim DataVenc As Date = DpDataVencimento.Value
        Dim TipoDoc As String = CStr(Me.CmbTipoDoc.SelectedValue)
        Dim DataDoc As Date = DpDataDoc.Value

        ' Repeated here because Faturar runs from the confirmation callback, after the dates may
        ' have changed.
        If DataDoc > DataVenc Then
            MyMsg.W("A data de vencimento deve ser superior ou igual à data do documento")
            Exit Sub
        End If

        Dim DataNotaCredito As Date = DpDataNotaCredito.Value

        ' Non-credit-note documents are dropped here, so only credit notes reach the
        ' ConfirmarFaturarDocs handler. GravaCliente must run before this line because it reads
        ' the documents this line removes.
        ListaDocs.RemoveAll(Function(x) Not HashNC.Contains(x.TipoDocumento))

        Me.Close()
        Me.Dispose()

        RaiseEvent ConfirmarFaturarDocs(ListaDocs, Me.chkGerarCobrancaDD.Checked)
    End Sub

    Private Sub GravaCliente()
        Dim HashNC As HashSet(Of String) = DadosAcesso.GetTiposDocsNotaCredito

        ' Only clients of non-credit-note documents are saved. A client with several documents
        ' appears several times.
        Dim ListaClientes1 As List(Of DadosCliente) = ListaDocs.FindAll(Function(x) (Not HashNC.Contains(x.TipoDocumento))).Select(Function(itm) itm.Cliente).ToList()

        ' Nothing is saved when every document is a credit note.
        If ListaClientes1.Count = 0 Then Exit Sub

        Dim CliSrv As New Faturacao.API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        Dim acesso As AcessoServico = CliSrv.Get(1)

        Dim GestorClientes As New WsFaturacaoClientes(acesso)

        Dim MsgErro As String = ""

        If ApplicationHelper.IsNIF_FendaTo(acesso.Nif) Then
            'regra específica: Não usa códigos postais com mais de 4 dígitos
            For Each cli As DadosCliente In ListaClientes1
                ' Count counts characters, so "12345" becomes "1234".
                If cli.CodPostal.Count > 4 Then
                    cli.CodPostal = cli.CodPostal.Substring(0, 4)
                End If
            Next
        End If

        GestorClientes.GuardarListaClientes(ListaClientes1, MsgErro)
    End Sub

    Private Function VerificaCampoObs() As Boolean
        ' Empty notes always pass.
        If txtObs.Text.Length = 0 Then Return True

        Dim TipoDoc As String = CStr(Me.CmbTipoDoc.SelectedValue)

        Dim TiposDocsAFaturar As HashSet(Of String) = DadosAcesso.GetTiposDocsFaturas

        Dim ListaDocs As List(Of Documento) = Me.ListaDocs.FindAll(Function(x) TiposDocsAFaturar.Contains(x.TipoDocumento))


        Dim Nifs As List(Of String) = ListaDocs.Select(Function(x) x.Cliente.Nif).Distinct().ToList()
        ' Returns False when the invoice-type documents belong to more than one NIF, for example
        ' three documents for two clients.
        If Nifs.Count > 1 Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub BtFaturar_Click(sender As Object, e As EventArgs) Handles BtFaturar.Click
        Dim HashNC As HashSet(Of String) = DadosAcesso.GetTiposDocsNotaCredito
        Dim TipoDoc As String = CStr(Me.CmbTipoDoc.SelectedValue)

        If Me.ListaDocs.Count = 0 Then
            MyMsg.W("Não existem documentos para processar.")
            Exit Sub
        End If

        'Verificar se os clientes incluidos no gradoda frente têm o NIF válido (não estão a 0000000000)

        'Situação 1 -> lista com NIFs dos Responsáveis para a Fatura-Recibo
        Dim ListaNifsREcibos As New HashSet(Of String)()

        ' Country codes are two letters, or three when the school uses SAGE. This must match the
        ' format stored in Responsavel.Country.
        Dim Pais As String = "PT"

        If FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then
            Pais = "PRT"
        End If

        For Each itm As Responsavel In Me.DcResponsaveis.Values
            ' A responsible with a non-empty foreign country and a non-empty NIF is exempt from
            ' NIF validation below.
            If (Not itm.Country = "") AndAlso (Not itm.Country = Pais) AndAlso (Not itm.Nif = "") Then
                ListaNifsREcibos.Add(itm.Nif)
            End If
        Next

        Dim ResultadoVerificaNIFS As New List(Of String)
        'Situação 2 -> documentos com nif que não seja 9 numeros e cujo cliente não estiver na lista de responsáveis fora do país
        For Each item As Documento In Me.ListaDocs
            If ListaNifsREcibos.Contains(item.Cliente.Nif) Then Continue For
            If Not Utils.ValidaNIF(item.Cliente.Nif) Then
                ResultadoVerificaNIFS.Add($"O cliente {item.Cliente.Nome}, NIF {item.Cliente.Nif}, tem o NIF inválido")
            End If
        Next

        'Tem Erros no NIF
        If ResultadoVerificaNIFS.Count > 0 Then
            ' All invalid NIFs are listed together and nothing is issued until they are corrected.
            Dim frm As New JAvisos()
            frm.PopulateForm(ResultadoVerificaNIFS)
            frm.ShowDialog()
            Exit Sub
        End If

        Dim ListaFaturar As List(Of Documento) = Me.ListaDocs.FindAll(Function(x) Not HashNC.Contains(x.TipoDocumento))

        Dim ListaDocsNCs As List(Of Documento) = Me.ListaDocs.FindAll(Function(x) HashNC.Contains(x.TipoDocumento))

        If ListaFaturar.Count = 0 And ListaDocsNCs.Count = 0 Then
            MyMsg.W("Não existem documentos para processar.")
            Exit Sub
        End If


        ' Se não for criado, cria 
        Dim fs As New FaturacaoService


        ' The SEPA folder must exist before any document is created.
        If Not fs.CriaCaminhoSEPA(Utils.GetPhysicalWebPath(Me)) Then
            MyMsg.W("Não é possivel criar documentos. O Caminho para os ficheiros SEPA não foi encontrado")
            Exit Sub
        End If

        ' Checked only when the time option is visible and ticked, the same condition used when
        ' the time is applied.
        If (chkDefinirHora.Checked AndAlso chkDefinirHora.Visible) Then
            If Not Faturacao.Helpers.Utils.HoraValida(mskHora.Text) Then
                MyMsg.W("A hora definida não é válida")
                Exit Sub
            End If
        End If
        If (Me.DpDataVencimento.Value < Me.DpDataDoc.Value) Then
            MyMsg.W("A data de Vencimento deve ser superior ou igual à data de documento")
            Exit Sub
        End If
        If Not VerificaModoPagContaBancaria() Then
            Exit Sub
        End If

        If Not SeriesValidas(True) Then
            Exit Sub
        End If


        ' If the user confirms, FaturarComObs calls AtualizaCamposDocumento and Faturar directly,
        ' so the payment mode check and the two busy checks further down are not run on that path.
        If Not VerificaCampoObs() Then
            'se tiverobservações preenchidas 
            'se os clientes foram todos do mesmo fica inserido em todos os documentos
            'se os clientes forem diferentes informar de que a obervação colocada vai ser colocada em todos os documentos
            MyMsg.YN("O Campo de observações foi preenchido e existem Entidades diferentes. Se continuar a operação os documentos emitidos terão a mesma observação. Deseja continuar?", AddressOf FaturarComObs)
            Exit Sub
        End If


        'Verificar se o Modo Pagamento está preenchido, caso ele esteja visível
        If Me.PanelModoPag.Visible Then
            If cmbModoPag.SelectedItem Is Nothing Then
                ' A payment mode is required only when the selected type has a module 1
                ' configuration with TipoDocumento 1 or 2.
                Dim PodeDD As Boolean = Me.DadosAcesso.TipoDocs.Exists(Function(x) x.CodTipoDoc = TipoDoc AndAlso x.Modulo = 1 AndAlso x.TipoDocumento = 1)
                Dim PodeMB As Boolean = Me.DadosAcesso.TipoDocs.Exists(Function(x) x.CodTipoDoc = TipoDoc AndAlso x.Modulo = 1 AndAlso x.TipoDocumento = 2)
                If (PodeDD OrElse PodeMB) Then
                    MyMsg.W("Indique o modo de pagamento")
                    Exit Sub
                End If
            End If
        End If

        Dim ComObserv As Boolean = txtObs.Text.Length > 0
        ' Document fields are written here, before the busy checks, so documents keep the new
        ' dates, types and notes even when issuing is then refused.
        AtualizaCamposDocumento(ComObserv)

        ' The local flag is checked first, then the web service. A message from the service is
        ' shown in preference to the generic one.
        If ApplicationHelper.EstaAGerarDocumentoAgenda Then
            MyMsg.W("Neste momento encontra-se documentos em processo. Por favor aguarde e tente mais tarde.")
            Exit Sub
        End If

        Dim GestorDoc As New WsFaturacaoDocumentosV3(Me.DadosAcesso)

        'o webservice vai apanhar a thread e verificar se é diff nul
        Dim MsgErro As String = ""
        If GestorDoc.VerificarSeEstaAProcessarDocumentosVenda(MsgErro) Then
            If MsgErro <> "" Then
                MyMsg.W(MsgErro)
            Else
                MyMsg.W("Neste momento encontra-se documentos em processo. Por favor aguarde e tente mais tarde.")
            End If
        Else

            MyMsg.YN("Deseja Criar Documentos?", AddressOf Faturar)

        End If

    End Sub

    Private Function VerificaPodeMostrarCampoObs() As Boolean
        If Me.ListaDocs.Count = 0 Then Return False

        Dim TipoDoc As String = CStr(Me.CmbTipoDoc.SelectedValue)

        Dim TiposDocsAFaturar As HashSet(Of String) = DadosAcesso.GetTiposDocsFaturas

        Dim ListaDocs As List(Of Documento) = Me.ListaDocs.FindAll(Function(x) TiposDocsAFaturar.Contains(x.TipoDocumento))

        Dim Nifs As List(Of String) = ListaDocs.Select(Function(x) x.Cliente.Nif).Distinct().ToList()
        If Nifs.Count = 0 Then Return False
        If Nifs.Count > 1 Then Return False
        Return True
    End Function

    Private Sub MostraObservacoes(Mostrar As Boolean)
        Me.lblObs.Visible = Mostrar
        Me.txtObs.Visible = Mostrar
        txtObs.Text = ""
    End Sub

    Private Sub FaturarComObs()
        AtualizaCamposDocumento(True)
        Faturar()
    End Sub

    Private Sub AtualizaCamposDocumento(ComObservacoes As Boolean)
        Dim CAE As String = ""
        Dim CAENC As String = ""

        If Me.cmbCAE.Visible Then CAE = Me.cmbCAE.Text
        If Me.cmbCAENC.Visible Then CAENC = Me.cmbCAENC.Text

        Dim TiposDocsAFaturar As HashSet(Of String) = DadosAcesso.GetTiposDocs({Faturacao.ExternalServices.TipoDoc.F, Faturacao.ExternalServices.TipoDoc.FR}.ToList)

        Dim HashNC As HashSet(Of String) = DadosAcesso.GetTiposDocsNotaCredito


        Dim TipoDoc As String = CStr(Me.CmbTipoDoc.SelectedValue)

        Dim ModoPag As String = CStr(Me.cmbModoPag.SelectedValue)

        For Each doc In ListaDocs
            If HashNC.Contains(doc.TipoDocumento) Then
                ' Credit notes keep their own type and use the credit note date as both document
                ' date and due date.
                doc.DataDoc = AtualizaDataPorHoraMinutos(doc, Me.DpDataNotaCredito.Value.Date, Me.mskHora.Text)
                doc.DataVencimento = doc.DataDoc
                doc.CAE = CAENC
            Else
                ' Every other document takes the selected type, replacing whatever type it had.
                doc.TipoDocumento = TipoDoc
                doc.DataDoc = AtualizaDataPorHoraMinutos(doc, Me.DpDataDoc.Value.Date, Me.mskHora.Text)
                doc.DataVencimento = Me.DpDataVencimento.Value.Date
                doc.CAE = CAE
                'somente Documento de Venda a Dinheiro ou Fatura Recibo
                If TiposDocsAFaturar.Contains(TipoDoc) Then
                    doc.ModoPag = ModoPag

                    If Angola Then
                        ' In Angola a bank account is stored only for MB or RPT payments.
                        ' Elsewhere it depends on access to cash accounts.
                        If ModoPag.IsIn("MB", "RPT") And Me.CmbConta.SelectedItem IsNot Nothing Then
                            ' The combo value is a key from which both the account id and the bank
                            ' id are read.
                            doc.ContaBanc = Domain.ContasBancarias.GetIdContaFromHash(CStr(Me.CmbConta.SelectedValue))
                            doc.IdBanco = Domain.ContasBancarias.GetIdBancoFromHash(CStr(Me.CmbConta.SelectedValue))
                        End If
                    Else
                        If Me._temAcessoContasCaixa And Me.CmbConta.SelectedItem IsNot Nothing Then
                            doc.ContaBanc = Domain.ContasBancarias.GetIdContaFromHash(CStr(Me.CmbConta.SelectedValue))
                            doc.IdBanco = Domain.ContasBancarias.GetIdBancoFromHash(CStr(Me.CmbConta.SelectedValue))
                        End If
                    End If
                End If

                ' The first run copies the original notes into Exercicio. Later runs reuse
                ' Exercicio instead of the already edited Obs, so running this twice gives the
                ' same result. Example: Obs "X" and typed text "Y" give Exercicio "X" and Obs "Y.
                ' X" on every run.
                If String.IsNullOrEmpty(doc.Exercicio) Then doc.Exercicio = doc.Obs

                If ComObservacoes Then
                    doc.Obs = Me.txtObs.Text
                    If Not String.IsNullOrEmpty(doc.Exercicio) Then doc.Obs &= ". " & doc.Exercicio
                Else
                    doc.Obs = doc.Exercicio
                End If
            End If
        Next
        ' If the collection date check fails, the fields above are already written and only
        ' AtribuirCDUs is skipped.
        If Not ValidaDataCobranca() Then Exit Sub

        AtribuirCDUs()
    End Sub
    Private Function AtualizaDataPorHoraMinutos(ByRef doc As documento, ByVal data As Date, ByVal hora As String) As date
        Dim dr As Date = data
        ' For this school NIF the time checkbox is ignored. Today's date gets the current time,
        ' and HoraDefinida is set for any date.
        If SessionHelper.NIFEscola = "600087611" Then
            If data.Date = Date.Today Then
                'Neste caso colocar Hora Atual
                dr = Date.Now
            End If
            doc.HoraDefinida = True
        Else

            ' On other schools, a hidden, unchecked or invalid time leaves the date at midnight
            ' and HoraDefinida unchanged.
            If chkDefinirHora.Checked AndAlso chkDefinirHora.Visible() Then

                If Faturacao.Helpers.Utils.HoraValida(hora) Then
                    dr = Faturacao.Helpers.Utils.AtualizaDataPorHoraMinutos(data, hora)
                    doc.HoraDefinida = True
                End If

            End If
        End If
        Return dr
    End Function

    Private Sub PreencheComboTipoDoc()
        Dim BTipoDocs As New DataTable
        BTipoDocs.Columns.Add("ID", GetType(String))
        BTipoDocs.Columns.Add("Descricao", GetType(String))
        BTipoDocs.AcceptChanges()

        Dim Lista As List(Of ConfigTipoDoc) = Me.DadosAcesso.TipoDocs.FindAll(Function(x) x.Modulo = ModuloFaturacao.Venda AndAlso x.Ativo)

        For Each itm As ConfigTipoDoc In Lista
            BTipoDocs.Rows.Add(itm.CodTipoDoc, itm.Descr)
        Next
        BTipoDocs.AcceptChanges()

        CmbTipoDoc.DataSource = BTipoDocs
        CmbTipoDoc.DisplayMember = "Descricao"
        CmbTipoDoc.ValueMember = "ID"

        If Not String.IsNullOrEmpty(DadosAcesso.TipoDocPorDefeito) Then
            If Lista.Exists(Function(x) x.CodTipoDoc = DadosAcesso.TipoDocPorDefeito) Then
                Me.CmbTipoDoc.SelectedValue = DadosAcesso.TipoDocPorDefeito
            End If
        End If

    End Sub

    Private Sub CalculaDataVencimento()
        ' Text that is not a number is reset to 0, which makes the due date equal to the document
        ' date.
        If Not IsNumeric(TxtDias.Text) Then

            TxtDias.Text = "0"
        End If

        Dim numDias As Integer
        numDias = CInt(TxtDias.Text)
        Dim dataDoc As Date = DpDataDoc.Value()
        Dim dataCalculo As Date
        ' Example: 30 days from the document date gives a due date 30 days later.
        dataCalculo = dataDoc.AddDays(numDias)
        DpDataVencimento.Value = dataCalculo
    End Sub

    Private Sub JDadosFaturar_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Changes to these controls mark the form dirty, and the warning is tied to the issue
        ' button.
        Me.dirtyWarning.SetControlsToHandlerWhenDirty(Me.DpDataDoc, Me.DpDataVencimento, Me.CmbTipoDoc, Me.TxtDias, Me.DGResultados)

        Me.dirtyWarning.SetWarningControl(Me.BtFaturar)

        ProcessaValidaSEPAXmlTesteInicial()
    End Sub



    Private Sub ChkAgrupar_Click(sender As Object, e As EventArgs) Handles ChkAgrupar.Click
        MostraResultados()
    End Sub

    Private Sub CmbTipoDoc_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbTipoDoc.SelectedValueChanged
        ' Only user changes are handled. Setting SelectedValue from code while the combo has no
        ' focus does not reset the documents.
        If Not CmbTipoDoc.Focused Then Exit Sub
        Dim TipoDoc As String = CmbTipoDoc.SelectedValue
        If Me.ListaDocs Is Nothing Then Exit Sub
        'extrair Documentos de Venda (exclui Notas de Crédito)
        Dim HashVdas As HashSet(Of String) = DadosAcesso.GetTiposDocsFaturas
        Dim HashNC As HashSet(Of String) = DadosAcesso.GetTiposDocsNotaCredito

        For Each doc In ListaDocs
            If HashNC.Contains(doc.TipoDocumento) Then
                Continue For
            Else
                ' Payment mode is cleared and set to DD only for clients whose own NIF or
                ' responsible NIF has a mandate.
                doc.ModoPag = ""
                If Me.DcNifsMandatos.ContainsKey(doc.Cliente.Nif) Or Me.DcNifsMandatos.ContainsKey(doc.NifResponsavel) Then
                    If TipoDoc.Contains(TipoDoc) Then
                        doc.ModoPag = "DD"
                    End If
                End If
            End If
        Next

        Dim PodeDD As Boolean = Me.DadosAcesso.TipoDocs.Exists(Function(x) x.CodTipoDoc = TipoDoc AndAlso x.Modulo = 1 AndAlso x.TipoDocumento = 1)
        Dim PodeMB As Boolean = Me.DadosAcesso.TipoDocs.Exists(Function(x) x.CodTipoDoc = TipoDoc AndAlso x.Modulo = 1 AndAlso x.TipoDocumento = 2)

        Me.PanelModoPag.Visible = PodeDD OrElse PodeMB

        'reset documentos
        If PodeMB Then
            'Limpar documentos caso a lista de docs tenha FNC
            ListaDocs.RemoveAll(Function(f) f.TipoDocumento.Equals("FNC"))
        End If

        'Não Podemos misturar a Fatura Recibo com Dinheiro quando se opta em Pagar ou FR ou Dinheiro.Principalmente para as séries

        For Each doc In ListaDocs
            If TipoDoc.Contains(doc.TipoDocumento) Then Continue For
            doc.TipoDocumento = TipoDoc
        Next

        ' These run after the document types are updated, because the series list and the modes
        ' depend on the selected type.
        PreencheComboSerie()
        EscolheModo()
        BuscaDataUltimoDoc(TipoDoc)
        Preenche()

    End Sub
    Private Sub TxtDias_EnterKeyDown(objSender As Object, objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles TxtDias.EnterKeyDown
        CalculaDataVencimento()
    End Sub

    Private Sub TxtDias_LostFocus(sender As Object, e As EventArgs) Handles TxtDias.LostFocus
        CalculaDataVencimento()
    End Sub

    Private Sub DpDataDoc_ValueChanged(sender As Object, e As EventArgs) Handles DpDataDoc.ValueChanged
        If Not Me.DpDataDoc.Focused Then Exit Sub
        CalculaDataVencimento()

        ' Series validity is checked again because it depends on the document date.
        pnlSeriesInvalidas.Visible = Not SeriesValidas()
    End Sub

    Private Function GetDocsDebitoDireto() As List(Of Documento)
        'extrair Documentos de Venda (exclui Notas de Crédito)
        Dim HashVdas As HashSet(Of String) = DadosAcesso.GetTiposDocsFaturas

        ' Direct debit documents are invoice-type documents whose ModoPag is "DD". Credit notes
        ' never match.
        Return Me.ListaDocs.FindAll(Function(x)
                                        If Not HashVdas.Contains(x.TipoDocumento) Then Return False
                                        Return x.ModoPag = "DD"
                                    End Function)

    End Function
End Class
