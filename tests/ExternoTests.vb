' Tests of the stand-in for the external invoicing program (stubs/ExternalServices), through the services the screens call.
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Clientes
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Xunit

Public Class ExternoTests

    ''' <summary>
    ''' xUnit creates a new ExternoTests for each test, so each test gets its own pair of services;
    ''' both are built with Nothing as the constructor argument.
    ''' </summary>
    Private ReadOnly ws As New WsFaturacaoDocumentosV3(Nothing)
    Private ReadOnly wc As New WsFaturacaoClientes(Nothing)
    ''' <summary>
    ''' A new series for each test: "T" plus six hex characters of a new GUID, so numbering in it
    ''' starts at 1, which the Numero checks rely on.
    ''' </summary>
    Private ReadOnly serie As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 6)
    ''' <summary>
    ''' Nine digits: "9" followed by a number from 10000000 to 99999998. The number is random per
    ''' test, so the pendings that Pendente reads belong to this test's client.
    ''' </summary>
    Private ReadOnly nif As String = "9" & New Random().Next(10000000, 99999999).ToString()

    ''' <summary>
    ''' Each line has a quantity of 1 and desconto is a percentage. origem goes into IDDoc, which on
    ''' a credit-note line names the invoice being credited (see the NC built from f1).
    ''' </summary>
    Private Function Linha(desc As String, valor As Decimal, iva As Integer, desconto As Double, Optional origem As String = "") As LinhasDocumento
        Return New LinhasDocumento With {.Descricao = desc, .Valor = valor, .Iva = iva, .Desconto = desconto, .Quantidade = 1, .IDDoc = origem}
    End Function

    ''' <summary>
    ''' Issues an FA dated today in the test's series and returns the created document. If the
    ''' service does not report success, the test fails with the service's message.
    ''' </summary>
    Private Function Fatura(cli As DadosCliente, ParamArray linhas() As LinhasDocumento) As Documento
        Dim d As New Documento With {.TipoDocumento = "FA", .Serie = serie, .DataDoc = Date.Today, .Cliente = cli, .LinhasDoc = linhas.ToList()}
        Dim r = ws.CriaDocumento(d, "", "testes")
        Assert.True(r.Success, r.Message)
        Return r.Dados
    End Function

    ''' <summary>
    ''' Saves a client under the test's NIF. If the service returns no client, the test fails with
    ''' the message it filled in.
    ''' </summary>
    Private Function Cliente() As DadosCliente
        Dim msg As String = ""
        Dim c = wc.GuardarCliente(New DadosCliente With {.Nif = nif, .Nome = "Cliente de teste"}, msg)
        Assert.True(c IsNot Nothing, msg)
        Return c
    End Function

    ''' <summary>
    ''' Returns the amount still pending for idDoc in the client's pendings. A document that is not
    ''' listed reads as 0.
    ''' </summary>
    Private Function Pendente(idDoc As String) As Decimal
        Dim msg As String = ""
        Dim p = wc.GetPendentesCliente(nif, "", msg).Find(Function(x) x.IdDoc = idDoc)
        Return If(p Is Nothing, 0D, CDec(p.Pendente))
    End Function

    <Fact>
    Public Sub NumeroSegueOUltimoDaSerieETotaisSomamDasLinhas()
        Dim cli = Cliente()
        Dim f1 = Fatura(cli, Linha("Propina", 100D, 23, 10), Linha("Livros", 50D, 6, 0))
        Dim f2 = Fatura(cli, Linha("Refeições", 40D, 13, 0))
        ' These are the first two invoices of a brand-new series, so their numbers are 1 and 2.
        Assert.Equal(1, CInt(f1.Numero))
        Assert.Equal(2, CInt(f2.Numero))
        ' 100 - 10% = 90 + 20,70 VAT; 50 + 3,00 VAT
        Assert.Equal(163.7D, CDec(f1.TotalDocumento))
        ' 40 with no discount plus 13 % VAT: 40 + 5,20 = 45,20.
        Assert.Equal(45.2D, CDec(f2.TotalDocumento))
    End Sub

    <Fact>
    Public Sub ReciboLiquidaEAnuladoSaiDosPendentes()
        Dim cli = Cliente()
        Dim f1 = Fatura(cli, Linha("Propina", 100D, 23, 0))
        Dim f2 = Fatura(cli, Linha("Refeições", 40D, 0, 0))
        Dim msg As String = ""
        ' f1 totals 123,00 (100 plus 23 % VAT). The receipt settles 23 of it, so 100 stays
        ' pending.
        Dim rec = ws.CriaRecibo(New List(Of Documento) From {New Documento With {.IDdoc = f1.IDdoc, .TotalDocumento = 23}}, "NUM", serie, "RE", msg, "", Date.Today, "testes", "", "", "", "")
        Assert.NotNull(rec)
        Assert.Equal(100D, Pendente(f1.IDdoc))
        ' Cancelling f1, which now has a receipt, must be refused. f2 has no receipt, so it is
        ' cancelled and must leave the client's pending list.
        Assert.False(ws.AnulaDoc(f1.IDdoc, msg))
        Assert.True(ws.AnulaDoc(f2.IDdoc, msg), msg)
        Assert.DoesNotContain(wc.GetPendentesCliente(nif, "", msg), Function(x) x.IdDoc = f2.IDdoc)
        Dim nc As New Documento With {.TipoDocumento = "NC", .Serie = serie, .DataDoc = Date.Today, .Cliente = cli,
                                      .LinhasDoc = New List(Of LinhasDocumento) From {Linha("Propina", 50D, 23, 0, f1.IDdoc)}}
        Assert.True(ws.CriaDocumento(nc, "", "testes").Success)
        ' The credit note's line of 50 at 23 % VAT comes to 61,50 and refers to f1 through IDDoc,
        ' so f1's pending drops from 100 to 38,50.
        Assert.Equal(38.5D, Pendente(f1.IDdoc))
    End Sub

    <Fact>
    Public Sub PdfESaftTemOsDocumentosDoPeriodo()
        Dim cli = Cliente()
        Dim f1 = Fatura(cli, Linha("Propina", 100D, 23, 0))
        Dim msg As String = "", nome As String = ""
        Dim pdf = ws.ImprimirDocumentos(f1, False, True, "", "", 0, 1, msg)
        ' Every PDF file starts with the bytes "%PDF".
        Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(pdf, 0, 4))
        ' A receipt in cash is declared with the payment mechanism of cash (NU).
        Assert.NotNull(ws.CriaRecibo(New List(Of Documento) From {New Documento With {.IDdoc = f1.IDdoc, .TotalDocumento = 20}}, "NUM", serie, "RE", msg, "", Date.Today, "testes", "", "", "", ""))
        ' The SAF-T covers only today's documents and is read back as UTF-8 text.
        Dim xml = Text.Encoding.UTF8.GetString(ws.CriarSAFT(Date.Today, Date.Today, 0, msg, nome, True))
        Assert.Contains("<InvoiceNo>FA " & serie & "/1</InvoiceNo>", xml)
        ' The group `(?:(?!</Payment>)[\s\S])*` cannot cross a closing </Payment> tag, so NU must
        ' appear inside this receipt's own Payment element.
        Assert.Matches("<PaymentRefNo>RE " & serie & "/1</PaymentRefNo>(?:(?!</Payment>)[\s\S])*<PaymentMechanism>NU</PaymentMechanism>", xml)
        ' Once the SAF-T has been generated, the invoice must be reported as exported.
        Assert.True(ws.DocumentoExportadoSAFT(f1.IDdoc).Dados)
    End Sub

End Class
