' Declares the layout of a section report for one student record, built on NABaseRpt. The record
' has page header, detail and page footer sections, a group header and footer pair, and labels and
' text boxes for identity, enrollment, notes and custom fields. It also has subreport slots for
' health histories such as medications, alerts, allergies, immunizations, screenings and visits.
' Beside the controls it keeps a Students data-access object and ten Boolean flags named after the
' custom fields. Dispose releases the component container and then passes control to the base
' report's cleanup.
Imports GrapeCity.ActiveReports
Imports RN = DorvaLor.ModuleNavReports
Imports DA = NAV4_DBAcc.modDataAccess
Imports MF = DorvaLor.Module_Functions

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class RptStudent
    Inherits NABaseRpt

    ''' <summary>
    ''' Holds components owned by the report. It stays Nothing until something assigns it, which is
    ''' why Dispose checks it before use.
    ''' </summary>
    Private ARcomponents As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents on the sections lets this class attach handlers with Handles clauses, for example
    ''' to fill or hide controls as each section formats.
    ''' </summary>
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    ''' <summary>
    ''' These controls are Friend rather than Private, so any code in the same assembly can read or
    ''' set their text and visibility, not just this class.
    ''' </summary>
    Friend WithEvents lbl_Dtl4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_DOB As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Gender As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl8 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl9 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl10 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Teacher As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Enrolled As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_CustomYN_1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Notes As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Dtl11 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Grade As GrapeCity.ActiveReports.SectionReportModel.Label
    ''' <summary>
    ''' Each SubReport control embeds a separate report inside this one. It renders nothing until a
    ''' report object is assigned to it, so each health section depends on whatever code sets it up.
    ''' </summary>
    Friend WithEvents RptSubConts As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents Label1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents RptSubMeds As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents AlertDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents AllergyDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents IllnessDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents ImmunzDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents Label4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents VisionDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents HearingDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents SpinalDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents HtWtDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents Label6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents RptSubVsts As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents lbl_Dtl12 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_CustomYN_2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl13 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_CustomYN_3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl14 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents AcanthosisDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents lbl_Dtl15 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Footnote As GrapeCity.ActiveReports.SectionReportModel.Label
    ''' <summary>
    ''' In a section report, a group header and footer wrap the detail section for each group of
    ''' records. They therefore repeat once per group rather than once per page.
    ''' </summary>
    Friend WithEvents GrpHdr As GrapeCity.ActiveReports.SectionReportModel.GroupHeader
    Friend WithEvents GrpFtr As GrapeCity.ActiveReports.SectionReportModel.GroupFooter
    Friend WithEvents lbl_Dtl2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_FullName As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Student_ID As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Dtl16 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Medicaid_No As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents HeadLiceDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents DentalDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents txt_Custom As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Custom2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Insurance As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Label3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents RptSubProcs As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents RptSubIHPs As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents Label5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl17 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_CustomDate As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents BloodPressDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents Label7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents DrugDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents Label8 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label9 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_CustomYN_4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_CustomDate_2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_CustomList_4 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Dtl18 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Comments As GrapeCity.ActiveReports.SectionReportModel.TextBox

    ''' <summary>
    ''' Data-access object for student rows. It is Nothing until assigned, so any code that reads it
    ''' must run after that assignment.
    ''' </summary>
    Private studs As NAV4_DBAcc.Students

    ''' <summary>
    ''' Boolean fields start as False in Visual Basic. Each flag therefore reads as unused until
    ''' code sets it to True.
    ''' </summary>
    Private uses_CustomYN_1 As Boolean
    Private uses_CustomYN_2 As Boolean
    Private uses_CustomYN_3 As Boolean
    Private uses_CustomYN_4 As Boolean
    Private uses_Custom As Boolean
    Private uses_Custom2 As Boolean
    Private uses_Custom2L As Boolean
    Private uses_Custom4 As Boolean
    Private uses_CustomDate As Boolean
    Private uses_CustomDate2 As Boolean

    ''' <summary>
    ''' disposing is True on an explicit Dispose call and False from finalization. Owned managed
    ''' objects are released only in the True case.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso short-circuits, so ARcomponents.Dispose is reached only when the container
        ' exists. Without this, a report that never created the container would throw here.
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        ' The base report's Dispose runs on both paths, whether or not the container was released,
        ' so its own cleanup is never skipped.
        MyBase.Dispose(disposing)
    End Sub

End Class
