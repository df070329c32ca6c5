' Lists the credit notes of one agenda in a grid and lets the user print an issued one as a PDF,
' optionally emailing it. PopulateForm stores the agenda, pupil, guardians and access data, then
' Preenche fills the grid and puts each row's document in its Tag. A click on the print image
' reads that Tag and opens the print-options dialog, whose Imprimiu event calls ConfirmouImprimir.
' That handler asks the web service for the PDF, sends it to the browser and emails it to each
' chosen address. The exchange rate is read in ImprimirNc and reused when printing is confirmed.
Imports System.Drawing
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.DBASE.Models.Documentos
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.Web.EntidadesCache
Imports Faturacao.Web.Services
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Web.Components
Imports MilaLia.Core.Shared

Public Class JListaNotasCredito
    Private DadosAcesso As AcessoServico
    Private Agenda As Agenda
    Private DcResponsaveis As Dictionary(Of Integer, Responsavel)
    Private Aluno As DadosAluno
    Dim Timer1 As Timer
    Dim TimerCount As Integer = 0
    Dim ApiAgenda As AgendaService
    ''' <summary>
    ''' Looked up by agenda line guid in Preenche, so a matching entry's message replaces "Em
    ''' Espera..." on a document not yet issued.
    ''' </summary>
    Dim ListaErros As List(Of DocRequestInfo)
    Dim dadosEmail As DadosEmailAlunos
    Dim ConnIdent As String
    ''' <summary>
    ''' Set in ImprimirNc and read later by ConfirmouImprimir, so it holds the rate from when the
    ''' dialog was opened.
    ''' </summary>
    Private taxaCambio As Double

    Public Sub PopulateForm(Acesso As AcessoServico, Agenda As Agenda, DcResponsaveis As Dictionary(Of Integer, Responsavel), Aluno As DadosAluno)
        ConnIdent = ApplicationHelper.CnnIdent
        dadosEmail = SessionHelper.DadosEmailAlunos
        Me.Agenda = Agenda
        ' With no agenda the form stays empty and DadosAcesso stays Nothing, which is why
        ' BtRefrescar_Click checks both before refreshing.
        If Agenda Is Nothing Then Exit Sub
        BtRefrescar.Image = MyResources.GetIcon(MyResourcesIcons.Refrescar)
        Me.Aluno = Aluno
        Me.DcResponsaveis = DcResponsaveis
        DadosAcesso = Acesso
        ApiAgenda = New AgendaService
        ListaErros = New List(Of DocRequestInfo)
        AlteraNomesControlos()
        Preenche()
        TimerCount = 0
    End Sub

    Private Sub AlteraNomesControlos()
        dgtContribuinte.HeaderText = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
    End Sub


    ''' <summary>
    ''' Rebuilds the grid from scratch each time, so it is used both for the first load and for
    ''' refresh.
    ''' </summary>
    Private Sub Preenche()
        dgImgImprimir.Image = StylerInit.ImgPrintCellDG
        DGNotasCredito.Rows.Clear()
        Dim DService As New DocumentosVendaService()
        DadosAcesso.GetTiposDocsNotaCredito()
        Dim LstNc = DService.GetDocumentosAgenda(Agenda.ID, DadosAcesso.GetTiposDocsNotaCredito().ToList())
        For Each Doc In LstNc
            Dim NomeEntidade = ""
            ' The name shown is the pupil's if the NIFs match, otherwise the first guardian with
            ' that NIF, otherwise blank.
            If Aluno.Nif = Doc.NIFEntidade Then
                NomeEntidade = Aluno.Nome
            Else
                Dim ResponsavelEmponta = DcResponsaveis.Where(Function(x) x.Value.Nif = Doc.NIFEntidade).FirstOrDefault()
                If ResponsavelEmponta.Value IsNot Nothing Then NomeEntidade = ResponsavelEmponta.Value.NomeResponsavel
            End If
            Dim Linha As Integer = 0
            ' A document with an agenda line guid but no external id has not been issued yet. It
            ' is shown in blue with a minus sign and no print tooltip. For example, a ValorTotal
            ' of 25 shows as "-25.00" followed by the school's currency.
            If Doc.LinhaGuid <> "" And Doc.ExternalIDdoc = "" Then
                Dim DocEmErro = ListaErros.Find(Function(x) x.LinhaAgGuid = Doc.LinhaGuid)
                Dim StrErro = "Em Espera..."
                If DocEmErro IsNot Nothing Then StrErro = DocEmErro.Mensagem
                Linha = DGNotasCredito.Rows.Add(StrErro, Doc.DataDocumento.Value.ToString("dd-MM-yyyy"), NomeEntidade, Doc.NIFEntidade, "-" + Doc.ValorTotal.ToString("0.00") + " " + ApplicationHelper.GetMoeda(SessionHelper.NIFEscola))
                DGNotasCredito.Rows(Linha).DefaultCellStyle.ForeColor = Color.CornflowerBlue
            Else
                Dim Descricao = Doc.GetDescricaoDoc
                Linha = DGNotasCredito.Rows.Add(Descricao, Doc.DataDocumento.Value.ToString("dd-MM-yyyy"), NomeEntidade, Doc.NIFEntidade, Doc.ValorTotal.ToString("0.00") + " " + ApplicationHelper.GetMoeda(SessionHelper.NIFEscola))
                DGNotasCredito.Rows(Linha).Cells(dgImgImprimir.Index).ToolTipText = "Imprimir Nota de Crédito"
            End If

            ' The click handler reads the document back from here, so every row must get its Tag.
            DGNotasCredito.Rows(Linha).Tag = Doc
        Next
        ' The total adds every listed document, pending ones included, and is shown without a
        ' minus sign.
        TxtTotal.Text = LstNc.Sum(Function(x) x.ValorTotal).ToString("0.00") + " " + ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
    End Sub

    ''' <summary>
    ''' Wraps the single credit note in a one-item list for the print-options dialog and subscribes
    ''' to its Imprimiu event before showing it.
    ''' </summary>
    Private Sub ImprimirNc(Nc As DocumentoDeVenda)
        Dim FormOpcoesImpressao As New JOcoesImpressao
        Dim DocsPrintList As New List(Of InfoDocGerado)
        Dim DocImprimir As New InfoDocGerado
        DocImprimir.IDdoc = Nc.ExternalIDdoc
        DocImprimir.TipoDoc = Nc.TipoDoc
        DocImprimir.Numero = Nc.Numero
        DocImprimir.Serie = Nc.Serie
        DocImprimir.NifEntidade = Nc.NIFEntidade
        DocImprimir.CodigoEntidade = Nc.CodEntidade
        DocsPrintList.Add(DocImprimir)
        taxaCambio = ApplicationHelper.TaxaEuroMeticais
        FormOpcoesImpressao.PopulateForm(Nc.ExternalIDdoc, DocsPrintList)
        AddHandler FormOpcoesImpressao.Imprimiu, AddressOf ConfirmouImprimir
        FormOpcoesImpressao.ShowDialog()
    End Sub

    ''' <summary>
    ''' Maps NIF to email. Guardians are added first, so the first guardian with a given NIF wins,
    ''' and the pupil is added only if that NIF is not already present.
    ''' </summary>
    Private Function GetListaEmailClientes() As Dictionary(Of String, String)
        Dim ListaEmail As New Dictionary(Of String, String)
        For Each KvResp In DcResponsaveis.Keys
            Dim Responsavel = DcResponsaveis(KvResp)
            If Not ListaEmail.ContainsKey(Responsavel.Nif) Then
                ListaEmail.Add(Responsavel.Nif, Responsavel.Email)
            End If
        Next
        If Not ListaEmail.ContainsKey(Aluno.Nif) Then
            ListaEmail.Add(Aluno.Nif, Aluno.Email)
        End If
        Return ListaEmail
    End Function

    Private Sub DGNotasCredito_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGNotasCredito.CellContentClick
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        ' Only clicks on image columns of data rows count; a header click has a negative row
        ' index.
        If TypeOf dgv.Columns(e.ColumnIndex) Is DataGridViewImageColumn AndAlso e.RowIndex >= 0 Then
            Dim Linha = DGNotasCredito.CurrentRow
            Dim Nc = TryCast(Linha.Tag, DocumentoDeVenda)
            ' Printing needs the external id, so clicks on pending rows do nothing.
            If e.ColumnIndex = dgImgImprimir.Index AndAlso Nc.ExternalIDdoc <> "" Then
                ImprimirNc(Nc)
            End If
        End If
    End Sub

    Private Sub ConfirmouImprimir(IdDoc As String, TipoDoc As String, IdVia As Integer, EnviarEmail As Boolean, EmailDe As String, LstEmailPara As List(Of String), Assunto As String, Mensagem As String, PapelA5 As Boolean, ComLogotipo As Boolean, NIF As String)
        Dim WsService = New WsFaturacaoDocumentosV2(DadosAcesso)
        Dim Documento As New Documento
        Documento.IDdoc = IdDoc
        Documento.TipoDocumento = TipoDoc
        Documento.Cliente.NIFFaturacao = NIF
        Dim StrIBAN = Utils.TextoParaIBAN(DadosAcesso)
        Dim MensagemErro As String = ""
        Dim Pdf As Byte() = WsService.ImprimirDocumentos(Documento, PapelA5, ComLogotipo, StrIBAN, ConnIdent, IdVia, taxaCambio, MensagemErro)
        ' A Nothing result means the service failed, and MensagemErro carries its reason into the
        ' warning.
        If Pdf Is Nothing Then
            MyMsg.W("Erro ao imprimir Nota de Crédito. Por favor aguarde uns segundos e tente novamente. Erro: " & MensagemErro)
        Else
            Dim FileName = "NotaCredito.pdf"
            SendFile(Pdf, FileName, DownloadContentType.Pdf)
            If Pdf IsNot Nothing Then
                If EnviarEmail Then
                    ' Each recipient gets a separate email. An exception stops the remaining
                    ' sends, while an error string returned by Utils.EnviaEmail is only reported
                    ' and the loop goes on.
                    For Each StrEmail In LstEmailPara
                        Try
                            EnviaEmail(Pdf, EmailDe, StrEmail, Assunto, Mensagem)
                        Catch ex As Exception
                            MyMsg.W("Erro ao enviar E-Mail")
                            Exit For
                        End Try
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The wait cursor is reset in Finally, so it is restored even if sending throws. The exception
    ''' still reaches the caller's loop.
    ''' </summary>
    Private Sub EnviaEmail(Doc() As Byte, EmailDe As String, EmailPara As String, Assunto As String, Mensagem As String)
        Me.Cursor = Cursors.WaitCursor
        Dim StrErro As String
        Try
            dim EmailSrv = New EmailService(dadosEmail)
            StrErro = Utils.EnviaEmail(Doc, EmailDe, EmailPara, Assunto, Mensagem, "Documento.pdf", DadosAcesso, dadosEmail)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        If StrErro = "" Then
            MyMsg.W("Email Enviado")
        Else
            MyMsg.W("Erro ao enviar E-Mail " + Environment.NewLine + StrErro)
        End If
    End Sub

    Private Sub BtRefrescar_Click(sender As Object, e As EventArgs) Handles BtRefrescar.Click
        If Agenda Is Nothing OrElse DadosAcesso Is Nothing Then Exit Sub
        Preenche()
    End Sub
End Class
