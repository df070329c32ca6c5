' The form lists one report record per recipient, lets the user filter the grid, download a single
' report, correct email addresses in place and send every record's report by email. PopulateForm
' must run first, because it supplies the record list, the access settings and the email data that
' sending reads. Sending runs in three steps: ConfirmouEnviar copies the sender and message text
' into fields, EnviarEmailExtratoContaCorrente runs through the progress bar and builds one log
' entry per record, and ConcluiEnvioEmailExtratoContaCorrente then shows the log and any captured
' error.
Imports Faturacao.DBASE.Models.Agenda
Imports MilaLia.Core.Web
Imports Gizmox.WebGUI.Forms
Imports Faturacao.ExternalServices.API
Imports Faturacao.DBASE.Services.Agendas
Imports MilaLia.Utils
Imports Faturacao.Web.Services
Imports Faturacao.Utils
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Logs.Models
Imports TaskBarEx
Imports Gizmox.WebGUI.Common

Public Class JMapasImprimir
    Inherits FormBase

    Private DadosAcesso As AcessoServico

    Dim LstAgenda As New List(Of DBASE.Models.Agenda.Agenda)
    Dim TipoDocumento As String = ""
    ''' <summary>
    ''' Holds the full record set. Filtering only narrows what the grid shows, while validation and
    ''' sending always use every record here.
    ''' </summary>
    Private ListaDados As New List(Of DadosParaEmail)
    Private DcNifsAlunos As New Dictionary(Of String, DadosAluno)
    Dim AlunosServ As New AlunosService
    ''' <summary>
    ''' Holds exception text from a send. It is cleared at the start of each send loop, and any
    ''' non-empty value makes the completion step open a warning window.
    ''' </summary>
    Private ErrosBarraProgresso As String = ""
    Private ApiAgenda As AgendaService

    Private EmailDaEscolaAlt As String = ""
    Private MensagemEnviar As String = ""
    Private DadosLogExcel As New DataTable

    Private _NIFEscola As String = ""
    Dim dadosEmail As DadosEmailAlunos
    ''' <summary>
    ''' Holds the result log of the last send, with one entry for each record processed before the
    ''' loop ended.
    ''' </summary>
    Dim _lstLog As New List(Of EnvioDeEmail)

    Private _pBar As FrmProgressBar


    Sub New()
        InitializeComponent()

    End Sub


    ''' <summary>
    ''' Keeps the caller's list object itself, so email edits made in the grid change the caller's
    ''' records too. If MsgEmailCC is Nothing, the message box is left blank.
    ''' </summary>
    Public Sub PopulateForm(Acesso As AcessoServico, ListaDados As List(Of DadosParaEmail))
        dadosEmail = SessionHelper.DadosEmailAlunos

        DadosAcesso = Acesso
        Me.ListaDados = ListaDados
        txtEmailDe.Text = AcessoServico.GetMail(ApplicationHelper.GetCnnStrIdent)
        txtEmailMsgCC.Text = Acesso.MsgEmailCC

        If Acesso.MsgEmailCC Is Nothing Then
            txtEmailMsgCC.Text = ""
        End If

        _NIFEscola = SessionHelper.NIFEscola

        ApiAgenda = New AgendaService

        AlteraNomesControlos()
        Preenche(ListaDados)
    End Sub

    Private Sub AlteraNomesControlos()
        Dim TxtEntidade = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
        dgtContribuinte.HeaderText = TxtEntidade

    End Sub

    ''' <summary>
    ''' Clears and rebuilds the grid from the given list. Each row's Tag holds the record object,
    ''' and rows with no report get no print icon.
    ''' </summary>
    Private Sub Preenche(Lista As List(Of DadosParaEmail))
        Dim ImgPrint = MyResources.GetIcon(MyResourcesIcons.printer)

        DGDocumentos.Rows.Clear()
        For Each Info In Lista
            Dim ImgImprimir As Gizmox.WebGUI.Common.Resources.AssemblyResourceHandle = ImgPrint
            If Info.Relatorio Is Nothing Then ImgImprimir = Nothing

            Dim Row = DGDocumentos.Rows.Add(New Object() _
                                            {Info.Nome,
                                             Info.Nif,
                                             Info.Email,
                                             Info.NomeFicheiro,
                                             ImgImprimir})

            DGDocumentos.Rows(Row).Cells(dgImgImprimir.Index).ToolTipText = "Imprimir"
            DGDocumentos.Rows(Row).Tag = Info
        Next


    End Sub

    ''' <summary>
    ''' Records without a report are ignored. Otherwise the report bytes are sent to the browser as
    ''' a download under the record's file name.
    ''' </summary>
    Private Sub ImprimirDoc(Info As DadosParaEmail)
        If Info.Relatorio Is Nothing Then Exit Sub
        Me.SendFile(Info.Relatorio, Info.NomeFicheiro, MilaLia.Core.Shared.DownloadContentType.Automatic)
    End Sub

    ''' <summary>
    ''' Handles CellClick despite its name. It reads the record from CurrentRow and only acts on
    ''' clicks in the print-icon column.
    ''' </summary>
    Private Sub DGDocumentos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGDocumentos.CellClick
        If e.RowIndex < 0 Then Exit Sub
        Dim Row = DGDocumentos.CurrentRow
        If Row Is Nothing Then Exit Sub

        If e.ColumnIndex = dgImgImprimir.Index Then
            Dim Info = TryCast(Row.Tag, DadosParaEmail)
            If Info Is Nothing Then Exit Sub

            ImprimirDoc(Info)

        End If
    End Sub


    ''' <summary>
    ''' The typed text is upper-cased. Names are upper-cased before comparing but the NIF is not, so
    ''' typing "ana" becomes "ANA" and matches the name "Ana Silva" by prefix.
    ''' </summary>
    Private Sub Filtra()
        Dim Txt As String = txtCliente.Text.ToUpper

        Dim LstFiltrados =
            ListaDados.FindAll(Function(x)
                                   Return x.Nif.StartsWith(Txt) Or
                                   x.Nome.ToUpper.StartsWith(Txt)
                               End Function)

        ' With the checkbox ticked, only records whose email is blank or whitespace stay in the
        ' grid.
        If ChkSelSemEmail.Checked Then
            LstFiltrados = LstFiltrados.FindAll(Function(x) String.IsNullOrWhiteSpace(x.Email))
        End If

        Preenche(LstFiltrados)
    End Sub

    Private Sub txtCliente_EnterKeyDown(objSender As Object, objArgs As KeyEventArgs) Handles txtCliente.EnterKeyDown
        Filtra()
    End Sub

    ''' <summary>
    ''' Checks run in order and the first failure warns and stops. Because they cover all of
    ''' ListaDados, one record hidden by the filter can still block the send.
    ''' </summary>
    Private Function DadosValidos() As Boolean
        If Not Utils.IsValidEmail(txtEmailDe.Text) Then
            MyMsg.W("O Email do emissor não é válido")
            Return False
        End If
        If ListaDados.Count = 0 Then
            MyMsg.W("Não há registos para envio de email")
            Return False
        End If

        Dim lstSemDOC = ListaDados.FindAll(Function(x) x.Relatorio Is Nothing)
        If lstSemDOC.Count > 0 Then
            MyMsg.W("Existem registos sem relatório")
            Return False
        End If


        ' A single record whose address fails the check blocks the whole send, not just that
        ' record.
        Dim lstSemEmail = ListaDados.FindAll(Function(x) Not Utils.IsValidEmail(x.Email))
        If lstSemEmail.Count > 0 Then
            MyMsg.W("Existem registos sem E-mail definido")
            Return False
        End If

        Return True
    End Function

    Private Sub BtEnviarEmail_Click(sender As Object, e As EventArgs) Handles BtEnviarEmail.Click
        If Not DadosValidos() Then Exit Sub

        MyMsg.YN("Deseja enviar os registos por E-Mail?", AddressOf ConfirmouEnviar)
    End Sub

    ''' <summary>
    ''' The form values are copied into fields before the task starts, so the send loop reads these
    ''' fields rather than the controls. The completion callback is registered before RunTask.
    ''' </summary>
    Private Sub ConfirmouEnviar()
        Me.MensagemEnviar = txtEmailMsgCC.Text
        Me.EmailDaEscolaAlt = txtEmailDe.Text
        Me._NIFEscola = SessionHelper.NIFEscola

        _pBar = New FrmProgressBar("JMapaImprimir", True)
        _pBar.SetTitle("A Enviar...")
        _pBar.Terminou(Sub() ConcluiEnvioEmailExtratoContaCorrente())

        Try
            _pBar.RunTask(Sub() EnviarEmailExtratoContaCorrente())
        Catch ex As Exception
            ErrosBarraProgresso = ex.ToString
        End Try

    End Sub

    ''' <summary>
    ''' The bar ranges from 0 to the record count and is advanced by one after each record. The
    ''' Finally block moves it to the total even when an exception stops the loop early.
    ''' </summary>
    Private Sub EnviarEmailExtratoContaCorrente()
        Dim total As Integer = ListaDados.Count

        _pBar.SetMinMaxProgressBar(0, total)
        _pBar.ReportProgress(0)

        Dim NrSms As Integer = 0
        Dim DadosTextoID As String = "NIF"
        ' For schools that use client codes, the subject label reads "Cod. Ent." instead of "NIF".
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(_NIFEscola) Then
            DadosTextoID = "Cod. Ent."
        End If

        ErrosBarraProgresso = ""
        _lstLog = New List(Of EnvioDeEmail)

        Try
            For Each Info As DadosParaEmail In ListaDados
                Dim DestinatarioAluno = Info.Email
                Dim DestinatarioEscola = EmailDaEscolaAlt
                ' No separator is added after AssuntoContaCorrente, so any spacing must be part of
                ' that setting.
                Dim Assunto As String = DadosAcesso.AssuntoContaCorrente & DadosTextoID & " " & Info.Nif

                ' For a NIF of "500", the attachment is named "ECC500.pdf". This name is also the
                ' one recorded in the log.
                Dim nomeficheiroPDF As String = "ECC" & Info.Nif & ".pdf"

                Dim Estado = Utils.EnviaEmail(Info.Relatorio, DestinatarioEscola, DestinatarioAluno,
                                              Assunto, MensagemEnviar, nomeficheiroPDF, DadosAcesso, dadosEmail)

                Dim EstadoFinal As String = "Enviado"
                ' An empty string from EnviaEmail counts as sent. Any other text is kept in the
                ' log as the error.
                If Estado <> "" Then
                    EstadoFinal = "Erro encontrado: " & Estado
                End If

                Dim now As Date = Date.Now

                Dim NewLog As New EnvioDeEmail

                NewLog.NomeCliente = Info.Nome
                NewLog.NIF = Info.Nif
                NewLog.EmailPara = Info.Email
                NewLog.Documentos = New List(Of EnvioDeEmail.DocsEmail)

                Dim Docs As New EnvioDeEmail.DocsEmail
                Docs.IDDoc = nomeficheiroPDF
                NewLog.Documentos.Add(Docs)

                NewLog.Data = now
                NewLog.Estado = EstadoFinal

                _lstLog.Add(NewLog)

                NrSms += 1
                _pBar.ReportProgress(NrSms)
            Next

        Catch ex As Exception
            ' An exception ends the loop, so records after it get no log entry and only this text
            ' reports the failure.
            ErrosBarraProgresso = ex.ToString
        Finally
            _pBar.ReportProgress(total)
        End Try
    End Sub
    ''' <summary>
    ''' If any log entries exist, they are shown in a list window with one row per entry, and the
    ''' column order matches the Linha argument order. The Entidade column shows the NIF and only
    ''' the first document name is shown. The error window follows afterwards.
    ''' </summary>
    Private Sub ConcluiEnvioEmailExtratoContaCorrente()
        If _lstLog.Count > 0 Then
            Dim JanelaExcel As New JListarGenerico
            Dim Colunas As New List(Of JListarGenerico.Coluna)
            Colunas.Add(New JListarGenerico.Coluna("Nome", 180, False, DataGridViewContentAlignment.MiddleLeft))
            Colunas.Add(New JListarGenerico.Coluna("Entidade", 90, False, DataGridViewContentAlignment.MiddleLeft))
            Colunas.Add(New JListarGenerico.Coluna("Email", 180, False, DataGridViewContentAlignment.MiddleLeft))
            Colunas.Add(New JListarGenerico.Coluna("Nome Anexo", 120, False, DataGridViewContentAlignment.MiddleLeft))
            Colunas.Add(New JListarGenerico.Coluna("Data", 90, False, DataGridViewContentAlignment.MiddleLeft))
            Colunas.Add(New JListarGenerico.Coluna("Estado", 80, False, DataGridViewContentAlignment.MiddleLeft))

            Dim Linhas As New List(Of JListarGenerico.Linha)
            For Each Item In _lstLog
                Dim NomeFicheiro As String = ""
                If Item.Documentos.Count > 0 Then
                    NomeFicheiro = Item.Documentos.First().IDDoc
                End If

                Linhas.Add(New JListarGenerico.Linha(Item.NomeCliente, Item.NIF, Item.EmailPara, NomeFicheiro, Item.Data, Item.Estado))
            Next

            Dim DadosParaExcel As New JListarGenerico.DadosColuna(Colunas, Linhas)
            JanelaExcel.PopulateForm(DadosParaExcel, "")
            JanelaExcel.ShowDialog()
        End If

        If ErrosBarraProgresso <> "" Then
            Dim janela As New JAvisos
            janela.PopulateForm(New List(Of String) From {ErrosBarraProgresso})
            janela.ShowDialog()
        Else

        End If
    End Sub

    Private Sub DGDocumentos_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DGDocumentos.CellBeginEdit
    End Sub

    ''' <summary>
    ''' Writes the edited email cell back into the row's record object, so validation and sending
    ''' use the corrected address.
    ''' </summary>
    Private Sub DGDocumentos_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DGDocumentos.CellEndEdit
        If e.RowIndex < 0 Then Exit Sub

        Dim Row = DGDocumentos.Rows(e.RowIndex)

        Dim Info = TryCast(Row.Tag, DadosParaEmail)
        If Info Is Nothing Then Exit Sub

        Info.Email = CStr(Row.Cells(dgtEmail.Index).Value)
    End Sub

    Private Sub ChkSelSemEmail_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSelSemEmail.CheckedChanged
        ' Filtering only runs when the checkbox has focus, so a change made in code does not
        ' rebuild the grid.
        If Not ChkSelSemEmail.Focused Then Exit Sub
        Filtra()
    End Sub
End Class
