' The program's data types: Faturacao.DBASE.Models.Produto (multi-product standard entries).
' Only the members the screens (src/) use.

Namespace DBASE.Models.Produto

    ''' <summary>Standard entry (a set of products and quantities put on the agenda at once).</summary>
    Public Class LancTipoMultiProduto
        Public Property ID As Integer
        Public Property Descricao As String = ""
        Public Property AnoLetivo As Integer
    End Class

    ''' <summary>Line (product and quantity) of a standard entry.</summary>
    Public Class LinhasTipoMultiProduto
        Public Property ID As Integer
        Public Property IdLancTipoMultiProduto As Integer
        Public Property IdProduto As Integer
        Public Property Quantidade As Double

        Public Sub New()
        End Sub

        Public Sub New(ID As Object, IdLancTipoMultiProduto As Integer, IdProduto As Object, Quantidade As Double)
            Me.ID = If(IsNumeric(ID), CInt(ID), 0)
            Me.IdLancTipoMultiProduto = IdLancTipoMultiProduto
            Me.IdProduto = If(IsNumeric(IdProduto), CInt(IdProduto), 0)
            Me.Quantidade = Quantidade
        End Sub
    End Class

End Namespace
