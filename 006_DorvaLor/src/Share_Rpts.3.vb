' Report-building helpers that turn stored student, contact, medication and screening data into
' display text, plus small utilities for parsing and for choosing file locations. The report
' builders mostly grow a String one line at a time and put CRLF before a line only when text is
' already there, so no result starts or ends with a blank line. Option Compare Text makes every =
' and Select Case string comparison in the module case-insensitive, so contact types and the "OR"
' state code match regardless of case. Some functions keep Static collections between calls, and
' others fill shared globals (ImmReqs, All_Users) only when they are still Nothing, so the first
' call pays the loading cost.
Option Compare Text

Imports Microsoft.VisualBasic.FileIO
Imports NAV4_DBAcc
Imports NAV4_DBAcc.GenDB
Imports NAV4_DBAcc.SharedFns
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document
Imports GrapeCity.ActiveReports.Export.Pdf
Imports GrapeCity.ActiveReports.Export.Word
Imports GrapeCity.ActiveReports.Export.Xml
Imports GrapeCity.ActiveReports.Export.Html
Imports GrapeCity.ActiveReports.Export.Excel
Imports GrapeCity.ActiveReports.Export.Image
Imports GrapeCity.ActiveReports.SectionReportModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Drawing.Printing

Partial Public Module Share_Rpts

   ''' <summary>
   ''' Loads the sliding scales for one reference and formats only the first one found; when
   ''' Get_Scales finds none, the result stays empty.
   ''' </summary>
   Public Function Get_SlidingScaleTbl(studKey As Integer, refKey As Short, refNo As Integer, refSeqNo As Integer) As String
      '--------------------------------------------------------------------------------------------
      Get_SlidingScaleTbl = ""
      Dim sclz = New SlidingScales
      If 0 < sclz.Get_Scales(studKey, refKey, refNo, refSeqNo) Then
         With sclz.Item(0)
            ' An auto-calculated scale gives a single fixed sentence and skips all the range and
            ' factor lines below.
            If .AutoCalc Then
               'auto control...
               If Get_SlidingScaleTbl.Length > 0 Then Get_SlidingScaleTbl &= CRLF
               Get_SlidingScaleTbl = "Insulin doses are automatically calculated by pump."
            Else
               ' Range_Amts holds tilde-separated segments and each becomes its own line; for
               ' example "70-150>2" becomes "70 - 150 >> 2" once the dash and the greater-than
               ' sign are padded with spaces.
               Dim rangArray = sclz.Item(0).Range_Amts.Split("~"c)
               Dim rangeTxt As String
               For rx = 0 To rangArray.Length - 1
                  rangeTxt = rangArray(rx)
                  rangeTxt = rangeTxt.Replace("-", " - ").Replace(">", " >> ")
                  If Get_SlidingScaleTbl.Length > 0 Then Get_SlidingScaleTbl &= CRLF
                  Get_SlidingScaleTbl &= rangeTxt
               Next
               ' The first correction factor and threshold are nested under the target, so they
               ' print only when the target is positive, and the threshold only when the factor is
               ' too.
               If .BG_Target > 0 Then
                  If Get_SlidingScaleTbl.Length > 0 Then Get_SlidingScaleTbl &= CRLF
                  Get_SlidingScaleTbl &= "Target blood glucose = " & .BG_Target.ToString & " mg/dL"
                  If .BG_CorrectionFactor1 > 0 Then
                     ' CRLF is added unconditionally here because the target line was just
                     ' written, so the text cannot be empty.
                     Get_SlidingScaleTbl &= CRLF & "Blood glucose correction / insulin sensitivity factor = " & .BG_CorrectionFactor1.ToString
                     If .BG_Threshhold1 > 0 Then
                        Get_SlidingScaleTbl &= CRLF & "Only give if blood glucose reading is over " & .BG_Threshhold1.ToString
                        If .BG_AdminAfterHrs > 0 Then
                           Get_SlidingScaleTbl &= " and at least " & FmtNumber(.BG_AdminAfterHrs, True)
                           ' Exactly 1 gives the singular "hour"; any other positive value, such
                           ' as 1.5, gives "hours".
                           If .BG_AdminAfterHrs = 1 Then
                              Get_SlidingScaleTbl &= " hour"
                           Else
                              Get_SlidingScaleTbl &= " hours"
                           End If
                           Get_SlidingScaleTbl &= " since last insulin dose"
                        End If
                        Get_SlidingScaleTbl &= "."
                     End If
                  End If
               End If
               ' The second correction factor is independent of the target block and prints even
               ' when no target is set.
               If .BG_CorrectionFactor2 > 0 Then
                  If Get_SlidingScaleTbl.Length > 0 Then Get_SlidingScaleTbl &= CRLF
                  Get_SlidingScaleTbl &= "1 unit insulin for every " & .BG_CorrectionFactor2.ToString & " points of glucose"
                  If .BG_Threshhold2 > 0 Then Get_SlidingScaleTbl &= " over " & .BG_Threshhold2.ToString
                  Get_SlidingScaleTbl &= "."
               End If
               If .CarbCoverage > 0 Then
                  If Get_SlidingScaleTbl.Length > 0 Then Get_SlidingScaleTbl &= CRLF
                  Get_SlidingScaleTbl &= "Administer 1 unit of insulin per every " & .CarbCoverage.ToString & " grams of carbohydrates."
               End If
               ' Free-text notes always come last, after every calculated line.
               If .Notes.Length > 0 Then
                  If Get_SlidingScaleTbl.Length > 0 Then Get_SlidingScaleTbl &= CRLF
                  Get_SlidingScaleTbl &= .Notes
               End If
            End If
         End With
      End If
   End Function

   ''' <summary>
   ''' Builds a mailing label for a student from the Mother, Father and Guardian contacts linked to
   ''' it: an addressee line, then street lines and a City, State Zip line; it returns an empty
   ''' string when no usable contact is found.
   ''' </summary>
   Public Function Get_Student_Address(stud_key As Integer) As String
      '---------------------------------------------------------------
      Dim ctJn_Kys = New ContLinks
      ' The key is an Integer, so the concatenated filter holds only digits for it; Source_Type
      ' 'S' limits links to student-owned records.
      Dim strWhere = "Source_Key = " & stud_key.ToString
      strWhere &= " And Source_Type = 'S'"
      strWhere &= " And Contact_Type In('Mother', 'Father', 'Guardian')"
      ' Load_col returns the number of links loaded, and that count picks the branch below.
      Dim lastRec = ctJn_Kys.Load_col(strWhere)
      Dim addr As String = ""

      Dim mom_Indx = -1
      Dim dad_Indx = -1
      Dim gdn_Indx = -1
      Dim indx As Integer
      Select Case lastRec

         ' With no contacts every index stays -1, which later leaves the address empty.
         Case 0 'none...
            indx = -1

         Case 1   'Use this one regardless of LivesWith...
            ' Get_Data loads ContactData; it is needed before the name and address fields are read
            ' further down.
            ctJn_Kys.Item(0).Get_Data()
            indx = 0
            With ctJn_Kys(0)
               Select Case .Contact_Type
                  Case "Mother" : mom_Indx = 0
                  Case "Father" : dad_Indx = 0
                  Case Else : gdn_Indx = 0
               End Select
            End With

         ' Several contacts: each one is loaded, and only those marked LivesWith are recorded by
         ' type; if two share a type, the later one in the sorted order wins.
         Case Else   'look at LivesWith
            '++++++++++++++++++++++++++++
            ctJn_Kys.Sort(4)
            For Lx As Integer = 0 To ctJn_Kys.Count - 1
               With ctJn_Kys(Lx)
                  .Get_Data()
                  If .ContactData.LivesWith Then
                     Select Case .Contact_Type
                        Case "Mother" : mom_Indx = Lx
                        Case "Father" : dad_Indx = Lx
                        Case Else : gdn_Indx = Lx
                     End Select
                  End If
               End With
            Next

            'maybe nobody stated that they live with the student...
            If mom_Indx = -1 Then
               ' When nobody is marked LivesWith, the fallback accepts any Mother or Father, but
               ' not a Guardian; their ContactData is already loaded by the loop above.
               If dad_Indx = -1 Then
                  If gdn_Indx = -1 Then
                     For Lx As Integer = 0 To ctJn_Kys.Count - 1
                        Select Case ctJn_Kys(Lx).Contact_Type
                           Case "Mother" : mom_Indx = Lx
                           Case "Father" : dad_Indx = Lx
                        End Select
                     Next
                  End If
               End If
            End If
      End Select

      ' The empty branch means no contact qualified, so addr stays "".
      If mom_Indx = -1 AndAlso dad_Indx = -1 AndAlso gdn_Indx = -1 Then

      Else
         'need to put together the address...
         Dim combinedParentFlag As Boolean = False
         ' Priority is mother, then father, then guardian; the joint form is used only when both a
         ' mother and a father were picked.
         If mom_Indx > -1 Then
            indx = mom_Indx
            combinedParentFlag = (dad_Indx > -1)
         ElseIf dad_Indx > -1 Then
            indx = dad_Indx
         Else
            indx = gdn_Indx
         End If
         Dim lname As String
         Dim midName As String
         Dim cntct = ctJn_Kys.Item(indx).ContactData
         Dim cName As String = cntct.First_Name.Trim
         midName = cntct.Middle_Initial.Trim
         ' A middle initial gets a trailing period, so first name "Ann" with initial "B" becomes
         ' "Ann B.".
         If midName.Length > 0 Then cName = (cName & " " & midName & ".").Trim

         lname = cntct.Last_Name.Trim
         If combinedParentFlag Then
            'address Student to both parents...
            Dim dCntct = ctJn_Kys.Item(dad_Indx).ContactData
            Dim dLast As String
            dLast = dCntct.Last_Name.Trim
            ' Last names are compared case-insensitively after trimming, to decide between the
            ' joint form and the separate form.
            Dim IsSameLastName = lname.ToUpper = dLast.ToUpper
            If IsSameLastName Then
               ' addressed to: 'Mr. & Mrs. John Doe' 
               '---------------------------------
               dLast = dCntct.First_Name.Trim
               Dim dMid = dCntct.Middle_Initial.Trim
               If dMid.Length > 0 Then dLast = (dLast & " " & dMid & ".").Trim
               If cName.Length > 0 AndAlso dLast.Length > 0 Then
                  cName &= " & " & dLast
               ElseIf cName.Length <= 0 AndAlso dLast.Length > 0 Then
                  cName = dLast
               End If
            Else
               ' addressed to: 'Mr. John Doe & Mrs. Shirley Smith' 
               '----------------------------------------------
               cName = (cName & " " & lname).Trim
               lname = dLast
               dLast = dCntct.First_Name.Trim
               Dim dMid = dCntct.Middle_Initial.Trim
               If dMid.Length > 0 Then dLast = (dLast & " " & dMid & ".").Trim
               cName &= " & " & dLast
            End If
         End If
         cName = (cName & " " & lname).Trim
         addr = cName

         Dim strADDR As String
         ' Street, city, state and zip always come from the primary contact (the mother when
         ' present), never from the father in the joint form.
         strADDR = cntct.Address1.Trim
         If strADDR.Length > 0 Then addr &= CRLF & strADDR

         strADDR = cntct.Address2.Trim
         If strADDR.Length > 0 Then addr &= CRLF & strADDR

         strADDR = cntct.City.Trim
         ' State and Zip are added only when City is present; Zip follows after three spaces, so
         ' the line reads like "Town, ST   12345".
         If strADDR.Length > 0 Then
            addr &= CRLF & strADDR
            strADDR = cntct.State.Trim
            If strADDR.Length > 0 Then addr &= ", " & strADDR
            strADDR = cntct.Zip.Trim
            If strADDR.Length > 0 Then addr &= "   " & strADDR
         End If
      End If

      Return addr

   End Function

   ''' <summary>
   ''' Get the Student's non-compliant immunizations as of the input date.
   ''' </summary>
   ''' <param name="stud_key"></param>
   ''' <param name="SelTxt">'blank' for ALL.  ",0112,0133,0191,0442," would provide the text after "Where Group_Type = ". (note each ImmunizCode is encased in commas.</param>
   ''' <param name="As_of_Date"></param>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Public Function Get_Student_NonCompImms(stud_key As Integer, SelTxt As String, As_of_Date As Date) As String
      ' When every requested immunization is compliant, or the student is not found, the returned
      ' text stays empty.
      Get_Student_NonCompImms = ""
      Dim ImmExcptn As String = ""
      Dim immFN As String = ""
      ' The Students collection is Static and is reused across calls; on the first call the shared
      ' ImmReqs rules are also loaded from the state's file, unless they already exist or no file
      ' name is found.
      Static Student_data As Students = Nothing
      Try
         If Student_data Is Nothing Then
            Student_data = New Students
            If ImmReqs Is Nothing Then
               ImmReqs = New ImmRex
               immFN = Get_ImmReqs_FN(Lcl_School.State)
               If immFN.Length > 0 Then ImmReqs.FromFile(immFN)
            End If
         End If

         Dim UsingGroups As Boolean
         If SelTxt.Length > 0 Then
            UsingGroups = True
            SelTxt = SelTxt.Replace(" "c, ","c)
            SelTxt = SelTxt.Replace("("c, ","c)
            SelTxt = SelTxt.Replace(")"c, ","c)
         Else
            UsingGroups = False
         End If
         Dim studImmReq As Boolean

         ' The reused collection is cleared before loading, so Item(0) is always this student.
         Student_data.Clear()
         ' Only an exact single match is processed; zero or several matches return empty text.
         If Student_data.Get_Students(stud_key) = 1 Then
            With Student_data.Item(0)
               Dim stGNDR = .Gender
               Dim DOB = .Date_of_Birth
               Dim asof_date = As_of_Date

               ' Findings are stored flat as triples of name, status and due date, so every three
               ' entries make one finding.
               Dim non_CompLst = New List(Of String)
               Dim MsgParts() As String
               Dim ImmStatus As String = ""
               Dim ImmDue As Date
               Dim grade As Integer = .Yr_Started_K
               grade = Calc_Grade(grade, As_of_Date)

               ' A birth date before the sentinel date counts as not recorded, and one "All Imms."
               ' finding replaces any per-vaccine checks.
               If DOB < #1/3/1900# Then
                  MsgParts = {"All Imms.", "No Date of Birth recorded", asof_date.ToString("M/d/yy")}
                  non_CompLst.Add(MsgParts(0))
                  non_CompLst.Add(MsgParts(1))
                  non_CompLst.Add(MsgParts(2))
               Else
                  Dim immCnt = Student_data(0).Immunz.Count
                  ' A negative count marks a retrieval error rather than an empty history.
                  If immCnt < 0 Then
                     MsgParts = {"All Imms.", "Error retrieving records", asof_date.ToString("M/d/yy")}
                     non_CompLst.Add(MsgParts(0))
                     non_CompLst.Add(MsgParts(1))
                     non_CompLst.Add(MsgParts(2))

                  ElseIf immCnt = 0 AndAlso Not UsingGroups Then
                     'get the full list of requirements for this state..
                     MsgParts = {"All Imms.", "No Immunizations recorded", asof_date.ToString("M/d/yy")}
                     ' No immunizations and no group filter gives a single finding; with a group
                     ' filter the per-vaccine loop still runs even when nothing is recorded.
                     non_CompLst.Add(MsgParts(0))
                     non_CompLst.Add(MsgParts(1))
                     non_CompLst.Add(MsgParts(2))

                  Else
                     '---------------------------------------------
                     For Cx = 0 To Immunz_All.Count - 1
                        ' Every known immunization is visited; the group filter and the Required
                        ' flag decide which ones are actually evaluated.
                        With Immunz_All(Cx)
                           If UsingGroups Then
                              studImmReq = SelTxt.Contains("," & .Immuniz_Code.ToString & ",")
                           Else
                              'determine from the individual students screening data
                              studImmReq = True
                           End If

                           ' The status is reset for each vaccine so one vaccine's reason cannot
                           ' carry over to the next.
                           ImmStatus = ""    '.....i suppose I should create an object to hold this info instead of a tuple.
                           If .Required Then

                              If studImmReq Then
                                 'immunization is required... IF INDICATED...
                                 '--------------------------------------------
                                 If (Lcl_School.State = "OR") Then
                                    'this state has a special perspective on its requirements...
                                    Dim enrDate = Student_data.Item(0).Enrolled
                                    Dim age As Integer = Calc_Age(DOB, As_of_Date)
                                    ' For this state, the category returned by State_ImmReqs
                                    ' decides eligibility: categories 1, 2, 5, 6, 8 and 9 drop the
                                    ' requirement, and 3, 4, 7 and any other value keep it.
                                    Dim Categ = State_ImmReqs.Det_OR_Imm_Category(Student_data.Item(0).Immunz, .Immuniz_Code, DOB, enrDate, grade, age, As_of_Date, ImmStatus)
                                    Select Case Categ
                                       Case 1, 2, 5, 6, 8, 9  'not eligible for vaccine
                                          studImmReq = False
                                       Case 3, 4, 7   'is eligible for vaccine
                                          studImmReq = True
                                       Case Else
                                          studImmReq = True
                                    End Select

                                 Else
                                    Dim ichk As Integer
                                    Try
                                       ' Other states use the loaded rule set; Check_ImmSeries
                                       ' returns a result code, and the rule's DueDate and Reason
                                       ' are read right after it.
                                       Dim vaxReq = ImmReqs.Get_Reqs(.Immuniz_Code)
                                       ichk = vaxReq.Check_ImmSeries(Student_data.Item(0).Immunz, stGNDR, DOB, grade, As_of_Date)
                                       ImmDue = vaxReq.DueDate
                                       ImmStatus = vaxReq.Reason
                                       ' An unset due date is replaced with today so the finding
                                       ' always carries a usable date.
                                       If ImmDue < #1/3/1900# Then ImmDue = Date.Today
                                    Catch ex As Exception
                                       If naTrace Then Logit.LogMulti("Share_Rpts:Get_Student_NonCompImms: Error in checking immunizations: " & ex.Message)
                                       ' Any failure during the check is treated as result -1, so
                                       ' the vaccine is reported as non-compliant rather than
                                       ' skipped.
                                       ichk = -1
                                    End Try

                                    ' Zero or positive means compliant; -3 to -1 take their text
                                    ' from Set_Msg; other negatives use GetImmFailedText; both
                                    ' only when the rule gave no reason.
                                    Select Case ichk
                                       Case Is >= 0
                                          'Student is in compliance for this immunization...
                                          studImmReq = False
                                       Case -3 To -1
                                          studImmReq = True
                                          If ImmStatus.Length = 0 Then
                                             ImmStatus = Set_Msg(ichk)
                                          End If

                                       Case Else
                                          studImmReq = True
                                          If ImmStatus.Length = 0 Then
                                             ImmStatus = GetImmFailedText(ichk, .Immuniz_Code)
                                          End If
                                    End Select
                                 End If

                                 If studImmReq Then
                                    ' The due date is formatted M/d/yy, for example 3/5/24,
                                    ' although the joined output below uses only the name and
                                    ' status.
                                    MsgParts = {.Immuniz_Name, ImmStatus, ImmDue.ToString("M/d/yy")}
                                    non_CompLst.Add(MsgParts(0))
                                    non_CompLst.Add(MsgParts(1))
                                    non_CompLst.Add(MsgParts(2))
                                 End If
                              End If
                           End If

                        End With
                     Next
                  End If
               End If

               If non_CompLst.Count = 0 Then
                  'Compliant for all requested
                  ImmExcptn = "Compliant for all requested immunizations."
               Else
                  ' Stepping by 3 visits each triple; the Count - 3 bound keeps cx + 1 in range,
                  ' so 6 entries give cx = 0 and 3 and produce two lines.
                  For cx = 0 To non_CompLst.Count - 3 Step 3
                     If cx > 0 Then Get_Student_NonCompImms &= CRLF
                     Get_Student_NonCompImms &= non_CompLst.Item(cx) & ": " & non_CompLst.Item(cx + 1)
                  Next
               End If
            End With
         End If

      Catch ex As Exception
         ' Errors go to the shared handler, and whatever text was built before the error is still
         ' returned.
         Err_Hndler(ex, False, "Share_Rpts:Get_Student_NonCompImms")
      End Try

   End Function

   ''' <summary>
   ''' Lists the visit documents attached to a student for one visit and revision, one "Document: "
   ''' line each, or an empty string when there are none.
   ''' </summary>
   Public Function Get_VisitDocDescrip(studKey As Integer, vstNo As Short, revNo As Short) As String
      Dim visitDoc = ""
      Dim seqNo = -1
      convertSeq_No(seqNo, vstNo, revNo)

      Dim sql = "Select ShortDescription, FileName, FileExtension From ExtDocuments"
      sql &= " Where Student_Key = " & Prep_Fld(studKey)
      sql &= " And Document_Type = 'Visit Docus'"
      ' Matches a block of ten sequence numbers starting at seqNo, so every document filed under
      ' this visit and revision is included.
      sql &= " And Seq_No Between " & seqNo.ToString & " And " & (seqNo + 9).ToString
      Dim dataread = DB_Access.Run_SQL_Select(NA_Globals.DBType, sql)

      If dataread.HasRows Then
         Dim lcl As String
         Dim lcl2 As String
         Do While dataread.Read
            ' The short description is preferred; otherwise the file name and extension are
            ' joined, so "report" and "pdf" give "report.pdf", and an extension alone is used as
            ' is.
            lcl = CatchNullC(dataread, 0).Trim
            If lcl.Length = 0 Then
               lcl = CatchNullC(dataread, 1).Trim
               lcl2 = CatchNullC(dataread, 2).Trim
               If lcl.Length > 0 AndAlso lcl2.Length > 0 Then
                  lcl &= "." & lcl2
               ElseIf lcl.Length > 0 Then
                  'do nothing
               Else
                  lcl = lcl2
               End If
            End If
            If lcl.Length > 0 Then
               If visitDoc.Length > 0 Then visitDoc &= CRLF
               visitDoc &= "Document: " & lcl
            End If
         Loop
      End If

      ' The reader is closed whether or not any rows were read.
      dataread.Close()
      dataread = Nothing

      Return visitDoc

   End Function

   ''' <summary>
   ''' Access and SQL Server get "%"; dBase, FoxPro and any unrecognized type get "*".
   ''' </summary>
   Public Function Get_WildCard(dbtyp As Short) As String
      Select Case dbtyp
         Case DBTypes.Access : Get_WildCard = "%"
         Case DBTypes.SQL_Server : Get_WildCard = "%"
         Case DBTypes.dBase : Get_WildCard = "*"
         Case DBTypes.FoxPro : Get_WildCard = "*"
         Case Else
            Get_WildCard = "*"
      End Select

   End Function

   ''' <summary>
   ''' Picks a folder for reading and writing report files: the Nurse's Aide folder under the user's
   ''' application data, then dflt, then the current directory, each used only if it exists; the
   ''' result always ends with a backslash.
   ''' </summary>
   Public Function GetDataDir(dflt As String) As String
      'determine a location where report write/read is permitted...
      ' Where the system names no such folder, the fallbacks below apply.
      Try
         GetDataDir = SpecialDirectories.CurrentUserApplicationData
      Catch ex As IO.DirectoryNotFoundException
         GetDataDir = ""
      End Try
      Dim dx = GetDataDir.IndexOf("\Application Data")
      If dx > -1 Then
         ' "\Application Data" is 17 characters long, so dx + 17 keeps the path up to and
         ' including that folder.
         GetDataDir = GetDataDir.Substring(0, dx + 17)
         GetDataDir &= "\Nurse's Aide\"
      Else
         dx = GetDataDir.IndexOf("\AppData")
         If dx > -1 Then
            ' "\AppData" is 8 characters long; if the Nurse's Aide folder is not directly under
            ' it, the Roaming subfolder is tried next.
            GetDataDir = GetDataDir.Substring(0, dx + 8)
            GetDataDir &= "\Nurse's Aide\"
            If Not IO.Directory.Exists(GetDataDir) Then
               GetDataDir = GetDataDir.Replace("\AppData\", "\AppData\Roaming\")
            End If
         End If
      End If
      If Not GetDataDir.EndsWith("\") Then GetDataDir &= "\"
      If Not IO.Directory.Exists(GetDataDir) Then
         GetDataDir = dflt
         If Not GetDataDir.EndsWith("\") Then GetDataDir &= "\"
         If Not IO.Directory.Exists(GetDataDir) Then
            GetDataDir = IO.Directory.GetCurrentDirectory
            If Not GetDataDir.EndsWith("\") Then GetDataDir &= "\"
         End If
      End If

   End Function

   Public Function GetLeadingNos(txt As String) As String
      ' Keeps commas as stop characters by passing False.
      Return GetLeadingNos(txt, False)
   End Function

   Public Function GetLeadingNos(txt As String, removeCommas As Boolean) As String
      'Returns the leading characters of this value that are numeric (at most one decimal point or minus sign)...
      'i: 14 lbs' returns '14'    i: remove commas: i: '14,132' returns '14132'    i: '-1.25 Kg' returns '-1.25'
      Dim sm As String = txt.Trim
      If sm.Length = 0 Then
         Return ""
      End If

      Dim numTxt As String
      ' A leading minus is kept and the spaces after it are trimmed, so "- 5 kg" gives "-5".
      If sm.StartsWith("-") Then
         numTxt = "-"
         If sm.Length = 1 Then
            sm = ""
         Else
            sm = sm.Substring(1).Trim
         End If
      Else
         numTxt = ""
      End If
      Dim ln = sm.Length
      Dim c As String
      Dim indx As Integer
      Dim fndDecmal As Boolean = False
      For indx = 0 To ln - 1
         c = sm.Substring(indx, 1)
         Select Case c
            Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9" : numTxt &= sm.Substring(indx, 1)
            Case "."
               ' A second decimal point ends the scan, so "1.2.3" gives "1.2".
               If fndDecmal Then Exit For
               fndDecmal = True
               numTxt &= "."
            ' Commas end the scan unless removeCommas is set; in that case they are skipped and
            ' not copied.
            Case "," : If Not removeCommas Then Exit For
            Case Else : Exit For
         End Select
      Next
      ' A result that is only a sign or only a point holds no digits, so it becomes empty.
      Select Case numTxt
         Case "-"
            'don't think you exited before getting to a number...
            numTxt = ""
         Case "."
            numTxt = ""
      End Select
      Return numTxt

   End Function

   ''' <summary>
   ''' Returns False as soon as a matching medication has any lot with no expiration date or one not
   ''' yet past; returns True when every lot has expired, when there are no lots, or when no
   ''' medication matches.
   ''' </summary>
   Public Function Has_Expired(ByRef Medz As MedGenerals, medKey As Integer, medNo As Integer) As Boolean
      For dx = 0 To Medz.Count - 1
         With Medz.Item(dx)
            If .Med_Key = medKey And .Med_No = medNo Then
               'this is the one to check for expiration...
               For sx = 0 To .Tracking.Count - 1
                  With .Tracking.Item(sx)
                     If .Expiration_Date > #1/3/1900# Then
                        ' An expiration date equal to today counts as still valid.
                        If .Expiration_Date < Date.Today Then
                           'this lot # has expired - check the next lot#...
                        Else
                           'have a lot # which is OK...
                           Return False
                        End If
                     Else
                        'no date listed... assume OK
                        Return False
                     End If
                  End With
               Next

            End If
         End With
      Next

      Return True

   End Function

   Public Function HasFracPart(num As Double) As Boolean
      ' For a whole number Fix(num) - num is zero and the sum stays 1; for 2.5 it is 1 + (2 - 2.5)
      ' = 0.5, so the result is True. Fractions too small to change 1 in double precision count as
      ' whole.
      HasFracPart = Not (1 = (1 + (Fix(num) - num)))
   End Function

   Public Function HasFracPart(num As String) As Boolean
      If IsNumeric(num) Then
         ' Non-numeric text is treated as having no fraction instead of raising an error.
         Return HasFracPart(CDbl(num))
      Else
         Return False
      End If
   End Function

   ''' <summary>
   ''' Parses a screening value of the form "height:weight", dropping anything up to a "|"; both
   ''' outputs are 0 when a part is missing or not numeric.
   ''' </summary>
   Public Sub HtWtParse(scrnVal As String, ByRef ht As Double, ByRef wt As Double)
      Dim sm As String = scrnVal.Trim
      ht = 0
      wt = 0
      If sm.Length = 0 Then
      Else
         Dim wx As Integer = sm.IndexOf("|")
         If wx > -1 Then
            ' Appending a space stops Substring from failing when "|" is the last character.
            sm = (sm & " ").Substring(wx + 1)
         End If
         wx = sm.IndexOf(":")
         If wx = -1 Then
            If IsNumeric(sm) Then
               'have whole inches
               ht = RoundNum(ParseInt(sm) Mod 1000, 0.005)
            End If
         Else
            ' "60.5:110" splits into height 60.5 and weight 110, each rounded through RoundNum.
            Dim wtStr As String = (sm & " ").Substring(wx + 1).Trim
            sm = sm.Substring(0, wx)
            If IsNumeric(sm) Then ht = RoundNum(ParseDbl(sm), 0.005)
            If IsNumeric(wtStr) Then wt = RoundNum(ParseDbl(wtStr), 0.005)
         End If

      End If

   End Sub

   ''' <summary>
   ''' Looks up an immunization code by its display name, ignoring case; the first match wins and -1
   ''' means no match.
   ''' </summary>
   Public Function ImmName2Num(immNam As String) As Integer
      ImmName2Num = -1
      For vx = 0 To Immunz_All.Count - 1
         If String.Compare(immNam, Immunz_All(vx).Immuniz_Name, StringComparison.InvariantCultureIgnoreCase) = 0 Then
            Return Immunz_All(vx).Immuniz_Code
         End If
      Next
   End Function

   Public Sub InitAllUsers()
      'need to determine the school list of users...
      '---------------------------------------------
      If All_Users Is Nothing Then
         ' Runs only while All_Users is Nothing, so the user list is loaded once and then shared.
         All_Users = New NA_Users
         Dim sqlx = "Select * From Users (Nolock)"
         If NA_Globals.IsAdministrator Then
            sqlx &= " Where School_No = 999"
         Else
            ' The login comes from the "User ID" part of the main connection string, falling back
            ' to the Windows user name when that part is blank.
            Dim ID As String = Get_ParmVal(NA_Globals.ConnectionStringMain, "User ID", ";")
            If ID.Trim.Length = 0 Then ID = Environment.UserName
            Dim Sch = New SchoolList
            Sch.SQLID = ID
            Sch.Fetch()
            ' When the school list comes back empty, no Where clause is added and the query loads
            ' every row of Users.
            If Sch.ListofAllSchools.Length = 0 Then
            Else
               'include admin also
               sqlx &= " Where School_No IN(" & Sch.ListofAllSchools & ", 999)"
            End If
         End If
         All_Users.Load_col(sqlx)
      End If

   End Sub

   ''' <summary>
   ''' Gets height or weight percentiles and the average for a gender and age in whole years, then
   ''' interpolates toward the next year by the extra months.
   ''' </summary>
   Public Sub InterpolateStats(gndr As String, yrs As Short, mos As Integer, typ As String, meas As Double,
                               ByRef outLargePct As String, ByRef outSmallPct As String, ByRef outAvg As String)
      Dim tmpLargePct As String = ""
      Dim tmpSmallPct As String = ""
      Dim tmpAvg As String = ""
      Static tblHtWts As HtsWts = Nothing
      Dim nxt As Integer
      Dim mosFrct As Double
      ' The table is Static and is cleared before each use instead of being rebuilt.
      If tblHtWts Is Nothing Then
         tblHtWts = New HtsWts
      Else
         tblHtWts.Clear()
      End If

      tblHtWts.Get_Stats(gndr, yrs, typ, meas, outLargePct, outSmallPct, outAvg)
      If outAvg = "?" Then
      Else
         ' A "?" average means no data and is left as is; otherwise it is rounded through RoundNum
         ' with a 0.25 step.
         outAvg = RoundNum(ParseDbl(outAvg), 0.25).ToString
      End If
      ' Interpolation is skipped at zero months and from 18 years up.
      If mos = 0 Or yrs >= 18 Then
      Else
         If IsNumeric(outLargePct.Replace("%", "")) Then
            'can interpolate (Semimonthly HtsWts for Kids 2 - 17 only...)
            tblHtWts.Get_Stats(gndr, CShort(yrs + 1), typ, meas, tmpLargePct, tmpSmallPct, tmpAvg)
            mosFrct = mos / 12
            If IsNumeric(outLargePct.Replace("%", "")) AndAlso IsNumeric(tmpLargePct.Replace("%", "")) Then
               ' With 40% at 5 years, 52% at 6 years and 6 months, the fraction is 0.5, giving 40
               ' + 0.5 × 12 = 46, so the outputs are "46%" and "54%".
               nxt = CInt(ParseInt(outLargePct.Replace("%", "")) + (mosFrct * (ParseInt(tmpLargePct.Replace("%", "")) - ParseInt(outLargePct.Replace("%", "")))))
               outLargePct = nxt.ToString & "%"
               outSmallPct = (100 - nxt).ToString & "%"
            End If
            If IsNumeric(outAvg) AndAlso IsNumeric(tmpAvg) Then
               ' The average is interpolated the same way, by the month fraction between the two
               ' years, and then rounded again.
               outAvg = RoundNum(ParseDbl(outAvg) + (mosFrct * (ParseDbl(tmpAvg) - ParseDbl(outAvg))), 0.25).ToString
            End If
         End If
      End If

   End Sub

   ''' <summary>
   ''' Is this result abnormal?
   ''' </summary>
   ''' <param name="typ">Measurement type (level at which measurement was taken:</param>
   ''' <param name="valu"></param>
   ''' <returns>0 = N/A, 1 = normal, 2 = abnormal</returns>
   ''' <remarks></remarks>
   Public Function Is_Abnormal_Screening(typ As String, valu As String) As Integer
      ' Local variables are passed because the full overload takes gender and age ByRef; blank
      ' gender, age 0 and a final 0 are used.
      Dim genD As String = ""
      Dim age As Integer = 0
      Return Is_Abnormal_Screening(typ, valu, genD, age, 0)
   End Function
   ''' <summary>
   ''' Is this result abnormal?
   ''' </summary>
   ''' <param name="typ">Measurement type (level at which measurement was taken:</param>
   ''' <param name="valu"></param>
   ''' <param name="gndr">(B)oy, (G)girl (Default = Boy)</param>
   ''' <returns>0 = N/A, 1 = normal, 2 = abnormal</returns>
   ''' <remarks></remarks>
   Public Function Is_Abnormal_Screening(typ As String, valu As String, ByRef gndr As String) As Integer
      ' The caller's gender goes through ByRef, so any change the full overload makes to it
      ' reaches the caller.
      Dim age As Integer = 0
      Return Is_Abnormal_Screening(typ, valu, gndr, age, 0)
   End Function

   Public Function Is_Abnormal_Screening(typ As String, valu As String, ByRef gndr As String, ByRef age As Integer) As Integer
      ' Gender and age both reach the full overload ByRef, and the final argument is fixed at 0.
      Return Is_Abnormal_Screening(typ, valu, gndr, age, 0)
   End Function

End Module
