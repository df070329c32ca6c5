' Replaces parts of MilaLia.Core.Web of the MilaLia framework: the school connection, the types of logged issues and the current account as lines.
Imports System.Configuration

Namespace MilaLia.Core.Web

    ''' <summary>Framework connections.</summary>
    Public NotInheritable Class ApplicationHelper

        Private Sub New()
        End Sub

        ''' <summary>Connection to the school database (IdentificacaoCnnStr).</summary>
        Public Shared Function GetCnnStrIdent() As String
            Dim cs = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr")
            If cs Is Nothing Then Return ""
            Return cs.ConnectionString
        End Function

    End Class

    ''' <summary>Log type for issuing an invoice-receipt (the type name identifies the log entries).</summary>
    Public Class EmissaoFaturaRecibo
    End Class

    ''' <summary>Log type for issuing a receipt.</summary>
    Public Class EmissaoRecibo
    End Class

    ''' <summary>Log type for issuing a pending document.</summary>
    Public Class EmissaoPendente
    End Class

    ''' <summary>A line of a client's current account (a document with the client's data).</summary>
    Public Class LinhaContaCorrenteV2
        Public Property NifCliente As String = ""
        Public Property NomeCliente As String = ""
        Public Property IdDoc As String = ""
        Public Property TipoDoc As String = ""
        Public Property Serie As String = ""
        Public Property Numero As String = ""
        Public Property Documento As String = ""
        Public Property DataDoc As Date?
        Public Property Debito As Decimal
        Public Property Credito As Decimal
        Public Property Pendente As Decimal
    End Class

    ''' <summary>Conversions of the structured current account.</summary>
    Public NotInheritable Class ContaCorrenteEstruturadaV2

        Private Sub New()
        End Sub

        ''' <summary>One line per document of each client, with the client's NIF and name.</summary>
        Public Shared Function ToListaContaCorrente(lista As IEnumerable(Of Global.MilaLia.Reporting.ContaCorrenteEstruturada)) As List(Of LinhaContaCorrenteV2)
            Dim res As New List(Of LinhaContaCorrenteV2)
            If lista Is Nothing Then Return res
            For Each cc In lista
                If cc Is Nothing OrElse cc.LinhasDetalhe Is Nothing Then Continue For
                Dim cab = If(cc.LinhaCabecalho, New Global.MilaLia.Reporting.ContaCorrenteEstruturada.Cabecalho())
                For Each l In cc.LinhasDetalhe
                    res.Add(New LinhaContaCorrenteV2 With {
                        .NifCliente = cab.NifCliente, .NomeCliente = cab.NomeCliente,
                        .IdDoc = l.IdDoc, .TipoDoc = l.TipoDoc, .Serie = l.Serie, .Numero = l.Numero,
                        .Documento = l.Documento, .DataDoc = l.DataDoc, .Debito = l.Debito, .Credito = l.Credito,
                        .Pendente = l.Pendente})
                Next
            Next
            Return res
        End Function

    End Class

End Namespace
