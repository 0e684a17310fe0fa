Option Compare Text
Imports System.ComponentModel

Public Class RptBloodPressDtl
    Inherits NABaseSubRpt

#Region " Finishing LayoutCode "

    ''' <summary>
    ''' Must be set before ReportStart, because the header caption "Name" is chosen there while each
    ''' row reads this property.
    ''' </summary>
    Public Property UseStudentName As Boolean
        Get
            Return useStudName
        End Get
        Set(value As Boolean)
            useStudName = value
            Return
        End Set
    End Property
    'allows user to choose name instead of screener
#End Region 'Finishing LayoutCode


    Private Scrns As NAV4_DBAcc.Screenings    'Main File for the report
    Private stdnts As NAV4_DBAcc.Students     'Lookup for Student information
    Private useStudName As Boolean = False      'retains valued set by UseStudentname property

    Public Sub New()
        MyBase.New()
        'Required for Windows Form Designer support
        Me.InitializeComponent()
        ' 
    End Sub      'New

    ''' <summary>
    ''' Tag must be set before the report starts; Tag.ToString fails on Nothing.
    ''' </summary>
    Private Sub RptBloodPressDtl_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        'Screening Detail SubReport:
        'Collect data and send to ""detailrecs
        'Parameters:
        'Tag property: has Report Selection parameters

        Dim Selection As String = Tag.ToString     'ReportSelection parameters
        'run report on the selected Groupings:
        Share_Rpts.Table_Abbr("Screenings")
        Scrns = New NAV4_DBAcc.Screenings
        If (Me.ReportData Is Nothing) Then      'Shouldn't ever happen
            Me.Cancel()
            Return
        End If

        'Verify that only Blood Pressure Screening
        'records are included:
        'Make sure Screening_Type = Blood Press
        'remove all other types:
        Dim sql As String     'holds SQL statement
        Dim co As Integer     'holds position of 'Where' phrase of SQL
        sql = RptStuf.AdjustSQL4Scrns(Me, "Blood Press")
        co = sql.IndexOf("Where ", StringComparison.CurrentCultureIgnoreCase)
        If co = -1 Then      'no where Phrase found; look for End of Main Portion of SQL (Order By):
            co = sql.IndexOf("Order By ", StringComparison.CurrentCultureIgnoreCase)
            If co = -1 Then  'not there either?  Add At End
                sql &= " Where Screening_Type = 'Blood Press'"
            Else
                ' Goes in front of Order By so the filter stays in the main part of the statement;
                ' the trailing space keeps it apart from "Order By".
                sql = sql.Insert(co, "Where Screening_Type = 'Blood Press' ")
            End If
        Else
            ' Inserting at co + 6 (the length of "Where ") puts the type filter first, ahead of
            ' the conditions already in the Where phrase.
            ' The existing conditions are bracketed so an Or among them cannot bypass the type filter.
            Dim ob As Integer = sql.IndexOf("Order By ", co, StringComparison.CurrentCultureIgnoreCase)     'end of the Where phrase
            If ob = -1 Then
                sql &= ")"
            Else
                sql = sql.Insert(ob, ") ")
            End If
            sql = sql.Insert(co + 6, "(Screening_Type = 'Blood Press') And (")
        End If
        Me.RecordCount = Scrns.Load_col(sql)
        Scrns.RemoveDups()     'remove any student_key&date duplicates
        ' RemoveDups can shrink the list, so the count from Load_col is replaced to keep
        ' CurrentIndex within Scrns.
        Me.RecordCount = Scrns.Count()      'make sure count is current
        If RptStuf.naTrace Then RptStuf.Logit.LogMulti("RptBloodPressDtl:Start - Selection='" & Selection & "'; Count=" & RecordCount.ToString)
        If Me.RecordCount > 0 Then       'should already be one; but just in case, don't bomb out
            stdnts = New NAV4_DBAcc.Students
            'Select report Name value if requested:
            If useStudName Then      'name was selected:
                Label8.Text = "Name"
            Else           'screener was selected:
                Share_Rpts.Update_RevTbl(Scrns(0).Student_Key, -15, Scrns(0).School_No, Me.ReportData)      'update ReviewTbl records if necessary
            End If
            'report is ready to run on records found
            GrpHdr.Visible = True
        Else
            ' With no records, hiding the header keeps column titles from printing over an empty
            ' list.
            GrpHdr.Visible = False     'just in case there are no groupings, suppress the display of the group header
            Return
        End If
        Share_Rpts.InitAllUsers()      'initialize User table for easy lookups
        '
    End Sub     'Start

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        'send detail information to report
        Try
            If CurrentIndex >= RecordCount Then Return
            Dim scrn As NAV4_DBAcc.Screening = Scrns(CurrentIndex)
            Dim nm As String
            ' Cleared first so stdnts(0) is always this row's student, never one left from an
            ' earlier row.
            stdnts.Clear()
            stdnts.Load_col("Student_Key = " & scrn.Student_Key.ToString, False)   'get student:
            'Student_key determines displayed fields--therefore student records are automatically loaded

            'set data to print
            If Me.UseStudentName Then          'displaying Student Name instead of Screener who entered the results
                ' Zero or several matching students print "[Unknown]".
                nm = If(stdnts.Count = 1, stdnts(0).FullName(False), "[Unknown]")
            Else           'display Screener Name
                If Scrns(CurrentIndex).Administered_By.Trim.Length = 0 Then
                    nm = ""
                Else
                    nm = Share_Rpts.Get_Screener_Name(Scrns(CurrentIndex), If(stdnts.Count > 0, stdnts(0).School_No, scrn.School_No), True)
                End If      'get user First & Last Name
            End If
            Me.txt_By.Text = nm     'send to report

            nm = ""
            ' Flags are joined with "/ ", e.g. "Complete/ Referred".
            If scrn.Completed = True Then
                If nm.Length > 0 Then nm &= "/ "
                nm &= "Complete"
            End If      'complete
            If scrn.Referred = True Then
                If nm.Length > 0 Then nm &= "/ "
                nm &= "Referred"
            End If      'Referred
            If scrn.ReScreen Then
                If nm.Length > 0 Then nm &= "/ "
                nm &= "Rescreen"
            End If
            If scrn.Under_Care.Trim.Length > 0 Then
                If nm.Length > 0 Then nm &= "/ "
                nm &= scrn.Under_Care
                If scrn.Under_Care = "Ref. Not Exa" Then nm &= "m"      'append final m to "Ref. Not Exa" (special case):
            End If      'under care
            Me.txt_Disp.Text = nm     'send to report

            ' Dates before 1/3/1900 count as no date and print blank.
            If scrn.Screening_Date < #1/3/1900# Then
                Me.lbl_Date.Text = ""      'leave out
            Else
                Me.lbl_Date.Text = scrn.Screening_Date.ToString("M/dd/yy")     'send to report
            End If      'valid date returned
            nm = scrn.Screening_Value.Replace(" ", "")
            ' A reading made only of zeros and slashes prints blank, e.g. " 0 / 0" becomes "0/0"
            ' and then "". "120/80" prints as is.
            If (nm.Replace("/", "").Replace("0", "").Length = 0) Then nm = ""
            Me.txt_BP.Text = nm      'send to report

            'split ExtraInfo into Pulse info and Height & Weight:
            nm = scrn.ExtraInfo.Trim
            ' ExtraInfo holds the pulse before "|" and height and weight after it; with no "|",
            ' the whole value is the pulse.
            Dim ct As Integer = nm.IndexOf("|"c)
            Dim wt As String
            If ct > -1 Then
                wt = (nm & " ").Substring(ct + 1).Trim       'get wt/hght info
                nm = nm.Substring(0, ct)
            Else
                wt = ""
            End If      'just in case secondary Value gets corrupted, quash the error:
            nm = nm.Trim     'should be clean number, but to be safe. . .
            Me.lbl_Pulse.Text = If(nm = "0", "", nm)     'dont print zeros

            Me.lbl_Result.Text = scrn.Result.Trim

            'send Height & Weight info if it exists:
            If wt.Length > 0 Then
                Dim sysStr As String = ""
                Dim ht As Double = 0
                Dim tstWt As Double = 0
                Share_Rpts.HtWtParse(wt, ht, tstWt)       'get Ht & Wt info:
                ' At a height of 24 or less, no assessment is made and only the notes print.
                If ht > 24 Then
                    ' Created once and then reused for every later row.
                    If RptStuf.BP_Assess Is Nothing Then RptStuf.BP_Assess = New NAV4_DBAcc.BloodPressures
                    NAV4_DBAcc.SharedFns.BP_Parse(scrn.Screening_Value, sysStr, nm)
                    wt = "Height: " & ht.ToString("#0.##") & "  Weight: " & tstWt.ToString("##0.##")

                    ' Integer division gives whole years, e.g. 131 \ 12 = 10. The "0" prefix turns
                    ' an empty value into 0, and "120" still parses as 120.
                    Dim pct As Integer = RptStuf.BP_Assess.Assessment_Percentiles(stdnts(0).Gender, CShort(NAV4_DBAcc.SharedFns.Calc_Age(stdnts(0).Date_of_Birth, scrn.Screening_Date) \ 12), ht, NAV4_DBAcc.SharedFns.ParseInt("0" & sysStr, 0), NAV4_DBAcc.SharedFns.ParseInt("0" & nm, 0))
                    wt &= "  Assessment: " & RptStuf.BP_Assess.Assessment_Text(pct)

                End If      'ht > 24 inches
                'now append notes:
                nm = Share_Rpts.RemoveStarredText(scrn.Notes).Trim
                If nm.Length > 0 Then
                    If wt.Length > 0 Then wt &= RptStuf.CRLF
                    wt &= nm
                End If      'notes remained


            Else      'send notes
                wt = Share_Rpts.RemoveStarredText(scrn.Notes).Trim
            End If

            Me.txt_Notes.Text = wt     'send to report
            scrn = Nothing

        Catch ex As Exception
            RptStuf.Err_Hndler(ex, Me.ReportData.UserCancelled, "RptBloodPressDtl:Detail")
        End Try
    End Sub    'Fetch

End Class        'Section Rpt
