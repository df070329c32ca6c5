' The project's own class (Faturacao.Web.Services.CEPAservice), missing from src: reads the SEPA direct
' debit return file the bank sends back (a zip with pain.002 reports, or the XML) and returns one line per
' transaction with the group status and the reason for the return/rejection.
Imports System.Globalization
Imports System.IO
Imports System.IO.Compression
Imports System.Xml

Namespace Services

    Public Class CEPAservice

        ''' <summary>
        ''' A transaction of the return report (or the group, when the report has no
        ''' transactions).
        ''' </summary>
        Public Class LinhaRetornoDD
            ''' <summary>Id of the original SEPA message (the collection's MsgId).</summary>
            Public Property GrpMsgId As String = ""
            ''' <summary>Group status (ACCP, RJCT, PART, ...).</summary>
            Public Property CodigoCabecalho As String = ""
            ''' <summary>
            ''' Text from EstadosGrupo, or the status code itself when it is not in the table.
            ''' </summary>
            Public Property DescricaoCodigoCabecalho As String = ""
            ''' <summary>Collection reference (the original EndToEndId).</summary>
            Public Property ReferenciaDoc As String = ""
            ''' <summary>Reason code (AM04, MD01, MS02, ...).</summary>
            Public Property CodigoMotivoReversao As String = ""
            ''' <summary>
            ''' The Motivos description, with the transaction's AddtlInf text appended when present.
            ''' </summary>
            Public Property MensagemCodigoMotivoReversao As String = ""
        End Class

        ''' <summary>
        ''' Keys match ignoring case, so "rjct" still finds "Rejeitada".
        ''' </summary>
        Private Shared ReadOnly EstadosGrupo As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"ACCP", "Aceite"}, {"ACSC", "Aceite e liquidada"}, {"ACSP", "Aceite, em processamento"},
            {"ACTC", "Aceite tecnicamente"}, {"ACWC", "Aceite com alterações"}, {"PART", "Parcialmente aceite"},
            {"PDNG", "Pendente"}, {"RCVD", "Recebida"}, {"RJCT", "Rejeitada"}}

        ''' <summary>
        ''' "0000" is not read from the report: LeRelatorio sets it for a transaction that has no
        ''' reason and is neither RJCT nor PDNG.
        ''' </summary>
        Private Shared ReadOnly Motivos As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"0000", "Cobrança efetuada"}, {"AC01", "Número de conta incorreto"}, {"AC04", "Conta encerrada"}, {"AC06", "Conta bloqueada"},
            {"AC13", "Conta de consumidor não autorizada"}, {"AG01", "Transação proibida nesta conta"},
            {"AG02", "Código de operação inválido"}, {"AM04", "Saldo insuficiente"}, {"AM05", "Cobrança duplicada"},
            {"BE05", "Credor não reconhecido"}, {"CNOR", "Banco do credor não registado"},
            {"DNOR", "Banco do devedor não registado"}, {"FF01", "Formato do ficheiro inválido"},
            {"MD01", "Sem mandato"}, {"MD02", "Dados do mandato em falta ou incorretos"},
            {"MD06", "Reembolso pedido pelo devedor"}, {"MD07", "Devedor falecido"},
            {"MS02", "Recusada pelo devedor"}, {"MS03", "Motivo não especificado"},
            {"RC01", "BIC incorreto"}, {"RR01", "Identificação do devedor em falta"},
            {"RR02", "Nome ou morada do devedor em falta"}, {"RR03", "Nome ou morada do credor em falta"},
            {"RR04", "Motivo regulamentar"}, {"SL01", "Serviço específico do banco"}}

        ''' <summary>
        ''' Reads all XML reports in the zip (or the file itself, if it is XML).
        ''' </summary>
        Public Function OpenZipFileRetornoDD(ficheiro As String) As List(Of LinhaRetornoDD)
            Dim linhas As New List(Of LinhaRetornoDD)
            ' Only the extension decides: a name not ending in .xml is opened as a zip, and
            ' ZipFile.OpenRead throws if the file is not one.
            If ficheiro.EndsWith(".xml", StringComparison.OrdinalIgnoreCase) Then
                Using fs = File.OpenRead(ficheiro)
                    linhas.AddRange(LeRelatorio(fs))
                End Using
                Return linhas
            End If
            Using zip = ZipFile.OpenRead(ficheiro)
                For Each entrada In zip.Entries
                    ' Folders and non-XML entries are skipped. Rows from every report are appended
                    ' in entry order, so one zip can give rows from several reports.
                    If Not entrada.FullName.EndsWith(".xml", StringComparison.OrdinalIgnoreCase) Then Continue For
                    Using s = entrada.Open()
                        linhas.AddRange(LeRelatorio(s))
                    End Using
                Next
            End Using
            Return linhas
        End Function

        ''' <summary>
        ''' Only direct children match, compared by LocalName. A Nothing node gives an empty list,
        ''' which lets Texto step through missing elements without failing.
        ''' </summary>
        Private Shared Function Filhos(no As XmlNode, nome As String) As List(Of XmlElement)
            Dim lista As New List(Of XmlElement)
            If no IsNot Nothing Then
                For Each f As XmlNode In no.ChildNodes
                    If TypeOf f Is XmlElement AndAlso f.LocalName = nome Then lista.Add(CType(f, XmlElement))
                Next
            End If
            Return lista
        End Function

        ''' <summary>
        ''' Takes the first matching child at each step, so Texto(tx, "StsRsnInf", "Rsn", "Cd")
        ''' reads tx/StsRsnInf/Rsn/Cd. Any missing step, or a Nothing starting node, gives "". With
        ''' no path it returns the node's own trimmed text.
        ''' </summary>
        Private Shared Function Texto(no As XmlNode, ParamArray caminho As String()) As String
            Dim atual = no
            For Each parte In caminho
                Dim f = Filhos(atual, parte)
                If f.Count = 0 Then Return ""
                atual = f(0)
            Next
            Return If(atual Is Nothing, "", atual.InnerText.Trim())
        End Function

        ''' <summary>
        ''' A blank code gives "". An unknown code comes back unchanged, e.g. "XY99" gives "XY99".
        ''' </summary>
        Private Shared Function Descricao(dic As Dictionary(Of String, String), codigo As String) As String
            If String.IsNullOrWhiteSpace(codigo) Then Return ""
            Dim d As String = Nothing
            If dic.TryGetValue(codigo, d) Then Return d
            Return codigo
        End Function

        ''' <summary>
        ''' Searches the whole document at any depth, in document order. This finds TxInfAndSts both
        ''' directly under the report and nested inside OrgnlPmtInfAndSts.
        ''' </summary>
        Private Shared Function Todos(doc As XmlDocument, nome As String) As List(Of XmlElement)
            Return doc.GetElementsByTagName("*").OfType(Of XmlElement)().Where(Function(e) e.LocalName = nome).ToList()
        End Function

        ''' <summary>
        ''' pain.002 status report: a group (OrgnlGrpInfAndSts) and the transactions (TxInfAndSts),
        ''' directly or inside OrgnlPmtInfAndSts.
        ''' </summary>
        Private Shared Function LeRelatorio(s As Stream) As List(Of LinhaRetornoDD)
            Dim linhas As New List(Of LinhaRetornoDD)
            ' With no resolver, external DTDs and entities are not fetched while loading.
            Dim doc As New XmlDocument() With {.XmlResolver = Nothing}
            doc.Load(s)
            ' Only the first group is used. Without one, grupo is Nothing, so the message id and
            ' status come out as "".
            Dim grupo = Todos(doc, "OrgnlGrpInfAndSts").FirstOrDefault()
            Dim msgId = Texto(grupo, "OrgnlMsgId")
            Dim estado = Texto(grupo, "GrpSts")
            ' When GrpSts is missing, the group's reason code stands in as the status, and its
            ' description then falls back to that code.
            If estado = "" Then estado = Texto(grupo, "StsRsnInf", "Rsn", "Cd")
            Dim descEstado = Descricao(EstadosGrupo, estado)
            ' The group reason is used only in the single row written when the report has no
            ' transactions.
            Dim motivoGrupo = Texto(grupo, "StsRsnInf", "Rsn", "Cd")

            Dim transacoes = Todos(doc, "TxInfAndSts")
            ' That single row has an empty ReferenciaDoc.
            If transacoes.Count = 0 Then
                linhas.Add(New LinhaRetornoDD With {.GrpMsgId = msgId, .CodigoCabecalho = estado, .DescricaoCodigoCabecalho = descEstado,
                                                    .CodigoMotivoReversao = motivoGrupo, .MensagemCodigoMotivoReversao = Descricao(Motivos, motivoGrupo)})
                Return linhas
            End If
            For Each tx In transacoes
                Dim referencia = Texto(tx, "OrgnlEndToEndId")
                Dim motivo = Texto(tx, "StsRsnInf", "Rsn", "Cd")
                ' Transaction accepted with no reason: code 0000 (collected), which lets the receipt be issued.
                If motivo = "" AndAlso Texto(tx, "TxSts") <> "RJCT" AndAlso Texto(tx, "TxSts") <> "PDNG" Then motivo = "0000"
                ' E.g. TxSts ACCP with no reason gives "0000", shown as "Cobrança efetuada". RJCT
                ' with AM04 gives "Saldo insuficiente". RJCT with no reason keeps "" and an empty
                ' message. The TxSts comparison is case-sensitive.
                Dim mensagem = Descricao(Motivos, motivo)
                Dim adicional = Texto(tx, "StsRsnInf", "AddtlInf")
                ' Trim removes the leading space when the description is empty, leaving just the
                ' additional text.
                If adicional <> "" Then mensagem = (mensagem & " " & adicional).Trim()
                ' Every transaction row repeats the group's message id and status.
                linhas.Add(New LinhaRetornoDD With {.GrpMsgId = msgId, .CodigoCabecalho = estado, .DescricaoCodigoCabecalho = descEstado,
                                                    .ReferenciaDoc = referencia, .CodigoMotivoReversao = motivo, .MensagemCodigoMotivoReversao = mensagem})
            Next
            Return linhas
        End Function

    End Class

End Namespace
