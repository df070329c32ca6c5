' Loads treasury documents from an .xlsx sheet into a grid, lets the user tick rows, and sends
' each ticked document to DocumentosServiceV3 to create a treasury movement. PopulateForm must run
' first, because it loads the service access data in _dadosAcesso that generation uses. Generation
' runs in stages: btGerar validates the selection, a JPassUtilizadorInovar dialog raises
' GravouDados, ConfirmaGerar runs TaskCriarDocumentos under a progress form, and
' ConcluiuCriarDocumentos shows errors and results. The task and the completion step share
' _lstResultados and _errosBarraProgresso.
Imports Faturacao.ExternalServices.Domain
Imports MilaLia.Core.Extensions.Data
Imports MilaLia.Core.Web
Imports TaskBarEx

Public Class CtrMovimentosTesouraria
    Inherits UserControlBase

#Region "Propriedades"
    ''' <summary>
    ''' Documents read from the last spreadsheet; replaced on every file load, and PreencheGrid
    ''' rebuilds the grid from it.
    ''' </summary>
    Private _lstDados As List(Of DocTesouraria) = New List(Of DocTesouraria)
    Private _dadosAcesso As AcessoServico
    ''' <summary>
    ''' One entry per processed document, filled by TaskCriarDocumentos and shown by
    ''' ConcluiuCriarDocumentos; reset at the start of each run.
    ''' </summary>
    Private _lstResultados As List(Of ResultadosFaturacao) = New List(Of ResultadosFaturacao)
    ''' <summary>
    ''' Text of an exception that stopped a run; an empty string means the run had no exception.
    ''' </summary>
    Private _errosBarraProgresso As String = ""
#End Region

#Region "Dados"
    Public Sub PopulateForm()
        Dim apiAcessoServico As New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        ' When the call returns Nothing, an empty AcessoServico is used so later code never
        ' receives Nothing for it.
        _dadosAcesso = apiAcessoServico.Get(1)
        If _dadosAcesso Is Nothing Then _dadosAcesso = New AcessoServico()

        PreencheGrid()
    End Sub
    Private Sub PreencheGrid()
        DGDados.Rows.Clear()

        For Each c As DocTesouraria In _lstDados
            ' Each new row takes the current state of chkMarcar as its tick, so loading a file
            ' while it is checked selects every row; Tag keeps the DocTesouraria so
            ' GetSelecionados can recover it without reading cells.
            Dim row As Integer = DGDados.Rows.Add(c.TipoDocOrig, c.SerieOrig, c.NumDocOrig, c.DataDocOrig.ToString("dd-MM-yyyy HH:mm:ss"), c.Valor, c.ModoPag, c.ContaBancaria, chkMarcar.Checked)
            DGDados.Rows(row).Tag = c
        Next
    End Sub
#End Region

#Region "Botoes"
    Private Sub btFicheiro_Click(sender As Object, e As EventArgs) Handles btFicheiro.Click
        OpenFileDialog1.ShowDialog()
    End Sub
    Private Sub btGerar_Click(sender As Object, e As EventArgs) Handles btGerar.Click
        Dim lst As List(Of DocTesouraria) = GetSelecionados()

        If lst.Count = 0 Then MyMsg.W("Não existem documentos selecionados para criar os movimentos") : Exit Sub

        Dim msg As String = ""

        ' Validation stops at the first document that breaks a rule and reports only that rule, so
        ' a selection with several kinds of problem shows one message per attempt.
        For Each c As DocTesouraria In lst
            If c.ContaBancaria = "" OrElse c.ModoPag = "" Then
                msg = "Existem documentos sem a Conta indicada ou sem ModoPag"
                Exit For
            End If

            If c.IdDocOrig = "" OrElse c.TipoDocOrig = "" OrElse c.SerieOrig = "" OrElse c.Entidade = "" Then
                msg = "Existem documentos que não estão identificados corretamente (TipoDoc, Serie, NumDoc, IdDoc, Entidade)"
                Exit For
            End If

            If c.Valor = 0 Then
                msg = "Existem documentos com o TotalDocumento a zero"
                Exit For
            End If

            If c.ModuloOrig <> "V" AndAlso c.ModuloOrig <> "M" Then
                msg = "Existem documentos cujo modulo é diferente de V ou M"
                Exit For
            End If
        Next

        If msg <> "" Then MyMsg.W(msg) : Exit Sub


        ' ConfirmaGerar is only reached through the GravouDados handler, so if that event is not
        ' raised no movement is created.
        Dim frmJtstemp As New JPassUtilizadorInovar
        frmJtstemp.PopulateForm()
        AddHandler frmJtstemp.GravouDados, Sub()
                                               ConfirmaGerar(lst)
                                           End Sub
        frmJtstemp.ShowDialog()
    End Sub
    Private Sub ConfirmaGerar(lst As List(Of DocTesouraria))
        Dim frm As New TaskBarEx.FrmProgressBar("CriarDocsTesouraria", "Criar movimentos")
        ' Run is given the creation work and ConcluiuCriarDocumentos; the latter reads the result
        ' and error fields the work sets.
        frm.Run(Sub() TaskCriarDocumentos(frm, lst), Sub() ConcluiuCriarDocumentos())
        frm.ShowDialog()
    End Sub
    Private Sub TaskCriarDocumentos(pbar As TaskBarEx.FrmProgressBar, lst As List(Of DocTesouraria))
        'Controlo da barra de progresso
        Dim total As Integer = lst.Count + 1
        pbar.SetMinMaxProgressBar(0, total)
        pbar.ReportProgress(0)
        _errosBarraProgresso = ""
        _lstResultados = New List(Of ResultadosFaturacao)

        Dim ser As New ExternalServices.WebServiceFaturacao.Primavera.DocumentosServiceV3(_dadosAcesso)

        Try
            Dim cont As Integer = 0
            For Each c As DocTesouraria In lst
                Dim resp As ExternalServices.Domain.APIResponse(Of DocTesouraria) = ser.CriaMovimentoTesouraria(c)
                Dim msg As String = resp.Message
                ' The service message is kept unless it is empty and the call succeeded with data,
                ' in which case a fixed success text is used.
                If resp.Message = "" AndAlso resp.Success AndAlso resp.Dados IsNot Nothing Then msg = "Documento criado"

                Dim docCriado As DocTesouraria = resp.Dados

                ' With no document returned, the result is recorded as a failure built from the
                ' original document's fields.
                If docCriado Is Nothing Then
                    _lstResultados.Add(New ResultadosFaturacao("", "", False, msg, "", "Cliente: " & c.Entidade, "", c.IdDocOrig, c.TipoDocOrig, c.NumDocOrig, c.SerieOrig, c.Entidade, c.TipoDocOrig, c.Valor))
                    cont += 1
                    pbar.ReportProgress(cont)
                    Continue For
                End If

                Dim docCriadoFormatado As String = $"{docCriado.TipoDoc} {docCriado.Serie}/{docCriado.NumDoc}"
                _lstResultados.Add(New ResultadosFaturacao("", "", True, msg, "", "Cliente: " & docCriado.Entidade, docCriadoFormatado, docCriado.IdDoc, docCriado.TipoDoc, docCriado.NumDoc, docCriado.Serie, docCriado.Entidade, docCriado.TipoDoc, docCriado.Valor))

                cont += 1
                pbar.ReportProgress(cont)
            Next
        Catch ex As Exception
            ' An exception ends the loop; documents processed earlier keep their results and later
            ' ones get none.
            _errosBarraProgresso = ex.ToString
        Finally
            pbar.ReportProgress(total)
        End Try
    End Sub
    Private Sub ConcluiuCriarDocumentos()
        '2 Passo - Concluir
        If _errosBarraProgresso <> "" Then
            Dim jav As New JAvisos
            jav.PopulateForm(New List(Of String)({_errosBarraProgresso}))
            jav.ShowDialog()
        End If
        ' A placeholder entry means the results form never receives an empty list.
        If _lstResultados.Count = 0 Then _lstResultados.Add(New ResultadosFaturacao("", "", True, "Não há resultados", "", "", "", "", "", 0, "", "", "", False))

        Dim frmJtstemp As New JResultadosFaturacao
        frmJtstemp.PopulateForm(_lstResultados, _dadosAcesso)
        frmJtstemp.ShowDialog()
    End Sub

#End Region

    Private Function GetSelecionados() As List(Of DocTesouraria)
        Dim ret As New List(Of DocTesouraria)

        For Each l As Gizmox.WebGUI.Forms.DataGridViewRow In DGDados.Rows
            'Seleciona apenas os selecionados
            Dim selecionado As Boolean = CBool(l.Cells(dgChkSel.Index).Value)
            If Not selecionado Then Continue For

            ret.Add(DirectCast(l.Tag, DocTesouraria))
        Next

        Return ret
    End Function

#Region "Ficheiros"
    Private Sub OpenFileDialog1_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        ' Only the file name's extension is checked, ignoring case.
        If Not OpenFileDialog1.File.OriginalFileName.EndsWith(".xlsx", StringComparison.OrdinalIgnoreCase) Then MyMsg.W("O ficheiro deve ser no formato excel (.xlsx)") : Exit Sub

        txtFicheiro.Text = OpenFileDialog1.FileName

        Dim ds As DataTable = Utils.LerExcel(OpenFileDialog1.FileName, "xlsx")

        _lstDados = New List(Of DocTesouraria)

        For Each dr As DataRow In ds.Rows
            Dim tipoDoc As String = dr.Try("TipoDoc", "")
            Dim serieDoc As String = dr.Try("Serie", "")
            Dim numeroDoc As String = dr.Try("NumDoc", "")

            Dim dataDocStr As String = dr.Try("Data", "")
            Dim dataDoc As Date
            ' The TryParse result is ignored, so an unparsable date leaves dataDoc at the default
            ' Date value.
            DateTime.TryParse(dataDocStr, dataDoc)

            ' Dots become commas before parsing, so "12.50" becomes "12,50", which is 12.5 under a
            ' culture using a comma decimal separator; text that fails to parse leaves 0, which
            ' btGerar rejects.
            Dim totalStr As String = dr.Try("TotalDocumento", "0").Replace(".", ",")
            Dim total As Double = 0
            Double.TryParse(totalStr, total)

            Dim modoPag As String = dr.Try("ModoPag", "")
            Dim contaBanc As String = dr.Try("Conta", "")

            ' Apostrophes are removed from the entity code.
            Dim entidade As String = dr.Try("Entidade", "").Replace("'", "")

            Dim docId As String = dr.Try("IdDoc", "")
            Dim modulo As String = dr.Try("Modulo", "")

            Dim mov As New DocTesouraria

            mov.ContaBancaria = contaBanc
            mov.DataDocOrig = dataDoc
            mov.Entidade = entidade
            mov.IdDocOrig = docId
            mov.ModoPag = modoPag
            mov.ModuloOrig = modulo
            mov.SerieOrig = serieDoc
            mov.TipoDocOrig = tipoDoc
            mov.Valor = total

            ' The movement to create gets type MOV and reuses the origin series and date.
            mov.TipoDoc = "MOV"
            mov.Serie = serieDoc
            mov.DataDoc = dataDoc
            mov.NumDocOrig = numeroDoc

            _lstDados.Add(mov)
        Next

        PreencheGrid()
    End Sub
    Private Sub chkMarcar_CheckedChanged(sender As Object, e As EventArgs) Handles chkMarcar.CheckedChanged
        ' Only a change made while the checkbox has focus is copied to the rows; the grid is
        ' hidden while every row's tick is set.
        If Not chkMarcar.Focused Then Exit Sub

        DGDados.Visible = False
        For Each l As Gizmox.WebGUI.Forms.DataGridViewRow In DGDados.Rows
            l.Cells(dgChkSel.Index).Value = chkMarcar.Checked
        Next
        DGDados.Visible = True
    End Sub
#End Region

End Class
