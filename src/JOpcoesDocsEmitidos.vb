' Collects a date range, an optional customer and flags for cancelled documents and Excel output,
' then hands them to listeners through the Imprimir event. PopulateForm sets the defaults, the
' search button stores the customer picked in a list dialog, and the print button closes the form
' and raises the event.
Imports System.Windows.Forms
Imports MilaLia.Core
Imports Faturacao.ExternalServices.Application
Imports Faturacao.ExternalServices.Domain

Public Class JOpcoesDocsEmitidos

    Dim CnnIdent As String = ""
    Private ClienteEscolhido As DadosCliente

    Public Sub PopulateForm(mostrarOpcaoExcel As Boolean)

        CnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString

        ''legendas 
        BtImprimir.Image = MyResources.GetIcon(MyResourcesIcons.printer)
        BtImprimir.Text = ""
        DtInicio.Value = New DateTime(Date.Today.Year, 1, 1)
        DtFim.Value = Date.Today
        chkExcel.Visible = mostrarOpcaoExcel

    End Sub

    Public Event Imprimir(ByVal Ano As Integer, ByVal Nif As String, ByVal DataInicio As DateTime, ByVal DataFim As DateTime _
      , ByVal incluirAnulados As Boolean, ByVal CodEntidade As String, ByVal formatoExcel As Boolean)

    Private Sub BtImprimir_Click(sender As Object, e As EventArgs) Handles BtImprimir.Click
        Dim Ano As Integer = Date.Today.Year
        Dim Nif As String = ""
        Dim CodEntidade As String = ""
        If Not ClienteEscolhido Is Nothing Then
            Nif = ClienteEscolhido.Nif
            CodEntidade = ClienteEscolhido.CodEntidade
        End If
        ' Extends the end date to 23:59:59 so documents from the last chosen day are included,
        ' e.g. 5 March becomes 5 March 23:59:59.
        Dim DataFim As DateTime = New DateTime(DtFim.Value.Year, _
                                                 DtFim.Value.Month, DtFim.Value.Day, 23, 59, 59)

        ' Customer values are read before closing, so the event still carries them after the form
        ' is disposed.
        Me.Close() : Me.Dispose()
        RaiseEvent Imprimir(Ano, Nif, DtInicio.Value.Date, DataFim, ckbImprimir.Checked, CodEntidade, chkExcel.Checked)

    End Sub

    Private Sub btProcurar_Click(sender As Object, e As EventArgs) Handles btProcurar.Click

        Dim _forms As New JListaClientes
        _forms.PopulateForm(True)
        AddHandler _forms.Seleccionou, AddressOf EscolheuCliente
        _forms.ShowDialog()

    End Sub

    ''' <summary>
    ''' A Nothing selection still overwrites the stored customer but leaves the text box showing the
    ''' previous name.
    ''' </summary>
    Private Sub EscolheuCliente(ByVal Cliente As DadosCliente)
        ClienteEscolhido = Cliente
        If Not ClienteEscolhido Is Nothing Then
            txtCliente.Text = ClienteEscolhido.Nome
        End If
    End Sub
End Class
