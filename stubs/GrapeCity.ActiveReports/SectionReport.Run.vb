' Stand-in for the report engine (see README): the run of a SectionReport and the layout of its
' sections onto pages.
Imports GrapeCity.ActiveReports.Document
Imports GrapeCity.ActiveReports.Document.Section
Imports GrapeCity.ActiveReports.SectionReportModel

Partial Public Class SectionReport

    ''' <summary>A printed section: its items, relative to the section's top left corner, and its height.</summary>
    Friend Class Band
        Public ReadOnly Items As New List(Of PageItem)
        Public Height As Single
    End Class

    Private _cancelled, _stopped, _inline As Boolean
    Private _page As DocumentPage
    ' The layout position and the bottom of the body on the current page, in inches.
    Private _y, _bodyTop, _bottom As Single
    Private _hasBody, _breakPending As Boolean
    ' The column of a multi-column detail that is filled next, and the top of its row.
    Private _column As Integer
    Private _rowTop As Single
    ' The last group header, printed again on each page when its RepeatStyle is OnPage.
    Private _groupBand As Band

    ''' <summary>Runs the events and lays out the sections: onto the pages of Document, or inline onto
    ''' one page without end for a subreport.</summary>
    Private Sub RunSections(inline As Boolean)
        _cancelled = False
        _stopped = False
        _inline = inline
        _State = ReportState.Running
        _page = Nothing
        _groupBand = Nothing
        _column = 0
        If inline Then
            _page = New DocumentPage(PrintWidth, Single.MaxValue)
            _y = 0
            _bodyTop = 0
            _bottom = Single.MaxValue
            _hasBody = False
        Else
            Document.Pages.Clear()
        End If
        Try
            RaiseEvent ReportStart(Me, EventArgs.Empty)
            If Not _cancelled Then RaiseEvent DataInitialize(Me, EventArgs.Empty)
            ' Only the first GroupHeader, GroupFooter and Detail in Sections take part here. A
            ' report with several group levels therefore breaks on the first header's key alone.
            ' ActiveReports instead nests each further header and footer pair inside the one
            ' before it.
            Dim header As GroupHeader = Sections.OfType(Of GroupHeader).FirstOrDefault
            Dim footer As GroupFooter = Sections.OfType(Of GroupFooter).FirstOrDefault
            Dim detail As Detail = Sections.OfType(Of Detail).FirstOrDefault
            Dim first As Boolean = True
            Dim groupKey As String = Nothing
            ' One record at a time, with no read-ahead: the Format handlers read the same data as
            ' FetchData. A report without a FetchData handler prints its sections once.
            Do Until _cancelled OrElse _stopped
                Dim args As New FetchEventArgs(FetchDataEvent Is Nothing AndAlso Not first)
                RaiseEvent FetchData(Me, args)
                If args.EOF OrElse _cancelled Then Exit Do
                If header IsNot Nothing Then
                    Dim key As String = If(String.IsNullOrEmpty(header.DataField) OrElse Not Fields.Contains(header.DataField),
                                           "", Convert.ToString(Fields(header.DataField).Value))
                    If first OrElse key <> groupKey Then
                        If Not first Then PrintBody(footer)
                        PrintBody(header)
                        groupKey = key
                    End If
                End If
                first = False
                PrintBody(detail)
            Loop
            If Not first Then PrintBody(footer)
            If _cancelled Then
                Document.Pages.Clear()
                If inline Then _page.Items.Clear()
            ElseIf Not inline AndAlso _page IsNot Nothing Then
                EndPage()
            End If
            For Each it As PageItem In Document.Pages.SelectMany(Function(p) p.Items).Where(Function(i) i.PageTotal)
                it.Text = Document.Pages.Count.ToString
            Next
            RaiseEvent ReportEnd(Me, EventArgs.Empty)
        Finally
            _State = ReportState.Completed
        End Try
    End Sub

    ''' <summary>Runs this report as the subreport of parent and returns what it printed.</summary>
    Friend Function RunInline(parent As SectionReport) As Band
        ParentReport = parent
        RunSections(True)
        Dim result As New Band With {.Height = If(_cancelled, 0, _y)}
        result.Items.AddRange(_page.Items)
        Return result
    End Function

    ''' <summary>Formats a group header, detail or group footer and lays it out as LayoutAction says. A
    ''' section that does not move the layout takes no room and what follows covers it, so nothing of
    ''' it is kept. The run always goes on to the next record.</summary>
    Private Sub PrintBody(section As Section)
        If section Is Nothing OrElse _cancelled Then Return
        If Not _inline AndAlso (_page Is Nothing OrElse (_breakPending AndAlso _hasBody)) Then BreakPage()
        LayoutAction = LayoutAction.MoveLayout Or LayoutAction.NextRecord Or LayoutAction.PrintSection
        Format(section)
        If _cancelled OrElse Not section.Visible OrElse (LayoutAction And LayoutAction.MoveLayout) = 0 Then Return
        Dim isHeader As Boolean = TypeOf section Is GroupHeader
        If isHeader Then _groupBand = Nothing
        Dim band As Band = If((LayoutAction And LayoutAction.PrintSection) <> 0, Lay(section), New Band With {.Height = section.Height})
        If Not _inline AndAlso section.NewPage = NewPage.Before AndAlso _hasBody Then BreakPage()
        Dim need As Single = band.Height
        If isHeader AndAlso CType(section, GroupHeader).GroupKeepTogether <> 0 Then
            ' Any GroupKeepTogether value other than zero reserves room for the header plus one
            ' designed Detail height, so every value acts the same here. In ActiveReports, All
            ' tries to keep the whole group on one page, not just its first detail.
            need += Sections.OfType(Of Detail).Sum(Function(d) d.Height)
        End If
        Place(band, section, need)
        If isHeader Then _groupBand = band
        If section.NewPage = NewPage.After Then _breakPending = True
    End Sub

    Private Sub Place(band As Band, section As Section, need As Single)
        Dim detail As Detail = TryCast(section, Detail)
        _hasBody = True
        If detail IsNot Nothing AndAlso detail.ColumnCount > 1 Then
            ' Across, then down: each record takes the next column of the row.
            Dim columnWidth As Single = (PrintWidth - detail.ColumnSpacing * (detail.ColumnCount - 1)) / detail.ColumnCount
            ' Records always fill a row across before moving down. ActiveReports' Detail has a
            ' ColumnDirection property, DownAcross by default, which fills each column down the
            ' page first; that property is not read here.
            If _column = 0 Then
                If _y + band.Height > _bottom AndAlso _y > _bodyTop Then BreakPage()
                _rowTop = _y
            End If
            Put(band, _column * (columnWidth + detail.ColumnSpacing), _rowTop)
            _y = Math.Max(_y, _rowTop + band.Height)
            _column = (_column + 1) Mod detail.ColumnCount
            Return
        End If
        _column = 0
        Dim hasBreak As Boolean = band.Items.Any(Function(i) i.Kind = ItemKind.PageBreak)
        If Not hasBreak AndAlso _y + need <= _bottom Then
            Put(band, 0, _y)
            _y += band.Height
            Return
        End If
        If Not hasBreak AndAlso section.KeepTogether AndAlso _y > _bodyTop AndAlso band.Height <= _bottom - _bodyTop Then
            BreakPage()
            Put(band, 0, _y)
            _y += band.Height
            Return
        End If
        ' Split the section: an item that does not fit, or a page break, starts a new page.
        Dim offset As Single = 0
        Dim top As Single = _y
        Dim above As Boolean = _y > _bodyTop
        For Each it As PageItem In band.Items.OrderBy(Function(i) i.Y)
            If it.Kind = ItemKind.PageBreak OrElse (above AndAlso top + it.Y - offset + it.Height > _bottom) Then
                If _inline Then Continue For
                BreakPage()
                offset = it.Y
                top = _y
                above = False
                If it.Kind = ItemKind.PageBreak Then Continue For
            End If
            _page.Items.Add(it.MovedBy(Margin(), top - offset))
            above = True
        Next
        _y = top + band.Height - offset
    End Sub

    Private Sub Put(band As Band, x As Single, y As Single)
        For Each it As PageItem In band.Items
            _page.Items.Add(it.MovedBy(x + Margin(), y))
        Next
    End Sub

    Private Function Margin() As Single
        Return If(_inline, 0, PageSettings.Margins.Left)
    End Function

    Private Sub BreakPage()
        If _page IsNot Nothing Then EndPage()
        Dim ps As ReportPageSettings = PageSettings
        Dim wide As Boolean = ps.Orientation = PageOrientation.Landscape
        Dim width As Single = If(wide, Math.Max(ps.PaperWidth, ps.PaperHeight), Math.Min(ps.PaperWidth, ps.PaperHeight))
        Dim height As Single = If(wide, Math.Min(ps.PaperWidth, ps.PaperHeight), Math.Max(ps.PaperWidth, ps.PaperHeight))
        _page = New DocumentPage(width, height)
        Document.Pages.Add(_page)
        _y = ps.Margins.Top
        _hasBody = False
        _breakPending = False
        _column = 0
        RaiseEvent PageStart(Me, EventArgs.Empty)
        Dim header As PageHeader = Sections.OfType(Of PageHeader).FirstOrDefault
        If header IsNot Nothing Then
            Format(header)
            If header.Visible Then
                Dim band As Band = Lay(header)
                Put(band, 0, _y)
                _y += band.Height
            End If
        End If
        Dim footer As PageFooter = Sections.OfType(Of PageFooter).FirstOrDefault
        _bottom = height - ps.Margins.Bottom - If(footer IsNot Nothing AndAlso footer.Visible, footer.Height, 0)
        _bodyTop = _y
        ' Only RepeatStyle.OnPage brings the last group header back on a new page. With the other
        ' values that ActiveReports repeats on, such as All, the header prints only once here.
        If _groupBand IsNot Nothing AndAlso Sections.OfType(Of GroupHeader).First.RepeatStyle = RepeatStyle.OnPage Then
            Put(_groupBand, 0, _y)
            _y += _groupBand.Height
        End If
    End Sub

    Private Sub EndPage()
        Dim footer As PageFooter = Sections.OfType(Of PageFooter).FirstOrDefault
        If footer Is Nothing Then Return
        Format(footer)
        If Not footer.Visible Then Return
        Dim band As Band = Lay(footer)
        Put(band, 0, _page.Height - PageSettings.Margins.Bottom - band.Height)
    End Sub

    ''' <summary>Copies bound field values into their controls, then raises the section's Format.</summary>
    Private Sub Format(section As Section)
        For Each tc As TextControl In section.Controls.OfType(Of TextControl)
            If String.IsNullOrEmpty(tc.DataField) OrElse Not Fields.Contains(tc.DataField) Then Continue For
            Dim value As Object = Fields(tc.DataField).Value
            Dim tb As TextBox = TryCast(tc, TextBox)
            If tb IsNot Nothing AndAlso Not String.IsNullOrEmpty(tb.OutputFormat) AndAlso TypeOf value Is IFormattable Then
                tc.Text = CType(value, IFormattable).ToString(tb.OutputFormat, Nothing)
            Else
                tc.Text = Convert.ToString(value)
            End If
        Next
        section.RaiseFormat()
    End Sub

    ''' <summary>Lays out the visible controls of a section. A control that grows or shrinks moves the
    ''' controls below it by as much; the section grows (CanGrow) or shrinks (CanShrink) to fit.</summary>
    Private Function Lay(section As Section) As Band
        Dim band As New Band
        Dim laid As New List(Of (Bottom As Single, Moved As Single))
        Dim bottom As Single = 0
        For Each c As ARControl In section.Controls.OrderBy(Function(x) x.Top)
            Dim shift As Single = 0
            Dim above = laid.Where(Function(p) p.Bottom <= c.Top + 0.001F).ToList
            If above.Count > 0 Then shift = above.Max(Function(p) p.Moved)
            Dim height As Single = If(c.Visible, LayControl(c, band.Items, c.Top + shift), 0)
            laid.Add((c.Top + c.Height, shift + height - c.Height))
            If c.Visible Then bottom = Math.Max(bottom, c.Top + shift + height)
        Next
        band.Height = section.Height
        If (bottom > band.Height AndAlso section.CanGrow) OrElse (bottom < band.Height AndAlso section.CanShrink) Then band.Height = bottom
        Return band
    End Function

    ''' <summary>Adds the items of one control at top and returns the height it takes.</summary>
    Private Function LayControl(c As ARControl, items As List(Of PageItem), top As Single) As Single
        Dim it As New PageItem With {.X = c.Left, .Y = top, .Width = c.Width, .Height = c.Height}
        Dim b As Border = c.Border
        it.Borders = If(b.TopStyle = BorderLineStyle.Solid, 1, 0) Or If(b.BottomStyle = BorderLineStyle.Solid, 2, 0) Or
                     If(b.LeftStyle = BorderLineStyle.Solid, 4, 0) Or If(b.RightStyle = BorderLineStyle.Solid, 8, 0)
        Select Case True
            Case TypeOf c Is TextControl
                Return LayText(CType(c, TextControl), it, items)
            Case TypeOf c Is Line
                Dim ln As Line = CType(c, Line)
                it.Kind = ItemKind.Line
                it.X = ln.X1 : it.X2 = ln.X2
                it.Y = ln.Y1 - c.Top + top : it.Y2 = ln.Y2 - c.Top + top
                it.LineWeight = ln.LineWeight
            Case TypeOf c Is Shape
                Dim sh As Shape = CType(c, Shape)
                it.Kind = If(sh.Style = ShapeType.Ellipse, ItemKind.Ellipse, ItemKind.Rectangle)
                it.BackColor = sh.BackColor
            Case TypeOf c Is Picture
                it.Kind = ItemKind.Picture
                it.Image = CType(c, Picture).EncodedImage
                If it.Image Is Nothing Then Return c.Height
            Case TypeOf c Is SubReport
                Dim sr As SubReport = CType(c, SubReport)
                Dim inner As Band = If(sr.Report Is Nothing, New Band, sr.Report.RunInline(Me))
                For Each child As PageItem In inner.Items
                    items.Add(child.MovedBy(c.Left, top))
                Next
                If (inner.Height > c.Height AndAlso sr.CanGrow) OrElse (inner.Height < c.Height AndAlso sr.CanShrink) Then Return inner.Height
                Return c.Height
            Case TypeOf c Is PageBreak
                it.Kind = ItemKind.PageBreak
                it.Height = 0
        End Select
        items.Add(it)
        Return it.Height
    End Function

    Private Function LayText(tc As TextControl, it As PageItem, items As List(Of PageItem)) As Single
        Dim css As String = String.Join(";", StyleSheet.Where(Function(r) r.Name = "Normal").Select(Function(r) r.Css)) & ";" & tc.Style
        Dim look As TextStyle = TextStyle.FromCss(css, tc.FontSet)
        it.FontName = look.Font.Name
        it.FontSize = look.Font.Size
        it.Bold = (look.Font.Style And GrapeCity.ActiveReports.Document.Drawing.FontStyle.Bold) <> 0
        it.Italic = (look.Font.Style And GrapeCity.ActiveReports.Document.Drawing.FontStyle.Italic) <> 0
        it.Underline = look.Underline
        it.Align = If(tc.AlignmentSet, look.Align)
        it.ForeColor = look.ForeColor
        it.BackColor = look.BackColor
        Dim rtb As RichTextBox = TryCast(tc, RichTextBox)
        If rtb IsNot Nothing Then
            If Not rtb.ForeColor.IsEmpty Then it.ForeColor = rtb.ForeColor
            If Not rtb.BackColor.IsEmpty Then it.BackColor = rtb.BackColor
        End If
        Dim text As String = tc.PrintText
        Dim tb As TextBox = TryCast(tc, TextBox)
        If tb IsNot Nothing AndAlso tb.SummaryType = SummaryType.PageCount Then
            it.PageTotal = tb.SummaryRunning <> SummaryRunning.All
            text = If(_inline, "1", Document.Pages.Count.ToString)
        End If
        Dim lines As List(Of String) = TextStyle.Wrap(If(text, ""), tc.Width, it.FontSize, tc.MultiLine)
        Dim textHeight As Single = If(lines.Count = 1 AndAlso lines(0).Length = 0, 0, lines.Count * it.LineHeight)
        If (textHeight > it.Height AndAlso tc.CanGrow) OrElse (textHeight < it.Height AndAlso tc.CanShrink) Then it.Height = textHeight
        Dim fits As Integer = Math.Max(1, CInt(Math.Floor(it.Height / it.LineHeight + 0.01)))
        If lines.Count > fits Then lines.RemoveRange(fits, lines.Count - fits)
        it.Text = String.Join(ChrW(10), lines)
        Dim lbl As Label = TryCast(tc, Label)
        If lbl IsNot Nothing AndAlso lbl.VerticalAlignment = VerticalTextAlignment.Bottom AndAlso textHeight < it.Height Then
            it.Y += it.Height - textHeight
            it.Height = textHeight
        End If
        items.Add(it)
        Return If(lbl IsNot Nothing, tc.Height, it.Height)
    End Function

End Class
