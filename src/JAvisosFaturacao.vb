' Builds a billing-notice screen that lists students with their agenda lines, lets the user
' filter, select, print to PDF or e-mail the notices, and shows the e-mail send history.
' PopulateForm stores the inputs, then CarregaDados loads the notices and send logs into
' _listaDados, _lstLog and _dcIdEnvios. Preenche draws either the full list or the subset returned
' by Filtra. The print and e-mail buttons collect the checked rows through GetProdutosGrid and
' validate the texts with ValidarOutrasNotas, which also saves them. They then run the work behind
' a progress dialog, which passes its results back through shared fields to a completion callback.
Imports Gizmox.WebGUI.Forms
Imports Faturacao.DBASE.Models.Produtos
Imports Faturacao.Web.Services
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.DBASE.Models.TiposTabelaAuxiliar
Imports Faturacao.DBASE.Models.Produtos.TipoProdutoEnum
Imports Faturacao.DBASE.Models.TiposTabelaAuxiliar.EstadoFatura
Imports Faturacao.DBASE.Models.Produtos.TipoIVAEnum
Imports Faturacao.ExternalServices.Interfaces
Imports Faturacao.DBASE.Configuracoes.DadosAcessoServico
Imports Faturacao.ExternalServices.Domain.Exports
Imports Faturacao.DBASE.Endereco
Imports Faturacao.Logs
Imports Faturacao.Logs.Models

Public Class JAvisosFaturacao
    Inherits MilaLia.Core.Web.FormBase

    ''' <summary>
    ''' Holds the subject, message and extra-notes texts; ValidarOutrasNotas writes edited texts
    ''' back here and saves them.
    ''' </summary>
    Private _dadosAcesso As AcessoServico
    Dim _apiAgenda As Faturacao.DBASE.Services.Agendas.AgendaService
    ''' <summary>
    ''' Passed unchanged to the e-mail service on each send.
    ''' </summary>
    Private _dadosEmail As DadosEmailAlunos
    Private _cnnIdent As String

    ''' <summary>
    ''' The fields must be set before CarregaDados runs, because it reads _inicio, _fim,
    ''' _dcIdsAlunos and _idsLinhasAgendaFiltrar. The text boxes are filled afterwards from the
    ''' saved service settings.
    ''' </summary>
    Public Sub PopulateForm(ByVal dcIdsAlunos As Dictionary(Of Integer, DadosAlunoSimplifcado),
                            ByVal acesso As AcessoServico,
                            ByVal inicio As Nullable(Of DateTime),
                            ByVal fim As Nullable(Of DateTime),
                            ByVal idsLinhasAgendaFiltrar As HashSet(Of Int32))
        _dadosEmail = SessionHelper.DadosEmailAlunos
        _inicio = inicio
        _fim = fim

        _idsLinhasAgendaFiltrar = idsLinhasAgendaFiltrar
        _cnnIdent = ApplicationHelper.CnnIdent

        btRefrescar.Image = MyResources.GetIcon(MyResourcesIcons.Refrescar)

        _dadosAcesso = acesso
        _apiAgenda = New Faturacao.DBASE.Services.Agendas.AgendaService

        _dcIdsAlunos = dcIdsAlunos
        Dim NIFEscola As String = AcessoServico.GetMail(ApplicationHelper.CnnIdent())
        CarregaDados(SessionHelper.NIFEscola)
        Preenche(_listaDados)

        btImprimir.Image = MyResources.GetIcon(MyResourcesIcons.Printer)
        btImprimir.Text = ""

        txtDE.Text = NIFEscola
        txtAssunto.Text = acesso.AssuntoAvisosFat
        txtMensagem.Text = acesso.MsgAvisosFat
        txtOutrasNotasInfo.Text = acesso.OutrasNotasAvisosFat

        ' The user id and name are captured once here and later passed to the e-mail service so
        ' sends can be recorded against this user.
        _IDUtilizador = SessionHelper.PKUtilizador.ToString()
        _utilizador = Utils.DaNomeUtilizador()
    End Sub


    ''' <summary>
    ''' Rebuilds every row from the given list. It also refreshes the history panel from _lstLog,
    ''' which always comes from the last CarregaDados call, whatever subset is passed in.
    ''' </summary>
    Public Sub Preenche(ByVal lista As List(Of ExternalServices.Domain.AlunoLinhasAgenda))
        LVDados.Items.Clear()
        For Each li In lista
            AddRow(li)
        Next
        LogsAvisosFaturacao1.PopulateForm(_lstLog)
    End Sub

    Private Sub AddRow(li As AlunoLinhasAgenda)
        ' The colour is picked from the row count before this row is added, so rows 0, 2, 4 are
        ' white and rows 1, 3, 5 are light grey.
        Dim bcBackColor As Color = IIf(LVDados.Items.Count Mod 2 = 0, Color.White, Color.FromArgb(240, 240, 240))

        Dim itemProcesso As ListViewItem
        itemProcesso = New ListViewItem(New String() {})

        ' A hidden detail panel is the list item itself, and clicking the row toggles it. It
        ' receives _dcIdEnvios so it can show how many times each line was sent.
        Dim controlDetail As New CtrAvisosFaturacao()
        controlDetail.Visible = False
        controlDetail.PopulateForm(li, _dcIdEnvios)

        Dim bc = New CheckBox
        bc.CheckAlign = ContentAlignment.MiddleCenter


        Dim btn As Button = New Button
        btn.Text = ""
        btn.Width = 23
        btn.Image = StylerInit.ImgPrintCellDG
        btn.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        btn.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.None
        btn.BackColor = bcBackColor

        ' The sub-item order after the process number is name, responsible person, e-mail, total,
        ' checkbox, button. GetCheckBoxLinha finds the checkbox by the cSelecionar column index,
        ' so that order must match the columns.
        itemProcesso = LVDados.Items.Add(controlDetail, li.Processo.ToString)

        ' The total is the sum of the lines this object holds. On a filtered view it covers only
        ' the lines left after filtering, e.g. 30 + 20 = 50 when a third line of 10 was already
        ' sent.
        Dim totalLinhas = li.Linhas.Sum(Function(x) x.Valor)

        itemProcesso.SubItems.AddRange(New String() {li.NomeAluno, li.NomeResponsavel, li.EmailEnvio, totalLinhas.ToString("N")})
        itemProcesso.SubItems.Add(bc)
        itemProcesso.SubItems.Add(btn)

        itemProcesso.BackColor = bcBackColor
        itemProcesso.Font = New Drawing.Font(Me.Font, FontStyle.Regular)
        itemProcesso.Update()


        ' The row Tag carries the data object, and the checkbox and button Tags point back to the
        ' row. DescarregarDocumento and GetProdutosGrid rely on that chain.
        itemProcesso.Tag = li

        itemProcesso.ToolTipText = "Aluno: " & li.NomeAluno & vbNewLine _
                                   & "Responsável: " & li.NomeResponsavel & vbNewLine _
                                   & "E-mail: " & li.EmailEnvio

        bc.Tag = itemProcesso
        btn.Tag = itemProcesso

        AddHandler btn.Click, AddressOf DescarregarDocumento

    End Sub

    ''' <summary>
    ''' Prints a single student's notice from the row button by following button Tag, then row, then
    ''' row Tag. It returns silently if any link is missing. Unlike the bulk print, it does not
    ''' apply the length checks or call ValidarOutrasNotas.
    ''' </summary>
    Private Sub DescarregarDocumento(sender As Object, e As EventArgs)
        Dim bt = TryCast(sender, Button)
        If bt Is Nothing Then Return
        Dim liFatura As ListViewItem = TryCast(bt.Tag, ListViewItem)
        If liFatura Is Nothing Then Return
        Dim info As AlunoLinhasAgenda = TryCast(liFatura.Tag, AlunoLinhasAgenda)
        If info Is Nothing Then Return

        If txtMensagem.Text = "" Then
            MyMsg.YN("Não indicou texto para ser mostrado no documento PDF. Deseja imprimir mesmo assim?", _
                        Sub()
                            Imprimir(info, txtMensagem.Text, txtOutrasNotasInfo.Text)
                        End Sub)
        Else
            Imprimir(info, txtMensagem.Text, txtOutrasNotasInfo.Text)
        End If
    End Sub

    ''' <summary>
    ''' Reloads from the services and shows the full, unfiltered list. Any search text or "not sent"
    ''' filter is not reapplied here.
    ''' </summary>
    Private Sub BtRefrescar_Click(sender As Object, e As EventArgs) Handles btRefrescar.Click
        CarregaDados(SessionHelper.NIFEscola)
        Preenche(_listaDados)
    End Sub

    ''' <summary>
    ''' The service returns the PDF bytes, and Nothing is treated as a failure with a warning
    ''' instead of a download.
    ''' </summary>
    Private Sub Imprimir(info As AlunoLinhasAgenda, mensagem As String, outrasNotas As String)
        Dim modelo As Byte() = _sMapas.ImprimeAvisosDeFaturacao(info, _sMapas.GetNomeEscola, mensagem, outrasNotas)

        If modelo Is Nothing Then
            MyMsg.W("Erro ao imprimir o documento")
            Return
        End If

        SendFile(modelo, "AvisoFatura.pdf", MilaLia.Core.Shared.DownloadContentType.Pdf)
    End Sub

    ''' <summary>
    ''' Builds a view from _listaDados without changing it. A numeric search matches the start of
    ''' the process number, e.g. "12" matches 123 but not 312. Other text is an upper-case substring
    ''' match on the student name. An empty search is not numeric and is contained in every name, so
    ''' it keeps everyone.
    ''' </summary>
    Private Function Filtra() As List(Of ExternalServices.Domain.AlunoLinhasAgenda)
        Dim lst As New List(Of ExternalServices.Domain.AlunoLinhasAgenda)


        Dim strProcurar As String = txtProcurar.Text.ToUpper
        For Each li In _listaDados
            If IsNumeric(strProcurar) Then
                If Not li.Processo.ToString.StartsWith(strProcurar) Then Continue For
            Else
                If Not li.NomeAluno.ToUpper.Contains(strProcurar) Then Continue For
            End If

            Dim linhas As New List(Of Faturacao.DBASE.Models.Agenda.LinhaAgenda)
            ' With "not sent" checked, a line is kept only when no logged e-mail references its id
            ' (count 0 or absent). A student left with no lines is dropped entirely.
            If chkNaoEnviados.Checked Then
                For Each linha In li.Linhas
                    Dim iNumeroEnvio = If(_dcIdEnvios.ContainsKey(linha.ID), _dcIdEnvios(linha.ID), 0)

                    If iNumeroEnvio = 0 Then
                        linhas.Add(linha)
                    End If
                Next
            Else
                linhas = li.Linhas
            End If

            If linhas.Count > 0 Then
                ' A new object is created so a filtered row carries only the kept lines. Printing
                ' or e-mailing that row then covers only those lines.
                lst.Add(New ExternalServices.Domain.AlunoLinhasAgenda(li.IdAluno,
                                                                      li.Processo,
                                                                      li.NomeAluno,
                                                                      li.AnoEscolar,
                                                                      li.Turma,
                                                                      li.EmailEnvio,
                                                                      li.NomeResponsavel,
                                                                      linhas))
            End If

        Next

        Return lst
    End Function
    Private Sub txtProcurar_EnterKeyDown(objSender As Object, objArgs As KeyEventArgs) Handles txtProcurar.EnterKeyDown
        Dim lst = Filtra()
        Preenche(lst)
    End Sub

    ''' <summary>
    ''' _listaDados is the complete loaded set, and filtering always starts from it rather than from
    ''' the rows on screen.
    ''' </summary>
    Dim _listaDados As New List(Of AlunoLinhasAgenda)
    Dim _sMapas As New Faturacao.Web.Services.MapasService
    Dim _sProdutos As New ProdutosService
    Dim _dcIdsAlunos As Dictionary(Of Integer, DadosAlunoSimplifcado)
    Private _lstResultados As List(Of ResultadoOperacao)
    Private _inicio As Nullable(Of DateTime)
    Private _fim As Nullable(Of DateTime)
    ''' <summary>
    ''' Maps an agenda line id to the number of logged e-mails that included it; it is rebuilt on
    ''' every CarregaDados.
    ''' </summary>
    Private _dcIdEnvios As New Dictionary(Of Int32, Int32)
    Private _lstLog As New List(Of AvisosFaturacaoEmail)
    Private _idsLinhasAgendaFiltrar As HashSet(Of Int32) = Nothing

    ''' <summary>
    ''' Missing dates default to 1 January 2015 and 31 December of the current year. The service
    ''' result is a dictionary whose values are flattened and sorted by process number, then name.
    ''' </summary>
    Private Sub CarregaDados(ByVal nifEscola As String)

        Dim dtInicio = If(_inicio.HasValue, _inicio.Value, New DateTime(2015, 1, 1))
        Dim dtFim = If(_fim.HasValue, _fim.Value, New DateTime(Date.Today.Year, 12, 31))

        Dim dt = _sProdutos.GetAvisosDeFaturacao(_dcIdsAlunos, dtInicio, dtFim, _idsLinhasAgendaFiltrar)

        _listaDados = (From x In dt From y In x.Value Select y Order By y.Processo, y.NomeAluno).ToList

        ' This set holds every agenda line id on screen and is used to decide which log entries
        ' concern the loaded data.
        Dim idsLinhasAvisos = New HashSet(Of Integer)(From x In _listaDados From y In x.GetIdsLinhas() Select y)

        _lstLog = New List(Of AvisosFaturacaoEmail)

        ' Logs are fetched only when there is data. A log entry is kept when its student is in
        ' _dcIdsAlunos or when any of its line ids is among the loaded lines.
        If (_listaDados.Count > 0) Then
            Dim logService = New LogsService()
            _lstLog = (logService.GetLogEmailAvisoFaturacao()).ToList

            Dim filteredLstLogTmp = New List(Of AvisosFaturacaoEmail)

            For Each log In _lstLog
                Dim isAlunoContained = If(_dcIdsAlunos.ContainsKey(log.IdAluno), True, log.IdsLinhaAg.Any(Function(x) idsLinhasAvisos.Contains(x)))

                If isAlunoContained Then
                    filteredLstLogTmp.Add(log)
                End If
            Next
            _lstLog = filteredLstLogTmp
        End If


        _dcIdEnvios = New Dictionary(Of Int32, Int32)
        For Each log In _lstLog
            For Each idAgenda In log.IdsLinhaAg
                If _dcIdEnvios.ContainsKey(idAgenda) = False Then _dcIdEnvios.Add(idAgenda, 0)
                _dcIdEnvios(idAgenda) += 1
            Next
        Next
    End Sub

    ''' <summary>
    ''' Returns the Tag objects of the checked rows, skipping rows that are not detail-panel items.
    ''' On a filtered view these are the rebuilt objects holding only the filtered lines.
    ''' </summary>
    Private Function GetProdutosGrid() As List(Of ExternalServices.Domain.AlunoLinhasAgenda)
        Dim l As New List(Of ExternalServices.Domain.AlunoLinhasAgenda)
        For Each Item As ListViewItem In LVDados.Items
            Dim ctr As CtrAvisosFaturacao = Me.TryCastObjectPanelTo(Of CtrAvisosFaturacao)(Item)
            If ctr Is Nothing Then Continue For

            Dim linha As AlunoLinhasAgenda = TryCast(Item.Tag, AlunoLinhasAgenda)
            If linha Is Nothing Then Continue For
            If LinhaSeleccionada(Item) Then
                l.Add(linha)
            End If
        Next

        Return l
    End Function

    Private Function LinhaSeleccionada(ByVal item As ListViewItem) As Boolean
        ' Get the Imprimir checkBox
        Dim bc = GetCheckBoxLinha(item)
        If bc Is Nothing Then Return False
        Return bc.Checked
    End Function
    Private Function GetCheckBoxLinha(ByVal Item As ListViewItem) As CheckBox
        ' Item.SubItems(cSelecionar.Index) is expected to be a sub-control item. Any other kind,
        ' or a control that is not a checkbox, yields Nothing, and the row counts as unselected.
        Dim chk = TryCast(TryCast(Item.SubItems(cSelecionar.Index), ListViewItem.ListViewSubControlItem).Control, CheckBox)
        If chk Is Nothing Then Return Nothing
        Dim chkL = TryCast(chk, CheckBox)
        If chkL Is Nothing Then Return Nothing
        Return chkL
    End Function

    ''' <summary>
    ''' With an empty message, the 300-character check is skipped and the user is asked to confirm.
    ''' ValidarOutrasNotas runs before that question, so edited texts are saved even if the user
    ''' then declines.
    ''' </summary>
    Private Sub BtImprimir_Click(sender As Object, e As EventArgs) Handles btImprimir.Click
        Dim l = GetProdutosGrid()
        If l.Count = 0 Then
            MyMsg.W("Não há registos selecionados para imprimir")
            Return
        End If
        If txtMensagem.Text = "" Then
            If Not ValidarOutrasNotas Then Exit Sub
            MyMsg.YN("Não indicou texto para ser mostrado no documento PDF. Deseja imprimir mesmo assim?", _
                     Sub()
                         StartTaskImprimir(l)
                     End Sub)
            Return
        End If

        If txtMensagem.Text.Length > 300 Then
            MyMsg.W("Só é permitido no máximo 300 caracteres para a mensagem de avisos de faturação")
            Return
        End If

        If Not ValidarOutrasNotas Then Exit Sub

        StartTaskImprimir(l)
    End Sub

    ''' <summary>
    ''' The texts are read here on the calling side and passed into the work delegate. The second
    ''' delegate runs on completion and reads the results from _pdf and _erroBarraProgresso.
    ''' </summary>
    Private Sub StartTaskImprimir(ByVal l As List(Of ExternalServices.Domain.AlunoLinhasAgenda))
        Dim pbar As New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString(), "A processar")
        pbar.Run(Sub() ImprimirTodos(l, txtMensagem.Text, txtOutrasNotasInfo.Text, pbar), Sub() ConcluiuImprimirTodos())
        pbar.ShowDialog()
    End Sub

    ''' <summary>
    ''' These fields are shared between the progress-dialog work delegates and their completion
    ''' callbacks, and each run resets them first.
    ''' </summary>
    Private _erroBarraProgresso As String = ""
    Private _pdf As Byte()
    Private _pBar As TaskBarEx.FrmProgressBar
    ''' <summary>
    ''' The progress range is 0 to 2. It reports 1 before the call and 2 in Finally, so the bar
    ''' completes even when the PDF generation throws. The exception text is kept for the completion
    ''' callback instead of being raised.
    ''' </summary>
    Private Sub ImprimirTodos(ByVal l As List(Of ExternalServices.Domain.AlunoLinhasAgenda), ByVal mensagem As String, ByVal outrasNotas As String, ByVal pbar As TaskBarEx.FrmProgressBar)
        _erroBarraProgresso = ""
        _pdf = Nothing
        Dim total As Integer = 2
        pbar.SetMinMaxProgressBar(0, total)
        pbar.ReportProgress(1)
        Try
            _pdf = _sMapas.GetPdfAvisosDeFaturacao(l, mensagem, outrasNotas)
        Catch ex As Exception
            _erroBarraProgresso = ex.ToString
        Finally
            pbar.ReportProgress(total)
        End Try
    End Sub

    ''' <summary>
    ''' After an exception both warnings appear: the error text, and then the "could not create"
    ''' message, because _pdf stays Nothing.
    ''' </summary>
    Private Sub ConcluiuImprimirTodos()
        If Not String.IsNullOrEmpty(_erroBarraProgresso) Then MyMsg.W(_erroBarraProgresso)

        If _pdf Is Nothing Then
            MyMsg.W("Não foi possivel criar o pdf")
            Return
        End If

        SendFile(_pdf, "AvisoFatura.pdf", MilaLia.Core.Shared.DownloadContentType.Pdf)
    End Sub

    Private Sub chkSelTodos_CheckedChanged(sender As Object, e As EventArgs) Handles chkSelTodos.CheckedChanged
        ' Only a change made by the user on the header checkbox is copied to the rows. A
        ' programmatic change, with no focus, leaves the row checkboxes alone.
        If Not chkSelTodos.Focused Then Return

        ' Get the checkBoxHeader state
        For Each LVItem As ListViewItem In LVDados.Items
            Dim ctr As CtrAvisosFaturacao = Me.TryCastObjectPanelTo(Of CtrAvisosFaturacao)(LVItem)
            If ctr Is Nothing Then Continue For

            ' Get the Imprimir checkBox
            Dim bc = GetCheckBoxLinha(LVItem)
            If bc Is Nothing Then Continue For
            ' Sets the header checkBox value to the Item checkBox
            bc.Checked = chkSelTodos.Checked
        Next
    End Sub

    ''' <summary>
    ''' The checks run in order, and the first failure stops the send: selection, sender, subject,
    ''' message, message length, notes. Then every selected address is checked. If any is invalid,
    ''' the full list of bad addresses is shown and nothing is sent.
    ''' </summary>
    Private Sub btnEnviarEmail_Click(sender As Object, e As EventArgs) Handles btnEnviarEmail.Click
        Dim l = GetProdutosGrid()
        If l.Count = 0 Then
            MyMsg.W("Não há registos selecionados para enviar e-mail")
            Return
        End If
        If (txtDE.Text = "") Then
            MyMsg.W("Indique o emissor de envio de e-mail")
            Return
        End If

        If (txtAssunto.Text = "") Then
            MyMsg.W("Indique o assunto para envio de e-mail")
            Return
        End If

        If (txtMensagem.Text = "") Then
            MyMsg.W("Indique a mensagem para envio de e-mail")
            Return
        End If

        If txtMensagem.Text.Length > 300 Then
            MyMsg.W("Só é permitido no máximo 300 caracteres para a mensagem de avisos de faturação")
            Return
        End If

        If Not ValidarOutrasNotas Then Exit Sub

        Dim lsterros As New List(Of String)
        For Each linha In l
            If Not Utils.IsValidEmail(linha.EmailEnvio) Then
                lsterros.Add("Nº Processo: " & linha.Processo & ", aluno: " & linha.NomeAluno & ", tem e-mail: " & linha.EmailEnvio & " inválido")
            End If
        Next
        If (lsterros.Count > 0) Then
            Dim frmErros As New JAvisos
            frmErros.PopulateForm(lsterros)
            frmErros.ShowDialog()
        Else
            Dim pbar As New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString(), "A processar")
            pbar.Run(Sub() EnviarParaEmail(l, txtDE.Text, txtAssunto.Text, txtMensagem.Text, txtOutrasNotasInfo.Text, pbar), Sub() ConcluiuEnviarEmail())
            pbar.ShowDialog()
        End If
    End Sub

    Dim _IDUtilizador As String = ""
    Dim _utilizador As String = ""

    ''' <summary>
    ''' Same progress pattern as ImprimirTodos: the range is 0 to 2, and an exception is stored as
    ''' text. _lstResultados is reset to an empty list first, so after a failure the summary is
    ''' skipped.
    ''' </summary>
    Private Sub EnviarParaEmail(ByVal l As List(Of ExternalServices.Domain.AlunoLinhasAgenda), ByVal emailDe As String, ByVal assunto As String, ByVal mensagem As String, outrasNotas As String, ByVal pbar As TaskBarEx.FrmProgressBar)
        _lstResultados = New List(Of ResultadoOperacao)
        _erroBarraProgresso = ""
        Dim total As Integer = 2
        pbar.SetMinMaxProgressBar(0, total)
        pbar.ReportProgress(1)
        Try
            _lstResultados = _sMapas.EnviaParaEmailAvisosFaturacao(l, emailDe, assunto, mensagem, outrasNotas, _dadosEmail, _IDUtilizador, _utilizador)
        Catch ex As Exception
            _erroBarraProgresso = ex.ToString
        Finally
            pbar.ReportProgress(total)
        End Try
    End Sub

    ''' <summary>
    ''' Shows failures first, then successes, and only when there are results. It always reloads the
    ''' data and reapplies the current filter, so the new sends appear in the history and the "not
    ''' sent" view.
    ''' </summary>
    Private Sub ConcluiuEnviarEmail()
        If Not String.IsNullOrEmpty(_erroBarraProgresso) Then MyMsg.W(_erroBarraProgresso)
        If (_lstResultados.Count > 0) Then
            Dim msgerroEnvio = New List(Of String)

            Dim msgerros = (From x In _lstResultados Where Not (x.Sucesso) Select x.Mensagem)

            If (msgerros.Any()) Then
                msgerroEnvio.Add("Verificaram-se os seguintes erro: ")
                msgerroEnvio.AddRange(msgerros)
                msgerroEnvio.Add("")
            End If
            Dim msgenviosok = (From x In _lstResultados Where (x.Sucesso) Select x.Mensagem)

            msgerroEnvio.Add("E-mails enviados com sucesso: ")
            msgerroEnvio.AddRange(msgenviosok)

            Dim frmAvisos As New JAvisos
            frmAvisos.PopulateForm(msgerroEnvio)
            frmAvisos.ShowDialog()
        End If
        CarregaDados(SessionHelper.NIFEscola)
        Me.Preenche(Filtra)
    End Sub

    ''' <summary>
    ''' Returns Nothing both for plain list items and for panel items whose panel is not of type T.
    ''' </summary>
    Public Function TryCastObjectPanelTo(Of T As {Class, Control})(ByVal item As ListViewItem) As T
        Dim itemContainer = TryCast(item, ListViewPanelItem)
        If (itemContainer Is Nothing) Then
            Return Nothing
        End If
        Dim t1 = TryCast(itemContainer.Panel, T)
        Return t1
    End Function

    ''' <summary>
    ''' Clicking a row toggles its detail panel. With no selected item, the cast gives Nothing and
    ''' nothing happens.
    ''' </summary>
    Private Sub LVLinhasAgenda_Click(sender As Object, e As EventArgs) Handles LVDados.Click
        Dim selectedlvItem As ListViewItem = LVDados.SelectedItem
        Dim ctr = Me.TryCastObjectPanelTo(Of CtrAvisosFaturacao)(selectedlvItem)
        If (ctr Is Nothing) Then
            Exit Sub
        End If
        ctr.Visible = Not (ctr.Visible)
    End Sub
    ''' <summary>
    ''' Sets the detail panel visibility explicitly instead of toggling it, and ignores a null item.
    ''' </summary>
    Public Sub MostarFilhos(ByVal selectedlvItem As ListViewItem, Mostrar As Boolean)
        If selectedlvItem Is Nothing Then Exit Sub

        Dim ctr = Me.TryCastObjectPanelTo(Of CtrAvisosFaturacao)(selectedlvItem)
        If (ctr Is Nothing) Then
            Exit Sub
        End If
        ctr.Visible = Mostrar

    End Sub


    ''' <summary>
    ''' The tab-change handler is attached when the history control loads rather than in
    ''' PopulateForm.
    ''' </summary>
    Private Sub LogsAvisosFaturacao1_Load(sender As Object, e As EventArgs) Handles LogsAvisosFaturacao1.Load
        AddHandler TabControl1.SelectedIndexChanged, AddressOf TabControlMudou
    End Sub

    Private Sub TabControlMudou(sender As Object, e As EventArgs)
        If TabControl1.SelectedItem Is TabPageHistorico Then
        End If

    End Sub

    ''' <summary>
    ''' Like the select-all box, this reacts only when the user changes it. It redraws from Filtra
    ''' so the search text is applied as well.
    ''' </summary>
    Private Sub chkNaoEnviados_CheckedChanged(sender As Object, e As EventArgs) Handles chkNaoEnviados.CheckedChanged
        If Not chkNaoEnviados.Focused Then Return

        Preenche(Filtra)
    End Sub
    ''' <summary>
    ''' Allows at most 200 characters and 3 lines, splitting on carriage return: "a\r\nb\r\nc" gives
    ''' 3 parts and passes, while a fourth line fails. When the texts pass, any subject, message or
    ''' notes that differ from the stored settings are copied into _dadosAcesso. The settings are
    ''' saved once only if something changed.
    ''' </summary>
    Private Function ValidarOutrasNotas() As Boolean
        Dim nCarateres = (txtOutrasNotasInfo.Text).Length
        Dim MAXCARACTERES = 200
        If ((nCarateres > MAXCARACTERES)) Then
            MyMsg.W("O tamanho máximo permitido é de " & MAXCARACTERES & " caracteres")
            Return False
        End If
        Dim lines As String() = txtOutrasNotasInfo.Text.Split(CChar(vbCr))
        If (lines.Length > 3) Then
            MyMsg.W("Só é permitido 3 linhas de texto")
            Return False
        End If
        Dim isDiferent = False
        If (_dadosAcesso.OutrasNotasAvisosFat <> txtOutrasNotasInfo.Text) Then
            _dadosAcesso.OutrasNotasAvisosFat = txtOutrasNotasInfo.Text
            isDiferent = True
        End If

        If (_dadosAcesso.MsgAvisosFat <> txtMensagem.Text) Then
            _dadosAcesso.MsgAvisosFat = txtMensagem.Text
            isDiferent = True
        End If
        If (_dadosAcesso.AssuntoAvisosFat <> txtAssunto.Text) Then
            _dadosAcesso.AssuntoAvisosFat = txtAssunto.Text
            isDiferent = True
        End If
        If (isDiferent) Then
            Dim acessoService = New Faturacao.API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
            acessoService.Save(_dadosAcesso)
        End If
        Return True
    End Function

End Class
