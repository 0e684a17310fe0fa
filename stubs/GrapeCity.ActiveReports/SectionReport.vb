' Stand-in for the report engine (see README): a report built in code from sections and controls,
' run over the records that its own FetchData handlers supply. Run raises ReportStart and
' DataInitialize, then for each record FetchData and the Format events of the sections it prints,
' lays each printed section out onto the pages of Document, and ends with ReportEnd.
Imports System.ComponentModel
Imports GrapeCity.ActiveReports.Document
Imports GrapeCity.ActiveReports.SectionReportModel

''' <summary>What happens to the section that a Format handler has just filled.</summary>
<Flags>
Public Enum LayoutAction
    MoveLayout = 1
    NextRecord = 2
    PrintSection = 4
End Enum

Public Enum BorderLineStyle
    None
    Solid
End Enum

Public Enum ReportState
    NotRun
    Running
    Completed
End Enum

''' <summary>Space inside a text's box; texts are drawn without it.</summary>
Public Structure PaddingEx
    Public Sub New(left As Integer, top As Integer, right As Integer, bottom As Integer)
    End Sub
End Structure

Public Class PageMargins
    Public Property Top As Single = 1
    Public Property Bottom As Single = 1
    Public Property Left As Single = 1
    Public Property Right As Single = 1
End Class

''' <summary>Paper size and margins, in inches.</summary>
Public Class ReportPageSettings
    Public ReadOnly Property Margins As New PageMargins
    Public Property Orientation As Document.Section.PageOrientation
    Public Property PaperWidth As Single = 8.5
    Public Property PaperHeight As Single = 11
    Public Property DefaultPaperSize As Boolean
    Public Property Gutter As Single
End Class

Public Class ReportField
    Public ReadOnly Property Name As String
    Public Property Value As Object

    Friend Sub New(name As String)
        Me.Name = name
    End Sub
End Class

''' <summary>The report's fields by name (any case); FetchData handlers fill their values.</summary>
Public Class ReportFields
    Private ReadOnly _byName As New Dictionary(Of String, ReportField)(StringComparer.OrdinalIgnoreCase)

    Public Sub Add(name As String)
        If Not _byName.ContainsKey(name) Then _byName.Add(name, New ReportField(name))
    End Sub

    Public Sub Clear()
        _byName.Clear()
    End Sub

    Default Public ReadOnly Property Item(name As String) As ReportField
        Get
            Return _byName(name)
        End Get
    End Property

    Friend Function Contains(name As String) As Boolean
        Return _byName.ContainsKey(name)
    End Function
End Class

Partial Public Class SectionReport
    Inherits Component
    Implements ISupportInitialize

    Public Class FetchEventArgs
        Inherits EventArgs

        ''' <summary>Set by a FetchData handler when there is no further record.</summary>
        Public Property EOF As Boolean

        Public Sub New(eof As Boolean)
            Me.EOF = eof
        End Sub
    End Class

    Public Event ReportStart As EventHandler
    Public Event DataInitialize As EventHandler
    Public Event FetchData(sender As Object, eArgs As FetchEventArgs)
    Public Event PageStart As EventHandler
    Public Event ReportEnd As EventHandler

    Public Property Name As String
    Public ReadOnly Property PageSettings As New ReportPageSettings
    Public ReadOnly Property StyleSheet As New List(Of DDCssLib.StyleSheetRule)
    ''' <summary>PageHeader, an optional GroupHeader, Detail, an optional GroupFooter and PageFooter.</summary>
    Public ReadOnly Property Sections As New List(Of Section)
    Public ReadOnly Property Fields As New ReportFields
    Public ReadOnly Property Document As New SectionDocument
    ''' <summary>Set before each Format event to all three actions; the handler may take some away.</summary>
    Public Property LayoutAction As LayoutAction
    ''' <summary>Inches of the page's width that the sections use.</summary>
    Public Property PrintWidth As Single = 6.5
    Public Property ScriptLanguage As String
    Public Property MasterReport As Boolean
    Public Property ShowParameterUI As Boolean
    Public Property UserData As Object
    ''' <summary>The report that prints this one as a subreport.</summary>
    Public Property ParentReport As SectionReport
    Public ReadOnly Property State As ReportState

    ''' <summary>Runs the report; its pages are in Document when Run returns.</summary>
    Public Sub Run(Optional syncDocument As Boolean = False)
        RunSections(False)
    End Sub

    ''' <summary>Ends the run quietly at the next step; the report then prints nothing.</summary>
    Public Sub Cancel()
        _cancelled = True
    End Sub

    ''' <summary>Ends the run at the next record, keeping the pages made so far.</summary>
    Public Sub [Stop]()
        _stopped = True
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

End Class
