' Form for editing one document line's description, value and VAT code. PopulateForm must run
' first: it loads the VAT codes into ListaCodigos, binds them to the combo and copies the line's
' fields into the text boxes. Saving validates the input, writes it back into the same
' LinhasDocumento instance, raises GravouDados with it and then closes the form. Load attaches
' dirty tracking to the save button.
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Services
Imports MilaLia.Reporting
Public Class JEditarLinhaDocumentoPen
    Inherits MilaLia.Core.Web.FormBase
    Private CnnIdent As String = ""
    ''' <summary>
    ''' Replaced by the caller's instance in PopulateForm, so edits reach the caller's object.
    ''' </summary>
    Private LinhaDoc As New LinhasDocumento
    Public Novo As Boolean = False
    Private ApiPlanos As API.V1.PlanosDePagamento
    Private ApiAgenda As DBASE.Services.Agendas.AgendaService
    Private dirtyWarning As New WarningOnDirty
    Public Event GravouDados(Linha As LinhasDocumento)
    Private IvaService As New IvaService
    Private ListaCodigos As New List(Of CodigosIVA)
    Public Sub PopulateForm(LinhaDoc As LinhasDocumento)
        ' Warnings stay off while the fields are filled so the initial values don't count as user
        ' changes, and are switched on again at the end.
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)
        CnnIdent = ApplicationHelper.GetCnnStrIdent
        ApiPlanos = New API.V1.PlanosDePagamento(CnnIdent)
        ApiAgenda = New DBASE.Services.Agendas.AgendaService
        Dim API As New API.V1.ArtigosServicos(CnnIdent)
        TxtValor.Validator = Utils.PositiveDecimal

        Me.LinhaDoc = LinhaDoc
        ' Kept so that saving can look up the rate of the selected code without another query.
        Me.ListaCodigos = IvaService.GetListaTaxaIva(ApplicationHelper.GetCnnStrIdent)
        PreencheTaxasIVA()
        TxtDescricao.Text = LinhaDoc.Descricao
        TxtValor.Text = LinhaDoc.Valor.ToString("0.00")
        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub
    Private Sub PreencheTaxasIVA()
        Dim dt As DataTable = IvaService.GetDTCodigoTaxasIva(ListaCodigos)
        CmbIVA.DataSource = dt
        CmbIVA.DisplayMember = "Descricao"
        CmbIVA.ValueMember = "ID"
    End Sub

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click

        If CmbIVA.SelectedItem Is Nothing Then
            MyMsg.W("Indique a Taxa de IVA")
        Else
            Dim codIva As String = CmbIVA.SelectedValue
            ' No match means the selected code has no rate, so saving stops.
            Dim objCod As CodigosIVA = ListaCodigos.Find(Function(x) x.CodIva = codIva)
            If objCod Is Nothing Then
                MyMsg.W("O Iva selecionado não é válido")
                Exit Sub
            End If

            If String.IsNullOrWhiteSpace(TxtDescricao.Text) Then
                MyMsg.W("Indique a Descrição")
                Exit Sub
            End If

            ' Text that isn't numeric leaves valor at 0, e.g. "abc" gives 0, so the zero check
            ' below rejects it too.
            Dim valor As Double = 0
            If IsNumeric(TxtValor.Text) Then
                valor = CDbl(TxtValor.Text)
            End If

            If valor = 0 Then
                MyMsg.W("Indique um valor superior a 0 para o preço")
                Exit Sub
            End If

            LinhaDoc.Descricao = TxtDescricao.Text
            LinhaDoc.Valor = valor
            LinhaDoc.CodigoIva = CmbIVA.SelectedValue
            ' Iva stores the rate converted to an integer, while TaxaIva keeps the rate as it is.
            LinhaDoc.Iva = Convert.ToInt32(objCod.Taxa)
            LinhaDoc.TaxaIva = objCod.Taxa
            RaiseEvent GravouDados(LinhaDoc)

            MyBase.Close()
            MyBase.Dispose()
        End If


    End Sub

    Private Sub JEditarLinhaDocumentoPen_Load(sender As Object, e As EventArgs) Handles Me.Load
        dirtyWarning.SetWarningControl(BtGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty(Me)
    End Sub


End Class
