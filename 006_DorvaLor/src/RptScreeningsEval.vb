Imports NAV4_DBAcc
Imports GrapeCity.ActiveReports.SectionReportModel
Imports GrapeCity.ActiveReports.Export.Pdf.Section
Imports GrapeCity.ActiveReports

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class RptScreeningsEval
    Inherits NABaseRpt

    'Required by the Active Reports Designer
    Private ARcomponents As System.ComponentModel.IContainer

    ''' <summary>
    ''' The sections are Private, but the controls are Friend, so other code in this assembly can
    ''' reach the controls directly but not the sections.
    ''' </summary>
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter

    ''' <summary>
    ''' Dim at class level declares Private fields, so only this class and its other partial parts
    ''' can see these.
    ''' </summary>
    Dim scrn_type As Integer
    ''' <summary>
    ''' Long is 64-bit here, so this count does not overflow at Integer limits.
    ''' </summary>
    Dim No_Items As Long
    Dim lclTypes As String
    Dim scrnDates As String
    Dim showSect As String

    Dim scrns As Screenings

    ''' <summary>
    ''' Every control field is Nothing until InitializeComponent runs, so any setup that touches
    ''' them must come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'NOTE: The following procedure is required by the Active Reports Designer
    'It can be modified using the Active Reports Designer. 
    'Do not modify it using the code editor.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, not during finalization. The managed
        ' components are released only in that case, since they may already be finalized
        ' otherwise.
        If (disposing) Then
            ' ARcomponents stays Nothing when the designer added no components, so it has to be
            ' checked before Dispose.
            If Not (ARcomponents Is Nothing) Then
                ARcomponents.Dispose()
            End If
        End If
        ' The base call runs on both paths, so NABaseRpt gets its own cleanup even during
        ' finalization.
        MyBase.Dispose(disposing)
    End Sub

End Class
