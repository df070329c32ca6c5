' Holds the outcome of invoicing one product into a document: entity, document identity, success
' flag and message, plus optional amount, VAT rate and e-mail data. Two constructors fill the same
' fields and differ only in whether the last argument sets the payment-note flag or the amount.
' Shared converters build these objects from the external-services domain results, one at a time
' or as a list. The payment-note properties are derived on read from IdDoc and Documento through
' the domain NotaPagamento helpers.
Imports Faturacao.ExternalServices.Domain

Public Class ResultadosFaturacao

    Public Property IdDoc As String
    Public Property Produto As String
    Public Property DescricaoProd As String
    Public Property Sucesso As Boolean
    Public Property Mensagem As String
    Public Property NomeEntidade As String
    Public Property Nif As String
    Public Property Documento As String
    Public Property TipoDoc As String
    Public Property Serie As String
    Public Property Numero As Integer
    Public Property Valor As Double
    Public Property NumeroProcesso As Integer
    Public Property TaxaIVA As Double
    Public Property Email As String
    Public Property CodEntidade As String
    Public Property TipoDocExtenal As String
    ''' <summary>
    ''' Both constructors start this as an empty list rather than Nothing.
    ''' </summary>
    Public Property ListaEmails As List(Of String)
    Public Property NotaPagamento As Boolean
    ''' <summary>
    ''' Computed on every read from IdDoc; returns Nothing unless NotaPagamento is True, so callers
    ''' must handle Nothing.
    ''' </summary>
    Public ReadOnly Property IdNotaPagto As String
        Get
            Return If(NotaPagamento, Faturacao.ExternalServices.Domain.NotaPagamento.GetId(IdDoc), Nothing)
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as IdNotaPagto, but derived from Documento.
    ''' </summary>
    Public ReadOnly Property DescricaoNotaPagto As String
        Get
            Return If(NotaPagamento, Faturacao.ExternalServices.Domain.NotaPagamento.GetNomeDoc(Documento), Nothing)
        End Get
    End Property

    ''' <summary>
    ''' Leaves Valor at 0; use the other overload when an amount is known.
    ''' </summary>
    Public Sub New(Prod As String, DescricaoProd As String, Sucesso As Boolean, Mensagem As String, NomeEntidade As String, Nif As String, Documento As String, IdDoc As String, TipoDoc As String, Numero As Integer, Serie As String, CodEntidade As String, TipoDocExtenal As String, NotaPagamento As Boolean)
        Me.Produto = Prod
        Me.DescricaoProd = DescricaoProd
        Me.Sucesso = Sucesso
        Me.Mensagem = Mensagem
        Me.NomeEntidade = NomeEntidade
        Me.Nif = Nif
        Me.Documento = Documento
        Me.IdDoc = IdDoc
        Me.TipoDoc = TipoDoc
        Me.Numero = Numero
        Me.Serie = Serie
        Me.CodEntidade = CodEntidade
        Me.TipoDocExtenal = TipoDocExtenal
        Me.ListaEmails = New List(Of String)
        Me.NotaPagamento = NotaPagamento
    End Sub

    ''' <summary>
    ''' NotaPagamento stays False here, so both payment-note properties return Nothing for objects
    ''' built this way.
    ''' </summary>
    Public Sub New(Prod As String, DescricaoProd As String, Sucesso As Boolean, Mensagem As String, NomeEntidade As String, Nif As String, Documento As String, IdDoc As String, TipoDoc As String, Numero As Integer, Serie As String, CodEntidade As String, TipoDocExtenal As String, valor As Double)
        Me.Produto = Prod
        Me.DescricaoProd = DescricaoProd
        Me.Sucesso = Sucesso
        Me.Mensagem = Mensagem
        Me.NomeEntidade = NomeEntidade
        Me.Nif = Nif
        Me.Documento = Documento
        Me.IdDoc = IdDoc
        Me.TipoDoc = TipoDoc
        Me.Numero = Numero
        Me.Serie = Serie
        Me.CodEntidade = CodEntidade
        Me.TipoDocExtenal = TipoDocExtenal
        Me.Valor = valor
        Me.ListaEmails = New List(Of String)
    End Sub

    ''' <summary>
    ''' Prefers the external type when present; e.g. TipoDocExtenal empty, TipoDoc "FT", Serie "A",
    ''' Numero 12 gives "FT A/12".
    ''' </summary>
    Public Function GetDescricaoDoc() As String
        Return If(String.IsNullOrEmpty(TipoDocExtenal), TipoDoc & " " & Me.Serie & "/" & CStr(Me.Numero), TipoDocExtenal & " " & Me.Serie & "/" & CStr(Me.Numero))
    End Function

    Public Shared Function ToResultadosFaturacao(dados As Faturacao.ExternalServices.Domain.ResultadosFaturacao) As ResultadosFaturacao
        ' The trailing False selects the Boolean overload, so converted results have NotaPagamento
        ' False and Valor 0; the domain Entidade maps to NomeEntidade.
        Return New ResultadosFaturacao(dados.Produto, dados.DescricaoProd, dados.Sucesso, dados.Mensagem, dados.Entidade, dados.Nif, dados.Documento, dados.IdDoc, dados.TipoDoc, dados.Numero, dados.Serie, dados.CodEntidade, dados.TipoDocExtenal, False)
    End Function

    ''' <summary>
    ''' Produces one result per input in the same order; an empty input list yields an empty list.
    ''' </summary>
    Public Shared Function ToResultadosFaturacao(lstdados As List(Of Faturacao.ExternalServices.Domain.ResultadosFaturacao)) As List(Of ResultadosFaturacao)
        Dim lst As New List(Of ResultadosFaturacao)
        For Each dados As Faturacao.ExternalServices.Domain.ResultadosFaturacao In lstdados
            lst.Add(ToResultadosFaturacao(dados))
        Next

        Return lst
    End Function

End Class
