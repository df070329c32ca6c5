' The product's back end (replaces the Faturacao library): Faturacao.Helpers.Utils.
' Shared helpers: splitting lists into batches, monthly periods, date and time checks,
' export of a DataTable to Excel 2007 (xlsx), embedded texts, daily password.
Imports System.Data
Imports System.IO
Imports System.Text
Imports Faturacao.ExternalServices.Domain

Namespace Helpers

    Public NotInheritable Class Utils

        ''' <summary>
        ''' A private constructor means the class cannot be instantiated; all of its members are
        ''' shared.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>Splits a list into lists of at most <paramref name="tamanho"/> items.</summary>
        Public Shared Function GetSplittedList(Of T)(lista As IEnumerable(Of T), tamanho As Integer) As List(Of List(Of T))
            Dim res As New List(Of List(Of T))
            ' Nothing as input gives an empty list, not Nothing.
            If lista Is Nothing Then Return res
            ' A size of zero or less is treated as 1, so every item ends up in its own batch.
            If tamanho <= 0 Then tamanho = 1
            Dim atual As New List(Of T)
            For Each item In lista
                atual.Add(item)
                ' A batch is closed as soon as it reaches the size. For example, 7 items with size
                ' 3 close two batches of 3 here, and the remaining item is added after the loop.
                If atual.Count = tamanho Then
                    res.Add(atual)
                    atual = New List(Of T)
                End If
            Next
            If atual.Count > 0 Then res.Add(atual)
            Return res
        End Function

        ''' <summary>Splits the range into monthly periods (the first starts on the start date, the last ends on the end date).</summary>
        Public Shared Function GetSplittedListDatasPorMes(dataInicio As Date, dataFim As Date) As List(Of PeriodoDatas)
            Dim res As New List(Of PeriodoDatas)
            ' Times are dropped, so every period covers whole days.
            Dim di = dataInicio.Date
            Dim df = dataFim.Date
            ' An end date before the start date gives no periods at all.
            If df < di Then Return res
            Dim inicio = di
            While inicio <= df
                ' Last day of the current month: day 1 of the month, plus one month, minus one
                ' day. Starting from day 15 of a 30-day month this gives day 30.
                Dim fimMes = New Date(inicio.Year, inicio.Month, 1).AddMonths(1).AddDays(-1)
                ' Each period ends at the end of its month or at the end date, whichever comes
                ' first. For example, a range from the 10th of one month to the 5th of the month
                ' after next gives three periods: the 10th to month end, the whole middle month,
                ' and the 1st to the 5th.
                Dim fim = If(fimMes < df, fimMes, df)
                res.Add(New PeriodoDatas(inicio, fim))
                ' The next period starts the day after. After the last period this passes df,
                ' which ends the loop.
                inicio = fim.AddDays(1)
            End While
            Return res
        End Function

        ''' <summary>A valid date with the day capped at the month's last day (e.g. 31 February becomes 28/29).</summary>
        Public Shared Function ValidaData(ano As Integer, mes As Integer, dia As Integer) As Date
            ' Month is clamped to 1..12 and a year below 1 becomes the current year, so
            ' DaysInMonth gets valid arguments. The day is then clamped to 1 up to the last day,
            ' so day 31 in a 30-day month becomes 30.
            If mes < 1 Then mes = 1
            If mes > 12 Then mes = 12
            If ano < 1 Then ano = Date.Today.Year
            Dim ultimo = Date.DaysInMonth(ano, mes)
            If dia < 1 Then dia = 1
            If dia > ultimo Then dia = ultimo
            Return New Date(ano, mes, dia)
        End Function

        ''' <summary>Time in HH:mm format (00:00 to 23:59).</summary>
        Public Shared Function HoraValida(hora As String) As Boolean
            If String.IsNullOrWhiteSpace(hora) Then Return False
            ' Exactly one colon is required and outer spaces are trimmed. One-digit parts also
            ' pass, so "7:5" counts as valid and means 07:05.
            Dim partes = hora.Trim().Split(":"c)
            If partes.Length <> 2 Then Return False
            Dim h, m As Integer
            If Not Integer.TryParse(partes(0), h) OrElse Not Integer.TryParse(partes(1), m) Then Return False
            Return h >= 0 AndAlso h <= 23 AndAlso m >= 0 AndAlso m <= 59
        End Function

        ''' <summary>The date with the given hours and minutes (HH:mm). Without a valid time the date stays as is.</summary>
        Public Shared Function AtualizaDataPorHoraMinutos(data As Date, hora As String) As Date
            ' Validating first ensures the CInt conversions below always receive numbers in range.
            If Not HoraValida(hora) Then Return data
            Dim partes = hora.Trim().Split(":"c)
            ' The time is built from midnight of the date, so any time already on the date is
            ' replaced rather than added to.
            Return data.Date.AddHours(CInt(partes(0))).AddMinutes(CInt(partes(1)))
        End Function

        ''' <summary>Name of the weekday in Portuguese.</summary>
        Public Shared Function DaDiaDaSemana(data As Date) As String
            Select Case data.DayOfWeek
                Case DayOfWeek.Monday : Return "Segunda-feira"
                Case DayOfWeek.Tuesday : Return "Terça-feira"
                Case DayOfWeek.Wednesday : Return "Quarta-feira"
                Case DayOfWeek.Thursday : Return "Quinta-feira"
                Case DayOfWeek.Friday : Return "Sexta-feira"
                Case DayOfWeek.Saturday : Return "Sábado"
                ' Sunday is the only DayOfWeek value left, so it falls to Case Else.
                Case Else : Return "Domingo"
            End Select
        End Function

        ''' <summary>Text with digits only (and at most one decimal separator).</summary>
        Public Shared Function IsNumeric(texto As String) As Boolean
            If String.IsNullOrWhiteSpace(texto) Then Return False
            Dim d As Decimal
            ' The text is tried under the invariant culture first and then under the current
            ' culture. NumberStyles.Number also accepts a sign, group separators and surrounding
            ' spaces.
            Return Decimal.TryParse(texto.Trim(), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, d) OrElse
                   Decimal.TryParse(texto.Trim(), Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, d)
        End Function

        ''' <summary>Whether the access data has the invoicing service's address.</summary>
        Public Shared Function TemDadosAcesso(acesso As Object) As Boolean
            If acesso Is Nothing Then Return False
            ' UrlFaturar is read by name through reflection. An object without that property, or
            ' with a blank value, counts as having no access data.
            Return Not String.IsNullOrWhiteSpace(Servicos.LeTexto(acesso, "UrlFaturar"))
        End Function

        ''' <summary>Reads a text resource embedded in the given assembly (by assembly name and the end of the resource name).</summary>
        Public Shared Function LoadEmbeddedText(nomeAssembly As String, nomeRecurso As String, codificacao As Encoding) As String
            ' Search order is an already loaded assembly with that name, then Assembly.Load, and
            ' if loading throws, this helper's own assembly.
            Dim asm = AppDomain.CurrentDomain.GetAssemblies().FirstOrDefault(Function(a) String.Equals(a.GetName().Name, nomeAssembly, StringComparison.OrdinalIgnoreCase))
            If asm Is Nothing Then
                Try
                    asm = Reflection.Assembly.Load(nomeAssembly)
                Catch
                    asm = GetType(Utils).Assembly
                End Try
            End If
            ' Names are matched on their ending because embedded resource names carry a namespace
            ' prefix. When several names end the same way, the first one listed wins.
            Dim nome = asm.GetManifestResourceNames().FirstOrDefault(Function(n) n.EndsWith(nomeRecurso, StringComparison.OrdinalIgnoreCase))
            If nome Is Nothing Then
                ' Not in the given assembly: look in the other loaded assemblies.
                For Each outro In AppDomain.CurrentDomain.GetAssemblies().Where(Function(a) Not a.IsDynamic)
                    nome = outro.GetManifestResourceNames().FirstOrDefault(Function(n) n.EndsWith(nomeRecurso, StringComparison.OrdinalIgnoreCase))
                    If nome IsNot Nothing Then
                        asm = outro
                        Exit For
                    End If
                Next
            End If
            ' A resource found in no assembly gives an empty string rather than an exception.
            If nome Is Nothing Then Return ""
            Using s = asm.GetManifestResourceStream(nome)
                ' Nothing as the encoding falls back to Encoding.Default. This StreamReader
                ' constructor still honours a byte order mark at the start of the stream.
                Using rd As New StreamReader(s, If(codificacao, Encoding.Default))
                    Return rd.ReadToEnd()
                End Using
            End Using
        End Function

        ''' <summary>Daily password for restricted operations: the first 6 (hex) characters of the SHA-256 of
        ''' "key|yyyyMMdd", the key being the configuration's ChavePassDiaria setting. Without a key, no password is valid.</summary>
        Public Shared Function PassDiariaValida(pass As String) As Boolean
            ' Blank input or a missing key always fails. The input is trimmed and compared
            ' ignoring case, so lower-case hex is accepted too. Date.Today uses the local clock,
            ' so a password is valid only on its own calendar day.
            If String.IsNullOrWhiteSpace(pass) Then Return False
            Dim chave = System.Configuration.ConfigurationManager.AppSettings("ChavePassDiaria")
            If String.IsNullOrEmpty(chave) Then Return False
            Return String.Equals(PassDoDia(chave, Date.Today), pass.Trim(), StringComparison.OrdinalIgnoreCase)
        End Function

        Friend Shared Function PassDoDia(chave As String, dia As Date) As String
            Using sha = Security.Cryptography.SHA256.Create()
                ' The key and the day are joined with a pipe before hashing, so the same key gives
                ' a different password each day.
                Dim h = sha.ComputeHash(Encoding.UTF8.GetBytes(chave & "|" & dia.ToString("yyyyMMdd")))
                ' BitConverter writes upper-case hex pairs separated by dashes. Removing the
                ' dashes and keeping 6 characters leaves the first 3 bytes of the hash.
                Return BitConverter.ToString(h).Replace("-", "").Substring(0, 6)
            End Using
        End Function

#Region "Excel 2007"

        ''' <summary>Exports the DataTable to an Excel 2007 (xlsx) workbook with one sheet: header + rows.</summary>
        Public Shared Function ExportToNewByteArrayExcel2007(dt As DataTable) As Byte()
            ' A Nothing table is exported as a sheet with an empty header row and no data.
            If dt Is Nothing Then dt = New DataTable()
            Dim folha As New StringBuilder()
            folha.Append("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>")
            folha.Append("<worksheet xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main""><sheetData>")
            ' Row 1 holds the column names, and data rows start at row 2.
            Dim linha = 1
            folha.Append("<row r=""" & linha & """>")
            For c = 0 To dt.Columns.Count - 1
                folha.Append(CelulaTexto(c, linha, dt.Columns(c).ColumnName))
            Next
            folha.Append("</row>")
            For Each r As DataRow In dt.Rows
                linha += 1
                folha.Append("<row r=""" & linha & """>")
                For c = 0 To dt.Columns.Count - 1
                    Dim v = r(c)
                    ' Null cells are left out, but the row element is still written, so a row of
                    ' nulls still shows up as an empty row.
                    If v Is DBNull.Value OrElse v Is Nothing Then Continue For
                    If TypeOf v Is Integer OrElse TypeOf v Is Long OrElse TypeOf v Is Decimal OrElse TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Short Then
                        ' Every numeric type goes through Decimal and invariant formatting, so the
                        ' decimal mark is always a dot. A Double or Single outside Decimal's range
                        ' makes Convert.ToDecimal throw.
                        folha.Append("<c r=""" & NomeCelula(c, linha) & """><v>" & Convert.ToDecimal(v).ToString(Globalization.CultureInfo.InvariantCulture) & "</v></c>")
                    ElseIf TypeOf v Is Date Then
                        ' Dates are written as text rather than as numeric cells, and the time
                        ' part is added only when it is not midnight.
                        folha.Append(CelulaTexto(c, linha, CDate(v).ToString("dd-MM-yyyy" & If(CDate(v).TimeOfDay.Ticks = 0, "", " HH:mm:ss"))))
                    Else
                        folha.Append(CelulaTexto(c, linha, v.ToString()))
                    End If
                Next
                folha.Append("</row>")
            Next
            folha.Append("</sheetData></worksheet>")

            Dim nomeFolha = If(String.IsNullOrEmpty(dt.TableName), "Folha1", dt.TableName)
            ' Sheet names are cut to 31 characters, the length Excel allows.
            If nomeFolha.Length > 31 Then nomeFolha = nomeFolha.Substring(0, 31)
            ' Five parts make up the package: content types, root relationships pointing to the
            ' workbook, the workbook listing one sheet, its relationships to sheet1.xml, and the
            ' sheet itself. The sheet path must match in the override and the relationship.
            Dim ficheiros As New List(Of KeyValuePair(Of String, String)) From {
                New KeyValuePair(Of String, String)("[Content_Types].xml",
                    "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types"">" &
                    "<Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/>" &
                    "<Override PartName=""/xl/workbook.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml""/>" &
                    "<Override PartName=""/xl/worksheets/sheet1.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml""/></Types>"),
                New KeyValuePair(Of String, String)("_rels/.rels",
                    "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships"">" &
                    "<Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"" Target=""xl/workbook.xml""/></Relationships>"),
                New KeyValuePair(Of String, String)("xl/workbook.xml",
                    "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><workbook xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main"" xmlns:r=""http://schemas.openxmlformats.org/officeDocument/2006/relationships"">" &
                    "<sheets><sheet name=""" & Security.SecurityElement.Escape(nomeFolha) & """ sheetId=""1"" r:id=""rId1""/></sheets></workbook>"),
                New KeyValuePair(Of String, String)("xl/_rels/workbook.xml.rels",
                    "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships"">" &
                    "<Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/worksheet"" Target=""worksheets/sheet1.xml""/></Relationships>"),
                New KeyValuePair(Of String, String)("xl/worksheets/sheet1.xml", folha.ToString())}
            Return Zip(ficheiros)
        End Function

        Private Shared Function NomeCelula(coluna As Integer, linha As Integer) As String
            Dim nome = ""
            ' Column letters use bijective base 26. For example, index 27 gives n = 28, remainder
            ' 1 → "B", then n = 1, remainder 0 → "A", so the result is "AB"; index 0 gives "A" and
            ' index 26 gives "AA".
            Dim n = coluna + 1
            While n > 0
                Dim resto = (n - 1) Mod 26
                nome = ChrW(65 + resto) & nome
                n = (n - 1) \ 26
            End While
            Return nome & linha
        End Function

        Private Shared Function CelulaTexto(coluna As Integer, linha As Integer, texto As String) As String
            ' Inline strings avoid a shared-strings part. xml:space="preserve" keeps leading and
            ' trailing spaces, and SecurityElement.Escape turns &, <, > and quotes into entities.
            Return "<c r=""" & NomeCelula(coluna, linha) & """ t=""inlineStr""><is><t xml:space=""preserve"">" &
                   Security.SecurityElement.Escape(If(texto, "")) & "</t></is></c>"
        End Function

        ''' <summary>ZIP file with the entries stored uncompressed.</summary>
        Friend Shared Function Zip(entradas As List(Of KeyValuePair(Of String, String))) As Byte()
            ' Local entries are written straight into ms, while the central directory is built
            ' separately in central and appended only after all entries.
            Using ms As New MemoryStream()
                Dim bw As New BinaryWriter(ms)
                Dim central As New MemoryStream()
                Dim cw As New BinaryWriter(central)
                For Each e In entradas
                    Dim nome = Encoding.UTF8.GetBytes(e.Key)
                    Dim dados = Encoding.UTF8.GetBytes(e.Value)
                    Dim crc = Crc32(dados)
                    ' The offset of each local header is taken before it is written, because the
                    ' central directory record must point back to it.
                    Dim offset = CUInt(ms.Position)
                    ' Local file header: signature, version needed 20, flag bit 11 marking UTF-8
                    ' names, and method 0, meaning the data is stored without compression.
                    bw.Write(&H4034B50UI) : bw.Write(CUShort(20)) : bw.Write(CUShort(&H800)) : bw.Write(CUShort(0))
                    ' Compressed and uncompressed sizes are the same value because the data is
                    ' stored as is.
                    bw.Write(CUShort(0)) : bw.Write(CUShort(&H21)) : bw.Write(crc) : bw.Write(CUInt(dados.Length)) : bw.Write(CUInt(dados.Length))
                    bw.Write(CUShort(nome.Length)) : bw.Write(CUShort(0)) : bw.Write(nome) : bw.Write(dados)
                    ' The central directory record repeats the local header fields and adds
                    ' comment length, disk number, attributes and the local header offset.
                    cw.Write(&H2014B50UI) : cw.Write(CUShort(20)) : cw.Write(CUShort(20)) : cw.Write(CUShort(&H800)) : cw.Write(CUShort(0))
                    cw.Write(CUShort(0)) : cw.Write(CUShort(&H21)) : cw.Write(crc) : cw.Write(CUInt(dados.Length)) : cw.Write(CUInt(dados.Length))
                    cw.Write(CUShort(nome.Length)) : cw.Write(CUShort(0)) : cw.Write(CUShort(0)) : cw.Write(CUShort(0)) : cw.Write(CUShort(0))
                    cw.Write(0UI) : cw.Write(offset) : cw.Write(nome)
                Next
                cw.Flush()
                ' The central directory starts where the last local entry ends, and this offset
                ' goes into the end record.
                Dim inicioCentral = CUInt(ms.Position)
                bw.Write(central.ToArray())
                ' End of central directory record: disk numbers 0, the entry count on this disk
                ' and in total, directory size and start offset, and no comment. CUShort throws
                ' beyond 65535 entries and CUInt throws once a position passes the 32-bit range.
                bw.Write(&H6054B50UI) : bw.Write(CUShort(0)) : bw.Write(CUShort(0)) : bw.Write(CUShort(entradas.Count)) : bw.Write(CUShort(entradas.Count))
                bw.Write(CUInt(central.Length)) : bw.Write(inicioCentral) : bw.Write(CUShort(0))
                bw.Flush()
                Return ms.ToArray()
            End Using
        End Function

        Private Shared Function Crc32(dados As Byte()) As UInteger
            ' Standard CRC-32 as ZIP requires: the reflected polynomial EDB88320, processed bit by
            ' bit, with a starting value of all ones and the result inverted at the end.
            Dim crc As UInteger = &HFFFFFFFFUI
            For Each b In dados
                crc = crc Xor b
                For k = 0 To 7
                    If (crc And 1UI) <> 0 Then
                        crc = (crc >> 1) Xor &HEDB88320UI
                    Else
                        crc >>= 1
                    End If
                Next
            Next
            Return Not crc
        End Function

#End Region

    End Class

End Namespace
