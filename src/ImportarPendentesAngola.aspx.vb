' Reads a spreadsheet of outstanding amounts per process into pending-import records and lists
' those for the chosen school year in a grid with checkboxes. After the user confirms, the checked
' records are sent to DocumentosService behind a progress dialog, which builds documents and then
' creates the pending items. The results come back as a downloadable spreadsheet and a summary
' message. LstPendentes holds everything imported, LstDocGravar the confirmed selection and
' ListaResultados the service results, and these are shared between the event handlers and the two
' progress-bar callbacks. PopulateForm must run first, because both document-type combos read from
' the access settings it loads.
Imports System.ComponentModel
Imports System.IO
Imports Faturacao
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao
Imports Faturacao.ExternalServices.WebServiceFaturacao.Clientes
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Extensions.Data
Imports MilaLia.Core.Web
Imports TaskBarEx

Public Class ImportarPendentesAngola
    Inherits UserControlBase
    Private CnnIdent As String = ""
    ''' <summary>
    ''' Access settings that supply TipoDocsCC for both document-type combos; loaded in PopulateForm
    ''' and reloaded by AlterouTipoDocs.
    ''' </summary>
    Private DadosAcesso As Faturacao.ExternalServices.Domain.AcessoServico
    ''' <summary>
    ''' Filled by CriaPendentes inside Executar and read by ConcluirTarefa and the results export;
    ''' CriarPendentes resets it before each run, so a failed run reports no stale results.
    ''' </summary>
    Private ListaResultados As New List(Of ResultadosFaturacao)
    ''' <summary>
    ''' Exception text captured by Executar and appended to the final message in ConcluirTarefa;
    ''' cleared at the start of each run.
    ''' </summary>
    Private _ErroBarraProgresso As String = ""
    Private AnoLetivo As Integer
    Private Msg As String = ""
    ''' <summary>
    ''' Snapshot of the checked grid rows taken in ConfirmouCriar; it is what Executar sends to the
    ''' service.
    ''' </summary>
    Private LstDocGravar As New List(Of DocumentosService.DadosImportacaoPendentes)()
    ''' <summary>
    ''' Every record parsed from the spreadsheet, for all years; the grid shows only a filtered
    ''' subset, and ConcluirTarefa removes processed records so they drop out on the next refresh.
    ''' </summary>
    Private LstPendentes As New List(Of DocumentosService.DadosImportacaoPendentes)
    Private _NIFEscola As String = ""
    Private ListaAnosLetivos As List(Of Integer)
    Private _Utilizador As String = ""
    ''' <summary>
    ''' Document-type codes copied from the combos before a run, so Executar works with the values
    ''' fixed at confirmation.
    ''' </summary>
    Private _TipoDocDebito As String = ""
    Private _TipoDocCredito As String = ""

    Public Sub New()
        ' Esta chamada é exigida pelo designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The list passed in is kept by reference, so PreencheComboAnoLetivo may add default years to
    ''' the caller's own list when it is empty.
    ''' </summary>
    Public Sub PopulateForm(AnoLetivo As Integer, listaAnosLetivos As List(Of Integer))

        Me.ListaAnosLetivos = listaAnosLetivos
        CnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        Dim DadosAcessoSvc As New Faturacao.API.V1.AcessoAoServico(CnnIdent)
        DadosAcesso = DadosAcessoSvc.Get(1)
        ' Falls back to a default instance so the combo fills that follow do not dereference
        ' Nothing.
        If DadosAcesso Is Nothing Then DadosAcesso = New Faturacao.ExternalServices.Domain.AcessoServico()
        Me.AnoLetivo = AnoLetivo
        _NIFEscola = SessionHelper.NIFEscola
        ' Must come after AnoLetivo is assigned, because it may replace a zero year with a default
        ' and then selects it.
        PreencheComboAnoLetivo()

        Dim WsProcessoFaturacao As WsFaturacaoClientes
        WsProcessoFaturacao = New WsFaturacaoClientes(DadosAcesso)
        Dim Erro As String = ""

        PreencheComboTipoDocDebito()
        PreencheComboTipoDocCredito()
        BtImportar.Text = ""
        BtImportar.Image = MyResources.GetIcon(MyResourcesIcons.Excel)
        _Utilizador = Utils.DaNomeUtilizador()

    End Sub

    ''' <summary>
    ''' Debit combo: the ID column holds the document code and the label reads "code - description";
    ''' the selected code becomes _TipoDocDebito and is later matched against result TipoDoc in the
    ''' export.
    ''' </summary>
    Private Sub PreencheComboTipoDocDebito()

        Dim tb As New DataTable()
        tb.Columns.Add("ID", GetType(String))
        tb.Columns.Add("Descricao", GetType(String))
        tb.AcceptChanges()
        Dim lista As List(Of TipoDocNatureza) = DadosAcesso.TipoDocsCC
        Dim listafiltro As List(Of TipoDocNatureza)

        ' Only document types of nature "D" are offered for debit.
        listafiltro = lista.FindAll(Function(x) x.Natureza = "D")

        For Each T In listafiltro
            tb.Rows.Add(T.Documento, T.Documento & " - " & T.Descricao)
        Next
        tb.AcceptChanges()

        cmbTipoDocDeb.DataSource = tb
        cmbTipoDocDeb.DisplayMember = "Descricao"
        cmbTipoDocDeb.ValueMember = "ID"

    End Sub

    ''' <summary>
    ''' Credit counterpart of the debit combo, limited to nature "C"; its selected code becomes
    ''' _TipoDocCredito.
    ''' </summary>
    Private Sub PreencheComboTipoDocCredito()

        Dim tb As New DataTable()
        tb.Columns.Add("ID", GetType(String))
        tb.Columns.Add("Descricao", GetType(String))
        tb.AcceptChanges()
        Dim lista As List(Of TipoDocNatureza) = DadosAcesso.TipoDocsCC
        Dim listafiltro As List(Of TipoDocNatureza)

        listafiltro = lista.FindAll(Function(x) x.Natureza = "C")

        For Each T In listafiltro
            tb.Rows.Add(T.Documento, T.Documento & " - " & T.Descricao)
        Next
        tb.AcceptChanges()

        CmdTipoDocCred.DataSource = tb
        CmdTipoDocCred.DisplayMember = "Descricao"
        CmdTipoDocCred.ValueMember = "ID"
    End Sub

    Private Sub PreencheComboAnoLetivo()

        ' With an empty list, offers the current year and the two before it (Y-2, Y-1, Y) and
        ' enables the combo.
        If ListaAnosLetivos.Count = 0 Then
            CmbAnoLetivo.Enabled = True
            ListaAnosLetivos.AddRange(New Integer() {DateTime.Now.Year - 2, DateTime.Now.Year - 1, DateTime.Now.Year})
        End If

        ' The school year starts in September: in any month before September of year Y the default
        ' is Y-1, and from September on it is Y.
        If AnoLetivo = 0 Then
            AnoLetivo = DateTime.Now.Year
            If DateTime.Now.Month < 9 Then AnoLetivo = DateTime.Now.Year - 1
        End If
        Dim tb As New DataTable()
        tb.Columns.Add("ID", GetType(String))
        tb.Columns.Add("Descricao", GetType(String))
        tb.AcceptChanges()
        For Each ano As Integer In ListaAnosLetivos
            ' The value is the starting year and the label spans two years, e.g. Y shows as
            ' "Y/Y+1".
            tb.Rows.Add(ano, ano & "/" & ano + 1)
        Next
        tb.AcceptChanges()

        CmbAnoLetivo.DataSource = tb
        CmbAnoLetivo.DisplayMember = "Descricao"
        CmbAnoLetivo.ValueMember = "ID"
        CmbAnoLetivo.SelectedValue = AnoLetivo

    End Sub
    ''' <summary>
    ''' Hands Executar to the progress dialog as the work step and ConcluirTarefa as the completion
    ''' step, then shows the dialog modally.
    ''' </summary>
    Private Sub callprogressbar()
        Dim pbar As FrmProgressBar
        _NIFEscola = SessionHelper.NIFEscola
        pbar = New FrmProgressBar(Guid.NewGuid.ToString, "A processar")
        pbar.Run(Sub() Me.Executar(pbar),
            Sub()
                Me.ConcluirTarefa()
            End Sub)
        pbar.ShowDialog()
    End Sub

    ''' <summary>
    ''' Two reported steps (0, 1, 2): build documents from LstDocGravar with the fixed types and
    ''' today's date, then create the pending items. The shared EstaAGerarDocumentoAgenda flag is
    ''' raised meanwhile so ConfirmouCriar blocks a second run, and Finally lowers it on success or
    ''' failure.
    ''' </summary>
    Private Sub Executar(pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgresso = ""

        Dim Total As Integer = 2
        pbar.SetMinMaxProgressBar(0, Total)
        pbar.ReportProgress(0)
        Try
            ApplicationHelper.EstaAGerarDocumentoAgenda = True
            Dim DocServ As New DocumentosService
            Dim List As System.Collections.Generic.List(Of Faturacao.ExternalServices.Domain.Documento)
            List = DocServ.ProcessaDadosImportacaoPendentes(CmbAnoLetivo.SelectedValue, LstDocGravar, _NIFEscola, _Utilizador, _TipoDocDebito, _TipoDocCredito, DateTime.Today, "", "")
            pbar.ReportProgress(1)
            ' Replaces the results only if building succeeded; otherwise the list stays empty as
            ' set by CriarPendentes.
            ListaResultados = DocServ.CriaPendentes(CmbAnoLetivo.SelectedValue, List, _Utilizador)
        Catch ex As Exception
            ' The exception is stored, not rethrown, so ConcluirTarefa still runs and shows its
            ' text.
            _ErroBarraProgresso = ex.ToString
            ApplicationHelper.EstaAGerarDocumentoAgenda = False
        Finally
            ' The bar is always driven to its maximum, even after an exception.
            pbar.ReportProgress(Total)
            ApplicationHelper.EstaAGerarDocumentoAgenda = False
        End Try


    End Sub

    ''' <summary>
    ''' If any result failed, the message gives only the error count; otherwise it gives the success
    ''' count. Checked records are then removed from LstPendentes whatever their individual outcome,
    ''' the results file is sent, the message shown and the grid rebuilt.
    ''' </summary>
    Private Sub ConcluirTarefa()

        Dim ListaErro As List(Of ResultadosFaturacao) = ListaResultados.FindAll(Function(x) x.Sucesso = False)
        Dim ListaSI As List(Of ResultadosFaturacao) = ListaResultados.FindAll(Function(x) x.Sucesso = True)
        Dim Msg As String = ""


        If ListaErro.Count > 0 Then
            Msg = "Foram encontrados (" & ListaErro.Count & ") erros. "
        Else
            Msg = "Foram criados (" & ListaSI.Count & ") documentos com sucesso. "
        End If

        For Each Linha As DataGridViewRow In DGPendentes.Rows
            Dim Escolhido As Boolean = CType(Linha.Cells(0).Value, Boolean)
            If Escolhido = True Then
                ' The row Tag is the same object held in LstPendentes (set in PreencheGrid), so
                ' Remove matches by reference.
                Dim Reg As DocumentosService.DadosImportacaoPendentes = TryCast(Linha.Tag, DocumentosService.DadosImportacaoPendentes)
                LstPendentes.Remove(Reg)
            End If
        Next

        ' The base name is the text before the first dot, e.g. "dados.v2.xlsx" gives "dados" and a
        ' download named "ResultadoImp_dados.xls".
        Dim Partes() = OpenFileDialog1.File.OriginalFileName.Split(New [Char]() {"."c})
        Dim FileName = Partes(0)


        Dim ByteArray() As Byte = CriarExcelComListaResultados()

        SendFile(ByteArray, "ResultadoImp_" & FileName & ".xls", 1)

        Dim Msg2 As String = Msg & "Foi criado um ficheiro excel com o resultado da operação."

        If _ErroBarraProgresso <> "" Then
            Msg2 = Msg2 & vbNewLine & "Excepção: " & _ErroBarraProgresso
        End If

        MyMsg.W(Msg2)

        PreencheGrid()
    End Sub

    ''' <summary>
    ''' The identification column is named "Entidade" instead of "NIF" when the helper reports that
    ''' the school uses the process number as client code. Each result's value goes under "2017" and
    ''' its product description under "2018". TipoMovimento is derived by matching the result's
    ''' TipoDoc against the currently selected debit and credit codes.
    ''' </summary>
    Private Function CriarExcelComListaResultados() As Byte()
        Dim ColunaIdentificacao As String = "NIF"
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then ColunaIdentificacao = "Entidade"
        Dim destinationTable As New DataTable
        destinationTable.Columns.Add("Processo", GetType(String))
        destinationTable.Columns.Add("Nome", GetType(String))
        destinationTable.Columns.Add(ColunaIdentificacao, GetType(String))
        destinationTable.Columns.Add("2017", GetType(String))
        destinationTable.Columns.Add("2018", GetType(String))
        destinationTable.Columns.Add("Sucesso", GetType(String))
        destinationTable.Columns.Add("TipoMovimento", GetType(String))


        destinationTable.AcceptChanges()
        Dim TipoDocD As String = cmbTipoDocDeb.SelectedValue
        Dim TipoDocC As String = CmdTipoDocCred.SelectedValue
        For Each registo In ListaResultados
            Dim Res As String = If(registo.Sucesso, "Sim", "Não")
            Dim TipoDoc As String = ""
            ' Debit is checked first, so if both combos hold the same code the row is marked "D";
            ' a code matching neither leaves the column blank.
            If registo.TipoDoc = TipoDocD Then
                TipoDoc = "D"
            ElseIf registo.TipoDoc = TipoDocC Then
                TipoDoc = "C"
            End If

            destinationTable.Rows.Add(registo.NumeroProcesso, registo.NomeEntidade, registo.Nif, registo.Valor, registo.DescricaoProd, Res, TipoDoc)
        Next
        destinationTable.AcceptChanges()

        '  -- Write table to the stream.
        Dim strem As New MemoryStream
        destinationTable.ToExcelStream(strem)
        ' ToArray returns the whole buffer regardless of the stream position left by the write.
        Return strem.ToArray

    End Function

    ''' <summary>
    ''' Re-reads the selected types, clears earlier results and starts the progress-bar run.
    ''' </summary>
    Private Sub CriarPendentes()
        _TipoDocDebito = cmbTipoDocDeb.SelectedValue
        _TipoDocCredito = CmdTipoDocCred.SelectedValue
        ListaResultados = New List(Of ResultadosFaturacao)
        callprogressbar()

    End Sub
    ''' <summary>
    ''' Rebuilds the grid from LstPendentes. Each new row's checkbox starts with the "select all"
    ''' state, Save is enabled only when rows exist, and the total is recalculated.
    ''' </summary>
    Private Sub PreencheGrid()


        DGPendentes.Rows.Clear()

        ' Keeps records whose description contains the selected year as text, e.g. year 2018
        ' matches the descriptions created from the "2018" column.
        Dim Novos = From x In LstPendentes Where x.DescricaoLinha.Contains(CInt(CmbAnoLetivo.SelectedValue).ToString)


        For Each P In Novos
            Dim NovaLinha As Integer = DGPendentes.Rows.Add(ChkSelTodos.Checked, P.NumProcesso, P.Nome, P.Nif,
                                                              P.ValorSIva, P.DescricaoLinha, P.TipoMovimento)
            DGPendentes.Rows(NovaLinha).Tag = P
        Next

        If DGPendentes.Rows.Count = 0 Then
            BtGravar.Enabled = False
        Else
            BtGravar.Enabled = True
        End If


        CalculaTotal()

    End Sub

    ''' <summary>
    ''' Sums ValorSIva of checked rows, skipping rows whose checkbox cell is read-only, and shows
    ''' two decimals, e.g. 10.5 and 4.25 give 14.75 in the current culture's format. The grid is
    ''' hidden while looping.
    ''' </summary>
    Private Sub CalculaTotal()
        DGPendentes.Visible = False
        Dim Total As Decimal = 0
        For Each Linha As DataGridViewRow In DGPendentes.Rows
            If Linha.Cells(dgChkCriar.Index).ReadOnly = True Then Continue For

            Dim Escolhido As Boolean = CType(Linha.Cells(0).Value, Boolean)
            If Escolhido = True Then
                Dim Reg As DocumentosService.DadosImportacaoPendentes = TryCast(Linha.Tag, DocumentosService.DadosImportacaoPendentes)
                Total += CDec(Reg.ValorSIva)
            End If
        Next
        DGPendentes.Visible = True
        TxtTotal.Text = Total.ToString("0.00")


    End Sub

    ''' <summary>
    ''' Same sum as CalculaTotal, converted from Decimal to Double on return.
    ''' </summary>
    Private Function DevTotalParaDocumentos() As Double
        Dim Total As Decimal = 0
        For Each Linha As DataGridViewRow In DGPendentes.Rows
            If Linha.Cells(dgChkCriar.Index).ReadOnly = True Then Continue For

            Dim Escolhido As Boolean = CType(Linha.Cells(0).Value, Boolean)
            If Escolhido = True Then
                Dim Reg As DocumentosService.DadosImportacaoPendentes = TryCast(Linha.Tag, DocumentosService.DadosImportacaoPendentes)
                Total += CDec(Reg.ValorSIva)
            End If
        Next
        Return Total
    End Function

    ''' <summary>
    ''' Counts checked rows, including those with a read-only checkbox.
    ''' </summary>
    Private Function DevNumLinhasSeleccionadas() As Integer
        Dim total As Integer = 0
        For Each Linha As DataGridViewRow In DGPendentes.Rows
            Dim Escolhido As Boolean = CType(Linha.Cells(0).Value, Boolean)
            If Escolhido = True Then
                total += 1
            End If
        Next
        Return total
    End Function

    ''' <summary>
    ''' Returns the checked, editable rows' records in grid order; the grid is hidden during the
    ''' loop.
    ''' </summary>
    Private Function GetLinhasParaDocumentos() As List(Of DocumentosService.DadosImportacaoPendentes)
        DGPendentes.Visible = False
        Dim ListaGravar As New List(Of DocumentosService.DadosImportacaoPendentes)

        For Each Linha As DataGridViewRow In DGPendentes.Rows
            If Linha.Cells(dgChkCriar.Index).ReadOnly = True Then Continue For

            Dim Escolhido As Boolean = CType(Linha.Cells(0).Value, Boolean)
            If Escolhido = True Then
                Dim Reg As DocumentosService.DadosImportacaoPendentes = TryCast(Linha.Tag, DocumentosService.DadosImportacaoPendentes)
                ListaGravar.Add(Reg)
            End If
        Next
        DGPendentes.Visible = True
        Return ListaGravar
    End Function

    ''' <summary>
    ''' ConfirmouCriar runs only if the user answers yes.
    ''' </summary>
    Private Sub BtGravar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtGravar.Click
        MyMsg.YN("Deseja criar documentos com base nos registos selecionados?", AddressOf ConfirmouCriar)
    End Sub

    ''' <summary>
    ''' Validates in order: year chosen, rows selected, a debit type if any row is "D", a credit
    ''' type if any row is "C", positive total, no generation already running, then service
    ''' warnings. Each failure shows a warning and stops; with no warnings the connection is tested
    ''' before the run starts.
    ''' </summary>
    Private Sub ConfirmouCriar()

        Dim BD As New DocumentosService

        If CmbAnoLetivo.SelectedItem Is Nothing OrElse CInt(CmbAnoLetivo.SelectedValue) = 0 Then
            MyMsg.W("Indique o ano letivo")
            Exit Sub
        End If

        LstDocGravar = GetLinhasParaDocumentos()

        If LstDocGravar.Count = 0 Then
            MyMsg.W("Indique as linhas que pretende usar para criar pendentes")
            Exit Sub
        End If

        _TipoDocDebito = cmbTipoDocDeb.SelectedValue
        _TipoDocCredito = CmdTipoDocCred.SelectedValue

        If String.IsNullOrEmpty(_TipoDocDebito) AndAlso LstDocGravar.Exists(Function(x) x.TipoMovimento = "D") Then
            MyMsg.W("Existem dados para importar a débito onde o tipo de documento não é válido")
            Exit Sub
        End If

        If String.IsNullOrEmpty(_TipoDocCredito) AndAlso LstDocGravar.Exists(Function(x) x.TipoMovimento = "C") Then
            MyMsg.W("Existem dados para importar a débito onde o tipo de documento não é válido")
            Exit Sub
        End If

        ' The check is on the selection's net total, e.g. 50 and -60 give -10 and are rejected.
        Dim total As Decimal = LstDocGravar.Sum(Function(x) CDec(x.ValorSIva))
        If total <= 0 Then
            MyMsg.W("O total deve ser superior a zero")
            Exit Sub
        End If

        ' The flag is shared through ApplicationHelper and raised by Executar for the length of a
        ' run.
        If ApplicationHelper.EstaAGerarDocumentoAgenda = True Then
            MyMsg.W("Neste momento não é possivel criar documento porque outros documentos estão a ser emitidos por parte de outro utilizador.")
            Exit Sub

        End If
        Dim ListaAvisos As List(Of String) = BD.ValidaDadosImportacaoPendentes(CmbAnoLetivo.SelectedValue, LstDocGravar, False)

        ' Service warnings are shown in their own dialog and block creation; the user must change
        ' the selection and confirm again.
        If ListaAvisos.Count > 0 Then
            Dim JAdd As New JAvisos
            JAdd.PopulateForm(ListaAvisos)
            JAdd.ShowDialog()

        Else
            Dim Erro As String = ""
            If Utils.TestarLigacao(Erro) = False Then
                MyMsg.W(Erro)
                Exit Sub
            End If

            CriarPendentes()

        End If

    End Sub

    Private Sub DGPendentes_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGPendentes.CellContentClick


        ' Header clicks come with RowIndex -1 and are ignored.
        If e.RowIndex < 0 Then Exit Sub

        ' Only the checkbox column affects the selected total.
        If e.ColumnIndex = 0 Then
            CalculaTotal()

        End If
    End Sub

#Region "Importar"
    Private Sub BtImportar_Click(sender As Object, e As EventArgs) Handles BtImportar.Click

        OpenFileDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' The extension is the last dot-separated part, compared case-insensitively: "a.b.XLSX" is
    ''' accepted, and a name without a dot is rejected. The sheet's rows then replace LstPendentes,
    ''' and each row yields up to two records.
    ''' </summary>
    Private Sub OpenFileDialog1_FileOk(sender As Object, e As CancelEventArgs) Handles OpenFileDialog1.FileOk
        Dim Partes() = OpenFileDialog1.File.OriginalFileName.Split(New [Char]() {"."c})
        Dim TipoFicheiro As String
        If Partes.Length < 2 Then
            MyMsg.W("São permitidos apenas Ficheiros do tipo Excel")
            Exit Sub
        Else
            TipoFicheiro = Partes(Partes.Length - 1).ToUpper
            If (TipoFicheiro <> "XLS") And (TipoFicheiro <> "XLSX") Then
                MyMsg.W("São permitidos apenas Ficheiros do tipo Excel")
                Exit Sub
            End If
        End If

        Dim DT As DataTable = Utils.LerExcel(OpenFileDialog1.FileName, TipoFicheiro)


        LstPendentes = New List(Of DocumentosService.DadosImportacaoPendentes)
        Try

            For Each row As DataRow In DT.Rows

                ' A missing process defaults to "0"; non-numeric text leaves Proc at 0, but the
                ' original text is still passed as the third argument.
                Dim Processo As String = DataRows.Try(Of String)(row, "Processo", "0")
                Dim Proc As Integer = 0
                If IsNumeric(Processo) Then
                    Proc = CInt(Processo)
                End If
                Dim Nome As String = DataRows.Try(Of String)(row, "Nome", "")
                ' Dots become commas before CDec, which parses with the current culture; under a
                ' comma-decimal culture "12.50" becomes 12.5.
                Dim ValorAnoAnterior As String = DataRows.Try(Of String)(row, "2017", "").Replace(".", ",")
                Dim ValorAnoActual As String = DataRows.Try(Of String)(row, "2018", "").Replace(".", ",")
                Dim TeValorAnoAnterior As Boolean = False
                Dim TeValorAnoActual As Boolean = False

                If Not String.IsNullOrEmpty(ValorAnoAnterior) Then
                    TeValorAnoAnterior = True
                End If

                If Not String.IsNullOrEmpty(ValorAnoActual) Then
                    TeValorAnoActual = True
                End If

                If TeValorAnoAnterior = True Then
                    ' Every imported record is created as a debit ("D") with a description naming
                    ' its source column.
                    LstPendentes.Add(New DocumentosService.DadosImportacaoPendentes(Proc, Nome, Processo, "", "", "", "", 0, CDec(ValorAnoAnterior), "importação sige 2017", "D"))
                End If

                If TeValorAnoActual = True Then
                    LstPendentes.Add(New DocumentosService.DadosImportacaoPendentes(Proc, Nome, Processo, "", "", "", "", 0, CDec(ValorAnoActual), "importação sige 2018", "D"))
                End If

            Next

        Catch ex As Exception
            MyMsg.W(ex.Message)
        End Try

        PreencheGrid()
        Exit Sub

    End Sub

    Private Sub ChkSelTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSelTodos.CheckedChanged
        ' Reacts only while the checkbox has focus, i.e. to a user click, so programmatic changes
        ' do not overwrite per-row choices.
        If Not ChkSelTodos.Focused Then Exit Sub

        DGPendentes.Visible = False
        For Each Linha As DataGridViewRow In DGPendentes.Rows
            ' Read-only checkbox cells keep their value.
            If Linha.Cells(dgChkCriar.Index).ReadOnly = True Then Continue For

            Linha.Cells(dgChkCriar.Index).Value = ChkSelTodos.Checked
        Next
        DGPendentes.Visible = True
        CalculaTotal()
    End Sub

#End Region


    ''' <summary>
    ''' Opens the document-type editor; when it saves, AlterouTipoDocs reloads the types.
    ''' </summary>
    Private Sub btAdicionarTipoDoc_Click(sender As Object, e As EventArgs) Handles btAdicionarTipoDoc.Click

        Dim frm As New JEditarTipoDocumentoCC()
        AddHandler frm.GravouDados, AddressOf AlterouTipoDocs
        frm.PopulateForm()
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Reloads the access record and rebuilds both combos, which resets their selections to the
    ''' refreshed lists.
    ''' </summary>
    Private Sub AlterouTipoDocs()
        Dim DadosAcessoSvc As New Faturacao.API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
        DadosAcesso = DadosAcessoSvc.Get(1)

        PreencheComboTipoDocDebito()
        PreencheComboTipoDocCredito()
    End Sub
End Class
