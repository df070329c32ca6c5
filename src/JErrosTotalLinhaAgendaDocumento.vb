' Lists, for the school year picked in the combo, the agenda payment lines of each document
' returned by ValidacoesService.GetTotalDocumentosValorErradoLinhasAgenda, and lets the user work
' out, edit and save corrected line values. Loading and saving each run in a background step under
' a TaskBarEx progress dialog, with a completion callback on the form. The sequence is: Atualizar
' loads, Sugerir correção fills suggested values, cell edits adjust them, and Gravar copies them
' into the lines and saves, which triggers a reload. The grid, the loaded document list and the
' suggestion dictionary are the state these handlers share. PopulateForm must run first, because
' it creates the agenda service used when saving.
Imports Faturacao.API.V1
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.Web.Services
Imports Gizmox.WebGUI.Forms
Imports TaskBarEx

Public Class JErrosTotalLinhaAgendaDocumento
    Inherits MilaLia.Core.Web.FormBase

    ''' <summary>
    ''' Raised at the end of ConcluirTarefaCarregar, so it fires after every reload, from Atualizar
    ''' and after a successful save, even when the load reported an error.
    ''' </summary>
    Public Event GravouDados()

    Private dirtyWarning As New WarningOnDirty

    Private _apiAgenda As DBASE.Services.Agendas.AgendaService

    ''' <summary>
    ''' Documents with their agenda lines from the last load. PreencheGrid and ImprimirDoc read it,
    ''' and it stays Nothing until the first load runs.
    ''' </summary>
    Private _lstDocLinhasAgendas As List(Of ExternalServices.Domain.DocumentoLinhaAgenda)
    ''' <summary>
    ''' Filled by GetSelecionados in the button handlers, then rebuilt in ConfirmarGravar with only
    ''' the rows that carry a numeric suggestion. ExecutarGravar sizes its progress bar from its
    ''' count.
    ''' </summary>
    Private _lstLinhasAgendasSel As List(Of DBASE.Models.Agenda.LinhaAgenda)
    ''' <summary>
    ''' Exception text captured in the background step. An empty value means success. It is reset at
    ''' the start of each Executar method and read by the matching Concluir method.
    ''' </summary>
    Private _erroBarraProgresso As String = ""
    Private _utilizador As String = ""
    Private _IdUtilizador As String = ""
    Private _dcIdAgendaAluno As New Dictionary(Of Integer, String)
    ''' <summary>
    ''' Copied from the combo before each background run, so CarregaDados reads this field and not
    ''' the control.
    ''' </summary>
    Private _anoLetivo As Integer
    Private _listaAnosLetivos As List(Of Integer)

    ''' <summary>
    ''' Suggested value keyed by LinhaAgenda.ID. It is filled by btSugerirCorrecao_Click or by
    ''' editing the suggestion cell, and emptied on every load and every new suggestion run.
    ''' PreencheGrid shows it per line and sums it per document.
    ''' </summary>
    Private _dcIdLinhaValorSugerido As New Dictionary(Of Integer, Double)

    ''' <summary>
    ''' Only prepares the form and fills the year combo. The grid stays empty until the user presses
    ''' Atualizar.
    ''' </summary>
    Public Sub PopulateForm(listaAnosLetivos As List(Of Integer))

        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)
        _apiAgenda = New DBASE.Services.Agendas.AgendaService()
        dirtyWarning.SetWarningsToEnableTo(True)
        _utilizador = DaNomeUtilizador()
        _IdUtilizador = SessionHelper.PKUtilizador
        _listaAnosLetivos = listaAnosLetivos
        PrencheComboAnosLetivos()

    End Sub

    Private Sub PrencheComboAnosLetivos()

        PreencheComboAnoLetivo(CmbAnoLetivo, _listaAnosLetivos, SessionHelper.NIFEscola)
        ' Preselects the entry whose value equals the current calendar year.
        CmbAnoLetivo.SelectedValue = DateTime.Today.Year

    End Sub


#Region "TASK BAR E PROGRESS BAR"

    ''' <summary>
    ''' Captures the user and year on the form thread, then runs ExecutarCarregar in the progress
    ''' dialog with ConcluirTarefaCarregar as its completion callback.
    ''' </summary>
    Private Sub callprogressbarCarregar()

        _utilizador = DaNomeUtilizador()
        _IdUtilizador = SessionHelper.PKUtilizador
        _anoLetivo = CmbAnoLetivo.SelectedValue

        Dim bdr As New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString(), "A processar")

        bdr.Run(Sub() ExecutarCarregar(bdr), Sub() ConcluirTarefaCarregar())
        bdr.ShowDialog()

    End Sub

    ''' <summary>
    ''' CODIGO A EXECUTAR OPERACAO EM PRIMEIRO PLANO
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ExecutarCarregar(pbar As FrmProgressBar)

        _erroBarraProgresso = ""

        ' Two steps: step 1 is reported before loading, and the Finally block reports the maximum,
        ' so the bar ends full even when loading throws.
        Dim _numElementos As Integer = 2

        pbar.SetMinMaxProgressBar(0, _numElementos)
        pbar.ReportProgress(1)

        Try

            CarregaDados()

        Catch ex As Exception

            ' The exception is not rethrown. ConcluirTarefaCarregar shows it as a warning instead.
            _erroBarraProgresso = ex.ToString()

        Finally

            pbar.ReportProgress(_numElementos)

        End Try

    End Sub

    Private Sub ConcluirTarefaCarregar()

        If String.IsNullOrEmpty(_erroBarraProgresso) = False Then

            MyMsg.W(_erroBarraProgresso)

        End If

        ' If CarregaDados threw before assigning the list, the list from the previous load is
        ' still drawn here.
        If _lstDocLinhasAgendas IsNot Nothing Then
            PreencheGrid(_lstDocLinhasAgendas)
        End If

        RaiseEvent GravouDados()

    End Sub


    'GRAVAR

    Private Sub callprogressbarGravar()

        _utilizador = DaNomeUtilizador()
        _IdUtilizador = SessionHelper.PKUtilizador
        _anoLetivo = CmbAnoLetivo.SelectedValue

        Dim bdr As New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString(), "A processar")

        bdr.Run(Sub() ExecutarGravar(bdr), Sub() ConcluirTarefaGravar())
        bdr.ShowDialog()

    End Sub

    ''' <summary>
    ''' CODIGO A EXECUTAR OPERACAO EM PRIMEIRO PLANO
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ExecutarGravar(pbar As FrmProgressBar)

        _erroBarraProgresso = ""

        ' One step per line plus one. For example, 3 selected lines give a maximum of 4: the loop
        ' reports 1 to 3 and the Finally block reports 4.
        Dim _numElementos As Integer = _lstLinhasAgendasSel.Count + 1
        pbar.SetMinMaxProgressBar(0, _numElementos)

        pbar.ReportProgress(0)

        Try

            ' The ID list is built before saving. IDs 5 and 9 give "IdsLinha: [5,9]". The log is
            ' written only after every save succeeds; if a save throws, the remaining lines are
            ' skipped while the earlier saves stay.
            Dim listaIDs = _lstLinhasAgendasSel.Select(Function(x) x.ID)
            Dim log As String = "IdsLinha: [" & String.Join(",", listaIDs) & "]"

            Dim cont As Integer = 0
            For Each info As DBASE.Models.Agenda.LinhaAgenda In Me._lstLinhasAgendasSel

                _apiAgenda.SaveLinhaAgenda(info, _utilizador)
                cont = cont + 1
                pbar.ReportProgress(cont)

            Next


            Dim LogServ As New Logs.LogsService
            LogServ.GravaLogGeneralizado(_IdUtilizador, "JErrostotalLinhaAgendaDocumento ()=> ExecutarGravar", "Corrigido valor linha de agenda", log, _utilizador)

        Catch ex As Exception

            _erroBarraProgresso = ex.ToString()

        Finally
            pbar.ReportProgress(_numElementos)
        End Try

    End Sub

    ''' <summary>
    ''' On success it reloads, which clears all suggestions, redraws the grid and raises
    ''' GravouDados.
    ''' </summary>
    Private Sub ConcluirTarefaGravar()

        If String.IsNullOrEmpty(_erroBarraProgresso) = False Then

            MyMsg.W(_erroBarraProgresso)
        Else

            'gravou
            callprogressbarCarregar()
        End If



    End Sub

#End Region

    Private Sub CarregaDados()

        ' Each load discards all suggestions, so after a reload the suggestion column is empty.
        _dcIdLinhaValorSugerido = New Dictionary(Of Integer, Double)

        Dim serv As New ValidacoesService
        _lstDocLinhasAgendas = serv.GetTotalDocumentosValorErradoLinhasAgenda(_anoLetivo)

    End Sub


    ''' <summary>
    ''' Clears the grid and adds one row per agenda line, tagged with its LinhaAgenda, then a grey
    ''' total row per document with no Tag. Every handler uses TryCast on Tag to skip these total
    ''' rows.
    ''' </summary>
    Private Sub PreencheGrid(lista As List(Of ExternalServices.Domain.DocumentoLinhaAgenda))

        Me.DGDados.Rows.Clear()

        Dim img As Gizmox.WebGUI.Common.Resources.AssemblyResourceHandle = GetIcon(MyResourcesIcons.printer)

        For Each item In lista

            ' Despite its name, this sums only the suggested values. Lines without a suggestion
            ' add 0.
            Dim TotalLinhaAgendasSemValorSugerido As Double = 0

            For Each info In item.LinhasAg

                Dim value As String = ""
                Dim valorSug As Double = 0

                If _dcIdLinhaValorSugerido.ContainsKey(info.ID) = True Then

                    value = _dcIdLinhaValorSugerido.Item(info.ID).ToString("0.00")
                    valorSug = _dcIdLinhaValorSugerido.Item(info.ID)
                    TotalLinhaAgendasSemValorSugerido += valorSug

                End If

                ' The checkbox starts from ChkSelTodos, so every redraw replaces manual row
                ' selections with the master checkbox state.
                Dim idxRow As Integer = Me.DGDados.Rows.Add(info.Descricao, info.PrSD.ToString("0.00"), info.Desconto, info.Valor.ToString("0.00"), item.Doc.DataDocumento.Value.ToString("dd-MM-yyyy"), item.Doc.GetDescricaoDoc(), item.Doc.ValorTotal.ToString("0.00"), value, img, Me.ChkSelTodos.Checked)

                With DGDados.Rows(idxRow)
                    .Cells(dgtPrecoFinal.Index).Style.ForeColor = Color.Red
                    .Cells(dgtTotaldoc.Index).Style.ForeColor = Color.Green

                    If value <> "" Then
                        ' The suggestion is painted blue when it differs from the stored value,
                        ' for example a suggestion of 12.50 against a stored 12.00.
                        If valorSug <> info.Valor Then
                            .Cells(dgtSugerido.Index).Style.ForeColor = Color.Blue
                            .Cells(dgtSugerido.Index).ToolTipText = "Valor diferente do gravado na agenda de pagamento"

                        End If
                    End If

                    .Tag = info

                End With

            Next

            ' The sum of the stored line values, placed unformatted in the line-value column of
            ' the total row.
            Dim ValorTotalLinhas As Decimal = item.LinhasAg.Sum(Function(x)
                                                                    Return x.Valor
                                                                End Function)

            TotalLinhaAgendasSemValorSugerido = Arredonda(TotalLinhaAgendasSemValorSugerido, 2)
            Dim idxRowTotal As Integer = Me.DGDados.Rows.Add("", "", "", ValorTotalLinhas, "", "", item.Doc.ValorTotal.ToString("0.00"), TotalLinhaAgendasSemValorSugerido, Nothing, False)

            With Me.DGDados.Rows(idxRowTotal)
                .Cells(Me.dgChkSelProd.Index).ReadOnly = True
                .DefaultCellStyle.BackColor = Color.LightGray

                ' Both sides are rounded to 2 decimals. Suggestions of 10.00 and 15.50 give 25.50,
                ' which is green against a document total of 25.50. A line without a suggestion
                ' adds 0, which keeps the row red unless the other suggestions alone reach the
                ' total.
                If TotalLinhaAgendasSemValorSugerido = Arredonda(item.Doc.ValorTotal, 2) Then
                    .Cells(dgtSugerido.Index).Style.ForeColor = Color.Green
                    .Cells(dgtTotaldoc.Index).Style.ForeColor = Color.Green
                Else
                    .Cells(dgtSugerido.Index).Style.ForeColor = Color.Red
                End If

            End With

        Next

    End Sub

    ''' <summary>
    ''' Only a click on the print image column of a tagged line row starts printing.
    ''' </summary>
    Private Sub DGDados_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGDados.CellContentClick

        If e.RowIndex < 0 Then
            Exit Sub
        End If

        Dim myRow = Me.DGDados.Rows(e.RowIndex)
        Dim info As DBASE.Models.Agenda.LinhaAgenda = TryCast(myRow.Tag, DBASE.Models.Agenda.LinhaAgenda)

        If info Is Nothing Then
            Exit Sub
        End If

        If e.ColumnIndex = dgImgImprimir.Index Then

            ImprimirDoc(info)

        End If

    End Sub


    Private Sub ImprimirDoc(info As DBASE.Models.Agenda.LinhaAgenda)

        ' Takes the first loaded document whose ExternalIDdoc equals the line's IDdoc. Without a
        ' match, nothing is printed.
        Dim doc As ExternalServices.Domain.DocumentoLinhaAgenda = _lstDocLinhasAgendas.Find(Function(x) x.Doc.ExternalIDdoc = info.IDdoc)
        If doc Is Nothing Then
            Exit Sub

        End If
        Dim frmImpDocs As New JOcoesImpressao

        Dim lstIDdocPrint As New List(Of InfoDocGerado)()
        Dim infoDoc As New InfoDocGerado

        infoDoc.IDdoc = doc.Doc.ExternalIDdoc
        infoDoc.TipoDoc = doc.Doc.TipoDocExternal
        infoDoc.Numero = doc.Doc.Numero
        infoDoc.Serie = doc.Doc.Serie
        infoDoc.NifEntidade = doc.Doc.NIFEntidade
        infoDoc.CodigoEntidade = doc.Doc.CodEntidade

        lstIDdocPrint.Add(infoDoc)


        frmImpDocs.PopulateForm(infoDoc.IDdoc, lstIDdocPrint)

        ' ConfirmouImprimir runs when the options dialog raises Imprimiu, carrying the chosen
        ' copy, paper size, logo and e-mail settings.
        AddHandler frmImpDocs.Imprimiu, AddressOf ConfirmouImprimir

        frmImpDocs.ShowDialog()

    End Sub


    Private Sub ConfirmouImprimir(ByVal IdDoc As String, ByVal TipoDoc As String, ByVal IdVia As Integer, ByVal EnviarEmail As Boolean,
                                  ByVal EmailDe As String, ByVal LstEmailPara As List(Of String), ByVal Assunto As String, ByVal Mensagem As String,
                                  ByVal PapelA5 As Boolean, ByVal ComLogotipo As Boolean, NIF As String)

        Dim servAcesso As New Faturacao.API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        ' Reads the service access record with key 1, which both builds the web service client and
        ' supplies the IBAN text.
        Dim acesso As AcessoServico = servAcesso.Get(1)

        Dim wsDocs As New WsFaturacaoDocumentosV2(acesso)

        Dim _doc As New ExternalServices.Domain.Documento
        _doc.IDdoc = IdDoc
        _doc.TipoDocumento = TipoDoc
        _doc.Cliente.NIFFaturacao = NIF

        Dim textoIBAN As String = TextoParaIBAN(acesso)
        Dim msgErro As String = ""

        'imprimir
        Dim myDoc() As Byte = wsDocs.ImprimirDocumentos(_doc, PapelA5, ComLogotipo, textoIBAN, ApplicationHelper.GetCnnStrIdent, IdVia, 0, msgErro)

        ' A Nothing result only warns the user: no file is sent and no e-mail goes out.
        If myDoc Is Nothing Then
            MyMsg.W("Erro ao imprimir documento. Por favor aguarde uns segundos e tente novamente.")
            Exit Sub
        End If
        Dim _nomeArquivo As String = "Documento.pdf"

        Me.SendFile(myDoc, _nomeArquivo, MilaLia.Core.Shared.DownloadContentType.Pdf)

        If myDoc Is Nothing = False Then

            If EnviarEmail Then
                ' Each recipient gets a separate e-mail. An exception stops the remaining
                ' recipients, but an error string returned inside EnviaEmail only shows a warning
                ' and the loop goes on.
                For Each EmailPara In LstEmailPara
                    Try
                        EnviaEmail(myDoc, EmailDe, EmailPara, Assunto, Mensagem)
                    Catch ex As Exception
                        MyMsg.W("Erro ao enviar E-Mail: " & EmailPara)
                        Exit For
                    End Try
                Next

            End If
        End If

    End Sub

    Private Sub EnviaEmail(Doc() As Byte, EmailDe As String, EmailPara As String, Assunto As String,
                           Mensagem As String)

        Me.Cursor = Cursors.WaitCursor
        Dim servAcesso As New Faturacao.API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        Dim acesso As AcessoServico = servAcesso.Get(1)

        Dim DadosServidor = SessionHelper.DadosEmailAlunos
        Dim servEmail As New EmailService(DadosServidor)
        Dim _nomeArquivo As String = "Documento.pdf"

        ' An empty return string means success. One message box appears per recipient, either way.
        Dim msgErro As String = Utils.EnviaEmail(Doc, EmailDe, EmailPara, Assunto, Mensagem, _nomeArquivo, acesso, DadosServidor)

        Me.Cursor = Cursors.Default
        If msgErro = "" Then
            MyMsg.W("Email Enviado")
        Else
            MyMsg.W("Erro ao enviar E-Mail: " & EmailPara)
        End If

    End Sub
    Private Sub ChkSelTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSelTodos.CheckedChanged

        ' Reacts only while the checkbox has focus, so setting Checked from code does not rewrite
        ' the grid.
        If Me.ChkSelTodos.Focused = False Then
            Exit Sub
        End If
        SelecionarTodos()

    End Sub

    Private Sub SelecionarTodos()

        Me.DGDados.Visible = False
        For Each row As DataGridViewRow In DGDados.Rows

            Dim info As DBASE.Models.Agenda.LinhaAgenda = TryCast(row.Tag, DBASE.Models.Agenda.LinhaAgenda)

            If info Is Nothing Then
                Continue For
            End If

            ' Only line rows are changed. Total rows have no Tag and keep their read-only
            ' unchecked cell.
            row.Cells(dgChkSelProd.Index).Value = ChkSelTodos.Checked

        Next

        Me.DGDados.Visible = True

    End Sub

    Private Function GetSelecionados() As List(Of DBASE.Models.Agenda.LinhaAgenda)

        Dim lista As New List(Of DBASE.Models.Agenda.LinhaAgenda)

        For Each row As DataGridViewRow In DGDados.Rows

            ' CBool of an empty cell value gives False, so those rows count as unselected.
            Dim marcado As Boolean = CBool(row.Cells(dgChkSelProd.Index).Value)

            If marcado Then

                Dim info As DBASE.Models.Agenda.LinhaAgenda = TryCast(row.Tag, DBASE.Models.Agenda.LinhaAgenda)

                If info Is Nothing Then
                    Continue For
                End If

                lista.Add(info)

            End If


        Next

        Return lista

    End Function


    Private Sub btGravar_Click(sender As Object, e As EventArgs) Handles btGravar.Click

        _lstLinhasAgendasSel = GetSelecionados()

        If _lstLinhasAgendasSel.Count = 0 Then
            MyMsg.W("Indique os produtos que pretende corrigir o valor para que o valor fique correto com o total do documento")
            Exit Sub
        End If


        ' Before confirming, every checked line must hold a numeric suggestion. One empty
        ' suggestion cell blocks the save with a message.
        Dim msg As String = ""
        For Each row As DataGridViewRow In DGDados.Rows

            Dim marcado As Boolean = CBool(row.Cells(dgChkSelProd.Index).Value)

            If marcado Then

                Dim info As DBASE.Models.Agenda.LinhaAgenda = TryCast(row.Tag, DBASE.Models.Agenda.LinhaAgenda)

                If info Is Nothing Then
                    Continue For
                End If

                Dim sug As Object = row.Cells(dgtSugerido.Index).Value

                If Not IsNumeric(sug) Then
                    msg = "Existem produtos selecionados onde não há ainda valor sugerido para corrigir. Utilize o botão sugerir correção para pré-visualizar os valores antes de gravar"
                    Exit For
                End If

            End If

        Next
        If msg <> "" Then
            MyMsg.W(msg)
            Exit Sub
        End If

        ' ConfirmarGravar runs only if the user answers yes.
        MyMsg.YN("Confirma que pretende corrigir o valor dos produtos selecionados?", AddressOf ConfirmarGravar)

    End Sub


    Private Sub ConfirmarGravar()

        ' The list is rebuilt from the grid at confirmation time, keeping only checked line rows
        ' with numeric suggestions.
        _lstLinhasAgendasSel = New List(Of DBASE.Models.Agenda.LinhaAgenda)


        For Each row As DataGridViewRow In DGDados.Rows

            Dim marcado As Boolean = CBool(row.Cells(dgChkSelProd.Index).Value)

            If marcado Then

                Dim info As DBASE.Models.Agenda.LinhaAgenda = TryCast(row.Tag, DBASE.Models.Agenda.LinhaAgenda)

                If info Is Nothing Then
                    Continue For
                End If

                Dim sug As Object = row.Cells(dgtSugerido.Index).Value

                If Not IsNumeric(sug) Then
                    Continue For
                End If

                ' The tagged object is the same instance held in _lstDocLinhasAgendas, so its
                ' in-memory value changes before the save runs, even if the save then fails.
                info.Valor = CDbl(sug)

                _lstLinhasAgendasSel.Add(info)

            End If

        Next


        callprogressbarGravar()

    End Sub

    Private Sub btAtualizar_Click(sender As Object, e As EventArgs) Handles btAtualizar.Click

        callprogressbarCarregar()

    End Sub

    ''' <summary>
    ''' For each selected line, it finds the matching document line by reference and description,
    ''' compared case-insensitively, with only the agenda description trimmed. A match suggests its
    ''' TotalLinha. Otherwise it suggests the price minus discount: PrSD 20 with Desconto 10 gives a
    ''' discount of 2 and a suggestion of 18.00.
    ''' </summary>
    Private Sub btSugerirCorrecao_Click(sender As Object, e As EventArgs) Handles btSugerirCorrecao.Click

        ' All earlier suggestions, including manual edits, are dropped. Only the lines selected
        ' now get values.
        _dcIdLinhaValorSugerido = New Dictionary(Of Integer, Double)

        _lstLinhasAgendasSel = GetSelecionados()

        If _lstLinhasAgendasSel.Count = 0 Then
            MyMsg.W("Indique os produtos que pretende corrigir o valor para que o valor fique correto com o total do documento")
            Exit Sub
        End If


        'Procurar linhas do documento dessa linha de agenda e alterar valores confirme pode ver o documento
        Dim lstDocs = _lstLinhasAgendasSel.Select(Function(x) x.IDdoc).Distinct().ToList()
        Dim serv As New Faturacao.Services.FaturacaoService

        Dim servAcesso As New Faturacao.API.V1.AcessoAoServico(ApplicationHelper.CnnIdent)
        Dim acesso = servAcesso.Get(1)

        Dim dcIdDocLinhasDoc As Dictionary(Of String, List(Of ExternalServices.Domain.LinhaPendentes)) = serv.GetDcIdDocLinhasDocumento(acesso, lstDocs)

        Dim numDecimaisArred = ApplicationHelper.DaNumCasasDecimaisArredProdutos(SessionHelper.NIFEscola)

        For Each linha As DBASE.Models.Agenda.LinhaAgenda In _lstLinhasAgendasSel

            ' A line whose document returned no lines gets no suggestion, so its cell stays empty
            ' and Gravar will refuse it.
            If dcIdDocLinhasDoc.ContainsKey(linha.IDdoc) = False Then
                Continue For
            End If

            Dim lstLinhasDoc As List(Of ExternalServices.Domain.LinhaPendentes) = dcIdDocLinhasDoc.Item(linha.IDdoc)
            Dim lin = lstLinhasDoc.Find(Function(x) (x.Referencia.ToUpper() = linha.Referencia.ToUpper()) AndAlso (x.Descricao.ToUpper() = linha.Descricao.Trim().ToUpper()))


            If lin Is Nothing Then

                ' The discount is rounded to the school's product decimal places, and the final
                ' value to 2 decimals.
                Dim desc As Double = Utils.Arredonda(linha.PrSD * (linha.Desconto / 100), numDecimaisArred)
                Dim novoValor As Double = Utils.Arredonda((linha.PrSD - desc), 2)

                _dcIdLinhaValorSugerido.Item(linha.ID) = novoValor


            Else
                _dcIdLinhaValorSugerido.Item(linha.ID) = lin.TotalLinha
            End If

        Next

        ' The redraw shows the new values and resets the checkboxes to the ChkSelTodos state.
        PreencheGrid(_lstDocLinhasAgendas)

    End Sub


    ''' <summary>
    ''' Stores a value typed into the suggestion cell of a line row, so manual corrections survive
    ''' redraws until the next load or suggestion run. Non-numeric input leaves the dictionary
    ''' unchanged.
    ''' </summary>
    Private Sub DGDados_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DGDados.CellEndEdit

        If e.RowIndex < 0 Then
            Exit Sub
        End If

        If e.ColumnIndex <> dgtSugerido.Index Then
            Exit Sub
        End If

        Dim row = Me.DGDados.Rows(e.RowIndex)
        Dim info As DBASE.Models.Agenda.LinhaAgenda = TryCast(row.Tag, DBASE.Models.Agenda.LinhaAgenda)

        If info Is Nothing Then
            Exit Sub
        End If

        Dim value As Object = row.Cells(dgtSugerido.Index).Value

        If Not IsNumeric(value) Then
            Exit Sub
        End If

        Dim valorSugerido As Double = CDbl(value)

        'Vai guardar o valor corrigido
        If _dcIdLinhaValorSugerido.ContainsKey(info.ID) = True Then

            _dcIdLinhaValorSugerido.Item(info.ID) = valorSugerido

        Else

            _dcIdLinhaValorSugerido.Add(info.ID, valorSugerido)

        End If

        ' The redraw recomputes the document total row and its colours from the updated
        ' dictionary, and resets the row checkboxes.
        PreencheGrid(_lstDocLinhasAgendas)

    End Sub

    Private Sub DGDados_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DGDados.CellBeginEdit

    End Sub


End Class
