' The project's own screen, missing from src (Faturacao.Web.JImportarRequisicoes): "Obter requisições" of the
' product list (ListaProdutosCtrl). Reads the students' requisitions (clients by process number) made in the
' invoicing program in the chosen month, shows the lines to post on the school year's agendas (ProdutosService.
' ProcessaRequisicoes_Agendas) with the warnings, and saves them on the agendas (ProdutosService.SaveRequisicoes).
Imports Gizmox.WebGUI.Forms
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.ExternalServices.WebServiceFaturacao.Familias

Public Class JImportarRequisicoes
    Inherits MilaLia.Core.Web.FormBase

    Public Event GravouDados()

#Region "Variáveis"

    Private AnoLetivo As Integer
    Private DicAlunos As Dictionary(Of Integer, DadosAluno)
    Private LstLinhas As New List(Of AgendaAlunoLinha)

#End Region

#Region "Construtor e preenchimento"

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Must run before Obter, because it fixes the school year used to build the months and keeps
    ''' the student dictionary passed on to ProdutosService. A Nothing dictionary becomes empty. The
    ''' list starts empty, so the grid shows nothing and Gravar starts disabled.
    ''' </summary>
    Public Sub PopulateForm(AnoLetivo As Integer, DicAlunos As Dictionary(Of Integer, DadosAluno))
        Me.AnoLetivo = AnoLetivo
        Me.DicAlunos = If(DicAlunos, New Dictionary(Of Integer, DadosAluno))
        lblAnoLetivo.Text = "Ano letivo " & Utils.GetAnoLetivoTexto(AnoLetivo)

        ' Months of the school year, September to August.
        Dim dt As New System.Data.DataTable()
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        ' Each combo value is the first day of a month as yyyy-MM-dd text, which BtObter_Click
        ' parses back with the same format. i = 0 gives September of AnoLetivo and i = 11 gives
        ' August of the following year.
        For i As Integer = 0 To 11
            Dim Inicio As New Date(AnoLetivo, 9, 1)
            Dim Mes As Date = Inicio.AddMonths(i)
            dt.Rows.Add(Mes.ToString("yyyy-MM-dd"), Utils.NomeDoMes(Mes.Month) & " " & Mes.Year)
        Next
        dt.AcceptChanges()
        CmbMes.DataSource = dt
        CmbMes.DisplayMember = "Descricao"
        CmbMes.ValueMember = "ID"
        Dim Atual As New Date(Date.Today.Year, Date.Today.Month, 1)
        ' The current month is preselected only when it lies inside the school year, whose last
        ' entry is August of the next year. Otherwise the combo keeps its default selection.
        If Atual >= New Date(AnoLetivo, 9, 1) AndAlso Atual <= New Date(AnoLetivo + 1, 8, 1) Then CmbMes.SelectedValue = Atual.ToString("yyyy-MM-dd")
        DpDataFaturacao.Value = Date.Today
        LstLinhas = New List(Of AgendaAlunoLinha)
        Preenche()
    End Sub

#End Region

#Region "Obter requisições"

    Private Sub BtObter_Click(sender As Object, e As EventArgs) Handles BtObter.Click
        If CmbMes.SelectedItem Is Nothing Then
            MyMsg.W("Tem de selecionar um mês")
            Exit Sub
        End If
        Dim Inicio As Date = Date.ParseExact(CStr(CmbMes.SelectedValue), "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
        ' Fim is the last day of the chosen month, found by going one month ahead and back one
        ' day. For example, a February start in a leap year ends on day 29.
        Dim Fim As Date = Inicio.AddMonths(1).AddDays(-1)

        Dim Msg As String = ""
        ' A Nothing result is treated as a failed call, and Msg is shown when it carries text. An
        ' empty list still goes to the service and ends in the "none found" warning.
        Dim Requisicoes As List(Of DocRequisicoes) = New WsFaturacaoDocumentosV2(ApplicationHelper.DadosAcesso()).GetRequisicoes(Msg, Inicio, Fim)
        If Requisicoes Is Nothing Then
            MyMsg.W(If(String.IsNullOrEmpty(Msg), "Não foi possivel obter as requisições", Msg))
            Exit Sub
        End If

        ' The response groups lines in a dictionary. Its keys are dropped and all its lists are
        ' flattened into a new LstLinhas, replacing any earlier fetch.
        Dim Resposta = New ProdutosService().ProcessaRequisicoes_Agendas(Requisicoes, AnoLetivo, DicAlunos, Inicio, Fim, DpDataFaturacao.Value.Date)
        LstLinhas = New List(Of AgendaAlunoLinha)
        If Resposta.Dados IsNot Nothing Then
            For Each Lista In Resposta.Dados.Values
                LstLinhas.AddRange(Lista)
            Next
        End If
        If LstLinhas.Count = 0 Then
            MyMsg.W(If(String.IsNullOrEmpty(Resposta.Message), "Não foram encontradas requisições", Resposta.Message))
        End If
        Preenche()
    End Sub

    ''' <summary>
    ''' Lines whose Linha is Nothing are warnings. They are shown in red with only the process, name
    ''' and message, and are counted apart from the lines to post. Gravar is enabled only when at
    ''' least one line can be posted.
    ''' </summary>
    Private Sub Preenche()
        LVLinhas.Items.Clear()
        For Each Ln In LstLinhas
            Dim Produto As String = ""
            Dim Valor As String = ""
            Dim Data As String = ""
            If Ln.Linha IsNot Nothing Then
                Produto = Ln.Linha.Descricao
                Valor = Ln.Linha.Valor.ToString("0.00")
                Data = Ln.Linha.DataFaturacaoEsperada.ToString("dd-MM-yyyy")
            End If
            Dim Item As New ListViewItem(New String() {Ln.Processo, Ln.NomeAluno, Produto, Data, Valor, Ln.Mensagem})
            Item.Tag = Ln
            If Ln.Linha Is Nothing Then Item.ForeColor = System.Drawing.Color.Red
            LVLinhas.Items.Add(Item)
        Next
        Dim NumLancar As Integer = LstLinhas.Where(Function(x) x.Linha IsNot Nothing).Count
        lblResumo.Text = NumLancar & " linhas a lançar nas agendas, " & (LstLinhas.Count - NumLancar) & " avisos"
        BtGravar.Enabled = NumLancar > 0
    End Sub

#End Region

#Region "Gravar"

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        ' A saved entry needs both a product line and an agenda (Ag). A line with Linha but no Ag
        ' is listed and counted as postable, yet it is not saved.
        Dim LstGravar = LstLinhas.FindAll(Function(x) x.Linha IsNot Nothing AndAlso x.Ag IsNot Nothing)
        If LstGravar.Count = 0 Then
            MyMsg.W("Não existem produtos para gravar na agenda")
            Exit Sub
        End If
        MyMsg.YN("Deseja lançar as requisições nas agendas dos alunos?", Sub() Gravar(LstGravar))
    End Sub

    Private Sub Gravar(LstGravar As List(Of AgendaAlunoLinha))
        ' The service returns error messages. When there are any they are listed in JAvisos,
        ' otherwise "Concluido" is shown. In both cases the form closes and raises GravouDados so
        ' the caller can reload.
        Dim Erros As List(Of String) = New ProdutosService().SaveRequisicoes(LstGravar, SessionHelper.PKUtilizador.ToString, Utils.DaNomeUtilizador(), Nothing)
        If Erros IsNot Nothing AndAlso Erros.Count > 0 Then
            Dim Avisos As New JAvisos
            Avisos.PopulateForm(Erros)
            Avisos.ShowDialog()
        Else
            MyMsg.W("Concluido")
        End If
        Me.Close()
        RaiseEvent GravouDados()
    End Sub

#End Region

End Class
