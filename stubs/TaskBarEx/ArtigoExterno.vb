' Replaces TaskBarEx.ArtigoExterno: an item as it exists in the external invoicing program.
Namespace TaskBarEx

    ''' <summary>Item of the external invoicing program (to sync with the invoicing products).</summary>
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
