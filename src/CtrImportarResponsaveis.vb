' Lets a user load an Excel workbook of financial guardians and match each row against two
' sources: the client list fetched from a billing web service, and the school's students by
' process number. The user can then save the chosen rows. Reading the file fills the shared Dados
' list. PreencheGrid shows that list, and each grid row's Tag points back to its Dados. Rows whose
' client or student was not matched are shown in red and cannot be ticked. PopulateForm should run
' first so the service access data is set before a file is read. Saving waits for the user dialog
' to report saved data, then runs in a progress dialog that shows errors and results when it
' finishes.
#Region " Imports "

Imports System.ComponentModel
Imports Gizmox.WebGUI.Forms
Imports Faturacao.API.V1
Imports RelatoriosFaturacao
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Inscricoes
Imports Faturacao.Web.Services
Imports MilaLia.Core
Imports MilaLia.Core.Extensions.Data
Imports MilaLia.Core.Web
Imports Faturacao.ConstantesGlobalApp




#End Region

Public Class CtrImportarResponsaveis
    Inherits UserControlBase

#Region " Classes "

    ''' <summary>
    ''' Holds one spreadsheet row after matching: the student name and process number as read, the
    ''' guardian to save, whether the row is blocked, and the message used as the blocked row's
    ''' tooltip.
    ''' </summary>
    Public Class Dados

        Public Sub New(nomeAluno As String, numProcesso As String, resp As Responsavel, comErros As Boolean, mensagem As String)
            Me.NomeAluno = nomeAluno
            Me.NumProcesso = numProcesso
            Me.Respons = resp
            Me.LinhaComErros = comErros
            Me.Mensagem = mensagem
        End Sub
        Public Property NomeAluno As String
        Public Property NumProcesso As String
        Public Property Respons As Responsavel
        Public Property LinhaComErros As Boolean
        Public Property Mensagem As String

    End Class

#End Region

#Region " Variaveis "

    ''' <summary>
    ''' Replaced on every file read; grid rows hold these same objects in their Tag.
    ''' </summary>
    Dim _lstDados As New List(Of Dados)
    Dim _dadosAcesso As AcessoServico
    ''' <summary>
    ''' Written by the background import and read by ConcluiuImportar; both this and the error text
    ''' are reset at the start of each import.
    ''' </summary>
    Dim _lstResultados As New List(Of String)
    Dim _errosBarraProgresso As String = ""

#End Region

#Region " Propriedades "


#End Region

#Region " Metodos Publicos "

    Public Sub PopulateForm()

        ' Loads the access record with id 1; if it is missing, an empty record is used so the
        ' client service still gets an object.
        Dim objAcesso As New AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
        _dadosAcesso = objAcesso.Get(1)
        If _dadosAcesso Is Nothing Then _dadosAcesso = New AcessoServico()

        PreencheGrid()

    End Sub

#End Region

#Region " Metodos Privados "

    Private Sub PreencheGrid()

        DGDados.Rows.Clear()
        For Each d As Dados In _lstDados
            ' Values must follow the grid's column order: code, guardian name, student, process
            ' number, email.
            Dim idxR As Integer = DGDados.Rows.Add(d.Respons.CodEntidade, d.Respons.NomeResponsavel, d.NomeAluno, d.NumProcesso, d.Respons.Email)
            Dim row As DataGridViewRow = DGDados.Rows(idxR)

            row.Tag = d
            If d.LinhaComErros Then
                ' A blocked row gets a read-only checkbox and the error as its tooltip, so it
                ' cannot be ticked by hand.
                row.Cells(dgChkSel.Index).ReadOnly = True
                row.Cells(dgChkSel.Index).ToolTipText = d.Mensagem
                row.DefaultCellStyle.ForeColor = Color.Red
            End If
        Next

    End Sub

    Private Sub btFicheiro_Click(sender As Object, e As EventArgs) Handles btFicheiro.Click

        ' The chosen file is processed in OpenFileDialog1_FileOk.
        OpenFileDialog1.ShowDialog()

    End Sub

    Private Sub btCriarResp_Click(sender As Object, e As EventArgs) Handles btCriarResp.Click

        Dim lstSel As List(Of Dados) = GetSelecionados()
        If lstSel.Count = 0 Then
            MyMsg.W("Não existem linhas selecionadas")
            Return
        End If

        Dim errosLinhas As String = ""
        ' Stops at the first selected row with errors and reports only its message.
        For Each d As Dados In lstSel
            If d.LinhaComErros Then
                errosLinhas = "Existem linhas com erros: " & d.Mensagem
                Exit For
            End If
        Next
        If errosLinhas <> "" Then
            MyMsg.W(errosLinhas)
            Return
        End If

        'dar utilizadores
        Dim jpass As New JPassUtilizadorInovar()
        jpass.PopulateForm()
        ' Saving starts only when the user dialog raises GravouDados, so closing it without saving
        ' imports nothing; the lambda keeps the list selected at click time.
        AddHandler jpass.GravouDados, Sub() ConfirmaGerar(lstSel)
        jpass.ShowDialog()

    End Sub

    Private Sub ConfirmaGerar(lst As List(Of Dados))

        Dim nomeUt = Utils.DaNomeUtilizador()
        Dim pbar = New TaskBarEx.FrmProgressBar("ImportarResponsaveis", "Importar")
        ' Run executes TaskImportar with this bar and calls ConcluiuImportar when it ends.
        pbar.Run(Sub() TaskImportar(pbar, lst, nomeUt), Sub() ConcluiuImportar())
        pbar.ShowDialog()

    End Sub

    ''' <summary>
    ''' The bar maximum is one more than the row count, so it reaches the end only in Finally; with
    ''' 3 rows, the saves take it to 3 and Finally sets 4. An exception stops the loop: earlier rows
    ''' stay saved and are listed, later rows are skipped, and the exception text is kept.
    ''' </summary>
    Private Sub TaskImportar(pbar As TaskBarEx.FrmProgressBar, lst As List(Of Dados), nomeUt As String)

        'totalizar
        Dim total As Integer = lst.Count + 1
        'barra
        pbar.SetMinMaxProgressBar(0, total)
        pbar.ReportProgress(0)
        _errosBarraProgresso = ""
        _lstResultados = New List(Of String)

        'fase 0, objetos
        Dim rfDa As New Faturacao.API.V1.ResponsaveisFinanceiros(ApplicationHelper.GetCnnStrIdent)

        Try

            Dim fase As Integer = 0
            For Each d As Dados In lst

                'gravar
                rfDa.Save(d.Respons, nomeUt)
                'resultado
                Dim r As String = $"Criado - Código: {d.Respons.CodEntidade}, Nome: {d.Respons.NomeResponsavel}"
                _lstResultados.Add(r)
                'barra
                fase += 1
                pbar.ReportProgress(fase)

            Next

        Catch ex As Exception
            _errosBarraProgresso = ex.ToString
        Finally
            pbar.ReportProgress(total)
        End Try

    End Sub

    Private Sub ConcluiuImportar()

        ' Any error is shown before the results list; the results list always opens, even when it
        ' is empty.
        If _errosBarraProgresso <> "" Then
            Dim jAv As New JAvisos()
            jAv.PopulateForm(New List(Of String)({_errosBarraProgresso}))
            jAv.ShowDialog()
        End If

        Dim jRes = New JListarMensagensTexto()
        jRes.PopulateForm(_lstResultados, "")
        jRes.ShowDialog()

    End Sub

    ''' <summary>
    ''' Walks the grid rows in order and reads each Dados from the Tag. Blocked and unticked rows
    ''' are skipped; an untouched checkbox whose value is Nothing converts to False.
    ''' </summary>
    Private Function GetSelecionados() As List(Of Dados)

        Dim lst As New List(Of Dados)
        For Each row As DataGridViewRow In DGDados.Rows

            Dim d As Dados = CType(row.Tag, Dados)
            If d.LinhaComErros Then Continue For
            Dim chk = CBool(row.Cells(dgChkSel.Index).Value)
            If chk = False Then Continue For
            lst.Add(d)

        Next

        Return lst

    End Function

#End Region

    Private Sub OpenFileDialog1_FileOk(sender As Object, e As CancelEventArgs) Handles OpenFileDialog1.FileOk

        ' The extension check ignores case, so "Lista.XLSX" passes; on failure, the previous list
        ' and grid are left unchanged.
        If Not OpenFileDialog1.File.OriginalFileName.EndsWith(".xlsx", StringComparison.OrdinalIgnoreCase) Then

            MyMsg.W("O ficheiro deve ser no formato excel (.xlsx)")
            Return

        End If

        txtFicheiro.Text = OpenFileDialog1.FileName

        'ler dados para tabela
        Dim dtProdutos As DataTable = Utils.LerExcel(OpenFileDialog1.FileName, "xlsx")
        'limpar
        _lstDados = New List(Of Dados)
        ' The list was already cleared, so an empty sheet, or a service error below, leaves an
        ' empty grid.
        If dtProdutos.Rows.Count = 0 Then

            PreencheGrid()
            Return

        End If

        Dim wsFtc As New Faturacao.ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes(_dadosAcesso)
        Dim msgErro As String = ""
        Dim lstClientes As List(Of DadosCliente) = wsFtc.GetListaClientes(msgErro)
        If msgErro <> "" Then

            MyMsg.W(msgErro)
            PreencheGrid()
            Return

        End If

        'Criar dicionario de clientes
        Dim dClientes As New Dictionary(Of String, DadosCliente)
        For Each dc In lstClientes
            ' Assigning by key keeps the last client for a repeated code instead of throwing.
            dClientes(dc.CodEntidade) = dc
        Next

        Dim wsAluno As New Services.AlunosService()
        Dim dicAlunos As Dictionary(Of Integer, DadosAlunoSimplifcado) = wsAluno.GetDcAlunosSimp(SessionHelper.NIFEscola)
        Dim dicAlunos2 As New Dictionary(Of String, DadosAlunoSimplifcado)
        For Each kvp As KeyValuePair(Of Integer, DadosAlunoSimplifcado) In dicAlunos
            ' Keys are process numbers as text, and the first student wins on duplicates; the
            ' sheet value is matched as text, so "0123" does not find 123.
            If Not dicAlunos2.ContainsKey(kvp.Value.NumProcesso.ToString) Then
                dicAlunos2.Add(kvp.Value.NumProcesso.ToString, kvp.Value)
            End If
        Next

        'ler dados do excel
        For Each r As DataRow In dtProdutos.Rows
            ' Missing cells become empty strings; country, locality and tax number are not
            ' trimmed.
            Dim codResp As String = r.Try(Of String)("Código Cegid", "").Trim
            Dim nomeResp As String = r.Try(Of String)("Nome do PN", "").Trim
            Dim numProcesso As String = r.Try(Of String)("Matrícula", "").Trim
            Dim nomeAluno As String = r.Try(Of String)("Aluno", "").Trim

            Dim MAIL As String = r.Try(Of String)("Email", "").Trim
            Dim Adress As String = r.Try(Of String)("Morada", "").Trim
            Dim ZipCode As String = r.Try(Of String)("Código Postal", "").Trim
            Dim PaisNif As String = r.Try(Of String)("País", "")
            Dim Concelho As String = r.Try(Of String)("Localidade", "")
            Dim NumContribuinte As String = r.Try(Of String)("Ncontribuinte", "")

            'Verificar se aluno existe
            Dim idAluno As Integer = 0
            If dicAlunos2.ContainsKey(numProcesso) Then
                idAluno = dicAlunos2(numProcesso).IdAluno
            End If

            'Verificar se Cliente existe
            If dClientes.ContainsKey(codResp) Then

                Dim dc As DadosCliente = dClientes(codResp)
                'Cliente existe
                Dim semAluno = (idAluno = 0)
                ' Name, code and phone come from the client service; address, email, postcode and
                ' locality come from the sheet. The row is blocked only when no student matched,
                ' because then idAluno stays 0.
                Dim resp As New Responsavel(0, idAluno, dc.Nome, dc.CodEntidade, 100.0, False, "Outro", Adress, MAIL, ZipCode, Concelho, dc.Telefone, "Outro", False, NumContribuinte, dc.CodEntidade)
                resp.Country = PaisNif

                'adicionar a lista
                _lstDados.Add(New Dados(nomeAluno, numProcesso, resp, semAluno, "Aluno não encontrado"))

            Else

                'Cliente não encontrado
                Dim resp As New Responsavel(0, idAluno, "Não encontrado", codResp, 100.0, False, "Outro", "???", "???", "???", "???", "???", "Outro", False, "???", "???")
                '- Adicionar responsável com comentário de erro
                _lstDados.Add(New Dados(nomeAluno, numProcesso, resp, True, "Cliente não econtrado no Primavera"))

            End If

        Next

        'Preencher grid
        PreencheGrid()

    End Sub

    ''' <summary>
    ''' Reacts only while the checkbox has focus, so changes made in code do not trigger a re-mark;
    ''' blocked rows are always left unticked.
    ''' </summary>
    Private Sub chkMarcar_CheckedChanged(sender As Object, e As EventArgs) Handles chkMarcar.CheckedChanged

        'testar foco
        If Not chkMarcar.Focused Then Return
        'grid invisivel
        DGDados.Visible = False

        For Each row As DataGridViewRow In DGDados.Rows

            Dim d As Dados = CType(row.Tag, Dados)
            If d.LinhaComErros Then
                row.Cells(dgChkSel.Index).Value = False
            Else
                row.Cells(dgChkSel.Index).Value = chkMarcar.Checked
            End If

        Next

        'grid visivel
        DGDados.Visible = True

    End Sub

End Class
