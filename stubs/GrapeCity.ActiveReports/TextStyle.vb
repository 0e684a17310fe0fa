' Stand-in for the report engine (see README): how a text control looks, read from its CSS style
' and font, how its text wraps, and the plain text of rich text.
Imports System.Drawing
Imports System.Globalization
Imports System.Text
Imports GrapeCity.ActiveReports.Document.Section

Friend Class TextStyle
    Public Font As Document.Drawing.Font
    Public Underline As Boolean
    Public Align As TextAlignment
    Public ForeColor As Color = Color.Black
    Public BackColor As Color = Color.Transparent

    ''' <summary>Reads "key: value" pairs; a later pair wins. A font set in code wins over the CSS font.</summary>
    Public Shared Function FromCss(css As String, Optional font As Document.Drawing.Font = Nothing) As TextStyle
        Dim pairs As New Dictionary(Of String, String)
        For Each part As String In If(css, "").Split(";"c)
            Dim colon As Integer = part.IndexOf(":"c)
            If colon > 0 Then pairs(part.Substring(0, colon).Trim.ToLowerInvariant) = part.Substring(colon + 1).Trim.Trim("'"c, """"c)
        Next
        Dim value As String = Nothing
        Dim result As New TextStyle
        Dim size As Single = 10
        If pairs.TryGetValue("font-size", value) Then Single.TryParse(value.Replace("pt", ""), NumberStyles.Float, CultureInfo.InvariantCulture, size)
        Dim style As Document.Drawing.FontStyle = Document.Drawing.FontStyle.Regular
        If pairs.TryGetValue("font-weight", value) AndAlso value.StartsWith("bold", StringComparison.OrdinalIgnoreCase) Then style = style Or Document.Drawing.FontStyle.Bold
        If pairs.TryGetValue("font-style", value) AndAlso value.Equals("italic", StringComparison.OrdinalIgnoreCase) Then style = style Or Document.Drawing.FontStyle.Italic
        Dim family As String = If(pairs.TryGetValue("font-family", value) AndAlso value.Length > 0 AndAlso value <> "inherit", value, "Arial")
        result.Font = If(font, New Document.Drawing.Font(family, size, style))
        result.Underline = pairs.TryGetValue("text-decoration", value) AndAlso value.Contains("underline", StringComparison.OrdinalIgnoreCase)
        If pairs.TryGetValue("text-align", value) Then
            result.Align = If(value = "right", TextAlignment.Right, If(value = "center", TextAlignment.Center, TextAlignment.Left))
        End If
        If pairs.TryGetValue("color", value) Then result.ForeColor = CssColor(value, Color.Black)
        If pairs.TryGetValue("background-color", value) Then result.BackColor = CssColor(value, Color.Transparent)
        Return result
    End Function

    Private Shared Function CssColor(value As String, fallback As Color) As Color
        Try
            Return ColorTranslator.FromHtml(value)
        Catch ex As Exception
            Return fallback
        End Try
    End Function

    ''' <summary>Breaks text into lines: at line breaks, and when wrap is on, at the last space that
    ''' fits the width (inches), counting half the font size for a character.</summary>
    Public Shared Function Wrap(text As String, width As Single, size As Single, wrapWords As Boolean) As List(Of String)
        ' Characters are not measured with the font, unlike the report engine, which measures
        ' text: each character counts as half the font size in points. So 2 inches at 10pt gives
        ' 144 / 5 = 28 characters a line, and a word longer than that is cut at 28.
        Dim perLine As Integer = Math.Max(1, CInt(Math.Floor(width * 72 / (size * 0.5F))))
        Dim lines As New List(Of String)
        For Each para As String In text.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(ChrW(10))
            Do While wrapWords AndAlso para.Length > perLine
                Dim cut As Integer = para.LastIndexOf(" "c, perLine)
                If cut <= 0 Then cut = perLine
                lines.Add(para.Substring(0, cut).TrimEnd)
                para = para.Substring(cut).TrimStart
            Loop
            lines.Add(para)
        Next
        Return lines
    End Function
End Class

Friend Module RtfText
    ' Groups whose text is not part of the document.
    Private ReadOnly Skipped As New HashSet(Of String) From {"fonttbl", "colortbl", "stylesheet", "info", "pict", "header", "footer", "listtable", "listoverridetable", "generator"}

    ''' <summary>The text of RTF: paragraphs and line breaks become line feeds, tabs stay, formatting goes.</summary>
    Public Function ToPlain(rtf As String) As String
        If String.IsNullOrEmpty(rtf) Then Return ""
        Dim sb As New StringBuilder
        Dim depth As Integer = 0
        Dim skipFrom As Integer = Integer.MaxValue
        Dim i As Integer = 0
        Do While i < rtf.Length
            Dim c As Char = rtf(i)
            i += 1
            Select Case c
                Case "{"c
                    depth += 1
                Case "}"c
                    If depth <= skipFrom Then skipFrom = Integer.MaxValue
                    depth -= 1
                Case ChrW(13), ChrW(10)
                Case "\"c
                    If i >= rtf.Length Then Exit Do
                    Dim n As Char = rtf(i)
                    If n = "\"c OrElse n = "{"c OrElse n = "}"c Then
                        If depth < skipFrom Then sb.Append(n)
                        i += 1
                    ElseIf n = "'"c Then
                        If depth < skipFrom AndAlso i + 2 < rtf.Length Then sb.Append(ChrW(Convert.ToInt32(rtf.Substring(i + 1, 2), 16)))
                        i += 3
                    ElseIf n = "*"c Then
                        skipFrom = Math.Min(skipFrom, depth)
                        i += 1
                    Else
                        Dim start As Integer = i
                        Do While i < rtf.Length AndAlso Char.IsLetter(rtf(i))
                            i += 1
                        Loop
                        Dim word As String = rtf.Substring(start, i - start)
                        Dim numStart As Integer = i
                        Do While i < rtf.Length AndAlso (Char.IsDigit(rtf(i)) OrElse (rtf(i) = "-"c AndAlso i = numStart))
                            i += 1
                        Loop
                        Dim number As String = rtf.Substring(numStart, i - numStart)
                        If i < rtf.Length AndAlso rtf(i) = " "c Then i += 1
                        If word.Length = 0 Then i = Math.Max(i, start + 1)
                        If Skipped.Contains(word) Then skipFrom = Math.Min(skipFrom, depth)
                        If depth >= skipFrom Then Continue Do
                        Select Case word
                            Case "par", "line", "sect", "page" : sb.Append(ChrW(10))
                            Case "tab" : sb.Append(vbTab)
                            Case "u"
                                If number.Length > 0 Then sb.Append(ChrW(CInt(number) And &HFFFF))
                                If i < rtf.Length AndAlso rtf(i) = "?"c Then i += 1
                        End Select
                    End If
                Case Else
                    If depth < skipFrom Then sb.Append(c)
            End Select
        Loop
        Return sb.ToString.TrimEnd(ChrW(10))
    End Function
End Module
