' Replaces MilaLia.Reporting.ContaCorrenteEstruturada of the MilaLia framework: a client's current account (header and lines).
Namespace MilaLia.Reporting

    ''' <summary>A client's current account: totals in the header and one document per detail line.</summary>
    Public Class ContaCorrenteEstruturada

        Public Property DataDoc As Date
        Public Property Serie As String = ""
        Public Property TipoDocumento As String = ""
        Public Property LinhaCabecalho As New Cabecalho()
        Public Property LinhasDetalhe As New List(Of Detalhe)

        ''' <summary>Client data and totals.</summary>
        Public Class Cabecalho
            Public Property CodEntidade As String = ""
            Public Property NifCliente As String = ""
            Public Property NomeCliente As String = ""
            Public Property Debito As Decimal
            Public Property Credito As Decimal
            Public Property Saldo As Decimal
        End Class

        ''' <summary>A current account document.</summary>
        Public Class Detalhe
            Public Property IdDoc As String = ""
            Public Property TipoDoc As String = ""
            Public Property Serie As String = ""
            Public Property Numero As String = ""
            Public Property Documento As String = ""
            Public Property DataDoc As Date?
            Public Property Debito As Decimal
            Public Property Credito As Decimal
            Public Property Saldo As Decimal
            Public Property Pendente As Decimal
            Public Property Obs As String = ""
            Public Property Incobravel As Boolean
            ''' <summary>Lines (products and guardians) of the pending document.</summary>
            Public Property ListaPen As New List(Of LinhaPendente)
        End Class

        ''' <summary>A line of a pending document.</summary>
        Public Class LinhaPendente
            Public Property Referencia As String = ""
            Public Property Descricao As String = ""
        End Class

    End Class

End Namespace
