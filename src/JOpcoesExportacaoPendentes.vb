' Builds a spreadsheet of pending document amounts for a set of customers and sends it to the user
' as a download. The caller must run PopulateForm first, which stores the access settings and the
' document list. The OK button then refuses an empty list and passes the grouping checkbox to the
' export routine. The export maps each document type to a nature code, walks the documents grouped
' by tax number, writes either one row per document or up to three summed rows per customer, and
' returns the table as Excel bytes named Pendentes.xls.
Imports Faturacao.Web.ExternalServices.Domain
Imports Faturacao.Web.Services
Imports Telerik.Reporting
Imports System.Drawing.Printing
Imports Telerik.Reporting.Processing
Imports Gizmox.WebGUI.Common
Imports Faturacao.Helpers
Imports System.Web.UI.WebControls
Imports Faturacao.Web.ExternalServices
Imports System.Data
Imports Faturacao.ExternalServices.Domain
Imports MilaLia.Core.Web
Imports MilaLia.Core.Shared

Partial Class JOpcoesExportacaoPendentes
    Inherits FormBase

    Private _ConnIdent As String
    Private _dadosAcesso As AcessoServico
    ''' <summary>
    ''' Documents to export, replaced by PopulateForm; the OK button will not export while this list
    ''' is empty.
    ''' </summary>
    Private _listaDocs As New List(Of DocumentosPendentes)
    Private _listaDocsAll As New List(Of DocumentosPendentes)
    Private _listaResultados As New List(Of String)
    Private _erroBarraProgresso As String = ""

    Private _servMapas As New Services.MapasService

    Public Sub PopulateForm(ByVal acesso As AcessoServico, ByVal listaDocs As List(Of DocumentosPendentes), ByVal listaDocsAll As List(Of DocumentosPendentes))

        _dadosAcesso = acesso
        _ConnIdent = ApplicationHelper.CnnIdent

        _listaDocs = listaDocs
        _listaDocsAll = listaDocsAll

    End Sub

    Private Sub JOpcoesExportacaoPendentes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub BtOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOk.Click

        If _listaDocs.Count = 0 Then
            MyMsg.W("Não existem registos para imprimir")
            Return
        End If

        Dim agrupa As Boolean = chkAgrupar.Checked

        ExportaExcelParaImportacao(agrupa)

    End Sub

    Private Sub ExportaExcelParaImportacao(ByVal agrupa As Boolean)

        Dim dt As New DataTable
        dt.Columns.Add("NIF", GetType(System.String))
        dt.Columns.Add("Nome", GetType(System.String))
        dt.Columns.Add("Processo", GetType(System.String))
        dt.Columns.Add("Descrição", GetType(System.String))
        dt.Columns.Add("Valor", GetType(System.String))
        dt.Columns.Add("Tipo", GetType(System.String))

        dt.AcceptChanges()

        ' Maps each document type code to its nature. TipoDocsCC is copied after TipoDocs, so when
        ' both hold the same code, the TipoDocsCC nature is the one kept.
        Dim ListaTipoDocs As New Dictionary(Of String, String)
        For Each item As ConfigTipoDoc In _dadosAcesso.TipoDocs
            ListaTipoDocs(item.CodTipoDoc) = item.Natureza
        Next
        For Each item As TipoDocNatureza In _dadosAcesso.TipoDocsCC
            ListaTipoDocs(item.TipoDocumento) = item.Natureza
        Next

        ' Distinct tax numbers in first-seen order; each one yields its own block of rows.
        Dim listaNifs As List(Of String) = _listaDocs.Select(Function(x) x.Nif).Distinct.ToList

        ' Only natures "D" and "C" are recognised; types with any other nature fall into the
        ' unclassified group when grouping.
        Dim TiposDebito As List(Of String) = ListaTipoDocs.Where(Function(x) x.Value = "D").Select(Function(k) k.Key).ToList
        Dim TiposCredito As List(Of String) = ListaTipoDocs.Where(Function(x) x.Value = "C").Select(Function(k) k.Key).ToList

        For Each itemNif As String In listaNifs

            Dim listaDocsF As List(Of DocumentosPendentes) = _listaDocs.FindAll(Function(x) x.Nif = itemNif)
            If listaDocsF.Count = 0 Then
                Continue For
            End If

            ' The process number of a customer's first document is used on every row of that
            ' customer, even if later documents carry a different one.
            Dim firstReg As DocumentosPendentes = listaDocsF.First()
            Dim numProc As String = firstReg.NumProcesso

            If agrupa Then

                Dim desc As String = "Valor pendente"

                ' Grouping sums the pending amounts per nature before taking the absolute value.
                ' For example, debits of 100 and -30 give 70, written as "70.00" with type D, and
                ' a credit sum of -50 is written as "50.00" with type C, so the sign survives only
                ' in the Tipo column.
                Dim listaDocsD As List(Of DocumentosPendentes) = listaDocsF.FindAll(Function(x) TiposDebito.Contains(x.TipoDoc))
                If listaDocsD.Count > 0 Then
                    Dim ValorD As Double = listaDocsD.Sum(Function(x) x.Pendente)
                    dt.Rows.Add(firstReg.Nif, firstReg.NomeCliente, numProc, desc, Math.Abs(ValorD).ToString("0.00"), "D")
                End If

                Dim listaDocsC As List(Of DocumentosPendentes) = listaDocsF.FindAll(Function(x) TiposCredito.Contains(x.TipoDoc))
                If listaDocsC.Count > 0 Then
                    Dim ValorC As Double = listaDocsC.Sum(Function(x) x.Pendente)
                    dt.Rows.Add(firstReg.Nif, firstReg.NomeCliente, numProc, desc, Math.Abs(ValorC).ToString("0.00"), "C")
                End If

                ' Documents whose type is neither debit nor credit are summed into one row with an
                ' empty Tipo.
                Dim listaDocsU As List(Of DocumentosPendentes) = listaDocsF.FindAll(Function(x) Not TiposCredito.Contains(x.TipoDoc) AndAlso Not TiposDebito.Contains(x.TipoDoc))
                If listaDocsU.Count > 0 Then
                    Dim ValorU As Double = listaDocsU.Sum(Function(x) x.Pendente)
                    dt.Rows.Add(firstReg.Nif, firstReg.NomeCliente, numProc, desc, Math.Abs(ValorU).ToString("0.00"), "")
                End If

            Else

                For Each itemF As DocumentosPendentes In listaDocsF
                    ' Left keeps at most 35 characters of the document reference and returns
                    ' shorter references whole.
                    Dim Desc As String = "Doc. " & Microsoft.VisualBasic.Left(itemF.Documento, 35)
                    Dim tipo As String = ""
                    ' Types absent from the map get an empty Tipo instead of failing on the
                    ' dictionary lookup.
                    If ListaTipoDocs.ContainsKey(itemF.TipoDoc) Then
                        tipo = ListaTipoDocs(itemF.TipoDoc)
                    End If
                    ' Each amount is written as an absolute value with two decimals, using the
                    ' current culture's decimal separator.
                    dt.Rows.Add(itemF.Nif, itemF.NomeCliente, numProc, Desc, Math.Abs(itemF.Pendente).ToString("0.00"), tipo)
                Next

            End If

        Next

        dt.AcceptChanges()

        ' The finished table is converted to workbook bytes and sent to the browser as an Excel
        ' download.
        Dim bfile() As Byte = Utils.ExportToNewByteArrayExcel_v1(dt)
        SendFile(bfile, "Pendentes.xls", DownloadContentType.Excel)

    End Sub


End Class
