' Replaces the external (certified) invoicing program: plain PDFs (documents, receipts and maps) made with PDFsharp.
Imports Faturacao.ExternalServices.BdExterna
Imports System.IO
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports Letras = Telerik.Reporting.Processing.ResolvedorLetras

Namespace ExternalServices

    ''' <summary>Writes a plain PDF line by line, with automatic page breaks.</summary>
    Friend Class PdfSimples

        Private ReadOnly _doc As New PdfDocument()
        Private _pagina As PdfPage
        Private _g As XGraphics
        Private _y As Double
        Private ReadOnly _a5 As Boolean
        Private Const Margem As Double = 40

        Friend ReadOnly Normal As XFont
        Friend ReadOnly Negrito As XFont
        Friend ReadOnly Titulo As XFont

        Friend Sub New(titulo As String, Optional a5 As Boolean = False, Optional paisagem As Boolean = False)
            Letras.Garante()
            _a5 = a5
            _paisagem = paisagem
            _doc.Info.Title = titulo
            Normal = New XFont("DejaVu Sans", If(a5, 7, 8))
            Negrito = New XFont("DejaVu Sans", If(a5, 7, 8), XFontStyleEx.Bold)
            Me.Titulo = New XFont("DejaVu Sans", If(a5, 11, 13), XFontStyleEx.Bold)
            NovaPagina()
        End Sub

        Private ReadOnly _paisagem As Boolean

        Friend ReadOnly Property Largura As Double
            Get
                Return _pagina.Width.Point - 2 * Margem
            End Get
        End Property

        Private Sub NovaPagina()
            If _g IsNot Nothing Then _g.Dispose()
            _pagina = _doc.AddPage()
            _pagina.Size = If(_a5, PdfSharp.PageSize.A5, PdfSharp.PageSize.A4)
            If _paisagem Then _pagina.Orientation = PdfSharp.PageOrientation.Landscape
            _g = XGraphics.FromPdfPage(_pagina)
            _y = Margem
        End Sub

        Private Sub Garante(altura As Double)
            If _y + altura > _pagina.Height.Point - Margem Then NovaPagina()
        End Sub

        Friend Sub Texto(txt As String, Optional fonte As XFont = Nothing, Optional x As Double = 0)
            fonte = If(fonte, Normal)
            Dim h = fonte.GetHeight() + 2
            For Each parte In Letras.Quebra(_g, If(txt, ""), fonte, Largura - x)
                Garante(h)
                _g.DrawString(parte, fonte, XBrushes.Black, New XRect(Margem + x, _y, Largura - x, h), XStringFormats.TopLeft)
                _y += h
            Next
        End Sub

        Friend Sub Espaco(Optional pontos As Double = 6)
            _y += pontos
        End Sub

        Friend Sub Linha()
            Garante(4)
            _g.DrawLine(XPens.Gray, Margem, _y + 1, Margem + Largura, _y + 1)
            _y += 4
        End Sub

        ''' <summary>A table line: columns with the given relative widths. Numbers align right.</summary>
        Friend Sub LinhaTabela(colunas As IList(Of String), larguras As IList(Of Double), Optional fonte As XFont = Nothing, Optional direita As IList(Of Boolean) = Nothing)
            fonte = If(fonte, Normal)
            Dim h = fonte.GetHeight() + 3
            Garante(h)
            Dim total = larguras.Sum()
            Dim x = Margem
            For i = 0 To colunas.Count - 1
                Dim w = Largura * larguras(i) / total
                Dim txt = Letras.Corta(_g, If(colunas(i), ""), fonte, w - 2)
                Dim alinhaDireita = direita IsNot Nothing AndAlso i < direita.Count AndAlso direita(i)
                _g.DrawString(txt, fonte, XBrushes.Black, New XRect(x, _y, w - 2, h), If(alinhaDireita, XStringFormats.TopRight, XStringFormats.TopLeft))
                x += w
            Next
            _y += h
        End Sub

        Friend Sub Imagem(bytes As Byte(), largura As Double)
            If bytes Is Nothing OrElse bytes.Length = 0 Then Exit Sub
            Try
                Using ms As New MemoryStream(bytes)
                    Dim img = XImage.FromStream(ms)
                    Dim h = largura * img.PixelHeight / Math.Max(1, img.PixelWidth)
                    Garante(h)
                    _g.DrawImage(img, Margem, _y, largura, h)
                    _y += h + 4
                End Using
            Catch
                ' An unreadable logo does not stop printing.
            End Try
        End Sub

        Friend Function ToBytes() As Byte()
            If _g IsNot Nothing Then _g.Dispose() : _g = Nothing
            Using ms As New MemoryStream()
                _doc.Save(ms, False)
                Return ms.ToArray()
            End Using
        End Function

    End Class

End Namespace
