' Lists and edits the lines of one payment plan in a grid and saves the plan. PopulateForm must
' run before any other handler, because it builds the API services from the IdentificacaoCnnStr
' connection string, loads the product dictionary and fills the grid. The add and edit dialogs and
' the remove action change Plano.LinhasPlano in memory and set Alterado, and the grid is then
' rebuilt from that list. Saving stores the plan and raises GravouDados; for an existing plan that
' was changed, the user may choose to regenerate the agenda lines that use it. A credit-note
' panel, shown only to some users, applies a discount rate from 0 to 100 and, optionally, a new
' amount to every line.
Imports System.Configuration
Imports MilaLia.Core.Web
Imports Faturacao.DBASE.Models.Planos
Imports Faturacao.API.V1
Imports Faturacao.DBASE.Models.Agenda.Agenda

Public Class LinhasPlanoControl : Inherits UserControlBase

    Dim CnnIdent As String = ""
    Dim LinhasPlano As New List(Of PlanoPagamento)
    Dim ApiPlanos As API.V1.PlanosDePagamento
    Dim ApiAgenda As Faturacao.DBASE.Services.Agendas.AgendaService
    Dim ApiProdutos As API.V1.ArtigosServicos
    Dim Plano As New PlanoPagamento
    ''' <summary>
    ''' Products keyed by id, loaded once in PopulateForm; lines whose product id is missing get a
    ''' placeholder with an empty description.
    ''' </summary>
    Dim DcProdutos As Dictionary(Of Integer, Artigos)
    Dim dirtyWarning As New WarningOnDirty

    Public Event GravouDados()
    ''' <summary>
    ''' Set by any line change or discount; btnSave_Click only offers to regenerate agendas when
    ''' this is True.
    ''' </summary>
    Dim Alterado As Boolean = False
    Dim IDUtilizador As String = ""
    Dim _Utilizador As String = ""
    Public Sub PopulateForm(Plano As PlanoPagamento)
        ' Warnings are switched off while the form is filled and switched back on at the end, so
        ' the fill itself is not counted as an edit.
        Me.dirtyWarning.SetWarningsToEnableTo(False)
        Me.dirtyWarning.SetOriginalWarningControlTemplate()

        Me.CnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        ApiPlanos = New PlanosDePagamento(CnnIdent)
        Me.ApiAgenda = New DBASE.Services.Agendas.AgendaService()
        ApiProdutos = New API.V1.ArtigosServicos(CnnIdent)
        Alterado = False

        Me.Plano = Plano
        Me.DcProdutos = ApiProdutos.GetDcArtigos(False)
        Me.PreencheLinhasPlano()
        ' The credit-note controls start hidden; CheckBoxVisible only ever makes them visible,
        ' never hides them.
        chkEmitirNC.Visible = False
        PnlNC.Visible = False
        txtDescontoNC.Validator = Utils.PositiveIntegerComVazios()
        CheckBoxVisible()
        IDUtilizador = SessionHelper.PKUtilizador.ToString()
        _Utilizador = Utils.DaNomeUtilizador()
        Me.dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private Sub CheckBoxVisible()
        ' The checkbox appears only when the plan has at least one line and the user is
        ' TipoUtilizadorInovar or the school NIF is a Mozambique NIF; the panel also needs the box
        ' already checked.
        If (Not Plano Is Nothing) Then
            If Not Plano.LinhasPlano Is Nothing Then
                If Plano.LinhasPlano.Any Then
                    If SessionHelper.TipoUtilizadorInovar OrElse ApplicationHelper.IsNIFMocambique(SessionHelper.NIFEscola) Then
                        chkEmitirNC.Visible = True
                        If (chkEmitirNC.Checked) Then
                            PnlNC.Visible = True
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Sub PreencheLinhasPlano()
        dgImgEditar.Image = StylerInit.ImgEditCellDG
        dgImgRemover.Image = StylerInit.ImgDeleteCellDG
        DGLinhasPlano.Rows.Clear()

        ' Lines are re-sorted by expected billing date on every refresh, so the grid order and the
        ' list order stay the same.
        Plano.LinhasPlano = Plano.LinhasPlano.OrderBy(Function(x) x.DataFaturacaoEsperada).ToList()
        ' The two credit-note columns are shown only if at least one line has NotaCredito set.
        Dim temNC As Boolean = Plano.LinhasPlano.Exists(Function(x) x.NotaCredito = True)
        Me.dgtDescontoNC.Visible = temNC
        Me.dgtTaxaDescontoNC.Visible = temNC

        For Each linha In Plano.LinhasPlano
            Dim Desc = ""
            Dim Art As Artigos = MilaLia.Core.Extensions.Collections.Dictionaries.Try(DcProdutos, linha.IdProduto, New Artigos(linha.IdProduto, "", "", 0, linha.Iva, "", "UN", True, "", "", False, "", 0, ""))
            Desc = Art.Descricao
            Dim index = DGLinhasPlano.Rows.Add(Desc, linha.Descricao, linha.DataFaturacaoEsperada.ToString("dd-MM-yyyy"), linha.Valor.ToString("0.00"), linha.AplicavelAte.ToString("dd-MM-yyyy"), linha.TxDescontoNC, linha.ValorNC.ToString("0.00"))
            ' The row keeps the line object itself, which is how EditarLinha and Remover find the
            ' line to act on.
            DGLinhasPlano.Rows(index).Tag = linha
            Me.DGLinhasPlano(Me.dgImgRemover.Index, index).ToolTipText = "Remover"
            Me.DGLinhasPlano(Me.dgImgEditar.Index, index).ToolTipText = "Editar"
        Next
        Me.TxtTotalProdutos.Text = Plano.LinhasPlano.Count & " Produto(s)"
        ' With three lines of 10 the labels read "3 Produto(s)" and "Total: 30" with two decimals,
        ' followed by the school's currency.
        Me.TxtValorTotal.Text = "Total: " & Plano.LinhasPlano.Sum(Function(x) x.Valor).ToString("F") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' If VerificaSePodeGravarListaAgenda fails, the empty branch drops through to a plain save
        ' with no prompt. Otherwise the answer picks GravarAlterarAgendas or GuardarFechar, and
        ' Exit Sub leaves the saving and the log below to that choice.
        If (Plano.Id <> 0) And Me.Alterado = True Then
            Dim Agendas = ApiAgenda.GetAgendasComPlano(Plano.Id)
            If Not ApplicationHelper.VerificaSePodeGravarListaAgenda(Agendas) Then
            Else
                MyMsg.YN("Alterou os detalhes do plano. Deseja aplicar as novas alterações nas linhas de agenda que tenham este plano?", Sub() Me.GravarAlterarAgendas(), Sub() Me.GuardarFechar())
                Exit Sub
            End If
        End If
        ApiPlanos.Save(Plano)

        'RELA-28 - Gravar log
        Dim LogsServ As New Faturacao.Logs.LogsService()
        LogsServ.GravaLogAplicarPlano(Plano.Id, Me.IDUtilizador, "LinhasPlanoControl ()=> btnSave", New List(Of Integer), Me._Utilizador)

        RaiseEvent GravouDados()

    End Sub


    Private Sub GravarAlterarAgendas()
        ApiPlanos.Save(Plano)

        Dim AcessoService = New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
        Dim AcessoServ = AcessoService.Get(1)

        ' Runs after the save, so the agendas are regenerated from the stored plan, with the
        ' current time and the user passed through.
        ApiAgenda.RegenerarAgendasComPlano(Plano.Id, DateTime.Now, Me.IDUtilizador, "LinhasPlanoControl ()=> GravarAlterarAgendas", Me._Utilizador, Me.CnnIdent, AcessoServ)

        RaiseEvent GravouDados()
    End Sub

    Private Sub GuardarFechar()
        ApiPlanos.Save(Plano)
        RaiseEvent GravouDados()
    End Sub

    Private Sub btAdicionar_Click(sender As Object, e As EventArgs) Handles btAdicionar1.Click
        Dim LinhasAtuais As New List(Of LinhasPlano)
        ' LinhasAtuais is still empty here; the dialog's new lines are appended later by Gravou
        ' when GravouDados fires.
        Plano.LinhasPlano.AddRange(LinhasAtuais)
        Dim Novo As New JCriaLinhaPlano
        Novo.Novo = True

        ' AddressOf picks the Gravou overload that matches the dialog's GravouDados signature.
        AddHandler Novo.GravouDados, AddressOf Gravou

        Novo.PopulateForm(Plano, LinhasAtuais)
        Novo.ShowDialog()
    End Sub

    Private Sub Gravou(LinhasPlanos As List(Of LinhasPlano))
        Alterado = True
        Plano.LinhasPlano.AddRange(LinhasPlanos)
        PreencheLinhasPlano()
        dirtyWarning.IsInEditMode = True

        ' Adding lines can make the plan non-empty, so visibility of the credit-note checkbox is
        ' checked again.
        CheckBoxVisible()
    End Sub

    Private Sub Gravou()
        Alterado = True
        ' The refresh re-reads Plano.LinhasPlano, so changes the edit dialog made to the line
        ' objects it was given show in the grid.
        PreencheLinhasPlano()
        dirtyWarning.IsInEditMode = True
    End Sub

    Private Sub Remover()
        Dim Row = Me.DGLinhasPlano.CurrentRow
        If (Row Is Nothing) Then Exit Sub
        Dim Lpl = TryCast(Row.Tag, LinhasPlano)
        If (Lpl Is Nothing) Then Exit Sub
        ' The line is deleted in the database at once, before the plan is saved, and then dropped
        ' from the list and from the grid.
        ApiPlanos.DeleteLinhaPlano(Lpl.ID)
        Plano.LinhasPlano.Remove(Lpl)
        DGLinhasPlano.Rows.Remove(Row)
        dirtyWarning.IsInEditMode = True
        Alterado = True
    End Sub

    Private Sub EditarLinha()
        Dim Row = Me.DGLinhasPlano.CurrentRow
        If (Row Is Nothing) Then Exit Sub
        Dim Lpl = TryCast(Row.Tag, LinhasPlano)
        If (Lpl Is Nothing) Then Exit Sub
        Dim Editar As New JEditarLinhaPlanoV2
        Editar.Novo = False
        AddHandler Editar.GravouDados, AddressOf Gravou
        Editar.PopulateForm(Plano, Lpl)
        Editar.ShowDialog()
    End Sub

    Private Sub DGLinhasPlano_CellContentClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGLinhasPlano.CellContentClick
        Dim dg As Gizmox.WebGUI.Forms.DataGridView = sender
        Dim Col As Gizmox.WebGUI.Forms.DataGridViewColumn = dg.Columns(e.ColumnIndex)
        ' A RowIndex of -1 is the header row, so header clicks are ignored.
        If TypeOf Col Is Gizmox.WebGUI.Forms.DataGridViewImageColumn AndAlso e.RowIndex >= 0 Then
            If e.ColumnIndex = Me.dgImgEditar.Index Then
                EditarLinha()
            End If
            If e.ColumnIndex = Me.dgImgRemover.Index Then
                MyMsg.YN("Deseja remover esta linha do plano?", Sub() Me.Remover())
            End If
        End If
    End Sub

    Private Sub LinhasPlanoControl_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.dirtyWarning.SetWarningControl(btnSave)
        Me.dirtyWarning.SetControlsToHandlerWhenDirty(New Gizmox.WebGUI.Forms.Control() {Me.DGLinhasPlano})
    End Sub

    Private Sub txtDescontoNC_LostFocus(sender As Object, e As EventArgs) Handles txtDescontoNC.LostFocus
        TrataTaxaDescontoNC()
    End Sub

    Private Sub txtDescontoNC_EnterKeyDown(objSender As Object, objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtDescontoNC.EnterKeyDown
        TrataTaxaDescontoNC()
    End Sub

    Private Sub chkEmitirNC_CheckedChanged(sender As Object, e As EventArgs) Handles chkEmitirNC.CheckedChanged
        ' Only a change made by the user, with the box focused, toggles the panel; changes made in
        ' code are ignored. Both states reset the rate to "0".
        If Not chkEmitirNC.Focused Then Exit Sub
        If chkEmitirNC.Checked Then
            Me.PnlNC.Visible = True
            Me.txtDescontoNC.Text = "0"
        Else
            Me.PnlNC.Visible = False
            Me.txtDescontoNC.Text = "0"
        End If
    End Sub

    Private Function ValidoTaxaDescontoNC() As Boolean
        Dim taxa = 0R
        If Not IsNumeric(Me.txtDescontoNC.Text) Then
            MyMsg.W("A taxa de desconto não é válida para a nota de crédito")
            Return False
        Else
            taxa = CDbl(Me.txtDescontoNC.Text)
            ' Fractional rates pass this check, and 0 and 100 are both accepted.
            If (taxa < 0 Or taxa > 100) Then
                MyMsg.W("A taxa de desconto para a nota de crédito deve ser entre 0 e 100")
                Return False
            End If
        End If

        Return True
    End Function

    Private Sub TrataTaxaDescontoNC()
        Dim taxa = 0R
        ' Text that is not a number becomes 0. The value is rounded to whole numbers and clamped,
        ' so "250" becomes "100" and "-5" becomes "0".
        If (IsNumeric(Me.txtDescontoNC.Text)) Then taxa = CDbl(Me.txtDescontoNC.Text)
        taxa = Utils.Arredonda(taxa, 0)
        If (taxa < 0) Then taxa = 0
        If (taxa > 100) Then taxa = 100

        Me.txtDescontoNC.Text = taxa.ToString()
    End Sub


    Private Sub btAplicarDesconto_Click(sender As Object, e As EventArgs) Handles btAplicarDesconto.Click
        If chkEmitirNC.Checked = False Then
            Return
        End If
        If Not ValidoTaxaDescontoNC() Then
            Return
        End If

        Dim taxa As Decimal = 0
        taxa = CDec(Me.txtDescontoNC.Text)

        ' This check comes after ValidoTaxaDescontoNC, so a rate of "0" passes validation and is
        ' rejected here.
        If taxa = 0 Then
            MyMsg.W("Não pode aplicar uma taxa com valor zero. Os valores para as notas de crédito ficariam a 0")
            Return
        End If

        Dim ValorInserido = Me.txtValorAplicar.Text
        ' An empty or non-numeric amount leaves each line's Valor and PrSD unchanged, and only the
        ' discount is applied.
        If (IsNumeric(Me.txtValorAplicar.Text)) Then
            Dim PV As Decimal = CDec(ValorInserido)
            For Each LinhaDePlano In Me.Plano.LinhasPlano
                LinhaDePlano.Valor = PV
                LinhaDePlano.PrSD = PV    'Possiveis linhas na agenda futura têm de ter este novo valor de base
            Next
        End If

        Me.Plano.AplicaDescontoParaNotaDeCredito(taxa)
        ' Marks the plan as changed, so the next save offers to regenerate its agenda lines.
        Me.Alterado = True
        Me.PreencheLinhasPlano()

        MyMsg.W("Concluido")
    End Sub

End Class
