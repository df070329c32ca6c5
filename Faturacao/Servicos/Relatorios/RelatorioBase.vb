' The product's back end (replaces the RelatoriosFaturacao report library): base of the reports.
' Each report is a Telerik.Reporting.Report (the stand-in in stubs/Telerik.Reporting) with a title, header
' lines and a data table. ToPDF draws it as a plain A4 PDF with PDFsharp.
Imports System.Data
Imports System.IO
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports Letras = Telerik.Reporting.Processing.ResolvedorLetras

Namespace Global.RelatoriosFaturacao

    ''' <summary>Column of a report table (relative width, and right alignment for amounts).</summary>
    Friend Class ColunaRelatorio
        Public Property Titulo As String
        ''' <summary>
        ''' Largura is a relative weight, not points. In GeraPDF each column gets Largura divided by
        ''' the sum of all weights, times the printable width. For example, weights 1 and 2 on a
        ''' portrait A4 page (about 523 pt between the 36 pt margins) give about 174 pt and 349 pt.
        ''' </summary>
        Public Property Largura As Double
        ''' <summary>
        ''' When true, both the column heading and every cell in that column are drawn
        ''' right-aligned.
        ''' </summary>
        Public Property Direita As Boolean

        Public Sub New(titulo As String, largura As Double, Optional direita As Boolean = False)
            Me.Titulo = titulo
            Me.Largura = largura
            Me.Direita = direita
        End Sub
    End Class

    ''' <summary>Simple report: title, header lines, table (with page breaks) and footer lines.</summary>
    Public MustInherit Class RelatorioBase
        Inherits Telerik.Reporting.Report

        ''' <summary>
        ''' Drawn at the top of every page and also stored as the PDF document's title.
        ''' </summary>
        Friend Property TituloRelatorio As String = ""
        ''' <summary>
        ''' Printed only on the first page, under the title, with each entry wrapped to the
        ''' printable width.
        ''' </summary>
        Friend Property Cabecalho As New List(Of String)
        Friend Property Colunas As New List(Of ColunaRelatorio)
        ''' <summary>
        ''' Each array is one table row, matched to Colunas by position. A row shorter than Colunas
        ''' leaves the remaining cells blank. Cells beyond the column count are ignored, both in the
        ''' PDF and in the DataTable.
        ''' </summary>
        Friend Property Linhas As New List(Of String())
        ''' <summary>Group lines: index of the table row before which the group's text appears.</summary>
        Friend Property Grupos As New Dictionary(Of Integer, String)
        ''' <summary>
        ''' Drawn in bold after the table, below a rule. Long lines are wrapped, and a new page is
        ''' started when the space runs out.
        ''' </summary>
        Friend Property Rodape As New List(Of String)
        ''' <summary>
        ''' Turns every page to landscape, which widens the printable width that the column weights
        ''' share.
        ''' </summary>
        Friend Property Paisagem As Boolean

        ''' <summary>Fills the title, header, columns and rows from the report's data.</summary>
        Friend MustOverride Sub Preenche()

        ''' <summary>
        ''' Nothing becomes an empty string, so values can be concatenated directly into headers and
        ''' cells.
        ''' </summary>
        Friend Shared Function Txt(v As Object) As String
            If v Is Nothing Then Return ""
            Return v.ToString()
        End Function

        ''' <summary>
        ''' Formats a value with two decimals using Portuguese separators (12.5 becomes "12,50").
        ''' Strings are first parsed with the current culture. Text that is not a number is returned
        ''' unchanged instead of raising an error.
        ''' </summary>
        Friend Shared Function Num(v As Object) As String
            If v Is Nothing Then Return ""
            Dim d As Decimal
            If TypeOf v Is String Then
                If Not Decimal.TryParse(CStr(v), Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, d) Then Return CStr(v)
            Else
                Try
                    d = Convert.ToDecimal(v)
                Catch
                    Return v.ToString()
                End Try
            End If
            ' The output culture is fixed to pt-PT, whatever the input culture was.
            Return d.ToString("N2", Globalization.CultureInfo.GetCultureInfo("pt-PT"))
        End Function

        ''' <summary>
        ''' Uses the same parsing as Num, but returns 0 for Nothing or any value that cannot be
        ''' converted. This lets sums over such values never fail.
        ''' </summary>
        Friend Shared Function Dec(v As Object) As Decimal
            If v Is Nothing Then Return 0D
            Dim d As Decimal
            If TypeOf v Is String Then
                If Decimal.TryParse(CStr(v), Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, d) Then Return d
                Return 0D
            End If
            Try
                Return Convert.ToDecimal(v)
            Catch
                Return 0D
            End Try
        End Function

        ''' <summary>Fills the report and hands the title and table to the Telerik.Reporting.Report (Title and DataSource),
        ''' so the report designer can show it too.</summary>
        Protected Sub Prepara()
            ' Prepara runs from each report's constructor and again from GeraPDF. Clearing first
            ' keeps a second call from duplicating rows, columns, groups and footer lines.
            Linhas.Clear() : Cabecalho.Clear() : Colunas.Clear() : Grupos.Clear() : Rodape.Clear()
            Preenche()
            ' The type name and title are copied onto the report's Name and Title properties
            ' through Atribui, so the designer sees the same values the PDF uses.
            Global.Faturacao.Servicos.Atribui(Me, "Name", Me.GetType().Name)
            Global.Faturacao.Servicos.Atribui(Me, "Title", TituloRelatorio)
            Dim dt As New DataTable(Me.GetType().Name)
            For Each c In Colunas
                ' A column with an empty title is named "Coluna" plus the current column count. A
                ' repeated title gets trailing spaces until it is unique, because DataTable column
                ' names must differ. For example, two "País" columns become "País" and "País ".
                Dim nome = If(String.IsNullOrEmpty(c.Titulo), "Coluna" & dt.Columns.Count, c.Titulo)
                While dt.Columns.Contains(nome)
                    nome &= " "
                End While
                dt.Columns.Add(nome, GetType(String))
            Next
            For Each l In Linhas
                ' The value array is sized to the columns, and Math.Min copies only the cells that
                ' fit, so a row of any length is accepted.
                Dim valores(dt.Columns.Count - 1) As Object
                For i = 0 To Math.Min(l.Length, valores.Length) - 1
                    valores(i) = l(i)
                Next
                dt.Rows.Add(valores)
            Next
            Global.Faturacao.Servicos.Atribui(Me, "DataSource", dt)
        End Sub

        ''' <summary>The report as PDF.</summary>
        Public Overridable Function GeraPDF() As Byte()
            ' GeraPDF refills the data before drawing, so the PDF reflects the report's data at
            ' the time of the call.
            Prepara()
            Letras.Garante()
            Using pdf As New PdfDocument()
                pdf.Info.Title = TituloRelatorio
                ' WinAnsi text and uncompressed content, so the report's text is readable in the PDF itself.
                pdf.Options.CompressContentStreams = False
                ' WinAnsi encoding is shared by all three fonts, which are the title font and the
                ' regular and bold body fonts.
                Dim opcoes As New XPdfFontOptions(PdfFontEncoding.WinAnsi)
                Dim fTitulo As New XFont("DejaVu Sans", 13, XFontStyleEx.Bold, opcoes)
                Dim fNormal As New XFont("DejaVu Sans", 8, XFontStyleEx.Regular, opcoes)
                Dim fNegrito As New XFont("DejaVu Sans", 8, XFontStyleEx.Bold, opcoes)
                ' The margin is 36 points (half an inch) on every side. The bottom margin also
                ' holds the page number.
                Dim margem As Double = 36
                Dim pagina As PdfPage = Nothing
                Dim g As XGraphics = Nothing
                Dim y As Double = 0
                Dim largura As Double = 0
                Dim altura As Double = 0
                Dim nPagina = 0
                ' The sum is floored at 1, which avoids a division by zero when a report has no
                ' columns.
                Dim totalRel = Math.Max(Colunas.Sum(Function(c) c.Largura), 1)
                Dim alturaLinha As Double = 11

                ' novaPagina shares pagina, g, y, largura, altura and nPagina with the drawing
                ' loop below. It disposes the previous page's graphics, adds an A4 page,
                ' recomputes the size (which swaps in landscape), resets y and draws the title.
                ' The first-page header is drawn only on page 1. The column-heading row and its
                ' rule are drawn on every page.
                Dim novaPagina = Sub()
                                     If g IsNot Nothing Then g.Dispose()
                                     pagina = pdf.AddPage()
                                     pagina.Size = PdfSharp.PageSize.A4
                                     If Paisagem Then pagina.Orientation = PdfSharp.PageOrientation.Landscape
                                     g = XGraphics.FromPdfPage(pagina)
                                     largura = pagina.Width.Point - 2 * margem
                                     altura = pagina.Height.Point
                                     nPagina += 1
                                     y = margem
                                     g.DrawString(TituloRelatorio, fTitulo, XBrushes.Black, New XRect(margem, y, largura, 18), XStringFormats.TopLeft)
                                     y += 22
                                     If nPagina = 1 Then
                                         For Each c In Cabecalho
                                             For Each parte In Letras.Quebra(g, c, fNormal, largura)
                                                 g.DrawString(parte, fNormal, XBrushes.Black, New XRect(margem, y, largura, alturaLinha), XStringFormats.TopLeft)
                                                 y += alturaLinha
                                             Next
                                         Next
                                         y += 6
                                     End If
                                     If Colunas.Count > 0 Then
                                         Dim x = margem
                                         For Each col In Colunas
                                             ' For example, the MapaIVA weights total 14.2. On a
                                             ' landscape page about 770 pt wide, "Tipo doc." gets
                                             ' about 119 pt and every other column about 54 pt.
                                             Dim w = largura * col.Largura / totalRel
                                             ' Corta shortens the heading to fit the column minus
                                             ' 4 pt, which leaves 2 pt of padding on each side.
                                             g.DrawString(Corta(g, col.Titulo, fNegrito, w - 4), fNegrito, XBrushes.Black, New XRect(x + 2, y, w - 4, alturaLinha),
                                                          If(col.Direita, XStringFormats.TopRight, XStringFormats.TopLeft))
                                             x += w
                                         Next
                                         y += alturaLinha + 1
                                         g.DrawLine(XPens.Black, margem, y, margem + largura, y)
                                         y += 3
                                     End If
                                 End Sub

                ' The first page must exist before the loop, because the loop and the footer draw
                ' on g.
                novaPagina()
                For i = 0 To Linhas.Count - 1
                    ' A page break happens when two more row heights would cross the area 14 pt
                    ' above the bottom margin. On portrait A4 (about 842 pt tall) that is when y
                    ' exceeds about 770.
                    If y + 2 * alturaLinha > altura - margem - 14 Then novaPagina()
                    Dim grupo As String = Nothing
                    ' The break check runs before the group heading, so a heading is always drawn
                    ' on the same page as the row that follows it.
                    If Grupos.TryGetValue(i, grupo) Then
                        y += 3
                        g.DrawString(Corta(g, grupo, fNegrito, largura), fNegrito, XBrushes.Black, New XRect(margem, y, largura, alturaLinha), XStringFormats.TopLeft)
                        y += alturaLinha + 1
                    End If
                    Dim x = margem
                    Dim linha = Linhas(i)
                    For c = 0 To Colunas.Count - 1
                        Dim col = Colunas(c)
                        Dim w = largura * col.Largura / totalRel
                        ' Missing cells and Nothing cells are drawn as empty text.
                        Dim texto = If(c < linha.Length, If(linha(c), ""), "")
                        g.DrawString(Corta(g, texto, fNormal, w - 4), fNormal, XBrushes.Black, New XRect(x + 2, y, w - 4, alturaLinha),
                                     If(col.Direita, XStringFormats.TopRight, XStringFormats.TopLeft))
                        x += w
                    Next
                    y += alturaLinha
                Next
                If Rodape.Count > 0 Then
                    y += 4
                    g.DrawLine(XPens.Black, margem, y, margem + largura, y)
                    y += 4
                    For Each r In Rodape
                        For Each parte In Letras.Quebra(g, r, fNegrito, largura)
                            ' Pages are checked per wrapped line. A page started here repeats the
                            ' title and column headings but not the first-page header.
                            If y + alturaLinha > altura - margem - 14 Then novaPagina()
                            g.DrawString(parte, fNegrito, XBrushes.Black, New XRect(margem, y, largura, alturaLinha), XStringFormats.TopLeft)
                            y += alturaLinha
                        Next
                    Next
                End If
                ' The page count is known only after everything is drawn. So the last graphics
                ' object is released first, and each page is reopened afterwards to add "Página n
                ' de total".
                If g IsNot Nothing Then g.Dispose()
                ' Page numbers.
                For p = 0 To pdf.PageCount - 1
                    ' Append mode draws on top of the existing page content instead of replacing
                    ' it.
                    Using gp = XGraphics.FromPdfPage(pdf.Pages(p), XGraphicsPdfPageOptions.Append)
                        gp.DrawString("Página " & (p + 1) & " de " & pdf.PageCount, fNormal, XBrushes.Gray,
                                      New XRect(margem, pdf.Pages(p).Height.Point - margem + 4, pdf.Pages(p).Width.Point - 2 * margem, 10), XStringFormats.TopRight)
                    End Using
                Next
                Using ms As New MemoryStream()
                    ' False keeps the memory stream open so its bytes can be read out afterwards.
                    pdf.Save(ms, False)
                    Return ms.ToArray()
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Line breaks are turned into spaces so that a cell is always a single line. The text is
        ''' then cut to the given width.
        ''' </summary>
        Private Shared Function Corta(g As XGraphics, texto As String, f As XFont, largura As Double) As String
            If String.IsNullOrEmpty(texto) Then Return ""
            Return Letras.Corta(g, texto.Replace(vbCr, " ").Replace(vbLf, " "), f, largura)
        End Function

    End Class

End Namespace
