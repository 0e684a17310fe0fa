' Builds a per-student immunization report with one page for each distinct student. DataInitialize
' reads the incoming reader into the RptDat list, keeping only the first row per Student_key. For
' Oregon schools it also shows the assessment labels, loads the requirement file, and can re-sort
' the list by category. It then re-queries so the engine gets one row per list entry.
' Detail_Format walks RptDat by recIdx, fills the page labels, passes a filter to the detail
' subreport through its Tag, and logs progress.
Option Compare Text
Imports NAV4_DBAcc
Imports DDCssLib
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.SectionReportModel
Public Class RptImmunz
    ''' <summary>
    ''' Defaults to today and drives grade, age, the printed assessment date and the Oregon
    ''' category.
    ''' </summary>
    Private asofDate As Date = Date.Today
    Private RptDat As clsRptImmzRecs
    Private rpt As RptImmunzDtl
    Private is_Oregon As Boolean
    Private Immunz As NAV4_DBAcc.Immunizations

    ''' <summary>
    ''' Set this before the report runs; DataInitialize and each Detail pass copy it to the
    ''' subreport.
    ''' </summary>
    Public Property As_of_Date() As Date
        Get
            Return asofDate
        End Get
        Set(ByVal value As Date)
            asofDate = value
        End Set
    End Property


    ''' <summary>
    ''' Runs before DataInitialize, which writes rpt.As_of_Date, so the subreport must already exist
    ''' here and share the same ReportData.
    ''' </summary>
    Private Sub RptImmunz_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        ShowRecordCount = False
        rpt = New RptImmunzDtl
        rpt.ReportData = ReportData
        ImmunzDtl.Report = rpt
    End Sub
    Private Sub RptImmunz_DataInitialize(sender As Object, e As EventArgs) Handles Me.DataInitialize
        Dim strt_where As String
        Dim Stu_Ids As New List(Of Integer)
        Dim sid As Integer
        Dim dt As clsRptImmzRec

        RptDat = New clsRptImmzRecs
        'initialize the array of students
        While dr.Read
            'Add this student's information
            sid = NAV4_DBAcc.GenDB.drInt(dr, "Student_key")
            ' The reader can return several rows for one student; only the first row's names,
            ' dates and school are kept, in reader order.
            If Stu_Ids.Contains(sid) = False Then
                Stu_Ids.Add(sid)
                dt = New clsRptImmzRec
                dt.Student_Key = sid
                dt.Last_Name = NAV4_DBAcc.GenDB.drStr(dr, "Last_Name").Trim
                dt.First_Name = NAV4_DBAcc.GenDB.drStr(dr, "First_Name").Trim
                dt.Middle_Initial = NAV4_DBAcc.GenDB.drStr(dr, "Middle_Initial").Trim
                dt.Student_ID = NAV4_DBAcc.GenDB.drStr(dr, "Student_ID").Trim
                dt.Date_of_Birth = NAV4_DBAcc.GenDB.drDat(dr, "Date_of_Birth")
                dt.Gender = NAV4_DBAcc.GenDB.drStr(dr, "Gender").Trim
                dt.Yr_Started_K = NAV4_DBAcc.GenDB.drShrt(dr, "Yr_Started_K")
                dt.Enrolled = NAV4_DBAcc.GenDB.drDat(dr, "Enrolled")
                dt.TLast_Name = NAV4_DBAcc.GenDB.drStr(dr, "TLast_Name").Trim
                dt.TFirst_Name = NAV4_DBAcc.GenDB.drStr(dr, "TFirst_Name").Trim
                dt.TMiddle_Initial = NAV4_DBAcc.GenDB.drStr(dr, "TMiddle_Initial").Trim
                dt.School_No = NAV4_DBAcc.GenDB.drShrt(dr, "School_No")
                RptDat.Add(dt)
            End If
        End While
        dt = Nothing
        RptStuf.DB_Access.CloseDataReader(dr)

        ' Progress receives the number of distinct students.
        ReportData.callingForm.Progress = Stu_Ids.Count
        Stu_Ids = Nothing

        'Are the Oregon-specific fields available?
        is_Oregon = (RptStuf.Lcl_School.State = "OR")
        ' Option Compare Text makes the "OR" test above case-insensitive, so "or" also enables
        ' these labels and calculations.
        If is_Oregon Then
            lbl_Dtl9.Visible = True
            lbl_Assessment.Visible = True
            lbl_AssessDate.Visible = True
            lbl_AssessDate.Text = asofDate.ToString("M/d/yy")
            RptStuf.ImmReqs = New NAV4_DBAcc.ImmRex
            Dim imfn As String = Share_Rpts.Get_ImmReqs_FN(RptStuf.Lcl_School.State)
            ' An empty file name leaves ImmReqs as a freshly created object with nothing loaded.
            If imfn.Length > 0 Then RptStuf.ImmReqs.FromFile(imfn)
            'Sort By Category
            If ReportData.OrderBy.ToUpper.Contains("CATEGORY") Then RptDat = OR_SortByCategory(RptDat, ReportData.OrderBy)

            'now instantiate the Immunizations object (if needed)
            Immunz = New NAV4_DBAcc.Immunizations

        End If

        ' Reached in every state, so the subreport always gets the date, even when is_Oregon is
        ' False.
        rpt.As_of_Date = asofDate

        'Add additional Where clauses to remaining Where criteria.
        strt_where = "Select top " & RptDat.Count.ToString & " Student_Key From Students" 'the missing Where clause will come from the user-defined criteria

        ' The new rows only pace the Detail passes; Detail_Format reads RptDat by recIdx, not the
        ' fields of these rows. With 3 students the query starts "Select top 3 Student_Key From
        ' Students".
        ReportData.RetrieveData(1, strt_where)
        ' dr is replaced here; the earlier reader was closed after the list was built.
        dr = ReportData.Recordset

    End Sub


    ''' <summary>
    ''' Keeps its value across Detail events, starting at 0, and indexes RptDat.
    ''' </summary>
    Private recIdx As Integer
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail.Format
        Try

            ' recIdx counts Detail passes; once it reaches RptDat.Count the report stops instead of
            ' indexing past the list.
            If RptDat.Count > recIdx Then
                'If this isn't the first student printing on this page, start a new page.   
                If recIdx > 0 Then
                    ' Every student after the first starts on a new page.
                    Detail.NewPage = NewPage.Before
                End If
                Dim dat As clsRptImmzRec = RptDat(recIdx)

                Dim outStr As String
                If dat.Student_ID.Length > 0 Then
                    outStr = " " & dat.Student_ID & " "
                Else
                    ' Blank padding keeps the label filled when there is no ID.
                    outStr = New String(CChar(" "), 20)
                End If
                lbl_StudID.Text = outStr
                'Student Name in Detail 1 section
                outStr = NAV4_DBAcc.SharedFns.Bld_Name(dat.Last_Name, dat.First_Name, dat.Middle_Initial)
                txt_StudName.Text = " " & outStr & " "

                ' Any date before 1950, including an unset Date, prints as 12 blanks.
                If dat.Date_of_Birth < #1/1/1950# Then
                    outStr = New String(CChar(" "), 12)
                Else
                    outStr = " " & dat.Date_of_Birth.ToString("M/dd/yy") & " "
                End If
                lbl_DOB.Text = outStr
                ' Under Option Compare Text each Case already matches either letter case.
                Select Case dat.Gender
                    Case "M", "m"
                        outStr = " M "
                    Case "F", "f"
                        outStr = " F "
                    Case Else
                        outStr = New String(CChar(" "), 3)
                End Select
                lbl_Gender.Text = outStr

                'Calculate the student's grade as of 9/1st
                Dim gr As Integer = NAV4_DBAcc.SharedFns.Calc_Grade(dat.Yr_Started_K, asofDate)
                ' gr is reused below in the Oregon category calculation.
                outStr = NAV4_DBAcc.SharedFns.Convert_Grade(gr)
                lbl_Grade.Text = " " & outStr & " "
                'Teacher
                outStr = NAV4_DBAcc.SharedFns.Bld_Name(dat.TLast_Name, dat.TFirst_Name, dat.TMiddle_Initial)
                lbl_Teacher.Text = " " & outStr & " "

                'Primary address
                Dim sID As Integer = dat.Student_Key
                ' The record reference is dropped here, so later steps fetch RptDat(recIdx) again
                ' before recIdx changes.
                dat = Nothing

                lbl_ParentAddress.Text = Share_Rpts.Get_Student_Address(sID)

                ' For example, BodyText "Grade > 2" and sID 57 give "Grade > 2 And Student_Key =
                ' 57", which goes to the subreport through its Tag.
                outStr = "Student_Key = " & sID.ToString
                If ReportData.BodyText.Length > 0 Then outStr = ReportData.BodyText & " And " & outStr

                rpt.Tag = outStr

                'Is this an Oregon report?
                If is_Oregon Then
                    rpt.As_of_Date = asofDate
                    ' Loads this student's immunizations into Immunz, which the category call
                    ' below reads.
                    Immunz.Get_Immuns(sID)
                    ' dat was set to Nothing above, so the record is fetched again by recIdx before recIdx
                    ' is incremented.
                    Dim dat2 As clsRptImmzRec = RptDat(recIdx)
                    Dim age As Integer = NAV4_DBAcc.SharedFns.Calc_Age(dat2.Date_of_Birth, As_of_Date)
                    Dim imm As String = ""
                    ' imm is read afterward as the assessment text shown on the page.
                    State_ImmReqs.Det_OR_Overall_Cat(Immunz, dat2.Date_of_Birth, dat2.Enrolled, gr, age, As_of_Date, imm)
                    dat2 = Nothing
                    lbl_Assessment.Text = imm
                End If
                Do_Events()

                'add a Report_Progress entry
                Share_Rpts.Update_RevTbl(sID, ReportData.ReviewType, RptDat(recIdx).School_No, ReportData)
            Else    'no more records
                ' Once the list is exhausted the engine stops reading, prints this last section
                ' and adds no further page break.
                StopReading = True
                LayoutAction = LayoutAction.PrintSection
                Detail.NewPage = NewPage.None
            End If
            ' Advances on both branches; an exception inside the Try skips this step and leaves
            ' recIdx unchanged.
            recIdx += 1
        Catch ex As Exception
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptImmunz:Detail_Format")
        End Try
    End Sub

    ''' <summary>
    ''' Builds one string key per record from the requested sort columns, sorts the keys, and
    ''' returns a new list in key order. It also writes each record's Category as a side effect.
    ''' </summary>
    Private Function OR_SortByCategory(inData As clsRptImmzRecs, srtOrdr As String) As clsRptImmzRecs
        'sort order includes compound elements.
        'Create sort keys for all of the subjects
        Dim strt As String = ""
        Dim dat As clsRptImmzRec
        Dim age As Integer
        Dim grd As Integer
        Dim catgry As Integer
        Dim im As Immunizations
        Dim imCode As Short
        Dim maxB As Integer = inData.Count - 1
        ' Both arrays have one slot per record; an empty input gives maxB = -1, so every loop
        ' below is skipped.
        Dim srts(maxB) As String, srtIndx(maxB) As Integer
        For i = 0 To RptStuf.Immunz_All.Count - 1
            If RptStuf.Immunz_All(i).Required Then
                imCode = RptStuf.Immunz_All(i).Immuniz_Code
                Select Case imCode
                    Case 1002, 1013, 1014
                        imCode = RptStuf.Immunz_All(i).Immuniz_Code
                        Exit For
                End Select
            End If
        Next

        ' The appended comma makes Split return a trailing empty entry, which the Length check
        ' skips. For example, "s.Last_Name, Category" becomes LAST_NAME, CATEGORY.
        Dim srtCols() As String = (srtOrdr & ",").Split(","c)
        For i = 0 To srtCols.GetUpperBound(0)
            strt = srtCols(i).Trim
            If strt.Length > 0 Then
                'trim off sortname or Table name, if present
                Dim dotPos As Integer = strt.IndexOf("."c)
                ' Only the text after the first dot is kept, so a table or alias prefix does not
                ' change the match below.
                If dotPos > -1 Then strt = strt.Substring(dotPos + 1)
                srtCols(i) = strt.ToUpper
            End If
        Next
        im = New Immunizations
        Dim colWidth As Integer = 0
        ' colWidth is the longest name part or ID in the set. Padding every part to this width
        ' keeps each field at a fixed offset, so "Li" and "Lim" compare by name before the first
        ' names are reached.
        For i = 0 To maxB
            dat = inData(i)
            colWidth = Math.Max(colWidth, Math.Max(Math.Max(dat.Last_Name.Length, dat.First_Name.Length), dat.Middle_Initial.Length))
            colWidth = Math.Max(colWidth, Math.Max(Math.Max(dat.TLast_Name.Length, dat.TFirst_Name.Length), dat.TMiddle_Initial.Length))
            colWidth = Math.Max(colWidth, dat.Student_ID.Length)
        Next

        For i = 0 To maxB
            ReportData.callingForm.Progress = i
            dat = inData(i)
            age = SharedFns.Calc_Age(dat.Date_of_Birth, asofDate)
            grd = SharedFns.Calc_Grade(dat.Yr_Started_K, asofDate)
            'get the Category
            catgry = im.Get_Immuns(dat.Student_Key)
            ' strt serves as the text argument here and is then reset to start the key.
            catgry = State_ImmReqs.Det_OR_Overall_Cat(im, dat.Date_of_Birth, dat.Enrolled, grd, age, asofDate, strt)
            dat.Category = catgry.ToString
            strt = ""
            For ii = 0 To srtCols.GetUpperBound(0)
                Select Case srtCols(ii)
                    Case "DATE_OF_BIRTH"
                        ' The yyyyMMdd format makes string order match date order.
                        strt &= dat.Date_of_Birth.ToString("yyyyMMdd")
                    Case "YR_STARTED_K"
                        ' Zero-padding to four digits keeps years comparable as strings.
                        strt &= dat.Yr_Started_K.ToString("0000")
                    Case "LAST_NAME"
                        strt &= dat.Last_Name.PadRight(colWidth) & dat.First_Name.PadRight(colWidth) & dat.Middle_Initial.PadRight(colWidth)
                    Case "STUDENT_ID"
                        strt &= dat.Student_ID.PadRight(colWidth)
                    Case "TLAST_NAME"
                        strt &= dat.TLast_Name.PadRight(colWidth) & dat.TFirst_Name.PadRight(colWidth) & dat.TMiddle_Initial.PadRight(colWidth)
                    Case "CATEGORY"
                        ' Category 9 is keyed "1.1" so its key falls between those of categories 1
                        ' and 2.
                        If dat.Category = "9" Then
                            strt &= "1.1"
                        Else
                            strt &= dat.Category
                        End If
                End Select
            Next
            srts(i) = strt
            dat = Nothing
        Next
        im = Nothing
        ' srtIndx is read below as the original record positions in sorted key order.
        SharedFns.Sort_strs(srts, srtIndx)
        Dim outDat As New clsRptImmzRecs
        For i = 0 To maxB
            ' The returned list holds the same record objects as inData, now carrying their
            ' Category values.
            outDat.Add(inData(srtIndx(i)))
        Next
        Return outDat

    End Function

End Class
