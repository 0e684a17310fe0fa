' Builds the query for a student's bowel and urinary visit records when the report starts, then
' formats one detail section per distinct visit. ReportStart must run first: it sets SQL_Statement
' and fills ConsistLst, which Detail_Format reads to turn the Measure_2 index into text.
' Detail_Format skips rows that repeat the previous row's date, time and type, decodes the coded
' measures into labels and adds them to the notes. Option Compare Text makes every string
' comparison here case-insensitive, including the "No_Sub" check, the "Urinary" test and the
' duplicate-key match.
Option Compare Text

Imports DT = System.DateTime
Imports CO = System.Collections.ObjectModel
Imports NAD = NAV4_DBAcc.GenDB
Imports GR = GrapeCity.ActiveReports
Imports NAV4_DBAcc
Imports NAV4_DBAcc.GenDB

Imports GrapeCity.ActiveReports.SectionReportModel
Partial Public Class RptOutputDtl
    ''' <summary>
    ''' Consistency labels loaded under the "BowelConsist" entry; a Measure_2 value of n maps to
    ''' item n-1.
    ''' </summary>
    Private ConsistLst As CO.Collection(Of String)
    ''' <summary>
    ''' Date, time and type key of the last printed row; it starts as Nothing, so the first row
    ''' always prints.
    ''' </summary>
    Private prevVisitKey As String

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub RptOutputDtl_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        Try
            Dim tStr, ordStr As String
            ordStr = SQL_Stmt_Get(ReportData)
            If ordStr.Length > 0 Then
                ' The "No_Sub" result leaves SQL_Statement empty and exits before ConsistLst is
                ' loaded.
                If ordStr = "No_Sub" Then
                    SQL_Statement = ""
                    Exit Try
                End If
                ' The filter text must be a condition on a Visit_Special column, since it is
                ' prefixed with "spcl." and ANDed with the type filter.
                ordStr = " Where spcl." & ordStr & " AND"
            Else
                ordStr = " Where"
            End If

            tStr = "Select log.Student_Key, log.Visit_No, log.Revision_No, log.Visit_Date, log.School_No,"
            tStr &= " log.Time_In, spcl.Visit_Type, spcl.Measure_1, spcl.Measure_2, spcl.ExtraInfo,"
            tStr &= " spcl.Notes, spcl.MoreData, spcl.MoreData2"
            tStr &= " FROM Visit_Special as spcl (Nolock)"
            tStr &= " Left Join Visit_Log as log (Nolock)"
            tStr &= " On spcl.Student_Key = log.Student_Key"
            tStr &= " AND spcl.Visit_No = log.Visit_No"
            tStr &= " AND spcl.Revision_No = log.Revision_No"
            tStr &= ordStr & " spcl.Visit_Type IN('Bowel', 'Urinary')"
            ' Revision_No is always descending, so among rows with the same date and time the
            ' highest revision comes first.
            If ReportData.OrderBy.ToLower.Contains("visit_date asc") Then
                tStr &= " Order By log.Visit_Date Asc, log.Time_In asc, log.Revision_No desc"
            Else
                tStr &= " Order By log.Visit_Date desc, log.Time_In desc, log.Revision_No desc"
            End If
            SQL_Statement = tStr
            ConsistLst = New CO.Collection(Of String)
            col_Load_from_INI(NA_Globals.DBType, ConsistLst, "BowelConsist")

        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptOutputDtl:ReportStart")
        End Try
    End Sub
    Private Sub Detail_Format(sender As System.Object, e As System.EventArgs) Handles Detail.Format
        Try
            If drSub Is Nothing Then
                Exit Try
            End If
            Dim tStr, keyStr, ordStr, hndStr As String
            Dim evDate As DT = drDat(drSub, "Visit_Date", #1/1/1900#)
            Dim tmIn As Short = drShrt(drSub, "Time_In", 0)
            Dim evType As String = drStr(drSub, "Visit_Type")
            ' For example, a Time_In of 930 becomes "0930" in the key, giving a fixed-width date
            ' and time part ahead of the type.
            keyStr = evDate.ToString("yyyyMMdd") & tmIn.ToString("0000") & evType
            If prevVisitKey = keyStr Then
                ' Advances to the next record without printing or moving the layout, so the
                ' repeated row is dropped.
                LayoutAction = GR.LayoutAction.NextRecord
            Else
                prevVisitKey = keyStr
                LayoutAction = GR.LayoutAction.MoveLayout Or GR.LayoutAction.NextRecord Or GR.LayoutAction.PrintSection
                ' Rows with no date fall back to the 1/1/1900 default, which fails this test and
                ' shows the placeholder text.
                If evDate > #1/3/1900# Then
                    tStr = evDate.ToString("dddd, MMM d, yyyy")
                    ' Text before the first comma is the day name; Substring(di + 2) skips the
                    ' comma and the following space.
                    Dim di As Integer = tStr.IndexOf(","c)
                    ordStr = tStr.Substring(0, di)
                    tStr = tStr.Substring(di + 2)
                Else
                    tStr = "(no date)"
                    ordStr = "(no day)"
                End If
                txt_Date.Text = tStr
                txt_Day.Text = ordStr
                txt_Time.Text = SharedFns.FmtTime(tmIn)
                txt_Type.Text = evType
                txt_Amount.Text = drStr(drSub, "ExtraInfo")
                txt_Color.Text = drStr(drSub, "MoreData")

                Dim imsr1 As Integer = drInt(drSub, "Measure_1")
                If evType = "Urinary" Then
                    ' Values 1 and 2 act as separate flags, and 3 means both.
                    If imsr1 = 1 Then
                        hndStr = "Voided"
                    ElseIf imsr1 = 2 Then
                        hndStr = "Catheterized"
                    ElseIf imsr1 = 3 Then
                        hndStr = "Voided, Catheterized"
                    Else
                        hndStr = ""
                    End If

                    txt_Clar_Cons.Text = drStr(drSub, "MoreData2")

                    txt_Other.Text = ""
                Else
                    ' Values 1, 2 and 4 are flags that can be added together; for example, 5 = 1 +
                    ' 4 gives "Continent, Gas present".
                    If imsr1 = 1 Then
                        hndStr = "Continent"
                    ElseIf imsr1 = 2 Then
                        hndStr = "Incontinent"
                    ElseIf imsr1 = 3 Then
                        hndStr = "Continent, Incontinent"
                    ElseIf imsr1 = 4 Then
                        hndStr = "Gas present"
                    ElseIf imsr1 = 5 Then
                        hndStr = "Continent, Gas present"
                    ElseIf imsr1 = 6 Then
                        hndStr = "Incontinent, Gas present"
                    ElseIf imsr1 = 7 Then
                        hndStr = "Continent, Incontinent, Gas present"
                    Else
                        hndStr = ""
                    End If
                    imsr1 = drInt(drSub, "Measure_2")
                    ' A value of 0 or one past the end of the list leaves the field blank instead
                    ' of indexing out of range.
                    If imsr1 < 1 OrElse imsr1 > ConsistLst.Count Then
                        tStr = ""
                    Else
                        tStr = ConsistLst(imsr1 - 1)
                    End If

                    txt_Clar_Cons.Text = tStr

                    txt_Other.Text = drStr(drSub, "MoreData2")
                End If
                ' The handling label goes first in brackets; with empty notes only the bracketed
                ' label remains, and with no label the notes are shown unchanged.
                tStr = RemoveStarredText(drStr(drSub, "Notes").Trim).Trim
                If hndStr.Length > 0 AndAlso tStr.Length > 0 Then
                    tStr = "[" & hndStr & "] " & tStr
                ElseIf hndStr.Length > 0 Then
                    tStr = "[" & hndStr & "]"
                End If
                txt_Notes.Text = tStr
                Dim LogID As Integer = drInt(drSub, "Student_Key")
                Dim VisNo As Short = drShrt(drSub, "Visit_No")
                Dim schNo As Short = drShrt(drSub, "School_No")
                ' Runs once for each printed visit key, never for dropped repeat rows.
                Update_RevTbl(LogID, VisNo, schNo, ReportData)
            End If

        Catch ex As Exception
            ' Errors are passed to the shared handler with this routine's label rather than
            ' stopping the report.
            Err_Hndler(ex, ReportData.UserCancelled, "RptOutputDtl:Detail")
        End Try
    End Sub
End Class
