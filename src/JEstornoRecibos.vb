' Lets the user reverse a set of receipts. PopulateForm must run first: it loads access data,
' fills the document-type and series combos, and shows the receipts in a grid with one checkbox
' per row. Clicking save collects the checked rows into _ListaRecibosSel and checks the choices,
' then callprogressbar copies the form values into fields and runs Executar behind a progress
' dialog. For each receipt, Executar asks the remote billing service for a reversal document,
' updates the local record, its observations and the log, and adds an entry to ListaResultados.
' ConcluirTarefa then shows those entries and raises GravouDados.
Imports Faturacao.API.V1
Imports Faturacao.API.V1.Models
Imports Faturacao.BL.V1
Imports Faturacao.DBASE.Models.Documentos
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.Helpers
Imports Faturacao.Logs
Imports Telerik.Reporting.Processing.Report
Imports System.Collections.Generic
Imports System.Net
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.Services
Imports MilaLia.Core.Extensions
Imports Gizmox.WebGUI.Forms

Public Class JEstornoRecibos

    ''' <summary>
    ''' Access data loaded with id 1. PreencheComboTipoDoc reads it and Executar uses it.
    ''' PreencheComboSerie reloads it each time it runs.
    ''' </summary>
    Private DadosAcesso As AcessoServico
    Private _ListaRecibos As List(Of DocumentoLiquidacao)
    ''' <summary>
    ''' The receipts checked when save was clicked. Executar reads this list, so it must be set
    ''' before callprogressbar runs.
    ''' </summary>
    Private _ListaRecibosSel As List(Of DocumentoLiquidacao)
    Dim dirtyWarning As New WarningOnDirty

    Public Event GravouDados()
    ''' <summary>
    ''' Outcome of each processed receipt, written by Executar and read by ConcluirTarefa.
    ''' callprogressbar replaces it with a new list before every run.
    ''' </summary>
    Dim ListaResultados As New List(Of ResultadosFaturacao)
    Dim ApiAgenda As AgendaService


    Public Sub PopulateForm(ListaRecibos As List(Of DocumentoLiquidacao))

        ' Warnings are turned off while the grid and combos are filled, so that loading the form
        ' does not count as a user edit. They are turned back on at the end.
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        _ListaRecibos = ListaRecibos

        Dim ApiAcessoServico As New Faturacao.API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        Me.DadosAcesso = ApiAcessoServico.[Get](1)

        ' The type combo must be filled before the series combo, because PreencheComboSerie
        ' filters series by the selected type.
        PreencheComboTipoDoc()
        PreencheComboSerie()
        DpDataDoc.Value = Now.Date
        Preenche()

        ApiAgenda = New AgendaService

        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub
    Private Sub PreencheComboTipoDoc()

        Dim TabelaTemp As New DataTable
        TabelaTemp.Columns.Add("ID", GetType(String))
        TabelaTemp.Columns.Add("Descricao", GetType(String))
        TabelaTemp.AcceptChanges()
        ' Only document types whose TipoIdent is Anular are offered as the type of the reversal
        ' document.
        Dim ListaTiposDocs = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.Anular)
        For Each Item In ListaTiposDocs
            TabelaTemp.Rows.Add(Item.CodTipoDoc, Item.Descr)
        Next

        cmbTipoDoc.DisplayMember = ("Descricao")
        cmbTipoDoc.ValueMember = "ID"
        cmbTipoDoc.DataSource = TabelaTemp
        ' If no type matches, nothing is selected, so SelectedValue stays empty and save stops at
        ' the "Indique o tipo de documento" check.
        If ListaTiposDocs.Count > 0 Then
            cmbTipoDoc.SelectedIndex = 0
        Else
            cmbTipoDoc.SelectedItem = Nothing
        End If
    End Sub
    Private Sub Preenche()

        DGDocumentos.Rows.Clear()

        For Each Item In _ListaRecibos
            ' Every row starts checked. The amount shows two decimals followed by the school's
            ' currency, so 12.5 appears as "12.50" plus the currency text.
            Dim Pos As Integer = DGDocumentos.Rows.Add(Item.DescricaoDoc, Item.DataDoc.ToString("dd-MM-yyyy"), Item.TotalDocumento.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola), True)
            Dim DR = DGDocumentos.Rows(Pos)
            ' The row Tag keeps the source document, and GetLinhasSelecionadas reads it back when
            ' the rows are collected.
            DR.Tag = Item
            DGDocumentos.Rows(Pos).Tag = Item
        Next

        ' With an empty list there is nothing to reverse, so the save button is disabled.
        If DGDocumentos.Rows.Count = 0 Then
            BtGravar.Enabled = False
        Else
            BtGravar.Enabled = True
        End If


        ' The total covers every listed receipt, checked or not.
        TxtTotal.Text = _ListaRecibos.Sum(Function(x) x.TotalDocumento).ToString("0.00")

    End Sub
    ''' <summary>
    ''' Holds the text of an exception raised in Executar. An empty string means the run had no
    ''' exception.
    ''' </summary>
    Dim _ErroBarraProgresso As String = ""
    Private Sub callprogressbar()

        Dim Progresso As TaskBarEx.FrmProgressBar

        ' Date, user, series and type are read from the controls here, before Progresso.Run starts
        ' Executar. Executar then works only from these captured values and its parameters.
        Dim _ID As String = cbSerie.SelectedValue
        _DataDoc = DpDataDoc.Value.Date
        _Utilizador = DaNomeUtilizador()
        _IDUtilizador = SessionHelper.PKUtilizador.ToString
        Dim tipoDoc As String = cmbTipoDoc.SelectedValue

        ListaResultados = New List(Of ResultadosFaturacao)

        Progresso = New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString(), "A processar")

        ' The first delegate does the work and the second one, ConcluirTarefa, shows the results
        ' once the work is done.
        Progresso.Run(Sub()
                          Executar(tipoDoc, _ID, Progresso)
                      End Sub, Sub()
                                   ConcluirTarefa()
                               End Sub)
        Progresso.ShowDialog()


    End Sub


    Dim _DataDoc As Date
    Dim _Utilizador As String
    Dim _IDUtilizador As String
    Private Sub Executar(ByVal tipoDoc As String, ByVal serie As String, pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgresso = ""

        Dim ListaRecibosSel = _ListaRecibosSel
        ' One step per receipt plus one more. With 3 receipts the maximum is 4: each finished
        ' receipt reports 1, 2 and 3, and the Finally block reports 4.
        Dim MaxProgress As Integer = _ListaRecibosSel.Count + 1

        pbar.SetMinMaxProgressBar(0, MaxProgress)
        pbar.ReportProgress(0)

        Try
            Dim documentoLiquidacaoService As New DBASE.Services.Documentos.DocumentosLiquidacaoService
            Dim LogService As New LogsService

            Dim observacoesService As New DocumentosObservacoesService(ApplicationHelper.GetCnnStrIdent)

            Dim wsfaturacao = New WsFaturacaoDocumentosV2(DadosAcesso)

            Dim contador As Integer = 0

            For Each itemRecibo In ListaRecibosSel

                ' The reversal request is built on a deep copy, so the receipt shown in the list
                ' keeps its own date, series and type.
                Dim novoDoc = Objects.DeepClone(itemRecibo)
                novoDoc.DataDoc = _DataDoc
                novoDoc.Serie = serie
                novoDoc.TipoDocumento = tipoDoc


                ' The local record of the receipt. If it is Nothing, the reversal is still issued,
                ' but the local links, observations and lines are not updated.
                Dim docRC = documentoLiquidacaoService.GetDocumento(itemRecibo.IDdoc)


                Dim ErroMsg = ""
                Dim _ListaDocsHist = wsfaturacao.GetDocumentosHistorico(ErroMsg, New DadosFiltro({itemRecibo.IDdoc}.ToList))
                ' Without history data there is nothing to build the result or log text from, so a
                ' failed entry is recorded and the receipt is skipped.
                If _ListaDocsHist Is Nothing OrElse _ListaDocsHist.Count = 0 Then
                    ListaResultados.Add(New ResultadosFaturacao("", "", False, If(String.IsNullOrEmpty(ErroMsg), "Recibo não encontrado", ErroMsg), "", "", itemRecibo.TipoDocumento & " " & itemRecibo.Serie & "/" & itemRecibo.Numero, itemRecibo.IDdoc, itemRecibo.TipoDocumento, itemRecibo.Numero, itemRecibo.Serie, "", itemRecibo.TipoDocumento, False))
                    Continue For
                End If

                Dim DocHist = _ListaDocsHist.FirstOrDefault()

                Dim ret As APIResponse(Of Domain.Documento) = wsfaturacao.EstornarRecibo(novoDoc)
                If ret.Success Then

                    Dim docNovo As Documento = ret.Dados
                    If docRC IsNot Nothing Then
                        docNovo.RefIdAgenda = docRC.IdAgenda
                        ' The original receipt is linked to the new reversal document and gets a
                        ' note naming it. The note is saved, then appended to any existing
                        ' observations.
                        docRC.IdEstornoGerado = docNovo.IDdoc
                        docRC.Obs = "originou o documento de estorno " & docNovo.DescricaoDoc
                        documentoLiquidacaoService.SaveDocumento(docRC, _Utilizador)

                        Dim observacoes = observacoesService.GetObservacoes(itemRecibo.IDdoc)

                        If String.IsNullOrEmpty(observacoes.Observacao) Then
                            observacoes.Observacao = docRC.Obs
                        Else
                            observacoes.Observacao &= vbNewLine & docRC.Obs
                        End If

                        observacoesService.SaveObservacao(observacoes)

                        observacoes = observacoesService.GetObservacoes(docNovo.IDdoc)
                        ' The new document's observations are replaced with its own Obs text, not
                        ' appended to.
                        observacoes.Observacao = docNovo.Obs
                        observacoesService.SaveObservacao(observacoes)

                        documentoLiquidacaoService.GravaReciboLinhas(docNovo, docRC.IdAgenda, True, DadosAcesso, _Utilizador)
                    End If

                    Dim obs = "Estorno do recibo " & DocHist.GetNomeDoc() & " originou o documento " & docNovo.DescricaoDoc

                    Dim docAnulado = New Domain.Documento With {.IDdoc = itemRecibo.IDdoc, .Numero = itemRecibo.Numero, .TipoDocumento = itemRecibo.TipoDocumento, .Serie = itemRecibo.Serie}

                    LogService.GravaLogAnularDocumento(docAnulado, _IDUtilizador, "JEstornoRecibos ()=> Executar", obs, _Utilizador)
                    ListaResultados.Add(New ResultadosFaturacao("", "", True, obs, docNovo.Cliente.Nome, docNovo.Cliente.Nif, docNovo.DescricaoDoc, docNovo.IDdoc, docNovo.TipoDocumento, docNovo.Numero, docNovo.Serie, docNovo.Cliente.CodEntidade, docNovo.TipoDocExterno, False))
                Else

                    ' A 404 or 405 answer is treated as the service not offering reversals, and a
                    ' note saying so is added to the message.
                    If ret.StatusCode = HttpStatusCode.NotFound OrElse ret.StatusCode = HttpStatusCode.MethodNotAllowed Then
                        ret.Message &= " (Esta funcionalidade de momento não está disponivel)"
                    End If
                    ListaResultados.Add(New ResultadosFaturacao("", "", False, ret.Message, DocHist.NomeEnt, DocHist.NIF, DocHist.GetNomeDoc(), DocHist.Iddoc, DocHist.TipoDoc, DocHist.NumDoc, DocHist.Serie, DocHist.Entidade, DocHist.TipoDoc, False))
                End If
                contador += 1
                pbar.ReportProgress(contador)
            Next
        Catch ex As Exception
            ApplicationHelper.EstaAGerarDocumentoAgenda = False
            _ErroBarraProgresso = ex.ToString()
            ListaResultados.Add(New ResultadosFaturacao("", "", False, _ErroBarraProgresso, "", "", "", "", "", 0, "", "", "", False))
        Finally
            ' The Finally block always clears the shared generating flag and moves the bar to its
            ' maximum, so the dialog can finish even after an error.
            ApplicationHelper.EstaAGerarDocumentoAgenda = False
            pbar.ReportProgress(MaxProgress)
        End Try

        ApplicationHelper.EstaAGerarDocumentoAgenda = False

    End Sub
    Private Sub ConcluirTarefa()
        ApplicationHelper.EstaAGerarDocumentoAgenda = False

        ' An exception text is shown in its own warning window before the results.
        If _ErroBarraProgresso <> "" Then
            Dim f = New JAvisos
            f.PopulateForm(New List(Of String)({_ErroBarraProgresso}))
            f.ShowDialog()
        End If

        ' A placeholder entry makes sure the results form always has at least one row.
        If ListaResultados.Count = 0 Then
            ListaResultados.Add(New ResultadosFaturacao("", "", True, "Não há resultados", "", "", "", "", "", 0, "", "", "", False))
        End If
        ' The grid is cleared after processing, so the same receipts cannot be selected and
        ' submitted again from this form.
        DGDocumentos.Rows.Clear()
        Dim Fr = New JResultadosFaturacao
        Fr.PopulateForm(ListaResultados, DadosAcesso)
        Fr.ShowDialog()

        RaiseEvent GravouDados()

    End Sub
    Private Sub EstornarRecibo()

        'Criar documentos

        callprogressbar()

    End Sub

    Private Sub Fechar()
        Me.Close()
        Me.Dispose()
    End Sub


    ''' <summary>
    ''' Checks run in a fixed order: rows selected, type chosen, series chosen, series valid for
    ''' type and date, and finally no other generation in progress. The first failed check stops the
    ''' save.
    ''' </summary>
    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click

        _ListaRecibosSel = GetLinhasSelecionadas()

        If _ListaRecibosSel.Count = 0 Then
            MyMsg.W("Indique o(s) documento(s) que pretende estornar")
            Exit Sub
        End If

        If cmbTipoDoc.SelectedItem Is Nothing Then
            MyMsg.W("Indique o tipo de documento")
            Exit Sub
        End If
        If cbSerie.SelectedItem Is Nothing Then
            MyMsg.W("Indique a série")
            Exit Sub
        End If
        ' Passing True shows a message box for an invalid series. The panel is also shown so the
        ' user can reach the series setup.
        If Not SeriesValidas(True) Then
            pnlSeriesInvalidas.Visible = True
            Exit Sub
        End If

        If ApplicationHelper.EstaAGerarDocumentoAgenda Then
            MyMsg.W("Neste momento não é possivel criar documento porque outros documentos estão a ser emitidos por parte de outro utilizador.")
            Exit Sub
        End If

        EstornarRecibo()

    End Sub
    Private Function SeriesValidas(MostrarErro As Boolean) As Boolean

        ' A fresh copy of the access data and series list is read from the service on every call,
        ' and the local DadosAcesso hides the form field of the same name.
        Dim ApiAcessoServico As New Faturacao.API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        Dim DadosAcesso = ApiAcessoServico.[Get](1)
        Dim ListaDeSeries = ApiAcessoServico.GetListaSeriesRecibos()

        Dim ListaTiposDeDoc = DadosAcesso.TipoDocs
        Dim Ano As Integer = DpDataDoc.Value.Year
        Dim Serie As String = ""

        ' If either list is empty, the check fails and only the label is set. No message box is
        ' shown even when MostrarErro is True.
        If ListaTiposDeDoc.Count = 0 Or ListaDeSeries.Count = 0 Then
            Serie = "Não existem séries definidas para o ano " & Ano
            lbErrosSeries.Text = Serie
            Return False
        End If

        Dim Tipo As String = cmbTipoDoc.SelectedValue
        Dim SerieAValidar As String = cbSerie.SelectedValue
        Dim SerieDoc = ListaDeSeries.Find(Function(x) x.TipoDoc = Tipo And x.Serie = SerieAValidar)
        If SerieDoc Is Nothing Then
            Serie = "A série '" & SerieAValidar & "' não é válida para o tipo de documento " & Tipo
            lbErrosSeries.Text = Serie
            If MostrarErro Then
                MyMsg.W(Serie)
            End If
            Return False
        Else
            Dim Data As Date = DpDataDoc.Value.Date
            ' Both ends of the range are included, so a document dated exactly on DataInicial or
            ' DataFinal is accepted.
            If Data >= SerieDoc.DataInicial And Data <= SerieDoc.DataFinal Then
            Else
                Serie = "A série '" & SerieAValidar & "' não é válida para o tipo de documento " & Tipo
                lbErrosSeries.Text = Serie
                If MostrarErro Then
                    MyMsg.W(Serie)
                End If
                Return False
            End If
        End If

        Return True

    End Function
    Private Sub JEstornoRecibos_Load(sender As Object, e As EventArgs) Handles Me.Load
        dirtyWarning.SetWarningControl(BtGravar)
        ' Changes in the grid, such as ticking a checkbox, mark the form as dirty, and the warning
        ' is tied to the save button.
        dirtyWarning.SetControlsToHandlerWhenDirty(New Control() {DGDocumentos})
    End Sub
    Private Sub Refresca()
        Preenche()
    End Sub
    Private Sub PreencheComboSerie()

        Dim ApiAcessoServico As New Faturacao.API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        Dim ListaDeSeries = ApiAcessoServico.GetListaSeriesRecibos()

        Dim Tipo As String = cmbTipoDoc.SelectedValue
        ' Only series whose TipoDoc equals the selected type are listed, so the list is empty
        ' while no type is selected.
        Dim ListaSeries = ListaDeSeries.FindAll(Function(x) x.TipoDoc = Tipo)

        Dim TabelaTemp As New DataTable
        TabelaTemp.Columns.Add("ID", GetType(String))
        TabelaTemp.Columns.Add("Descricao", GetType(String))
        TabelaTemp.AcceptChanges()
        For Each Item In ListaSeries
            TabelaTemp.Rows.Add(Item.Serie, Item.Serie & " - " & Item.DescricaoSerie)
        Next

        TabelaTemp.AcceptChanges()
        cbSerie.DataSource = TabelaTemp
        cbSerie.DisplayMember = ("Descricao")
        cbSerie.ValueMember = "ID"

        Dim faturacaoservice = New FaturacaoService
        DadosAcesso = ApiAcessoServico.[Get](1)
        ' The service picks the default series for the type. If that value is not in the combo's
        ' list, the combo may show no selection.
        Dim Serie = faturacaoservice.GetSeriePorDefeito(DadosAcesso, Tipo)
        cbSerie.SelectedValue = Serie

        ' The invalid-series panel is updated quietly, with no message box, each time the series
        ' list is rebuilt.
        pnlSeriesInvalidas.Visible = Not SeriesValidas(False)

    End Sub

    Private Sub cmbTipoDoc_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbTipoDoc.SelectedValueChanged
        ' Only a change made while the combo has focus refills the series. Changes made in code
        ' during loading are ignored.
        If Not cmbTipoDoc.Focused Then Exit Sub
        PreencheComboSerie()
    End Sub

    Private Sub btConfigurarSeries_Click(sender As Object, e As EventArgs) Handles btConfigurarSeries.Click
        Dim J As New JConfigurarTipoDocs()
        ' When the setup form reports that series changed, the series combo is rebuilt.
        AddHandler J.ConfigurouSeries, AddressOf ConfigurouSeries
        J.PopulateForm()
        J.ShowDialog()
    End Sub
    Private Sub ConfigurouSeries()
        PreencheComboSerie()
    End Sub

    Private Sub cbSerie_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbSerie.SelectedValueChanged
        If Not cbSerie.Focused Then Exit Sub
        pnlSeriesInvalidas.Visible = Not SeriesValidas(False)
    End Sub
    Private Function GetLinhasSelecionadas() As List(Of DocumentoLiquidacao)
        Dim lista As New List(Of DocumentoLiquidacao)
        For i = 0 To DGDocumentos.Rows.Count - 1
            Dim r = DGDocumentos.Rows(i)

            ' The checkbox cell value is converted to Boolean, so an empty cell counts as not
            ' checked.
            Dim v As Boolean = r.Cells(dgChkDoc.Index).Value
            If v Then

                ' TryCast gives Nothing if a row's Tag is not a DocumentoLiquidacao, and that
                ' Nothing is still added to the list.
                Dim docLiqBypass = TryCast(r.Tag, DocumentoLiquidacao)

                lista.Add(docLiqBypass)

            End If
        Next
        Return lista
    End Function

End Class
