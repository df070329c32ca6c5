' The project's own screen, missing from src (Faturacao.Web.ImportarPendentes): "Utilitários > Importar pendentes" of
' MenuContasCorrentes and "Processamento > Importar Pendentes" of MenuFaturacaoDiversos. Reads from an Excel file
' each student's amounts owed (or in credit) (Processo, Nome, NIF, Morada, Código Postal, Localidade, País, IVA,
' Valor, Descrição, Tipo D/C) and creates the pending current account documents in the chosen school year through
' DocumentosService (ValidaDadosImportacaoPendentes, ProcessaDadosImportacaoPendentes, CriaPendentes).
' General version of ImportarPendentesAngola.
Imports System.ComponentModel
Imports System.Data
Imports System.IO
Imports Gizmox.WebGUI.Forms
Imports Faturacao.ExternalServices.Domain
Imports MilaLia.Core.Extensions.Data
Imports TaskBarEx

''' <summary>
''' Reading the Excel file fills LstPendentes and the grid, and the user ticks rows. ConfirmouCriar
''' validates and runs Executar in a progress window, and ConcluirTarefa sends a results file and
''' drops the handled rows.
''' </summary>
Public Class ImportarPendentes
    Inherits MilaLia.Core.Web.UserControlBase

#Region "Variáveis"

    Private CnnIdent As String = ""
    Private DadosAcesso As AcessoServico
    Private ListaResultados As New List(Of ResultadosFaturacao)
    ''' <summary>
    ''' Message of an exception thrown in Executar, shown by ConcluirTarefa and cleared at the start
    ''' of each run.
    ''' </summary>
    Private _ErroBarraProgresso As String = ""
    Private AnoLetivo As Integer
    Private ListaAnosLetivos As New List(Of Integer)
    ''' <summary>
    ''' Every row read from the last file that is still waiting; ConcluirTarefa removes the handled
    ''' ones.
    ''' </summary>
    Private LstPendentes As New List(Of DocumentosService.DadosImportacaoPendentes)
    ''' <summary>
    ''' Snapshot of the ticked rows taken in ConfirmouCriar, which Executar and ConcluirTarefa both
    ''' use.
    ''' </summary>
    Private LstDocGravar As New List(Of DocumentosService.DadosImportacaoPendentes)
    Private _NIFEscola As String = ""
    Private _Utilizador As String = ""
    Private _TipoDocDebito As String = ""
    Private _TipoDocCredito As String = ""
    ''' <summary>
    ''' Year read in ConfirmouCriar, so the background task uses a field rather than the combo.
    ''' </summary>
    Private _AnoEscolhido As Integer
    Private _NomeFicheiro As String = ""

#End Region

#Region "Construtor e preenchimento"

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Falls back to an empty AcessoServico when there is no access data, and copies the year list
    ''' so the default years added later do not change the caller's list.
    ''' </summary>
    Public Sub PopulateForm(AnoLetivo As Integer, ListaAnosLetivos As List(Of Integer))
        CnnIdent = ApplicationHelper.GetCnnStrIdent()
        DadosAcesso = New Faturacao.API.V1.AcessoAoServico(CnnIdent).Get(1)
        If DadosAcesso Is Nothing Then DadosAcesso = New AcessoServico
        Me.AnoLetivo = AnoLetivo
        Me.ListaAnosLetivos = New List(Of Integer)(If(ListaAnosLetivos, New List(Of Integer)))
        _NIFEscola = SessionHelper.NIFEscola
        _Utilizador = Utils.DaNomeUtilizador()

        PreencheComboAnoLetivo()
        PreencheComboTipoDoc(cmbTipoDocDeb, "D")
        PreencheComboTipoDoc(CmbTipoDocCred, "C")
        LstPendentes = New List(Of DocumentosService.DadosImportacaoPendentes)
        PreencheGrid()
    End Sub

    ''' <summary>
    ''' Lists the current account types whose Natureza matches, "D" for debit and "C" for credit;
    ''' with no TipoDocsCC the combo is empty.
    ''' </summary>
    Private Sub PreencheComboTipoDoc(Combo As ComboBox, Natureza As String)
        Dim tb As New DataTable()
        tb.Columns.Add("ID", GetType(String))
        tb.Columns.Add("Descricao", GetType(String))
        If DadosAcesso.TipoDocsCC IsNot Nothing Then
            For Each T In DadosAcesso.TipoDocsCC.FindAll(Function(x) x.Natureza = Natureza)
                tb.Rows.Add(T.Documento, T.Documento & " - " & T.Descricao)
            Next
        End If
        tb.AcceptChanges()
        Combo.DataSource = tb
        Combo.DisplayMember = "Descricao"
        Combo.ValueMember = "ID"
    End Sub

    Private Sub PreencheComboAnoLetivo()
        ' Without a list of years the last three are shown. The school year starts in September.
        If ListaAnosLetivos.Count = 0 Then
            ListaAnosLetivos.AddRange(New Integer() {Date.Now.Year - 2, Date.Now.Year - 1, Date.Now.Year})
        End If
        If AnoLetivo = 0 Then
            AnoLetivo = Date.Now.Year
            If Date.Now.Month < 9 Then AnoLetivo = Date.Now.Year - 1
        End If
        Dim tb As New DataTable()
        tb.Columns.Add("ID", GetType(Integer))
        tb.Columns.Add("Descricao", GetType(String))
        For Each ano As Integer In ListaAnosLetivos
            ' Each year is shown with the next one, so 2023 appears as "2023/2024" while the value
            ' stays 2023.
            tb.Rows.Add(ano, ano & "/" & (ano + 1))
        Next
        tb.AcceptChanges()
        CmbAnoLetivo.DataSource = tb
        CmbAnoLetivo.DisplayMember = "Descricao"
        CmbAnoLetivo.ValueMember = "ID"
        CmbAnoLetivo.SelectedValue = AnoLetivo
    End Sub

#End Region

#Region "Importar"

    Private Sub BtImportar_Click(sender As Object, e As EventArgs) Handles BtImportar.Click
        OpenFileDialog1.ShowDialog()
    End Sub

    Private Sub OpenFileDialog1_FileOk(sender As Object, e As CancelEventArgs) Handles OpenFileDialog1.FileOk
        ' The extension is the part after the last dot, so "a.b.xlsx" gives XLSX, and a name
        ' without a dot is rejected; only the first part is kept for the results file name.
        Dim Partes() = OpenFileDialog1.File.OriginalFileName.Split(New Char() {"."c})
        If Partes.Length < 2 Then
            MyMsg.W("São permitidos apenas Ficheiros do tipo Excel")
            Exit Sub
        End If
        Dim TipoFicheiro As String = Partes(Partes.Length - 1).ToUpper
        If TipoFicheiro <> "XLS" AndAlso TipoFicheiro <> "XLSX" Then
            MyMsg.W("São permitidos apenas Ficheiros do tipo Excel")
            Exit Sub
        End If
        _NomeFicheiro = Partes(0)

        ' Rows are read by column header name, and each load replaces the previous list even if
        ' the reading fails.
        Dim DT As DataTable = Utils.LerExcel(OpenFileDialog1.FileName, TipoFicheiro)
        LstPendentes = New List(Of DocumentosService.DadosImportacaoPendentes)
        Try
            For Each row As DataRow In DT.Rows
                ' A Processo that is missing or not numeric gives 0.
                Dim Processo As String = DataRows.Try(Of String)(row, "Processo", "0")
                Dim Proc As Integer = 0
                If IsNumeric(Processo) Then Proc = CInt(Processo)
                Dim Valor As Decimal = LerDecimal(DataRows.Try(Of String)(row, "Valor", ""))
                ' Rows whose Valor is zero, empty or unreadable are skipped.
                If Valor = 0 Then Continue For
                Dim Tipo As String = DataRows.Try(Of String)(row, "Tipo", "D").Trim.ToUpper
                ' Any Tipo other than "C", empty included, is treated as debit.
                If Tipo <> "C" Then Tipo = "D"
                ' The arguments follow the constructor's order, which differs from the file's
                ' column order: Código Postal and País come before Morada.
                LstPendentes.Add(New DocumentosService.DadosImportacaoPendentes(Proc,
                                    DataRows.Try(Of String)(row, "Nome", ""),
                                    DataRows.Try(Of String)(row, "NIF", ""),
                                    DataRows.Try(Of String)(row, "Código Postal", ""),
                                    DataRows.Try(Of String)(row, "País", ""),
                                    DataRows.Try(Of String)(row, "Morada", ""),
                                    DataRows.Try(Of String)(row, "Localidade", ""),
                                    CDbl(LerDecimal(DataRows.Try(Of String)(row, "IVA", "0"))),
                                    CDbl(Valor),
                                    DataRows.Try(Of String)(row, "Descrição", "Importação de pendentes"),
                                    Tipo))
            Next
        Catch ex As Exception
            ' An exception stops the reading at that row; rows read before it stay in the list and
            ' are shown.
            MyMsg.W(ex.Message)
        End Try
        PreencheGrid()
    End Sub

    ''' <summary>Value of a cell with a decimal point or comma ("12.50" or "12,50").</summary>
    Private Function LerDecimal(Texto As String) As Decimal
        Dim Valor As Decimal = 0
        If String.IsNullOrEmpty(Texto) Then Return 0
        ' Commas become points and the text is parsed with the invariant culture, so "12,50" and
        ' "12.50" both give 12.50; text that still fails to parse gives 0.
        Decimal.TryParse(Texto.Trim.Replace(",", "."), Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, Valor)
        Return Valor
    End Function

    Private Sub PreencheGrid()
        DGPendentes.Rows.Clear()
        For Each P In LstPendentes
            ' Each new row takes its tick from the select-all box.
            Dim NovaLinha As Integer = DGPendentes.Rows.Add(ChkSelTodos.Checked, P.NumProcesso, P.Nome, P.Nif, P.ValorSIva.ToString("0.00"),
                                                           P.TaxaIva, P.DescricaoLinha, P.TipoMovimento)
            DGPendentes.Rows(NovaLinha).Tag = P
        Next
        ' Saving is enabled only when the grid has rows.
        BtGravar.Enabled = DGPendentes.Rows.Count > 0
        CalculaTotal()
    End Sub

    Private Sub CalculaTotal()
        ' Totals the ticked rows with credits subtracted, so a debit of 100 and a credit of 30
        ' give 70.00.
        Dim Total As Decimal = GetLinhasParaDocumentos().Sum(Function(x) If(x.TipoMovimento = "C", -CDec(x.ValorSIva), CDec(x.ValorSIva)))
        TxtTotal.Text = Total.ToString("0.00")
    End Sub

    ''' <summary>
    ''' Returns the tagged records of the ticked rows, in grid order.
    ''' </summary>
    Private Function GetLinhasParaDocumentos() As List(Of DocumentosService.DadosImportacaoPendentes)
        Dim ListaGravar As New List(Of DocumentosService.DadosImportacaoPendentes)
        For Each Linha As DataGridViewRow In DGPendentes.Rows
            If CType(Linha.Cells(dgChkCriar.Index).Value, Boolean) Then
                Dim Reg = TryCast(Linha.Tag, DocumentosService.DadosImportacaoPendentes)
                If Reg IsNot Nothing Then ListaGravar.Add(Reg)
            End If
        Next
        Return ListaGravar
    End Function

    Private Sub DGPendentes_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGPendentes.CellContentClick
        If e.RowIndex < 0 Then Exit Sub
        If e.ColumnIndex = dgChkCriar.Index Then CalculaTotal()
    End Sub

    Private Sub ChkSelTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSelTodos.CheckedChanged
        For Each Linha As DataGridViewRow In DGPendentes.Rows
            ' Ticks or unticks every row, then the total is recomputed.
            Linha.Cells(dgChkCriar.Index).Value = ChkSelTodos.Checked
        Next
        CalculaTotal()
    End Sub

#End Region

#Region "Criar pendentes"

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        ' All the checks run only after the user confirms.
        MyMsg.YN("Deseja criar documentos com base nos registos selecionados?", AddressOf ConfirmouCriar)
    End Sub

    Private Sub ConfirmouCriar()
        ' The checks run in order: year, ticked rows, a type for each kind present, the busy flag,
        ' the service validation, then the connection test; any failure ends the call with a
        ' message.
        If CmbAnoLetivo.SelectedItem Is Nothing OrElse CInt(CmbAnoLetivo.SelectedValue) = 0 Then
            MyMsg.W("Indique o ano letivo")
            Exit Sub
        End If
        LstDocGravar = GetLinhasParaDocumentos()
        If LstDocGravar.Count = 0 Then
            MyMsg.W("Indique as linhas que pretende usar para criar pendentes")
            Exit Sub
        End If
        _TipoDocDebito = CStr(cmbTipoDocDeb.SelectedValue)
        _TipoDocCredito = CStr(CmbTipoDocCred.SelectedValue)
        ' A missing type blocks the run only when ticked rows of that kind exist, so credit-only
        ' rows need no debit type.
        If String.IsNullOrEmpty(_TipoDocDebito) AndAlso LstDocGravar.Exists(Function(x) x.TipoMovimento = "D") Then
            MyMsg.W("Existem dados para importar a débito onde o tipo de documento não é válido")
            Exit Sub
        End If
        If String.IsNullOrEmpty(_TipoDocCredito) AndAlso LstDocGravar.Exists(Function(x) x.TipoMovimento = "C") Then
            MyMsg.W("Existem dados para importar a crédito onde o tipo de documento não é válido")
            Exit Sub
        End If
        If ApplicationHelper.EstaAGerarDocumentoAgenda Then
            MyMsg.W("Neste momento não é possivel criar documento porque outros documentos estão a ser emitidos por parte de outro utilizador.")
            Exit Sub
        End If

        _AnoEscolhido = CInt(CmbAnoLetivo.SelectedValue)
        ' Any warning shows the list in JAvisos and nothing is created.
        Dim ListaAvisos As List(Of String) = New DocumentosService().ValidaDadosImportacaoPendentes(_AnoEscolhido, LstDocGravar, True)
        If ListaAvisos.Count > 0 Then
            Dim JAdd As New JAvisos
            JAdd.PopulateForm(ListaAvisos)
            JAdd.ShowDialog()
            Exit Sub
        End If

        Dim Erro As String = ""
        If Not Utils.TestarLigacao(Erro) Then
            MyMsg.W(Erro)
            Exit Sub
        End If

        ' Reset before the task, so a run that fails early reports no stale results.
        ListaResultados = New List(Of ResultadosFaturacao)
        _NIFEscola = SessionHelper.NIFEscola
        Dim pbar As New FrmProgressBar(Guid.NewGuid.ToString, "A processar")
        ' Executar is the work and ConcluirTarefa runs on completion.
        pbar.Run(Sub() Executar(pbar), Sub() ConcluirTarefa())
        pbar.ShowDialog()
    End Sub

    Private Sub Executar(pbar As FrmProgressBar)
        _ErroBarraProgresso = ""
        ' Two steps: build the documents, then create them. The busy flag blocks other issuing
        ' meanwhile and is always cleared in Finally, even on an exception.
        Dim Total As Integer = 2
        pbar.SetMinMaxProgressBar(0, Total)
        pbar.ReportProgress(0)
        Try
            ApplicationHelper.EstaAGerarDocumentoAgenda = True
            Dim DocServ As New DocumentosService
            Dim Lista As List(Of Documento) = DocServ.ProcessaDadosImportacaoPendentes(_AnoEscolhido, LstDocGravar, _NIFEscola, _Utilizador,
                                                                                      _TipoDocDebito, _TipoDocCredito, Date.Today, "", "")
            pbar.ReportProgress(1)
            ' If building the documents throws, ListaResultados stays empty and only the exception
            ' message is reported.
            ListaResultados = DocServ.CriaPendentes(_AnoEscolhido, Lista, _Utilizador)
        Catch ex As Exception
            _ErroBarraProgresso = ex.Message
        Finally
            ApplicationHelper.EstaAGerarDocumentoAgenda = False
            pbar.ReportProgress(Total)
        End Try
    End Sub

    ''' <summary>
    ''' Errors take precedence in the message: with any failure only the error count is given,
    ''' otherwise the number created.
    ''' </summary>
    Private Sub ConcluirTarefa()
        Dim ListaErro = ListaResultados.FindAll(Function(x) Not x.Sucesso)
        Dim ListaSI = ListaResultados.FindAll(Function(x) x.Sucesso)
        Dim Msg As String
        If ListaErro.Count > 0 Then
            Msg = "Foram encontrados (" & ListaErro.Count & ") erros. "
        Else
            Msg = "Foram criados (" & ListaSI.Count & ") documentos com sucesso. "
        End If

        ' Handled lines leave the list, whether they succeeded or not (the result is in the Excel file).
        For Each Reg In LstDocGravar
            ' Removal is by reference; the records are the same objects tagged on the grid rows,
            ' which came from LstPendentes.
            LstPendentes.Remove(Reg)
        Next

        ' The results file is named after the imported file, so "pendentes.xlsx" gives
        ' "ResultadoImp_pendentes.xls".
        SendFile(CriarExcelComListaResultados(), "ResultadoImp_" & _NomeFicheiro & ".xls", 1)
        Msg &= "Foi criado um ficheiro excel com o resultado da operação."
        If _ErroBarraProgresso <> "" Then Msg &= vbNewLine & "Excepção: " & _ErroBarraProgresso
        MyMsg.W(Msg)
        PreencheGrid()
    End Sub

    Private Function CriarExcelComListaResultados() As Byte()
        Dim ColunaIdentificacao As String = "NIF"
        ' The identification column is titled "Entidade" when IsNIF_NumProcessoCodigoCliente is
        ' true for the school, but it still holds registo.Nif.
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then ColunaIdentificacao = "Entidade"
        Dim dt As New DataTable
        dt.Columns.Add("Processo", GetType(String))
        dt.Columns.Add("Nome", GetType(String))
        dt.Columns.Add(ColunaIdentificacao, GetType(String))
        dt.Columns.Add("Valor", GetType(String))
        dt.Columns.Add("Descrição", GetType(String))
        dt.Columns.Add("Documento", GetType(String))
        dt.Columns.Add("Criado", GetType(String))
        dt.Columns.Add("Mensagem", GetType(String))
        For Each registo In ListaResultados
            dt.Rows.Add(registo.NumeroProcesso, registo.NomeEntidade, registo.Nif, registo.Valor, registo.DescricaoProd,
                        registo.Documento, If(registo.Sucesso, "Sim", "Não"), registo.Mensagem)
        Next
        dt.AcceptChanges()
        ' The table is written to an in-memory stream and its bytes are returned for SendFile.
        Dim strem As New MemoryStream
        dt.ToExcelStream(strem)
        Return strem.ToArray
    End Function

    Private Sub btAdicionarTipoDoc_Click(sender As Object, e As EventArgs) Handles btAdicionarTipoDoc.Click
        Dim frm As New JEditarTipoDocumentoCC()
        AddHandler frm.GravouDados, AddressOf AlterouTipoDocs
        frm.PopulateForm()
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' After a type is saved, the access data is read again and both type combos are rebuilt so the
    ''' new type can be chosen.
    ''' </summary>
    Private Sub AlterouTipoDocs()
        DadosAcesso = New Faturacao.API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent()).Get(1)
        PreencheComboTipoDoc(cmbTipoDocDeb, "D")
        PreencheComboTipoDoc(CmbTipoDocCred, "C")
    End Sub

#End Region

End Class
