' Builds a list of product lines for one agenda, fills each line from a product catalogue, and
' applies the lines to that agenda. It can also save the list as a named template or load one
' back. PopulateForm must run first: it loads the access data and the catalogue into _produtos,
' and it sets _agenda, which new lines and saves read. Each grid row keeps its
' LinhasAgendaTipoMultiProduto in Tag, so cell edits change that line object directly. Saving and
' template actions all go through GetValidaLinhas, and _idLancTipo records which template is
' currently loaded or saved.
Imports Faturacao.DBASE
Imports System.Linq
Imports Gizmox.WebGUI.Forms

Public Class JMultiproduto
    Inherits MilaLia.Core.Web.FormBase

    Private _agenda As DBASE.Models.Agenda.Agenda
    Private _servAgenda As New Faturacao.DBASE.Services.Agendas.AgendaService
    Private _dadosAcesso As AcessoServico
    ''' <summary>
    ''' Called after every save attempt, even when some lines failed, so the caller can refresh.
    ''' </summary>
    Public GravouDados As System.Action

    ''' <summary>
    ''' Catalogue used by AtualizaProdutoNaLinha to look up a product by reference, ignoring case.
    ''' </summary>
    Private _produtos As List(Of ExternalServices.Domain.Artigos)

    Private dirtyWarning As New WarningOnDirty
    ''' <summary>
    ''' Id of the template currently loaded or just created; Nothing when there is none.
    ''' btGuardarLancamento uses it to choose between updating a template and creating one.
    ''' </summary>
    Private _idLancTipo As Integer?

    ''' <summary>
    ''' Dirty warnings are switched off while the form is filled, so loading data does not mark the
    ''' form as changed, and switched back on at the end.
    ''' </summary>
    Public Sub PopulateForm(agenda As DBASE.Models.Agenda.Agenda)
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        Me.lblNomeLanctipo.Text = ""

        Dim servDados As New Faturacao.API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        _dadosAcesso = servDados.Get(1)

        _agenda = agenda

        CarregaDados()

        Me.dgImgApagar.Image = MyResources.GetIcon(MyResourcesIcons.deleteX)

        Preenche()

        'botões de lançamento
        If SessionHelper.TipoUtilizadorInovar OrElse ApplicationHelper.IsNIFRalvoVan(SessionHelper.NIFEscola) Then
            Me.btGuardarLancamento.Visible = True
            Me.btLancamentosGravados.Visible = True
        End If

        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private Sub CarregaDados()
        Dim servArtigos As New Faturacao.API.V1.ArtigosServicos(ApplicationHelper.GetCnnStrIdent)
        _produtos = servArtigos.Get(True)
    End Sub

    ''' <summary>
    ''' The form always opens with an empty grid; lines come from btAdicionar or from a loaded
    ''' template.
    ''' </summary>
    Private Sub Preenche()
        DGLinhas.Rows.Clear()
    End Sub


    ''' <summary>
    ''' Adds a blank line linked to the current agenda, with the picker date and a fresh Guid. Its
    ''' reference is empty, so it fails validation until a product is chosen.
    ''' </summary>
    Private Sub btAdicionar_Click(sender As Object, e As System.EventArgs) Handles btAdicionar.Click
        Dim linha As New Faturacao.DBASE.Models.Agenda.LinhaAgenda(0, _agenda.ID, 0, 0, "", "", "", 0, dpData.Value, 0, 0, dpData.Value, 0, "", 0, 1, False, 0, "", #1/1/1900#, False, "", "", 0, False, "", "", "", Guid.NewGuid.ToString(), "", "", 0, True)
        Dim lt As New DTOs.LinhasAgendaTipoMultiProduto(0, linha)

        AdidionaLinha(lt)
    End Sub

    ''' <summary>
    ''' Returns the lines to save, or Nothing after showing a warning. Each line gets the picker
    ''' date as it is checked. The loop stops at the first row with no reference, so the whole batch
    ''' is rejected. For example, with three rows where the second has no reference, the result is
    ''' Nothing and nothing is saved.
    ''' </summary>
    Private Function GetValidaLinhas() As List(Of DTOs.LinhasAgendaTipoMultiProduto)
        Dim lstLT As New List(Of DTOs.LinhasAgendaTipoMultiProduto)

        Dim sError As String = ""

        For Each row As Gizmox.WebGUI.Forms.DataGridViewRow In DGLinhas.Rows
            Dim lt As DTOs.LinhasAgendaTipoMultiProduto = row.Tag
            Dim linha As DBASE.Models.Agenda.LinhaAgenda = lt.LinhaAg
            linha.DataFaturacaoEsperada = dpData.Value
            linha.DataAplicavel = dpData.Value

            If linha.Referencia = "" Then
                sError = "Existem linhas com produtos sem referência"
                Exit For
            Else
                lstLT.Add(lt)
            End If
        Next

        If sError <> "" Then
            MyMsg.W(sError)
            Return Nothing
        End If

        If lstLT.Count = 0 Then
            MyMsg.W("Não existem produtos para gravar na agenda")
            Return Nothing
        End If

        Return lstLT
    End Function


    ''' <summary>
    ''' Applies each line to the agenda one at a time, so one failing line does not stop the others.
    ''' </summary>
    Private Sub btGravar_Click(sender As Object, e As System.EventArgs) Handles btGravar.Click
        Dim lstLT = GetValidaLinhas()
        If lstLT Is Nothing Then
            Return
        End If

        Dim lstErros As New List(Of String)
        Dim lstSaves As New List(Of DTOs.LinhasAgendaTipoMultiProduto)
        Dim BDempresaActual As String = ApplicationHelper.GetCnnStrIdent
        Dim nomeUser = Utils.DaNomeUtilizador

        For Each lt As DTOs.LinhasAgendaTipoMultiProduto In lstLT
            Dim linha As DBASE.Models.Agenda.LinhaAgenda = lt.LinhaAg
            Try
                _servAgenda.AplicarLinhaAgenda(_agenda, linha, BDempresaActual, "MultiProd_" & nomeUser, False, Nothing, _dadosAcesso)
            Catch ex As Exception
                ' Only lines that failed are kept, so they can be shown again for another attempt.
                lstErros.Add("Erro ao aplicar Multiproduto produto na agenda do aluno. Produto: " & linha.Descricao & ", Erro: " & ex.Message)
                lstSaves.Add(lt)
            End Try
        Next

        If lstErros.Count > 0 Then
            ' After a partial failure, the grid is rebuilt with only the failed lines. Lines that
            ' succeeded are removed so they are not applied twice.
            DGLinhas.Rows.Clear()

            For Each lt In lstSaves
                AdidionaLinha(lt)
            Next

            Dim frmAv As New JAvisos
            frmAv.PopulateForm(lstErros)
            frmAv.ShowDialog()
        End If

        If GravouDados IsNot Nothing Then
            GravouDados.Invoke()
        End If

        ' The form closes only when every line was applied.
        If lstErros.Count = 0 Then
            Me.Close()
            Me.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' The values must follow the grid's column order. The Tag set below is what every other
    ''' handler reads back as the row's line.
    ''' </summary>
    Private Sub AdidionaLinha(linhaTipo As DTOs.LinhasAgendaTipoMultiProduto)
        Dim imgProcurar = MyResources.GetIcon(MyResourcesIcons.Find)

        Dim linha = linhaTipo.LinhaAg

        Dim idx As Integer = DGLinhas.Rows.Add(linha.Referencia, imgProcurar, linha.Descricao, linha.Iva, linha.PrecoUnitario, linha.Quantidade, linha.Desconto, linha.Valor)

        DGLinhas.Rows(idx).Tag = linhaTipo
    End Sub

    Private Sub DGLinhas_CellBeginEdit(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellCancelEventArgs) Handles DGLinhas.CellBeginEdit

    End Sub

    ''' <summary>
    ''' Copies an edited cell into the row's line object, and recalculates the total when quantity
    ''' or discount changes.
    ''' </summary>
    Private Sub DGLinhas_CellValueChanged(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGLinhas.CellValueChanged
        If e.RowIndex >= 0 Then
            Dim row As Gizmox.WebGUI.Forms.DataGridViewRow = DGLinhas.Rows(e.RowIndex)
            Dim lt As DTOs.LinhasAgendaTipoMultiProduto = row.Tag
            Dim linha = lt.LinhaAg

            Dim valor As String = Convert.ToString(row.Cells(e.ColumnIndex).Value)
            Dim valor_UPPER As String = valor.ToUpper

            If e.ColumnIndex = dgtReferencia.Index Then
                AtualizaProdutoNaLinha(row, valor)
            ElseIf e.ColumnIndex = dgtDescricao.Index Then
                If linha.Descricao <> valor Then
                    linha.Descricao = valor
                End If
            ElseIf e.ColumnIndex = dgtQuant.Index Then
                ' A dot is turned into a comma before parsing, so "2.5" and "2,5" are read the
                ' same way where the comma is the decimal separator.
                Dim aux = valor.Replace(".", ",")
                If IsNumeric(aux) Then
                    Dim qtd As Double = CDbl(aux)
                    If linha.Quantidade <> qtd Then
                        linha.Quantidade = qtd
                        linha.CalculaValorFinalQuantidadeVariavel(100)
                        row.Cells(dgtValorTotal.Index).Value = linha.Valor.ToString("0.00")
                    End If
                End If
            ElseIf e.ColumnIndex = dgtDesconto.Index Then
                Dim aux = valor.Replace(".", ",")
                If IsNumeric(aux) Then
                    Dim desc As Double = CDbl(aux)
                    ' A discount outside 0 to 100 is reset to 0, and the cell is rewritten so the
                    ' grid shows the value that was actually used.
                    If desc < 0 OrElse desc > 100 Then
                        desc = 0
                        row.Cells(e.ColumnIndex).Value = desc
                    End If
                    If linha.Desconto <> desc Then
                        linha.Desconto = desc
                        linha.CalculaValorFinalQuantidadeVariavel(100)
                        row.Cells(dgtValorTotal.Index).Value = linha.Valor.ToString("0.00")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the line from the catalogue product whose reference matches, ignoring case. If none
    ''' matches, the row gets a new blank line and a new DTO, which clears the reference. The guard
    ''' skips the work when the reference has not changed. This also stops a repeat when SetValues
    ''' rewrites the reference cell with the same value.
    ''' </summary>
    Private Sub AtualizaProdutoNaLinha(row As Gizmox.WebGUI.Forms.DataGridViewRow, referenciaProd As String)
        Dim lt As DTOs.LinhasAgendaTipoMultiProduto = row.Tag
        Dim linha As DBASE.Models.Agenda.LinhaAgenda = lt.LinhaAg

        Dim imgProcurar = MyResources.GetIcon(MyResourcesIcons.Find)

        Dim refUPPER = referenciaProd.ToUpper
        If linha.Referencia = "" OrElse linha.Referencia <> referenciaProd Then
            Dim art As ExternalServices.Domain.Artigos = _produtos.Find(Function(x) x.Referencia.ToUpper = refUPPER)
            If art IsNot Nothing Then
                linha.Referencia = art.Referencia
                linha.PrecoUnitario = art.Preco
                linha.Iva = CInt(art.TaxaIva)
                linha.Descricao = art.Descricao
                linha.IdProduto = art.Id
                linha.NomeProd = art.Descricao

                row.SetValues(linha.Referencia, imgProcurar, linha.Descricao, linha.Iva, linha.PrecoUnitario, linha.Quantidade, linha.Desconto, linha.Valor)
            Else
                ' The blank line is dated today, but GetValidaLinhas stamps the picker date on it
                ' before any save.
                linha = New DBASE.Models.Agenda.LinhaAgenda(0, _agenda.ID, 0, 0, "", "", "", 0, Date.Today, 0, 0, Date.Today, 0, "", 0, 1, False, 0, "", #1/1/1900#, False, "", "", 0, False, "", "", "", Guid.NewGuid.ToString(), "", "", 0, True)
                lt = New DTOs.LinhasAgendaTipoMultiProduto(0, linha)
                row.SetValues(linha.Referencia, imgProcurar, linha.Descricao, linha.Iva, linha.PrecoUnitario, linha.Quantidade, linha.Desconto, linha.Valor)

                ' The Tag must be replaced, or later edits would change the discarded line.
                row.Tag = lt
            End If

            linha.CalculaValorFinalQuantidadeVariavel(100)
            row.Cells(dgtValorTotal.Index).Value = linha.Valor.ToString("0.00")
        End If
    End Sub

    ''' <summary>
    ''' The delete column removes the row. The search column opens the product picker, whose choice
    ''' is sent to EscolheuProduto.
    ''' </summary>
    Private Sub DGLinhas_CellContentClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGLinhas.CellContentClick
        If e.RowIndex >= 0 Then
            If e.ColumnIndex = dgImgApagar.Index Then
                Dim row As Gizmox.WebGUI.Forms.DataGridViewRow = DGLinhas.Rows(e.RowIndex)
                DGLinhas.Rows.Remove(row)
            ElseIf e.ColumnIndex = dgImgProcurar.Index Then
                Dim frmEsc As New JEscolherProdutos
                frmEsc.PopulateForm(New List(Of String), True)
                AddHandler frmEsc.EscolheuDados, AddressOf EscolheuProduto
                frmEsc.ShowDialog()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the first chosen reference is used. It is applied to the grid's current row rather than
    ''' to the row that was clicked.
    ''' </summary>
    Private Sub EscolheuProduto(LstRefsProdutos As List(Of String))
        If LstRefsProdutos.Count = 0 Then
            Return
        End If

        Dim row As Gizmox.WebGUI.Forms.DataGridViewRow = DGLinhas.CurrentRow
        If row Is Nothing Then
            Return
        End If

        AtualizaProdutoNaLinha(row, LstRefsProdutos.First)
    End Sub

    ''' <summary>
    ''' Any change anywhere on the form marks it dirty, with btGravar as the warning control.
    ''' </summary>
    Private Sub JMultiproduto_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        dirtyWarning.SetWarningControl(btGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty({Me})
    End Sub

    Private Sub dpData_ValueChanged(sender As Object, e As System.EventArgs) Handles dpData.ValueChanged
        AtualizaData()
    End Sub

    ''' <summary>
    ''' Keeps every line's expected billing date and applicable date equal to the picker date.
    ''' </summary>
    Private Sub AtualizaData()
        For Each row As Gizmox.WebGUI.Forms.DataGridViewRow In DGLinhas.Rows
            Dim lt As DTOs.LinhasAgendaTipoMultiProduto = row.Tag

            lt.LinhaAg.DataFaturacaoEsperada = dpData.Value
            lt.LinhaAg.DataAplicavel = dpData.Value
        Next
    End Sub

    ''' <summary>
    ''' Pressing Enter in the reference column of the last row adds a new empty line.
    ''' </summary>
    Private Sub DGLinhas_KeyPress(sender As Object, e As Gizmox.WebGUI.Forms.KeyPressEventArgs) Handles DGLinhas.KeyPress
        If CStr(e.KeyChar) = ControlChars.CrLf OrElse CStr(e.KeyChar) = ControlChars.Cr Then
            If DGLinhas.Rows.Count = 0 Then
                Exit Sub
            End If

            Dim row As Gizmox.WebGUI.Forms.DataGridViewRow = DGLinhas.CurrentRow
            If row Is Nothing Then
                Exit Sub
            End If

            'se estiver na coluna da referencia e a linha for a ultima
            If DGLinhas.CurrentCell.ColumnIndex = dgtReferencia.Index Then
                If row.Index = DGLinhas.Rows.Count - 1 Then
                    btAdicionar.PerformClick()
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Checks the lines before asking for a name, so no name is requested for an invalid list. The
    ''' new template is actually created in GravouNovoLancTipo.
    ''' </summary>
    Private Sub NovoLancamentoTipo()
        Dim lstLT = GetValidaLinhas()
        If lstLT Is Nothing Then
            Return
        End If

        Dim frmPergunta As New JEditarDescricao
        frmPergunta.Text = "Nome para o lançamento"
        frmPergunta.PopulateForm("")
        frmPergunta.GravouDados = AddressOf GravouNovoLancTipo

        frmPergunta.ShowDialog()
    End Sub

    ''' <summary>
    ''' Checks the grid again, creates the template header under the current school year, and then
    ''' saves its lines. It records the new id so the next save updates this template.
    ''' </summary>
    Private Sub GravouNovoLancTipo(descricao As String)
        Dim lstLT = GetValidaLinhas()
        If lstLT Is Nothing Then
            Return
        End If

        Dim servProds As New Faturacao.DBASE.Services.ProdutosGeralService
        Dim lancTipo = servProds.SaveLancTipoMultiProduto(SessionHelper.AnoLetivoInteiro, descricao, Utils.DaNomeUtilizador)

        If lancTipo IsNot Nothing AndAlso lancTipo.ID > 0 Then
            'gravar linhas
            GravaLancTipo(lancTipo.ID)
            _idLancTipo = lancTipo.ID
            ' This check repeats the outer one and is always true here.
            If lancTipo IsNot Nothing Then
                Me.lblNomeLanctipo.Text = String.Format("Lancamento: {0}", lancTipo.Descricao)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves only each line's product id and quantity into the template. An existing template line
    ''' for the same product keeps its id, so it is updated instead of duplicated. For example, if
    ''' template 7 already holds product 12 as row 30, and the grid has products 12 and 15, the
    ''' saved rows are (30, 7, 12, qty) and (0, 7, 15, qty).
    ''' </summary>
    Private Sub GravaLancTipo(lancId As Integer)
        Dim lstLT = GetValidaLinhas()
        If lstLT Is Nothing Then
            Return
        End If

        Dim servProds As New Faturacao.DBASE.Services.ProdutosGeralService

        If lancId > 0 Then
            Dim linhas As New List(Of DBASE.Models.Produto.LinhasTipoMultiProduto)

            For Each lt In lstLT
                Dim linha = lt.LinhaAg
                Dim lm = servProds.GetLinhaTipoMultiProduto(linha.IdProduto, lancId)
                Dim idLancMulti = If(lm IsNot Nothing, lm.ID, 0)
                linhas.Add(New DBASE.Models.Produto.LinhasTipoMultiProduto(idLancMulti, lancId, linha.IdProduto, linha.Quantidade))
            Next

            servProds.SaveLinhasTipoMultiProduto(linhas, Utils.DaNomeUtilizador)
        End If

        MyMsg.W("Gravado com sucesso")
    End Sub

    ''' <summary>
    ''' Opens the list of saved templates. The chosen template's lines come back through
    ''' EscolheuLancTipo.
    ''' </summary>
    Private Sub EscolheAbreLancamentotipo()
        Dim frmLt As New JLancTipoMultiProduto
        frmLt.PopulateForm()
        frmLt.EscolheuDados = AddressOf EscolheuLancTipo

        frmLt.ShowDialog()
    End Sub

    ''' <summary>
    ''' Replaces the whole grid with the template's lines. A positive id marks that template as
    ''' current and shows its name; any other id clears the current template. The dates are set last
    ''' so the loaded lines take the picker date.
    ''' </summary>
    Private Sub EscolheuLancTipo(obj As List(Of DTOs.LinhasAgendaTipoMultiProduto), idLancTipo As Integer)
        DGLinhas.Rows.Clear()

        If idLancTipo > 0 Then
            Me.lblNomeLanctipo.Text = ""

            _idLancTipo = idLancTipo
            Dim servProds As New Faturacao.DBASE.Services.ProdutosGeralService
            Dim lancTipo = servProds.GetLancTipoMultiProduto(_idLancTipo.Value)

            If lancTipo IsNot Nothing Then
                Me.lblNomeLanctipo.Text = String.Format("Lancamento: {0}", lancTipo.Descricao)
            End If
        Else
            _idLancTipo = Nothing
            Me.lblNomeLanctipo.Text = ""
        End If

        For Each l In obj
            AdidionaLinha(l)
        Next

        AtualizaData()
    End Sub

    ''' <summary>
    ''' Updates the current template if it still exists. Otherwise, including when no template is
    ''' loaded, it asks for a name and creates a new one.
    ''' </summary>
    Private Sub btGuardarLancamento_Click(sender As Object, e As System.EventArgs) Handles btGuardarLancamento.Click
        If _idLancTipo.HasValue AndAlso _idLancTipo.Value > 0 Then
            Dim servProds As New Faturacao.DBASE.Services.ProdutosGeralService
            Dim lancTipo = servProds.GetLancTipoMultiProduto(_idLancTipo.Value)

            If lancTipo IsNot Nothing Then
                GravaLancTipo(_idLancTipo.Value)
                Return
            End If
        End If

        NovoLancamentoTipo()
    End Sub

    Private Sub btLancamentosGravados_Click(sender As Object, e As System.EventArgs) Handles btLancamentosGravados.Click
        EscolheAbreLancamentotipo()
    End Sub
End Class
