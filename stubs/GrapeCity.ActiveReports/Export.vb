' Stand-in for the report engine (see README): the exporters, which write a document's pages to the
' file asked for. HTML and text are written here; PDF and TIFF are drawn with SkiaSharp (TIFF pages
' are stored with LibTiff.NET), Excel is written with NPOI, and RTF is written here as plain lines.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text
Imports GrapeCity.ActiveReports.Document
Imports GrapeCity.ActiveReports.Document.Section
Imports LibTiff = BitMiracle.LibTiff.Classic

Namespace Export

    ''' <summary>The texts of a page in rows of characters, for the text, RTF and Excel exporters.</summary>
    Friend Module PageText
        ' Characters to an inch across.
        Private Const PerInch As Single = 12

        ''' <summary>The page's text lines in rows, top to bottom, each row left to right.</summary>
        Friend Function Rows(page As DocumentPage) As List(Of List(Of PageItem))
            Dim lines As New List(Of PageItem)
            For Each it As PageItem In page.Items.Where(Function(i) i.Kind = ItemKind.Text)
                Dim parts As String() = it.Text.Split(ChrW(10))
                For k As Integer = 0 To parts.Length - 1
                    If parts(k).Trim.Length = 0 Then Continue For
                    Dim line As PageItem = it.MovedBy(0, k * it.LineHeight)
                    line.Text = parts(k).Trim
                    lines.Add(line)
                Next
            Next
            Return ByRows(lines)
        End Function

        ''' <summary>Items in rows, top to bottom (tops within 0.08 inch share a row), each row left to right.</summary>
        Friend Function ByRows(items As IEnumerable(Of PageItem)) As List(Of List(Of PageItem))
            Dim result As New List(Of List(Of PageItem))
            For Each line As PageItem In items.OrderBy(Function(l) l.Y)
                If result.Count = 0 OrElse line.Y - result.Last()(0).Y > 0.08F Then result.Add(New List(Of PageItem))
                result.Last().Add(line)
            Next
            For Each row As List(Of PageItem) In result
                row.Sort(Function(a, b) a.X.CompareTo(b.X))
            Next
            Return result
        End Function

        ''' <summary>A line of characters for each row; each text starts at its column, aligned as set.</summary>
        Friend Function Lines(page As DocumentPage) As List(Of String)
            Dim result As New List(Of String)
            Dim rowList As List(Of List(Of PageItem)) = Rows(page)
            Dim left As Single = If(rowList.Count = 0, 0, rowList.Min(Function(r) r(0).X))
            For Each row As List(Of PageItem) In rowList
                Dim sb As New StringBuilder
                For Each it As PageItem In row
                    Dim col As Integer = CInt((it.X - left) * PerInch)
                    If it.Align = TextAlignment.Right Then col = CInt((it.X - left + it.Width) * PerInch) - it.Text.Length
                    If it.Align = TextAlignment.Center Then col = CInt((it.X - left + it.Width / 2) * PerInch) - it.Text.Length \ 2
                    col = Math.Max(col, If(sb.Length = 0, 0, sb.Length + 1))
                    sb.Append(" "c, col - sb.Length).Append(it.Text)
                Next
                result.Add(sb.ToString)
            Next
            Return result
        End Function

        Friend Function RtfEscape(text As String) As String
            Dim sb As New StringBuilder
            For Each c As Char In If(text, "")
                Select Case c
                    Case "\"c, "{"c, "}"c : sb.Append("\"c).Append(c)
                    Case ChrW(9) : sb.Append("\tab ")
                    Case Is > ChrW(127) : sb.Append("\u").Append(CShort(AscW(c) - If(AscW(c) > 32767, 65536, 0))).Append("?"c)
                    Case Else : sb.Append(c)
                End Select
            Next
            Return sb.ToString
        End Function
    End Module

End Namespace

Namespace Export.Xml.Section

    ''' <summary>Plain text: the lines of each page, pages parted by a form feed.</summary>
    Public Class TextExport
        Public Sub Export(document As SectionDocument, filePath As String)
            File.WriteAllText(filePath, String.Join(vbFormFeed & Environment.NewLine,
                document.Pages.Select(Function(p) String.Join(Environment.NewLine, PageText.Lines(p)) & Environment.NewLine)))
        End Sub
    End Class

End Namespace

Namespace Export.Html.Section

    ''' <summary>One HTML file: each page a box with its items placed where they print.</summary>
    Public Class HtmlExport
        Private Const Px As Single = 96

        Public Sub Export(document As SectionDocument, filePath As String)
            Dim sb As New StringBuilder
            sb.Append("<!DOCTYPE html>" & vbLf & "<html><head><meta charset=""utf-8""><title>").
               Append(WebUtility.HtmlEncode(Path.GetFileNameWithoutExtension(filePath))).
               Append("</title><style>body{background:#ddd;margin:0}" &
                      ".page{position:relative;overflow:hidden;background:#fff;margin:8px auto;page-break-after:always}" &
                      ".page div,.page img,.page svg{position:absolute}.page div{white-space:pre;overflow:hidden}</style></head><body>" & vbLf)
            For Each page As DocumentPage In document.Pages
                sb.Append(F("<div class=""page"" style=""width:{0}px;height:{1}px"">", page.Width * Px, page.Height * Px))
                sb.Append(F("<svg width=""{0}"" height=""{1}"" style=""left:0;top:0"">", page.Width * Px, page.Height * Px))
                For Each it As PageItem In page.Items
                    Select Case it.Kind
                        Case ItemKind.Line
                            sb.Append(F("<line x1=""{0}"" y1=""{1}"" x2=""{2}"" y2=""{3}"" stroke=""black"" stroke-width=""{4}""/>",
                                        it.X * Px, it.Y * Px, it.X2 * Px, it.Y2 * Px, it.LineWeight * Px / 72))
                        Case ItemKind.Ellipse
                            sb.Append(F("<ellipse cx=""{0}"" cy=""{1}"" rx=""{2}"" ry=""{3}"" fill=""{4}""/>",
                                        (it.X + it.Width / 2) * Px, (it.Y + it.Height / 2) * Px, it.Width / 2 * Px, it.Height / 2 * Px, Css(it.BackColor)))
                        Case ItemKind.Rectangle
                            sb.Append(F("<rect x=""{0}"" y=""{1}"" width=""{2}"" height=""{3}"" fill=""{4}"" stroke=""{5}""/>",
                                        it.X * Px, it.Y * Px, it.Width * Px, it.Height * Px, Css(it.BackColor), If(it.Borders = 0, "none", "black")))
                    End Select
                Next
                sb.Append("</svg>")
                ' Texts and pictures go in reading order, so the page reads as it prints ("Page 1 of 2").
                For Each it As PageItem In PageText.ByRows(page.Items.Where(Function(i) i.Kind = ItemKind.Text OrElse i.Kind = ItemKind.Picture)).SelectMany(Function(r) r)
                    Dim box As String = F("left:{0}px;top:{1}px;width:{2}px;height:{3}px", it.X * Px, it.Y * Px, it.Width * Px, it.Height * Px)
                    If it.Kind = ItemKind.Picture Then
                        sb.Append("<img style=""").Append(box).Append(""" src=""data:image;base64,").Append(Convert.ToBase64String(it.Image)).Append(""">")
                    ElseIf it.Kind = ItemKind.Text Then
                        sb.Append("<div style=""").Append(box).
                           Append(F(";font:{0}{1}{2}pt '{3}';text-align:{4};color:{5};background:{6}", If(it.Bold, "bold ", ""), If(it.Italic, "italic ", ""),
                                    it.FontSize, it.FontName, it.Align.ToString.ToLowerInvariant, Css(it.ForeColor), Css(it.BackColor))).
                           Append(If(it.Underline, ";text-decoration:underline", "")).
                           Append(If((it.Borders And 1) <> 0, ";border-top:1px solid black", "")).
                           Append(If((it.Borders And 2) <> 0, ";border-bottom:1px solid black", "")).
                           Append(If((it.Borders And 4) <> 0, ";border-left:1px solid black", "")).
                           Append(If((it.Borders And 8) <> 0, ";border-right:1px solid black", "")).
                           Append(""">").Append(WebUtility.HtmlEncode(it.Text).Replace(vbLf, "<br>")).Append("</div>")
                    End If
                Next
                sb.Append("</div>" & vbLf)
            Next
            sb.Append("</body></html>" & vbLf)
            File.WriteAllText(filePath, sb.ToString)
        End Sub

        Private Shared Function F(format As String, ParamArray args As Object()) As String
            ' Sizes to a hundredth of a pixel.
            Return String.Format(CultureInfo.InvariantCulture, format, args.Select(Function(a) If(TypeOf a Is Single, CObj(Math.Round(CDbl(a), 2)), a)).ToArray)
        End Function

        Private Shared Function Css(c As System.Drawing.Color) As String
            Return F("rgba({0},{1},{2},{3:0.##})", c.R, c.G, c.B, c.A / 255)
        End Function
    End Class

End Namespace

Namespace Export.Pdf.Section

    ''' <summary>PDF drawn with SkiaSharp, one PDF page to a page.</summary>
    Public Class PdfExport
        Public Sub Export(document As SectionDocument, filePath As String)
            Using stream As FileStream = File.Create(filePath), pdf As SkiaSharp.SKDocument = SkiaSharp.SKDocument.CreatePdf(stream)
                For Each page As DocumentPage In document.Pages
                    PagePainter.Paint(pdf.BeginPage(page.Width * 72, page.Height * 72), page, 72)
                    pdf.EndPage()
                Next
                ' A PDF needs a page, so an empty document gets a blank one.
                If document.Pages.Count = 0 Then
                    pdf.BeginPage(612, 792)
                    pdf.EndPage()
                End If
                pdf.Close()
            End Using
        End Sub
    End Class

End Namespace

Namespace Export.Image.Tiff.Section

    ''' <summary>A multi-page TIFF: each page drawn with SkiaSharp at 150 dots an inch, stored in RGB with
    ''' LZW compression by LibTiff.NET.</summary>
    Public Class TiffExport
        Private Const Dpi As Integer = 150

        Public Sub Export(document As SectionDocument, filePath As String)
            Dim pages As List(Of DocumentPage) = document.Pages
            If pages.Count = 0 Then pages = New List(Of DocumentPage) From {New DocumentPage(8.5, 11)}
            Using tif As LibTiff.Tiff = LibTiff.Tiff.Open(filePath, "w")
                For n As Integer = 0 To pages.Count - 1
                    Using bmp As SkiaSharp.SKBitmap = PagePainter.Render(pages(n), Dpi)
                        tif.SetField(LibTiff.TiffTag.SUBFILETYPE, LibTiff.FileType.PAGE)
                        tif.SetField(LibTiff.TiffTag.PAGENUMBER, n, pages.Count)
                        tif.SetField(LibTiff.TiffTag.IMAGEWIDTH, bmp.Width)
                        tif.SetField(LibTiff.TiffTag.IMAGELENGTH, bmp.Height)
                        tif.SetField(LibTiff.TiffTag.SAMPLESPERPIXEL, 3)
                        tif.SetField(LibTiff.TiffTag.BITSPERSAMPLE, 8)
                        tif.SetField(LibTiff.TiffTag.PHOTOMETRIC, LibTiff.Photometric.RGB)
                        tif.SetField(LibTiff.TiffTag.PLANARCONFIG, LibTiff.PlanarConfig.CONTIG)
                        tif.SetField(LibTiff.TiffTag.COMPRESSION, LibTiff.Compression.LZW)
                        tif.SetField(LibTiff.TiffTag.ROWSPERSTRIP, 16)
                        tif.SetField(LibTiff.TiffTag.XRESOLUTION, Dpi)
                        tif.SetField(LibTiff.TiffTag.YRESOLUTION, Dpi)
                        tif.SetField(LibTiff.TiffTag.RESOLUTIONUNIT, LibTiff.ResUnit.INCH)
                        Dim pixels As Byte() = bmp.Bytes
                        Dim row(bmp.Width * 3 - 1) As Byte
                        For y As Integer = 0 To bmp.Height - 1
                            For x As Integer = 0 To bmp.Width - 1
                                Array.Copy(pixels, y * bmp.RowBytes + x * 4, row, x * 3, 3)
                            Next
                            tif.WriteScanline(row, y)
                        Next
                        tif.WriteDirectory()
                    End Using
                Next
            End Using
        End Sub
    End Class

End Namespace

Namespace Export.Word.Section

    ''' <summary>RTF: the lines of each page in a fixed-width font, pages parted by page breaks.</summary>
    Public Class RtfExport
        Public Sub Export(document As SectionDocument, filePath As String)
            Dim first As DocumentPage = document.Pages.FirstOrDefault
            Dim sb As New StringBuilder("{\rtf1\ansi\deff0{\fonttbl{\f0\fmodern Courier New;}}")
            If first IsNot Nothing Then
                sb.Append(String.Format(CultureInfo.InvariantCulture, "\paperw{0}\paperh{1}{2}", CInt(first.Width * 1440), CInt(first.Height * 1440),
                                        If(first.Width > first.Height, "\landscape", "")))
            End If
            sb.Append("\margl720\margr720\margt720\margb720\f0\fs16 ")
            For n As Integer = 0 To document.Pages.Count - 1
                If n > 0 Then sb.Append("\page ")
                For Each line As String In PageText.Lines(document.Pages(n))
                    sb.Append(PageText.RtfEscape(line)).Append("\par" & vbCrLf)
                Next
            Next
            sb.Append("}")
            File.WriteAllText(filePath, sb.ToString, Encoding.ASCII)
        End Sub
    End Class

End Namespace

Namespace Export.Excel.Section

    ''' <summary>An Excel 97 workbook written with NPOI: a row for each row of text, texts that start
    ''' at the same place in one column, a blank row between pages.</summary>
    Public Class XlsExport
        Public Sub Export(document As SectionDocument, filePath As String)
            Dim pages As List(Of List(Of List(Of PageItem))) = document.Pages.Select(Function(p) PageText.Rows(p)).ToList
            Dim columns As List(Of Integer) = pages.SelectMany(Function(p) p).SelectMany(Function(r) r).
                Select(Function(i) CInt(i.X * 10)).Distinct.OrderBy(Function(x) x).ToList
            Dim book As New NPOI.HSSF.UserModel.HSSFWorkbook
            Dim sheet As NPOI.SS.UserModel.ISheet = book.CreateSheet("Report")
            Dim rowIndex As Integer = 0
            For Each rows As List(Of List(Of PageItem)) In pages
                For Each row As List(Of PageItem) In rows
                    Dim xlRow As NPOI.SS.UserModel.IRow = sheet.CreateRow(rowIndex)
                    For Each it As PageItem In row
                        Dim col As Integer = columns.IndexOf(CInt(it.X * 10))
                        Dim cell As NPOI.SS.UserModel.ICell = If(xlRow.GetCell(col), xlRow.CreateCell(col))
                        cell.SetCellValue(If(cell.StringCellValue = "", it.Text, cell.StringCellValue & " " & it.Text))
                    Next
                    rowIndex += 1
                Next
                rowIndex += 1
            Next
            Using stream As FileStream = File.Create(filePath)
                book.Write(stream)
            End Using
        End Sub
    End Class

End Namespace
