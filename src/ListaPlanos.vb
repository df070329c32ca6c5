' Shows the payment plans of one school year in a grid, with each plan's product count, year
' label, total value, creation date and number of associated students. PopulateForm must run
' first: it creates the plan and agenda services from the "IdentificacaoCnnStr" connection string,
' stores the year list, the current year and the student data, and fills the grid. Each grid row's
' Tag holds its PlanoPagamento, and the grid buttons, toolbar buttons and search read either that
' tag or the cached list aak. The edit, copy, apply and price dialogs raise GravouDados, and those
' handlers reload the grid from the service.
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.API.V1
Imports Faturacao.API
Imports Faturacao.DBASE.Services.Agendas
Imports System.IO
Imports MilaLia.Core
Imports MilaLia.Core.Extensions
Imports MilaLia.Core.Extensions.Data
Imports MilaLia.Core.Interfaces

Public Class ListaPlanos
    Inherits MilaLia.Core.Web.UserControlBase

    Private CnnIdent As String = ""
    Private ApiPlanos As PlanosDePagamento
    Private ApiAgenda As AgendaService
    ''' <summary>
    ''' Cache of the current year's plans, sorted by name. It is replaced only when
    ''' PreencheListaPlanos receives Nothing, so a search filter never shrinks it. Copy, apply and
    ''' price dialogs all receive this full list.
    ''' </summary>
    Private aak As New List(Of PlanoPagamento)
    Private ListaAnos As List(Of Integer)
    Private AnoLetivo As Integer
    ''' <summary>
    ''' Maps a plan Id to its associated students and is reloaded on every grid fill. A plan missing
    ''' from it shows 0 students, and its student cell opens nothing.
    ''' </summary>
    Private DcAlAssoc As New Dictionary(Of Integer, List(Of AlunoPlanoPagamento))
    Private _DcIdAlunoDadosAnoLetivo As New Dictionary(Of Integer, DadosAluno)


    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' ApiPlanos and ApiAgenda are created here and used by the other handlers, so this must be
    ''' called before the control is used.
    ''' </summary>
    Public Sub PopulateForm(ListaAnos As List(Of Integer), AnoLetivo As Integer, DcIdAlunoDadosAnoLetivo As Dictionary(Of Integer, DadosAluno))
        CnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        ApiPlanos = New PlanosDePagamento(CnnIdent)
        ApiAgenda = New AgendaService
        Dim DBArtigos As New ArtigosServicos(CnnIdent)
        _DcIdAlunoDadosAnoLetivo = DcIdAlunoDadosAnoLetivo
        Me.ListaAnos = ListaAnos
        Me.AnoLetivo = AnoLetivo
        PreencheListaPlanos(Nothing)

        ' For Angola, a year whose text is longer than four characters is labelled from its first
        ' four digits: 20232024 becomes "Planos de 2023/2024", while shorter values show
        ' unchanged. Other schools always get year/year+1, so 2023 becomes "Planos de 2023/2024".
        If ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola) Then
            Dim AnoLT As String = AnoLetivo

            If AnoLT.Length > 4 Then
                Dim AnoNum As Integer = CInt(AnoLT.Substring(0, 4))

                lbPlanos.Text = "Planos de " & CStr(AnoNum) & "/" & (AnoNum + 1)

            Else

                lbPlanos.Text = "Planos de " & AnoLetivo
            End If

        Else
            lbPlanos.Text = "Planos de " & AnoLetivo & "/" & CInt(AnoLetivo) + 1
        End If
        btExportarExcelAlunosPlano.Image = MyResources.GetIcon(MyResourcesIcons.Excel)
        btAtualizarPrecos.Visible = True
    End Sub

    ''' <summary>
    ''' With Lista Nothing the plans are reloaded from the service into aak. Otherwise only the
    ''' given subset is shown and aak is untouched. DcAlAssoc is refreshed in both cases.
    ''' </summary>
    Private Sub PreencheListaPlanos(Lista As List(Of PlanoPagamento))
        dgImgAlterar.Image = StylerInit.ImgEditCellDG
        DgImgRemover.Image = StylerInit.ImgDeleteCellDG
        dgImgLinhas.Image = StylerInit.ImgCopyCellDG

        DcAlAssoc = ApiPlanos.GetDcIdsAlunosAssociados(AnoLetivo)

        If Lista Is Nothing Then
            aak = ApiPlanos.GetAnoLetivo(AnoLetivo)
            aak = aak.OrderBy(Function(x) x.Nome).ToList
            Lista = aak
        End If

        DGPlanos.Rows.Clear()

        For Each ep In Lista

            ' The total is the plain sum of line values, formatted with two decimals and followed
            ' by the school's currency.
            Dim NProd As Integer = ep.LinhasPlano.Count
            Dim TValor As Double = ep.LinhasPlano.Sum(Function(x) x.Valor)
            Dim NAlunoAssoc As Integer = 0
            Dim AlAassoc = Collections.Dictionaries.Try(DcAlAssoc, ep.Id, Nothing)
            If AlAassoc IsNot Nothing Then NAlunoAssoc = AlAassoc.Count
            Dim asfd As String = ep.AnoLetivo
            ' The year column uses a short end year. For example, non-Angola 2023 becomes
            ' "2023/24", and Angola 20232024 becomes "2023/24". Strings.Right keeps the last two
            ' digits of the next year.
            If ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola) Then
                If asfd.Length > 4 Then
                    Dim AN As Integer = CInt(asfd.Substring(0, 4))
                    asfd = AN & "/" & Strings.Right(CInt(AN + 1), 2)

                Else
                    asfd = ep.AnoLetivo

                End If

            Else
                asfd = ep.AnoLetivo & "/" & Strings.Right(CInt(ep.AnoLetivo) + 1, 2)
            End If
            Dim addRow As Integer = DGPlanos.Rows.Add(NProd, ep.Nome, asfd, TValor.ToString("F") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola), ep.CriadoEm.ToString("dd-MM-yyyy"), NAlunoAssoc)

            ' Every handler recovers the plan from this Tag, so rows without it are ignored by
            ' edit, remove, copy and apply.
            DGPlanos.Rows(addRow).Tag = ep

            DGPlanos.Rows(addRow).Cells(dgImgAlterar.Index).ToolTipText = "Editar"

            DGPlanos.Rows(addRow).Cells(dgImgLinhas.Index).ToolTipText = "Editar linhas do plano"

            DGPlanos.Rows(addRow).Cells(DgImgRemover.Index).ToolTipText = "Remover plano"

        Next

        ' Applying plans to students needs at least one target year, so the button is hidden when
        ' ListaAnos is empty.
        btAplicarPlanosAlunos.Visible = ListaAnos.Count > 0

    End Sub

    Private Sub GravouPlano()
        PreencheListaPlanos(Nothing)
    End Sub

    Private Sub btAdicionar_Click(sender As Object, e As EventArgs) Handles btAdicionar.Click
        ' A new plan has Id 0 and no lines. Saving it fires GravouPlano, which reloads the whole
        ' list.
        Dim NplanoPagamento = New PlanoPagamento(0, "", 0, New List(Of LinhasPlano))
        Dim Jeditar As New JEditarPlano
        AddHandler Jeditar.GravouDados, AddressOf GravouPlano
        Jeditar.PopulateForm(NplanoPagamento, ListaAnos, AnoLetivo)

        Jeditar.ShowDialog()
    End Sub

    Private Sub EditarPlano()
        Dim SelecRow = DGPlanos.CurrentRow
        Dim SelecPlano = TryCast(SelecRow.Tag, PlanoPagamento)
        If SelecPlano Is Nothing Then Return
        Dim Jeditar As New JEditarPlano
        AddHandler Jeditar.GravouDados, AddressOf GravouPlano
        Jeditar.PopulateForm(SelecPlano, ListaAnos, AnoLetivo)

        Jeditar.ShowDialog()
    End Sub

    ''' <summary>
    ''' Runs as the Yes callback of the confirmation in the cell click handler. A plan used by any
    ''' agenda is refused. Otherwise it is deleted in the service and removed from aak and the grid
    ''' without a reload, so DcAlAssoc still holds its Id until the next fill.
    ''' </summary>
    Private Sub RemoverPlano()
        Dim SelecRow = DGPlanos.CurrentRow
        If DGPlanos.CurrentRow Is Nothing Then Return
        Dim SelecPlano = TryCast(SelecRow.Tag, PlanoPagamento)
        If SelecPlano Is Nothing Then Return
        Dim AgendaComplano As Boolean = ApiAgenda.ExistemAgendasComPlano(SelecPlano.Id)
        If AgendaComplano Then
            MyMsg.W("Este plano não pode ser removido porque esta associado a agendas?")
        Else
            ApiPlanos.Delete(SelecPlano)
            aak.Remove(SelecPlano)
            DGPlanos.Rows.Remove(SelecRow)
        End If


    End Sub

    Public Sub EditarLinhaPlano()
        Dim SelecRow = DGPlanos.CurrentRow
        If DGPlanos.CurrentRow Is Nothing Then Return
        Dim SelecPlano = TryCast(SelecRow.Tag, PlanoPagamento)
        If SelecPlano Is Nothing Then Return
        ' Drops lines whose IdProduto and IdPlano are both 0 before opening the editor. This
        ' changes the same plan object held in aak and in the row Tag.
        SelecPlano.LinhasPlano.RemoveAll(Function(x) x.IdProduto = 0 And x.IdPlano = 0)
        Dim Jeditar As New JLinhasPlano
        AddHandler Jeditar.GravouDados, AddressOf GravouPlano
        Jeditar.PopulateForm(SelecPlano)
        Jeditar.ShowDialog()
    End Sub

    ''' <summary>
    ''' Clicks on image columns are dispatched by column index to edit, remove (after a Yes/No
    ''' prompt) or line editing. Header clicks, where RowIndex is -1, are ignored. The student count
    ''' column is handled separately and opens the student list only when the plan has associated
    ''' students.
    ''' </summary>
    Private Sub DGPlanos_CellContentClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGPlanos.CellContentClick
        Dim dg As Gizmox.WebGUI.Forms.DataGridView = sender
        Dim dgCol As Gizmox.WebGUI.Forms.DataGridViewImageColumn = TryCast(dg.Columns(e.ColumnIndex), Gizmox.WebGUI.Forms.DataGridViewImageColumn)
        If dgCol IsNot Nothing Then

            If (e.RowIndex >= 0) Then
                If e.ColumnIndex = dgImgAlterar.Index Then
                    EditarPlano()
                End If
                If e.ColumnIndex = DgImgRemover.Index Then
                    MyMsg.YN("Deseja remover este plano?", AddressOf RemoverPlano)
                End If
                If e.ColumnIndex = dgImgLinhas.Index Then
                    EditarLinhaPlano()
                End If
            End If

        End If

        If e.ColumnIndex = dgtAlunosAssoc.Index AndAlso e.RowIndex >= 0 Then
            Dim Drow = dg.Rows(e.RowIndex)
            Dim SelecPlano = TryCast(Drow.Tag, PlanoPagamento)
            If SelecPlano Is Nothing Then Return
            Dim NAlunoAssoc As Integer = 0
            Dim AlAassoc = Collections.Dictionaries.Try(DcAlAssoc, SelecPlano.Id, Nothing)

            If AlAassoc IsNot Nothing Then
                Dim JAlunosAssociados = New JAlunosPlano
                JAlunosAssociados.PopulateForm(AlAassoc, _DcIdAlunoDadosAnoLetivo)
                JAlunosAssociados.ShowDialog()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Without a selected, tagged row the dialog gets Id 0; otherwise it gets the selected plan's
    ''' Id. Either way it receives the full cached list, not the filtered view.
    ''' </summary>
    Private Sub BtCopiarPlano_Click(sender As Object, e As EventArgs) Handles BtCopiarPlano.Click
        If aak.Count = 0 Then
            MyMsg.W("Não existem planos para copiar")
            Return
        End If
        Dim SelecRow = DGPlanos.CurrentRow
        If SelecRow Is Nothing Then
            EscolheAnoDestinoPlano(aak, 0)
            Return
        End If
        Dim SelecPlano = TryCast(SelecRow.Tag, PlanoPagamento)
        If SelecPlano Is Nothing Then
            EscolheAnoDestinoPlano(aak, 0)
            Return
        End If
        EscolheAnoDestinoPlano(aak, SelecPlano.Id)

    End Sub

    Public Sub EscolheAnoDestinoPlano(Lista As List(Of PlanoPagamento), IdPlanoEscolhido As Integer)
        Dim Jcpy As New JEscolherAnoLetivoPlano
        Jcpy.PopulateForm(Lista, ListaAnos, AnoLetivo, IdPlanoEscolhido)
        AddHandler Jcpy.GravouDados, AddressOf CopiouPlano
        Jcpy.ShowDialog()

    End Sub

    ''' <summary>
    ''' A destination year longer than four digits is shortened to its start year, so 20242025 gives
    ''' "2024/2025". The current year's list is then reloaded.
    ''' </summary>
    Private Sub CopiouPlano(AnoDestino As Integer)
        Dim AnoLT As String = AnoDestino
        Dim AnoNum As Integer = AnoDestino
        If AnoLT.Length > 4 Then
            AnoNum = CInt(AnoLT.Substring(0, 4))
        End If
        MyMsg.W("Plano(s) copiado(s) para o ano letivo " & CStr(AnoNum) & "/" & (AnoNum + 1))

        PreencheListaPlanos(Nothing)
    End Sub

    ''' <summary>
    ''' Requires a selected row carrying a plan. The apply dialog also gets the full cached list,
    ''' the student data and the years.
    ''' </summary>
    Private Sub btAplicarPlanosAlunos_Click(sender As Object, e As EventArgs) Handles btAplicarPlanosAlunos.Click
        If aak.Count = 0 Then Return
        Dim SelecRow = DGPlanos.CurrentRow
        If SelecRow Is Nothing Then
            MyMsg.W("Selecione um plano.")
            Return

        End If

        Dim SelecPlano = TryCast(SelecRow.Tag, PlanoPagamento)
        If SelecPlano Is Nothing Then Return
        Dim JFormAplicar = New JAplicarPlanosProdutosAgendaAlunos

        AddHandler JFormAplicar.GravouDados, AddressOf AplicouPlanosAlunos
        JFormAplicar.PopulateForm(SelecPlano, AnoLetivo, aak, _DcIdAlunoDadosAnoLetivo, ListaAnos)
        JFormAplicar.ShowDialog()


    End Sub

    Private Sub AplicouPlanosAlunos()
        PreencheListaPlanos(Nothing)

    End Sub

    ''' <summary>
    ''' Case-insensitive substring match on the plan name over aak. Empty text matches every plan.
    ''' Only the grid is filtered, so any later reload shows all plans again.
    ''' </summary>
    Private Sub txtProcurar_EnterKeyDown(objSender As Object, objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtProcurar.EnterKeyDown

        Dim Str As String = txtProcurar.Text.ToUpper
        Dim Lista As List(Of PlanoPagamento)
        Lista = aak.FindAll(Function(x) x.Nome.ToUpper.Contains(Str))

        PreencheListaPlanos(Lista)

    End Sub

    ''' <summary>
    ''' Builds a table of the students associated with plans for the current year and school, writes
    ''' it to Excel in memory, and sends the bytes as a download named AlunosPorPlano.xls.
    ''' </summary>
    Private Sub btExportarExcelAlunosPlano_Click(sender As Object, e As EventArgs) Handles btExportarExcelAlunosPlano.Click
        Dim SERV As New Services.MapasService
        Dim dtAlunos = SERV.ExportaAlunosAssociadosAosPlanos(AnoLetivo, SessionHelper.NIFEscola)
        Dim ms = New MemoryStream
        dtAlunos.ToExcelStream(ms)
        Dim Arr As Byte() = ms.ToArray
        SendFile(Arr, "AlunosPorPlano.xls", MilaLia.Core.Shared.DownloadContentType.Application_octet_stream)
    End Sub

    ''' <summary>
    ''' Preselects the current row's plan in the dialog, or passes 0 when no tagged row is selected.
    ''' Confirming reloads the grid so the new totals appear.
    ''' </summary>
    Private Sub btAtualizarPrecos_Click(sender As Object, e As EventArgs) Handles btAtualizarPrecos.Click
        Dim row = DGPlanos.CurrentRow
        Dim IdPlano As Integer = 0
        If row IsNot Nothing Then
            Dim plano = TryCast(row.Tag, PlanoPagamento)
            If plano IsNot Nothing Then IdPlano = plano.Id
        End If
        Dim J = New JEscolherPlanoAplicarPrecos
        J.PopulateForm(aak, IdPlano)
        AddHandler J.GravouDados, AddressOf AtualizouPrecos
        J.ShowDialog()
    End Sub

    Private Sub AtualizouPrecos()
        PreencheListaPlanos(Nothing)
    End Sub
End Class
