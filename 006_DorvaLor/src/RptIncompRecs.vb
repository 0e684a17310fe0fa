' Builds a per-student report of incomplete health records. At report start two saved settings
' strings are parsed into option flags and a date window, and the shared collections are created.
' Detail_Format then handles each data row once per distinct student and asks CollectInfo for the
' text. CollectInfo checks for missing contact records, immunization non-compliance and next-due
' dates, runs Chk_Recs once per chosen screening type against the screenings it loaded, and can
' append the student's contact links. ReportStart must run before any Detail_Format call, because
' it creates unqs, Imms, Scrns and RptStuf.ImmReqs. Option Compare Text makes every string =
' comparison here case-insensitive.
Option Compare Text
Option Explicit On
Option Strict Off

Imports NAV4_DBAcc
Imports GrapeCity.ActiveReports.SectionReportModel

Partial Public Class RptIncompRecs

  ''' <summary>
  ''' Keys of students already handled, so a student met again in a later data row is not reported a
  ''' second time.
  ''' </summary>
  Dim unqs As List(Of Integer)
  Dim Imms As NAV4_DBAcc.Immunizations
  Dim Scrns As NAV4_DBAcc.Screenings
  Dim dbtyp As Short = RptStuf.NA_Globals.DBType

  ''' <summary>
  ''' asofDate drives the grade calculation and the next-due cutoff; fromDate and toDate bound
  ''' screening dates, inclusive at both ends.
  ''' </summary>
  Dim asofDate, fromDate, toDate As Date
  Dim contsNoRecs As Boolean = False
  ''' <summary>
  ''' Immunization flags come from the second "|" field of IncompRecs_Data; includConts comes from
  ''' the fifth field.
  ''' </summary>
  Dim includConts As Boolean = False,
      immsNoRecs As Boolean = False,
      immsNonComp As Boolean = False,
      immsNextDue As Boolean = False,
      anyImms As Boolean = False
  ''' <summary>
  ''' Screening types come from the first ";" part of the third field, and statuses from the second
  ''' part.
  ''' </summary>
  Dim scrVision As Boolean = False,
      scrHearing As Boolean = False,
      scrSpinal As Boolean = False,
      scrHtWt As Boolean = False,
      scrAcanth As Boolean = False,
      scrHeadLice As Boolean = False,
      scrDental As Boolean = False,
      scrBloodPress As Boolean = False,
      scrDrug As Boolean = False,
      scrNoRecs As Boolean = False,
      scrOpen As Boolean = False,
      scrRefer As Boolean = False,
      scrFailed As Boolean = False,
      scrRescreen As Boolean = False,
      scrReferOpen As Boolean = False,
      scrFailedOpen As Boolean = False,
      scrRescreenOpen As Boolean = False,
      anyScrns As Boolean = False

  Public Sub New()
    InitializeComponent()
  End Sub

  ''' <summary>
  ''' Reads IncompRecs_Data as "contacts|imm codes|type codes;status codes|unused|contacts list",
  ''' e.g. "x|NR ND|V H;O F||y" sets contsNoRecs, immsNoRecs, immsNextDue, scrVision, scrHearing,
  ''' scrOpen, scrFailed and includConts. Codes are matched after ToUpper, and extra spaces yield
  ''' empty tokens that match nothing.
  ''' </summary>
  Private Sub RptContacts_ReportStart(sender As Object, e As EventArgs) Handles MyBase.ReportStart
    Dim i, ub As Integer

    Dim ival As String = My.Settings.IncompRecs_Data.Trim()
    Dim seps(), accseps() As String
    seps = ival.Split(CChar("|"))
    If seps.Length > 0 Then
      If seps(0).Trim.Length > 0 Then contsNoRecs = True
      If seps.Length > 1 Then
        accseps = seps(1).Trim.Split(CChar(" "))
        ub = accseps.Length - 1
        For i = 0 To ub
          Select Case accseps(i).ToUpper
            Case "NR"
              immsNoRecs = True
            Case "NC"
              immsNonComp = True
            Case "ND"
              immsNextDue = True
          End Select
        Next
        If seps.Length > 2 Then
          accseps = seps(2).Split(CChar(";"))
          If accseps.Length > 0 Then
            Dim vals() As String = accseps(0).Trim.Split(CChar(" "))
            ub = vals.Length - 1
            For i = 0 To ub
              Select Case vals(i).ToUpper
                Case "V"
                  scrVision = True
                Case "H"
                  scrHearing = True
                Case "S"
                  scrSpinal = True
                Case "W"
                  scrHtWt = True
                Case "A"
                  scrAcanth = True
                Case "L"
                  scrHeadLice = True
                Case "D"
                  scrDental = True
                Case "B"
                  scrBloodPress = True
                Case "R"
                  scrDrug = True
              End Select
            Next
            If accseps.Length > 1 Then
              vals = accseps(1).Trim.Split(CChar(" "))
              ub = vals.Length - 1
              For i = 0 To ub
                Select Case vals(i).ToUpper
                  Case "NR"
                    scrNoRecs = True
                  Case "O"
                    scrOpen = True
                  Case "R"
                    scrRefer = True
                  Case "F"
                    scrFailed = True
                  Case "RE"
                    scrRescreen = True
                  Case "RO"
                    scrReferOpen = True
                  Case "FO"
                    scrFailedOpen = True
                  Case "REO"
                    scrRescreenOpen = True
                End Select
              Next
            End If
          End If
          ' The fifth field is only read when a third field exists, because this test sits inside
          ' the seps.Length > 2 block.
          If seps.Length > 4 Then
            If seps(4).Trim.Length > 0 Then includConts = True
          End If
        End If
      End If
    End If
    anyImms = immsNoRecs OrElse immsNonComp OrElse immsNextDue
    anyScrns = scrVision OrElse scrHearing OrElse scrSpinal OrElse scrHtWt OrElse scrAcanth OrElse scrHeadLice OrElse scrDental OrElse scrBloodPress OrElse scrDrug
    ' Screenings run only if at least one type and at least one status are chosen; types alone,
    ' e.g. "V H" with no ";" part, leave anyScrns False.
    anyScrns = anyScrns AndAlso (scrNoRecs OrElse scrOpen OrElse scrRefer OrElse scrFailed OrElse scrRescreen OrElse scrReferOpen OrElse scrFailedOpen OrElse scrRescreenOpen)

    ' IncompRecs_Dates has the form "asOf|from-to". A blank or unparseable as-of date becomes
    ' today, and the same goes for a from date that falls back to Get_RecentStartDate. The range
    ' is split on "-", so dates written with hyphens would be cut apart.
    ival = My.Settings.IncompRecs_Dates.Trim()
    seps = ival.Split(CChar("|"))
    If seps.Length = 0 Then
      asofDate = Date.Today
      fromDate = SharedFns.Get_RecentStartDate()
      toDate = asofDate
    Else
      If seps(0).Trim.Length = 0 Then
        asofDate = Date.Today
      ElseIf IsDate(seps(0).Trim) Then
        asofDate = CDate(seps(0).Trim)
      Else
        asofDate = Date.Today
      End If
      If seps.Length > 1 Then
        accseps = seps(1).Trim.Split(CChar("-"))
        If accseps.Length = 0 Then
          fromDate = SharedFns.Get_RecentStartDate()
          toDate = asofDate
        Else
          If accseps(0).Trim.Length = 0 Then
            fromDate = SharedFns.Get_RecentStartDate()
          ElseIf IsDate(accseps(0).Trim) Then
            fromDate = CDate(accseps(0).Trim)
          Else
            fromDate = SharedFns.Get_RecentStartDate()
          End If
          ' A to date that is present but blank or invalid becomes today, while a range with no
          ' "-" part takes asofDate instead.
          If accseps.Length > 1 Then
            If accseps(1).Trim.Length = 0 Then
              toDate = Date.Today
            ElseIf IsDate(accseps(1).Trim) Then
              toDate = CDate(accseps(1).Trim)
            Else
              toDate = Date.Today
            End If
          Else
            toDate = asofDate
          End If
        End If
      Else
        fromDate = SharedFns.Get_RecentStartDate()
        toDate = asofDate
      End If
    End If
    ' New collections on every run, so handled keys and loaded records never carry over from an
    ' earlier run.
    unqs = New List(Of Integer)
    Imms = New NAV4_DBAcc.Immunizations
    Scrns = New NAV4_DBAcc.Screenings
    RptStuf.ImmReqs = New NAV4_DBAcc.ImmRex
    ' Requirements are loaded only for the non-compliance check, from a file named for the
    ' school's state. If no file name comes back, the set stays as newly created.
    If immsNonComp AndAlso RptStuf.ImmReqs.Count = 0 Then
      ival = Share_Rpts.Get_ImmReqs_FN(RptStuf.Lcl_School.State)
      If ival.Length > 0 Then
        RptStuf.ImmReqs.FromFile(ival)
      End If
    End If
  End Sub

  Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
    Try
      If dr Is Nothing Then Return
      Static studkey As Integer
      studkey = GenDB.drInt(dr, "Student_Key")
      ' A repeated student gets only PrintSection, without the MoveLayout and NextRecord flags
      ' used for a reported student.
      If unqs.Contains(studkey) Then
        LayoutAction = GrapeCity.ActiveReports.LayoutAction.PrintSection
      Else
        unqs.Add(studkey)
        Dim gndr As String,
            dob, enrldat As Date,
            yrsrtd, grd As Integer

        yrsrtd = GenDB.drShrt(dr, "Yr_Started_K")
        ' A Yr_Started_K of 0 gives grade -9, which is passed on to CollectInfo and Convert_Grade.
        ' When immunizations are checked, the grade is computed as of asofDate; otherwise the
        ' one-argument Calc_Grade is used.
        If yrsrtd = 0 Then
          grd = -9
        ElseIf anyImms Then
          grd = SharedFns.Calc_Grade(yrsrtd, asofDate)
        Else
          grd = SharedFns.Calc_Grade(yrsrtd)
        End If
        gndr = GenDB.drStr(dr, "Gender")
        dob = GenDB.drDat(dr, "Date_of_Birth")
        enrldat = GenDB.drDat(dr, "Enrolled")
        Dim infoTxt As String = CollectInfo(studkey, gndr, dob, grd, enrldat, asofDate)
        ' The key is already in unqs, so a student with nothing to report stays skipped on later
        ' rows as well.
        If infoTxt.Length = 0 Then
          LayoutAction = GrapeCity.ActiveReports.LayoutAction.PrintSection
          Return
        End If
        LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection
        ' CurrentRecord is advanced before the flat-file row is written.
        CurrentRecord += 1
        If ReportData.createFlatFile Then WriteFlatFile()

        txt_Data.Text = infoTxt

        Dim lstnm, fstnm, midini, nam As String
        lstnm = GenDB.drStr(dr, "Last_Name").Trim
        fstnm = GenDB.drStr(dr, "First_Name").Trim
        midini = GenDB.drStr(dr, "Middle_Initial").Trim
        nam = SharedFns.Bld_Name(lstnm, fstnm, midini)
        txt_StudentName.Text = nam

        txt_StudentID.Text = GenDB.drStr(dr, "Student_ID").Trim

        ' Dates before this cutoff are treated as unset and shown blank.
        If dob < #1/3/1900# Then
          nam = ""
        Else
          nam = dob.ToString("M/dd/yy")
        End If
        txt_DOB.Text = nam

        nam = SharedFns.Convert_Grade(grd)
        txt_Grade.Text = nam

        lstnm = GenDB.drStr(dr, "TLast_Name").Trim
        fstnm = GenDB.drStr(dr, "TFirst_Name").Trim
        midini = GenDB.drStr(dr, "TMiddle_Initial").Trim
        nam = SharedFns.Bld_Name(lstnm, fstnm, midini)
        txt_TeacherName.Text = nam

        ' Every reported student is logged in the review table together with the row's school
        ' number.
        Share_Rpts.Update_RevTbl(studkey, ReportData.ReviewType, GenDB.drShrt(dr, "School_No"), ReportData)
      End If
    Catch ex As Exception
      Err_Hndler(ex, ReportData.UserCancelled, "RptIncompRecs:Detail")
    End Try
  End Sub

  ''' <summary>
  ''' Returns CRLF-separated lines in a fixed order: contacts, immunizations, screenings, then the
  ''' optional contact list. Each block adds CRLF only when ans already has text, so there is no
  ''' leading blank line. An empty result tells Detail_Format to skip the student.
  ''' </summary>
  Private Function CollectInfo(studKey As Integer, gndr As String, dob As Date, grd As Integer,
                               enrld As Date, asofDate As Date) As String

    Dim ans, nmtitl As String
    ans = ""

    Dim wrkStr As String = ""
    If contsNoRecs Then
      wrkStr = "Source_Key = " & studKey.ToString
      If Not DB_Access.RowsExist(dbtyp, "Contact_Keys", wrkStr) Then
        If ans.Length > 0 Then ans += CRLF
        ans += "No Contact records"
      End If
    End If

    Dim i As Integer
    If anyImms Then
      Dim selcodes As List(Of Integer)
      ' BodyText serves both as an extra filter condition for loading immunizations and as text
      ' searched for code numbers; when it is empty, every immunization code counts.
      Dim selcol As String = ReportData.BodyText.Trim

      Dim nocodes As Boolean = (selcol.Length = 0)
      Do_Events()

      Imms.Clear()
      If selcol.Length = 0 Then
        Imms.Get_Immuns(studKey)
      Else
        wrkStr = "Student_Key = " & studKey.ToString
        wrkStr &= " And " & selcol
        Imms.Load_col(wrkStr)
      End If
      ' With immsNoRecs on and zero records, the non-compliance and next-due checks are skipped.
      ' With immsNoRecs off, ChkImms still runs on an empty set.
      If immsNoRecs AndAlso Imms.Count = 0 Then
        If ans.Length > 0 Then ans += CRLF
        ans &= "No Immunization records"
      Else
        If immsNonComp Then
          wrkStr = ChkImms(Imms, gndr, dob, grd, enrld, asofDate, selcol)
          If wrkStr.Length > 0 Then
            If ans.Length > 0 Then ans += CRLF
            ans += wrkStr
          End If
        End If
        If immsNextDue Then
          selcodes = New List(Of Integer)
          Dim coded As Integer
          Dim ub As Integer = Imms.Count - 1
          For i = 0 To ub
            Dim im As Immunization = Imms(i)
            ' This is a plain substring test on the condition text, so code 3 qualifies whenever
            ' "3" appears anywhere in selcol.
            If nocodes OrElse selcol.Contains(im.Immuniz_Code.ToString) Then
              ' Lists only deferral dates that are set and already earlier than asofDate. selcodes
              ' keeps one line per code, and the first matching record in Imms order wins.
              If im.Deferral_Date > #1/3/1900# AndAlso
                  im.Deferral_Date < asofDate Then
                coded = CInt(im.Immuniz_Code)
                If Not selcodes.Contains(coded) Then
                  selcodes.Add(coded)
                  If ans.Length > 0 Then ans += CRLF
                  nmtitl = RptStuf.Immunz_All.Get_Name(im.Immuniz_Code)
                  ans &= nmtitl & ": " & "Next Due on " & im.Deferral_Date.ToString("M/d/yy")
                End If
              End If
            End If
            im = Nothing
          Next
        End If
      End If
    End If

    If anyScrns Then

      Do_Events()
      ' Screenings are loaded once per student and shared by every Chk_Recs call below.
      Scrns.Clear()
      Scrns.Get_Scrns(studKey)
      ' Each string must equal a Screening_Type value, compared case-insensitively; "Blood Press"
      ' is relabelled inside Chk_Recs.
      If scrVision Then
        wrkStr = Chk_Recs("Vision")
        If wrkStr.Length > 0 Then
          If ans.Length > 0 Then ans += CRLF
          ans += wrkStr
        End If
      End If
      If scrHearing Then
        wrkStr = Chk_Recs("Hearing")
        If wrkStr.Length > 0 Then
          If ans.Length > 0 Then ans += CRLF
          ans += wrkStr
        End If
      End If
      If scrSpinal Then
        wrkStr = Chk_Recs("Spinal")
        If wrkStr.Length > 0 Then
          If ans.Length > 0 Then ans += CRLF
          ans += wrkStr
        End If
      End If
      If scrHtWt Then
        wrkStr = Chk_Recs("Ht/Wt")
        If wrkStr.Length > 0 Then
          If ans.Length > 0 Then ans += CRLF
          ans += wrkStr
        End If
      End If
      If scrAcanth Then
        wrkStr = Chk_Recs("Acanthosis")
        If wrkStr.Length > 0 Then
          If ans.Length > 0 Then ans += CRLF
          ans += wrkStr
        End If
      End If
      If scrHeadLice Then
        wrkStr = Chk_Recs("Head Lice")
        If wrkStr.Length > 0 Then
          If ans.Length > 0 Then ans += CRLF
          ans += wrkStr
        End If
      End If
      If scrDental Then
        wrkStr = Chk_Recs("Dental")
        If wrkStr.Length > 0 Then
          If ans.Length > 0 Then ans += CRLF
          ans += wrkStr
        End If
      End If
      If scrBloodPress Then
        wrkStr = Chk_Recs("Blood Press")
        If wrkStr.Length > 0 Then
          If ans.Length > 0 Then ans += CRLF
          ans += wrkStr
        End If
      End If
      If scrDrug Then
        wrkStr = Chk_Recs("Drug")
        If wrkStr.Length > 0 Then
          If ans.Length > 0 Then ans += CRLF
          ans += wrkStr
        End If
      End If

    End If

    ' Contacts are appended only when something was found. The CRLF here plus the CRLF before each
    ' entry leaves one blank line ahead of the list.
    If includConts AndAlso ans.Length > 0 Then
      Dim oths As String
      wrkStr = "Source_Key = " & studKey.ToString
      wrkStr &= " And Source_Type = 'S'"
      rpt_clinks.Clear()
      If rpt_clinks.Load_col(wrkStr) > 0 Then
        ans &= CRLF
        rpt_clinks.Sort(4)
        Dim strTitle, strInfo As String
        Dim tchr As Boolean
        Dim cntct As Boolean
        Dim thtchr As NAV4_DBAcc.Teacher

        Dim ub As Integer = rpt_clinks.Count - 1
        For i = 0 To ub
          Dim ln As ContLink = rpt_clinks(i)
          oths = ln.Contact_Type
          tchr = False
          ' A teacher link drops the type word, so its title starts with ": ". A teacher record is
          ' fetched by ln.Source_Key, and its name is used only when the contact's own name is
          ' empty.
          If String.Compare(oths, "Teacher", True) = 0 Then
            oths = ""
            tchr = True
            cntct = False
            thtchr = RptStuf.Teacherlst_All.Get_Teacher_Rec(ln.Source_Key)
          Else
            ' Only these family, guardian and emergency types get the "*" lives-with mark and show
            ' home and cell phones.
            cntct = (oths = "Mother" OrElse oths = "Father" OrElse
                oths = "Guardian" OrElse oths = "Emergency" OrElse
                oths = "Emergency+")
            thtchr = New NAV4_DBAcc.Teacher
          End If
          strTitle = oths & ": "
          ln.Get_Data()
          Dim oth As Contact = ln.ContactData
          strInfo = oth.FullName
          If oth.LivesWith Then
            If tchr Then
            Else
              If cntct Then
                strInfo = "*" & strInfo
              End If
            End If
          End If
          If tchr AndAlso strInfo.Length = 0 Then strInfo = thtchr.FullName
          strTitle = strTitle & strInfo
          oths = ""
          If cntct OrElse tchr Then
            strInfo = oth.Home_Phone.Trim
            If strInfo.Length > 0 Then
              oths = strInfo & " (H)"
            End If
          End If
          ' Office, pager, fax and e-mail are shown for every link type. Phones are joined by CRLF
          ' and tagged (H), (W), (C), (P) or (F), e.g. "Mother: *name" followed by the phones.
          strInfo = oth.Office_Phone.Trim
          If strInfo.Length > 0 Then
            If oths.Length > 0 Then oths += CRLF
            oths += strInfo
            strInfo = oth.Office_Phone_ext.Trim
            If strInfo.Length > 0 Then oths &= " x" & strInfo
            oths &= " (W)"
          End If
          If cntct OrElse tchr Then
            strInfo = oth.Cell_Phone.Trim
            If strInfo.Length > 0 Then
              If oths.Length > 0 Then oths += CRLF
              oths &= strInfo & " (C)"
            End If
          End If
          strInfo = oth.Pager.Trim
          If strInfo.Length > 0 Then
            If oths.Length > 0 Then oths += CRLF
            oths &= strInfo & " (P)"
          End If
          strInfo = oth.Fax.Trim
          If strInfo.Length > 0 Then
            If oths.Length > 0 Then oths += CRLF
            oths &= strInfo & " (F)"
          End If
          strTitle &= " " & oths
          strInfo = oth.Email.Trim
          If strInfo.Length > 0 Then
            strTitle &= " E-mail: " & strInfo
          End If
          oth = Nothing
          ln = Nothing
          ans &= CRLF & strTitle
        Next
      End If

    End If

    CollectInfo = ans

  End Function

  ''' <summary>
  ''' Evaluates only the first screening of scrnTyp that falls within fromDate..toDate, because Exit
  ''' For stops at it, so the order of Scrns decides which record counts.
  ''' </summary>
  Private Function Chk_Recs(scrnTyp As String) As String

    Dim ans As String = ""
    Dim scrnlabl As String = scrnTyp
    Dim fndr As Boolean = False

    If scrnTyp = "Blood Press" Then
      scrnlabl = "Blood Pressure"
    End If
    Dim rfrop As Boolean
    Dim ub As Integer = Scrns.Count - 1
    For i As Integer = 0 To ub
      rfrop = False
      Dim scrn As Screening = Scrns(i)
      If scrn.Screening_Type = scrnTyp AndAlso
          scrn.Screening_Date >= fromDate AndAlso scrn.Screening_Date <= toDate Then
        ' In each pair the "+ open" variant takes precedence through ElseIf and sets rfrop. E.g. a
        ' referred, uncompleted screening with scrReferOpen and scrOpen on yields only "referred +
        ' open". With scrReferOpen off and scrRefer on, it yields "referred" plus "open".
        If scrReferOpen AndAlso scrn.Referred AndAlso Not scrn.Completed Then
          If ans.Length > 0 Then ans += CRLF
          ans &= scrnlabl & " screening referred + open, " &
              scrn.Screening_Date.ToString("M/d/yy")
          rfrop = True
        ElseIf scrRefer AndAlso scrn.Referred Then
          If ans.Length > 0 Then ans += CRLF
          ans &= scrnlabl & " screening referred, " &
              scrn.Screening_Date.ToString("M/d/yy")
        End If
        If scrFailedOpen AndAlso scrn.Result = "Fail" AndAlso Not scrn.Completed Then
          If ans.Length > 0 Then ans += CRLF
          ans &= scrnlabl & " screening failed + open, " &
              scrn.Screening_Date.ToString("M/d/yy")
          rfrop = True
        ElseIf scrFailed AndAlso scrn.Result = "Fail" Then
          If ans.Length > 0 Then ans += CRLF
          ans &= scrnlabl & " screening failed, " &
              scrn.Screening_Date.ToString("M/d/yy")
        End If
        If scrRescreenOpen AndAlso scrn.ReScreen AndAlso Not scrn.Completed Then
          If ans.Length > 0 Then ans += CRLF
          ans &= scrnlabl & " screening rescreen + open, " &
              scrn.Screening_Date.ToString("M/d/yy")
          rfrop = True
        ElseIf scrRescreen AndAlso scrn.ReScreen Then
          If ans.Length > 0 Then ans += CRLF
          ans &= scrnlabl & " screening rescreen, " &
              scrn.Screening_Date.ToString("M/d/yy")
        End If
        ' The generic open line is suppressed when any "+ open" line was already written for this
        ' screening.
        If Not rfrop Then
          If scrOpen AndAlso Not scrn.Completed Then
            If ans.Length > 0 Then ans += CRLF
            ans &= scrnlabl & " screening open, " &
                scrn.Screening_Date.ToString("M/d/yy")
          End If
        End If
        fndr = True
        Exit For
      End If
      scrn = Nothing
    Next
    ' Reached only when no screening of this type lies in the date window; ans is still empty at
    ' this point, so the message stands alone.
    If scrNoRecs AndAlso Not fndr Then
      ans = "No " & scrnlabl & " screening records"
    End If

    Chk_Recs = ans

  End Function

End Class
