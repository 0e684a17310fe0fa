' Lists students for one of several sub-report modes chosen by ReportData.SubReportNo: 5 collects
' screenings, 10 lists medication codes, 15 lists procedure names, and other modes show the
' configured custom codes. ReportStart reads which custom fields are configured and sets the
' headers. Detail_Format then prints one row per student, plus extra rows in modes 10 and 15 when
' a student has more distinct codes. Throughout the run, unqStuds and ScrnData track which
' students and codes have been seen. ReportEnd calls AuxReport, which in mode 5 saves today's
' screening notices and runs a fill-in form letter for them.
Imports NAV4_DBAcc

Public Class RptStudLst

    ''' <summary>
    ''' Each uses_ flag records whether its custom field has a non-blank configured label;
    ''' Detail_Format adds a column value only when the matching flag is set, so the row codes stay
    ''' in the header's order.
    ''' </summary>
    Private uses_CustomYN_1 As Boolean
    Private uses_CustomYN_2 As Boolean
    Private uses_CustomYN_3 As Boolean
    Private uses_CustomYN_4 As Boolean
    Private uses_Custom As Boolean
    Private uses_Custom2 As Boolean
    Private uses_Custom2L As Boolean
    Private uses_Custom4 As Boolean
    Private rptNo As Integer
    ''' <summary>
    ''' Student keys in first-seen order; in mode 5, index i here matches ScrnData(i).
    ''' </summary>
    Private unqStuds As List(Of Integer)
    ''' <summary>
    ''' In mode 5 this holds one screening string per student, in unqStuds order; in modes 10 and 15
    ''' it holds the codes already printed for the current student.
    ''' </summary>
    Private ScrnData As List(Of String)
    ''' <summary>
    ''' Set only in mode 5 and cleared at the end of AuxReport; it supplies the title, destination
    ''' and export format for the follow-up letter.
    ''' </summary>
    Private rptDat As GenericReport

    Private Sub RptStudLst_ReportStart(sender As Object, e As EventArgs) _
            Handles MyClass.ReportStart

        rptNo = ReportData.SubReportNo
        unqStuds = New List(Of Integer)
        ScrnData = New List(Of String)

        Dim f As String
        Dim fVal As String
        ' Modes 10 and up get no codes legend, and their uses_ flags keep their default False.
        If rptNo >= 10 Then
            fVal = ""
        Else
            fVal = "Codes: "
            ' Each configured label is appended with "; ", e.g. labels A and B give "Codes: A; B;
            ' ", which the trim and trailing-semicolon removal below turn into "Codes: A; B". With
            ' none configured, the result is "Codes:".
            f = DB_Access.Get_from_Lists(SharedFns.GetINISource("Global:CustomYN_1"), "Global", "CustomYN_1", "").Trim
            If f.Length = 0 Then
                uses_CustomYN_1 = False
            Else
                fVal &= f & "; "
                uses_CustomYN_1 = True
            End If
            f = DB_Access.Get_from_Lists(SharedFns.GetINISource("Global:CustomYN_2"), "Global", "CustomYN_2", "").Trim
            If f.Length = 0 Then
                uses_CustomYN_2 = False
            Else
                fVal &= f & "; "
                uses_CustomYN_2 = True
            End If
            f = DB_Access.Get_from_Lists(SharedFns.GetINISource("Global:CustomYN_3"), "Global", "CustomYN_3", "").Trim
            If f.Length = 0 Then
                uses_CustomYN_3 = False
            Else
                fVal &= f & "; "
                uses_CustomYN_3 = True
            End If
            f = DB_Access.Get_from_Lists(SharedFns.GetINISource("Global:CustomYN_4"), "Global", "CustomYN_4", "").Trim
            If f.Length = 0 Then
                uses_CustomYN_4 = False
            Else
                fVal &= f & "; "
                uses_CustomYN_4 = True
            End If
            f = DB_Access.Get_from_Lists(SharedFns.GetINISource("Global:Custom2"), "Global", "Custom2", "").Trim
            If f.Length = 0 Then
                uses_Custom2 = False
            Else
                fVal &= f & "; "
                uses_Custom2 = True
            End If
            f = DB_Access.Get_from_Lists(SharedFns.GetINISource("Global:Custom"), "Global", "Custom", "").Trim
            If f.Length = 0 Then
                uses_Custom = False
            Else
                fVal &= f & "; "
                uses_Custom = True
            End If
            f = DB_Access.Get_from_Lists(SharedFns.GetINISource("Global:Custom2_List"), "Global", "Custom2_List", "").Trim
            If f.Length = 0 Then
                uses_Custom2L = False
            Else
                fVal &= f & "; "
                uses_Custom2L = True
            End If
            f = DB_Access.Get_from_Lists(SharedFns.GetINISource("Global:Custom4"), "Global", "Custom4", "").Trim
            If f.Length = 0 Then
                uses_Custom4 = False
            Else
                fVal &= f & "; "
                uses_Custom4 = True
            End If
            fVal = fVal.Trim
            If fVal.EndsWith(";") Then fVal = fVal.Substring(0, fVal.Length - 1)
        End If
        lbl_Codes.Text = fVal

        ' Only mode 5 keeps ReportData, because only AuxReport's letter run needs it after the
        ' detail pass.
        If rptNo = 5 Then
            rptDat = ReportData
        ElseIf rptNo = 10 Then
            lbl_Hdr7.Text = "Medications"
        ElseIf rptNo = 15 Then
            lbl_Hdr7.Text = "Procedures"
        End If

    End Sub

    Private Sub RptStudLst_ReportEnd(sender As Object, e As EventArgs) _
            Handles MyClass.ReportEnd

        AuxReport()
    End Sub

    Private Sub Detail_Format(sender As Object, e As EventArgs) _
            Handles Detail.Format

        Try
            If dr Is Nothing Then Exit Sub

            Dim fVal As String
            Dim fld As String
            Dim fld2 As String
            Dim Force As Boolean

            Dim showIt As Boolean = True
            Dim tmpLngth As Integer
            Dim stud As Integer

            ' tmpLngth ends up as this student's slot in unqStuds: the found index for a repeat,
            ' or the count before Add for a new student. In mode 5 that is the same index as the
            ' student's ScrnData entry.
            stud = GenDB.drInt(dr, "Student_Key")
            tmpLngth = unqStuds.IndexOf(stud)
            If tmpLngth > -1 Then   'This student already encountered
                ' For a repeat student in modes 10 and 15, a row is forced only for a non-blank
                ' code not yet listed for that student; showIt False prints it with the student
                ' columns blanked.
                If rptNo = 10 Then
                    fld = GenDB.drStr(dr, "Med_Code").Trim
                    If fld.Length = 0 OrElse ScrnData.Contains(fld) Then
                        Force = False
                    Else
                        Force = True
                    End If
                    showIt = False
                ElseIf rptNo = 15 Then
                    fld = SharedFns.Get_Proc_Name(GenDB.drShrt(dr, "Proc_No"))
                    If fld.Length = 0 OrElse ScrnData.Contains(fld) Then
                        Force = False
                    Else
                        Force = True
                    End If
                    showIt = False
                Else
                    Force = False
                End If
                'Generally "Force = False" intentended to suppress this Detail
                'If the flat file is able to accommodate multiple entries'
                'then buffer can be prepared to accept them; set "Force" to True
                'And maybe "keep Detail from being suppressed", as well.
            Else        'first time encountering this student
                ' A new student prints by default. In modes 10 and 15 a blank first code stops the
                ' print, and ScrnData is cleared so duplicate checks apply only to this student's
                ' codes.
                Force = True
                If rptNo = 10 Then
                    fld = GenDB.drStr(dr, "Med_Code").Trim
                    If fld.Length = 0 Then Force = False
                    ScrnData.Clear()
                ElseIf rptNo = 15 Then
                    fld = SharedFns.Get_Proc_Name(GenDB.drShrt(dr, "Proc_No"))
                    If fld.Length = 0 Then Force = False
                    ScrnData.Clear()
                End If
                tmpLngth = unqStuds.Count
                unqStuds.Add(stud)
                If rptNo = 5 Then
                    ' Seeds this student's screening string with "*". The "*" prefix is what
                    ' AuxReport's Like '*%' query uses to find today's screening notices.
                    ScrnData.Add("*")
                End If
            End If

            If rptNo = 5 Then    'screening
                Dim d As Date = GenDB.drDat(dr, "Screening_Date", #1/1/1900#)
                ' Dates at or below the cutoff, including the default given for an empty column,
                ' are not screenings. Each real one is appended as Type|M/d/yy, e.g. "*" becomes
                ' "*A|d1" and then "*A|d1;B|d2". The Length > 1 test adds ";" only after the first
                ' entry.
                If d > #1/3/1900# Then
                    fld = GenDB.drStr(dr, "Screening_Type")
                    If ScrnData(tmpLngth).Length > 1 Then ScrnData(tmpLngth) &= ";"
                    ScrnData(tmpLngth) &= fld & "|" & d.ToString("M/d/yy")
                End If
            End If

            ' Forced rows advance the layout and the record and bump CurrentRecord; unforced rows
            ' get only PrintSection.
            If Force Then
                LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or
                        GrapeCity.ActiveReports.LayoutAction.NextRecord Or
                        GrapeCity.ActiveReports.LayoutAction.PrintSection
                CurrentRecord += 1

                ' The flat file is written once per forced row, before the text boxes are filled.
                If ReportData.createFlatFile Then WriteFlatFile()

                If showIt Then
                    ' A zero start year leaves the grade blank; otherwise the year goes through
                    ' Calc_Grade and then Convert_Grade.
                    tmpLngth = GenDB.drShrt(dr, "Yr_Started_K")
                    If tmpLngth = 0 Then
                        fld = ""
                    Else
                        tmpLngth = SharedFns.Calc_Grade(tmpLngth)
                        fld = SharedFns.Convert_Grade(tmpLngth)
                    End If
                    txt_Grade.Text = fld
                    txt_StudentID.Text = GenDB.drStr(dr, "Student_ID").Trim
                    fld = GenDB.drStr(dr, "Last_Name").Trim
                    fld2 = GenDB.drStr(dr, "First_Name").Trim
                    Dim midInit As String = GenDB.drStr(dr, "Middle_Initial").Trim
                    fld = SharedFns.Bld_Name(fld, fld2, midInit)
                    txt_StudentName.Text = fld
                    txt_Gender.Text = GenDB.drStr(dr, "Gender").Trim
                    ' Birth dates below the cutoff are treated as empty.
                    If GenDB.drDat(dr, "Date_of_Birth") < #1/3/1900# Then
                        fld = ""
                    Else
                        fld = GenDB.drDat(dr, "Date_of_Birth").ToString("M/dd/yy")
                    End If
                    txt_DOB.Text = fld
                    fld = GenDB.drStr(dr, "TLast_Name").Trim
                    fld2 = GenDB.drStr(dr, "TFirst_Name").Trim
                    midInit = GenDB.drStr(dr, "TMiddle_Initial").Trim
                    fld = SharedFns.Bld_Name(fld, fld2, midInit)
                    txt_TeacherName.Text = fld
                Else
                    txt_StudentName.Text = ""
                    txt_StudentID.Text = ""
                    txt_Gender.Text = ""
                    txt_DOB.Text = ""
                    txt_Grade.Text = ""
                    txt_TeacherName.Text = ""
                End If

                fVal = ""
                If rptNo = 10 Then
                    fVal = GenDB.drStr(dr, "Med_Code").Trim
                    ' Recording the printed code lets later rows for the same student skip
                    ' duplicates.
                    ScrnData.Add(fVal)  'in the future we might want to use the time
                ElseIf rptNo = 15 Then
                    fVal = SharedFns.Get_Proc_Name(GenDB.drShrt(dr, "Proc_No"))
                    ScrnData.Add(fVal)
                Else
                    ' Yes/no flags are concatenated with no separator, e.g. "YN". Text fields then
                    ' follow with "; ", e.g. "YN; X". Custom2 reads the Insurance_Type column,
                    ' while Custom2_List reads the Custom2 column.
                    If uses_CustomYN_1 Then
                        If GenDB.drBool(dr, "CustomYN_1") Then fVal &= "Y" Else fVal &= "N"
                    End If
                    If uses_CustomYN_2 Then
                        If GenDB.drBool(dr, "CustomYN_2") Then fVal &= "Y" Else fVal &= "N"
                    End If
                    If uses_CustomYN_3 Then
                        If GenDB.drBool(dr, "CustomYN_3") Then fVal &= "Y" Else fVal &= "N"
                    End If
                    If uses_CustomYN_4 Then
                        If GenDB.drBool(dr, "CustomYN_4") Then fVal &= "Y" Else fVal &= "N"
                    End If
                    If uses_Custom2 Then
                        fld = GenDB.drStr(dr, "Insurance_Type").Trim
                        If fld.Length > 0 Then
                            If fVal.Length > 0 Then fVal &= "; "
                            fVal &= fld
                        End If
                    End If
                    If uses_Custom Then
                        fld = GenDB.drStr(dr, "Custom").Trim
                        If fld.Length > 0 Then
                            If fVal.Length > 0 Then fVal &= "; "
                            fVal &= fld
                        End If
                    End If
                    If uses_Custom2L Then
                        fld = GenDB.drStr(dr, "Custom2").Trim
                        If fld.Length > 0 Then
                            If fVal.Length > 0 Then fVal &= "; "
                            fVal &= fld
                        End If
                    End If
                    If uses_Custom4 Then
                        fld = GenDB.drStr(dr, "Custom4").Trim
                        If fld.Length > 0 Then
                            If fVal.Length > 0 Then fVal &= "; "
                            fVal &= fld
                        End If
                    End If
                    fVal = fVal.Trim
                    If fVal.EndsWith(";") Then fVal = fVal.Substring(0, fVal.Length - 1)
                End If
                txt_Codes.Text = fVal
            Else
                LayoutAction = GrapeCity.ActiveReports.LayoutAction.PrintSection
            End If

        Catch ex As Exception
            ' Errors go to Err_Hndler with the cancel flag and this location tag rather than
            ' stopping the report.
            Err_Hndler(ex, ReportData.UserCancelled, "RptStudLst:Detail")
        End Try

    End Sub

    Private Sub AuxReport()

        ' Letters are produced only when at least one student was seen and a "Screening Notice"
        ' form letter text exists for the school.
        If rptNo = 5 Then    'screening notices
            If unqStuds.Count > 0 Then
                Dim lttr As String = New FormLetters().Fetch(Lcl_School.School_No, _
                        "", "Screening Notice", NA_Globals.DBType, True)
                If lttr.Length > 0 Then

                    Dim notices As New ImmuNots
                    Dim dbName As String = Table_Abbr("ImmunNotice") & "."
                    Dim sqlTail As String = ""
                    Dim vax As String
                    Dim noteNo As Short
                    Dim itemNew As Boolean
                    Dim nt As ImmuNotc
                    For i As Integer = 0 To unqStuds.Count - 1
                        vax = ScrnData(i).Trim
                        ' A string of just "*" means no screening was recorded for the student, so
                        ' no notice is written.
                        If vax.Length > 1 Then
                            nt = New ImmuNotc
                            ' notices is cleared for each student so Get_Next_Key reflects only
                            ' this student's loaded notices.
                            notices.Clear()
                            'does this notice already exist?
                            Dim SQL As String = "Select max(Notice_No) From ImmunNotice"
                            SQL &= " Where Student_Key = " & GenDB.Prep_Fld(unqStuds(i))
                            SQL &= " And Notice_Date = " & GenDB.Prep_Fld(Date.Today)
                            SQL &= " And Immunizations Like '*%'"
                            SQL = DB_Access.ScalarResult(NA_Globals.DBType, SQL)
                            itemNew = SQL.Trim.Length = 0
                            If itemNew Then
                                notices.Get_Notices(unqStuds(i))
                                noteNo = notices.Get_Next_Key
                            Else
                                noteNo = CShort(SQL)
                            End If

                            notices.Add(nt)
                            With nt
                                .Student_Key = unqStuds(i)
                                .Notice_No = noteNo
                                .Notice_Date = Date.Today
                                .Immunizations = vax
                                .Additional_Text = lttr
                                .SentBy_Inits = NA_Globals.NursesInitials
                            End With
                            Try
                                If itemNew Then
                                    notices.DB_AddRec(nt)
                                Else
                                    notices.DB_UpdRec(nt)
                                End If
                                ' Adds a filter such as "(prefix.Student_Key = k And
                                ' prefix.Notice_No = n)", joined with " Or ". A student whose add
                                ' or update throws is left out, so no letter is printed for that
                                ' student.
                                If sqlTail.Length > 0 Then sqlTail &= " Or "
                                sqlTail &= "(" & dbName & "Student_Key = " &
                                        unqStuds(i) & " And " &
                                        dbName & "Notice_No = " & nt.Notice_No.ToString & ")"
                            Catch ex As Exception
                                Err_Hndler(ex, ReportData.UserCancelled, "RptStudLst:AuxReport")
                            End Try
                        End If
                    Next i

                    If sqlTail.Length > 0 Then
                        If naTrace Then
                            Put2File("RptStudLst:AuxReport: SQL=" & sqlTail)
                        End If

                        ' Builds the letter report from the FormLetterFillIn template and the
                        ' screening report's settings. It then restricts the report to the saved
                        ' notices through sqlTail and makes sure ImmunNotice is in the table list
                        ' before rebuilding the From clause.
                        Dim tmpRpt As GenericReport = clsRptList.Get_RptByName("FormLetterFillIn")
                        Call MergeRptData(tmpRpt, rptDat)
                        If rptDat Is Nothing OrElse
                                String.Compare(rptDat.Title, "Screening Notices",
                                  StringComparison.InvariantCultureIgnoreCase) = 0 Then
                            ' Keeps a custom title but turns the default plural title into the
                            ' singular letter title.
                            tmpRpt.Title = "Screening Notice"
                        Else
                            tmpRpt.Title = rptDat.Title
                        End If
                        tmpRpt.BodyText = lttr
                        tmpRpt.Destination = rptDat.Destination
                        tmpRpt.ExportFmt = rptDat.ExportFmt

                        Call SQL_Stmt_Set(tmpRpt, sqlTail)
                        tmpRpt.MainTable = "ImmunNotice"
                        If Not tmpRpt.TableList.Contains("ImmunNotice") Then
                            tmpRpt.TableList.Add("ImmunNotice")
                        End If
                        tmpRpt.sqlClause_From = New sqlItems().SQL_From(tmpRpt.TableList)

                        ' NameAddr carries today's date string for the letter.
                        tmpRpt.NameAddr = Date.Today.ToString("MM/dd/yyyy")
                        Call RunReport(tmpRpt, rptDat.callingForm, Cancelled, "")

                    End If

                End If
            End If
            ' Clears the mode 5 report data once the letter pass is done.
            rptDat = Nothing
        End If

    End Sub

End Class
