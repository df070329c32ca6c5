' Windows-style dialog that edits one billing-schedule line (product, description, billing and
' validity dates, value and discount) and, for some users, a credit note tied to it. PopulateForm
' must run first: it stores the schedule, the line, the grouped lines and the product dictionary
' in fields, fills the product combo and copies the line into the text boxes. The discount and
' credit-note handlers keep the value boxes consistent as the user edits. BtGravar_Click leads to
' Gravar, which validates, writes the boxes back into the same LinhaAgenda object, closes the form
' and raises GravouDados so the caller can persist the change.
Imports MilaLia.Core.Extensions
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.API.V1
Imports MilaLia.Core
Imports System.Configuration

Public Class JEditarLinhaAgendaAvancado
    Inherits MilaLia.Core.Web.FormBase
    Private CnnIdent As String = ""
    ''' <summary>
    ''' Products keyed by product ID; the keys become the combo values and are used to look up
    ''' price, description and reference.
    ''' </summary>
    Private DcProdutos As Dictionary(Of Integer, Artigos) = New Dictionary(Of Integer, Artigos)
    Private LinhaAgenda As DBASE.Models.Agenda.LinhaAgenda = New DBASE.Models.Agenda.LinhaAgenda
    ''' <summary>
    ''' Carries the edited line and the grouped-lines list exactly as it was given to PopulateForm;
    ''' the form never changes that list.
    ''' </summary>
    Public Event GravouDados(ByVal Linha As DBASE.Models.Agenda.LinhaAgenda, ByVal LinhasAgr As List(Of DBASE.Models.Agenda.LinhaAgenda))
    Public Novo As Boolean = False
    Private ApiPlanos As PlanosDePagamento
    Private ApiAgenda As DBASE.Services.Agendas.AgendaService = New DBASE.Services.Agendas.AgendaService()
    Private Agenda As DBASE.Models.Agenda.Agenda
    Private dirtyWarning As New WarningOnDirty

    ''' <summary>
    ''' Held only so it can be handed back through GravouDados.
    ''' </summary>
    Private LinhasAgendaAgrupadas As List(Of DBASE.Models.Agenda.LinhaAgenda)

    Public Sub PopulateForm(Agenda As DBASE.Models.Agenda.Agenda, LinhaAgenda As DBASE.Models.Agenda.LinhaAgenda, LinhasAgr As List(Of DBASE.Models.Agenda.LinhaAgenda), DcProdutos As Dictionary(Of Integer, ExternalServices.Domain.Artigos))
        ' Warnings are switched off while the boxes are filled from code, so loading the line does
        ' not mark the form dirty; they are switched back on at the end.
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        CnnIdent = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        ApiPlanos = New PlanosDePagamento(CnnIdent)

        ApiAgenda = New DBASE.Services.Agendas.AgendaService()

        TxtValor.Validator = Utils.PositiveDecimal
        TxtDesconto.Validator = Utils.PositiveDecimal
        TxtValorSemDesconto.Validator = Utils.PositiveDecimal
        txtValorNC.Validator = Utils.PositiveDecimal
        txtDescontoNC.Validator = Utils.PositiveIntegerComVazios

        Me.Agenda = Agenda
        Me.DcProdutos = DcProdutos
        Me.LinhaAgenda = LinhaAgenda
        Me.LinhasAgendaAgrupadas = LinhasAgr
        PreencheComboProdutos()

        txtGuid.Text = LinhaAgenda.LinhaGuid
        TxtDescricao.Text = LinhaAgenda.Descricao
        ' This assignment happens while the combo is not focused, so
        ' CmbProdutos_SelectedValueChanged ignores it and keeps the line's own value and
        ' description.
        CmbProdutos.SelectedValue = LinhaAgenda.IdProduto

        ' Today is the default; a DataFaturacaoEsperada of Date.MinValue means the line has no
        ' billing date yet.
        TxtDataFaturacao.Text = Date.Now.ToString("dd-MM-yyyy")
        If LinhaAgenda.DataFaturacaoEsperada <> Date.MinValue Then
            TxtDataFaturacao.Text = LinhaAgenda.DataFaturacaoEsperada.ToString("dd-MM-yyyy")
        End If

        TxtAplicavelAte.Text = LinhaAgenda.DataAplicavel.ToString("dd-MM-yyyy")
        TxtValor.Text = LinhaAgenda.Valor.ToString("0.00")
        TxtDescontoPercent.Text = LinhaAgenda.Desconto.ToString("0.0000")
        TxtDesconto.Text = LinhaAgenda.Desconto.ToString("0.0000")

        Dim ValorContribuinte As Double = LinhaAgenda.Valor

        ' Recovers the gross price shown as "sem desconto". With a 100% discount the division
        ' below would divide by zero, so the stored PrSD is used instead; PrSD is also preferred
        ' whenever it is set. Example: Valor 90 and Desconto 10 with no PrSD gives 90 / (1 - 0.1)
        ' = 100.00.
        If (Utils.Arredonda(LinhaAgenda.Desconto, 2) = 100 Or LinhaAgenda.PrSD > 0) Then
            ValorContribuinte = LinhaAgenda.PrSD
        Else
            ValorContribuinte = LinhaAgenda.Valor / (1 - LinhaAgenda.Desconto / 100)
        End If
        TxtValorSemDesconto.Text = ValorContribuinte.ToString("0.00")

        '-- Nota de credito
        txtValorNC.Text = LinhaAgenda.ValorNC.ToString("0.00")
        txtDataPrevNC.Text = LinhaAgenda.DataPrevNC.ToString("dd-MM-yyyy")
        txtDescontoNC.Text = LinhaAgenda.TxDescontoNC.ToString()
        chkEmitirNC.Checked = LinhaAgenda.NC
        chkEmitirNC.Visible = False
        PnlNC.Visible = False
        ' The credit-note checkbox is offered only to the Inovar user type or when IsNIFMocambique
        ' is true for the school's NIF. A checked line hides the discount group and locks the
        ' value.
        If SessionHelper.TipoUtilizadorInovar Or ApplicationHelper.IsNIFMocambique(SessionHelper.NIFEscola) Then
            chkEmitirNC.Visible = True
            If chkEmitirNC.Checked Then
                PnlNC.Visible = True
                GrpBoxDesconto.Visible = False
                TxtValor.Enabled = False
            End If
        End If

        ' Besides clearing the NC boxes, this writes the 1900-01-01 date and zero amounts into
        ' LinhaAgenda.
        If chkEmitirNC.Checked = False Then
            ResetValoresNotaCredito()
        End If

        ' 1900-01-01 is the "no credit-note date" value written by ResetValoresNotaCredito, so it
        ' is shown as blank.
        If LinhaAgenda.DataPrevNC = New Date(1900, 1, 1) Then
            txtDataPrevNC.Text = ""
        End If

        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private Sub PreencheComboProdutos()

        Dim dtPlanos As DataTable = New DataTable()

        ' ID holds the dictionary key and Valor the product description, matching ValueMember and
        ' DisplayMember below.
        dtPlanos.Columns.Add("ID", GetType(Integer))
        dtPlanos.Columns.Add("Valor", GetType(String))
        dtPlanos.AcceptChanges()

        For Each par In DcProdutos
            dtPlanos.Rows.Add(New Object() {par.Key, par.Value.Descricao})
        Next

        dtPlanos.AcceptChanges()

        CmbProdutos.DataSource = dtPlanos
        CmbProdutos.DisplayMember = "Valor"
        CmbProdutos.ValueMember = "ID"

    End Sub

    ''' <summary>
    ''' The four values are captured before CalculaDesconto runs. If the recalculation changes any
    ''' box, saving stops so the user sees the corrected figures and must click again. If all four
    ''' stay the same, the values are consistent and validation continues.
    ''' </summary>
    Private Sub Gravar()
        Dim ValorOriginal = TxtValor.Text
        Dim ValorSemDescOriginal = TxtValorSemDesconto.Text
        Dim DescontoOriginal = TxtDesconto.Text
        Dim DescontoPercentOriginal = TxtDescontoPercent.Text
        CalculaDesconto()

        If TxtValor.Text <> ValorOriginal Then Exit Sub
        If TxtValorSemDesconto.Text <> ValorSemDescOriginal Then Exit Sub
        If TxtDesconto.Text <> DescontoOriginal Then Exit Sub
        If TxtDescontoPercent.Text <> DescontoPercentOriginal Then Exit Sub

        '>**Validações**<

        If CmbProdutos.SelectedItem Is Nothing Then
            MyMsg.W("Indique o Produto")
            Exit Sub
        End If

        Dim IdProduto As Integer = CmbProdutos.SelectedValue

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

        If CDate(TxtAplicavelAte.Text) < CDate(TxtDataFaturacao.Text) Then
            MyMsg.W("A data Aplicacável até deve ser superior ou igual à data prevista de Faturação")
            Exit Sub
        End If

        ' The product is set this early so the duplicate search below compares against the newly
        ' chosen product.
        LinhaAgenda.IdProduto = IdProduto

        Dim DataFaturacao As Date = CDate(TxtDataFaturacao.Text)

        '>**Chegando aqui, podemos criar uma linha de agenda**<

        '-- Valida Data e ID do produto para garantir a regra
        Dim LinhasAgenda As List(Of DBASE.Models.Agenda.LinhaAgenda) = ApiAgenda.GetLinhasAgendas(Agenda.ID)
        If DataFaturacao <> LinhaAgenda.DataFaturacaoEsperada Then
            Dim LinhaExistente As DBASE.Models.Agenda.LinhaAgenda = LinhasAgenda.Find(Function(x) x.DataFaturacaoEsperada = DataFaturacao And x.IdPlano = LinhaAgenda.IdPlano And x.IdProduto = LinhaAgenda.IdProduto)
            If LinhaExistente IsNot Nothing Then
                MyMsg.W("Já existe uma Linha de agenda com o mesmo plano Produto e Data")
                Exit Sub
            End If
        End If

        ' Returns Nothing when the ID is not in the dictionary; Referencia is read from this
        ' result further down.
        Dim Produto As ExternalServices.Domain.Artigos = MilaLia.Core.Extensions.Collections.Dictionaries.Try(Of Integer, ExternalServices.Domain.Artigos)(DcProdutos, IdProduto, Nothing)

        Dim ValorProduto As Double = 0
        ' Boxes that are not numeric count as 0. Numeric text is converted implicitly to Double.
        If IsNumeric(TxtValor.Text) Then
            ValorProduto = TxtValor.Text
        End If

        Dim ValorDesconto As Double = 0
        If IsNumeric(TxtDescontoPercent.Text) Then
            ValorDesconto = TxtDescontoPercent.Text
        End If

        Dim ValorSemDesconto As Double = 0
        If IsNumeric(TxtValorSemDesconto.Text) Then
            ValorSemDesconto = TxtValorSemDesconto.Text
        End If

        ' A credit note needs all of these: a rate from 0 to 100, a numeric amount above 0 and no
        ' higher than the product value, and a valid date on or after the billing date.
        If chkEmitirNC.Checked Then
            If ValidoTaxaDescontoNC() = False Then
                Exit Sub
            End If

            Dim taxaDescontoNC As Double = txtDescontoNC.Text

            If IsNumeric(txtValorNC.Text) = False Then
                MyMsg.W("Indique um valor válido para a nota de crédito")
                Exit Sub
            End If

            Dim valorNC As Double = txtValorNC.Text
            If valorNC > ValorProduto Then
                MyMsg.W("O valor para a nota de crédito não pode ser superior ao valor do produto")
                Exit Sub
            End If

            If valorNC <= 0 Then
                MyMsg.W("O valor para a nota de crédito não pode ser 0")
                Exit Sub
            End If

            If IsDate(txtDataPrevNC.Text) = False Then
                MyMsg.W("A data prevista para a nota de crédito não é válida")
                Exit Sub
            End If

            Dim dataPrevNC As Date = txtDataPrevNC.Text
            If dataPrevNC < CDate(TxtDataFaturacao.Text) Then
                MyMsg.W("A data prevista da nota de crédito deve ser superior ou igual à data prevista de Faturação")
                Exit Sub
            End If

            LinhaAgenda.DataPrevNC = dataPrevNC
            LinhaAgenda.ValorNC = valorNC
            LinhaAgenda.TxDescontoNC = taxaDescontoNC
        Else
            ResetValoresNotaCredito()
        End If

        ' Every edit goes onto the LinhaAgenda instance received in PopulateForm, so the caller's
        ' object is changed directly.
        LinhaAgenda.Descricao = TxtDescricao.Text
        LinhaAgenda.IdProduto = IdProduto
        LinhaAgenda.DataAplicavel = CDate(TxtAplicavelAte.Text)
        LinhaAgenda.DataFaturacaoEsperada = CDate(TxtDataFaturacao.Text)
        LinhaAgenda.Valor = ValorProduto
        ' The stored product name is the combo's display text, that is, the product description.
        LinhaAgenda.NomeProd = CmbProdutos.GetItemText(CmbProdutos.SelectedItem)
        LinhaAgenda.Desconto = ValorDesconto
        LinhaAgenda.PrSD = ValorSemDesconto
        LinhaAgenda.Referencia = Produto.Referencia
        LinhaAgenda.NC = chkEmitirNC.Checked
        LinhaAgenda.LinhaGuid = txtGuid.Text

        ' The event is raised after the form is closed and disposed, so its handlers run with the
        ' dialog already gone.
        Me.Close()
        Me.Dispose()
        RaiseEvent GravouDados(LinhaAgenda, LinhasAgendaAgrupadas)
    End Sub
    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        ' When the typed credit-note amount differs from the amount worked out from the rate, the
        ' user is asked before saving. Gravar is passed to MyMsg.YN as the callback and is not
        ' called directly on that path.
        If Me.chkEmitirNC.Checked Then
            If ExisteDiferencasNoCalculoNC() = True Then
                MyMsg.YN("A taxa de desconto aplicada na nota de crédito não satisfaz o cálculo do valor final. Deseja continuar?", AddressOf Gravar)
                Exit Sub
            End If
        End If

        Gravar()
    End Sub
    ''' <summary>
    ''' Recalculates the linked value, discount and percentage boxes. RdDescValor.Checked tells the
    ''' helper whether the discount is an amount or a percentage.
    ''' </summary>
    Private Sub CalculaDesconto()
        ApplicationHelper.CalculaDescontoAtualizaTextBox(TxtValorSemDesconto, TxtDesconto, TxtDescontoPercent, TxtValor, RdDescValor.Checked)
    End Sub
    Private Sub JEditarLinhaAgendaAvancado_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(BtGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty(Me)
    End Sub
    Private Sub TxtDesconto_LostFocus(sender As Object, e As EventArgs) Handles TxtDesconto.LostFocus
        CalculaDesconto()
    End Sub
    Private Sub CmbProdutos_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbProdutos.SelectedValueChanged
        ' Only a user's choice fills in the price and description. Selections made from code, such
        ' as data binding or PopulateForm, happen while the combo is not focused and are ignored.
        If Me.CmbProdutos.Focused = False Then
            Exit Sub
        End If

        If CmbProdutos.SelectedItem Is Nothing Then
            Exit Sub
        End If
        Dim intID As Integer = CmbProdutos.SelectedValue
        Dim pPLano As ExternalServices.Domain.Artigos = MilaLia.Core.Extensions.Collections.Dictionaries.Try(Of Integer, ExternalServices.Domain.Artigos)(DcProdutos, intID, Nothing)
        If pPLano Is Nothing Then Exit Sub

        ' The product price becomes both the value and the gross value, so the line starts with no
        ' discount.
        TxtValor.Text = pPLano.Preco.ToString("0.00")
        TxtValorSemDesconto.Text = pPLano.Preco.ToString("0.00")

        TxtDescricao.Text = pPLano.Descricao

        LinhaAgenda.Valor = pPLano.Preco
    End Sub
    Private Sub TxtDesconto_EnterKeyDown(objSender As Object, objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles TxtDesconto.EnterKeyDown
        CalculaDesconto()
    End Sub
    ''' <summary>
    ''' Each radio change fires on both buttons; the one being unchecked exits, so the recalculation
    ''' runs once. An amount can be up to 15 characters and a percentage up to 7.
    ''' </summary>
    Private Sub RdDescValor_CheckedChanged(sender As Object, e As EventArgs) Handles RdDescValor.CheckedChanged
        If Not RdDescValor.Checked Then
            Exit Sub
        Else
            TxtDesconto.MaxLength = 15
        End If

        CalculaDesconto()
    End Sub
    Private Sub RdDescPercent_CheckedChanged(sender As Object, e As EventArgs) Handles RdDescPercent.CheckedChanged
        If Not RdDescPercent.Checked Then
            Exit Sub
        Else
            TxtDesconto.MaxLength = 7
        End If

        CalculaDesconto()
    End Sub
    ''' <summary>
    ''' Enter in the value box treats the typed value as the new gross price. It clears both
    ''' discounts and then recalculates, so a previous discount is not carried over. Non-numeric
    ''' text falls back to the line's current Valor.
    ''' </summary>
    Private Sub CalculaValorSemDesconto()
        Dim valorBase As Double = LinhaAgenda.Valor

        If IsNumeric(TxtValor.Text) Then
            valorBase = TxtValor.Text
        End If

        LinhaAgenda.Valor = valorBase
        TxtValorSemDesconto.Text = valorBase.ToString("0.00")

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
        ' Skips the change made when PopulateForm sets Checked, which would otherwise overwrite
        ' the stored NC values.
        If Not chkEmitirNC.Focused Then
            Exit Sub
        End If

        ' Checking the box turns the line's percentage discount, rounded to a whole number, into
        ' the credit-note rate. It clears the invoice discount, restores the gross price as the
        ' value and locks it. The discount is then granted through the credit note instead of on
        ' the invoice.
        If chkEmitirNC.Checked Then
            txtDescontoNC.Text = Utils.Arredonda(LinhaAgenda.Desconto, 0).ToString
            TxtDesconto.Text = 0.ToString
            TxtDescontoPercent.Text = 0.ToString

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
            ResetValoresNotaCredito()
        End If
    End Sub
    ''' <summary>
    ''' Returns the credit-note amount, which is the discount part of the gross value. Example:
    ''' gross 200.00 and rate 15 give 200 - 30 = 170, then 200 - 170 = 30.00. The rate box is
    ''' rounded and clamped first, which may rewrite its text.
    ''' </summary>
    Private Function GetDescontoNotaCredito() As Decimal
        TrataTaxaDescontoNC()
        Dim valorSemDesconto As Decimal = 0
        If IsNumeric(TxtValorSemDesconto.Text) Then
            valorSemDesconto = CDec(TxtValorSemDesconto.Text)
        End If

        Dim taxa As Decimal = 0
        If IsNumeric(txtDescontoNC.Text) Then
            taxa = CDec(txtDescontoNC.Text)
        End If

        Dim resultado As Decimal = 0
        resultado = valorSemDesconto - (valorSemDesconto * (taxa / 100))
        resultado = valorSemDesconto - resultado
        Return Utils.Arredonda(resultado, 2)
    End Function
    Private Sub CalculaDescontoNotaCredito()
        txtValorNC.Text = GetDescontoNotaCredito().ToString("0.00")
    End Sub
    ''' <summary>
    ''' Used both to clear the boxes and to store the "no credit note" state (1900-01-01 date, zero
    ''' amount and rate) on the line.
    ''' </summary>
    Private Sub ResetValoresNotaCredito()
        txtDescontoNC.Text = "0"
        txtValorNC.Text = 0.ToString("0.00")
        txtDataPrevNC.Text = ""

        LinhaAgenda.DataPrevNC = New DateTime(1900, 1, 1)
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
    ''' Rounds the rate to a whole number and keeps it between 0 and 100. For example, 150 becomes
    ''' 100, -5 becomes 0 and non-numeric text becomes 0.
    ''' </summary>
    Private Sub TrataTaxaDescontoNC()
        Dim taxaDesconto As Double = 0
        If IsNumeric(txtDescontoNC.Text) Then
            taxaDesconto = txtDescontoNC.Text
        End If

        taxaDesconto = Utils.Arredonda(taxaDesconto, 0)
        If taxaDesconto < 0 Then taxaDesconto = 0
        If taxaDesconto > 100 Then taxaDesconto = 100

        txtDescontoNC.Text = taxaDesconto.ToString
    End Sub
    ''' <summary>
    ''' Non-numeric text or a rate outside 0..100 makes Gravar stop after showing a warning.
    ''' </summary>
    Private Function ValidoTaxaDescontoNC() As Boolean
        Dim taxaDesconto As Double = 0
        If IsNumeric(txtDescontoNC.Text) = False Then
            MyMsg.W("A taxa de desconto não é válida para a nota de crédito")
            Return False
        End If

        taxaDesconto = txtDescontoNC.Text
        If taxaDesconto < 0 Or taxaDesconto > 100 Then
            MyMsg.W("A taxa de desconto para a nota de crédito deve ser entre 0 e 100")
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Non-numeric boxes return False, so no question is asked and Gravar's own validation reports
    ''' them. The call to GetDescontoNotaCredito also rounds and clamps the rate box.
    ''' </summary>
    Private Function ExisteDiferencasNoCalculoNC() As Boolean
        If IsNumeric(txtValorNC.Text) = False Then
            Return False
        End If

        If IsNumeric(txtDescontoNC.Text) = False Then
            Return False
        End If

        Dim valorCalculado As Decimal = GetDescontoNotaCredito()

        Dim valorGuardar As Double = txtValorNC.Text
        ' Example: gross 200.00 at 15% works out to 30.00, so a typed amount of 25 returns True
        ' and triggers the question.
        If Not valorGuardar = Convert.ToDouble(valorCalculado) Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
