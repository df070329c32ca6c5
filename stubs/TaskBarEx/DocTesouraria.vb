' Replaces TaskBarEx.DocTesouraria: a treasury entry and the document it came from.
Namespace TaskBarEx

    ''' <summary>Treasury entry (the document created) and the data of the source document.</summary>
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
