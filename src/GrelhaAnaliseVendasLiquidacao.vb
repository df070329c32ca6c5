' Shows a list of sale lines with their settlement state in a grid, and exports the same data as
' Excel, PDF or XLS files or as a printed document. PopulateForm stores the list, the period and
' the access data, then calls Preenche. Preenche fills the grid, builds the DTExcel table and
' raises TotaisCalculados. The Excel button opens an options dialog whose Imprimir event reaches
' EscolheuTipoMapaExcel, which rebuilds DTExcel before GeraExcel copies it into a download.
' Clicking a row's image cell opens a print dialog whose Imprimiu event runs ConfirmouImprimir,
' which prints the document and can email it.
Imports MilaLia.Core
Imports MilaLia.Core.Extensions
Imports MilaLia.Core.Extensions.Data
Imports MilaLia.Core.Web
Imports Faturacao.ExternalServices.Domain
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Forms
Imports System.IO
Imports System.Drawing

Partial Public Class GrelhaAnaliseVendasLiquidacao
    Inherits UserControlBase

    ''' <summary>
    ''' Export table, rebuilt from scratch on every Preenche call; it holds both settlement date
    ''' columns, and GeraExcel drops one of them in a copy.
    ''' </summary>
    Private DTExcel As DataTable
    Private DadosAcesso As AcessoServico
    ''' <summary>
    ''' Each total arrives already formatted with two decimals and the school's currency suffix, so
    ''' handlers receive display text rather than numbers.
    ''' </summary>
    Public Event TotaisCalculados(TotalAnulado As String, TotalNC As String, TotalLiquidado As String, TotalALiquidar As String)
    Private DataInicio As Date
    Private DataFim As Date
    ''' <summary>
    ''' Passed to every MapasService call, so same-year and other-year exports use the same set of
    ''' students.
    ''' </summary>
    Dim _DcAlunos As New Dictionary(Of Integer, DadosAluno)
    ''' <summary>
    ''' Captured once in PopulateForm and passed on to ImprimirDocumentos when a document is
    ''' printed.
    ''' </summary>
    Private ConnIdent As String
    Private _CAE As String
    Private _ProcDataLiq As Boolean

    ''' <summary>
    ''' List given to PopulateForm; exports for the same year as DataFim reuse it instead of
    ''' querying again, and the statistics maps take their reference set from it.
    ''' </summary>
    Private _lstdocs As New List(Of AnaliseVendasLiq)

    ''' <summary>
    ''' Read when the print dialog opens and used later by ConfirmouImprimir, so the print runs at
    ''' the rate current when the row was clicked.
    ''' </summary>
    Private taxaCambio As Double

    ''' <summary>
    ''' Must be called before the Excel button or print cells are used, because those paths rely on
    ''' the fields set here.
    ''' </summary>
    Public Sub PopulateForm(LstDocumentos As List(Of AnaliseVendasLiq), DataInicio As Date, DataTermo As Date, _DadosAcesso As AcessoServico, DcAlunos As Dictionary(Of Integer, DadosAluno), CAE As String, ProcDataLiq As Boolean)
        _lstdocs = LstDocumentos
        _DcAlunos = DcAlunos
        DadosAcesso = _DadosAcesso
        Me.DataInicio = DataInicio
        Me.DataFim = DataTermo
        _CAE = CAE
        _ProcDataLiq = ProcDataLiq
        ConnIdent = ApplicationHelper.CnnIdent()

        Preenche(LstDocumentos, False)
    End Sub

    ''' <summary>
    ''' With ApenasCriaExcel True only DTExcel is rebuilt and the grid, totals and event are left as
    ''' they were, which lets exports use another year's data without replacing what is on screen.
    ''' </summary>
    Public Sub Preenche(LstDocumentos As List(Of AnaliseVendasLiq), ApenasCriaExcel As Boolean)

        DTExcel = New DataTable
        DTExcel.Columns.Add("Data", GetType(String))
        DTExcel.Columns.Add("Dias", GetType(String))
        DTExcel.Columns.Add("Produto", GetType(String))
        DTExcel.Columns.Add("Taxa", GetType(String))
        DTExcel.Columns.Add("IVA", GetType(String))
        DTExcel.Columns.Add("Valor", GetType(String))
        DTExcel.Columns.Add("Documento", GetType(String))
        DTExcel.Columns.Add("Aluno", GetType(String))
        DTExcel.Columns.Add("Num. Proc.", GetType(String))
        DTExcel.Columns.Add("Ano", GetType(String))
        DTExcel.Columns.Add("Turma", GetType(String))
        DTExcel.Columns.Add("Total Doc.", GetType(String))
        DTExcel.Columns.Add("Anulado", GetType(String))
        DTExcel.Columns.Add("Liquidado", GetType(String))
        DTExcel.Columns.Add("Por Liquidar", GetType(String))
        DTExcel.Columns.Add("Data Liq.", GetType(String))
        DTExcel.Columns.Add("Data(s) Liq.", GetType(String))
        DTExcel.Columns.Add(" ", GetType(String))
        DTExcel.AcceptChanges()

        Dim _ImageNC As Gizmox.WebGUI.Common.Resources.AssemblyResourceHandle = (MyResources.GetIcon(MyResourcesIcons.printer))

        BtExcel.Image = MyResources.GetIcon(MyResourcesIcons.printer)

        ' On an export-only pass the grid keeps its rows.
        If ApenasCriaExcel = False Then
            DGDocumentos.Rows.Clear()
        End If

        'Totais do mapa
        Dim Tot As Decimal = 0
        Dim TotA As Decimal = 0
        Dim TotNC As Decimal = 0
        Dim TotLiq As Decimal = 0
        Dim Tot_aLiq As Decimal = 0

        Dim Anuladas As New Dictionary(Of String, Integer)
        For Each Venda In LstDocumentos
            If Not Anuladas.ContainsKey(Venda.Documento) Then
                Anuladas.Add(Venda.Documento, 1)
            Else
                Anuladas(Venda.Documento) += 1
            End If
        Next

        DGDocumentos.Visible = False
        Dim DataBase As New Date(1900, 1, 1)

        Dim RefDoc As String = ""
        Dim ViewBg As Boolean = False
        Dim NrLin As Integer = 0
        Dim AreaBackColor As Color = Color.White
        Dim AreaBackColor2 = Color.Gainsboro
        Dim CorActual As Color = AreaBackColor

        ' Lines of one document are grouped by comparing each Documento with the previous line
        ' only, so the list must keep a document's lines next to each other. A document that
        ' reappears later is coloured and totalled again.
        For Each Info In LstDocumentos
            Dim Dias = Info.Dias.ToString
            Dim TotLiqFormat As String = ""
            Dim TotPendenteFormat As String = ""
            Dim sDataLiq As String = ""
            Dim TotaldocStr As String = Info.TotalDoc.ToString("0.00")
            ' Only the first line of each document adds to the totals and shows the document
            ' values; its later lines show "--". Each document is counted once even when it has
            ' several product lines.
            If RefDoc <> Info.Documento Then

                ' NrLin is tested before it is incremented, so the first document is white, the
                ' second Gainsboro, the third white again, with all lines of a document in the
                ' same colour.
                If NrLin Mod 2 = 0 Then
                    CorActual = AreaBackColor
                Else
                    CorActual = AreaBackColor2
                End If

                RefDoc = Info.Documento

                TotLiqFormat = Info.Liquidado.ToString("0.00")
                TotPendenteFormat = Info.PorLiquidar.ToString("0.00")
                ' A DataLiq equal to 1900-01-01 means there is no settlement date, and the cell is
                ' left empty instead of showing that date.
                sDataLiq = If(Info.DataLiq = DataBase, "", Info.DataLiq.ToString("dd-MM-yyyy"))
                TotaldocStr = Info.TotalDoc.ToString("0.00")

                Tot += Info.TotalDoc
                If Info.Anulado Then
                    TotA += Info.TotalDoc
                End If
                If Info.NC Then
                    TotNC += Info.TotalDoc
                End If
                TotLiq += Info.Liquidado
                Tot_aLiq += Info.PorLiquidar

                NrLin += 1
            Else
                TotLiqFormat = "--"
                TotPendenteFormat = "--"
                sDataLiq = "--"
                TotaldocStr = "--"
            End If

            'preenche datagrid
            If ApenasCriaExcel = False Then
                Dim ano = DGDocumentos.Rows.Add(Info.Data.ToString("dd-MM-yyyy"), Dias, Info.Produto, Info.TaxaIvaProd.ToString("0.00"), Info.ValorIvaProd.ToString("0.00"), Info.Valor.ToString("0.00"), Info.Documento, Info.Aluno, Info.NumeroProcesso, Info.Ano, Info.Turma, TotaldocStr, Info.Anulado, TotLiqFormat, TotPendenteFormat, sDataLiq, _ImageNC)
                Dim R1 As DataGridViewRow = DGDocumentos.Rows(ano)
                R1.Tag = Info
                R1.DefaultCellStyle.BackColor = CorActual
                If Info.Anulado = True Then
                    R1.DefaultCellStyle.ForeColor = Color.Red
                End If
                ' Incobravel is checked after Anulado and also sets red text, so the cell tooltips
                ' are what tells a maintainer the two cases apart.
                If Info.Incobravel Then
                    R1.DefaultCellStyle.ForeColor = Color.Red
                    R1.Cells(dgtDocumento.Index).ToolTipText = "Incobrável"
                    R1.Cells(dgtNumProc.Index).ToolTipText = "Incobrável"
                    R1.Cells(dgtProduto.Index).ToolTipText = "Incobrável"
                    R1.Cells(dgtAno.Index).ToolTipText = "Incobrável"
                    R1.Cells(dgtTotalDoc.Index).ToolTipText = "Incobrável"
                    R1.Cells(dgtDias.Index).ToolTipText = "Incobrável"
                    R1.Cells(dgtDataFat.Index).ToolTipText = "Incobrável"
                End If
            End If

            ' The Excel row writes "Sim" or "--" for the annulled flag where the grid cell
            ' receives the boolean, and adds an extra column that marks uncollectable lines.
            Dim Anulado1 = If(Info.Anulado, "Sim", "--")
            Dim DataRec1 = GetInfoDataRecebimentos(Info, sDataLiq)
            Dim sInobravel = If(Info.Incobravel, "(Incobrável)", "")
            DTExcel.Rows.Add(Info.Data.ToString("dd-MM-yyyy"), Dias, Info.Produto, Info.TaxaIvaProd.ToString("0.00"), Info.ValorIvaProd.ToString("0.00"), Info.Valor.ToString("0.00"), Info.Documento, Info.Aluno, Info.NumeroProcesso, Info.Ano, Info.Turma, TotaldocStr, Anulado1, TotLiqFormat, TotPendenteFormat, sDataLiq, DataRec1, sInobravel)
        Next
        DTExcel.AcceptChanges()

        DGDocumentos.Visible = True

        ' The totals box shows Tot minus TotA. Documents of 100.00 and 40.00 with the second
        ' annulled give Tot 140, TotA 40 and a display of 100.00. TotNC is only reported through
        ' the event.
        If ApenasCriaExcel = False Then
            TxtTotalFaturado.Text = (Tot - TotA).ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
            Dim TotalDocAnulado As String = TotA.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
            Dim TotalNCS As String = TotNC.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
            Dim TotalLiqStr As String = TotLiq.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
            Dim TotaldALiqStr As String = Tot_aLiq.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)

            DGDocumentos.ScrollBars = ScrollBars.Both

            RaiseEvent TotaisCalculados(TotalDocAnulado, TotalNCS, TotalLiqStr, TotaldALiqStr)
        End If
    End Sub

    ''' <summary>
    ''' The text depends on the settlement cell of the line. On a later line of a document ("--") it
    ''' is the first receipt date, or empty when there are none. On a first line with a 10-character
    ''' dd-MM-yyyy date it is the single receipt date, every receipt date joined with "; ", or the
    ''' settlement date itself when there are no receipts. An empty settlement cell gives an empty
    ''' result.
    ''' </summary>
    Private Function GetInfoDataRecebimentos(Info As AnaliseVendasLiq, DataLiquidacaoStr As String) As String
        GetInfoDataRecebimentos = ""
        If DataLiquidacaoStr = "--" Then
            If Info.LstDataRec.Count > 0 Then GetInfoDataRecebimentos = Info.LstDataRec.First.ToString("dd-MM-yyyy")
        ElseIf DataLiquidacaoStr.Length = 10 Then
            If Info.LstDataRec.Count = 1 Then
                GetInfoDataRecebimentos = Info.LstDataRec.First.ToString("dd-MM-yyyy")
            ElseIf Info.LstDataRec.Count > 0 Then
                GetInfoDataRecebimentos = String.Join("; ", Info.LstDataRec.Select(Function(x) x.ToString("dd-MM-yyyy")))
            Else
                GetInfoDataRecebimentos = DataLiquidacaoStr
            End If
        End If
    End Function

    Private Sub BtExcel_Click(sender As System.Object, e As System.EventArgs) Handles BtExcel.Click
        Dim Ops As New JOpcoesEstatisticasVendasLiquid
        AddHandler Ops.Imprimir, AddressOf EscolheuTipoMapaExcel
        ' The dialog opens on the year and month of the end of the loaded period.
        Ops.PopulateForm(DataFim.Year, DataFim.Month)
        Ops.ShowDialog()
    End Sub

    Private Function CarregaInformacao(DataIni As Date, DataFim As Date) As List(Of AnaliseVendasLiq)
        Dim serv As New Faturacao.Web.Services.MapasService
        Return serv.GetAnaliseVendasLiquidacoes(_DcAlunos, DataIni.Date, DataFim.Date, SessionHelper.NIFEscola, _CAE, _ProcDataLiq)
    End Function

    ''' <summary>
    ''' Both Excel types rebuild DTExcel before exporting. If the chosen year differs from DataFim's
    ''' year, the whole chosen year (1 January to 31 December) is loaded from the service, otherwise
    ''' the list already loaded is used. Mes is only passed to the statistics maps.
    ''' </summary>
    Private Sub EscolheuTipoMapaExcel(Ano As Integer, Mes As Integer, Mapa As JOpcoesEstatisticasVendasLiquid.TipoMapa)
        If Mapa = JOpcoesEstatisticasVendasLiquid.TipoMapa.VendasLiq Then
            If Ano <> DataFim.Year Then
                Dim LstGeral = CarregaInformacao(New DateTime(Ano, 1, 1), New DateTime(Ano, 12, 31))
                Preenche(LstGeral, True)
            Else
                Preenche(_lstdocs, True)
            End If
            GeraExcel(False)
        ElseIf Mapa = JOpcoesEstatisticasVendasLiquid.TipoMapa.VendasLiqComDatasRecibos Then
            If Ano <> DataFim.Year Then
                Dim LstGeral = CarregaInformacao(New DateTime(Ano, 1, 1), New DateTime(Ano, 12, 31))
                Preenche(LstGeral, True)
            Else
                Preenche(_lstdocs, True)
            End If
            GeraExcel(True)
        ElseIf Mapa = JOpcoesEstatisticasVendasLiquid.TipoMapa.EstatisticaReceitasPDF Then
            Dim serv As New Faturacao.Web.Services.MapasService
            Dim errormsg = ""
            ' The HashSet removes repeated references, since several lines of one document share a
            ' reference.
            Dim LstRef As New HashSet(Of String)(_lstdocs.Select(Function(x) x.Referencia))
            Dim bytes = serv.GeraPDFEstatisticaReceitas(_DcAlunos, Ano, Mes, SessionHelper.NIFEscola, errormsg, LstRef)
            ' A Nothing result means the service failed. Its own message is shown when it set one,
            ' and a generic one otherwise.
            If bytes Is Nothing Then
                If errormsg <> "" Then
                    MyMsg.W(errormsg)
                Else
                    MyMsg.W("Erro ao criar mapa")
                End If
            Else
                SendFile(bytes, "EstatReceitas.pdf", MilaLia.Core.Shared.DownloadContentType.Pdf)
            End If
        ElseIf Mapa = JOpcoesEstatisticasVendasLiquid.TipoMapa.EstatisticaReceitasXLS Then
            Dim serv As New Faturacao.Web.Services.MapasService
            Dim errormsg As String = ""
            Dim LstRef As New HashSet(Of String)(_lstdocs.Select(Function(x) x.Referencia))
            Dim bytes = serv.GeraExcelEstatisticaReceitas(_DcAlunos, Ano, Mes, SessionHelper.NIFEscola, errormsg, LstRef)
            If bytes Is Nothing Then
                If errormsg <> "" Then
                    MyMsg.W(errormsg)
                Else
                    MyMsg.W("Erro ao criar mapa")
                End If
            Else
                SendFile(bytes, "EstatReceitas.xls", MilaLia.Core.Shared.DownloadContentType.Excel)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The export works on a copy so that DTExcel keeps both date columns for the next export. With
    ''' receipt dates the single "Data Liq." column is removed, otherwise the "Data(s) Liq." column
    ''' is removed.
    ''' </summary>
    Private Sub GeraExcel(ComDatasRecibos As Boolean)
        ' An empty period gives a warning instead of an empty file.
        If DTExcel.Rows.Count = 0 Then
            MyMsg.W("Não existem registos para gerar o ficheiro Excel")
            Exit Sub
        End If

        Dim DTNovo = DTExcel.Copy

        If ComDatasRecibos Then
            Dim ColunaRemover = DTNovo.Columns("Data Liq.")
            DTNovo.Columns.Remove(ColunaRemover)
        Else
            Dim ColunaRemover = DTNovo.Columns("Data(s) Liq.")
            DTNovo.Columns.Remove(ColunaRemover)
        End If

        Dim streamExcel As New MemoryStream
        DTNovo.ToExcelStream(streamExcel)

        Dim bytes As Byte() = streamExcel.ToArray

        If bytes Is Nothing Then
            MyMsg.W("Erro ao criar mapa")
        Else
            SendFile(bytes, "VendasLiquidacao.xls", MilaLia.Core.Shared.DownloadContentType.Excel)
            DTNovo.Clear()
        End If
    End Sub

    Private Sub DGDocumentos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGDocumentos.CellContentClick

        ' A negative row index is a header click, which has no row to print.
        If e.RowIndex < 0 Then
            Exit Sub
        End If

        If e.ColumnIndex = dgImgDoc.Index Then
            Dim rw = DGDocumentos.Rows(e.RowIndex)
            ' Rows are tagged with their AnaliseVendasLiq in Preenche. A row without that tag is
            ' ignored.
            Dim LinhaView = TryCast(rw.Tag, AnaliseVendasLiq)

            If LinhaView Is Nothing Then
                Exit Sub
            End If

            Dim Pass = ""

            Dim opDoc As New JOcoesImpressao()

            Dim RefDoc = LinhaView.Documento

            ' The print dialog receives a list, but only the clicked document is placed in it.
            Dim _LstInfo As New List(Of InfoDocGerado)
            Dim InfoDoc As New InfoDocGerado
            InfoDoc.IDdoc = LinhaView.IdDoc
            InfoDoc.TipoDoc = LinhaView.TipoDoc
            InfoDoc.Numero = LinhaView.NumeroDoc
            InfoDoc.Serie = LinhaView.Serie
            InfoDoc.NifEntidade = LinhaView.NIF
            InfoDoc.CodigoEntidade = LinhaView.NIF
            _LstInfo.Add(InfoDoc)

            taxaCambio = ApplicationHelper.TaxaEuroMeticais

            opDoc.PopulateForm(LinhaView.IdDoc, _LstInfo)

            AddHandler opDoc.Imprimiu, AddressOf ConfirmouImprimir
            opDoc.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Runs when the print dialog confirms. It builds a minimal Documento with its id, type and
    ''' billing NIF, and asks the invoicing service for the PDF.
    ''' </summary>
    Private Sub ConfirmouImprimir(IdDoc As String, TipoDoc As String, IdVia As Integer, EnviarEmail As Boolean, EmailDe As String, LstEmailPara As List(Of String), Assunto As String, Mensagem As String, PapelA5 As Boolean, ComLogotipo As Boolean, NIF As String)

        Dim nomeficheiroOut = "Documento.pdf"
        Dim DadosDocumento As New Documento
        DadosDocumento.IDdoc = IdDoc
        DadosDocumento.TipoDocumento = TipoDoc

        DadosDocumento.Cliente.NIFFaturacao = NIF

        Dim bytes() As Byte = Nothing

        Try

            Dim serv As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)

            Dim errormsg = ""

            ' The call goes through the DocumentosBaseV2 type, and errormsg is filled by the
            ' service but not shown here. A Nothing result gives only the generic message.
            bytes = CType(serv, Faturacao.ExternalServices.WebServiceFaturacao.Documentos.DocumentosBaseV2).ImprimirDocumentos(DadosDocumento, PapelA5, ComLogotipo, "", ConnIdent, IdVia, taxaCambio, errormsg)

            If Not bytes Is Nothing Then
                SendFile(bytes, nomeficheiroOut, MilaLia.Core.Shared.DownloadContentType.Pdf)
            Else
                MyMsg.W("Documento inválido ou não existente")
            End If
        Catch ex As Exception
            MyMsg.W(ex.Message)
        End Try

        If Not bytes Is Nothing Then
            If EnviarEmail Then
                ' Each recipient gets a separate message, and EnviaEmail reports every one. The
                ' first failure shows one error and skips the remaining recipients.
                For Each ParaEmail In LstEmailPara
                    Try
                        EnviaEmail(bytes, EmailDe, ParaEmail, Assunto, Mensagem)
                    Catch ex As Exception
                        MyMsg.W("Erro ao enviar E-Mail")
                        Exit For
                    End Try

                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' The wait cursor is reset in Finally, so an exception from Utils.EnviaEmail still restores
    ''' the cursor before it reaches the caller's Catch.
    ''' </summary>
    Private Sub EnviaEmail(Doc() As Byte, EmailDe As String, EmailPara As String, Assunto As String, Mensagem As String)
        Me.Cursor = Cursors.WaitCursor

        Dim DadosEmail = SessionHelper.DadosEmailAlunos

        Dim erros As String
        Try
            erros = Utils.EnviaEmail(Doc, EmailDe, EmailPara, Assunto, Mensagem, "Documento.pdf", DadosAcesso, DadosEmail)
        Finally
            Me.Cursor = Cursors.Default
        End Try

        ' An empty string from Utils.EnviaEmail means success. Any other text counts as a failure,
        ' and only the generic message is shown.
        If erros = "" Then
            MyMsg.W("Email Enviado")
        Else
            MyMsg.W("Erro ao enviar E-Mail")
        End If
    End Sub
End Class
