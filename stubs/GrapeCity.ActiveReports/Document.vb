' Stand-in for the report engine (see README): the document that a run fills with pages, the page
' items that the exporters and the viewer draw, and the value types that the designer code sets.
Imports System.Drawing
Imports SkiaSharp

Namespace Document

    ''' <summary>The pages of a run. It outlives the report, so it can be shown or saved after Dispose.</summary>
    Public Class SectionDocument
        Public ReadOnly Property Pages As New List(Of DocumentPage)
        Public ReadOnly Property Printer As New DocumentPrinter

        ''' <summary>Prints every page on Printer (the default printer when PrinterName is empty), without
        ''' dialogs: the three switches are not used.</summary>
        Public Sub Print(showDialog As Boolean, showProgress As Boolean, inBackground As Boolean)
            If Pages.Count = 0 Then Return
            Using pd As New System.Drawing.Printing.PrintDocument()
                If Not String.IsNullOrEmpty(Printer.PrinterName) Then pd.PrinterSettings.PrinterName = Printer.PrinterName
                pd.PrinterSettings.Copies = Printer.PrinterSettings.Copies
                pd.DefaultPageSettings.Landscape = Printer.Landscape
                Dim index As Integer = 0
                AddHandler pd.PrintPage,
                    Sub(sender, e)
                        Dim page As DocumentPage = Pages(index)
                        Using img As Image = Image.FromStream(New IO.MemoryStream(PagePainter.Png(page, 200)))
                            ' The printer's units are hundredths of an inch.
                            e.Graphics.DrawImage(img, 0, 0, page.Width * 100, page.Height * 100)
                        End Using
                        index += 1
                        e.HasMorePages = index < Pages.Count
                    End Sub
                pd.Print()
            End Using
        End Sub
    End Class

    Public Class DocumentPrinter
        Public Property PrinterName As String = ""
        Public Property Landscape As Boolean
        Public ReadOnly Property PrinterSettings As New DocumentPrinterSettings
    End Class

    Public Class DocumentPrinterSettings
        Public Property Copies As Short = 1
    End Class

    ''' <summary>One page; sizes in inches.</summary>
    Public Class DocumentPage
        Public ReadOnly Property Width As Single
        Public ReadOnly Property Height As Single
        Public ReadOnly Property Items As New List(Of PageItem)

        Friend Sub New(width As Single, height As Single)
            Me.Width = width
            Me.Height = height
        End Sub
    End Class

    Public Enum ItemKind
        Text
        Line
        Ellipse
        Rectangle
        Picture
        PageBreak
    End Enum

    ''' <summary>Something printed on a page, in inches from the page's top left corner. A text's lines
    ''' are already wrapped to its width and joined by line feeds.</summary>
    Public Class PageItem
        Public Kind As ItemKind
        Public X, Y, Width, Height As Single
        Public Text As String = ""
        Public FontName As String = "Arial"
        Public FontSize As Single = 10
        Public Bold, Italic, Underline As Boolean
        Public Align As Section.TextAlignment
        Public ForeColor As Color = Color.Black
        Public BackColor As Color = Color.Transparent
        ''' <summary>Solid borders: 1 top, 2 bottom, 4 left, 8 right.</summary>
        Public Borders As Integer
        ''' <summary>A line's far end.</summary>
        Public X2, Y2 As Single
        ''' <summary>Points.</summary>
        Public LineWeight As Single = 1
        Public Image As Byte()
        ''' <summary>Prints the number of pages, known once the run has ended.</summary>
        Public PageTotal As Boolean

        ''' <summary>Inches from one text line to the next.</summary>
        Public ReadOnly Property LineHeight As Single
            Get
                Return FontSize * 1.2F / 72
            End Get
        End Property

        Friend Function MovedBy(dx As Single, dy As Single) As PageItem
            Dim copy As PageItem = CType(MemberwiseClone(), PageItem)
            copy.X += dx : copy.X2 += dx
            copy.Y += dy : copy.Y2 += dy
            Return copy
        End Function
    End Class

    ''' <summary>Draws pages with SkiaSharp for the PDF and TIFF exporters, the printer and the viewer.</summary>
    Friend Module PagePainter
        Friend Sub Paint(canvas As SKCanvas, page As DocumentPage, dpi As Single)
            For Each it As PageItem In page.Items
                Dim r As SKRect = SKRect.Create(it.X * dpi, it.Y * dpi, it.Width * dpi, it.Height * dpi)
                Using fill As New SKPaint With {.Color = Sk(it.BackColor), .IsAntialias = True},
                      pen As New SKPaint With {.Color = SKColors.Black, .IsAntialias = True, .Style = SKPaintStyle.Stroke,
                                              .StrokeWidth = Math.Max(1, it.LineWeight * dpi / 72)}
                    Select Case it.Kind
                        Case ItemKind.Text
                            If it.BackColor.A > 0 Then canvas.DrawRect(r, fill)
                            DrawText(canvas, it, dpi)
                            If (it.Borders And 1) <> 0 Then canvas.DrawLine(r.Left, r.Top, r.Right, r.Top, pen)
                            If (it.Borders And 2) <> 0 Then canvas.DrawLine(r.Left, r.Bottom, r.Right, r.Bottom, pen)
                            If (it.Borders And 4) <> 0 Then canvas.DrawLine(r.Left, r.Top, r.Left, r.Bottom, pen)
                            If (it.Borders And 8) <> 0 Then canvas.DrawLine(r.Right, r.Top, r.Right, r.Bottom, pen)
                        Case ItemKind.Line
                            canvas.DrawLine(it.X * dpi, it.Y * dpi, it.X2 * dpi, it.Y2 * dpi, pen)
                        Case ItemKind.Ellipse
                            canvas.DrawOval(r, fill)
                        Case ItemKind.Rectangle
                            canvas.DrawRect(r, fill)
                            If it.Borders <> 0 Then canvas.DrawRect(r, pen)
                        Case ItemKind.Picture
                            Using img As SKImage = SKImage.FromEncodedData(it.Image)
                                If img IsNot Nothing Then canvas.DrawImage(img, r, New SKSamplingOptions(SKFilterMode.Linear))
                            End Using
                    End Select
                End Using
            Next
        End Sub

        Private Sub DrawText(canvas As SKCanvas, it As PageItem, dpi As Single)
            Dim style As SKFontStyle = If(it.Bold, If(it.Italic, SKFontStyle.BoldItalic, SKFontStyle.Bold),
                                          If(it.Italic, SKFontStyle.Italic, SKFontStyle.Normal))
            ' A family the machine lacks gets the machine's font of its kind, in the style asked for.
            Dim kind As String = If(it.FontName.Contains("Courier"), "monospace", If(it.FontName.Contains("Times"), "serif", "sans-serif"))
            Using face As SKTypeface = If(SKFontManager.Default.MatchFamily(it.FontName, style), SKTypeface.FromFamilyName(kind, style)),
                  font As New SKFont(face, it.FontSize * dpi / 72),
                  ink As New SKPaint With {.Color = Sk(it.ForeColor), .IsAntialias = True}
                Dim y As Single = it.Y * dpi - font.Metrics.Ascent
                For Each line As String In it.Text.Split(ChrW(10))
                    Dim w As Single = font.MeasureText(line)
                    Dim x As Single = it.X * dpi
                    If it.Align = Section.TextAlignment.Right Then x += it.Width * dpi - w
                    If it.Align = Section.TextAlignment.Center Then x += (it.Width * dpi - w) / 2
                    canvas.DrawText(line, x, y, SKTextAlign.Left, font, ink)
                    If it.Underline Then canvas.DrawLine(x, y + font.Size / 8, x + w, y + font.Size / 8, ink)
                    y += it.LineHeight * dpi
                Next
            End Using
        End Sub

        Private Function Sk(c As Color) As SKColor
            Return New SKColor(c.R, c.G, c.B, c.A)
        End Function

        ''' <summary>The page as a white RGBA bitmap at dpi dots per inch.</summary>
        Friend Function Render(page As DocumentPage, dpi As Single) As SKBitmap
            Dim bmp As New SKBitmap(CInt(page.Width * dpi), CInt(page.Height * dpi), SKColorType.Rgba8888, SKAlphaType.Premul)
            Using canvas As New SKCanvas(bmp)
                canvas.Clear(SKColors.White)
                Paint(canvas, page, dpi)
            End Using
            Return bmp
        End Function

        Friend Function Png(page As DocumentPage, dpi As Single) As Byte()
            Using bmp As SKBitmap = Render(page, dpi), data As SKData = bmp.Encode(SKEncodedImageFormat.Png, 100)
                Return data.ToArray
            End Using
        End Function
    End Module

End Namespace

Namespace Document.Section

    Public Enum PageOrientation
        Portrait
        Landscape
    End Enum

    Public Enum SectionType
        PageHeader
        PageFooter
        GroupHeader
        GroupFooter
        Detail
    End Enum

    Public Enum TextAlignment
        Left
        Center
        Right
    End Enum

    Public Enum VerticalTextAlignment
        Bottom = 2
    End Enum

End Namespace

Namespace Document.Drawing

    <Flags>
    Public Enum FontStyle
        Regular = 0
        Bold = 1
        Italic = 2
    End Enum

    Public Enum GraphicsUnit
        Point = 3
    End Enum

    Public Class Font
        Public ReadOnly Property Name As String
        ''' <summary>Points.</summary>
        Public ReadOnly Property Size As Single
        Public ReadOnly Property Style As FontStyle

        Public Sub New(name As String, size As Single)
            Me.New(name, size, FontStyle.Regular)
        End Sub

        Public Sub New(name As String, size As Single, style As FontStyle)
            Me.Name = name
            Me.Size = size
            Me.Style = style
        End Sub

        ''' <summary>The unit is taken as points; the character set is not used.</summary>
        Public Sub New(name As String, size As Single, style As FontStyle, unit As GraphicsUnit, charSet As Byte)
            Me.New(name, size, style)
        End Sub

        Public Sub New(prototype As Font, style As FontStyle)
            Me.New(prototype.Name, prototype.Size, style)
        End Sub

        ''' <summary>The same font for measuring text with System.Drawing.</summary>
        Public Shared Widening Operator CType(font As Font) As System.Drawing.Font
            Dim gdiStyle As System.Drawing.FontStyle = If((font.Style And FontStyle.Bold) <> 0, System.Drawing.FontStyle.Bold, System.Drawing.FontStyle.Regular) Or
                                                       If((font.Style And FontStyle.Italic) <> 0, System.Drawing.FontStyle.Italic, System.Drawing.FontStyle.Regular)
            Return New System.Drawing.Font(font.Name, font.Size, gdiStyle, System.Drawing.GraphicsUnit.Point)
        End Operator
    End Class

End Namespace

Namespace Controls

    ''' <summary>The rounding of a shape's corners; shapes are drawn with square corners.</summary>
    Public Structure CornersRadius
        Public Sub New(radius As Single)
        End Sub
    End Structure

End Namespace

Namespace Global.DDCssLib

    ''' <summary>A named CSS rule of a report's style sheet; the rule "Normal" is the base of every text.</summary>
    Public Class StyleSheetRule
        Friend ReadOnly Css, Name As String

        Public Sub New(css As String, name As String)
            Me.Css = css
            Me.Name = name
        End Sub

        ''' <summary>Every rule here builds on "Normal", which is the base of every text anyway.</summary>
        Public Sub New(css As String, name As String, parentName As String)
            Me.New(css, name)
        End Sub
    End Class

End Namespace
