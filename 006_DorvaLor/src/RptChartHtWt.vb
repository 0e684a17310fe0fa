' Designer-side half of a report class built on NABaseRpt, with page header, detail and page
' footer sections and a set of shape controls. The constructor runs the base constructor before
' InitializeComponent. Dispose releases the designer container and then always passes control to
' the base class. The closing fields hold a path, a list of integers and Screenings and Students
' objects, shared with the rest of the partial class.
Imports NAV4_DBAcc

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class RptChartHtWt
    Inherits NABaseRpt

    ''' <summary>
    ''' The base report is constructed first, so InitializeComponent works on an already initialised
    ''' NABaseRpt.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Required by the ActiveReports Designer
    Private ARcomponents As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on explicit disposal, never on the finaliser path, and is
        ' skipped when it is Nothing.
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        ' Runs in every case, so NABaseRpt cleans up its own resources whether or not the
        ' container existed.
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    ''' <summary>
    ''' The pt_H shapes are numbered 8 to 14 (seven controls), while the pt_W shapes run 0 to 14
    ''' (fifteen controls).
    ''' </summary>
    Friend WithEvents pt_H8 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_H9 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_H10 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_H11 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_H12 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_H13 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_H14 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_W0 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_W1 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_W2 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_W3 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_W4 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_W5 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_W6 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_W7 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_W8 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_W9 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_W10 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_W11 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_W12 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_W13 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_W14 As GrapeCity.ActiveReports.SectionReportModel.Shape

    ''' <summary>
    ''' Dim at class level makes these fields Private, yet they are visible to every part of this
    ''' partial class.
    ''' </summary>
    Dim chartPath As String

    Dim Scrns As Screenings
    Dim stdList As List(Of Integer)
    Dim tStudnts As Students
End Class
