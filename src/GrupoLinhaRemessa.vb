' Shows grouped bank-remittance lines in a grid and marks each line by how its receipts compare
' with the document total. The grid also lets the user create a receipt for an unreceipted line or
' delete a line. PopulateForm must run first: it sets the connection string, the agenda service,
' the line list and the receipt dictionary, and it stores each line in its row's Tag. The click
' handler reads that Tag. It either opens the receipt dialog, whose GravouDados event leads to
' CriouRecibo and then GravouRecibo, or it asks for confirmation before RemoverLinha removes the
' line and raises ApagouLinha.
Imports Faturacao
Imports Faturacao.Web.DGV
Imports Gizmox.WebGUI.Forms
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Services.Agendas

Public Class GrupoLinhaRemessa : Inherits MilaLia.Core.Web.UserControlBase
    ''' <summary>
    ''' Stays empty until PopulateForm reads it from the "IdentificacaoCnnStr" connection string;
    ''' the click handler and CriouRecibo build their API objects with it.
    ''' </summary>
    Private CnnIdent As String = ""
    ''' <summary>
    ''' Holds the caller's own list reference, so removals made by RemoverLinha are visible to the
    ''' caller as well.
    ''' </summary>
    Private LstAgrupada As List(Of LinhasRemessasBanc)
    Private ApiGenda As AgendaService
    Private baseUrl As String = ""
    Public LarguraLVpai As Integer = MyBase.Width
    Private EmailDaEscola As String
    Private LinhaRemessaEscolhida As LinhasRemessasBanc
    ''' <summary>
    ''' PopulateForm and the click handler both test this dictionary by the line's IDDocOrig; an
    ''' entry with an empty list counts as having no receipts.
    ''' </summary>
    Private DcIdsDocsRecibos As Dictionary(Of String, List(Of Global.Faturacao.ExternalServices.Domain.LinhasLiquidacao))  'Dictionary of Documentos associados a recibos (Agenda.ID, Recibos)
    ''' <summary>
    ''' Raised by CriouRecibo only after the results dialog has been closed.
    ''' </summary>
    Event GravouRecibo()
    ''' <summary>
    ''' Raised by RemoverLinha with the line taken from the row's Tag.
    ''' </summary>
    Event ApagouLinha(ByVal Linha As LinhasRemessasBanc)
    ''' <summary>
    ''' Together with the administrator flag, decides whether the delete column is shown and whether
    ''' a click on it does anything.
    ''' </summary>
    Public UtInovar As Boolean

    ''' <summary>
    ''' Rebuilds the grid from scratch on each call. When the list has items the dictionary must not
    ''' be Nothing, because ContainsKey is called on it for every line.
    ''' </summary>
    Public Overloads Sub PopulateForm(ByVal ListaAgrupada As List(Of LinhasRemessasBanc), DcIdsDocsRecibos As Dictionary(Of String, List(Of Global.Faturacao.ExternalServices.Domain.LinhasLiquidacao)), UtilizadorInovar As Boolean)
        CnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString()
        ApiGenda = New AgendaService()
        UtInovar = UtilizadorInovar
        Me.DcIdsDocsRecibos = DcIdsDocsRecibos
        LstAgrupada = ListaAgrupada
        DGListaRemessa.Rows.Clear()
        ' A Nothing list leaves an empty grid at a fixed height of 42, but the fields above have
        ' already been replaced.
        If LstAgrupada Is Nothing Then Me.Height = 42 : Exit Sub
        'Icones-----
        Dim icoADD = MyResources.GetIcon(MyResourcesIcons.add)
        Dim icoOK = MyResources.GetIcon(MyResourcesIcons.okVerde)
        dgImgRemover.Image = MyResources.GetIcon(MyResourcesIcons.delete)
        Dim icoAVISO = MyResources.GetIcon(MyResourcesIcons.alert)
        '-----------
        dgImgRemover.Visible = If(SessionHelper.TipoUtilizadorProgramaAdministrador, True, UtilizadorInovar)
        For Each lr In LstAgrupada
            Dim nLinha = 0
            ' Four outcomes: receipts whose total differs (yellow row, alert icon), receipts whose
            ' total matches (OK icon), no receipts with code "0000" (add icon), and no receipts
            ' with another code (no icon).
            If DcIdsDocsRecibos.ContainsKey(lr.IDDocOrig) Then  'Valide os documentos que possuem recibos associados
                Dim TemRecibo = DcIdsDocsRecibos(lr.IDDocOrig).Count > 0 'and see if they match...
                If TemRecibo Then
                    Dim lstNomesRecibos = DcIdsDocsRecibos(lr.IDDocOrig)
                    Dim NomesRec = String.Join(",", lstNomesRecibos.Select(Function(x) x.GetNomeDocRecibo))
                    ' Example: receipts of 50 against a document total of 80 give 50 <> 80, so the
                    ' row turns yellow and lists the receipt names in its tooltip.
                    Dim TotalRecibos As Double = Utils.Arredonda(lstNomesRecibos.Sum(Function(x) x.ValorRecebido), 2) 'We will make a sum of all the receipts associated and test it to the total of the documents
                    If TotalRecibos <> Utils.Arredonda(lr.TotalDocumento, 2) Then
                        nLinha = DGListaRemessa.Rows.Add(lr.NomeCliente, _
                                                         lr.NIF, _
                                                         lr.GetNomeDocOrigem, _
                                                         lr.Mandato, _
                                                         lr.IBAN, _
                                                         lr.SwiftBIC, _
                                                         lr.DescricaoReversao, _
                                                         lr.EstadoCobranca, _
                                                         lr.TotalDocumento.ToString("F") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola),
                                                         icoAVISO)
                        DGListaRemessa.Rows(nLinha).DefaultCellStyle.BackColor = System.Drawing.Color.Yellow
                        DGListaRemessa.Rows(nLinha).Cells(dgImgRec.Index).ToolTipText = "O total do(s) recibo(s) associado(s) não corresponde(m) ao total do documento. " & NomesRec
                        ' The click handler exits on this read-only flag, so a mismatched row can
                        ' never open the receipt dialog.
                        DGListaRemessa.Rows(nLinha).Cells(dgImgRec.Index).ReadOnly = True
                    Else
                        nLinha = DGListaRemessa.Rows.Add(lr.NomeCliente, _
                                                         lr.NIF, _
                                                         lr.GetNomeDocOrigem, _
                                                         lr.Mandato, _
                                                         lr.IBAN, _
                                                         lr.SwiftBIC, _
                                                         lr.DescricaoReversao, _
                                                         lr.EstadoCobranca, _
                                                         lr.TotalDocumento.ToString("F") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola),
                                                         icoOK)
                        ' The tooltip holds the receipt names from GetNomeDocRecibo, joined by
                        ' commas.
                        DGListaRemessa.Rows(nLinha).Cells(dgImgRec.Index).ToolTipText = NomesRec
                    End If
                Else
                    ' Reached when the document's entry exists but its receipt list is empty, so
                    ' it is handled exactly like a document without an entry.
                    If lr.CodigoReversao = "0000" Then  'Ask for receipt
                        nLinha = DGListaRemessa.Rows.Add(lr.NomeCliente, _
                                                         lr.NIF, _
                                                         lr.GetNomeDocOrigem, _
                                                         lr.Mandato, _
                                                         lr.IBAN, _
                                                         lr.SwiftBIC, _
                                                         lr.DescricaoReversao, _
                                                         lr.EstadoCobranca, _
                                                         lr.TotalDocumento.ToString("F") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola),
                                                         icoADD)
                        DGListaRemessa.Rows(nLinha).Cells(dgImgRec.Index).ToolTipText = "Criar Recibo"
                    Else
                        ' No icon is passed here, and the click handler rejects these lines anyway
                        ' because their code is not "0000".
                        nLinha = DGListaRemessa.Rows.Add(lr.NomeCliente, _
                                                         lr.NIF, _
                                                         lr.GetNomeDocOrigem, _
                                                         lr.Mandato, _
                                                         lr.IBAN, _
                                                         lr.SwiftBIC, _
                                                         lr.DescricaoReversao, _
                                                         lr.EstadoCobranca, _
                                                         lr.TotalDocumento.ToString("F") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola))
                    End If
                End If
            Else    'Ask for receipt
                If lr.CodigoReversao = "0000" Then
                    nLinha = DGListaRemessa.Rows.Add(lr.NomeCliente, _
                                                        lr.NIF, _
                                                        lr.GetNomeDocOrigem, _
                                                        lr.Mandato, _
                                                        lr.IBAN, _
                                                        lr.SwiftBIC, _
                                                        lr.DescricaoReversao, _
                                                        lr.EstadoCobranca, _
                                                        lr.TotalDocumento.ToString("F") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola),
                                                        icoADD)
                Else
                    nLinha = DGListaRemessa.Rows.Add(lr.NomeCliente, _
                                                        lr.NIF, _
                                                        lr.GetNomeDocOrigem, _
                                                        lr.Mandato, _
                                                        lr.IBAN, _
                                                        lr.SwiftBIC, _
                                                        lr.DescricaoReversao, _
                                                        lr.EstadoCobranca, _
                                                        lr.TotalDocumento.ToString("F") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola))
                End If
            End If
            ' The click handler and RemoverLinha both recover the line object from this Tag;
            ' removal relies on it being the same instance held in LstAgrupada.
            DGListaRemessa.Rows(nLinha).Tag = lr    'Disponibilizar a linha
            ' Only these two states receive a tooltip; every other state leaves the cell without
            ' one.
            If lr.EstadoCobranca = "FRST" Then
                DGListaRemessa.Rows(nLinha).Cells(dgtEstadoCobranca.Index).ToolTipText = "Primeiro Envio. Ativação do débito direto"
            End If
            If lr.EstadoCobranca = "RCUR" Then
                DGListaRemessa.Rows(nLinha).Cells(dgtEstadoCobranca.Index).ToolTipText = "Envio recorrente"
            End If
        Next
        ' The height is 23 per line plus 45, so 4 lines give 4*23+45 = 137.
        Me.Height = ((LstAgrupada.Count * 23) + 45)
        AlteraNomesControlos()
    End Sub

    Private Sub AlteraNomesControlos()
        dgtNIF.HeaderText = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
    End Sub

    Public Event AtualizarLista()


#Region "EVENTOS GRID"

    ''' <summary>
    ''' The same click event serves two columns: the receipt column opens receipt creation and the
    ''' delete column asks for confirmation before removing.
    ''' </summary>
    Private Sub DGListaRemessa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGListaRemessa.CellContentClick
        If e.ColumnIndex = dgImgRec.Index Then               'Clickou num recibo
            ' The line is read from the current row's Tag rather than from e.RowIndex.
            Dim Rw = DGListaRemessa.CurrentRow
            If Rw Is Nothing Then Exit Sub
            Dim linhaRemessa = TryCast(Rw.Tag, LinhasRemessasBanc)
            If linhaRemessa Is Nothing Then Exit Sub
            LinhaRemessaEscolhida = linhaRemessa
            ' These guards repeat the rules used when the grid was filled. Only code "0000" lines
            ' without any receipt in the dictionary and without a read-only cell reach receipt creation.
            If linhaRemessa.CodigoReversao <> "0000" Then Exit Sub                                   'Se já tem erro não faz nada
            ' An entry for the document stops here only when its receipt list is not empty.
            If DcIdsDocsRecibos.ContainsKey(linhaRemessa.IDDocOrig) AndAlso DcIdsDocsRecibos(linhaRemessa.IDDocOrig).Count > 0 Then Exit Sub  'Se já tem recibos emitidos Não cria recibo
            If Rw.Cells(dgImgRec.Index).ReadOnly Then Exit Sub
            'Get Documento
            '----------------------------------------------------
            Dim ageDocOrigem As DBASE.Models.Agenda.Agenda = ApiGenda.GetAgendaIdDoc(linhaRemessa.IDDocOrig)
            If ageDocOrigem Is Nothing Then Exit Sub
            If ageDocOrigem.ID = 0 Then Exit Sub
            ' These API objects need CnnIdent, so the click only works after PopulateForm has run.
            Dim apir As New Global.Faturacao.API.V1.ResponsaveisFinanceiros(CnnIdent)
            Dim drc As Dictionary(Of Integer, Responsavel) = apir.GetDc
            Dim ap As New Global.Faturacao.API.V1.AcessoAoServico(CnnIdent)

            ' When Get(1) returns Nothing, a new AcessoServico is used instead, so the dialogs
            ' always receive an object.
            Dim AcServ As AcessoServico = ap.Get(1)
            If AcServ Is Nothing Then AcServ = New AcessoServico
            Dim JR As New JRecebimentos
            ' The dialog is populated first, then the pending value is made editable, and only
            ' then is it filtered to this line's document type, series and number.
            JR.PopulateForm(AcServ, ageDocOrigem, drc)
            JR.DeixaEditarValorPendente = True
            JR.FiltraDocumento(linhaRemessa.TipoDocOrig, linhaRemessa.SerieOrig, linhaRemessa.NumeroOrig)
            ' A new dialog is created on every click, so each instance gets its own handler that
            ' forwards the saved results to CriouRecibo.
            AddHandler JR.GravouDados, AddressOf CriouRecibo
            JR.ShowDialog()
        End If

        ' The permission test is repeated here so that a click has no effect for users who should
        ' not see the column.
        If e.ColumnIndex = dgImgRemover.Index And (UtInovar Or SessionHelper.TipoUtilizadorProgramaAdministrador) Then
            Dim RowAremover = DGListaRemessa.Rows(e.RowIndex)
            ' RemoverLinha is passed as the callback, with the clicked row as its argument.
            MyMsg.YN("Deseja Eliminar?", AddressOf RemoverLinha, RowAremover)

        End If
    End Sub

    ''' <summary>
    ''' Shows the results modally and raises GravouRecibo only after that dialog closes, so
    ''' listeners update once the user has dismissed it.
    ''' </summary>
    Private Sub CriouRecibo(LstResult As System.Collections.Generic.List(Of ResultadosFaturacao))
        Dim ap As New Global.Faturacao.API.V1.AcessoAoServico(CnnIdent)
        Dim AcServ As AcessoServico = ap.Get(1)
        If AcServ Is Nothing Then AcServ = New AcessoServico
        Dim rr As New JResultadosRecibos
        rr.PopulateForm(AcServ, LstResult)
        rr.ShowDialog()

        RaiseEvent GravouRecibo()
    End Sub

    ''' <summary>
    ''' Row must be a DataGridViewRow, because its Tag is read without a Nothing check.
    ''' </summary>
    Private Sub RemoverLinha(Row As Object)
        Dim Rw = TryCast(Row, DataGridViewRow)
        Dim linha = TryCast(Rw.Tag, LinhasRemessasBanc)
        If linha Is Nothing Then Exit Sub
        ' The grid row is removed only when the line was actually found in and removed from
        ' LstAgrupada, which keeps the grid and the list in step.
        If LstAgrupada.Remove(linha) Then DGListaRemessa.Rows.Remove(Rw)
        ' Raised whenever the Tag held a line, even if that line was not in the list.
        RaiseEvent ApagouLinha(linha)
    End Sub

#End Region

End Class
