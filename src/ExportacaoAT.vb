' A user control with two jobs: exporting a file built by the documents web service for a chosen
' date range and type, and listing and communicating document series to that service. PopulateForm
' must run first, because it stores the AcessoServico that every service call is built from and it
' fills the month, type and state combos. The export path runs from the two button handlers
' through callprogressbar, which copies form values into fields, runs Executar under a progress
' form and then ConcluiuTarefa to show messages and send the file. The series path loads a cached
' list, filters it locally and communicates the ticked rows one at a time after saving
' credentials.
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Web
Imports MilaLia.Core
Imports MilaLia.Core.Data
Imports MilaLia.Core.Shared
Imports Faturacao.API.V1
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.WebServiceFaturacao
Imports Faturacao.ExternalServices.Domain

Public Class ExportacaoAT : Inherits UserControlBase

    Private Acesso As AcessoServico

    Private _ErroBarraProgresso As String
    Private _DataInicio, _DataFim As DateTime
    Private _Tipo As Integer
    Private _Ficheiro As Byte()
    Private _NomeFicheiro As String
    Private _SaftRecibos As Boolean

    Private _lstSeriesComunicacao As List(Of SeriesDocs) = New List(Of SeriesDocs)
    Dim _mensagemSAFT As String = ""

    Public Sub PopulateForm(ByVal a As AcessoServico)
        Acesso = a
        Dim Mes As Integer = Date.Now.Month
        Dim Ano As Integer = Date.Now.Year
        PreencheComboMeses()
        PreencheComboTipo()
        CmbMes.SelectedValue = Mes
        MudaPeriodo(Ano, Mes)
        ' The series group is shown when ComunicaSerie is true for the session's NIFEscola with
        ' TipoDoc.None, or when the session's user-type flag is set.
        grpComunicacaoSeries.Visible = ApplicationHelper.ComunicaSerie(SessionHelper.NIFEscola, TipoDoc.None) OrElse SessionHelper.TipoUtilizadorInovar
        txtUsernameComSerie.Text = ""
        txtSerieComPass.Text = ""
        ' The default series range is the whole current year, and these two pickers also bound the
        ' local filter in FiltraSeriesComunicacao.
        dpDataInicialSer.Value = New DateTime(DateTime.Today.Year, 1, 1)
        dpDataFinalSer.Value = New DateTime(DateTime.Today.Year, 12, 31)
        FillComboEstado()
    End Sub

    ''' <summary>
    ''' Sets the pickers to the first and last day of the month. DaysInMonth handles leap years, so
    ''' February of a leap year ends on day 29.
    ''' </summary>
    Private Sub MudaPeriodo(Ano As Integer, Mes As Integer)
        Dim DI As DateTime = New DateTime(Ano, Mes, 1)
        Dim Dias As Integer = DateTime.DaysInMonth(Ano, Mes)
        Dim DF As DateTime = New DateTime(Ano, Mes, Dias)
        DpInicio.Value = DI
        DpFim.Value = DF
    End Sub

    ''' <summary>
    ''' ID holds the month number 1 to 12, which is read back as SelectedValue and passed to
    ''' MudaPeriodo.
    ''' </summary>
    Private Sub PreencheComboMeses()
        Dim DT As New DataTable
        DT.Columns.Add("ID", GetType(Int32))
        DT.Columns.Add("Descricao", GetType(String))
        DT.AcceptChanges()
        DT.Rows.Add(1, "Janeiro")
        DT.Rows.Add(2, "Fevereiro")
        DT.Rows.Add(3, "Março")
        DT.Rows.Add(4, "Abril")
        DT.Rows.Add(5, "Maio")
        DT.Rows.Add(6, "Junho")
        DT.Rows.Add(7, "Julho")
        DT.Rows.Add(8, "Agosto")
        DT.Rows.Add(9, "Setembro")
        DT.Rows.Add(10, "Outubro")
        DT.Rows.Add(11, "Novembro")
        DT.Rows.Add(12, "Dezembro")
        DT.AcceptChanges()
        CmbMes.DataSource = DT
        CmbMes.DisplayMember = "Descricao"
        CmbMes.ValueMember = "ID"
    End Sub

    ''' <summary>
    ''' The selected ID goes into _Tipo and is passed unchanged to CriarSAFT.
    ''' </summary>
    Private Sub PreencheComboTipo()
        Dim DT As New DataTable
        DT.Columns.Add("ID", GetType(Int32))
        DT.Columns.Add("Descricao", GetType(String))
        DT.AcceptChanges()
        DT.Rows.Add(1, "Simplificado")
        DT.Rows.Add(2, "Normal")
        DT.AcceptChanges()
        CmbTipo.DataSource = DT
        CmbTipo.DisplayMember = "Descricao"
        CmbTipo.ValueMember = "ID"
    End Sub

    Private Sub CmbMes_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbMes.SelectedValueChanged
        ' Ignores changes made by code, such as the binding and the SelectedValue assignment in
        ' PopulateForm, so only a user's pick resets the period. The year is always the current
        ' one.
        If Not CmbMes.Focused Then Return
        If CmbMes.SelectedItem Is Nothing Then Return
        Dim Mes As Integer = CmbMes.SelectedValue
        Dim Ano As Integer = Date.Now.Year
        MudaPeriodo(Ano, Mes)
        ' The range is now a single month, so the whole-year box is cleared.
        ChkAno.Checked = False
    End Sub

    Private Sub btExportarSaft_Click(sender As Object, e As EventArgs) Handles btExportarSaft.Click
        If CmbTipo.SelectedItem Is Nothing Then Return
        ' _SaftRecibos chooses which export CriarSAFT builds. Both buttons share callprogressbar.
        _SaftRecibos = False
        callprogressbar()
    End Sub

    Private Sub btExportarRecibos_Click(sender As Object, e As EventArgs) Handles btExportarRecibos.Click
        If CmbTipo.SelectedItem Is Nothing Then Return
        _SaftRecibos = True
        callprogressbar()
    End Sub

    ''' <summary>
    ''' Executar reads only these fields, so the control values are captured here first. Clearing
    ''' _NomeFicheiro keeps a name from an earlier run from making ConcluiuTarefa send a file.
    ''' </summary>
    Private Sub callprogressbar()
        _DataInicio = DpInicio.Value.Date
        _DataFim = DpFim.Value.Date
        _Tipo = CmbTipo.SelectedValue
        _NomeFicheiro = ""

        Dim pb As TaskBarEx.FrmProgressBar = New TaskBarEx.FrmProgressBar(Guid.NewGuid().ToString(), "A processar")
        ' Executar is passed as the work and ConcluiuTarefa as the completion action.
        pb.Run(Sub() Me.Executar(pb),
               Sub() ConcluiuTarefa())
        pb.ShowDialog()
    End Sub
    ''' <summary>
    ''' The bar runs from 0 to 2. It reports 1 on entry, and the Finally block reports 2 so the bar
    ''' reaches its end even when the call fails. Exceptions are stored as text instead of rethrown,
    ''' and ConcluiuTarefa shows them.
    ''' </summary>
    Private Sub Executar(ByVal pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgresso = ""
        Dim Maximo As Integer = 2
        pbar.SetMinMaxProgressBar(0, Maximo)
        pbar.ReportProgress(1)
        Try
            Try
                Dim WsFact As Documentos.WsFaturacaoDocumentosV2 = New Documentos.WsFaturacaoDocumentosV2(Acesso)
                ' The message and name are cleared before the call so values from an earlier
                ' export do not survive.
                _mensagemSAFT = ""
                _NomeFicheiro = ""
                _Ficheiro = WsFact.CriarSAFT(_DataInicio, _DataFim, _Tipo, _mensagemSAFT, _NomeFicheiro, _SaftRecibos)

            Catch ex As Exception
                _ErroBarraProgresso = ex.ToString
            End Try
        Finally
            pbar.ReportProgress(Maximo)
        End Try
    End Sub

    Private Sub ConcluiuTarefa()
        ' An error takes precedence: nothing else is shown and no file is sent. Otherwise any
        ' service message is shown first, and the file is sent only when both the bytes and the
        ' name are present.
        If _ErroBarraProgresso <> "" Then
            Dim AVisos = New JAvisos()
            AVisos.PopulateForm(New List(Of String) From {_ErroBarraProgresso})
            AVisos.ShowDialog()
        Else
            If _mensagemSAFT <> "" Then
                Dim AVisos = New JAvisos()
                AVisos.PopulateForm(New List(Of String) From {_mensagemSAFT})
                AVisos.ShowDialog()
            End If
            If _Ficheiro Is Nothing Or _NomeFicheiro = "" Then Return
            SendFile(_Ficheiro, _NomeFicheiro, DownloadContentType.Default)
        End If
    End Sub

    Private Sub ChkAno_CheckedChanged(sender As Object, e As EventArgs) Handles ChkAno.CheckedChanged
        If Not ChkAno.Focused Then Return
        ' Checking the box sets the range to the current year. Unchecking leaves the dates as they
        ' are.
        If ChkAno.Checked Then
            Dim Ano As Integer = Date.Today.Year
            DpInicio.Value = New DateTime(Ano, 1, 1)
            DpFim.Value = New DateTime(Ano, 12, 31)
        End If
    End Sub

    Private Sub btBaixo_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub btCima_Click(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Saves the series credentials through the V3 service. On failure it shows the message and
    ''' returns False, which stops ComunicarSeries. On success it blanks the user and password on
    ''' Acesso and persists it with the identity connection string.
    ''' </summary>
    Private Function GravarCredenciais() As Boolean

        Dim WsFact3 = New Documentos.WsFaturacaoDocumentosV3(Acesso)
        Dim rsp As APIResponse(Of String) = WsFact3.SaveCredenciasComunicacaoSerie(New Credenciais(txtUsernameComSerie.Text, txtSerieComPass.Text))
        If Not rsp.Success Then
            MyMsg.W(rsp.Message)
            Return False
        End If

        Acesso.ATserieUser = ""
        Acesso.ATseriePass = ""
        Dim serv As New AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
        serv.Save(Acesso)
        Return True

    End Function

    Private Sub PreencheGridComunicacao(lista As List(Of SeriesDocs))
        DGseriesComunicacoes.Rows.Clear()
        Dim inicio As String
        Dim fim As String
        Dim inativa As String
        For Each C As SeriesDocs In lista
            ' A DataInicial or DataFinal equal to Nothing compares equal to the default DateTime
            ' and is shown as empty.
            inicio = If(C.DataInicial = Nothing, "", C.DataInicial.ToString("dd-MM-yyyy"))
            fim = If(C.DataFinal = Nothing, "", C.DataFinal.ToString("dd-MM-yyyy"))
            inativa = If(C.Inativa, "Sim", "Não")
            Dim Indice As Integer =
                    DGseriesComunicacoes.Rows.Add(C.TipoDoc, C.Serie, inicio, fim, inativa, C.CodigoAT, C.GetDescricaoEstadoComunicacao(), C.RespostaComAT, False)
            DGseriesComunicacoes.Rows(Indice).Tag = C
        Next
    End Sub

    Private Sub btAtualizarListaSeries_Click(sender As Object, e As EventArgs) Handles btAtualizarListaSeries.Click
        ' The cache is reset before the call, so after a failure the local filter works on an
        ' empty list.
        _lstSeriesComunicacao = New List(Of SeriesDocs)
        Dim WsFact3 = New Documentos.WsFaturacaoDocumentosV3(Acesso)
        Dim Rsp As APIResponse(Of List(Of SeriesDocs)) = WsFact3.GetComunicacaoSeries(dpDataInicialSer.Value, dpDataFinalSer.Value)
        If Not Rsp.Success Then
            MyMsg.W(Rsp.Message)
        Else
            _lstSeriesComunicacao = Rsp.Dados
            PreencheGridComunicacao(_lstSeriesComunicacao)
        End If

    End Sub

    Private Function GetSeriesSelecionadas() As List(Of SeriesDocs)
        Dim L As New List(Of SeriesDocs)
        For Each r As DataGridViewRow In DGseriesComunicacoes.Rows
            ' A row counts as selected only when its checkbox cell converts to True.
            If CBool(r.Cells(dgchkSelecionarSer.Index).Value) Then L.Add(CType(r.Tag, SeriesDocs))
        Next
        Return L
    End Function

    Private Sub btComunicarSeries_Click(sender As Object, e As EventArgs) Handles btComunicarSeries.Click
        If txtUsernameComSerie.Text = "" Then
            MyMsg.W("Indique o utilizador para comunicar a série")
            Return
        End If
        If txtSerieComPass.Text = "" Then
            MyMsg.W("Indique a password para comunicar a série")
            Return
        End If
        Dim Series As List(Of SeriesDocs) = GetSeriesSelecionadas()
        If Series.Count = 0 Then
            MyMsg.W("Não indicou as séries que pretende comunicar")
            Return
        End If
        ' The texts are captured before the confirmation, so the callback uses the values present
        ' at click time.
        Dim username As String = txtUsernameComSerie.Text
        Dim pass As String = txtSerieComPass.Text
        MyMsg.YN("Comunicar as séries selecionadas?", Sub() ComunicarSeries(Series, username, pass))
    End Sub

    Private Sub ComunicarSeries(lst As List(Of SeriesDocs), user As String, pass As String)
        If Not GravarCredenciais() Then Return

        Dim WsFact3 = New Documentos.WsFaturacaoDocumentosV3(Acesso)
        Dim Erros As String = ""
        ' Each series is sent in its own call, and the loop stops at the first failure. A
        ' non-empty message counts as a failure even when Success is true.
        For Each ser As SeriesDocs In lst
            Dim Ds As New Domain.DocSerie
            Ds.TipoDoc = ser.TipoDoc
            ' Both type fields receive ser.TipoDoc.
            Ds.TipoDocInovar = ser.TipoDoc
            Ds.Serie = ser.Serie
            Ds.Modulo = ser.Modulo
            Ds.IdExterno = ser.IdExterno
            Ds.DataInicio = ser.DataInicial


            Dim rsp As APIResponse(Of List(Of SeriesDocs)) = WsFact3.ComunicarSeries(New List(Of Domain.DocSerie) From {Ds}, user, pass)
            If rsp.Message <> "" OrElse Not rsp.Success Then
                Erros = If(rsp.Message <> "", rsp.Message, "Erro ao comunicar a série " & ser.Serie)
                Exit For
            End If
        Next
        If Erros <> "" Then
            MyMsg.W(Erros)
        Else
            MyMsg.W("Concluido")
        End If
        ' Reloads the list from the service so the grid shows the updated states.
        btAtualizarListaSeries.PerformClick()
    End Sub

    Private Sub FillComboEstado()
        Dim Estados As Dictionary(Of SeriesDocs.EstadoComunicacao, String) = SeriesDocs.GetEstadosComunicacao()
        Dim DT As New DataTable
        DT.Columns.Add("ID", GetType(Int32))
        DT.Columns.Add("Descricao", GetType(String))
        DT.AcceptChanges()
        ' Each ID is the integer value of an EstadoComunicacao key, and rows follow the
        ' dictionary's key order.
        For Each k As SeriesDocs.EstadoComunicacao In Estados.Keys
            DT.Rows.Add(CInt(k), Estados(k))
        Next
        DT.AcceptChanges()
        cmbEstadoCom.DataSource = DT
        cmbEstadoCom.DisplayMember = "Descricao"
        cmbEstadoCom.ValueMember = "ID"
    End Sub

    Private Sub cmbEstadoCom_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbEstadoCom.SelectedValueChanged
        If Not cmbEstadoCom.Focused Then Return
        FiltraSeriesComunicacao()
    End Sub

    Private Sub FiltraSeriesComunicacao()
        Dim Estado As Integer = cmbEstadoCom.SelectedValue
        ' Filters the cached list without calling the service. It keeps series whose start is on
        ' or after the first picker and whose end is on or before the second. A state of -1
        ' applies no state filter.
        Dim L As List(Of SeriesDocs) = _lstSeriesComunicacao.FindAll(Function(x) x.DataInicial >= dpDataInicialSer.Value AndAlso x.DataFinal <= dpDataFinalSer.Value)
        If Estado <> -1 Then L = L.FindAll(Function(x) x.EstadoCom = Estado)
        PreencheGridComunicacao(L)
    End Sub

    Private Sub dpDataInicialSer_ValueChanged(sender As Object, e As EventArgs) Handles dpDataInicialSer.ValueChanged
        ' The Focused guard stops values set by code, such as those in PopulateForm, from
        ' triggering a refilter.
        If Not dpDataInicialSer.Focused Then Return
        FiltraSeriesComunicacao()
    End Sub

    Private Sub dpDataFinalSer_ValueChanged(sender As Object, e As EventArgs) Handles dpDataFinalSer.ValueChanged
        If Not dpDataFinalSer.Focused Then Return
        FiltraSeriesComunicacao()
    End Sub


    Private Sub txtSerieComPass_Click(sender As Object, e As EventArgs) Handles txtSerieComPass.Click

    End Sub

    Private Sub txtUsernameComSerie_Click(sender As Object, e As EventArgs) Handles txtUsernameComSerie.Click

    End Sub
End Class
