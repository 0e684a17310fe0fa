Option Compare Text

Imports System.Deployment.Application
Imports System.IO
Imports System.Reflection
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports Microsoft.Win32
Imports NAV4_DBAcc
Imports DorvaLor
Partial Module Generic
    '*** 05/20/23
    '*** changed return data type to int.
    '*** now returns index of matching item, a value of -1 indicates no match.

    Function Set_NurseInitials(ByRef cbo As ComboBox, ByRef usrLst As NA_Users, ByVal schlNo As Short, ByVal inits As String) As Integer
        ' Public entry point; starting with the flag False allows exactly one search outside this
        ' school's list.
        Return Set_NurseInitials(cbo, usrLst, schlNo, inits, False)
    End Function

    '****************************************************************************************
    '* This procedure sets the combobox based on the Initials passed in 
    '* if the Initials are not in the combobox to begin with it will attempt
    '* to find the nurse in any of the schools and add it to the combobox.  
    ' If the Nurse is otuside this school it will display the user name as the 
    '* first 
    '* Param -> An object of combobox type in ToDo Form ( cbo ) 
    '*          the Initials of the nurse to be set
    '*          Optional recurs flag if we are attempting to find the nurse in a different school
    '*  Returns -> index of the selected item, -1 if none
    '***************************************************************************************
    Private Function Set_NurseInitials(ByRef cbo As ComboBox, ByRef usrLst As NA_Users, schlNo As Short, ByVal inits As String, recurs As Boolean) As Integer

        '** nothing selected
        Dim ndx, len, cboNdx As Integer
        Dim comboString As String
        Dim cbo_usr As NA_User

        ' -1 is both the "nothing selected" index given to the combo box and the no-match return
        ' value.
        cboNdx = -1

        Try


            ' A Nothing value throws here, and the handler below then returns -1 without changing
            ' the selection.
            inits = inits.Trim

            len = inits.Length

            ' Blank initials clear the selection rather than matching the first item, since every
            ' string starts with an empty prefix.
            If len = 0 Then
                cbo.SelectedIndex = cboNdx
                Return cboNdx
            End If

            For ndx = 0 To cbo.Items.Count - 1
                ' Every item must be a ComboBoxItem; any other item type throws here and the whole
                ' call returns -1.
                comboString = CType(cbo.Items(ndx), ComboBoxItem).Content.ToString
                ' Padding to len + 1 stops Substring from throwing on items shorter than the
                ' initials, so only the leading len characters are compared. Example: with "AB",
                ' the item "ABC - ..." gives "AB" and matches, and the item "A" gives "A " and
                ' does not. The first matching item wins.
                comboString = comboString.PadRight(len + 1, CChar(" ")).Substring(0, len)

                ' Check to see if the Initails is in the combo box items
                If String.Compare(comboString, inits, StringComparison.InvariantCultureIgnoreCase) = 0 Then    ' This nurse is in this school
                    cboNdx = ndx
                    cbo.SelectedIndex = cboNdx
                    Return cboNdx
                End If
            Next ndx

            ' The second pass never searches other schools, so the recursive call below always
            ' ends even if the added item fails to match.
            If recurs Then  ' If we've been here before, just set it to nothing
                cbo.SelectedIndex = cboNdx
            Else
                '* Now if no initials are found in this school try and find it in any school

                cbo_usr = usrLst.Find_Rec_Anywhere(schlNo, inits)
                ' now check to see if we found the user
                If String.Compare(cbo_usr.Initials, inits, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                    ' see if there is anything in the combo box list
                    ' if there isn't just add the initials to the list
                    ' if there is something check the last item
                    ' if it contains the initals and school # remove
                    ' the initails of this user from the list because it
                    ' is already there.  Otherwise keep it to add later
                    ' and as part of this selection
                    If cbo.Items.Count = 0 Then
                        ' The new item starts with the initials, so the prefix test above finds it
                        ' on the recursive pass.
                        comboString = cbo_usr.Initials & " - " &
                                        cbo_usr.User_Name & " [" &
                                        cbo_usr.School_No.ToString & "]"

                    Else
                        ' The last item's text decides which format the added entry uses.
                        comboString = CType(cbo.Items.Item(cbo.Items.Count - 1), ComboBoxItem).Content.ToString()
                        ' Five trailing spaces keep Substring(0, 5) from throwing on short text. A
                        ' "-" in the first five characters selects the format that includes the
                        ' user name.
                        If (comboString & "     ").Substring(0, 5).Contains("-") Then
                            comboString = cbo_usr.Initials & " - " &
                                            cbo_usr.User_Name & " [" &
                                            cbo_usr.School_No.ToString & "]"
                        Else
                            ' This is the short form with initials and school number only.
                            comboString = cbo_usr.Initials & " -  [" &
                                            cbo_usr.School_No.ToString & "]"
                        End If
                    End If

                    ' now add this person to the list
                    CntrlHelpers.Add_cbo_Item(cbo, comboString, cbo_usr.School_No)

                    ' now call ourself to pick this user now that they are in the list
                    cboNdx = Set_NurseInitials(cbo, usrLst, schlNo, inits, True)
                Else

                    '* Nothing selected
                    cbo.SelectedIndex = cboNdx
                End If
            End If

        Catch ex As Exception
            ' Errors are only logged, and only when tracing is on. The caller sees whatever index
            ' was reached, usually -1.
            If uiTrace Then Logit.LogMulti("Generic.Set_NurseInitials: Error - " & ex.Message)
        End Try

        ' This holds -1 or the index chosen by the recursive pass.
        Return cboNdx


    End Function

    Function Set_BMI_Clr(ByRef pctile As String) As SolidColorBrush
        ' "%" is stripped so "85%" and "85" read the same.
        Dim pctVal As Decimal = CDec(SharedFns.ParseDbl(pctile.Trim.Replace("%", ""), 0))

        ' AndAlso binds tighter than OrElse, so this reads (0..5) or (95..100). Because the first
        ' test wins, the shared edges 5 and 95 land here, and 85 lands in the Required band below.
        If pctVal >= 0 AndAlso pctVal <= 5 _
                OrElse pctVal >= 95 AndAlso pctVal <= 100 Then
            Return brush_Error
        ElseIf pctVal >= 85 AndAlso pctVal <= 95 Then
            ' Example: 85 through 94.9 gives Required, and 4.9 gives Error.
            Return brush_Required
        ElseIf pctVal >= 5 AndAlso pctVal <= 85 Then
            Return brush_Acceptable
        End If

        ' Values below 0 or above 100 match no band and show gray.
        Return clsRGB.ConvertHex2Brush("#FF808080")
    End Function

    ''' <summary>
    ''' These are the same bands as Set_BMI_Clr with stock brushes, so change both together.
    ''' </summary>
    Function Set_BMI_BrushClr(ByRef pctile As String) As Brush
        Dim pctVal As Decimal = CDec(SharedFns.ParseDbl(pctile.Trim.Replace("%", ""), 0))

        If pctVal >= 0 AndAlso pctVal <= 5 _
                OrElse pctVal >= 95 AndAlso pctVal <= 100 Then
            Return Brushes.LightCoral
        ElseIf pctVal >= 85 AndAlso pctVal <= 95 Then
            Return Brushes.Khaki
        ElseIf pctVal >= 5 AndAlso pctVal <= 85 Then
            Return Brushes.LightGreen
        End If

        Return Brushes.Gray
    End Function

    ''' <summary>
    ''' Bands from the outside in: 0-5 and 95-100 Error, 5-10 and 90-95 salmon, 10-25 and 75-90
    ''' Required, 25-75 Acceptable. Each shared edge goes to the outer band, so 10 is salmon, 25 is
    ''' Required and 92 is salmon.
    ''' </summary>
    Function Set_HtWt_Clr(ByRef pctile As String) As SolidColorBrush
        '*******************************************************************************
        '** 06/16/10 Changed color definition.
        '*******************************************************************************
        '** changed to LightSalmon instead of Peru.
        Dim pctVal As Decimal = CDec(SharedFns.ParseDbl(pctile.Trim.Replace("%", ""), 0))

        If pctVal >= 0 AndAlso pctVal <= 5 _
                OrElse pctVal >= 95 AndAlso pctVal <= 100 Then
            Return brush_Error

        ElseIf pctVal >= 5 AndAlso pctVal <= 10 OrElse pctVal >= 90 AndAlso pctVal <= 95 Then
            Return clsRGB.ConvertHex2Brush("#FFFFA07A")

        ElseIf pctVal >= 10 AndAlso pctVal <= 25 OrElse pctVal >= 75 AndAlso pctVal <= 90 Then
            Return brush_Required

        ElseIf pctVal >= 25 AndAlso pctVal <= 75 Then
            Return brush_Acceptable

        End If

        ' Values below 0 or above 100 show gray.
        Return clsRGB.ConvertHex2Brush("#FF808080")
    End Function

    ''' <summary>
    ''' These are the same bands as Set_HtWt_Clr with stock brushes, so keep the two in step.
    ''' </summary>
    Function Set_HtWt_BrushClr(ByRef pctile As String) As Brush
        '*******************************************************************************
        '** 06/16/10 Changed color definition.
        '*******************************************************************************
        '** Returns a Brush rather than a SolidColorBrush.
        Dim pctVal As Decimal = CDec(SharedFns.ParseDbl(pctile.Trim.Replace("%", ""), 0))

        If pctVal >= 0 AndAlso pctVal <= 5 _
                OrElse pctVal >= 95 AndAlso pctVal <= 100 Then
            Return Brushes.LightCoral

        ElseIf pctVal >= 5 AndAlso pctVal <= 10 OrElse pctVal >= 90 AndAlso pctVal <= 95 Then
            Return Brushes.LightSalmon

        ElseIf pctVal >= 10 AndAlso pctVal <= 25 OrElse pctVal >= 75 AndAlso pctVal <= 90 Then
            Return Brushes.Khaki

        ElseIf pctVal >= 25 AndAlso pctVal <= 75 Then
            Return Brushes.LightGreen

        End If

        Return Brushes.Gray
    End Function

    Function Set_HeadLice_Clr(ByRef xtraInfo As String) As SolidColorBrush
        Dim val As String
        val = "Y"

        '** 03/25/21 See if there are enough characters to process
        '*** 04/06/21 Debug HL comparisons
        If xtraInfo.Length < 4 Then Return brush_Acceptable

        ' Option Compare Text makes "y" match as well. A "Y" in the 2nd, 3rd or 4th character
        ' gives Error; a "Y" in the 1st only gives Required. Example: "YNNN" gives Required and
        ' "NNYN" gives Error.
        If val = xtraInfo.Substring(3, 1) Then
            Return brush_Error
        ElseIf val = xtraInfo.Substring(2, 1) Then
            Return brush_Error
        ElseIf val = xtraInfo.Substring(1, 1) Then
            Return brush_Error
        ElseIf val = xtraInfo.Substring(0, 1) Then
            Return brush_Required
        Else
            Return brush_Acceptable

        End If
    End Function

    '** 06/19/13 New function to set column colors
    Function Set_Spinal_Clr(degree As String) As SolidColorBrush
        degree = degree.Trim

        ' A blank degree counts as acceptable, but non-numeric text is flagged.
        If degree.Length = 0 Then
            Return brush_Acceptable
        ElseIf Not IsNumeric(degree) Then
            Return brush_Error

        Else
            ' CInt rounds half to even, so "6.5" becomes 6 (Required) and "4.5" becomes 4
            ' (Acceptable).
            Dim val As Integer = CInt(degree)

            ' 7 and up gives Error, 5-6 gives Required, and 4 or less gives Acceptable, negatives
            ' included.
            If val > 6 Then
                Return brush_Error
            ElseIf val > 4 Then
                Return brush_Required
            Else
                Return brush_Acceptable
            End If

        End If

    End Function

    Sub Set_Alarms(studKey As Integer)

        Dim Index As Integer = 0
        Dim formLoc As Integer
        Dim stdr As SqlClient.SqlDataReader = Nothing

        Dim strt, prvNm, name, fnd As String
        Dim sNo As Integer
        Dim dt, prvDt, cutoffDt As Date
        Dim alrm As String

        Dim medNm As String
        Dim medKy As Integer

        Dim scrnType As String

        Dim alrmLst As List(Of String)

        SafeNativeMethods.Do_Events()

        '** Get out if running test school (999)
        If Lcl_School.School_No = 999 Then Return

        '** Initialize.
        alrmLst = New List(Of String)

        Try
            ' Index records how far the run got, so the error message below can name the failing
            ' section.
            Index = 1

            '***** VISIT LOG

            cutoffDt = DateTime.Today.AddDays(-29)
            strt = "Select v.Student_Key, v.Visit_Date, v.Visit_No, s.Last_Name,"
            strt &= " s.First_Name, s.Middle_Initial, v.ShortDescrip"
            strt &= " From Visit_Log as v (Nolock) Left Join Students as s (Nolock)"
            strt &= " On v.Student_Key = s.Student_Key"
            strt &= " Right Join vwHighest_RevNo as r (Nolock)"
            strt &= " On v.Student_Key = r.Stud_Key And"
            strt &= " v.Visit_No = r.Vst_no And v.Revision_No = r.Rev_no"
            strt &= " Where v.On_Going = 1"
            strt &= " And v.Student_Key <> " & Lcl_School.School_No.ToString
            strt &= " And " & allSchls.SQLStmt_Schools("v")
            strt &= " And v.Revision_No = r.Rev_No"

            '*** Revision 6.3.08
            If studKey > 0 Then strt &= " And v.Student_Key = " & studKey.ToString

            ' Only visits dated after today minus 29 days are kept.
            strt &= " And v.Visit_Date > " & GenDB.Prep_Fld(cutoffDt)
            strt &= " Order By s.Last_Name, s.First_Name, s.Middle_Initial,"
            strt &= " v.Student_Key, v.Visit_Date"
            stdr = DB_Access.Run_SQL_Select(NA_Globals.DBType, strt)
            Index = 2

            '** Loop through the visits.
            fnd = ""
            If stdr.HasRows Then
                Do While stdr.Read

                    ' Dates on or before 1/3/1900 mean "no date" here and in the medicine queries.
                    dt = GenDB.CatchNullD(stdr, 1)

                    '** Ignore empty item.
                    If dt > #1/3/1900# Then

                        ' The text lists the date, then the short description if there is one.
                        alrm = "On-Going condition [" & dt.ToShortDateString & "]"
                        strt = GenDB.CatchNullC(stdr, 6).Trim()
                        If strt.Length > 0 Then alrm &= " " & strt

                        '*** 09/25/22 Add visit number to be used for a memo
                        sNo = GenDB.CatchNullS(stdr, 2)
                        Dim vstStudKey = GenDB.CatchNullI(stdr, 0)

                        '*** 12/04/20 Improve on-going visit specificity
                        '** Use a key string to see if we've already created it.
                        strt = vstStudKey.ToString & "|" & sNo.ToString

                        '** Now, see if we've already created the same date entry.
                        If Not ("?" & fnd).Contains("?" & strt & "?") Then
                            fnd &= strt & "?"

                            '** And flag old.
                            '*** Started with 28, expired in 29 (matters if Sunday, not enough time).
                            If dt < DateTime.Today.AddDays(-26) Then strt &= "*"

                            name = SharedFns.Bld_Name(GenDB.CatchNullC(stdr, 3), GenDB.CatchNullC(stdr, 4), GenDB.CatchNullC(stdr, 5), False)

                            alrm = name & ": " & alrm

                            '** 12/04/20 Added vstStudKey for adding memo
                            strt = "V" & strt & "|" & alrm
                            ' The first field is column 0 (student key) and the second is column 2
                            ' (visit number). A "*" after them flags visits older than 26 days.
                            alrmLst.Add(strt)
                            SafeNativeMethods.Do_Events()

                        End If

                    End If

                Loop
            End If
            ' The reader is closed before stdr is reused for the next query. The Finally block
            ' closes it again.
            DB_Access.CloseDataReader(stdr)
            Index = 3


            '******* SCREENINGS
            '** Due within the next week; if it's already past, don't show
            '** it.. i.e. <15 days after upcoming Saturday we'll show it.
            '** Example - you just did the screening; date should be this
            '** upcoming Saturday.
            '*** If we've gone past the next Saturday (20%), then don't show it except
            '*** to the last week of school.
            If studKey < 1 AndAlso SharedFns.Get_RecentStartDate().AddDays(7) < DateTime.Today Then
                '####*** 02/16/10 Revise to look for either an incomplete screening (with date) or unsatisfied referral.
                strt = "Select scr.Student_Key, scr.Screening_Type, scr.Screening_Date,"
                ' Screenings are searched only when no single student is asked for and the recent
                ' start date is more than a week past.
                strt &= " std.Last_Name, std.First_Name, std.Middle_Initial,"
                strt &= " scr.Referred, scr.Completed, scr.Screening_Measure"
                strt &= " From Students as std (Nolock)"
                strt &= " Right Join Screenings as scr (Nolock)"
                strt &= " On std.Student_Key = scr.Student_Key"
                strt &= " Where std.Last_Name IS NOT NULL"

                '*** Revision 12/27/18
                '*** We need one record that's prior to the first Saturday.
                '*** Search for it.
                fnd = GenDB.Prep_Fld(SharedFns.Get_RecentStartDate())

                ' Only screenings after the recent start date are considered.
                strt &= " And scr.Screening_Date > " & fnd
                ' A screening must be at least 7 days old before it raises a reminder.
                cutoffDt = DateTime.Today.AddDays(-7)
                strt &= " And " & allSchls.SQLStmt_Schools("std")
                strt &= " Order By std.Last_Name, std.First_Name, std.Middle_Initial,"
                ' Newest first within student, type and measure, so the first row of each group is
                ' the latest screening. The test at "formLoc <> sNo" depends on this order.
                strt &= " scr.Student_Key, scr.Screening_Type, scr.Screening_Measure, scr.Screening_Date desc"

                stdr = DB_Access.Run_SQL_Select(NA_Globals.DBType, strt)
                Index = 6

                '** Loop through the screenings.
                '*** 05/23/12 Changed to ignore multiples - take latest.
                formLoc = -1
                ' These sentinels make the first row always count as a new group.
                prvNm = "Initialized"
                If stdr.HasRows Then
                    Do While stdr.Read
                        dt = GenDB.CatchNullD(stdr, 2)
                        '** Ignore empty item.
                        If dt > #1/3/1900# Then
                            sNo = GenDB.CatchNullI(stdr, 0)

                            strt = GenDB.CatchNullC(stdr, 1).Trim

                            '** 08/29/21 Apply measurement
                            If strt = "Vision" Then
                                ' Vision and Hearing carry their measure in the name, so different
                                ' measures form separate groups.
                                strt &= "(" & GenDB.CatchNullC(stdr, 8).Trim & ")"
                            ElseIf strt = "Hearing" Then
                                strt &= "(" & GenDB.CatchNullC(stdr, 8).Trim & "dB)"
                                '** New code to fix EarlyVision - 05/02/19
                            ElseIf strt = "Blood Press" Then
                                strt = "Blood Pressure"
                            Else
                                '** other screening types
                                '** NONE
                            End If

                            '** Only take the first unless either student key is
                            '** different or screening type is different.

                            '** 05/20/10 Ignore previous current-- because we
                            '** no longer display them - except to display overdue
                            '** notifications.  So, if we list a screening for a,
                            '** and this has an up and upcoming screening, only list
                            '** the latest one.  Once it becomes overdue, we'll start
                            '** showing it again.
                            If formLoc <> sNo OrElse
                                    prvNm <> strt Then
                                ' The group is marked as seen before the date test. If the latest
                                ' screening is under a week old, older rows of that group are
                                ' skipped as well.
                                formLoc = sNo
                                prvNm = strt

                                '** Ignore if in future.
                                '*** 04/07/11 Ignore if it hasn't really started this year
                                If dt <= cutoffDt Then

                                    '** Ignore it if referral made, etc.
                                    '*** 02/20/10 Unless referral is still open (and not completed)
                                    If GenDB.CatchNullB(stdr, 6) OrElse
                                            Not GenDB.CatchNullB(stdr, 7) Then
                                        ' A reminder is raised only when there is a referral or
                                        ' the screening is not completed.
                                        alrm = sNo.ToString & "|" & prvNm
                                        scrnType = dt.ToShortDateString

                                        ' 2. Open vision referral from 3/12/2018
                                        '** 02/21/17 Improved text
                                        If GenDB.CatchNullB(stdr, 6) AndAlso
                                                Not GenDB.CatchNullB(stdr, 7) Then
                                            ' Referred and incomplete gives "Open ... referral".
                                            ' Incomplete only gives "Incomplete ... screening".
                                            ' Referred and completed leaves the text empty, so
                                            ' nothing is added.
                                            scrnType = "Open " & strt & " referral from " & scrnType
                                        ElseIf Not GenDB.CatchNullB(stdr, 7) Then
                                            scrnType = "Incomplete " & strt & " screening from " & scrnType
                                        Else
                                            scrnType = ""
                                        End If
                                        If scrnType.Length > 0 Then
                                            name = SharedFns.Bld_Name(GenDB.CatchNullC(stdr, 3), GenDB.CatchNullC(stdr, 4), GenDB.CatchNullC(stdr, 5), False)
                                            scrnType = name & ": " & scrnType
                                            ' The second field is the screening name, not a
                                            ' number.
                                            alrm = "S" & alrm & "|" & scrnType
                                            alrmLst.Add(alrm)
                                        End If

                                    End If
                                    '** END 02/20/10

                                End If ' End 4/7/11
                            End If
                            SafeNativeMethods.Do_Events()

                        End If

                    Loop
                End If
                DB_Access.CloseDataReader(stdr)

            End If

            Index = 7

            '***** LOW MEDICATIONS
            '** Start here.
            '*** 06/28/19 Added check for brought_date.
            '*** 01/24/21 left out Med_Key
            '*** 05/06/21 Revised to use accurate start & current levels using MedDoses table.
            '*** Also differentiate out on-going medicines (aka updates).
            strt = "Select std.Student_Key, lst.Med_Code,"
            strt &= " std.Last_Name, std.First_Name, std.Middle_Initial,"
            ' Start and current levels are summed per student and medicine code.
            strt &= " Sum(med.Start_Level) as strt, Sum(med.Current_Level) as crnt"
            strt &= " From (Students as std (Nolock)"
            strt &= " Right Join MedTrack as med (Nolock)"
            strt &= " On std.Student_Key = med.Student_Key)"
            strt &= " Left Join MedDoses as dos (Nolock)"
            strt &= " On med.Student_Key = dos.Student_Key And med.Med_Key = dos.Med_Key And med.Med_No = dos.Med_No"
            strt &= " Left Join MedsList as lst (Nolock)"
            strt &= " On med.Med_Key = lst.Med_Key"
            strt &= " Where med.Start_Level > 0 And med.Current_Level > 0"
            strt &= " And (med.Expiration_Date >= " & GenDB.Prep_Fld(DateTime.Today)
            ' A blank expiration date (before 1/3/1900) keeps the medicine in the list.
            strt &= " Or med.Expiration_Date < " & GenDB.Prep_Fld(#1/3/1900#) & ")"
            strt &= " And (dos.EndDate >= " & GenDB.Prep_Fld(DateTime.Today)
            strt &= " Or dos.EndDate < " & GenDB.Prep_Fld(#1/3/1900#) & ")"
            '** Make sure we at least have a last name.
            strt &= " And std.Last_Name IS NOT NULL"
            '** Single student
            If studKey > 0 Then strt &= " And std.Student_Key = " & studKey.ToString
            strt &= " And " & allSchls.SQLStmt_Schools("std")
            strt &= " Group By std.Student_Key, lst.Med_Code,"
            strt &= " std.Last_Name, std.First_Name, std.Middle_Initial"
            ' Adding .1 to the divisor avoids division by zero. Example: start 20, current 2 gives
            ' 2/20.1 = 0.0995, which is low; current 3 gives 0.149, which is not.
            strt &= " Having (Sum(med.Current_Level)/(Sum(med.Start_Level) + .1)) <= .1"
            strt &= " Order By std.Last_Name, std.First_Name, std.Middle_Initial,"
            strt &= " std.Student_Key, lst.Med_Code"


            '** Set up.
            stdr = DB_Access.Run_SQL_Select(NA_Globals.DBType, strt)
            Index = 8

            '** Loop through the low meds.
            If stdr.HasRows Then
                Do While stdr.Read
                    sNo = GenDB.CatchNullI(stdr, 0)
                    ' Medicine reminders always carry 0 as the second field.
                    strt = sNo.ToString & "|0"
                    name = "Low Meds:" & GenDB.CatchNullC(stdr, 1).Trim
                    medNm = SharedFns.Bld_Name(GenDB.CatchNullC(stdr, 2), GenDB.CatchNullC(stdr, 3), GenDB.CatchNullC(stdr, 4), False)
                    name = medNm & ": " & name
                    alrm = "M" & strt & "|" & name
                    alrmLst.Add(alrm)

                    SafeNativeMethods.Do_Events()
                Loop
            End If
            DB_Access.CloseDataReader(stdr)
            Index = 9

            '***** EXPIRING BY SCHEDULE
            '** 05/05/21 Do this instead.
            alrm = GenDB.Prep_Fld(DateTime.Today)
            ' The expiry window runs from today to today plus 28 days, inclusive. These two
            ' strings are reused as SQL date literals below.
            name = GenDB.Prep_Fld(DateTime.Today.AddDays(28))

            '*** 07/01/19 Added check for brought_date.
            '*** 01/06/21 left out Med_Key
            '*** 05/04/21 Changed to use meddoses end dates rather than trackings.
            '*** Also added med.brought_date to header as this is needed for any with same
            '*** end date.  Tried but not useful for just one end date since some might
            '*** not have a quantity out yet.  This will pick up the most recent brought date
            '*** 07/29/21 Added more meds to list of meds being looked at.
            '*** To do that, we need to remove the level checks.
            strt = "Select Distinct std.Student_Key, lst.Med_Code,"
            strt &= " std.Last_Name, std.First_Name, std.Middle_Initial,"
            ' This takes the latest expiration per student, medicine code and brought date.
            strt &= " med.Brought_Date, Max(med.Expiration_Date)"
            strt &= " From (Students as std (Nolock)"
            strt &= " Right Join MedTrack as med (Nolock)"
            strt &= " On std.Student_Key = med.Student_Key)"
            strt &= " Left Join MedDoses as dos (Nolock)"
            strt &= " On med.Student_Key = dos.Student_Key And med.Med_Key = dos.Med_Key And med.Med_No = dos.Med_No"
            strt &= " Left Join MedsList as lst (Nolock)"
            strt &= " On med.Med_Key = lst.Med_Key"
            '*** 08/13/21 Added no-future check - not difference seen yet
            strt &= " Where med.Brought_Date < GetDate()"
            '*** 05/04/21 - Add 28-days to all tests.  Then select out
            '*** at the end on the Having
            '*** 08/13/21 Added med.Expiration_Date to the and's
            strt &= " And (med.Expiration_Date >= " & alrm
            strt &= " Or med.Expiration_Date < " & GenDB.Prep_Fld(#1/3/1900#) & ")"
            strt &= " And (dos.EndDate >= " & alrm
            strt &= " Or dos.EndDate < " & GenDB.Prep_Fld(#1/3/1900#) & ")"
            '** Make sure we at least have a last name.
            strt &= " And std.Last_Name IS NOT NULL"
            '** Single student
            If studKey > 0 Then strt &= " And std.Student_Key = " & studKey.ToString
            strt &= " And " & allSchls.SQLStmt_Schools("std")
            strt &= " Group By std.Student_Key, lst.Med_Code, std.Last_Name,"
            strt &= " std.First_Name, std.Middle_Initial, med.Brought_Date"
            '*** Now apply select here
            strt &= " Having Max(med.Expiration_Date) Between " & alrm & " and " & name
            strt &= " Order By std.Last_Name, std.First_Name, std.Middle_Initial,"
            ' Latest expiration first, so only the first row per student and code is used. The
            ' prvNm test below skips the rest.
            strt &= " std.Student_Key, lst.Med_Code, Max(med.Expiration_Date) desc"


            '** Set up.
            stdr = DB_Access.Run_SQL_Select(NA_Globals.DBType, strt)

            Index = 10

            '** Loop through the possibly expiring meds.
            '*** MedTracks
            prvNm = "StartUp"
            If stdr.HasRows Then
                Do While stdr.Read
                    sNo = GenDB.CatchNullI(stdr, 0)
                    medNm = sNo.ToString & "|" & GenDB.CatchNullC(stdr, 1).Trim
                    '** Ignore same values
                    If prvNm <> medNm Then
                        prvNm = medNm

                        prvDt = GenDB.CatchNullD(stdr, 5)
                        dt = GenDB.CatchNullD(stdr, 6)

                        '*** 10/5/23 use datetime type so don't need to use dt
                        '*** use new functions to compare the days overall, but then use 
                        '*** time string code when actually putting into list.
                        Dim dd = dt.Subtract(prvDt)

                        ' The span from brought date to expiration sets the lead time. Spans of
                        ' 0-9 days list within 5 days of expiry, 10-19 within 10, and 20 or more
                        ' within 14. Example: brought on the 1st and expiring on the 15th is a
                        ' 14-day span, so it is listed once 10 or fewer days remain. A negative
                        ' span is left out.
                        Select Case dd.Days
                            Case < 0
                                '*** Error condition of some sort - exclude from the list
                            Case 0 To 9
                                If dt.Subtract(DateTime.Today).Days > 5 Then
                                    ' don't list
                                Else
                                    formLoc = GenDB.CatchNullI(stdr, 0)
                                    medKy = formLoc
                                    ' Column 0 is the student key. The three Case branches build
                                    ' identical entries and differ only in lead time.
                                    alrm = medKy.ToString & "|0"
                                    '*** 09/16/20 Added current date out one month (or rather the partial)
                                    scrnType = "Expiring Meds:" & GenDB.CatchNullC(stdr, 1).Trim &
                                            " expires " & dt.ToString("M/dd/yy")
                                    '*** 3/10/12 Flag unless expired more than 3 days ago.
                                    If dt > DateTime.Today.AddDays(-3) Then alrm &= "*"
                                    name = SharedFns.Bld_Name(GenDB.CatchNullC(stdr, 2), GenDB.CatchNullC(stdr, 3), GenDB.CatchNullC(stdr, 4), False)
                                    name = name & ": " & scrnType
                                    alrm = "M" & alrm & "|" & name
                                    alrmLst.Add(alrm)
                                    SafeNativeMethods.Do_Events()
                                End If
                            Case 10 To 19
                                If dt.Subtract(DateTime.Today).Days > 10 Then
                                    ' don't list
                                Else
                                    formLoc = GenDB.CatchNullI(stdr, 0)
                                    medKy = formLoc
                                    alrm = medKy.ToString & "|0"
                                    '*** 09/16/20 Added current date out one month (or rather the partial)
                                    scrnType = "Expiring Meds:" & GenDB.CatchNullC(stdr, 1).Trim &
                                            " expires " & dt.ToString("M/dd/yy")
                                    '*** 3/10/12 Flag unless expired more than 3 days ago.
                                    If dt > DateTime.Today.AddDays(-3) Then alrm &= "*"
                                    name = SharedFns.Bld_Name(GenDB.CatchNullC(stdr, 2), GenDB.CatchNullC(stdr, 3), GenDB.CatchNullC(stdr, 4), False)
                                    name = name & ": " & scrnType
                                    alrm = "M" & alrm & "|" & name
                                    alrmLst.Add(alrm)
                                    SafeNativeMethods.Do_Events()
                                End If
                            Case >= 20
                                If dt.Subtract(DateTime.Today).Days > 14 Then
                                    ' don't list
                                Else
                                    formLoc = GenDB.CatchNullI(stdr, 0)
                                    medKy = formLoc
                                    alrm = medKy.ToString & "|0"
                                    '*** 09/16/20 Added current date out one month (or rather the partial)
                                    scrnType = "Expiring Meds:" & GenDB.CatchNullC(stdr, 1).Trim &
                                            " expires " & dt.ToString("M/dd/yy")
                                    '*** 3/10/12 Flag unless expired more than 3 days ago.
                                    If dt > DateTime.Today.AddDays(-3) Then alrm &= "*"
                                    name = SharedFns.Bld_Name(GenDB.CatchNullC(stdr, 2), GenDB.CatchNullC(stdr, 3), GenDB.CatchNullC(stdr, 4), False)
                                    name = name & ": " & scrnType
                                    alrm = "M" & alrm & "|" & name
                                    alrmLst.Add(alrm)
                                    SafeNativeMethods.Do_Events()
                                End If
                        End Select
                    End If
                Loop
            End If
            ' The last reader stays open until the Finally block closes it.
            Index = 11

            '** USE WHAT WE FOUND.
            If alrmLst.Count > 0 Then

                '** See if we already have this form open.
                formLoc = CntrlHelpers.Get_Form_Index("ToDo_Clock")
                Dim fm As ToDo_Clock

                If formLoc = -1 Then
                    fm = New ToDo_Clock()
                Else
                    fm = CType(My.Application.Windows(formLoc), ToDo_Clock)
                End If

                '** 06/20/21 Add exception handler
                Try
                    For i As Integer = 0 To alrmLst.Count - 1
                        ' Each entry goes through the form's default "Add" property one at a time.
                        fm("Add") = alrmLst(i)
                    Next i
                Catch ex As Exception
                    ' A failure stops the loop, so entries after it are not added. A single error
                    ' entry in the same format is added instead.
                    fm("Add") = "E0|1|Error: Error loading notifications!"
                End Try
            End If
            SafeNativeMethods.Do_Events()
            Index = 12

            Return

        Catch ex As Exception
            ' The error is reported without a prompt, and the handler decides whether it
            ' propagates.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.DoNoPrompt, 235335,
                    "Error adding alarms to Nic/Noc clock (location = " & Index.ToString & ").",
                    ex, "No remedy is available.", "StartUp:Set_Alarms")
            If rethrow Then Throw
            Return

        Finally
            ' This closes the reader left open by the last query or by an exception part way
            ' through.
            DB_Access.CloseDataReader(stdr)

        End Try
    End Sub

    '******************************************************************
    '* Fuction to set the registry values on this machine
    '* Params -> nothing
    '* Returns -> nothing
    '*******************************************************************
    Sub SetRegistryValues()
        Dim thePath As String = ""
        Dim theNewPath As String = ""
        ' The same timestamp is used for both install dates.
        Dim todaysDate As String = DateTime.Now.ToString("yyyy/MM/dd hh:mm:ss")

        Dim regKey As RegistryKey = Nothing

        Try

            ' don't change registry values on network deployed machines
            ' 11/28/2017
            If ApplicationDeployment.IsNetworkDeployed Then Return

            ' Opened writable because missing values are written below.
            regKey = Registry.CurrentUser.OpenSubKey("NursesAideXP\\System\\", True)

            ' A missing key is created so the first run can fill it.
            If regKey Is Nothing Then regKey = Registry.CurrentUser.CreateSubKey("NursesAideXP\\System\\")

            ' "N/A" marks a value that does not exist yet. Existing non-blank values are never
            ' overwritten.
            theNewPath = regKey.GetValue("PgmLocation", "N/A").ToString

            If theNewPath.Length = 0 OrElse theNewPath = "N/A" Then
                ' get the path that we are currently executing in
                thePath = My.Application.Info.DirectoryPath

                ' doctor path
                thePath = thePath.Replace("\bin", "").Replace("\Debug", "")
                ' String.Replace is case-sensitive whatever Option Compare Text says, and it
                ' removes each match anywhere in the path. Example: "C:\Prog\bin\Debug" becomes
                ' "C:\Prog", and then gets a trailing "\".
                thePath = thePath.Replace("\Support", "")

                ' make sure path terminates with a \
                If Not thePath.EndsWith("\") Then thePath &= "\"

                ' set the value in registy
                regKey.SetValue("PgmLocation", thePath)
            Else
                ' A stored program path wins, and the data path below is derived from it.
                thePath = theNewPath
            End If

            ' The data location is derived from the program path, which is either the stored value
            ' or the one just computed.
            theNewPath = regKey.GetValue("DataLocation", "N/A").ToString
            If theNewPath.Length = 0 OrElse theNewPath = "N/A" Then
                ' get the data directory based upon our progam file location
                theNewPath = Share_Rpts.GetDataDir(thePath)

                ' set the value in registy
                regKey.SetValue("DataLocation", theNewPath)
            End If

            theNewPath = regKey.GetValue("PgmInstallDate", "N/A").ToString
            If theNewPath.Length = 0 OrElse theNewPath = "N/A" Then
                ' Install dates are written once and kept on later runs.
                regKey.SetValue("PgmInstallDate", todaysDate)
            End If

            theNewPath = regKey.GetValue("DataInstallDate", "N/A").ToString
            If theNewPath.Length = 0 OrElse theNewPath = "N/A" Then
                regKey.SetValue("DataInstallDate", todaysDate)
            End If
        Catch ex As Exception
            ' Any failure only shows a message. Values written before it stay in the registry.
            MessageBox.Show(ex.Message, "Error Setting Registry Values", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)

        Finally
            If regKey IsNot Nothing Then regKey.Close()
        End Try
    End Sub

End Module
