' Shows caller-supplied tabular data in the grid DGLista. PopulateForm stores a DadosColuna, sets
' the title, builds the grid columns from its Coluna list, then adds one grid row per Linha. The
' columns must exist before rows are added, so that order is fixed. The OK button closes and
' disposes the form, then raises Gravou.
Partial Public Class JListarGenerico
    Inherits MilaLia.Core.Web.FormBase

    Public Class Coluna
        Public NomeColuna As String
        Public Largura As Integer
        Public RdOnly As Boolean
        Public Alignment As Gizmox.WebGUI.Forms.DataGridViewContentAlignment
        Public Sub New(ByVal nomeColuna As String, ByVal largura As Integer, ByVal rdOnly As Boolean, ByVal alignment As Gizmox.WebGUI.Forms.DataGridViewContentAlignment)
            Me.NomeColuna = nomeColuna
            Me.Largura = largura
            Me.RdOnly = rdOnly
            Me.Alignment = alignment
        End Sub
    End Class

    Public Class Linha
        Public Valores() As Object
        Public Sub New(ByVal ParamArray valores() As Object)
            Me.Valores = valores
        End Sub
    End Class

    Public Class DadosColuna
        Public LstColunas As List(Of Coluna)
        Public LstValores As List(Of Linha)

        Public Sub New(ByVal colunas As List(Of Coluna), ByVal lstLinha As List(Of Linha))
            Me.LstColunas = colunas
            Me.LstValores = lstLinha
        End Sub
    End Class


    ''' <summary>
    ''' Set only by PopulateForm. CriarColunasGrid and Preenche read it without a null check, so
    ''' PopulateForm must run before either of them.
    ''' </summary>
    Private _dados As DadosColuna

    Public Sub PopulateForm(ByVal dados As DadosColuna, Optional ByVal titulo As String = "")
        _dados = dados
        Me.Text = titulo
        CriarColunasGrid()
        Preenche()
    End Sub

    Private Sub Preenche()
        Dim row As Linha
        DGLista.Rows.Clear()
        For Each row In Me._dados.LstValores
            ' Values past the defined column count are dropped. For example, with 3 columns a
            ' 5-value row keeps its first 3 values, so the trailing blank column never gets a
            ' value.
            If row.Valores.Count > _dados.LstColunas.Count Then
                Dim dados = row.Valores.Take(_dados.LstColunas.Count)
                DGLista.Rows.Add(dados.ToArray)
            Else
                DGLista.Rows.Add(row.Valores)
            End If
        Next
    End Sub

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        Me.Close()
        Me.Dispose()
        RaiseEvent Gravou()
    End Sub

    Private Sub CriarColunasGrid()
        Dim colIndex = 0
        DGLista.Rows.Clear()
        DGLista.Columns.Clear()

        ' With no rows, the grid is left with no columns at all, not even the headers.
        If _dados.LstValores.Count = 0 Then Exit Sub
        Dim col As Coluna
        Dim colgrid As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn


        For Each col In _dados.LstColunas
            ' Column names are positional: three Coluna entries give dgt0, dgt1 and dgt2.
            Dim colgrd = CriaColuna(col, "dgt" & colIndex, Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None)
            DGLista.Columns.Add(colgrd)
            colIndex += 1
        Next

        ' The extra blank column uses Fill, so it takes up the width left over after the
        ' fixed-width columns. With three data columns it is named dgt3.
        Dim ColBranco = New Coluna(" ", 80, True, Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft)
        colgrid = CriaColuna(ColBranco, "dgt" & colIndex, Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill)
        DGLista.Columns.Add(colgrid)
    End Sub

    Private Function CriaColuna(ByVal dados As Coluna, ByVal colname As String, ByVal autosizeMode As Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode) As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Dim coluna As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Dim ColStyle As Gizmox.WebGUI.Forms.DataGridViewCellStyle

        coluna = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        ColStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle

        coluna.AutoSizeMode = autosizeMode
        ColStyle.Alignment = dados.Alignment
        ' Cell values are formatted with Portuguese (Portugal) culture rules.
        ColStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT", True)

        coluna.DefaultCellStyle = ColStyle
        coluna.HeaderText = dados.NomeColuna
        ' Setting MinimumWidth to the same value as Width stops the user from shrinking the column
        ' below its defined size.
        coluna.MinimumWidth = dados.Largura
        coluna.Name = colname
        coluna.ReadOnly = dados.RdOnly
        coluna.Width = dados.Largura

        Return coluna
    End Function


    Public Event Gravou()

End Class
