' Substitui peças de MilaLia.Core.Web da framework MilaLia: ligação da escola, tipos das emissões registadas e a conta corrente em linhas.
Imports System.Configuration

Namespace MilaLia.Core.Web

    ''' <summary>Ligações da framework.</summary>
    Public NotInheritable Class ApplicationHelper

        Private Sub New()
        End Sub

        ''' <summary>Ligação à base de dados da escola (IdentificacaoCnnStr).</summary>
        Public Shared Function GetCnnStrIdent() As String
            Dim cs = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr")
            If cs Is Nothing Then Return ""
            Return cs.ConnectionString
        End Function

    End Class

    ''' <summary>Tipo de registo da emissão de uma fatura-recibo (o nome do tipo identifica os registos).</summary>
    Public Class EmissaoFaturaRecibo
    End Class

    ''' <summary>Tipo de registo da emissão de um recibo.</summary>
    Public Class EmissaoRecibo
    End Class

    ''' <summary>Tipo de registo da emissão de um pendente.</summary>
    Public Class EmissaoPendente
    End Class

    ''' <summary>Uma linha da conta corrente de um cliente (documento com os dados do cliente).</summary>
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

    ''' <summary>Conversões da conta corrente estruturada.</summary>
    Public NotInheritable Class ContaCorrenteEstruturadaV2

        Private Sub New()
        End Sub

        ''' <summary>Uma linha por documento de cada cliente, com o NIF e o nome do cliente.</summary>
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
