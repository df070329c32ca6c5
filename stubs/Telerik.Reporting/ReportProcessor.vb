' Replaces Telerik Reporting (Telerik.Reporting.Processing): renders the report's title and data as a plain PDF with PDFsharp.
Imports System.Collections
Imports System.Data
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf

Namespace Telerik.Reporting.Processing

    ''' <summary>Result of rendering a report.</summary>
    Public Class RenderingResult
        Public Property DocumentBytes As Byte()
        Public Property HasErrors As Boolean
        Public Property Errors As Exception() = New Exception() {}
    End Class

    ''' <summary>
    ''' Renders reports. PDF is the only format: the title at the top and the data in a table (one column per
    ''' DataTable column or object property), with page breaks.
    ''' </summary>
    Public Class ReportProcessor

        ''' <summary>
        ''' The device-info table is ignored in this stub, whereas Telerik's processor passes it to
        ''' the renderer as rendering settings.
        ''' </summary>
        Public Function RenderReport(formato As String, origem As ReportSource, Optional infoDispositivo As Hashtable = Nothing) As RenderingResult
            Dim relatorio = If(origem Is Nothing, Nothing, origem.ObtemRelatorio())
            Dim res As New RenderingResult()
            ' Only PDF is rendered here: a null format counts as PDF, and any other format gives a
            ' result with HasErrors and a NotSupportedException but no document bytes. Telerik
            ' also renders other formats, such as XLSX, DOCX and CSV.
            If Not String.Equals(If(formato, "PDF"), "PDF", StringComparison.OrdinalIgnoreCase) Then
                res.HasErrors = True
                res.Errors = New Exception() {New NotSupportedException("Formato não suportado: " & formato & " (só PDF).")}
                Return res
            End If
            If relatorio Is Nothing Then relatorio = New Report()
            Try
                ' The PDF holds only the report title and a plain table of the data source's
                ' columns, drawn page by page. Telerik renders the items laid out in the report's
                ' own definition.
                res.DocumentBytes = DesenhaPdf(relatorio)
            Catch ex As Exception
                res.HasErrors = True
                res.Errors = New Exception() {ex}
            End Try
            Return res
        End Function

#Region "Desenho"

        Private Const Margem As Double = 36

        Private Shared Function DesenhaPdf(relatorio As Report) As Byte()
            ResolvedorLetras.Garante()
            Dim colunas As List(Of String) = Nothing
            Dim linhas As List(Of String()) = Nothing
            LeDados(relatorio.DataSource, colunas, linhas)

            Dim doc As New PdfDocument()
            doc.Info.Title = relatorio.Title
            Dim fTitulo As New XFont("DejaVu Sans", 13, XFontStyleEx.Bold)
            Dim fCab As New XFont("DejaVu Sans", 8, XFontStyleEx.Bold)
            Dim fNormal As New XFont("DejaVu Sans", 8)
            Dim alturaLinha = 12.0

            Dim pagina As PdfPage = Nothing
            Dim g As XGraphics = Nothing
            Dim y As Double = 0
            Dim larguraCol As Double = 0

            Dim novaPagina = Sub()
                                 If g IsNot Nothing Then g.Dispose()
                                 pagina = doc.AddPage()
                                 If colunas.Count > 6 Then pagina.Orientation = PdfSharp.PageOrientation.Landscape
                                 g = XGraphics.FromPdfPage(pagina)
                                 y = Margem
                                 Dim largura = pagina.Width.Point - 2 * Margem
                                 larguraCol = If(colunas.Count = 0, largura, largura / colunas.Count)
                                 If Not String.IsNullOrEmpty(relatorio.Title) Then
                                     g.DrawString(relatorio.Title, fTitulo, XBrushes.Black, New XRect(Margem, y, largura, 18), XStringFormats.TopLeft)
                                     y += 24
                                 End If
                                 For i = 0 To colunas.Count - 1
                                     g.DrawString(ResolvedorLetras.Corta(g, colunas(i), fCab, larguraCol - 4), fCab, XBrushes.Black, New XRect(Margem + i * larguraCol, y, larguraCol - 4, alturaLinha), XStringFormats.TopLeft)
                                 Next
                                 y += alturaLinha
                                 g.DrawLine(XPens.Black, Margem, y, pagina.Width.Point - Margem, y)
                                 y += 3
                             End Sub

            novaPagina()
            For Each l In linhas
                If y + alturaLinha > pagina.Height.Point - Margem Then novaPagina()
                For i = 0 To Math.Min(l.Length, colunas.Count) - 1
                    g.DrawString(ResolvedorLetras.Corta(g, l(i), fNormal, larguraCol - 4), fNormal, XBrushes.Black, New XRect(Margem + i * larguraCol, y, larguraCol - 4, alturaLinha), XStringFormats.TopLeft)
                Next
                y += alturaLinha
            Next
            g.Dispose()

            Using ms As New MemoryStream()
                doc.Save(ms, False)
                Return ms.ToArray()
            End Using
        End Function

        ''' <summary>Columns and rows (as text) of the data source.</summary>
        Private Shared Sub LeDados(fonte As Object, ByRef colunas As List(Of String), ByRef linhas As List(Of String()))
            colunas = New List(Of String)
            linhas = New List(Of String())
            If fonte Is Nothing Then Exit Sub
            If TypeOf fonte Is DataSet AndAlso DirectCast(fonte, DataSet).Tables.Count > 0 Then fonte = DirectCast(fonte, DataSet).Tables(0)
            If TypeOf fonte Is DataTable Then
                Dim dt = DirectCast(fonte, DataTable)
                For Each c As DataColumn In dt.Columns
                    colunas.Add(c.ColumnName)
                Next
                For Each r As DataRow In dt.Rows
                    linhas.Add(dt.Columns.Cast(Of DataColumn).Select(Function(c) Texto(r(c))).ToArray())
                Next
                Exit Sub
            End If
            Dim itens As New List(Of Object)
            If TypeOf fonte Is IEnumerable AndAlso Not TypeOf fonte Is String Then
                For Each o In DirectCast(fonte, IEnumerable)
                    itens.Add(o)
                Next
            Else
                itens.Add(fonte)
            End If
            Dim primeiro = itens.FirstOrDefault(Function(o) o IsNot Nothing)
            If primeiro Is Nothing Then Exit Sub
            If EhSimples(primeiro.GetType()) Then
                colunas.Add("Valor")
                For Each o In itens
                    linhas.Add(New String() {Texto(o)})
                Next
                Exit Sub
            End If
            Dim props = primeiro.GetType().GetProperties(BindingFlags.Instance Or BindingFlags.Public).
                Where(Function(p) p.GetIndexParameters().Length = 0 AndAlso EhSimples(p.PropertyType)).ToList()
            colunas.AddRange(props.Select(Function(p) p.Name))
            For Each o In itens
                If o Is Nothing Then Continue For
                linhas.Add(props.Select(Function(p) Texto(If(p.DeclaringType.IsInstanceOfType(o), p.GetValue(o, Nothing), Nothing))).ToArray())
            Next
        End Sub

        Private Shared Function EhSimples(t As Type) As Boolean
            Dim n = Nullable.GetUnderlyingType(t)
            If n IsNot Nothing Then t = n
            Return t.IsPrimitive OrElse t.IsEnum OrElse t Is GetType(String) OrElse t Is GetType(Decimal) OrElse t Is GetType(Date)
        End Function

        Private Shared Function Texto(v As Object) As String
            If v Is Nothing OrElse v Is DBNull.Value Then Return ""
            If TypeOf v Is Date Then
                Dim d = CDate(v)
                Return d.ToString(If(d.TimeOfDay.Ticks = 0, "dd-MM-yyyy", "dd-MM-yyyy HH:mm"))
            End If
            If TypeOf v Is Decimal OrElse TypeOf v Is Double OrElse TypeOf v Is Single Then Return Convert.ToDecimal(v).ToString("N2", CultureInfo.GetCultureInfo("pt-PT"))
            Return v.ToString()
        End Function

#End Region

    End Class

    ''' <summary>
    ''' The system's DejaVu fonts for PDFsharp (Linux lacks the Windows ones), and cutting and wrapping text to a
    ''' given width: the same for these reports, the back end's and the invoicing program's PDFs.
    ''' </summary>
    Public Class ResolvedorLetras
        Implements IFontResolver

        Private Shared ReadOnly Pastas As String() = {"/usr/share/fonts/truetype/dejavu", "/usr/share/fonts/dejavu", "C:\Windows\Fonts"}
        Private Shared ReadOnly Bloqueio As New Object

        Public Function ResolveTypeface(familyName As String, bold As Boolean, italic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            Dim face = "DejaVuSans"
            If bold AndAlso italic Then
                face = "DejaVuSans-BoldOblique"
            ElseIf bold Then
                face = "DejaVuSans-Bold"
            ElseIf italic Then
                face = "DejaVuSans-Oblique"
            End If
            Return New FontResolverInfo(face)
        End Function

        Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
            For Each pasta In Pastas
                Dim f = Path.Combine(pasta, faceName & ".ttf")
                If File.Exists(f) Then Return File.ReadAllBytes(f)
            Next
            Dim alternativa = Path.Combine(Pastas(0), "DejaVuSans.ttf")
            If File.Exists(alternativa) Then Return File.ReadAllBytes(alternativa)
            Dim arial = Path.Combine("C:\Windows\Fonts", If(faceName.Contains("Bold"), "arialbd.ttf", "arial.ttf"))
            If File.Exists(arial) Then Return File.ReadAllBytes(arial)
            Return Nothing
        End Function

        ''' <summary>Sets this resolver, unless another component already did.</summary>
        Public Shared Sub Garante()
            SyncLock Bloqueio
                If GlobalFontSettings.FontResolver Is Nothing Then
                    Try
                        GlobalFontSettings.FontResolver = New ResolvedorLetras()
                    Catch
                        ' Another component already set the font resolver.
                    End Try
                End If
            End SyncLock
        End Sub

        ''' <summary>The text cut (with "…") to fit the width.</summary>
        Public Shared Function Corta(g As XGraphics, texto As String, f As XFont, largura As Double) As String
            If String.IsNullOrEmpty(texto) Then Return ""
            If g.MeasureString(texto, f).Width <= largura Then Return texto
            Dim t = texto
            While t.Length > 1 AndAlso g.MeasureString(t & "…", f).Width > largura
                t = t.Substring(0, t.Length - 1)
            End While
            Return t & "…"
        End Function

        ''' <summary>The text in lines that fit the width (breaking at line breaks and between words).</summary>
        Public Shared Function Quebra(g As XGraphics, texto As String, f As XFont, largura As Double) As List(Of String)
            Dim res As New List(Of String)
            For Each paragrafo In If(texto, "").Replace(vbCrLf, vbLf).Split(CChar(vbLf))
                Dim atual = ""
                For Each palavra In paragrafo.Split(" "c)
                    Dim tentativa = If(atual = "", palavra, atual & " " & palavra)
                    If atual <> "" AndAlso g.MeasureString(tentativa, f).Width > largura Then
                        res.Add(atual)
                        atual = palavra
                    Else
                        atual = tentativa
                    End If
                Next
                res.Add(atual)
            Next
            Return res
        End Function
    End Class

End Namespace
