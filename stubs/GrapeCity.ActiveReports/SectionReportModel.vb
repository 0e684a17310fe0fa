' Stand-in for the report engine (see README): the sections and controls that a report's designer
' code builds, with the properties it sets. SectionReport.Run lays them out onto pages.
Imports System.ComponentModel
Imports System.Drawing
Imports GrapeCity.ActiveReports.Document.Section

Namespace SectionReportModel

    Public Enum NewPage
        None
        Before
        After
    End Enum

    Public Enum GroupKeepTogether
        FirstDetail = 1
        All = 2
    End Enum

    Public Enum RepeatStyle
        OnPage = 1
    End Enum

    Public Enum ColumnDirection
        AcrossDown = 1
    End Enum

    Public Enum SummaryType
        PageCount = 1
    End Enum

    Public Enum SummaryRunning
        All = 1
    End Enum

    Public Enum ShapeType
        Ellipse = 1
    End Enum

    Public Enum PictureAlignment
        TopLeft
    End Enum

    ''' <summary>A band of a report; Run raises Format each time it lays the band out.</summary>
    Public MustInherit Class Section
        Public Event Format As EventHandler

        Public ReadOnly Property Controls As New List(Of ARControl)
        Public Property Name As String
        ''' <summary>Inches.</summary>
        Public Property Height As Single
        Public Property Visible As Boolean = True
        Public Property CanGrow As Boolean = True
        Public Property CanShrink As Boolean
        Public Property KeepTogether As Boolean
        Public Property NewPage As NewPage
        Public MustOverride ReadOnly Property Type As SectionType

        Friend Sub RaiseFormat()
            RaiseEvent Format(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class PageHeader
        Inherits Section
        Public Overrides ReadOnly Property Type As SectionType = SectionType.PageHeader
    End Class

    Public Class PageFooter
        Inherits Section
        Public Overrides ReadOnly Property Type As SectionType = SectionType.PageFooter
    End Class

    Public Class GroupHeader
        Inherits Section
        Public Overrides ReadOnly Property Type As SectionType = SectionType.GroupHeader
        ''' <summary>The field whose change starts a new group; empty puts all records in one group.</summary>
        Public Property DataField As String
        Public Property GroupKeepTogether As GroupKeepTogether
        Public Property RepeatStyle As RepeatStyle
        Public Property ColumnLayout As Boolean = True
        Public Property ColumnGroupKeepTogether As Boolean
    End Class

    Public Class GroupFooter
        Inherits Section
        Public Overrides ReadOnly Property Type As SectionType = SectionType.GroupFooter
    End Class

    Public Class Detail
        Inherits Section
        Public Overrides ReadOnly Property Type As SectionType = SectionType.Detail
        Public Property ColumnCount As Integer = 1
        Public Property ColumnDirection As ColumnDirection
        ''' <summary>Inches between the columns of a multi-column detail.</summary>
        Public Property ColumnSpacing As Single
    End Class

    Public Class Border
        Public Property TopColor As Color
        Public Property BottomColor As Color
        Public Property LeftColor As Color
        Public Property RightColor As Color
        Public Property TopStyle As BorderLineStyle
        Public Property BottomStyle As BorderLineStyle
        Public Property LeftStyle As BorderLineStyle
        Public Property RightStyle As BorderLineStyle
    End Class

    ''' <summary>A control placed in a section; positions and sizes are in inches.</summary>
    Public MustInherit Class ARControl
        Implements ISupportInitialize

        Public Property Name As String
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single
        Public Property Visible As Boolean = True
        Public ReadOnly Property Border As New Border

        Public Property Location As PointF
            Get
                Return New PointF(Left, Top)
            End Get
            Set(value As PointF)
                Left = value.X
                Top = value.Y
            End Set
        End Property

        Public Property Size As SizeF
            Get
                Return New SizeF(Width, Height)
            End Get
            Set(value As SizeF)
                Width = value.Width
                Height = value.Height
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>The controls that print text: Label, TextBox, CheckBox and RichTextBox.</summary>
    Public MustInherit Class TextControl
        Inherits ARControl

        Private _font As Document.Drawing.Font

        Public Overridable Property Text As String
        ''' <summary>CSS: text-align, font-family, font-size, font-weight, font-style, text-decoration, color, background-color.</summary>
        Public Property Style As String
        Public Property DataField As String
        Public Property MultiLine As Boolean = True
        Public Property CanGrow As Boolean = True
        Public Property CanShrink As Boolean
        Public Property HyperLink As String
        Public Property Padding As PaddingEx
        Friend AlignmentSet As TextAlignment?

        Public Property Alignment As TextAlignment
            Get
                Return AlignmentSet.GetValueOrDefault
            End Get
            Set(value As TextAlignment)
                AlignmentSet = value
            End Set
        End Property

        ''' <summary>The font set in code, else the one that Style names (Arial 10pt unless it says otherwise).</summary>
        Public Property Font As Document.Drawing.Font
            Get
                Return If(_font, TextStyle.FromCss(Style).Font)
            End Get
            Set(value As Document.Drawing.Font)
                _font = value
            End Set
        End Property

        Friend ReadOnly Property FontSet As Document.Drawing.Font
            Get
                Return _font
            End Get
        End Property

        ''' <summary>What the control prints.</summary>
        Friend Overridable ReadOnly Property PrintText As String
            Get
                Return Text
            End Get
        End Property
    End Class

    Public Class Label
        Inherits TextControl

        Public Property VerticalAlignment As VerticalTextAlignment
        Public Property RightToLeft As Boolean

        Public Sub New()
            CanGrow = False
        End Sub
    End Class

    Public Class TextBox
        Inherits TextControl

        ''' <summary>A .NET format string applied to a bound field's value.</summary>
        Public Property OutputFormat As String
        Public Property DistinctField As String
        Public Property SummaryGroup As String
        ''' <summary>PageCount prints the total of pages, or with SummaryRunning.All the page number.</summary>
        Public Property SummaryType As SummaryType
        Public Property SummaryRunning As SummaryRunning
        Public Property Tag As Object
    End Class

    Public Class CheckBox
        Inherits TextControl

        Public Property Checked As Boolean

        Friend Overrides ReadOnly Property PrintText As String
            Get
                Return If(Checked, "[X] ", "[ ] ") & Text
            End Get
        End Property
    End Class

    Public Class RichTextBox
        Inherits TextControl

        Private _rtf As String

        Public Property AutoReplaceFields As Boolean
        Public Property BackColor As Color
        Public Property ForeColor As Color

        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                _rtf = Nothing
            End Set
        End Property

        ''' <summary>Rich text; printed as its plain text. Text that is not RTF is refused.</summary>
        Public Property RTF As String
            Get
                Return If(_rtf, "{\rtf1\ansi " & Export.PageText.RtfEscape(Text).Replace(vbLf, "\par ") & "}")
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) AndAlso Not value.TrimStart.StartsWith("{\rtf", StringComparison.Ordinal) Then
                    Throw New ArgumentException("The text is not in RTF.")
                End If
                MyBase.Text = RtfText.ToPlain(value)
                _rtf = value
            End Set
        End Property
    End Class

    Public Class Line
        Inherits ARControl

        ''' <summary>The ends of the line, in inches within the section.</summary>
        Public Property X1 As Single
        Public Property Y1 As Single
        Public Property X2 As Single
        Public Property Y2 As Single
        ''' <summary>Points.</summary>
        Public Property LineWeight As Single = 1
    End Class

    Public Class Shape
        Inherits ARControl

        Public Property Style As ShapeType
        Public Property BackColor As Color
        Public Property RoundingRadius As Controls.CornersRadius
    End Class

    Public Class Picture
        Inherits ARControl

        Public Property Image As Image
        Public Property ImageBytes As Byte()
        Public Property PictureAlignment As PictureAlignment
        Public Property LineColor As Color
        Public Property LineWeight As Single
        Public Property HyperLink As String

        ''' <summary>The picture as encoded image bytes, or Nothing.</summary>
        Friend Function EncodedImage() As Byte()
            If ImageBytes IsNot Nothing OrElse Image Is Nothing Then Return ImageBytes
            Using ms As New IO.MemoryStream
                Image.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                Return ms.ToArray
            End Using
        End Function
    End Class

    ''' <summary>Prints another report inline, at its place in the section, when Report is set.</summary>
    Public Class SubReport
        Inherits ARControl

        Public Property Report As SectionReport
        Public Property ReportName As String
        Public Property CloseBorder As Boolean
        Public Property CanGrow As Boolean = True
        Public Property CanShrink As Boolean = True
    End Class

    ''' <summary>Starts a new page at its place in the section.</summary>
    Public Class PageBreak
        Inherits ARControl
    End Class

End Namespace
