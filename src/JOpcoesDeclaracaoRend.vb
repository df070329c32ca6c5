' A client picker for a yearly income declaration. PopulateForm fills the year combo and sets the
' date range to that whole year. It then loads clients from the external web service or the
' billing database and lists them by name. The full set stays in DcClientes, so the Enter-key
' search redraws the grid from a filtered copy without reloading. On Apply the ticked rows'
' clients are collected, the form closes, and Seleccionou hands the range and clients to the
' caller. PreencheComboAno must run before MudaDatas, which reads the combo's selected year.
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Clientes
Imports Faturacao.Web.Services

Imports MilaLia


Public Class JOpcoesDeclaracaoRend

#Region "Variáveis"

    ''' <summary>
    ''' Every client loaded by the last PopulateForm call, keyed by NIF or entity code; the search
    ''' filter always starts from this full set, not from what the grid shows.
    ''' </summary>
    Private DcClientes As Dictionary(Of String, DadosCliente)
    Private CarregarNoProgramaExterno As Boolean = False
    Private DadosAcesso As AcessoServico
    Private ApiAcesso As API.V1.AcessoAoServico

#End Region

#Region "Eventos do Objecto"

    ''' <summary>
    ''' The end date arrives as the last second of the chosen day, and the list holds only ticked
    ''' rows, never an empty list.
    ''' </summary>
    Public Event Seleccionou(ByVal dataInicio As Date, ByVal dataFim As Date, ByVal lstClientes As List(Of DadosCliente))

#End Region

#Region "Métodos Públicos"

    Public Sub PopulateForm(ByVal CarregarNoProgramaExterno As Boolean)

        Dim cnnStrIdent As String = ApplicationHelper.GetCnnStrIdent()
        Me.ApiAcesso = New API.V1.AcessoAoServico(cnnStrIdent)

        PreencheComboAno()
        MudaDatas()

        ' Access settings come from record 1; when none exists an empty AcessoServico is used so
        ' the web-service client can still be built.
        Me.DadosAcesso = ApiAcesso.Get(1)
        If Me.DadosAcesso Is Nothing Then Me.DadosAcesso = New AcessoServico

        Me.CarregarNoProgramaExterno = CarregarNoProgramaExterno

        If CarregarNoProgramaExterno Then

            'SE CARREGAR NO PROGRAMA EXTERNO
            Dim Ws As New WsFaturacaoClientes(Me.DadosAcesso)
            Dim msgerro As String = ""

            'Vai buscar a Lista de Clientes ao Web Service
            Dim Lista As List(Of DadosCliente) = Ws.GetListaClientes(msgerro)
            ' A service error is shown as a warning but loading goes on; a null list becomes
            ' empty, giving an empty grid.
            If Not String.IsNullOrEmpty(msgerro) Then MyMsg.W(msgerro)
            If Lista Is Nothing Then Lista = New List(Of DadosCliente)

            ' For these schools clients are keyed by entity code and those without one are
            ' dropped; otherwise they are keyed by NIF. Keys compare ignoring case, and
            ' ToDictionary throws if two clients share a key.
            If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then
                'Se for Propinas tem que mostrar só os clientes que têm o Número de Processo 
                Lista.RemoveAll(Function(x) String.IsNullOrEmpty(x.CodEntidade))

                Me.DcClientes = Lista.ToDictionary(Of String, DadosCliente)(Function(x) x.CodEntidade, _
                                                                            Function(y) y, _
                                                                            StringComparer.OrdinalIgnoreCase)
            Else
                Me.DcClientes = Lista.ToDictionary(Of String, DadosCliente)(Function(x) x.Nif, _
                                                                            Function(y) y, _
                                                                            StringComparer.OrdinalIgnoreCase)
            End If

        Else

            'CARREGA OS CLIENTES NO PRÓGRAMA DE FACTURAÇÃO
            'Vai buscar a Lista de Clientes à Base de Dados
            Dim WsClientes As New ClientesService
            Me.DcClientes = WsClientes.GetDcNIFSClientes(ApplicationHelper.GetCnnStrIdent(), SessionHelper.NIFEscola)

        End If

        AlteraNomesControlos()
        'Preenche o datagrid com a Lista
        Preenche(Me.DcClientes)

    End Sub

    Private Sub AlteraNomesControlos()
        Dim txtEntidade As String = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)

        ' The first column's header takes the school-specific entity label.
        dgTNif.HeaderText = txtEntidade

    End Sub
#End Region

    ''' <summary>
    ''' Loads clients as the other overload does but always keys them by NIF, keeps only the given
    ''' NIFs, and leaves the column header unchanged.
    ''' </summary>
    Public Sub PopulateForm(ByVal CarregarNoProgramaExterno As Boolean, ByVal ListaNifs As List(Of String))

        Dim cnnStrIdent As String = ApplicationHelper.GetCnnStrIdent()
        Me.ApiAcesso = New API.V1.AcessoAoServico(cnnStrIdent)

        PreencheComboAno()
        MudaDatas()
        Me.DadosAcesso = ApiAcesso.Get(1)
        If Me.DadosAcesso Is Nothing Then Me.DadosAcesso = New AcessoServico

        Me.CarregarNoProgramaExterno = CarregarNoProgramaExterno

        If CarregarNoProgramaExterno Then

            'SE CARREGAR NO PROGRAMA EXTERNO
            Dim Ws As New WsFaturacaoClientes(Me.DadosAcesso)
            Dim msgerro As String = ""

            'Vai buscar a Lista de Clientes ao Web Service
            Dim Lista As List(Of DadosCliente) = Ws.GetListaClientes(msgerro)
            If Not String.IsNullOrEmpty(msgerro) Then MyMsg.W(msgerro)
            If Lista Is Nothing Then Lista = New List(Of DadosCliente)
            Me.DcClientes = Lista.ToDictionary(Of String, DadosCliente)(Function(x) x.Nif, _
                                                                        Function(y) y, _
                                                                        StringComparer.OrdinalIgnoreCase)
        Else

            'CARREGA OS CLIENTES NO PRÓGRAMA DE FACTURAÇÃO
            'Vai buscar a Lista de Clientes à Base de Dados
            Dim WsClientes As New ClientesService
            Me.DcClientes = WsClientes.GetDcNIFSClientes(ApplicationHelper.GetCnnStrIdent(), SessionHelper.NIFEscola)

        End If

        ' Only entries whose key is exactly in ListaNifs survive; the rebuilt dictionary uses the
        ' default, case-sensitive comparer.
        Me.DcClientes = DcClientes.Where(Function(x) ListaNifs.Contains(x.Key)) _
                        .ToDictionary(Function(x) x.Key, _
                                      Function(y) y.Value)

        'Preenche o datagrid com a Lista
        Preenche(Me.DcClientes)

    End Sub

    Private Sub Preenche(ByVal Dc As Dictionary(Of String, DadosCliente))

        DGClientes.Rows.Clear()

        ' Rows are sorted by name whatever the dictionary order.
        Dim Lst As List(Of DadosCliente) = Dc.Values.OrderBy(Function(x) x.Nome).ToList

        For Each c As DadosCliente In Lst
            ' New rows start ticked or not according to the select-all checkbox; Tag keeps the
            ' client object that GetSelecionados reads back.
            Dim Idx As Integer = Me.DGClientes.Rows.Add(c.Nif, c.Nome, chkSelecionar.Checked)
            Me.DGClientes.Rows(Idx).Tag = c
        Next

        ' Keeps the select-all checkbox aligned over the selection column.
        PosicionaCtrl(DGClientes, dgChkSel.Index, chkSelecionar, 15)
    End Sub

    Private Sub BtAplicar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtAplicar.Click

        Dim SelDados As List(Of DadosCliente)
        SelDados = GetSelecionados()

        If SelDados.Count = 0 Then
            MyMsg.W("Não indicou o(s) Cliente(s)")
        Else
            ' The end date is stretched to the day's last second, e.g. 31 December becomes 31
            ' December 23:59:59, so the whole final day falls in the range.
            Dim D2 As New Date(DtFim.Value.Year, DtFim.Value.Month, DtFim.Value.Day, 23, 59, 59)
            Me.Close()
            Me.Dispose()

            RaiseEvent Seleccionou(DtInicio.Value.Date, D2, SelDados)
        End If
    End Sub

    Private Sub txtCliente_EnterKeyDown(ByVal objSender As Object, ByVal objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtCliente.EnterKeyDown
        Dim Texto As String = txtCliente.Text.ToUpper
        ' Both sides are uppercased, so "ana" finds "Joana"; the NIF match is a prefix test on the
        ' uppercased text. An empty box matches every name.
        Dim CliFiltrados = From w In DcClientes Where w.Value.Nome.ToUpper.Contains(Texto) Or w.Value.Nif.StartsWith(Texto)
        Dim Dic As Dictionary(Of String, DadosCliente) = CliFiltrados.ToDictionary(Function(x) x.Key, Function(y) y.Value)
        Preenche(Dic)
    End Sub

    'Devolve apenas os clientes que foram seleccionados
    Private Function GetSelecionados() As List(Of DadosCliente)
        Dim Dict As New List(Of DadosCliente)

        For Each Row As Gizmox.WebGUI.Forms.DataGridViewRow In DGClientes.Rows
            If CBool(Row.Cells(dgChkSel.Index).Value) Then
                Dim DCliente As DadosCliente = TryCast(Row.Tag, DadosCliente)
                Dict.Add(DCliente)
            End If
        Next

        Return Dict
    End Function

    Private Sub SelecionarTodos()
        Me.DGClientes.Visible = False
        For Each Row As Gizmox.WebGUI.Forms.DataGridViewRow In DGClientes.Rows
            Row.Cells(dgChkSel.Index).Value = chkSelecionar.Checked
        Next
        Me.DGClientes.Visible = True
    End Sub

    Private Sub MudaDatas()
        Dim Ano As Integer = CInt(Me.cmbAno.SelectedValue)
        DtInicio.Value = New Date(Ano, 1, 1)
        DtFim.Value = New Date(Ano, 12, 31)
    End Sub

    Private Sub chkSelecionar_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSelecionar.CheckedChanged
        ' Acts only while the checkbox has focus, so a change made from code does not re-tick
        ' every row.
        If Me.chkSelecionar.Focused Then
            SelecionarTodos()
        End If

    End Sub

    'Define a posição do checkBox no Datagrid
    Private Sub PosicionaCtrl(ByVal DgView As Gizmox.WebGUI.Forms.DataGridView, ByVal NumColuna As Integer, ByVal Ctrl As Gizmox.WebGUI.Forms.Control, ByVal offsetX As Integer)
        Dim X As Integer = 0
        ' Sums the widths of visible columns before NumColuna; widths 40 and 120 with offset 15
        ' put the control at 175.
        For i As Integer = 0 To NumColuna - 1
            With DgView.Columns(i)
                If .Visible Then
                    X += .Width
                End If
            End With
        Next
        Ctrl.Left = X + offsetX
    End Sub

    Private Sub cmbAno_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAno.SelectedValueChanged
        ' As with the checkbox, only user changes reset the date range.
        If Me.cmbAno.Focused Then
            MudaDatas()
        End If

    End Sub
    Private Sub PreencheComboAno()

        Dim tbl As New DataTable
        tbl.Columns.Add("ID", GetType(Integer))
        tbl.Columns.Add("Valor", GetType(Integer))
        tbl.AcceptChanges()

        ' One row per year from the current year down to 2020, newest first; ID and shown value
        ' are the same number.
        For i As Integer = DateTime.Today.Year To 2020 Step -1
            tbl.Rows.Add(i, i)
        Next

        tbl.AcceptChanges()

        cmbAno.DataSource = tbl
        cmbAno.DisplayMember = "Valor"
        cmbAno.ValueMember = "ID"
        ' Selecting the current year makes the following MudaDatas call set 1 January to 31
        ' December of this year.
        cmbAno.SelectedValue = DateTime.Today.Year

    End Sub

End Class
