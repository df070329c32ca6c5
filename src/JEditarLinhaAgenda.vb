' Dialog that edits a single agenda line (product, description, billing and applicability dates,
' value, discount and optional credit note) and hands the edited line back to its caller.
' PopulateForm must run first, because it creates the services, loads the product dictionary and
' fills every control from the LinhaAgenda it receives. Saving passes through BtGravar_Click, then
' VerificarDataAnoLetivo, then Gravar, with a yes/no prompt possible at each of the first two
' steps. Gravar writes into that same LinhaAgenda object and raises GravouDados. Several handlers
' also change LinhaAgenda fields directly, so it is shared mutable state throughout the form's
' life.
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.Logs
Imports MilaLia.Core.Extensions.Collections
Public Class JEditarLinhaAgenda
    Inherits MilaLia.Core.Web.FormBase

    Private CnnIdent As String = ""
    ''' <summary>
    ''' Product id to article, replaced in PopulateForm by the filtered result of
    ''' CheckProdutosComboBox; both the combo and Gravar's lookups read from it.
    ''' </summary>
    Private DcProdutos As New Dictionary(Of Integer, Artigos)
    ''' <summary>
    ''' The line being edited; this is the caller's own instance, which handlers and Gravar modify
    ''' in place and GravouDados hands back.
    ''' </summary>
    Private LinhaAgenda As New LinhaAgenda
    ''' <summary>
    ''' Raised by Gravar only after every validation passes, carrying the edited line and the
    ''' grouped list received in PopulateForm, unchanged.
    ''' </summary>
    Public Event GravouDados(Linha As LinhaAgenda, LinhasAgr As List(Of LinhaAgenda))
    Public Novo As Boolean = False
    ''' <summary>
    ''' Set to True only at the end of a successful Gravar; GravarComValidacaoDataProduto reads it
    ''' to decide whether to write its log.
    ''' </summary>
    Private GravouLinha As Boolean = False
    Private ApiPlanos As Faturacao.API.V1.PlanosDePagamento
    Private ApiAgenda As AgendaService
    Private Agenda As DBASE.Models.Agenda.Agenda


    Dim dirtyWarning As New WarningOnDirty
    Private LinhasAgendaAgrupadas As List(Of LinhaAgenda)
    ''' <summary>
    ''' Warnings are switched off while the controls are filled, so programmatic text changes do not
    ''' mark the form dirty, and switched back on as the last step.
    ''' </summary>
    Public Sub PopulateForm(Agenda As Agenda, LinhaAgenda As LinhaAgenda, LinhasAgr As List(Of LinhaAgenda))
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        CnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        ApiPlanos = New Faturacao.API.V1.PlanosDePagamento(CnnIdent)
        ApiAgenda = New AgendaService

        TxtValor.Validator = Utils.PositiveDecimal
        TxtDesconto.Validator = Utils.PositiveDecimal
        TxtValorSemDesconto.Validator = Utils.PositiveDecimal
        txtValorNC.Validator = Utils.PositiveDecimal
        txtDescontoNC.Validator = Utils.PositiveIntegerComVazios
        Me.Agenda = Agenda
        Me.DcProdutos = DcProdutos
        Me.LinhaAgenda = LinhaAgenda
        LinhasAgendaAgrupadas = LinhasAgr


        Dim APIProdutos As New Faturacao.API.V1.ArtigosServicos(CnnIdent)
        DcProdutos = APIProdutos.GetDcArtigos(False)
        CheckProdutosComboBox()
        PreencheComboProdutos()

        TxtDescricao.Text = LinhaAgenda.Descricao
        ' Setting SelectedValue here does not overwrite price and description, because
        ' CmbProdutos_SelectedValueChanged ignores changes while the combo is not focused.
        CmbProdutos.SelectedValue = LinhaAgenda.IdProduto

        TxtDataFaturacao.Text = System.DateTime.Now.ToString("dd-MM-yyyy")
        ' A line without an expected billing date holds Date.MinValue and keeps today's date as
        ' its default.
        If LinhaAgenda.DataFaturacaoEsperada <> Date.MinValue Then TxtDataFaturacao.Text = LinhaAgenda.DataFaturacaoEsperada.ToString("dd-MM-yyyy")

        TxtAplicavelAte.Text = LinhaAgenda.DataAplicavel.ToString("dd-MM-yyyy")
        TxtValor.Text = LinhaAgenda.Valor.ToString("0.00")
        TxtDescontoPercent.Text = LinhaAgenda.Desconto.ToString("0.0000")
        TxtDesconto.Text = LinhaAgenda.Desconto.ToString("0.0000")

        ' The price before discount is rebuilt from the net value: Valor 90 with Desconto 10 gives
        ' 90 / (1 - 0.1) = 100. A stored PrSD, or a discount that rounds to 100 (which would
        ' divide by zero), uses PrSD instead.
        Dim prsd As Double = LinhaAgenda.Valor
        If (Utils.Arredonda(LinhaAgenda.Desconto, 2) = 100 Or LinhaAgenda.PrSD > 0) Then
            prsd = LinhaAgenda.PrSD
        Else
            prsd = LinhaAgenda.Valor / (1 - LinhaAgenda.Desconto / 100)
        End If

        TxtValorSemDesconto.Text = prsd.ToString("0.00")

        txtValorNC.Text = LinhaAgenda.ValorNC.ToString("0.00")
        txtDataPrevNC.Text = LinhaAgenda.DataPrevNC.ToString("dd-MM-yyyy")
        txtDescontoNC.Text = LinhaAgenda.TxDescontoNC.ToString

        chkEmitirNC.Checked = LinhaAgenda.NC
        chkEmitirNC.Visible = False
        PnlNC.Visible = False

        ' The credit note option is shown only when one of these two session checks holds. When
        ' the line already has a credit note, the regular discount box is hidden and the value is
        ' locked.
        If SessionHelper.TipoUtilizadorInovar Or ApplicationHelper.IsNIFMocambique(SessionHelper.NIFEscola) Then
            chkEmitirNC.Visible = True
            If chkEmitirNC.Checked Then
                PnlNC.Visible = True
                GrpBoxDesconto.Visible = False
                TxtValor.Enabled = False
            End If
        End If


        If chkEmitirNC.Checked = False Then
            ResetValoresNotaCredito()
        End If

        ' ResetValoresNotaCredito stores this sentinel date, so it is shown as an empty field
        ' rather than as a date.
        If LinhaAgenda.DataPrevNC = #1/1/1900# Then
            txtDataPrevNC.Text = ""
        End If
        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    ''' <summary>
    ''' Removes cancelled articles from DcProdutos but puts the line's current product back when it
    ''' is cancelled, so an existing line can still show and keep its product.
    ''' </summary>
    Private Sub CheckProdutosComboBox()

        Dim dicArtigos =
            (From x In DcProdutos
             Where x.Value.Anulado _
             <> True).ToDictionary(Function(x) x.Key, Function(y) y.Value)

        If DcProdutos.ContainsKey(LinhaAgenda.IdProduto) Then
            Dim produto As Artigos = DcProdutos(LinhaAgenda.IdProduto)
            If Not dicArtigos.ContainsKey(LinhaAgenda.IdProduto) Then
                dicArtigos.Add(LinhaAgenda.IdProduto, produto)
            End If

        End If


        DcProdutos = dicArtigos

    End Sub
    ''' <summary>
    ''' Binds the combo to a two-column table of id and description built from the filtered
    ''' DcProdutos, so SelectedValue is the product id.
    ''' </summary>
    Private Sub PreencheComboProdutos()
        Dim dTable As New DataTable
        dTable.Columns.Add("ID", GetType(Integer))
        dTable.Columns.Add("Valor", GetType(String))
        dTable.AcceptChanges()

        For Each Artigo In DcProdutos
            dTable.Rows.Add(Artigo.Key, Artigo.Value.Descricao)
        Next Artigo
        dTable.AcceptChanges()
        CmbProdutos.DataSource = dTable
        CmbProdutos.DisplayMember = "Valor"
        CmbProdutos.ValueMember = "ID"
    End Sub

    ''' <summary>
    ''' Validates the form, copies its values into LinhaAgenda, then closes the form and raises
    ''' GravouDados. Any failed check shows a warning and returns without changing the line's main
    ''' fields.
    ''' </summary>
    Private Sub Gravar()
        Dim sVal, sValSD, sDes, sDesP As String
        sVal = TxtValor.Text
        sValSD = TxtValorSemDesconto.Text
        sDes = TxtDesconto.Text
        sDesP = TxtDescontoPercent.Text

        ' The four fields are captured before recalculating. If CalculaDesconto changes any of
        ' them, saving stops so the user sees the corrected figures and must save again.
        CalculaDesconto()
        'controlo que impede que seja possível alterar manualmente o valor devido ao LostFocus
        If TxtValor.Text <> sVal Then Exit Sub
        If TxtValorSemDesconto.Text <> sValSD Then Exit Sub
        If TxtDesconto.Text <> sDes Then Exit Sub
        If TxtDescontoPercent.Text <> sDesP Then Exit Sub

        If CmbProdutos.SelectedItem Is Nothing Then
            MyMsg.W("Indique o Produto")
            Exit Sub
        End If
        Dim IdProduto As Integer = CInt(CmbProdutos.SelectedValue)
        If String.IsNullOrWhiteSpace(TxtDescricao.Text) Then
            MyMsg.W("Indique a Descrição do Produto")
            Exit Sub
        End If
        If TxtDescricao.Text.Length < 2 Then
            MyMsg.W("A Descrição do Produto deve ter no mínimo duas letras")
            Exit Sub
        End If
        If Not IsDate(TxtDataFaturacao.Text) Then
            MyMsg.W("A Data de Faturação é inválida")
            Exit Sub
        End If
        If Not IsDate(TxtAplicavelAte.Text) Then
            MyMsg.W("A Data de Aplicabilidade é inválida")
            Exit Sub
        End If

        Dim DataFat As Date = CDate(TxtDataFaturacao.Text)
        If CDate(TxtAplicavelAte.Text) < DataFat Then
            MyMsg.W("A data Aplicacável até deve ser superior ou igual à data prevista de Faturação")
            Exit Sub
        End If

        'verifica
        Dim lstLinAgendas As List(Of LinhaAgenda) = ApiAgenda.GetLinhasAgendas(Agenda.ID)

        LinhaAgenda.IdProduto = IdProduto
        Dim LinhaExiste As Boolean = False
        ' The duplicate check passes the line's own ID, and the responsible id as well when one is
        ' set, so the line is not counted as a duplicate of itself.
        If LinhaAgenda.IdResponsavel > 0 Then
            LinhaExiste = ApiAgenda.ExisteLinhaAgenda(LinhaAgenda.AgendaID, LinhaAgenda.IdPlano, IdProduto, DataFat, LinhaAgenda.IdResponsavel, LinhaAgenda.ID)
        Else
            LinhaExiste = ApiAgenda.ExisteLinhaAgenda(LinhaAgenda.AgendaID, LinhaAgenda.IdPlano, IdProduto, DataFat, LinhaAgenda.ID)
        End If

        If LinhaExiste Then
            MyMsg.W("Já existe uma Linha de agenda com o mesmo plano Produto e Data")
            Exit Sub
        End If


        ' Looked up in the same dictionary that fills the combo; its Referencia is copied onto the
        ' line below.
        Dim ProdutoDoDicionario As Artigos = Dictionaries.Try(Of Integer, Artigos)(DcProdutos, IdProduto, Nothing)


        Dim Valor As Double = 0
        ' Non-numeric value and discount fields fall back to 0 rather than blocking the save.
        If IsNumeric(TxtValor.Text) Then Valor = CDbl(TxtValor.Text)

        Dim TaxaDesconto As Double = 0
        If IsNumeric(TxtDescontoPercent.Text) Then TaxaDesconto = CDbl(TxtDescontoPercent.Text)

        Dim TaxaDescontoNC As Double = 0

        Dim ValorNC As Double = 0

        Dim ValorSemDesconto As Double = 0
        If IsNumeric(TxtValorSemDesconto.Text) Then ValorSemDesconto = CDbl(TxtValorSemDesconto.Text)


        Dim DataPrevNC As New Date

        ' In credit note mode the rate must be between 0 and 100, the credit value must be above 0
        ' and no greater than the line value, and the credit date must not fall before the billing
        ' date.
        If chkEmitirNC.Checked Then

            If ValidoTaxaDescontoNC() = False Then Exit Sub

            TaxaDescontoNC = CDbl(txtDescontoNC.Text)

            If IsNumeric(txtValorNC.Text) = False Then
                MyMsg.W("Indique um valor válido para a nota de crédito")
                Exit Sub
            End If

            ValorNC = CDbl(txtValorNC.Text)

            If ValorNC > Valor Then
                MyMsg.W("O valor para a nota de crédito não pode ser superior ao valor do produto")
                Exit Sub
            End If

            If ValorNC <= 0 Then
                MyMsg.W("O valor para a nota de crédito não pode ser 0")
                Exit Sub
            End If


            If IsDate(txtDataPrevNC.Text) = False Then
                MyMsg.W("A data prevista para a nota de crédito não é válida")
                Exit Sub
            End If

            DataPrevNC = CDate(txtDataPrevNC.Text)
            If DataPrevNC < CDate(TxtDataFaturacao.Text) Then
                MyMsg.W("A data prevista da nota de crédito deve ser superior ou igual à data prevista de Faturação")
                Exit Sub
            End If


            LinhaAgenda.DataPrevNC = DataPrevNC
            LinhaAgenda.ValorNC = ValorNC
            LinhaAgenda.TxDescontoNC = CDbl(TaxaDescontoNC)
        Else
            ' Without a credit note, the line's credit note fields are cleared so a previously
            ' stored credit does not persist.
            ResetValoresNotaCredito()
        End If

        LinhaAgenda.Descricao = TxtDescricao.Text
        LinhaAgenda.IdProduto = IdProduto
        LinhaAgenda.DataAplicavel = CDate(TxtAplicavelAte.Text)
        LinhaAgenda.DataFaturacaoEsperada = CDate(TxtDataFaturacao.Text)
        LinhaAgenda.Valor = Valor
        LinhaAgenda.NomeProd = CmbProdutos.GetItemText(CmbProdutos.SelectedItem)
        LinhaAgenda.Desconto = TaxaDesconto
        LinhaAgenda.PrSD = ValorSemDesconto
        LinhaAgenda.Referencia = ProdutoDoDicionario.Referencia
        LinhaAgenda.NC = chkEmitirNC.Checked

        ' The flag is set before the form closes; the event is raised after Close and Dispose and
        ' uses only LinhaAgenda and the grouped list, not the controls.
        GravouLinha = True
        Me.Close()
        Me.Dispose()
        RaiseEvent GravouDados(LinhaAgenda, LinhasAgendaAgrupadas)

    End Sub

    ''' <summary>
    ''' With a credit note whose entered value differs from the recalculated one, the user is asked
    ''' first; answering yes continues to the school-year check.
    ''' </summary>
    Private Sub BtGravar_Click(sender As Object, e As System.EventArgs) Handles BtGravar.Click

        If chkEmitirNC.Checked Then
            If ExisteDiferencasNoCalculoNC() Then
                MyMsg.YN("A taxa de desconto aplicada na nota de crédito não satisfaz o cálculo do valor final. Deseja continuar?", AddressOf VerificarDataAnoLetivo)
                Exit Sub
            End If
        End If

        VerificarDataAnoLetivo()

    End Sub

    ''' <summary>
    ''' Reached only after the user accepts an out-of-year billing date. The log is written once
    ''' Gravar completes, so nothing is kept if Gravar stops on validation.
    ''' </summary>
    Private Sub GravarComValidacaoDataProduto()

        Dim UserID = SessionHelper.PKUtilizador.ToString
        Dim NomeUser = Utils.DaNomeUtilizador()

        Dim service As New LogsService
        ' The message is built before Gravar, because Gravar closes and disposes the form on
        ' success.
        Dim msg As String = "Gravou produto(s) com data de faturação " & TxtDataFaturacao.Text & " que não pertence ao ano letivo " & Agenda.AnoLetivo & " da agenda"
        Gravar()
        If GravouLinha Then service.GravaLogGravarProdutoComDataForaAnoLetivoAgenda(UserID, "JEditarLinhaAgenda ()=> GravarComValidacaoDataProduto", Agenda.ID, Agenda.GetType.Name, msg, NomeUser)
    End Sub
    ''' <summary>
    ''' Maps the billing date to a school year that starts in September: month 3 of year Y belongs
    ''' to year Y-1, and month 9 of year Y to year Y. A match saves directly; otherwise a prompt
    ''' routes to GravarComValidacaoDataProduto.
    ''' </summary>
    Private Sub VerificarDataAnoLetivo()

        If IsDate(TxtDataFaturacao.Text) = False Then
            MyMsg.W("A Data de Faturação é inválida")
            Exit Sub
        End If

        Dim DataPrevista As Date = CDate(TxtDataFaturacao.Text)
        Dim AnoLetivoDataFat As Integer = DataPrevista.Year
        If DataPrevista.Month < 9 Then
            AnoLetivoDataFat = DataPrevista.Year - 1
        End If

        If Me.Agenda.AnoLetivo = AnoLetivoDataFat Then
            Gravar()
        Else

            MyMsg.YN("O produto que pretente adicionar/alterar na agenda do ano letivo " & Agenda.AnoLetivo & " tem data de faturação que não pertence a esse ano letivo. Deseja continuar?", AddressOf GravarComValidacaoDataProduto)

        End If
    End Sub

    ''' <summary>
    ''' Delegates to ApplicationHelper, which recomputes and rewrites the value and discount
    ''' textboxes; RdDescValor selects whether the discount is read as an amount or a percentage.
    ''' </summary>
    Private Sub CalculaDesconto()
        ApplicationHelper.CalculaDescontoAtualizaTextBox(TxtValorSemDesconto, TxtDesconto, TxtDescontoPercent, TxtValor, RdDescValor.Checked)
    End Sub

    Private Sub JEditarLinhaAgenda_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(BtGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty({Me})

    End Sub


    Private Sub TxtDesconto_LostFocus(sender As Object, e As EventArgs) Handles TxtDesconto.LostFocus
        CalculaDesconto()
    End Sub
    Private Sub CmbProdutos_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbProdutos.SelectedValueChanged


        ' Only a user's own selection reloads price and description; changes made in code while
        ' the combo is unfocused are ignored.
        If CmbProdutos.Focused = False Then Exit Sub
        If CmbProdutos.SelectedItem Is Nothing Then Exit Sub

        Dim Chave As Integer = CInt(CmbProdutos.SelectedValue)
        Dim ItemArtigos As Artigos = Dictionaries.Try(Of Integer, Artigos)(DcProdutos, Chave, Nothing)

        If ItemArtigos Is Nothing Then Exit Sub

        TxtValor.Text = ItemArtigos.Preco.ToString("0.00")
        TxtValorSemDesconto.Text = ItemArtigos.Preco.ToString("0.00")
        TxtDescricao.Text = ItemArtigos.Descricao
        ' The new price is also written to LinhaAgenda.Valor, which CalculaValorSemDesconto falls
        ' back to when the value field is not numeric.
        LinhaAgenda.Valor = ItemArtigos.Preco
    End Sub


    Private Sub TxtDesconto_EnterKeyDown(objSender As Object, objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles TxtDesconto.EnterKeyDown
        CalculaDesconto()
    End Sub
    Private Sub RdDescValor_CheckedChanged(sender As Object, e As EventArgs) Handles RdDescValor.CheckedChanged
        If RdDescValor.Checked = False Then Exit Sub
        ' Amount mode allows a longer entry than percentage mode before the discount is
        ' recalculated.
        TxtDesconto.MaxLength = 15
        CalculaDesconto()
    End Sub

    Private Sub RdDescPercent_CheckedChanged(sender As Object, e As EventArgs) Handles RdDescPercent.CheckedChanged
        If RdDescPercent.Checked = False Then Exit Sub
        TxtDesconto.MaxLength = 7
        CalculaDesconto()
    End Sub

    ''' <summary>
    ''' Treats the typed value as a new base price: the price before discount takes that value, both
    ''' discount fields return to zero, and the discount calculation then runs.
    ''' </summary>
    Private Sub CalculaValorSemDesconto()
        Dim ValorSemDesconto As Double = LinhaAgenda.Valor
        If IsNumeric(TxtValor.Text) Then ValorSemDesconto = CDbl(TxtValor.Text)
        LinhaAgenda.Valor = ValorSemDesconto
        TxtValorSemDesconto.Text = ValorSemDesconto.ToString("0.00")
        TxtDesconto.Text = CDbl("0").ToString("0.00")
        TxtDescontoPercent.Text = CDbl("0").ToString("0.00")

        CalculaDesconto()
    End Sub
    Private Sub TxtValor_EnterKeyDown(objSender As Object, objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles TxtValor.EnterKeyDown
        CalculaValorSemDesconto()
    End Sub


    Private Sub TxtValor_LostFocus(sender As Object, e As EventArgs) Handles TxtValor.LostFocus

    End Sub

    Private Sub chkEmitirNC_CheckedChanged(sender As Object, e As EventArgs) Handles chkEmitirNC.CheckedChanged
        ' As with the combo, only a user's click acts here, so setting Checked in PopulateForm
        ' does not trigger the switch.
        If chkEmitirNC.Focused = False Then Exit Sub

        If chkEmitirNC.Checked = True Then
            ' Turning the credit note on moves the regular discount into the credit note. With
            ' Desconto 10 and PrSD 100, the rate becomes 10, the value is reset to 100, the credit
            ' value is computed as 10.00, and the value field is locked.
            txtDescontoNC.Text = Utils.Arredonda(LinhaAgenda.Desconto, 0).ToString

            TxtDesconto.Text = CDbl(0).ToString
            TxtDescontoPercent.Text = CDbl(0).ToString
            GrpBoxDesconto.Visible = False
            PnlNC.Visible = True


            If LinhaAgenda.PrSD > 0 Then
                TxtValorSemDesconto.Text = LinhaAgenda.PrSD.ToString("0.00")
            End If
            TxtValor.Text = TxtValorSemDesconto.Text
            CalculaDescontoNotaCredito()
            TxtValor.Enabled = False
        Else
            GrpBoxDesconto.Visible = True
            PnlNC.Visible = False
            TxtValor.Enabled = True

            ' Turning it off restores the discount box and clears both the credit note fields and
            ' the line's stored credit note data.
            ResetValoresNotaCredito()
        End If
    End Sub

    ''' <summary>
    ''' Returns the credit note amount as the price before discount multiplied by the rate. A price
    ''' of 200 at 25 gives 200 - 150 = 50.00. It first normalizes txtDescontoNC, so calling it also
    ''' rewrites that field.
    ''' </summary>
    Private Function GetDescontoNotaCredito() As Decimal
        TrataTaxaDescontoNC()

        Dim ValorActual As Decimal = 0
        If IsNumeric(TxtValorSemDesconto.Text) Then
            ValorActual = CDec(TxtValorSemDesconto.Text)
        End If

        Dim TaxaDeDesconto As Decimal = 0
        If IsNumeric(txtDescontoNC.Text) Then
            TaxaDeDesconto = CDec(txtDescontoNC.Text)
        End If

        Dim DescontoCalculado As Decimal = 0
        Dim SPrTSIVADesc As Decimal

        SPrTSIVADesc = ValorActual - (ValorActual * (TaxaDeDesconto / 100))

        DescontoCalculado = ValorActual - SPrTSIVADesc

        Return Utils.Arredonda(DescontoCalculado, 2)
    End Function

    Private Sub CalculaDescontoNotaCredito()
        txtValorNC.Text = GetDescontoNotaCredito.ToString("0.00")

    End Sub

    ''' <summary>
    ''' Clears the credit note controls and the line's credit note fields, storing the sentinel date
    ''' that PopulateForm later shows as empty.
    ''' </summary>
    Private Sub ResetValoresNotaCredito()
        txtDescontoNC.Text = "0"
        txtValorNC.Text = CDbl(0).ToString("0.00")
        txtDataPrevNC.Text = ""
        LinhaAgenda.DataPrevNC = #1/1/1900#
        LinhaAgenda.ValorNC = 0
        LinhaAgenda.TxDescontoNC = 0
    End Sub

    Private Sub txtDescontoNC_EnterKeyDown(objSender As Object, objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtDescontoNC.EnterKeyDown
        CalculaDescontoNotaCredito()
    End Sub

    Private Sub txtDescontoNC_LostFocus(sender As Object, e As EventArgs) Handles txtDescontoNC.LostFocus
        CalculaDescontoNotaCredito()
    End Sub

    ''' <summary>
    ''' Rounds the rate to a whole number with Utils.Arredonda, clamps it to 0..100 (-5 becomes 0,
    ''' 130 becomes 100) and writes it back; text that is not numeric becomes 0.
    ''' </summary>
    Private Sub TrataTaxaDescontoNC()


        Dim TaxaDeDesconto As Double = 0
        If IsNumeric(txtDescontoNC.Text) Then
            TaxaDeDesconto = CDbl(txtDescontoNC.Text)
        End If
        TaxaDeDesconto = Utils.Arredonda(TaxaDeDesconto, 0)

        If TaxaDeDesconto < 0 Then
            TaxaDeDesconto = 0
        End If

        If TaxaDeDesconto > 100 Then
            TaxaDeDesconto = 100
        End If
        txtDescontoNC.Text = TaxaDeDesconto.ToString
    End Sub
    ''' <summary>
    ''' Unlike TrataTaxaDescontoNC, this rejects rather than corrects: a rate that is not numeric or
    ''' is outside 0..100 shows a warning and returns False.
    ''' </summary>
    Private Function ValidoTaxaDescontoNC() As Boolean

        Dim TaxaDeDesconto As Double = 0
        If IsNumeric(txtDescontoNC.Text) = False Then
            MyMsg.W("A taxa de desconto não é válida para a nota de crédito")
            Return False
        End If

        TaxaDeDesconto = CDbl(txtDescontoNC.Text)

        If TaxaDeDesconto < 0 Or TaxaDeDesconto > 100 Then
            MyMsg.W("A taxa de desconto para a nota de crédito deve ser entre 0 e 100")
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Compares the credit value the user entered with the value recomputed from the price and
    ''' rate; with 200 at 25, an entered 45 differs from 50 and returns True. Fields that are not
    ''' numeric return False, which leaves the reporting to Gravar's validation.
    ''' </summary>
    Private Function ExisteDiferencasNoCalculoNC() As Boolean

        If IsNumeric(txtValorNC.Text) = False Then
            Return False
        End If

        If IsNumeric(txtDescontoNC.Text) = False Then
            Return False
        End If

        Dim ValorCalculadoDaNC As Decimal = GetDescontoNotaCredito()
        Dim ValorNCNoBack As Double = CDbl(txtValorNC.Text)

        If ValorNCNoBack <> ValorCalculadoDaNC Then
            Return True

        Else

            Return False
        End If

    End Function
End Class
