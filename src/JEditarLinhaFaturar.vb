' Edits the description, value and discount of one LinhaAgenda. PopulateForm must run before the
' form is shown: it fills the boxes while dirty warnings are off, so the loaded values do not
' count as user edits. Typing a discount recomputes the value box from the line's stored value.
' Saving parses the boxes, writes them into the same LinhaAgenda object, raises GravouDados with
' it, then closes the form.
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Services.Agendas
Imports System.Configuration

Public Class JEditarLinhaFaturar
    Private CnnIdent As String = ""
    Private LinhaAgenda As New LinhaAgenda
    Public Event GravouDados(Linha As LinhaAgenda)
    Private ApiAgenda As AgendaService
    Private Agenda As DBASE.Models.Agenda.Agenda

    Private dirtyWarning As WarningOnDirty = New WarningOnDirty


    Sub New()
        InitializeComponent()
   
    End Sub

    Public Overloads Sub PopulateForm(Agenda As DBASE.Models.Agenda.Agenda, LinhaAgenda As LinhaAgenda)
        Me.dirtyWarning.SetOriginalWarningControlTemplate()
        Me.dirtyWarning.SetWarningsToEnableTo(False)

        CnnIdent = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        ApiAgenda = New DBASE.Services.Agendas.AgendaService

        Me.TxtValor.Validator = Utils.PositiveDecimal
        Me.TxtDesconto.Validator = Utils.PositiveDecimal


        Me.Agenda = Agenda
        Me.LinhaAgenda = LinhaAgenda
        Me.TxtDescricao.Text = LinhaAgenda.Descricao
        Me.TxtValor.Text = LinhaAgenda.Valor.ToString
        Me.TxtDesconto.Text = LinhaAgenda.Desconto.ToString

        Me.dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private Sub BtGravar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtGravar.Click
        Dim _valor As Double
        Dim _desconto As Double

        If String.IsNullOrWhiteSpace(Me.TxtDescricao.Text) Then
            MyMsg.W("Indique a descrição do produto")
            Exit Sub
        End If

        _valor = 0
        ' Text that is not numeric is saved as 0, and so is an empty value or discount box.
        If IsNumeric(Me.TxtValor.Text) Then
            _valor = CDbl(Me.TxtValor.Text)
        End If

        _desconto = 0
        If IsNumeric(Me.TxtDesconto.Text) Then
            _desconto = CDbl(Me.TxtDesconto.Text)
        End If

        Me.LinhaAgenda.Descricao = Me.TxtDescricao.Text
        LinhaAgenda.Valor = _valor
        LinhaAgenda.Desconto = _desconto

        ' Handlers receive the very instance passed to PopulateForm, already changed.
        RaiseEvent GravouDados(LinhaAgenda)

        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub CalculaDesconto()
        ' The base is the stored Valor, not the box, so discounts do not compound. With Valor 50,
        ' a 10 discount shows 45.00, and changing it to 20 shows 40.00.
        Dim valor As Double = LinhaAgenda.Valor
        Dim desconto As Double = 0

        If IsNumeric(Me.TxtDesconto.Text) Then
            desconto = CDbl(Me.TxtDesconto.Text)
        End If

        ' A discount above 100 is clamped, and the box is rewritten, so the result is 0.
        If desconto > 100 Then
            desconto = 100
            Me.TxtDesconto.Text = "100"
        End If

        Dim novoValor As Double
        novoValor = valor - (valor * (desconto / 100))

        Me.TxtValor.Text = novoValor.ToString("F")

    End Sub

    Private Sub TxtDesconto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDesconto.TextChanged
        ' Only user typing triggers recalculation, so PopulateForm setting the text leaves the
        ' value box as loaded.
        If Not Me.TxtDesconto.Focused Then Exit Sub
        Me.CalculaDesconto()
    End Sub

    Private Sub JEditarLinhaFaturar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.dirtyWarning.SetWarningControl(BtGravar)
        Me.dirtyWarning.SetControlsToHandlerWhenDirty(Me)
    End Sub
End Class
