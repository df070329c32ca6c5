' Lists the receipts of a student's payment schedule in a grid and lets the user download one as a
' PDF and optionally email it. PopulateForm stores the schedule, student, guardians and access
' data, then Preenche fills one row per receipt and tags each row with its Recibos object.
' Clicking the print image column opens a print-options dialog, whose Imprimiu event calls
' ConfirmouImprimir. That handler reads the receipt back from the current row, asks the invoicing
' web service for the PDF bytes, sends the file and emails it when requested. PopulateForm must
' run first, since the grid and fields stay empty until then.
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao
Imports Faturacao.Web.Utils


Imports Faturacao.ExternalServices


Imports Faturacao.ExternalServices._Forms


Imports Faturacao.ExternalServices.Data
Imports Faturacao.API.V1
Imports InovarMais.Reporting
Imports Gizmox.WebGUI.Forms
Imports System.Drawing

Public Class JLiquidacoes
    Inherits MilaLia.Core.Web.FormBase

#Region "Variáveis"
    Private DadosAcesso As AcessoServico
    Private Agenda As AgendaPagamento
    Private DcResponsaveis As Dictionary(Of Integer, Responsavel)
    Private Aluno As DadosAluno
    Public Event GravouDados(ByVal Msg As String, ByVal Documento As String, ByVal Total As Double)
    Private Timer1 As Timer
    Private TimerCount As Int32 = 0
    Private ApiAgenda As AgendasDePagamentos
    Private ListaErros As List(Of DocRequestInfo)
    Private dadosEmail As DadosEmailAlunos
#End Region

#Region "Funções/Subs/Métodos"
    Public Sub PopulateForm(ByVal Acesso As AcessoServico, ByVal Agenda As AgendaPagamento, ByVal DcResponsaveis As Dictionary(Of Integer, Responsavel), ByVal Aluno As DadosAluno)
        dadosEmail = Web.SessionHelper.DadosEmailAlunos
        Me.Agenda = Agenda

        ' When Agenda is Nothing the form keeps only that value: the student, guardians, access
        ' data and grid stay as they were.
        If Agenda Is Nothing Then Return

        Me.Aluno = Aluno
        Me.DcResponsaveis = DcResponsaveis
        Me.DadosAcesso = Acesso

        ApiAgenda = New AgendasDePagamentos(ApplicationHelper.GetCnnStrIdent())
        ' The error list starts empty on every call, before Preenche looks receipts up in it.
        ListaErros = New List(Of DocRequestInfo)
        Preenche()

        TimerCount = 0
        AlteraNomesControlos()

    End Sub

    Private Sub AlteraNomesControlos()
        Me.dgtContribuinte.HeaderText = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
    End Sub

    ''' <summary>
    ''' Each row holds the state or description, the date as dd-MM-yyyy, the person's name, the NIF
    ''' and the total followed by the school's currency.
    ''' </summary>
    Private Sub Preenche()
        dgImgImprimir.Image = StylerInit.ImgPrintCellDG

        Dim Recibos = Agenda.GetRecibos(ApplicationHelper.GetCnnStrIdent())
        Me.DGLiquidacoes.Rows.Clear()


        For Each Doc In Recibos
            Dim PessoaSource As String = ""

            ' The name is the student's when the NIFs match, otherwise the first guardian with
            ' that NIF, otherwise empty.
            If Aluno.Nif = Doc.NifEntidade Then
                PessoaSource = Aluno.Nome
            Else
                ' Obter o nome da pessoa responsavel
                Dim drf = From drp In DcResponsaveis Where drp.Value.Nif = Doc.NifEntidade Select drp

                ' FirstOrDefault on a KeyValuePair sequence returns a default pair rather than
                ' Nothing when no guardian matches, so its Value is what gets tested.
                If Not drf.FirstOrDefault.Value Is Nothing Then
                    PessoaSource = drf.FirstOrDefault.Value.NomeResponsavel
                End If
            End If

            Dim Posicao As Integer = 0
            ' A receipt with an empty Id is shown as "Em Espera..." in blue and gets no print
            ' tooltip.
            If Doc.Id = "" Then
                Dim Estado As String = "Em Espera..."

                Posicao = Me.DGLiquidacoes.Rows.Add(Estado, Doc.DataDoc.ToString("dd-MM-yyyy"), PessoaSource, Doc.NifEntidade, Doc.GetTotal().ToString("F") + " " + ApplicationHelper.GetMoeda(SessionHelper.NIFEscola))
                Me.DGLiquidacoes.Rows(Posicao).DefaultCellStyle.ForeColor = Color.CornflowerBlue
            Else
                ' With an Id, an error entry for that Id puts its message in the row in blue;
                ' otherwise the row shows the document description and a print tooltip.
                Dim DErro = ListaErros.Find(Function(x) x.IDdoc = Doc.Id)
                Dim Estado As String = "Em Espera..."
                If Not DErro Is Nothing Then
                    Estado = DErro.Mensagem
                    Posicao = Me.DGLiquidacoes.Rows.Add(Estado, Doc.DataDoc.ToString("dd-MM-yyyy"), PessoaSource, Doc.NifEntidade, Doc.GetTotal().ToString("F") + " " + ApplicationHelper.GetMoeda(SessionHelper.NIFEscola))
                    Me.DGLiquidacoes.Rows(Posicao).DefaultCellStyle.ForeColor = Color.CornflowerBlue
                Else
                    Posicao = Me.DGLiquidacoes.Rows.Add(Doc.DescricaoDoc, Doc.DataDoc.ToString("dd-MM-yyyy"), PessoaSource, Doc.NifEntidade, Doc.GetTotal().ToString("F") + " " + ApplicationHelper.GetMoeda(SessionHelper.NIFEscola))
                    Me.DGLiquidacoes.Rows(Posicao).Cells(Me.dgImgImprimir.Index).ToolTipText = "Imprimir Recibo"
                End If
            End If

            ' The tag lets the click and print handlers get the receipt back from the row.
            Me.DGLiquidacoes.Rows(Posicao).Tag = Doc
        Next

        ' The total covers every receipt, pending ones included; for example 10.5 and 4.5 give
        ' "15.00" plus the currency symbol, with the culture's default decimal places.
        Me.TxtTotal.Text = Recibos.Sum(Function(x) x.GetTotal()).ToString("F") + " " + ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)

    End Sub

#Region "Imprimir Recibo"

    Private Sub ImprimirRecibo(ByVal Recibo As Recibos)
        Dim Op As New JOcoesImpressao
        Dim ListaDocs As New List(Of InfoDocGerado)
        Dim Info As New InfoDocGerado
        Info.IDdoc = Recibo.Id
        Info.TipoDoc = Recibo.TipoDoc
        Info.Numero = Recibo.Numero
        Info.Serie = Recibo.Serie
        Info.NifEntidade = Recibo.NifEntidade
        ListaDocs.Add(Info)

        Op.PopulateForm(Recibo.Id, ListaDocs)
        ' The handler is attached before ShowDialog, so the dialog's Imprimiu event reaches
        ' ConfirmouImprimir while the dialog is open.
        AddHandler Op.Imprimiu, AddressOf ConfirmouImprimir
        Op.ShowDialog()
    End Sub

    ''' <summary>
    ''' Maps NIF to email, guardians first; the first email for a NIF wins, so the student is added
    ''' only when no guardian shares that NIF.
    ''' </summary>
    Private Function GetListaEmailClientes() As Dictionary(Of String, String)
        Dim Dic As New Dictionary(Of String, String)
        For Each IdResponsavel In Me.DcResponsaveis.Keys
            Dim Resp = DcResponsaveis(IdResponsavel)
            If Dic.ContainsKey(Resp.Nif) = False Then Dic.Add(Resp.Nif, Resp.Email)
        Next

        If Dic.ContainsKey(Aluno.Nif) = False Then Dic.Add(Aluno.Nif, Aluno.Email)

        Return Dic

    End Function

    Private Sub DGLiquidacoes_CellContentClick(ByVal sender As System.Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGLiquidacoes.CellContentClick
        Dim Grid = CType(sender, DataGridView)
        ' Row index -1 is the header row, so header clicks and clicks on non-image columns are
        ' ignored.
        If TypeOf Grid.Columns(e.ColumnIndex) Is DataGridViewImageColumn AndAlso e.RowIndex >= 0 Then
            Dim DR = DGLiquidacoes.CurrentRow
            Dim Doc = TryCast(DR.Tag, Faturacao.ExternalServices.Domain.Recibos)

            If e.ColumnIndex = dgImgImprimir.Index Then
                ImprimirRecibo(Doc)
            End If
        End If
    End Sub

    Private Sub ConfirmouImprimir(ByVal IdDoc As String, ByVal TipoDoc As String, ByVal IdVia As Integer, ByVal EnviarEmail As Boolean, ByVal EmailDe As String, ByVal EmailPara As List(Of String), ByVal Assunto As String, ByVal Mensagem As String, ByVal PapelA5 As Boolean, ByVal ComLogotipo As Boolean, Optional ByVal taxaMeticai As Double = 0)
        ' The receipt comes from the current row's tag, not from IdDoc, so the printed receipt is
        ' the row that is current when the dialog confirms.
        Dim DR = DGLiquidacoes.CurrentRow
        Dim Doc = TryCast(DR.Tag, Faturacao.ExternalServices.Domain.Recibos)

        Dim Ws As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)
        Dim Bytes() As Byte = Ws.ImprimirRecibo(Doc, PapelA5, ComLogotipo, IdVia)
        If Bytes Is Nothing Then
            MyMsg.W("Erro ao imprimir recibo.")
            Return
        End If

        ' For example, NIF 123456789, type RC, series A and number 7 give "123456789-RCA7.pdf".
        Dim nomeDoc As String = (Doc.NifEntidade & "-" & Doc.TipoDoc & Doc.Serie & Doc.Numero & ".pdf")

        SendFile(Bytes, nomeDoc, MilaLia.Core.[Shared].DownloadContentType.Pdf)

        If Bytes Is Nothing = False Then
            If EnviarEmail Then
                Try
                    ' Recipients are joined with ";" into one string; a failure only shows a
                    ' warning, because the PDF has already been sent to the user.
                    EnviaEmail(Bytes, EmailDe, String.Join(";", EmailPara), Assunto, Mensagem)
                Catch ex As Exception
                    MyMsg.W("Erro ao enviar E-Mail")
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' The attachment is always named "Documento.pdf", whatever name the download used.
    ''' </summary>
    Private Sub EnviaEmail(ByVal Doc As Byte(), ByVal EmailDe As String, ByVal EmailPara As String, ByVal Assunto As String, ByVal Mensagem As String)
        Me.Cursor = Cursors.WaitCursor

        Dim WS As New Web.EmailService(dadosEmail)
        Dim Resp As String
        Try
            Resp = Web.Utils.EnviaEmail(Doc, EmailDe, EmailPara, Assunto, Mensagem, "Documento.pdf", DadosAcesso, dadosEmail)
        Finally
            ' Finally restores the cursor even when sending throws; the exception still reaches
            ' the caller's Catch.
            Me.Cursor = Cursors.Default
        End Try

        ' An empty response means success; in VB a Nothing string also equals "", so it counts as
        ' success too, and any other text is shown as the error.
        If Resp = "" Then
            MyMsg.W("Email Enviado")
        Else
            MyMsg.W("Erro ao enviar E-Mail " + Environment.NewLine + Resp)
        End If

    End Sub

#End Region

#End Region

    Private Sub JLiquidacoes_FormClosed(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

End Class
