' Tipos de dados do programa: Faturacao.DBASE.Models.Produto (lançamentos tipo de vários produtos de uma vez).
' Só os membros que os ecrãs (src/) usam.

Namespace DBASE.Models.Produto

    ''' <summary>Lançamento tipo (conjunto de produtos e quantidades lançados de uma vez na agenda).</summary>
    Public Class LancTipoMultiProduto
        Public Property ID As Integer
        Public Property Descricao As String = ""
        Public Property AnoLetivo As Integer
    End Class

    ''' <summary>Linha (produto e quantidade) de um lançamento tipo.</summary>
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
