' A user control that lets the user pick a product from a combo box and passes the chosen product
' to a callback. PopulateForm must run first: it stores the callback, loads the product dictionary
' and fills the combo from the filtered set. Pressing Enter in the search box filters again,
' refills the combo and reports the current selection. Lookups by Id always use the full
' dictionary, while the combo only shows the filtered subset. The OnFill flag stops the change
' handler from firing while the combo is rebound.
Imports MilaLia.Core.Web
Public Class SelecaoProduto
    Inherits MilaLia.Core.Web.UserControlBase

#Region " Class Filtros "

    Class Filtros

        Public Property TextoPesquisar As String

    End Class

#End Region

#Region "Propriedades"
    Private ApiProdutos As API.V1.ArtigosServicos
    Private DcProdutos As New Dictionary(Of Integer, Artigos)
    Private lProdutosFiltrada As Dictionary(Of Integer, Artigos)
    Private ClickAction As Action(Of Artigos)
    Private FiltrarSoAtivos As Boolean = True
    ''' <summary>
    ''' This is True only while PreencheComboProdutos rebinds the combo, so SelectedValueChanged
    ''' raised by that rebinding is ignored.
    ''' </summary>
    Private OnFill As Boolean
#End Region


    Sub PopulateForm(onSelectChangeAction As Action(Of Artigos), soAtivos As Boolean)
        Me.FiltrarSoAtivos = soAtivos
        ClickAction = onSelectChangeAction
        ApiProdutos = New API.V1.ArtigosServicos(ApplicationHelper.CnnIdent)
        DcProdutos = ApiProdutos.GetDcArtigos(soAtivos)
        Filtra()
        PreencheComboProdutos()
    End Sub

    Private Sub Filtra()
        Dim ens = txtTextPesquisa.Text.Trim
        Dim lArtigo As New List(Of Artigos)
        lProdutosFiltrada = New Dictionary(Of Integer, Artigos)
        If String.IsNullOrEmpty(ens) Then
            ' An empty or blank search reuses the full dictionary itself rather than a copy.
            lProdutosFiltrada = DcProdutos
        Else
            ' The description and the search text both pass through the same Utils call before the
            ' substring test, so matching is applied to the normalised forms.
            For Each kpv In (From x In DcProdutos Where Utils.RemoveAccentsAndDiacriticsAndCase(x.Value.Descricao).Contains(Utils.RemoveAccentsAndDiacriticsAndCase(ens)))
                lProdutosFiltrada(kpv.Key) = kpv.Value
            Next
        End If
    End Sub

    Private Sub PreencheComboProdutos()
        OnFill = True
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Valor", GetType(String))
        dt.AcceptChanges()

        For Each kpv In lProdutosFiltrada
            dt.Rows.Add(kpv.Value.Id, kpv.Value.Descricao)
        Next
        dt.AcceptChanges()
        cmbProdutos.DataSource = dt
        cmbProdutos.DisplayMember = "Valor"
        cmbProdutos.ValueMember = "ID"
        ' The selection is cleared after binding, so nothing is preselected, and OnFill still
        ' suppresses the callback here.
        cmbProdutos.SelectedItem = Nothing
        OnFill = False
    End Sub

    Private Sub txtTextPesquisa_Enter(sender As Object, e As System.EventArgs) Handles txtTextPesquisa.EnterKeyDown
        Filtra()
        PreencheComboProdutos()
        ' The refill cleared the selection, so this reports the combo's current value to the
        ' callback, which is usually Nothing.
        ProdutoSelecionado()
    End Sub

    Public Sub SetProdutoSelecionado(a As Artigos)
        cmbProdutos.SelectedValue = a.Id
    End Sub
    Public Sub SetProdutoSelecionado(idProduto As Integer)
        cmbProdutos.SelectedValue = idProduto
    End Sub

    Public Function GetProdutoSelecionado() As Artigos
        ' CInt(Nothing) gives 0, so with no selection this returns Nothing unless a product has Id
        ' 0.
        Dim cod = CInt(cmbProdutos.SelectedValue)
        If DcProdutos.ContainsKey(cod) Then
            Return DcProdutos(cod)
        End If
        Return Nothing
    End Function

    Private Sub ProdutoSelecionado()
        Dim cod = CInt(cmbProdutos.SelectedValue)
        If DcProdutos.ContainsKey(cod) Then
            ' ClickAction is set only by PopulateForm, so that method must run before any
            ' selection change reaches this line.
            ClickAction.Invoke(DcProdutos(cod))
        Else
            ClickAction.Invoke(Nothing)
        End If
    End Sub

    Private Sub cmbProdutos_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles cmbProdutos.SelectedValueChanged
        If OnFill Then Exit Sub
        ProdutoSelecionado()
    End Sub

End Class
