Imports System.Collections.Generic
Imports System.Windows.Forms
Imports Excel = Microsoft.Office.Interop.Excel
Imports Faturacao.DBASE.Models
Imports Faturacao.DBASE.Services
Imports Faturacao.Web.ApplicationHelper
Imports Faturacao.Web.Enumerations
Imports Faturacao.Web.SessionHelper
Imports MilaLia.Core.Web
Imports Faturacao.ExternalServices.WebServiceFaturacao.Clientes
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.DBASE.Models.Agenda

Partial Public Class JAplicarProdutosAgendaAlunos
    Inherits MilaLia.Core.Web.FormBase



    Public Sub PopulateForm(AnoLetivo As Integer, listaDeProdutos As IEnumerable(Of Artigos), DcIdAlunoDadosAnoLetivo As Dictionary(Of Int32, DadosAluno), ListaAnosLetivos As List(Of Integer))

        Dim AcessoSErv As API.V1.AcessoAoServico

        ' Change warnings stay off while the form fills itself, so values set here are not taken
        ' as user edits. They are turned back on only at the end of this method.
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        CnnIdent = GetCnnStrIdent()
        TxtValorUnitario.Validator = Utils.PositiveDecimal
        TxtDesconto.Validator = Utils.PositiveDecimal
        TxtValorFinal.Validator = Utils.PositiveDecimal

        txtQuantidade.Validator = Utils.PositiveIntegerComVazios

        _ListaAnosLetivos = ListaAnosLetivos

        _DcIdAlunoDadosAnoLetivo = DcIdAlunoDadosAnoLetivo
        _NIFEscola = NIFEscola

        AcessoSErv = New API.V1.AcessoAoServico(CnnIdent)

        APIAgenda = New Faturacao.DBASE.Services.Agendas.AgendaService

        DadosAcesso = AcessoSErv.Get(1)

        ' A missing access record is replaced by an empty one, so the web service client is always
        ' built.
        If DadosAcesso Is Nothing Then
            DadosAcesso = New AcessoServico
        End If

        ServCli = New WsFaturacaoClientes(DadosAcesso)

        ListaDeProdutos = listaDeProdutos.ToList

        selecaoProduto.PopulateForm(AddressOf Produtos_SelectedValueChanged, True)

        PreencheComboAnoLetivo()


        ' The school year is fixed to the one passed in, and the user cannot change it here.
        Me.CmbAnoLetivo.Enabled = False
        CmbAnoLetivo.SelectedValue = AnoLetivo

        Preenche(Nothing)
        AlteraNomesControlos()
        PreencheAnosCurriculares()
        PreencheSituacao()

        _Utilizador = Utils.DaNomeUtilizador()

        ' The sibling and billing-frequency filters are filled and shown only for this user type
        ' or school. Otherwise the panel stays hidden and its combos stay empty.
        If (TipoUtilizadorInovar OrElse IsNIFRalvoVan(NIFEscola)) Then
            PreencheComboNumIrmaos()
            Utils.PreencheComboPeriodicidade(cmbPeriodicidade)
            pnlPeriodo.Visible = True
        End If

        ' Only from here on do edits count as changes for the unsaved-changes warning.
        dirtyWarning.SetWarningsToEnableTo(True)

    End Sub

    Private Sub Produtos_SelectedValueChanged(fnoh As Artigos)

        If fnoh Is Nothing Then
            TxtValorFinal.Text = ""
            TxtDescricao.Text = ""

            TxtValorUnitario.Text = ""
        Else
            TxtValorFinal.Text = fnoh.Preco.ToString("0.00")
            TxtDescricao.Text = fnoh.Descricao
            TxtValorUnitario.Text = fnoh.Preco.ToString("0.00")

            ' Picking a product resets the quantity to 1, so the final value starts equal to the
            ' unit price. Clearing the product leaves the quantity as it is.
            txtQuantidade.Text = "1"
        End If


    End Sub

    Private Sub PreencheComboNumIrmaos()

        ' The sibling map is built once and reused on later calls.
        If _dicAlunosIrmaos Is Nothing Then
            _dicAlunosIrmaos = AlunosServ.GetDictAlunosRelacaoIrmaos()

            Dim AlunosSairam As New HashSet(Of Integer)

            For Each item As Integer In _DcIdAlunoDadosAnoLetivo.Keys

                If Not _dicAlunosIrmaos.ContainsKey(item) Then Continue For

                Dim dadosAlunoNoAno = _DcIdAlunoDadosAnoLetivo(item)

                ' Students whose situation is not "X" are dropped as keys and also from every
                ' other student's sibling list.
                If dadosAlunoNoAno.SituacaoAbr <> "X" Then

                    _dicAlunosIrmaos.Remove(item)
                    AlunosSairam.Add(item)
                End If

            Next

            If AlunosSairam.Count > 0 Then
                ' Only the list contents change inside this loop, not the dictionary, so looping
                ' over its keys is allowed.
                For Each key In _dicAlunosIrmaos.Keys

                    Dim ListaAssociados = _dicAlunosIrmaos(key)

                    ListaAssociados.RemoveAll(Function(x) AlunosSairam.Contains(x))
                Next
            End If

        End If

        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Descricao", GetType(String))

        dt.AcceptChanges()


        ' The value 0 means no filter. It cannot clash with a real entry because students with
        ' zero relations are skipped.
        dt.Rows.Add(0, "Todos")

        Dim LstSU As New List(Of Integer)
        For Each Student In _dicAlunosIrmaos.Keys
            Dim ListRelations = _dicAlunosIrmaos(Student)

            Dim countRelations = ListRelations.Count
            If countRelations = 0 Then
                Continue For
            End If

            If LstSU.Contains(countRelations) Then Continue For

            LstSU.Add(countRelations)

        Next

        LstSU = LstSU.OrderBy(Function(x) x).ToList

        For Each item In LstSU
            ' The value is the number of related students and the text adds the student, so 2
            ' relations shows "3".
            dt.Rows.Add(item, item + 1)
        Next

        dt.AcceptChanges()

        Me.cmbNumIrmaos.DataSource = dt
        Me.cmbNumIrmaos.DisplayMember = "Descricao"
        Me.cmbNumIrmaos.ValueMember = "ID"

    End Sub

    Private Sub AlteraNomesControlos()
        Dim Trad As String = GetTxtEntidade(NIFEscola)

        Me.dgTNif.HeaderText = Trad
        Me.dgtNifSel.HeaderText = Trad

    End Sub


    Private Sub AcrescentaAlunosAgenda()

        ' A dictionary is used as a set, giving quick lookups of students who already have a
        ' schedule.
        Dim LsTodosAlunosID = (From f In LstAgendas Select f.IdAluno Distinct).ToDictionary(Function(x) x, Function(y) 0)

        ' Only students with data for this year and no schedule yet get a new entry.
        Dim LstAlunosNovos = (From f In _DcIdAlunoDadosAnoLetivo Where Not LsTodosAlunosID.ContainsKey(f.Key)).ToDictionary(Function(x) x.Key, Function(y) y.Value)

        Dim AnoLetivo = CInt(CmbAnoLetivo.SelectedValue)

        For Each itt In LstAlunosNovos.Keys
            Dim Pagamento As Agenda
            Dim DataP As DadosAluno = LstAlunosNovos(itt)

            Pagamento = New Agenda(0, AnoLetivo, itt, DataP.Nif)
            LstAgendas.Add(Pagamento)
        Next
    End Sub

End Class
