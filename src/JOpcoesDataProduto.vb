' Lets the user pick a date range and a set of products, then passes them to a subscriber through
' the Imprimir event. PopulateForm must be called first: it reads the connection string, sets the
' start date to January 1 of this year and fills the grid, tagging each row with its product. On
' the print click the ticked rows' ids are collected, the form is closed and disposed, and the
' event is raised.
Imports MilaLia.Core
Imports Gizmox.WebGUI.Forms
Imports System.Configuration
Imports MilaLia.Core.Web

Public Class JOpcoesDataProduto
    Inherits FormBase
    Private _cnnIdent As String = ""
    ''' <summary>
    ''' Replaced wholesale by PreencheProdutos; later code reads products from row tags, not from
    ''' this dictionary.
    ''' </summary>
    Dim _dcProdutos As New Dictionary(Of Integer, Artigos)

    Public Event Imprimir(ByVal DataInicial As Date, ByVal DataFinal As Date, idsProdutos As HashSet(Of Integer))

    Public Sub PopulateForm()
        Me._cnnIdent = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        Me.btImprimir.Image = MyResources.GetIcon(MyResourcesIcons.printer)
        Me.btImprimir.Text = ""
        Me.dpInicial.Value = New Date(Date.Today.Year, 1, 1)
        PreencheProdutos()
    End Sub

    Private Sub PreencheProdutos()
        Dim servicosProdutos As New API.V1.ArtigosServicos(Me._cnnIdent)
        Me._dcProdutos = servicosProdutos.GetDcArtigos(False)

        DGProdutos.Rows.Clear()
        For Each produto In Me._dcProdutos
            Dim row As Integer = Me.DGProdutos.Rows.Add(produto.Value.Descricao)

            Me.DGProdutos.Rows(row).Tag = produto.Value
        Next
    End Sub

    Private Sub BtImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btImprimir.Click
        Dim idsProdutos As New HashSet(Of Integer)

        For Each row As DataGridViewRow In DGProdutos.Rows
            ' An untouched tick cell converts to False, so its row is skipped.
            If Not CType(row.Cells(dgChk.Index).Value, Boolean) Then
                Continue For
            End If

            Dim produto As Artigos = row.Tag
            idsProdutos.Add(produto.Id)
        Next
        Me.Close()
        Me.Dispose()

        RaiseEvent Imprimir(Me.dpInicial.Value.Date, Me.dpFinal.Value.Date, idsProdutos)
    End Sub

    Private Sub chkMarcar_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkMarcar.CheckedChanged
        ' Only user clicks on the box act; setting Checked from code leaves the rows unchanged.
        If Not Me.chkMarcar.Focused Then
            Exit Sub
        End If

        DGProdutos.Visible = False

        For Each row As DataGridViewRow In DGProdutos.Rows
            row.Cells(dgChk.Index).Value = Me.chkMarcar.Checked
        Next

        DGProdutos.Visible = True
    End Sub
End Class
