' Declares the fields of a GrapeCity ActiveReports section report derived from NABaseRpt: three
' sections (page header, detail and page footer), a set of labels, lines and text boxes, and a few
' private values of plain types. The control fields are only declared here. The constructor leaves
' setup to InitializeComponent, so code that reads a control must run after that call. The plain
' fields below the controls have no initializers, so each starts at its type's default until other
' code assigns it. Disposal is left entirely to the base class.
Imports GrapeCity.ActiveReports.SectionReportModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class RptMoActivity
    Inherits NABaseRpt

    'Required by the ActiveReports Designer
    Private WithEvents PageHeader1 As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    ''' <summary>
    ''' Detail1 is the band that ActiveReports repeats for each record, while PageHeader1 and
    ''' PageFooter1 print once per page. WithEvents lets any part of this partial class attach
    ''' Handles clauses to a section's events, such as Format. Assigning a new object to one of
    ''' these fields moves those handlers to the new object.
    ''' </summary>
    Private WithEvents Detail1 As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter1 As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    ''' <summary>
    ''' The lbl_MA_ labels run from 1 to 6 and are declared next to lin_Header1. They are the only
    ''' labels here that fall outside the numbered Date, Day and Tot scheme.
    ''' </summary>
    Private WithEvents lbl_MA_1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lin_Header1 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents lbl_MA_2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_MA_3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_MA_4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_MA_5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_MA_6 As GrapeCity.ActiveReports.SectionReportModel.Label
    ''' <summary>
    ''' The Date and Day labels each come in five blocks, 1-5, 11-15, 21-25, 31-35 and 41-45, which
    ''' makes 25 labels apiece. The Tot labels run from 0 to 5, six in all, and appear among the
    ''' blocks in declaration order. A new label that must line up with the others has to follow the
    ''' same scheme.
    ''' </summary>
    Private WithEvents lbl_Date_1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Date_2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Date_3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Date_4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Tot_1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Day_1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Day_2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Day_3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Day_4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Day_5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Date_5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Tot_0 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Date_11 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Date_12 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Date_13 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Date_14 As GrapeCity.ActiveReports.SectionReportModel.Label
    ''' <summary>
    ''' The Tot numbers do not match the text box total numbers. lbl_Tot_2 is declared beside the
    ''' 11-15 label block, while txt_T1 is the total that follows txt_11 to txt_15. Pair labels with
    ''' text boxes by block, not by the digit in the name.
    ''' </summary>
    Private WithEvents lbl_Tot_2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Day_11 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Day_12 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Day_13 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Day_14 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Day_15 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Date_15 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Date_21 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Date_22 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Date_23 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Date_24 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Tot_3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Day_21 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Day_22 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Day_23 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Day_24 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Day_25 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Date_25 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Date_31 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Date_32 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Date_33 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Date_34 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Tot_4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Day_31 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Day_32 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Day_33 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Day_34 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Day_35 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Date_35 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Date_41 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Date_42 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Date_43 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Date_44 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Tot_5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Day_41 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Day_42 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Day_43 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Day_44 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Day_45 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Date_45 As GrapeCity.ActiveReports.SectionReportModel.Label
    ''' <summary>
    ''' Line1 to Line4 are declared here, and Line5 to Line10 are declared further down, with Line5
    ''' last. Do not rely on the number in a line's name to find its neighbour in the list.
    ''' </summary>
    Private WithEvents Line1 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents Line2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents Line3 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents Line4 As GrapeCity.ActiveReports.SectionReportModel.Line
    ''' <summary>
    ''' txt_RowHdr stands apart from the numbered boxes. The rest come in five blocks, 01-05, 11-15,
    ''' 21-25, 31-35 and 41-45, each followed by one of txt_T0 to txt_T4. txt_TT comes last, which
    ''' makes 32 text boxes in all.
    ''' </summary>
    Private WithEvents txt_RowHdr As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_01 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_02 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_03 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_04 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_05 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_T0 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_11 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_12 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_13 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_14 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_15 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_T1 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_21 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_22 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_23 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_24 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_25 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_T2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_31 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_32 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_33 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_34 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_35 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_T3 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_41 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_42 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_43 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_44 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_45 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_T4 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_TT As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents Line6 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents Line7 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents Line8 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents Line9 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents Line10 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents Line5 As GrapeCity.ActiveReports.SectionReportModel.Line

    ''' <summary>
    ''' Dim at class level makes these fields Private, so every part of this partial class can reach
    ''' them but NABaseRpt and outside callers cannot. Mo_No and Yr_No have no initializer, so they
    ''' start at 0.
    ''' </summary>
    Dim Mo_No, Yr_No As Integer
    ''' <summary>
    ''' firstDOM is a String while lastDOM is a Date, so the two cannot be compared or subtracted
    ''' without converting one of them first. Until it is assigned, firstDOM is Nothing.
    ''' </summary>
    Dim firstDOM As String
    Dim sqlStmt As String
    ''' <summary>
    ''' An unassigned Date holds the minimum value, midnight on 1 January of year 1, not Nothing. A
    ''' test for an unset lastDOM therefore has to compare against that value.
    ''' </summary>
    Dim lastDOM As Date
    ''' <summary>
    ''' includeTchrs starts as False until something sets it.
    ''' </summary>
    Dim includeTchrs As Boolean
    ''' <summary>
    ''' Both font fields start as Nothing. They have to be assigned before any code applies them to
    ''' a control's text.
    ''' </summary>
    Dim fontReg As GrapeCity.ActiveReports.Document.Drawing.Font
    Dim fontBold As GrapeCity.ActiveReports.Document.Drawing.Font
    ''' <summary>
    ''' tblListOrig is declared but never created here. Calling Add on it before a New Collection(Of
    ''' String) is assigned throws a NullReferenceException.
    ''' </summary>
    Dim tblListOrig As System.Collections.ObjectModel.Collection(Of String)
    ''' <summary>
    ''' Mo_Data() is declared without bounds, so the array is Nothing until ReDim or an assignment
    ''' gives it a size. After ReDim Mo_Data(n) it holds n + 1 elements with indexes 0 to n. For
    ''' example, ReDim Mo_Data(30) gives 31 slots, indexes 0 through 30, all set to 0.
    ''' </summary>
    Dim Mo_Data() As Integer

    ''' <summary>
    ''' The constructor only calls InitializeComponent, and the control fields above hold nothing
    ''' until that call has run. Any added constructor must make the same call before it touches a
    ''' control.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Dispose adds no cleanup of its own and passes disposing straight to NABaseRpt. Releasing
    ''' anything held in this class's fields is therefore left to the base class's Dispose and to
    ''' garbage collection.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

End Class
