' The program's data types: Faturacao.ExternalServices.TipoDoc, the identity of each configured document type
' (ConfigTipoDoc.TipoIdent). Several names of the same type (e.g. FA, FT and Fatura) have the same value.

Namespace ExternalServices

    ''' <summary>
    ''' Identity of a document type (what the document is), whatever code each school gives it.
    ''' Other names of the same type have the same value.
    ''' </summary>
    Public Enum TipoDoc
        Nenhum = 0
        None = 0
        NoTipo = 0

        ' Invoices
        Fatura = 1
        FA = 1
        FT = 1
        ' VD: invoices, whose lines a credit note can copy (JEscolherLinhas, with ND)
        VD = 1
        Factura = 1
        Facturas = 1
        Faturas = 1
        ' Venda: the sales document that stays pending (JGestaoDocumentos gives it its Multibanco reference; JCorrigeDadosDocumentos)
        Venda = 1

        ' Invoice-receipts / cash sales
        FaturaRecibo = 2
        FR = 2
        Fatura_Recibo = 2
        FacturasRecibo = 2
        FaturasRecibos = 2
        ' F: cash sale ("Documento de Venda a Dinheiro"), which takes the chosen payment mode as FR does (JDadosFaturar)
        F = 2
        NotaVenda = 2
        DocumentoVenda = 2
        FaturaRecibo_Credito = 3

        FaturaSimplificada = 4
        FaturaSimplicificada = 4

        ' Credit notes
        NotaCredito = 5
        NC = 5
        Nota_de_Credito = 5
        NotasDeCredito = 5
        Notas_de_Credito_de_Clientes = 5
        NotaDeCreditoCTSIMP = 6
        NotaCreditoRecibo = 7

        ' Debit notes
        NotaDebito = 8
        ND = 8
        Nota_de_Debito = 8

        ' Receipts
        Recibo = 9
        REC = 9
        Recibos = 9
        ReciboSimplificado = 10
        ReciboCVY = 11
        RG = 12
        ' Debito: payment documents offered beside receipts (JReciboPagamentoEmMassa's "RG" types), not debit notes
        Debito = 12
        RecibosAdiantamento = 13
        RecibosDeAdiantamento = 13
        RecAd = 13
        RA = 13
        RAD = 13
        AdiantamentoRecibo = 13
        RecibosNotasCredito = 14

        ' Advances
        Adiantamentos = 15
        ADI = 15
        FaAd = 15
        FactAdiantamanto = 15
        AdiantamentoCliente = 15
        Adiantamento_de_Cliente = 15
        AdiantamentoRecebido = 15
        PagtoAdiantado = 15
        Adiantamento_Pagamento = 15
        Adiantamento_a_Fornecedor = 16
        AdiantamentoFornecedor = 16
        Adiantamentos_a_fornecedores = 16

        ' Entry notes (third-party documents: FAC/RGC)
        Documentos_de_terceiros = 17
        Nota_de_Lançamento = 17

        ' Pro formas and quotes
        Prof = 18
        PRO = 18
        FP = 19
        DPP = 20
        PedidoOrcamento = 21
        PedidoOrcamentoCVY = 22

        NotaPagamento = 23
        Pagamento = 24
        AvisoCobranca = 25
        SaldosIniciais = 26
        RegulaSaft = 27
        Anular = 28
        MAPAREGISTOHABITUAL = 29
        DocomVA = 30
        EncomendaDeFornecedor = 31
        DevolucaoDeFornecedor = 32
    End Enum

End Namespace
