' Declares the layout of an ActiveReports section report derived from NABaseRpt: three section
' bands, one picture control, a name box, a grid of fourteen rows of Date, Age, Wt, Ht and BMI
' text boxes with suffixes 0 to 13, fourteen comment boxes and fifteen Shape controls with
' suffixes 0 to 14. Every control is a WithEvents field, so a handler declared with Handles on a
' control is attached when a control object is assigned to that field. Four private fields hold
' report state: a path string, a Screenings value, an integer list and a Students value. The
' constructor runs InitializeComponent, and Dispose releases the designer container before the
' base report's cleanup.
Imports NAV4_DBAcc
Imports NAV4_DBAcc.NADBAcc

Imports System.ComponentModel
Imports System.Drawing
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document
Imports GrapeCity.ActiveReports.Document.Section
Imports GrapeCity.ActiveReports.Extensibility.Rendering
Imports GrapeCity.ActiveReports.Rendering


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RptChartBMI
    Inherits NABaseRpt

    'Required by the ActiveReports Designer
    Private ARcomponents As System.ComponentModel.IContainer

    ''' <summary>
    ''' In an ActiveReports section report the page header and footer print once per page and the
    ''' detail band once per record. Because these are WithEvents fields, their Format and
    ''' BeforePrint events can be handled with Handles clauses.
    ''' </summary>
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    ''' <summary>
    ''' A Picture control shows whatever Image is assigned to its Image property. Code that sets it
    ''' must run after the field has been given a control object; before that the field holds
    ''' Nothing.
    ''' </summary>
    Private WithEvents Img_Chart As GrapeCity.ActiveReports.SectionReportModel.Picture
    Private WithEvents txt_Name As GrapeCity.ActiveReports.SectionReportModel.TextBox
    ''' <summary>
    ''' Row 0 of a grid of fourteen rows, suffixes 0 to 13, each with Date, Age, Wt, Ht and BMI
    ''' boxes. The numeric suffix is the only thing tying the five boxes of a row together. For
    ''' example, row 3 is txt_Date3, txt_Age3, txt_Wt3, txt_Ht3 and txt_BMI3, so code filling a row
    ''' must use one index for all five. A fifteenth row would need five new fields with suffix 14.
    ''' </summary>
    Private WithEvents txt_Date0 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Age0 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Wt0 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Ht0 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_BMI0 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Date1 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Age1 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Wt1 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Ht1 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_BMI1 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Date2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Age2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Wt2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Ht2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_BMI2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Date3 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Age3 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Wt3 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Ht3 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_BMI3 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Date4 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Age4 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Wt4 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Ht4 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_BMI4 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Date5 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Age5 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Wt5 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Ht5 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_BMI5 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Date6 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Age6 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Wt6 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Ht6 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_BMI6 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Date7 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Age7 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Wt7 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Ht7 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_BMI7 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Date8 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Age8 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Wt8 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Ht8 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_BMI8 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Date9 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Age9 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Wt9 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Ht9 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_BMI9 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Date10 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Age10 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Wt10 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Ht10 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_BMI10 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Date11 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Age11 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Wt11 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Ht11 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_BMI11 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Date12 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Age12 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Wt12 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Ht12 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_BMI12 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Date13 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Age13 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Wt13 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Ht13 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_BMI13 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    ''' <summary>
    ''' Fourteen comment boxes share suffixes 0 to 13 with the row boxes above, so an index that is
    ''' valid for the rows is also valid here.
    ''' </summary>
    Private WithEvents txt_Comments0 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Comments1 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Comments2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Comments3 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Comments4 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Comments5 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Comments6 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Comments7 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Comments8 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Comments9 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Comments10 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Comments11 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Comments12 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Comments13 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    ''' <summary>
    ''' Fifteen Shape controls with suffixes 0 to 14, one more than the fourteen text-box rows. A
    ''' loop that reaches the shapes and the rows by the same index cannot use one upper bound: it
    ''' is 14 for the shapes but 13 for the rows, and index 14 has no matching text boxes.
    ''' </summary>
    Private WithEvents PT_0 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Private WithEvents PT_1 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Private WithEvents PT_2 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Private WithEvents PT_3 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Private WithEvents PT_4 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Private WithEvents PT_5 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Private WithEvents PT_6 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Private WithEvents PT_7 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Private WithEvents PT_8 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Private WithEvents PT_9 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Private WithEvents PT_10 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Private WithEvents PT_11 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Private WithEvents PT_12 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Private WithEvents PT_13 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Private WithEvents PT_14 As GrapeCity.ActiveReports.SectionReportModel.Shape


    ' pre-requisites

#Region " Variables"
    ''' <summary>
    ''' At class level, Dim declares Private fields. These four live as long as the report instance,
    ''' and the String, Screenings, List and Students fields all start as Nothing until assigned.
    ''' </summary>
    Dim chartPath As String

    Dim Scrns As Screenings
    ''' <summary>
    ''' This list starts as Nothing, not as an empty list, so it must be created or assigned before
    ''' Add, Count or a For Each loop touches it, or a NullReferenceException follows.
    ''' </summary>
    Dim stdList As List(Of Integer)
    Dim tStudnts As Students

#End Region

    ''' <summary>
    ''' InitializeComponent is the only construction step. Every WithEvents control field holds
    ''' Nothing until some code assigns it, so nothing may read or format the controls before this
    ''' call has run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Component overrides dispose to clean up the component list.
    'Required by the Designer
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Under the .NET dispose pattern, disposing is True when the call comes through Dispose
        ' rather than from finalization, and only then are managed components released. The
        ' Nothing check avoids a NullReferenceException when no component container was ever
        ' created.
        If disposing AndAlso Not ARcomponents Is Nothing Then
            ARcomponents.Dispose()
        End If
        ' The base call sits outside the If, so NABaseRpt's own cleanup runs whether disposing is
        ' True or False and whether or not the container existed.
        MyBase.Dispose(disposing)
    End Sub

End Class
