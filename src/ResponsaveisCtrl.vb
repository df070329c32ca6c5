' Shows guardian records ("Responsavel") in a grid that can be searched, edited through a dialog
' and exported to Excel. PopulateForm must run first, because it creates ApiResp and fills
' LstResponsaveis and DicAlunos, and the search, grid fill and export all read these. The grid
' always shows sorted copies of LstResponsaveis, and each row's Tag holds its record so the click
' handlers can get it back. When a dialog opened from the edit column saves, the whole list is
' reloaded. The audit columns appear only when SessionHelper.TipoUtilizadorInovar is set.
Imports RelatoriosFaturacao.ClassesRelatoriosFaturacao
Imports RelatoriosFaturacao

Imports Gizmox.WebGUI.Forms

Imports MilaLia.Core.Web
Imports MilaLia.Core.Extensions
Imports MilaLia.Core.Extensions.Data
Imports MilaLia.Core.Shared

Imports Faturacao.API.V1
Imports Faturacao.Web.Services

Public Class ResponsaveisCtrl
    Inherits UserControlBase


#Region "Constructor"
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub
#End Region

    Private CnnIdent As String = ""
    Private ApiResp As ResponsaveisFinanceiros
    ''' <summary>
    ''' Full list from the last load; the search filters this list, not the rows currently in the
    ''' grid.
    ''' </summary>
    Private LstResponsaveis As List(Of Responsavel)
    Private DadosAcesso As AcessoServico
    ''' <summary>
    ''' Keyed by IdAluno; a guardian whose IdAluno has no entry gets an empty student name and
    ''' process number.
    ''' </summary>
    Private DicAlunos As Dictionary(Of Integer, DadosAluno)
#Region "Populate"
    Public Sub PopulateForm(ByVal PodeEditar As Boolean)
        CnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        ApiResp = New ResponsaveisFinanceiros(CnnIdent)

        BtExcel.Text = ""
        BtExcel.Image = MyResources.GetIcon(MyResourcesIcons.Excel)
        BtExcel.Visible = True


        ' Must be set before PreencheLista, which reads it to decide whether to set the edit cell
        ' image.
        _PodeEditar = PodeEditar
        PreencheLista()

        Dim ApiAcs As New AcessoAoServico(CnnIdent)
        ' Fetched by id 1; a missing record is replaced by a new default instance, so DadosAcesso
        ' is never Nothing afterwards.
        DadosAcesso = ApiAcs.[Get](1)
        If DadosAcesso Is Nothing Then
            DadosAcesso = New AcessoServico
        End If
        DGResponsaveis.ScrollBars = ScrollBars.Both


        dgImgEditar.Visible = PodeEditar


        ' The four audit columns are shown only for this user type; GeraExcelResponsaveis applies
        ' the same rule to its columns.
        dgtCriadoEm.Visible = SessionHelper.TipoUtilizadorInovar

        dgtCriadoPor.Visible = SessionHelper.TipoUtilizadorInovar

        dgtModificadoEm.Visible = SessionHelper.TipoUtilizadorInovar

        dgtModificadoPor.Visible = SessionHelper.TipoUtilizadorInovar

    End Sub
#Region "Totais"
    Private Sub PreencheLista()
        If _PodeEditar Then dgImgEditar.Image = StylerInit.ImgEditCellDG
        LstResponsaveis = ApiResp.Get()

        ' Student data is requested once for the distinct set of student ids, e.g. three guardians
        ' of the same student cause one lookup for that id.
        DicAlunos = New AlunosService().GetDcIdAlunos(LstResponsaveis.Select(Function(x) x.IdAluno).Distinct.ToList, SessionHelper.NIFEscola)

        PopulateGrid(LstResponsaveis)
    End Sub

    Private Sub PopulateGrid(ByVal Lst As List(Of Responsavel))
        ' OrderBy makes a new sorted list, so the caller's list keeps its order.
        Lst = Lst.OrderBy(Function(x) x.NomeResponsavel).ToList
        DGResponsaveis.Rows.Clear()
        For Each Resp In Lst
            Dim NomeAluno As String = ""
            Dim Processo As String = ""
            If DicAlunos.ContainsKey(Resp.IdAluno) Then
                Dim DadosAl = DicAlunos(Resp.IdAluno)
                NomeAluno = DadosAl.Nome
                Processo = DadosAl.NumProcesso
            End If
            ' The flag is inverted for display: True shows "Não", False shows "Sim".
            Dim FaturarA As String = If(Resp.FaturarEmNomeAluno, "Não", "Sim")
            Dim Ativo As String = If(Resp.Inativo, "Não", "Sim")
            Dim CriadoEm As String = If(Not Resp.CreatedOn Is Nothing, Resp.CreatedOn.Value.To_ddmmyyyyhhmmss(), "")
            Dim ModificadoEm As String = If(Not Resp.ModifiedOn Is Nothing, Resp.ModifiedOn.Value.To_ddmmyyyyhhmmss(), "")
            ' The values must stay in the same order as the grid columns; the returned index is
            ' used to tag the new row.
            Dim i As Integer = DGResponsaveis.Rows.Add({Resp.NomeResponsavel, Resp.Nif, Resp.Email, NomeAluno, Processo, Resp.Parentesco, Resp.ContribuicaoPerc, FaturarA, Ativo, Resp.CodEntidade, Resp.NIFfaturacao, CriadoEm, Resp.CreatetBy, ModificadoEm, Resp.ModifiedBy})
            DGResponsaveis.Rows.Item(i).Tag = Resp
            DGResponsaveis.Rows(i).Cells(dgImgEditar.Index).ToolTipText = "Editar"
        Next
    End Sub
#End Region

    Private _PodeEditar As Boolean
    Private Sub EditarResponsavel(ByVal Resp As Responsavel)
        Dim Frm As New JCorrigirDadosResponsaveis
        Frm.PopulateForm(Resp)
        ' GravouDados triggers a full reload, so changes saved in the dialog appear in the grid.
        AddHandler Frm.GravouDados, AddressOf GravouResponsavel
        Frm.ShowDialog()
    End Sub

    Private Sub DGResponsaveis_CellContentClick(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGResponsaveis.CellContentClick
        ' A negative row index means the header was clicked, so there is no record to act on.
        If e.RowIndex < 0 Then Exit Sub
        Dim dgr As DataGridViewRow
        dgr = DGResponsaveis.Rows(e.RowIndex)

        Dim Responsavel As Responsavel = TryCast(dgr.Tag, Responsavel)

        If Responsavel Is Nothing Then Exit Sub

        ' Clicks on other cells do nothing, and so does the edit column when editing was not
        ' allowed in PopulateForm.
        If e.ColumnIndex = dgImgEditar.Index AndAlso _PodeEditar Then
            EditarResponsavel(Responsavel)
            Exit Sub
        End If


    End Sub

    Private Sub TextBox1_EnterKeyDown(ByVal objSender As Object, ByVal objArgs As KeyEventArgs) Handles txtPesquisa.EnterKeyDown
        btnPesquisa.PerformClick()
    End Sub

    Private Sub btnPesquisa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPesquisa.Click
        Dim S As String = txtPesquisa.Text.ToUpper
        ' The name is matched anywhere, ignoring case, but the NIF only at its start, against the
        ' uppercased text. For example "sil" finds "Ana Silva", and "50" finds NIF "501234567". An
        ' empty search matches every record.
        Dim Lst As List(Of Responsavel) = LstResponsaveis.FindAll(Function(x) x.NomeResponsavel.ToUpper.Contains(S) OrElse x.Nif.StartsWith(S))
        PopulateGrid(Lst)
    End Sub
#End Region

    Private Sub BtExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcel.Click
        Dim bytes As [Byte]() = Me.GeraExcelResponsaveis()
        Me.SendFile(bytes, "Responsaveis.xls", DownloadContentType.Excel)
    End Sub

    ''' <summary>
    ''' Exports the whole loaded list in the order it came from the API, not the filtered or sorted
    ''' grid.
    ''' </summary>
    Public Function GeraExcelResponsaveis() As [Byte]()
        If LstResponsaveis.Count = 0 Then
            MyMsg.W("Não foram encontrados registos")
            Return Nothing
        End If

        Dim dt As New DataTable
        dt.Columns.Add("Nome", GetType(String))
        dt.Columns.Add("Nif. Ent.", GetType(String))
        dt.Columns.Add("Email", GetType(String))
        dt.Columns.Add("Aluno", GetType(String))
        dt.Columns.Add("Num. Proc.", GetType(String))
        dt.Columns.Add("Grau", GetType(String))
        dt.Columns.Add("Perc.", GetType(String))
        dt.Columns.Add("Cliente", GetType(String))
        dt.Columns.Add("Ativo", GetType(String))
        dt.Columns.Add("Cod. Ent.", GetType(String))
        dt.Columns.Add("NIF Faturação", GetType(String))
        ' Either 11 or 15 columns; the row arrays added below must have the same length.
        If SessionHelper.TipoUtilizadorInovar Then
            dt.Columns.Add("Criado em", GetType(String))
            dt.Columns.Add("Criado por", GetType(String))
            dt.Columns.Add("Modificado em", GetType(String))
            dt.Columns.Add("Modificado por", GetType(String))
        End If


        dt.AcceptChanges()

        For Each Resp In LstResponsaveis

            Dim NomeAluno As String = ""
            Dim Processo As String = ""
            If DicAlunos.ContainsKey(Resp.IdAluno) Then
                Dim DadosAl = DicAlunos(Resp.IdAluno)
                NomeAluno = DadosAl.Nome
                Processo = DadosAl.NumProcesso
            End If
            Dim FaturarA As String = If(Resp.FaturarEmNomeAluno, "Não", "Sim")
            Dim Ativo As String = If(Resp.Inativo, "Não", "Sim")
            ' Checked again for each row so that the array length matches the columns chosen
            ' above.
            If SessionHelper.TipoUtilizadorInovar Then
                Dim CriadoEm As String = If(Not Resp.CreatedOn Is Nothing, Resp.CreatedOn.Value.To_ddmmyyyyhhmmss(), "")
                Dim ModificadoEm As String = If(Not Resp.ModifiedOn Is Nothing, Resp.ModifiedOn.Value.To_ddmmyyyyhhmmss(), "")
                dt.Rows.Add({Resp.NomeResponsavel, Resp.Nif, Resp.Email, NomeAluno, Processo, Resp.Parentesco, Resp.ContribuicaoPerc, FaturarA, Ativo, Resp.CodEntidade, Resp.NIFfaturacao, CriadoEm, Resp.CreatetBy, ModificadoEm, Resp.ModifiedBy})
            Else
                dt.Rows.Add({Resp.NomeResponsavel, Resp.Nif, Resp.Email, NomeAluno, Processo, Resp.Parentesco, Resp.ContribuicaoPerc, FaturarA, Ativo, Resp.CodEntidade, Resp.NIFfaturacao})
            End If

        Next

        dt.AcceptChanges()

        Dim str = New System.IO.MemoryStream()

        dt.ToExcelStream(str)


        ' ToArray copies the whole buffer whatever the stream position is, so no rewind is needed.
        Return str.ToArray()
    End Function
#Region "Editar"

    ''' <summary>
    ''' Reloading from the API rebuilds the grid from the full list, so any search filter is dropped
    ''' even though its text stays in txtPesquisa.
    ''' </summary>
    Private Sub GravouResponsavel()
        PreencheLista()
    End Sub

    ''' <summary>
    ''' Opens the same dialog for this user type only, whatever _PodeEditar is. No GravouDados
    ''' handler is attached, so a save made here does not reload the grid.
    ''' </summary>
    Private Sub DGResponsaveis_CellContentDoubleClick(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGResponsaveis.CellContentDoubleClick
        If Not SessionHelper.TipoUtilizadorInovar Then Exit Sub

        If e.RowIndex < 0 Then Exit Sub
        Dim dgr As DataGridViewRow
        dgr = DGResponsaveis.Rows(e.RowIndex)

        Dim Resp As Responsavel = TryCast(dgr.Tag, Responsavel)

        If Resp Is Nothing Then Exit Sub

        Dim Frm As New JCorrigirDadosResponsaveis
        Frm.PopulateForm(Resp)
        Frm.ShowDialog()

    End Sub


#End Region

End Class
