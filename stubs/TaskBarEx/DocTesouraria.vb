' Substitui TaskBarEx.DocTesouraria: um movimento de tesouraria e o documento que o originou.
Namespace TaskBarEx

    ''' <summary>Movimento de tesouraria (documento criado) e os dados do documento de origem.</summary>
    Public Class DocTesouraria
        Public Property IdDoc As String = ""
        Public Property TipoDoc As String = ""
        Public Property Serie As String = ""
        Public Property NumDoc As Integer
        Public Property DataDoc As Date
        Public Property Entidade As String = ""
        Public Property Valor As Decimal
        Public Property ModoPag As String = ""
        Public Property ContaBancaria As String = ""
        Public Property IdDocOrig As String = ""
        Public Property TipoDocOrig As String = ""
        Public Property SerieOrig As String = ""
        Public Property NumDocOrig As Integer
        Public Property DataDocOrig As Date
        Public Property ModuloOrig As String = ""
    End Class

End Namespace
