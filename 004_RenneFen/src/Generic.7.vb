' Fills in default screening fields and hides tabs on three forms according to the user's access
' rights. SetScrnTemplate fills blank measure, value and extra fields with per-type defaults,
' reading some from clsListParams "Global" entries with hard-coded fallbacks, and writes the
' result into the Screening it was given. Each SetTabLevelAccess overload asks
' UserAccess.GetAccess about a fixed set of tab keys and removes every tab whose level is NONE.
' Each overload returns True when at least one checked key grants access, or when an exception is
' caught. Option Compare Text makes the string comparisons here, including Select Case, ignore
' case.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Windows
Imports System.Linq
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices.Marshal
Imports System.Reflection
Imports NAV4_DBAcc


Partial Module Generic

    ''' <summary>
    ''' Because meas, valu and xtra are ByVal, the defaults chosen here reach the caller only
    ''' through scrn. None of them may be Nothing, since each is trimmed before it is tested.
    ''' </summary>
    Public Function SetScrnTemplate(ByRef scrn As Screening, ByVal TypNam As String, ByVal meas As String, ByVal valu As String, ByVal xtra As String) As Screening
        ' Any unmatched type, in any casing, takes the Case Else branch, which only defaults valu
        ' to "Pass" and leaves meas and xtra as given.
        Select Case TypNam
            Case "Vision"
                If meas.Trim.Length = 0 Then meas = "Far"
                ' A Color test clears the value and leaves xtra untouched, so no acuity or chart
                ' default is applied.
                If meas = "Color" Then
                    valu = ""
                Else
                    If valu.Trim.Length = 0 Then
                        ' The configured default acuity is trimmed, and "20/20" is used if the
                        ' setting is blank.
                        valu = clsListParams.Value("Global", "Vision_Acuity").Trim
                        If valu.Length = 0 Then valu = "20/20"
                    End If
                    ' A single acuity is turned into a colon-separated pair. For example, "20/40"
                    ' becomes "20/40:20/40", while a value that already has a colon is kept as it
                    ' is.
                    If Not valu.Contains(":") Then valu = valu & ":" & valu
                    If xtra.Trim.Length = 0 Then
                        ' The eye chart default comes from configuration, with "Snellen" used when
                        ' the setting is empty.
                        xtra = clsListParams.Value("Global", "Eye_Chart").Trim
                        If xtra.Length = 0 Then xtra = "Snellen"
                    End If
                End If
            Case "Hearing"
                If meas.Trim.Length = 0 Then
                    ' The measure holds the dB level as text, defaulting to "20" when neither the
                    ' caller nor configuration supplies one.
                    meas = clsListParams.Value("Global", "db_Level").Trim
                    If meas.Length = 0 Then meas = "20"
                End If
                If valu.Trim.Length = 0 Then
                    ' The blank value is built from the global mask, two characters per mask
                    ' position. For example, mask "YNY" gives "YY..YY", and under Option Compare
                    ' Text a lowercase "y" also counts as "Y".
                    Dim mask As String = NA_Globals.Hearing_Test_Mask
                    valu = ""
                    For ii As Integer = 0 To mask.Length - 1
                        If mask.Substring(ii, 1) = "Y" Then
                            valu &= "YY"
                        Else
                            valu &= ".."
                        End If
                    Next
                End If
            Case "Spinal"
                If meas.Trim.Length = 0 Then meas = "Scoliometer"
                ' The extra info is ObsrvMaxNo "N" characters, so an ObsrvMaxNo of 3 gives "NNN".
                If xtra.Trim.Length = 0 Then xtra = New String("N"c, ObsrvMaxNo)
                If valu.Trim.Length = 0 Then valu = "N/A"
            Case "Acanthosis"
                If meas.Trim.Length = 0 Then meas = "Visual"
                If valu.Trim.Length = 0 Then valu = "0"
            Case "Dental"
                If meas.Trim.Length = 0 Then meas = "Visual"
                If valu.Trim.Length = 0 Then valu = "Pass"
                If xtra.Trim.Length = 0 Then     'no extra...
                End If
            Case "Head Lice"
                If meas.Trim.Length = 0 Then meas = "Visual"
                If valu.Trim.Length = 0 Then valu = "Pass"
                If xtra.Trim.Length = 0 Then xtra = New String("N"c, ObsrvMaxNo)
            Case Else
                If valu.Trim.Length = 0 Then valu = "Pass"
        End Select
        ' All four fields are assigned every time, so any earlier contents of scrn are replaced.
        ' Screening_Type keeps the caller's casing of TypNam, not the casing of the Case label it
        ' matched.
        With scrn
            .Screening_Type = TypNam
            .Screening_Measure = meas
            .Screening_Value = valu
            .ExtraInfo = xtra
        End With
        Return scrn
    End Function
    ''' <summary>
    ''' Checks nine admin access keys in turn and removes each tab whose level is NONE. The result
    ''' is True when any key grants access, so the caller knows at least one tab remains.
    ''' </summary>
    Public Function SetTabLevelAccess(ByRef frm As Admin) As Boolean
        Dim setFocus As Boolean = False
        Try
            If uiTrace Then Logit.LogMulti("Generic:SetTabLevelAccess(Admin)-Entering")
            ' With no tab items there is nothing to filter, so the method returns False without
            ' making any GetAccess calls.
            If frm.tab_Admin.Items Is Nothing OrElse frm.tab_Admin.Items.Count = 0 Then
                If uiTrace Then Logit.LogMulti("Generic:SetTabLevelAccess(Admin)-Exiting due to no tab pages")
                Return False
            End If
            ' Each check is independent and removes its tab by object reference, so the order of
            ' these blocks does not affect which tabs survive.
            If UserAccess.GetAccess("tADM_School") = NA3_Util.UserAccess_Type.NONE Then
                frm.tab_Admin.Items.Remove(frm.tab_Admin_SchoolInfo)
            Else : setFocus = True
            End If
            If UserAccess.GetAccess("tADM_Staff") = NA3_Util.UserAccess_Type.NONE Then
                frm.tab_Admin.Items.Remove(frm.tab_Admin_Staff)
            Else : setFocus = True
            End If
            If UserAccess.GetAccess("tADM_System") = NA3_Util.UserAccess_Type.NONE Then
                frm.tab_Admin.Items.Remove(frm.tab_Admin_SystemMaint)
            Else : setFocus = True
            End If

            If UserAccess.GetAccess("tADM_Immunizations") = NA3_Util.UserAccess_Type.NONE Then
                frm.tab_Admin.Items.Remove(frm.tab_Admin_Immunz)
            Else : setFocus = True
            End If
            If UserAccess.GetAccess("tADM_Lists") = NA3_Util.UserAccess_Type.NONE Then
                frm.tab_Admin.Items.Remove(frm.tab_Admin_Lists)
            Else : setFocus = True
            End If
            If UserAccess.GetAccess("tADM_Reports") = NA3_Util.UserAccess_Type.NONE Then
                frm.tab_Admin.Items.Remove(frm.tab_Admin_Reports)
            Else : setFocus = True
            End If
            If UserAccess.GetAccess("tADM_Selections") = NA3_Util.UserAccess_Type.NONE Then
                frm.tab_Admin.Items.Remove(frm.tab_Admin_Selections)
            Else : setFocus = True
            End If
            If UserAccess.GetAccess("tADM_GroupChanges") = NA3_Util.UserAccess_Type.NONE Then
                frm.tab_Admin.Items.Remove(frm.tab_Admin_GrpChanges)
            Else : setFocus = True
            End If
            If UserAccess.GetAccess("tADM_Colors") = NA3_Util.UserAccess_Type.NONE Then
                frm.tab_Admin.Items.Remove(frm.tab_Admin_Colors)
            Else : setFocus = True
            End If

            If uiTrace Then Logit.LogMulti("Generic:SetTabLevelAccess(Admin)-Exiting with return value = " & setFocus.ToString)
        Catch ex As Exception
            ' When an exception is caught, True is returned. Tabs removed before the failure stay
            ' removed, and the later checks are skipped.
            If uiTrace Then Logit.LogMulti("Generic.SetTabLevelAccess[Admin]: Error - " & ex.Message)
            setFocus = True
        End Try
        Return setFocus
    End Function
    ''' <summary>
    ''' This overload has no empty-collection guard, unlike the Admin version. It logs each removal
    ''' when uiTrace is on.
    ''' </summary>
    Public Function SetTabLevelAccess(ByRef frm As StudentInfo) As Boolean
        Dim setFocus As Boolean = False
        Try
            If uiTrace Then Logit.LogMulti("Generic.SetTabLevelAccess(StudentInfo): Entering with Access Level = '" & UserAccess.AccessLevel & "'.")
            If UserAccess.GetAccess("tSI_General") = NA3_Util.UserAccess_Type.NONE Then
                frm.tab_SI.Items.Remove(frm.tab_SI_General)
                If uiTrace Then Logit.LogMulti("Generic.SetTabLevelAccess(StudentInfo): Removing tab 'General'.")
            Else : setFocus = True
            End If
            If UserAccess.GetAccess("tSI_Contacts") = NA3_Util.UserAccess_Type.NONE Then
                frm.tab_SI.Items.Remove(frm.tab_SI_Contacts)
                If uiTrace Then Logit.LogMulti("Generic.SetTabLevelAccess(StudentInfo): Removing tab 'Contacts'.")
            Else : setFocus = True
            End If
            If UserAccess.GetAccess("tSI_Visits") = NA3_Util.UserAccess_Type.NONE Then
                frm.tab_SI.Items.Remove(frm.tab_SI_Visits)
                If uiTrace Then Logit.LogMulti("Generic.SetTabLevelAccess(StudentInfo): Removing tab 'Visits'.")
            Else : setFocus = True
            End If
            If UserAccess.GetAccess("tSI_Medications") = NA3_Util.UserAccess_Type.NONE Then
                frm.tab_SI.Items.Remove(frm.tab_SI_Medications)
                If uiTrace Then Logit.LogMulti("Generic.SetTabLevelAccess(StudentInfo): Removing tab 'Medications'.")
            Else : setFocus = True
            End If
            If UserAccess.GetAccess("tSI_Alerts") = NA3_Util.UserAccess_Type.NONE Then
                ' The Alerts access key controls the tab_SI_Alerts2 tab.
                frm.tab_SI.Items.Remove(frm.tab_SI_Alerts2)
                If uiTrace Then Logit.LogMulti("Generic.SetTabLevelAccess(StudentInfo): Removing tab 'Alerts'.")
            Else : setFocus = True
            End If
            If UserAccess.GetAccess("tSI_Immunizations") = NA3_Util.UserAccess_Type.NONE Then
                frm.tab_SI.Items.Remove(frm.tab_SI_Immunizations)
                If uiTrace Then Logit.LogMulti("Generic.SetTabLevelAccess(StudentInfo): Removing tab 'Immunizations'.")
            Else : setFocus = True
            End If
            If UserAccess.GetAccess("tSI_Screenings") = NA3_Util.UserAccess_Type.NONE Then
                frm.tab_SI.Items.Remove(frm.tab_SI_Screenings)
                If uiTrace Then Logit.LogMulti("Generic.SetTabLevelAccess(StudentInfo): Removing tab 'Screenings'.")
            Else : setFocus = True
            End If
            If UserAccess.GetAccess("tSI_Procedures") = NA3_Util.UserAccess_Type.NONE Then
                frm.tab_SI.Items.Remove(frm.tab_SI_Procedures)
                If uiTrace Then Logit.LogMulti("Generic.SetTabLevelAccess(StudentInfo): Removing tab 'Procedures'.")
            Else : setFocus = True
            End If
            ' Comments access only affects the return value. No tab is removed for it, so a user
            ' with Comments access alone still gets True.
            If UserAccess.GetAccess("tSI_Comments") <> NA3_Util.UserAccess_Type.NONE Then
                setFocus = True
            End If
            If UserAccess.GetAccess("tSI_IHPs") = NA3_Util.UserAccess_Type.NONE Then
                frm.tab_SI.Items.Remove(frm.tab_SI_IHPs)
                If uiTrace Then Logit.LogMulti("Generic.SetTabLevelAccess(StudentInfo): Removing tab 'IHPs'.")
            Else : setFocus = True
            End If

            If UserAccess.GetAccess("tSI_Documents") = NA3_Util.UserAccess_Type.NONE Then
                frm.tab_SI.Items.Remove(frm.tab_SI_Documents)
                If uiTrace Then Logit.LogMulti("Generic.SetTabLevelAccess(StudentInfo): Removing tab 'Documents'.")
            Else : setFocus = True
            End If

        Catch ex As Exception
            If uiTrace Then Logit.LogMulti("Generic.SetTabLevelAccess[StudentInfo]: Error - " & ex.Message)
            ' As in the Admin overload, an error forces True, leaving the caller to set focus even
            ' if tab filtering stopped partway.
            setFocus = True
        End Try
        Return setFocus
    End Function
    ''' <summary>
    ''' Checks three visit tabs and also sets whether the visit-info command is enabled.
    ''' </summary>
    Public Function SetTabLevelAccess(ByRef frm As Visits) As Boolean
        Dim setFocus As Boolean = False
        Try
            ' The visit-info command is enabled only at WRITE level on tCV_Record, so any lower
            ' level that is not NONE keeps the Record tab but disables this command.
            frm.cmd_VisitInfo.IsEnabled = UserAccess.GetAccess("tCV_Record") = NA3_Util.UserAccess_Type.WRITE
            If UserAccess.GetAccess("tCV_Today") = NA3_Util.UserAccess_Type.NONE Then
                frm.tab_Visits.Items.Remove(frm.tab_Visits_Todays)
            Else : setFocus = True
            End If
            If UserAccess.GetAccess("tCV_LookUp") = NA3_Util.UserAccess_Type.NONE Then
                frm.tab_Visits.Items.Remove(frm.tab_Visits_LookUp)
            Else : setFocus = True
            End If
            ' tCV_Record is queried a second time here. Its tab is removed only at NONE, which is
            ' stricter than the WRITE test that controls the command.
            If UserAccess.GetAccess("tCV_Record") = NA3_Util.UserAccess_Type.NONE Then
                frm.tab_Visits.Items.Remove(frm.tab_Visits_Record)
            Else : setFocus = True
            End If
        Catch ex As Exception
            ' Unlike the other overloads, this one writes no entry or exit trace, only this error
            ' trace.
            If uiTrace Then Logit.LogMulti("Generic.SetTabLevelAccess[Visits]: Error - " & ex.Message)
            setFocus = True
        End Try
        Return setFocus
    End Function

End Module
