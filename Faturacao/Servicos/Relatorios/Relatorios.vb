' The product's back end (replaces the RelatoriosFaturacao report library): the invoicing reports:
' direct-debit authorisation (SEPA mandate), VAT map, payment note and receipts by payment method.
' Each is filled with its data and drawn as PDF by ToPDF (see RelatorioBase).

Namespace Global.RelatoriosFaturacao

    ''' <summary>SEPA direct-debit authorisation (mandate) for the debtor to sign.</summary>
    Public Class AutorizacaoDD
        Inherits RelatorioBase

        ''' <summary>
        ''' Mandate data. The Object fields go through Txt, so Nothing prints as blank. Only the
        ''' exact text "X" ticks a payment-type box.
        ''' </summary>
        Public Class Dados
            Public Property Mandato As Object
            Public Property CodigoCredor As Object
            Public Property NomeCredor As Object
            Public Property NomeRuaNumero_Credor As String = ""
            Public Property CodigoPostalCredor As String = ""
            Public Property CidadeCredor As String = ""
            Public Property PaisCredor As String = ""
            Public Property NomeDevedor As Object
            Public Property NomeRuaNumero_Devedor As String = ""
            Public Property CodigoPostalDevedor As String = ""
            Public Property CidadeDevedor As String = ""
            Public Property PaisDevedor As String = ""
            Public Property IBANDevedor As Object
            Public Property SwiftDevedor As Object
            Public Property TipoPagamentoRec As String = ""
            Public Property TipoPagamentoPontual As String = ""
            Public Property DataAssinatura As String = ""
        End Class

        Private ReadOnly _dados As Dados

        Public Sub New(dados As Dados)
            ' Passing Nothing still produces a complete form with blank values.
            _dados = If(dados, New Dados())
            ' Filling happens in the constructor, so Title and DataSource are already set before
            ' ToPDF is read.
            Prepara()
        End Sub

        Friend Overrides Sub Preenche()
            Dim d = _dados
            TituloRelatorio = "Autorização de Débito Direto SEPA"
            Cabecalho.Add("Referência da autorização (mandato): " & Txt(d.Mandato))
            Cabecalho.Add("Ao subscrever esta autorização, está a autorizar o Credor a enviar instruções ao seu Banco para debitar a sua conta " &
                          "e o seu Banco a debitar a sua conta, de acordo com as instruções do Credor.")
            ' With weights 1 and 2, the value column takes two thirds of the width.
            Colunas.Add(New ColunaRelatorio("Campo", 1))
            Colunas.Add(New ColunaRelatorio("Valor", 2))
            Linhas.Add({"Nome do credor", Txt(d.NomeCredor)})
            Linhas.Add({"Identificação do credor", Txt(d.CodigoCredor)})
            Linhas.Add({"Morada do credor", d.NomeRuaNumero_Credor})
            ' Trim removes the joining space when the postal code or the city is empty. For
            ' example, "1000-001" and "" give "1000-001".
            Linhas.Add({"Código postal / Cidade", (d.CodigoPostalCredor & " " & d.CidadeCredor).Trim()})
            Linhas.Add({"País", d.PaisCredor})
            ' Group keys are row indexes. Rows 0–4 hold the creditor, rows 5–10 the debtor, and
            ' row 11 is "Recorrente". The headings therefore fall before the creditor's name, the
            ' debtor's name and the payment type. Adding or removing a row shifts these indexes.
            Grupos(0) = "Credor"
            Grupos(5) = "Devedor"
            Linhas.Add({"Nome do devedor", Txt(d.NomeDevedor)})
            Linhas.Add({"Morada do devedor", d.NomeRuaNumero_Devedor})
            Linhas.Add({"Código postal / Cidade", (d.CodigoPostalDevedor & " " & d.CidadeDevedor).Trim()})
            Linhas.Add({"País", d.PaisDevedor})
            Linhas.Add({"IBAN", Txt(d.IBANDevedor)})
            Linhas.Add({"BIC/SWIFT", Txt(d.SwiftDevedor)})
            Grupos(11) = "Tipo de pagamento"
            ' Only an exact "X" marks the box. Any other value, including "x", leaves it empty.
            Linhas.Add({"Recorrente", If(d.TipoPagamentoRec = "X", "[X]", "[ ]")})
            Linhas.Add({"Pontual", If(d.TipoPagamentoPontual = "X", "[X]", "[ ]")})
            Rodape.Add("Data de assinatura: " & d.DataAssinatura)
            Rodape.Add("Assinatura: ____________________________________________")
        End Sub

        ''' <summary>
        ''' Each read of this property rebuilds the data and renders a new PDF.
        ''' </summary>
        Public ReadOnly Property ToPDF As Byte()
            Get
                Return GeraPDF()
            End Get
        End Property

    End Class

    ''' <summary>VAT map by document type and VAT code/rate.</summary>
    Public Class MapaIVA
        Inherits RelatorioBase

        ''' <summary>
        ''' One item per document type and VAT code. The title, school name and print date are taken
        ''' from the first item only.
        ''' </summary>
        Public Class Dados
            Public Property Titulo As String = ""
            Public Property NomeEscola As Object
            Public Property DataImpresso As String = ""
            Public Property TipoDoc As Object
            Public Property DescTipoDoc As Object
            Public Property CodIva As Object
            Public Property TaxaIva As String = ""
            Public Property Incidencia As Decimal
            Public Property ValorIva As Decimal
            Public Property ValorIvaEmCaixa As Decimal
            Public Property Servicos As Decimal
            Public Property Vendas As Decimal
            Public Property Portes As Decimal
            Public Property Outros As Decimal
            Public Property Adiantamentos As Decimal
            Public Property DescontoF As Decimal
            Public Property Total As Decimal
        End Class

        Private ReadOnly _dados As List(Of Dados)

        Public Sub New(dados As List(Of Dados))
            ' A Nothing list gives a report with only the default title and a total row of zeros.
            _dados = If(dados, New List(Of Dados))
            Prepara()
        End Sub

        Friend Overrides Sub Preenche()
            Dim primeiro = _dados.FirstOrDefault()
            ' An empty or missing title on the first item falls back to "Mapa de IVA".
            TituloRelatorio = If(primeiro Is Nothing OrElse primeiro.Titulo = "", "Mapa de IVA", primeiro.Titulo)
            ' Landscape is used because the map has 13 columns.
            Paisagem = True
            If primeiro IsNot Nothing Then
                Cabecalho.Add(Txt(primeiro.NomeEscola))
                Cabecalho.Add(primeiro.DataImpresso)
            End If
            For Each c In {"Tipo doc.", "Código IVA", "Taxa", "Vendas", "Serviços", "Portes", "Outros", "Adiant.", "Desc. fin.", "Incidência", "IVA", "IVA em caixa", "Total"}
                ' "Tipo doc." is 2.2 times wider than the other columns. Every column except the
                ' first two holds amounts and is right-aligned.
                Colunas.Add(New ColunaRelatorio(c, If(c = "Tipo doc.", 2.2, 1), c <> "Tipo doc." AndAlso c <> "Código IVA"))
            Next
            ' Rows are sorted as text, by document type and then by VAT code. The cell order must
            ' match the column list, so Vendas comes before Serviços.
            For Each d In _dados.OrderBy(Function(x) Txt(x.TipoDoc)).ThenBy(Function(x) Txt(x.CodIva))
                Linhas.Add({(Txt(d.TipoDoc) & " " & Txt(d.DescTipoDoc)).Trim(), Txt(d.CodIva), d.TaxaIva, Num(d.Vendas), Num(d.Servicos), Num(d.Portes), Num(d.Outros),
                            Num(d.Adiantamentos), Num(d.DescontoF), Num(d.Incidencia), Num(d.ValorIva), Num(d.ValorIvaEmCaixa), Num(d.Total)})
            Next
            ' The total row sums every item, and the three blank cells sit under the type, code
            ' and rate columns. An empty list prints "0,00" in every amount cell.
            Linhas.Add({"Total", "", "", Num(_dados.Sum(Function(x) x.Vendas)), Num(_dados.Sum(Function(x) x.Servicos)), Num(_dados.Sum(Function(x) x.Portes)),
                        Num(_dados.Sum(Function(x) x.Outros)), Num(_dados.Sum(Function(x) x.Adiantamentos)), Num(_dados.Sum(Function(x) x.DescontoF)),
                        Num(_dados.Sum(Function(x) x.Incidencia)), Num(_dados.Sum(Function(x) x.ValorIva)), Num(_dados.Sum(Function(x) x.ValorIvaEmCaixa)),
                        Num(_dados.Sum(Function(x) x.Total))})
        End Sub

        ''' <summary>
        ''' The PDF is rebuilt on every call.
        ''' </summary>
        Public Function ToPDF() As Byte()
            Return GeraPDF()
        End Function

    End Class

    ''' <summary>Payment note: issuing and receiving entity, payment reference and documents to pay.</summary>
    Public Class NotaPagamento
        Inherits RelatorioBase

        Public Class Dados

            ''' <summary>
            ''' Of these fields, the report prints only the name, address, postal code, locality,
            ''' taxpayer number and telephone of the issuer. For the client it prints only the name
            ''' and the taxpayer number.
            ''' </summary>
            Public Class DadosEntidade
                Public Property Nome As Object
                Public Property Morada As Object
                Public Property Localidade As Object
                Public Property CodPostal As Object
                Public Property Telefone As Object
                Public Property Fax As Object
                Public Property Contribuinte As Object
                Public Property CapitalSocial As Object
                Public Property Conservatoria As Object
                Public Property Matricula As Object
                Public Property MoedaCapitalSocial As Object

                Public Sub New(nome As Object, morada As Object, localidade As Object, codPostal As Object, telefone As Object, fax As Object,
                               contribuinte As Object, capitalSocial As Object, conservatoria As Object, matricula As Object, moedaCapitalSocial As Object)
                    Me.Nome = nome : Me.Morada = morada : Me.Localidade = localidade : Me.CodPostal = codPostal
                    Me.Telefone = telefone : Me.Fax = fax : Me.Contribuinte = contribuinte : Me.CapitalSocial = capitalSocial
                    Me.Conservatoria = conservatoria : Me.Matricula = matricula : Me.MoedaCapitalSocial = moedaCapitalSocial
                End Sub
            End Class

            Public Class Documento
                Public Property IdDoc As String
                Public Property NomeDocumento As Object
                Public Property Valor As Decimal

                ''' <summary>
                ''' A Nothing id becomes "". The amount goes through Dec, so Nothing or text that is
                ''' not a number counts as 0 in the total.
                ''' </summary>
                Public Sub New(idDoc As Object, nomeDocumento As Object, valor As Object)
                    Me.IdDoc = If(idDoc Is Nothing, "", idDoc.ToString())
                    Me.NomeDocumento = nomeDocumento
                    Me.Valor = Dec(valor)
                End Sub
            End Class

            Public Property EntidadeEmissora As DadosEntidade
            Public Property EntidadeRecebedora As DadosEntidade
            Public Property Documentos As List(Of Documento)
            Public Property Entidade As Object
            Public Property Referencia As Object
            Public Property ValorPagar As String
            Public Property NomeDoc As String
            Public Property TotalEmEuros As String
            Public Property DataNota As String

            ''' <summary>
            ''' The text fields are stored already converted by Txt, and a Nothing document list
            ''' becomes an empty one.
            ''' </summary>
            Public Sub New(entidadeEmissora As DadosEntidade, entidadeRecebedora As DadosEntidade, documentos As List(Of Documento), entidade As Object,
                           referencia As Object, valorPagar As Object, nomeDoc As Object, totalEmEuros As Object, dataNota As Object)
                Me.EntidadeEmissora = entidadeEmissora
                Me.EntidadeRecebedora = entidadeRecebedora
                Me.Documentos = If(documentos, New List(Of Documento))
                Me.Entidade = entidade
                Me.Referencia = referencia
                Me.ValorPagar = Txt(valorPagar)
                Me.NomeDoc = Txt(nomeDoc)
                Me.TotalEmEuros = Txt(totalEmEuros)
                Me.DataNota = Txt(dataNota)
            End Sub
        End Class

        Private ReadOnly _dados As Dados

        Public Sub New(dados As Dados)
            ' Unlike the other reports, Nothing is kept here. Preenche then produces a PDF with
            ' only the title.
            _dados = dados
            Prepara()
        End Sub

        Friend Overrides Sub Preenche()
            Dim d = _dados
            ' With no data the title keeps its trailing space, and the method stops before adding
            ' any columns.
            TituloRelatorio = "Nota de Pagamento " & If(d Is Nothing, "", d.NomeDoc)
            If d Is Nothing Then Exit Sub
            Dim em = d.EntidadeEmissora
            If em IsNot Nothing Then
                Cabecalho.Add(Txt(em.Nome))
                Cabecalho.Add((Txt(em.Morada) & " " & Txt(em.CodPostal) & " " & Txt(em.Localidade)).Trim())
                ' The telephone is appended only when it is not empty.
                Cabecalho.Add("Contribuinte: " & Txt(em.Contribuinte) & If(Txt(em.Telefone) = "", "", "   Telefone: " & Txt(em.Telefone)))
            End If
            If d.EntidadeRecebedora IsNot Nothing Then
                Cabecalho.Add("")
                ' The "Código" value shown is the client's taxpayer number.
                Cabecalho.Add("Cliente: " & Txt(d.EntidadeRecebedora.Nome) & "   Código: " & Txt(d.EntidadeRecebedora.Contribuinte))
            End If
            Cabecalho.Add("Data: " & d.DataNota)
            Colunas.Add(New ColunaRelatorio("Documento", 3))
            Colunas.Add(New ColunaRelatorio("Valor", 1, True))
            For Each doc In d.Documentos
                Linhas.Add({Txt(doc.NomeDocumento), Num(doc.Valor)})
            Next
            ' The total sums the stored amounts, which Dec has already reduced to 0 where a value
            ' was not a number.
            Linhas.Add({"Total dos documentos", Num(d.Documentos.Sum(Function(x) x.Valor))})
            Rodape.Add("Entidade: " & Txt(d.Entidade) & "   Referência: " & Txt(d.Referencia))
            ' The EUR amount is added only when TotalEmEuros is not empty.
            Rodape.Add("Valor a pagar: " & d.ValorPagar & If(d.TotalEmEuros = "", "", "   (EUR " & d.TotalEmEuros & ")"))
        End Sub

        Public Function ToPDF() As Byte()
            Return GeraPDF()
        End Function

    End Class

    ''' <summary>Receipts by payment method (grouped by method and user), with optional process/NIF and document.</summary>
    Public Class RecebimentosPorModoPagProcesso
        Inherits RelatorioBase

        ''' <summary>
        ''' Items that share CodAgrupar form one group. The heading of each group comes from the
        ''' group's first item.
        ''' </summary>
        Public Class Dados
            Public Property Titulo As String = ""
            Public Property NomeEscola As Object
            Public Property DataImpresso As String = ""
            Public Property CodAgrupar As String = ""
            Public Property NomeUtilizador As String = ""
            Public Property ModoPag As Object
            Public Property DataDoc As String = ""
            Public Property Documento As Object
            Public Property Processo As String = ""
            Public Property Nif As Object
            Public Property NomeCliente As Object
            Public Property Total As Decimal
        End Class

        Private ReadOnly _dados As List(Of Dados)
        Private ReadOnly _sufixo As String
        Private ReadOnly _mostrarProcesso As Boolean
        Private ReadOnly _mostrarDocumentos As Boolean

        Public Sub New(dados As List(Of Dados), sufixo As String, mostrarNumProcesso As Boolean, mostraColunaDocumentos As Boolean)
            _dados = If(dados, New List(Of Dados))
            ' This is the heading of the identification column. It defaults to "NIF" when Nothing
            ' is passed.
            _sufixo = If(sufixo, "NIF")
            _mostrarProcesso = mostrarNumProcesso
            _mostrarDocumentos = mostraColunaDocumentos
            Prepara()
        End Sub

        Friend Overrides Sub Preenche()
            Dim primeiro = _dados.FirstOrDefault()
            TituloRelatorio = If(primeiro Is Nothing OrElse primeiro.Titulo = "", "Recebimentos por forma de pagamento", primeiro.Titulo)
            If primeiro IsNot Nothing Then
                Cabecalho.Add(Txt(primeiro.NomeEscola))
                Cabecalho.Add(primeiro.DataImpresso)
            End If
            ' The optional Documento and Processo columns are added here and in each row in the
            ' same order. This keeps cells and headings aligned by position.
            Colunas.Add(New ColunaRelatorio("Data", 1))
            If _mostrarDocumentos Then Colunas.Add(New ColunaRelatorio("Documento", 2.2))
            If _mostrarProcesso Then Colunas.Add(New ColunaRelatorio("Processo", 0.9))
            Colunas.Add(New ColunaRelatorio(_sufixo, 1.1))
            Colunas.Add(New ColunaRelatorio("Nome", 3))
            Colunas.Add(New ColunaRelatorio("Total", 1, True))
            ' GroupBy keeps the order in which the keys first appear, so groups follow the order
            ' of the input list.
            For Each grupo In _dados.GroupBy(Function(x) x.CodAgrupar)
                Dim g = grupo.First()
                ' Keying by the current row count places the heading right before the group's
                ' first row. The user's name is appended only when it is not empty.
                Grupos(Linhas.Count) = Txt(g.ModoPag) & If(g.NomeUtilizador = "", "", " - " & g.NomeUtilizador)
                For Each d In grupo
                    Dim l As New List(Of String) From {d.DataDoc}
                    If _mostrarDocumentos Then l.Add(Txt(d.Documento))
                    If _mostrarProcesso Then l.Add(d.Processo)
                    l.Add(Txt(d.Nif))
                    l.Add(Txt(d.NomeCliente))
                    l.Add(Num(d.Total))
                    Linhas.Add(l.ToArray())
                Next
                Dim subtotal As New List(Of String)
                For i = 1 To Colunas.Count - 2
                    subtotal.Add("")
                Next
                subtotal(subtotal.Count - 1) = "Subtotal " & Txt(g.ModoPag)
                ' The group's subtotal is the sum of Total over its items.
                subtotal.Add(Num(grupo.Sum(Function(x) x.Total)))
                Linhas.Add(subtotal.ToArray())
            Next
            ' Footer totals are regrouped by the payment method's text, so groups for different
            ' users with the same method add up to one line. The grand total follows.
            For Each modo In _dados.GroupBy(Function(x) Txt(x.ModoPag))
                Rodape.Add("Total " & modo.Key & ": " & Num(modo.Sum(Function(x) x.Total)))
            Next
            Rodape.Add("Total geral: " & Num(_dados.Sum(Function(x) x.Total)))
        End Sub

        ''' <summary>
        ''' Rendering runs again on each call.
        ''' </summary>
        Public Function ToPDF() As Byte()
            Return GeraPDF()
        End Function

    End Class

End Namespace
