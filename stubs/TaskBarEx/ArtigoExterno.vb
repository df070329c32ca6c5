' Substitui TaskBarEx.ArtigoExterno: um artigo tal como existe no programa de faturação externo.
Namespace TaskBarEx

    ''' <summary>Artigo do programa de faturação externo (para sincronizar com os produtos da faturação).</summary>
    Public Class ArtigoExterno
        Public Property Referencia As String = ""
        Public Property Descricao As String = ""
        Public Property Familia As String = ""
        Public Property CodIva As String = ""
        Public Property TaxaIva As Integer
        Public Property IvaTexto As Integer
        Public Property Preco As Double
        Public Property IdPerfilFinanc As String = ""
        Public Property Anulado As Boolean
        Public Property EmUso As Boolean
    End Class

End Namespace
