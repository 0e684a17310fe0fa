' Declares the designer-side part of a section report built on NABaseRpt: its page, detail and
' group sections, a line, a label and the fields that hold report data, with a constructor that
' builds the layout and disposal that releases it.
Imports System.Collections.Generic
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document.Section
Imports GrapeCity.ActiveReports.SectionReportModel
Imports NAV4_DBAcc

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RptOregon_SecH
    Inherits NABaseRpt

    'Required by the ActiveReports Designer
    Private ARcomponents As System.ComponentModel.IContainer

    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    Friend WithEvents GroupHdr As GrapeCity.ActiveReports.SectionReportModel.GroupHeader
    Friend WithEvents GroupFtr As GrapeCity.ActiveReports.SectionReportModel.GroupFooter
    Friend WithEvents lin_Sig2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents lbl_28 As GrapeCity.ActiveReports.SectionReportModel.Label

    ''' <summary>
    ''' Starts as the current date at midnight, fixed when the report object is created.
    ''' </summary>
    Dim asofDate As DateTime = DateTime.Today
    Dim RptData() As Integer
    Dim adjEnrollment As Integer 'total students included
    Dim noRecs As Integer
    Dim schlClause As String
    Dim ImmReqs As ImmRex
    Dim grds As List(Of Short)

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose call and only if it exists; the
        ' base disposal runs either way.
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
