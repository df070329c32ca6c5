' A form for editing discount rate tiers for one school year and for starting their application to
' students. PopulateForm loads the year's tiers from the service and shows one grid row per tier.
' Each row's Tag holds the same object that sits in _lstDados, so cell edits are written straight
' into the list. Saving writes the whole list. The apply button first checks the year's configured
' discount method, then saves, then opens a dialog that applies the tiers.
Imports Faturacao.DBASE.Models
Imports Faturacao.DBASE.Services
Imports Faturacao.ExternalServices.Domain

Public Class JConfigurarTaxasDesconto
    Inherits MilaLia.Core.Web.FormBase
    Public Event Gravou()
    ''' <summary>
    ''' Marks btGravar when the grid changes. It stays off while PopulateForm fills the grid, so
    ''' loading does not count as an edit.
    ''' </summary>
    Dim dirtyWarning As New WarningOnDirty
    ''' <summary>
    ''' Holds the same objects that the grid rows carry in Tag, so it always matches what the user
    ''' sees.
    ''' </summary>
    Dim _lstDados As New List(Of TipoTaxaDesconto)
    Dim _serv As New ProdutosGeralService
    Dim _anoLetivo As Integer
    ''' <summary>
    ''' This field and _listaAnosLetivos are only kept to be passed on to the apply dialog.
    ''' </summary>
    Dim _dictAlunos As Dictionary(Of Integer, DadosAluno)
    Dim _listaAnosLetivos As List(Of Integer)
    Public Sub PopulateForm(anoLetivo As Integer, dcIdAlunoDadosAnoLetivo As Dictionary(Of Integer, DadosAluno), listaAnosLetivos As List(Of Integer))

        ' Warnings are re-enabled only after the grid is filled.
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        _listaAnosLetivos = listaAnosLetivos
        _anoLetivo = anoLetivo
        _dictAlunos = dcIdAlunoDadosAnoLetivo
        CarregaDados()

        PreencheGrid()

        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private Sub CarregaDados()
        _lstDados = _serv.GetTiposTaxasDescontos(_anoLetivo)
    End Sub

    Private Sub btGravar_Click(sender As Object, e As EventArgs) Handles btGravar.Click
        ' Every tier in the list is saved, whether or not it was edited, and then the form is
        ' closed.
        _serv.SaveTipoTaxaDesconto(_lstDados, DaNomeUtilizador())
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub JConfigurarTaxasDesconto_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Registar os controlos onde está a ser feita a alteração dos dados. Se for feita alguma alteração mostra o aviso no botão gravar
        dirtyWarning.SetWarningControl(btGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty(New Control() {DGDados})
    End Sub

    Private Sub PreencheGrid()
        ' Clearing first means a repeated PopulateForm does not duplicate rows.
        DGDados.Rows.Clear()

        For Each f In _lstDados
            Dim iRow = DGDados.Rows.Add(f.TaxaAlimentacao, f.TaxaMensalidade, f.Ativo)
            DGDados.Rows(iRow).Tag = f
        Next
    End Sub
    Private Sub DGDados_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DGDados.CellBeginEdit

    End Sub

    Private Sub DGDados_CellValidated(sender As Object, e As DataGridViewCellEventArgs) Handles DGDados.CellValidated
        ' Header cells report row -1 and have no tier in Tag.
        If e.RowIndex < 0 Then
            Exit Sub
        End If

        Dim dgRow = DGDados.Rows(e.RowIndex)
        Dim taxa = CType(dgRow.Tag, TipoTaxaDesconto)

        If {dgtAlimentacao.Index, dgtMensalidade.Index}.Contains(e.ColumnIndex) Then
            ' Only the two rate columns are normalised. For example, "2.5 " becomes "2,5".
            dgRow.Cells(e.ColumnIndex).Value = CStr(dgRow.Cells(e.ColumnIndex).Value).Replace(".", ",").Replace(" ", "")
        End If

        ' Empty or non-numeric rates in either column are reset to 0 before CDbl, so the
        ' conversion below cannot fail.
        If Not IsNumeric(dgRow.Cells(dgtAlimentacao.Index).Value) Then dgRow.Cells(dgtAlimentacao.Index).Value = 0
        If Not IsNumeric(dgRow.Cells(dgtMensalidade.Index).Value) Then dgRow.Cells(dgtMensalidade.Index).Value = 0

        taxa.TaxaAlimentacao = CDbl(dgRow.Cells(dgtAlimentacao.Index).Value)
        taxa.TaxaMensalidade = CDbl(dgRow.Cells(dgtMensalidade.Index).Value)
        taxa.Ativo = CBool(dgRow.Cells(dgChkAtivo.Index).Value)
    End Sub

    Private Sub btNovo_Click(sender As Object, e As EventArgs) Handles btNovo.Click
        Dim novoTipo As New TipoTaxaDesconto(0, 0, 0, True, _anoLetivo)

        ' The new tier is added to both the grid and the list, with the same Tag link that
        ' PreencheGrid sets up.
        Dim iRow = DGDados.Rows.Add(novoTipo.TaxaAlimentacao, novoTipo.TaxaMensalidade, novoTipo.Ativo)
        DGDados.Rows(iRow).Tag = novoTipo
        _lstDados.Add(novoTipo)

        DGDados.Update()
    End Sub

    Private Sub btAplicarDescontos_Click(sender As Object, e As EventArgs) Handles btAplicarDescontos.Click
        Dim serv As New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        ' If access record 1 is not found, the click does nothing and shows no message.
        Dim asvc = serv.Get(1)
        If asvc Is Nothing Then
            Exit Sub
        End If
        Dim metodo = asvc.GetTipoDescAplicAnoLetivo(_anoLetivo)

        ' Tiers are applied only when the year's discount method is Tabela.
        If metodo <> TipoDescontoAplicacao.Tabela Then
            MyMsg.W("Não tem configurado o tipo de desconto 'Tabela' para aplicar estas alterações")
            Exit Sub
        End If

        If _lstDados.Count = 0 Then
            MyMsg.W("Não existem configurações de taxas de desconto para aplicar")
            Exit Sub
        End If

        ' Gravar os valores da grid que ainda não estejam gravados
        ' The whole list is saved, so rates edited on stored tiers also reach the apply dialog, which reads them from the database.
        _serv.SaveTipoTaxaDesconto(_lstDados, DaNomeUtilizador())

        Dim srvArtigos As New API.V1.ArtigosServicos(ApplicationHelper.GetCnnStrIdent)
        ' Cancelled (Anulado) articles are filtered out before they are handed to the dialog.
        Dim lstArtigos = srvArtigos.Get(False)
        Dim jAplicarprodutosDescontosAlunos As New JAplicarProdutosDescontosAlunos
        jAplicarprodutosDescontosAlunos.PopulateForm(_anoLetivo, lstArtigos.FindAll(Function(x) Not x.Anulado), _dictAlunos, _listaAnosLetivos)
        ' The apply dialog is modal, and this form stays open behind it.
        jAplicarprodutosDescontosAlunos.ShowDialog()

    End Sub

End Class
