' Lets the user pick a year and optionally a client, then raises Imprimir with that year and the
' client's NIF. The client is either preset by the first PopulateForm, which also locks the client
' controls, or chosen in a JListaClientes dialog whose Seleccionou event calls EscolheuCliente.
' The list overload of PopulateForm stores NIFs that narrow that dialog.
Imports Faturacao.ExternalServices

Public Class JOpcoesClienteAno
    Private CnnIdent As String = ""
    Private ClienteEscolhido As Domain.DadosCliente
    ''' <summary>
    ''' Stays empty unless the list overload of PopulateForm fills it, and only a non-empty list is
    ''' passed to the search dialog.
    ''' </summary>
    Private LstNifs As New List(Of String)

    Public Sub PopulateForm(Optional ByVal _nomeAluno As String = "", Optional ByVal _nifAluno As String = "")
        CnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString

        txtAno.Validator = Utils.PositiveIntegerComVazios

        BtImprimir.Image = MyResources.GetIcon(MyResourcesIcons.printer)
        BtImprimir.Text = ""

        txtAno.Text = Date.Today.Year.ToString

        ' A given name builds a student client directly, and disabling search keeps that preset
        ' client from being replaced.
        If Not String.IsNullOrWhiteSpace(_nomeAluno) Then
            Dim AuxCliente As New Domain.DadosCliente
            AuxCliente.Aluno = True
            AuxCliente.Nome = _nomeAluno
            AuxCliente.Nif = _nifAluno

            txtCliente.Enabled = False
            btProcurar.Enabled = False

            EscolheuCliente(AuxCliente)
        End If
    End Sub

    Public Sub PopulateForm(ByVal LstNifs As List(Of String))
        CnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString

        txtAno.Validator = Utils.PositiveIntegerComVazios

        BtImprimir.Image = MyResources.GetIcon(MyResourcesIcons.printer)
        BtImprimir.Text = ""

        txtAno.Text = Date.Today.Year.ToString

        Me.LstNifs = LstNifs
    End Sub


    Private Sub BtImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtImprimir.Click
        ' Falls back to the current year when the text isn't numeric, so an empty box prints
        ' today's year.
        Dim Ano As Integer = Date.Today.Year
        If IsNumeric(txtAno.Text) Then
            Ano = CInt(txtAno.Text)
        End If

        ' The form is closed and disposed before the event is raised, so handlers receive only the
        ' two values.
        Me.Close()
        Me.Dispose()

        ' With no client chosen, an empty NIF is sent.
        Dim Nif As String = ""
        If ClienteEscolhido IsNot Nothing Then
            Nif = ClienteEscolhido.Nif
        End If

        RaiseEvent Imprimir(Ano, Nif)
    End Sub

    Private Sub btProcurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btProcurar.Click

        Dim ProcurarForm As New JListaClientes
        If LstNifs.Count > 0 Then
            ProcurarForm.PopulateForm(False, LstNifs)
        Else
            ProcurarForm.PopulateForm(False)
        End If

        AddHandler ProcurarForm.Seleccionou, AddressOf EscolheuCliente

        ProcurarForm.ShowDialog()
    End Sub

    Private Sub EscolheuCliente(ByVal Cliente As Domain.DadosCliente)
        ClienteEscolhido = Cliente

        ' Nothing still replaces the selection, while txtCliente keeps its previous text.
        If ClienteEscolhido IsNot Nothing Then
            Me.txtCliente.Text = ClienteEscolhido.Nome
        End If
    End Sub

    Event Imprimir(ByVal Ano As Integer,
                   ByVal Nif As String)


End Class
