' Substitui MilaLia.Reporting.ContaCorrenteEstruturada da framework MilaLia: a conta corrente de um cliente (cabeçalho e linhas).
Namespace MilaLia.Reporting

    ''' <summary>Conta corrente de um cliente: totais no cabeçalho e um documento por linha de detalhe.</summary>
    Public Class ContaCorrenteEstruturada

        Public Property DataDoc As Date
        Public Property Serie As String = ""
        Public Property TipoDocumento As String = ""
        Public Property LinhaCabecalho As New Cabecalho()
        Public Property LinhasDetalhe As New List(Of Detalhe)

        ''' <summary>Dados do cliente e totais.</summary>
        Public Class Cabecalho
            Public Property CodEntidade As String = ""
            Public Property NifCliente As String = ""
            Public Property NomeCliente As String = ""
            Public Property Debito As Decimal
            Public Property Credito As Decimal
            Public Property Saldo As Decimal
        End Class

        ''' <summary>Um documento da conta corrente.</summary>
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
            ''' <summary>Linhas (produtos e responsáveis) do documento pendente.</summary>
            Public Property ListaPen As New List(Of LinhaPendente)
        End Class

        ''' <summary>Uma linha de um documento pendente.</summary>
        Public Class LinhaPendente
            Public Property Referencia As String = ""
            Public Property Descricao As String = ""
        End Class

    End Class

End Namespace
