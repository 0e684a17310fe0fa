' Builds a medication count audit for one student and one medication, listing each dose and stock
' change with a running count. At report start the shared lists and total are reset, and a union
' query is built: visit dose rows from Visit_Meds joined to Visit_Log, and stock rows from
' MedTrack for med brought in or expired. A caption for the group header is also looked up. Each
' detail row then shows day, date, time, the change and the running total, and picks a default
' note when the row has none. Option Compare Text makes string tests such as fld = "No_Sub" ignore
' case.
Option Compare Text

Imports NAV4_DBAcc
Imports GACom = GrapeCity.ActiveReports
Imports GASecDoc = GrapeCity.ActiveReports.Document.Section

''' <summary>
''' Report Med Amounts
'''     mod. code copied and adjusted to add time-in and be med audit by med/date
''' </summary>
Partial Public Class RptMedCntAudit
    Inherits NABaseSQLRpt

#Region "Private variables, Public properties, Constructors"

    ''' <summary>
    ''' -1 and 1/1/1900 mean unset; the dates only take effect when later than 1/3/1900.
    ''' </summary>
    Private studKy As Int32 = -1
    Private startDat As Date = #1/1/1900#, endDat As Date = #1/1/1900#
    Private medKy As Int16 = -1
    Private medNo As Int32 = -1

    ''' <summary>
    ''' Parallel lists: the same index pairs a visit number with the nonzero dose amount shown for
    ''' it, so a later row for that visit can reverse the earlier dose.
    ''' </summary>
    Private vstNos As List(Of Int16)
    Private dosAmts As List(Of Double)
    ''' <summary>
    ''' Running count, added to by every detail row.
    ''' </summary>
    Private cumAmt As Double = 0.0

    ' end date
    Public Overloads Property End_Date As Date
        Get
            Return endDat
        End Get
        Set(value As Date)
            endDat = value
        End Set
    End Property

    ' medication key
    Public Overloads Property Med_Key As Int16
        Get
            Return medKy
        End Get
        Set(value As Int16)
            medKy = value
        End Set
    End Property

    ' medication number
    Public Overloads Property Med_No As Integer
        Get
            Return medNo
        End Get
        Set(value As Integer)
            medNo = value
        End Set
    End Property

    ' start date
    Public Overloads Property Start_Date As Date
        Get
            Return startDat
        End Get
        Set(value As Date)
            startDat = value
        End Set
    End Property

    ' student key
    Public Overloads Property Student_Key As Int32
        Get
            Return studKy
        End Get
        Set(value As Int32)
            studKy = value
        End Set
    End Property

    ''' <summary>
    ''' For code internal setups & see Base for more info. Do not call external from here
    ''' </summary>
    Private Sub RptMedCntAudit_ReportStart(sender As Object, e As System.EventArgs) Handles Me.ReportStart
        ' Fresh lists and a zero total on each run, so nothing carries over from an earlier run.
        vstNos = New List(Of Int16)
        dosAmts = New List(Of Double)
        cumAmt = 0.0
        Dim sSql, fld As String
        fld = SQL_Stmt_Get(ReportData)
        If fld.Length > 0 Then
            ' "No_Sub" means there is nothing to report: the statement is emptied and no query or
            ' caption is built.
            If fld = "No_Sub" Then
                SQL_Statement = ""
                Exit Sub
            Else
                ' Prefixing the Vmd alias and ending with AND lets the Med_No test below follow
                ' on.
                fld = " Where Vmd." & fld & " AND"
            End If
        Else
            fld = " Where"
        End If
        ' 1st select is for the given med : with med given adjustments or date adjustment in Visit_Log
        ' 2nd select is for the med brought in (positive start_level) or expired (negative start_level) <> start_level
        sSql = "Select Distinct log.Visit_No, log.Revision_No,"
        sSql &= " log.Visit_Date, log.Time_In, Vmd.Dosage, Vmd.Med_Time, Vmd.Notes, log.Last_Changed, Vmd.Student_Key, log.School_No"
        sSql &= " FROM Visit_Meds as Vmd (Nolock)"
        sSql &= " Left Join Visit_Log as log (Nolock)"
        sSql &= " On Vmd.Student_Key = log.Student_Key"
        sSql &= " AND Vmd.Visit_No = log.Visit_No"
        sSql &= " AND Vmd.Revision_No = log.Revision_No"
        sSql &= fld & " Vmd.Med_No >= 0"
        sSql &= " And Vmd.Med_Key = " & medKy.ToString
        ' add the nurse dispenses
        sSql &= " Union"
        ' -1 in Visit_No marks a stock row, which Detail_Format tests through visStart = -1.
        ' Start_Level is converted to text to fill the Dosage column, and 600 fills Time_In and
        ' Med_Time.
        sSql &= " Select Distinct -1, Seq_No,"
        sSql &= " Case  WHEN Start_Level >= 0 THEN Brought_Date"
        sSql &= " WHEN Start_Level < 0 THEN Expiration_Date"
        sSql &= " End, "
        sSql &= " 600, CONVERT(varchar(10),Start_Level), 600, Disposition, Brought_Date, Student_Key, -1"
        sSql &= " From MedTrack(Nolock)"
        sSql &= " Where Student_Key = " & studKy.ToString
        sSql &= " And Med_Key = " & medKy.ToString
        sSql &= " And Start_Level <> 0"
        ' Values above 9999 keep only the digits above the last four, e.g. 123456 \ 10000 = 12.
        If medNo > 9999 Then    ' needs collector
            sSql &= " And Med_No = " & (medNo \ 10000).ToString
        Else
            sSql &= " And Med_No = " & medNo.ToString
        End If
        ' Rows with a Brought_Date on or before 1/3/1901 are still kept when a start date is set.
        If startDat > #1/3/1900# Then
            sSql &= " And (Brought_Date >= " & GenDB.Prep_Fld(startDat)
            sSql &= " Or Brought_Date <= '1/3/1901')"
        End If
        If endDat > #1/3/1900# Then sSql &= " And Expiration_Date <= " & GenDB.Prep_Fld(endDat)
        sSql &= " Order By log.Visit_Date Asc, log.Time_In asc, log.Visit_No, log.Revision_No asc"
        SQL_Statement = sSql

        ' add the med plan detail to the group header
        sSql = "Select lst.Med_Code + ' - ' + lst.[Description] + ', ' + mg.Strength"
        sSql &= " From MedGeneral as mg Left Join MedsList as lst On mg.Med_Key = lst.Med_Key"
        sSql &= " Where mg.Student_Key = " & studKy.ToString
        sSql &= " And mg.Med_Key = " & medKy.ToString
        If medNo > 9999 Then    ' needs collector
            sSql &= " And mg.Med_No = " & (medNo \ 10000).ToString
        Else
            sSql &= " And mg.Med_No = " & medNo.ToString
        End If
        ' With an empty Description the text reads "CODE - , Strength", and the Replace below
        ' turns it into "CODE, Strength".
        fld = DB_Access.ScalarResult(NA_Globals.DBType, sSql)
        sSql = StrDeb(fld)
        sSql = sSql.Replace(" - ,", ",")
        lbl_PF1.Text = sSql
    End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' The running total lives across detail rows and is cleared in ReportStart. It is
        ' only right when rows arrive in the order set by the Order By.
        Dim sStr, datDay As String
        Dim ix, dosTm, visNo As Integer
        Dim visStart As Int16
        Dim dosAmt As Double
        Dim vdat As Date
        Dim isChg As Boolean = False
        Try
            If drSub Is Nothing Then Exit Sub

            ' convert the date to a the day and the date
            Me.LayoutAction = GACom.LayoutAction.MoveLayout Or GACom.LayoutAction.NextRecord Or GACom.LayoutAction.PrintSection
            ' A missing date comes back as 1/1/1900 and shows the "(no ...)" texts.
            vdat = drDat(drSub, "Visit_Date", #1/1/1900#)
            If vdat > #1/3/1900# Then
                ' The text before the first comma is the day name; the text after the comma and
                ' space is the month, day and year.
                sStr = vdat.ToString("dddd, MMM d, yyyy")
                ix = sStr.IndexOf(","c)
                datDay = sStr.Substring(0, ix)
                sStr = sStr.Substring(ix + 2)
            Else
                sStr = "(no date)"
                datDay = "(no day)"
            End If
            txt_Date.Text = sStr
            txt_Day.Text = datDay

            ' layout the fields
            visStart = drShrt(drSub, "Visit_No")
            sStr = drStr(drSub, "Dosage")
            dosTm = drShrt(drSub, "Med_Time", 0)
            ' Med_Time 0 means no dose at this time. If an earlier row for the visit stored an
            ' amount, its negation is shown, e.g. a stored -2 shows as 2, reversing the count.
            ' Only the first match in the list is used.
            If dosTm = 0 Then
                sStr = "0 dose"
                If vstNos.Contains(visStart) Then
                    ix = vstNos.IndexOf(visStart)
                    sStr = FmtNumber(-dosAmts.Item(ix), True)
                    isChg = True
                End If
            End If
            If Not visStart = -1 Then
                ' this is the given med case
                ix = drShrt(drSub, "Time_In", 0)
                txt_Time.Text = SharedFns.FmtTime(ix)
                If sStr = "0" Then
                    txt_Pre.Text = ""
                Else
                    ' The "0" added in front is dropped again below when more text follows it.
                    sStr = GetLeadingNos("0" & sStr)
                    If sStr.StartsWith("0") AndAlso sStr.Length > 1 Then
                        sStr = sStr.Substring(1)
                    End If
                    ' Doses given at a time reduce the count, so they are shown negative.
                    If dosTm > 0 AndAlso Not sStr = "0" Then sStr = "-" & sStr
                    txt_Pre.Text = sStr
                End If
            Else
                ' this is the brought or expired med
                txt_Time.Text = ""
                ' Stock rows show Start_Level, which is positive when brought in and negative when
                ' expired.
                txt_Pre.Text = FmtNumber(sStr)
            End If  ' Med brought in...

            ' The total uses the same number that is displayed. Zero amounts are not stored, so
            ' they can never be reversed later.
            dosAmt = first_num(sStr)
            If Not dosAmt = 0 Then
                vstNos.Add(visStart)
                dosAmts.Add(dosAmt)
            End If
            cumAmt += dosAmt
            txt_Post.Text = FmtNumber(cumAmt, True)

            ' handle the details
            txt_Notes.Text = RemoveStarredText(drStr(drSub, "Notes").Trim).Trim
            ' Default notes depend on the row kind and the sign of the amount.
            If txt_Notes.Text.Length = 0 Then
                If visStart = -1 Then
                    If dosAmt >= 0 Then
                        txt_Notes.Text = "med brought in"
                    Else
                        txt_Notes.Text = "med count adjustment"
                    End If
                ElseIf dosAmt = 0 Then
                    txt_Notes.Text = "med not given"
                ElseIf isChg Then
                    txt_Notes.Text = "med correction"
                    ' A correction row shows the date the visit was last changed instead of the
                    ' visit date.
                    vdat = drDat(drSub, "Last_Changed", #1/1/1900#)
                    If vdat > #1/3/1900# Then
                        sStr = vdat.ToString("dddd, MMM d, yyyy")
                        ix = sStr.IndexOf(","c)
                        datDay = sStr.Substring(0, ix)
                        sStr = sStr.Substring(ix + 2)
                    Else
                        sStr = "(no date)"
                        datDay = "(no day)"
                    End If
                    txt_Date.Text = sStr
                    txt_Day.Text = datDay
                Else
                    ' On a visit row, a positive amount adds to the count and a negative one takes
                    ' from it.
                    If dosAmt > 0 Then
                        txt_Notes.Text = "med returned"
                    Else
                        txt_Notes.Text = "med given"
                    End If
                End If
            End If
            ' now update report data
            ix = drInt(drSub, "Student_Key")
            visNo = drShrt(drSub, "Visit_No")
            Dim sNo As Int16 = drShrt(drSub, "School_No")
            Share_Rpts.Update_RevTbl(ix, visNo, sNo, ReportData)
        Catch ex As Exception
            ' Any error stops the formatting of this row and is passed on together with the
            ' report's cancel flag.
            Err_Hndler(ex, ReportData.UserCancelled, "RptAsthmaDtl:Detail")
        End Try
    End Sub

#End Region

End Class
