' Handles the screening side of the student information window. It decides which screening buttons
' are shown and whether the screening fields can be edited, and marks each screening tab bold or
' in the error color. It turns BMI, head lice and scoliometer results into labels by matching the
' result color against three known brushes, and it reloads the screening list for one screening
' type. It also works out a blood pressure assessment from gender, age in months, height
' percentile and the two readings. The flags setting_ScrnType and reload_screen block re-entry,
' and ShowScrnHistory rebuilds disp_ScrnRecs, which Set_ScreeningType later reads. Option Compare
' Text makes every string comparison with =, <> and Select Case in this file case-insensitive.
Option Compare Text

Imports System.Data.OleDb
Imports System.Configuration
Imports System.Windows.Threading
Imports Microsoft.VisualBasic.DateAndTime
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Input
Imports System.Windows.Media
Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.CntrlHelpers

Partial Public Class StudentInfo
    Inherits Window

#Region "SCREENING CODE    -------------------------------------------------------------------------------------------"

    ''' <summary>
    ''' Sets the add, delete and group buttons and the field access for one of three modes: "Allow",
    ''' "None" or "Group". Matching is case-insensitive, so "allow" also works. Any other value
    ''' changes nothing, but the guard flag is still set and then cleared.
    ''' </summary>
    Private Sub Set_ScreeningType(ByVal typ As String)
        ' This procedure maintains access to the add/modify screening forms and buttons
        ' so screening events and tabs for each individual are stored separately from the
        ' information on the other units

        If setting_ScrnType Then Exit Sub

        Try
            ' The flag is set inside Try, so the Finally block always clears it, even after an
            ' error. A nested call made while it is set returns at once.
            setting_ScrnType = True
            ' HasAccess is true only when the user's level for screenings is strictly above READ,
            ' so read-only users never get the add, delete or group buttons.
            Dim HasAccess As Boolean = (UserAccess.GetAccess("tSI_Screenings") > NA3_Util.UserAccess_Type.READ)
            ' newAccess also needs a selected student. With no student selected, it is False
            ' whatever the user's access level.
            Dim newAccess As Boolean = If(StudentSelected() = False, False, HasAccess)

            Select Case typ
                Case "Allow"
                    ' Since users have not needed to make data entries into screenings very many times since 2020,
                    ' I will no longer give any access except 1) Historical data viewing and 2) Patient assessment history
                    cmd_GrpInsert.Visibility = Windows.Visibility.Hidden    ' no access to bulk input forms at all!
                    ' In this mode the fields are always opened for editing. Only the add and
                    ' delete buttons depend on newAccess.
                    Set_Access_Scrns("All", True)              ' Allow access by default to all fields
                    If newAccess Then                                       ' (the default "Allow" procedure)
                        cmd_DelScrn.Visibility = Windows.Visibility.Visible ' only delete a single screening at a time
                        cmd_AddScrn.Visibility = Windows.Visibility.Visible ' add a new record
                    Else
                        cmd_DelScrn.Visibility = Windows.Visibility.Hidden
                        cmd_AddScrn.Visibility = Windows.Visibility.Hidden  ' add a new record
                    End If
                Case "None"         ' user has no ability to see add,edit,delete forms
                    ' disp_ScrnRecs holds whatever ShowScrnHistory last loaded, so b reflects the
                    ' student and screening type shown at that time.
                    Dim b As Boolean = (disp_ScrnRecs.Count > 0)
                    If HasAccess AndAlso b Then                             ' records exist
                        cmd_GrpInsert.Visibility = Windows.Visibility.Visible
                    Else
                        cmd_GrpInsert.Visibility = Windows.Visibility.Hidden
                    End If
                    ' In this mode the group button serves as an "Allow Changes" button. Its text
                    ' and tooltip are set even when it is hidden, so they are ready if a later
                    ' call shows it.
                    cmd_GrpInsert.Content = "Allow _Changes"
                    cmd_GrpInsert.ToolTip = "Click this button to allow changing a screening record."
                    Set_Access_Scrns("All", False)                           ' Disallow user edits
                    cmd_DelScrn.Visibility = Windows.Visibility.Hidden
                    If newAccess Then
                        cmd_AddScrn.Visibility = Windows.Visibility.Visible  ' allow new record but hide other forms
                    Else
                        cmd_AddScrn.Visibility = Windows.Visibility.Hidden   ' completely hide all forms
                    End If
                    ' The add button is bolded to draw attention only when the user could add
                    ' records but none exist yet. In every other case it goes back to regular
                    ' weight.
                    If HasAccess AndAlso Not b Then
                        cmd_AddScrn.FontWeight = FontWeights.Bold
                    Else
                        cmd_AddScrn.FontWeight = FontWeights.Regular
                    End If
                Case "Group"        ' user has access to screen multiple students at a time
                    ' The tab checks come first, so on the height/weight and blood pressure tabs
                    ' the fields are locked even when a teacher or grade is chosen.
                    If (tab_Scr.SelectedItem IsNot Nothing) AndAlso tab_Scr.SelectedItem.Equals(Tab_Scr_HtWt) Then
                        cmd_GrpInsert.Visibility = Windows.Visibility.Hidden ' Prevent kiddies from being manipulated in a 
                        Set_Access_Scrns("All", False)                       ' group height & weight screening session
                    ElseIf (tab_Scr.SelectedItem IsNot Nothing) AndAlso tab_Scr.SelectedItem.Equals(Tab_Scr_BP) Then
                        cmd_GrpInsert.Visibility = Windows.Visibility.Hidden ' Limit to individual screening via Advanced Filter
                        Set_Access_Scrns("All", False)                       ' due to too many errors
                    ElseIf cbo_Teacher_0.Get_cbo_SelectedText.Trim.Length > 0 AndAlso cbo_Teacher_0.Get_cbo_SelectedText.Trim <> "(All)" Then
                        ' Administrators never see the group button, even when they have more than
                        ' read access.
                        If HasAccess AndAlso Not NA_Globals.IsAdministrator Then
                            cmd_GrpInsert.Visibility = Windows.Visibility.Visible
                        Else
                            cmd_GrpInsert.Visibility = Windows.Visibility.Hidden
                        End If
                        cmd_GrpInsert.Content = "_Class Screening"
                        cmd_GrpInsert.ToolTip = "Click this button to record a screening for an entire class."
                        Set_Access_Scrns("All", True)
                        ' Reloads the history for the selected screening type. That call does
                        ' nothing if a reload is already running.
                        ShowScrnHistory(Get_ScreenTypeNum)
                    ElseIf cbo_Grade_0.Get_cbo_SelectedText.Trim.Length > 0 AndAlso cbo_Grade_0.Get_cbo_SelectedText.Trim <> "(All)" Then
                        If HasAccess AndAlso Not NA_Globals.IsAdministrator Then
                            cmd_GrpInsert.Visibility = Windows.Visibility.Visible
                        Else
                            cmd_GrpInsert.Visibility = Windows.Visibility.Hidden
                        End If
                        cmd_GrpInsert.Content = "_Grade Screening"
                        cmd_GrpInsert.ToolTip = "Click this button to record a screening for an entire grade."
                        Set_Access_Scrns("All", True)
                        ShowScrnHistory(Get_ScreenTypeNum)
                    Else
                        cmd_GrpInsert.Visibility = Windows.Visibility.Hidden     ' If the user doesn't specify a particular group: 
                        Set_Access_Scrns("All", False)                           ' Don't let him modify anything!
                    End If
                    ' Whichever branch ran, Group mode always hides the single-record add and
                    ' delete buttons.
                    cmd_DelScrn.Visibility = Windows.Visibility.Hidden
                    cmd_AddScrn.Visibility = Windows.Visibility.Hidden

            End Select

        Catch ex As Exception
            ' The handler's return value decides whether the exception goes on to the caller.
            rethrow = errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.NoRecovery, 235498, "Error setting access to screening data.", ex, "No remedy is available.", "StudentInfo:Set_ScreeningType")
            If rethrow Then Throw

        Finally
            ' Runs even after an early error, so a failed call cannot leave later calls stuck at
            ' the guard.
            setting_ScrnType = False
        End Try

    End Sub


    ''' <summary>
    ''' Sets the style of each of the nine screening tabs. A tab is bold when the student has at
    ''' least one screening of that type, and it turns brush_Error when any of those screenings is
    ''' not completed. With no screenings, every tab ends up normal weight in the general tab color.
    ''' </summary>
    Private Sub Set_TabTextWt_Scrn()                                    ' puts bold text on the tabs that are completed

        ' generic code to test several screenings at once
        Dim m_Scrns As Screenings = cur_stud.Screenz
        Dim ctr As Integer, b, bNotComp As Boolean
        b = False : bNotComp = False
        ' The loop stops at the first incomplete screening of the type, because both flags are
        ' then final. Type names must match the stored Screening_Type text except for case.
        For ctr = 0 To m_Scrns.Count - 1
            If m_Scrns(ctr).Screening_Type = "Vision" Then
                b = True
                If Not m_Scrns(ctr).Completed Then
                    bNotComp = True
                    Exit For
                End If
            End If
        Next
        ' The color is reset before each decision, so a tab that was red for the previous student
        ' does not stay red.
        Tab_Scr_Vision.Foreground = tab_SI_General.Foreground
        If b Then
            Tab_Scr_Vision.FontWeight = FontWeights.Bold
            If bNotComp Then
                Tab_Scr_Vision.Foreground = brush_Error
            End If
        Else
            Tab_Scr_Vision.FontWeight = FontWeights.Normal
        End If

        ' The same presence and completion test is repeated for each remaining type, each with its
        ' own type string and tab.
        b = False : bNotComp = False
        For ctr = 0 To m_Scrns.Count - 1
            If m_Scrns(ctr).Screening_Type = "Hearing" Then
                b = True
                If Not m_Scrns(ctr).Completed Then
                    bNotComp = True
                    Exit For
                End If
            End If
        Next
        Tab_Scr_Hearing.Foreground = tab_SI_General.Foreground
        If b Then
            Tab_Scr_Hearing.FontWeight = FontWeights.Bold
            If bNotComp Then
                Tab_Scr_Hearing.Foreground = brush_Error
            End If
        Else
            Tab_Scr_Hearing.FontWeight = FontWeights.Normal
        End If

        b = False : bNotComp = False
        For ctr = 0 To m_Scrns.Count - 1
            If m_Scrns(ctr).Screening_Type = "Ht/Wt" Then
                b = True
                If Not m_Scrns(ctr).Completed Then
                    bNotComp = True
                    Exit For
                End If
            End If
        Next
        Tab_Scr_HtWt.Foreground = tab_SI_General.Foreground
        If b Then
            Tab_Scr_HtWt.FontWeight = FontWeights.Bold
            If bNotComp Then
                Tab_Scr_HtWt.Foreground = brush_Error
            End If
        Else
            Tab_Scr_HtWt.FontWeight = FontWeights.Normal
        End If

        b = False : bNotComp = False
        For ctr = 0 To m_Scrns.Count - 1
            If m_Scrns(ctr).Screening_Type = "Spinal" Then
                b = True
                If Not m_Scrns(ctr).Completed Then
                    bNotComp = True
                    Exit For
                End If
            End If
        Next
        Tab_Scr_Spinal.Foreground = tab_SI_General.Foreground
        If b Then
            Tab_Scr_Spinal.FontWeight = FontWeights.Bold
            If bNotComp Then
                Tab_Scr_Spinal.Foreground = brush_Error
            End If
        Else
            Tab_Scr_Spinal.FontWeight = FontWeights.Normal
        End If

        b = False : bNotComp = False
        For ctr = 0 To m_Scrns.Count - 1
            If m_Scrns(ctr).Screening_Type = "Acanthosis" Then
                b = True
                If Not m_Scrns(ctr).Completed Then
                    bNotComp = True
                    Exit For
                End If
            End If
        Next
        Tab_Scr_Acanthosis.Foreground = tab_SI_General.Foreground
        If b Then
            Tab_Scr_Acanthosis.FontWeight = FontWeights.Bold
            If bNotComp Then
                Tab_Scr_Acanthosis.Foreground = brush_Error
            End If
        Else
            Tab_Scr_Acanthosis.FontWeight = FontWeights.Normal
        End If

        b = False : bNotComp = False
        For ctr = 0 To m_Scrns.Count - 1
            If m_Scrns(ctr).Screening_Type = "Head Lice" Then
                b = True
                If Not m_Scrns(ctr).Completed Then
                    bNotComp = True
                    Exit For
                End If
            End If
        Next
        Tab_Scr_HeadLice.Foreground = tab_SI_General.Foreground
        If b Then
            Tab_Scr_HeadLice.FontWeight = FontWeights.Bold
            If bNotComp Then
                Tab_Scr_HeadLice.Foreground = brush_Error
            End If
        Else
            Tab_Scr_HeadLice.FontWeight = FontWeights.Normal
        End If

        b = False : bNotComp = False
        For ctr = 0 To m_Scrns.Count - 1
            If m_Scrns(ctr).Screening_Type = "Dental" Then
                b = True
                If Not m_Scrns(ctr).Completed Then
                    bNotComp = True
                    Exit For
                End If
            End If
        Next
        Tab_Scr_Dental.Foreground = tab_SI_General.Foreground
        If b Then
            Tab_Scr_Dental.FontWeight = FontWeights.Bold
            If bNotComp Then
                Tab_Scr_Dental.Foreground = brush_Error
            End If
        Else
            Tab_Scr_Dental.FontWeight = FontWeights.Normal
        End If

        b = False : bNotComp = False
        For ctr = 0 To m_Scrns.Count - 1
            ' The stored type text for blood pressure is "Blood Press", not the tab's name.
            If m_Scrns(ctr).Screening_Type = "Blood Press" Then
                b = True
                If Not m_Scrns(ctr).Completed Then
                    bNotComp = True
                    Exit For
                End If
            End If
        Next
        Tab_Scr_BP.Foreground = tab_SI_General.Foreground
        If b Then
            Tab_Scr_BP.FontWeight = FontWeights.Bold
            If bNotComp Then
                Tab_Scr_BP.Foreground = brush_Error
            End If
        Else
            Tab_Scr_BP.FontWeight = FontWeights.Normal
        End If

        b = False : bNotComp = False
        For ctr = 0 To m_Scrns.Count - 1
            If m_Scrns(ctr).Screening_Type = "Drug" Then
                b = True
                If Not m_Scrns(ctr).Completed Then
                    bNotComp = True
                    Exit For
                End If
            End If
        Next
        Tab_Scr_drug.Foreground = tab_SI_General.Foreground
        If b Then
            Tab_Scr_drug.FontWeight = FontWeights.Bold
            If bNotComp Then
                Tab_Scr_drug.Foreground = brush_Error
            End If
        Else
            Tab_Scr_drug.FontWeight = FontWeights.Normal
        End If
        ' This drops only the local reference. The student's screening collection is left as it
        ' is.
        m_Scrns = Nothing

    End Sub

    ''' <summary>
    ''' Shows one special control for two screening type numbers: 2 shows cbo_SpinalCare and 6 shows
    ''' chk_LiceTreatment. Every other number hides both.
    ''' </summary>
    Private Sub Set4Special(ByVal scrnTyp As Integer)

        Try
            If scrnTyp = 2 Then
                cbo_SpinalCare.Visibility = Windows.Visibility.Visible
                chk_LiceTreatment.Visibility = Windows.Visibility.Hidden

            ElseIf scrnTyp = 6 Then
                cbo_SpinalCare.Visibility = Windows.Visibility.Hidden
                chk_LiceTreatment.Visibility = Windows.Visibility.Visible
            Else
                cbo_SpinalCare.Visibility = Windows.Visibility.Hidden
                chk_LiceTreatment.Visibility = Windows.Visibility.Hidden
            End If

        Catch ex As Exception
            ' Errors are written to the log only when uiTrace is set. In every case they are
            ' swallowed, so the caller never sees them.
            If uiTrace Then Logit.LogMulti("StudentInfo.Set4Special: Error - " & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Chooses the weight description label by comparing the color that Generic.Set_BMI_Clr gives
    ''' for the result with the acceptable, required and error brushes.
    ''' </summary>
    Private Sub SetBMIText(ByVal reslt As String)

        ' The Static value lasts across calls, so the "Wt_Text" setting is read only until w_Txt
        ' is non-empty, which happens on the first call. If the setting is blank, " Obese " is
        ' stored and the setting is never read again.
        Static w_Txt As String = ""
        If w_Txt.Length = 0 Then

            w_Txt = clsListParams.Value("Global", "Wt_Text").Trim
            If w_Txt.Length = 0 Then
                w_Txt = " Obese "
            Else
                ' The padding spaces match the other label texts, which all begin and end with a
                ' space.
                w_Txt = " " & w_Txt & " "
            End If
        End If
        If reslt.Trim.Length = 0 Then
            lbl_Scrn_HtWtDescr_7.Content = ""

        Else
            ' Both sides are turned into hex strings, so brushes match by color value even when
            ' they are different objects.
            Dim resColor = clsRGB.ConvertBrush2Hex(Generic.Set_BMI_Clr(reslt))
            If resColor = clsRGB.ConvertBrush2Hex(brush_Acceptable) Then
                lbl_Scrn_HtWtDescr_7.Content = " Within normal range "
            ElseIf resColor = clsRGB.ConvertBrush2Hex(brush_Required) Then
                lbl_Scrn_HtWtDescr_7.Content = " Overweight "
            ElseIf resColor = clsRGB.ConvertBrush2Hex(brush_Error) Then
                ' We have a special exception here for students with a nominal %age of 100% (rare...such as a teacher)
                If reslt.Replace("%", "").Length > 1 Then   ' Yes we need a special message for these kids 
                    ' The error color is split by the result's length once "%" is removed. For
                    ' example, "5%" becomes "5", length 1, which gives Underweight. "97%" becomes
                    ' "97", length 2, which gives w_Txt. Any result of two or more characters
                    ' takes this branch.
                    lbl_Scrn_HtWtDescr_7.Content = w_Txt
                Else                                        ' The normal uderweight message
                    lbl_Scrn_HtWtDescr_7.Content = " Underweight "
                End If
            Else
                ' A color outside the three known brushes leaves the label blank.
                lbl_Scrn_HtWtDescr_7.Content = ""
            End If
        End If

    End Sub

    ''' <summary>
    ''' Maps the head lice result color to a message and a label background (green, khaki or coral).
    ''' A blank result or an unknown color gives an empty label with a transparent background.
    ''' </summary>
    Private Sub SetHeadLiceText(ByVal reslt As String)

        If reslt.Trim.Length = 0 Then
            lbl_Scrn_HLDescr.Content = ""
            lbl_Scrn_HLDescr.Background = Brushes.Transparent
        Else
            Dim resColor = clsRGB.ConvertBrush2Hex(Generic.Set_HeadLice_Clr(reslt))
            If resColor = clsRGB.ConvertBrush2Hex(brush_Acceptable) Then
                lbl_Scrn_HLDescr.Content = " Within normal limits "
                lbl_Scrn_HLDescr.Background = Brushes.LightGreen
            ElseIf resColor = clsRGB.ConvertBrush2Hex(brush_Required) Then
                lbl_Scrn_HLDescr.Content = " Continue to observe "
                lbl_Scrn_HLDescr.Background = Brushes.Khaki
            ElseIf resColor = clsRGB.ConvertBrush2Hex(brush_Error) Then
                lbl_Scrn_HLDescr.Content = " Referral recommended "
                lbl_Scrn_HLDescr.Background = Brushes.LightCoral
            Else
                lbl_Scrn_HLDescr.Content = ""
                lbl_Scrn_HLDescr.Background = Brushes.Transparent
            End If
        End If

    End Sub

    ''' <summary>
    ''' Maps the scoliometer result color to a category message. It colors both the label text and
    ''' the combo background.
    ''' </summary>
    Private Sub SetScoliometerText(ByVal reslt As String)

        ' "N/A" in any letter case is treated like a blank result. The category text is cleared
        ' and the combo background reset, but the label's foreground is left as it was.
        If reslt.Trim.Length = 0 OrElse String.Compare(reslt, "N/A", True) = 0 Then
            lbl_SpinalCat.Content = ""
            cbo_Scoliometer.Background = Brushes.Transparent
        Else
            Dim resColor = clsRGB.ConvertBrush2Hex(Generic.Set_Spinal_Clr(reslt))
            If resColor = clsRGB.ConvertBrush2Hex(brush_Acceptable) Then
                lbl_SpinalCat.Content = " Within normal limits "
                lbl_SpinalCat.Foreground = brush_Acceptable
                cbo_Scoliometer.Background = brush_Acceptable
            ElseIf resColor = clsRGB.ConvertBrush2Hex(brush_Required) Then
                lbl_SpinalCat.Content = " Rescreen in 6-12 months "
                ' The middle category uses Orange rather than brush_Required for both the label
                ' and the combo.
                lbl_SpinalCat.Foreground = Brushes.Orange
                cbo_Scoliometer.Background = Brushes.Orange
            ElseIf resColor = clsRGB.ConvertBrush2Hex(brush_Error) Then
                lbl_SpinalCat.Content = " Referral recommended "
                lbl_SpinalCat.Foreground = brush_Error
                cbo_Scoliometer.Background = brush_Error
            Else
                lbl_SpinalCat.Content = ""
                lbl_SpinalCat.Foreground = Brushes.Transparent
                cbo_Scoliometer.Background = Brushes.Transparent
            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds disp_ScrnRecs for the current student and one screening type. It then clears any
    ''' selection and shows the first record, or passes -1 when there are none. It also adjusts the
    ''' disposition checkbox, the group button and the add button to match.
    ''' </summary>
    Private Sub ShowScrnHistory(ByVal typ As Integer)

        ' scrName is set before Try so the error message can use it. It stays empty if the name
        ' lookup itself fails.
        Dim scrName As String = ""                  ' doesn't try to display screenings that have not been defined
        ' Skipped during startup or shutdown, and while a reload is already running. This also
        ' blocks reloads set off by the display updates below.
        If StartUp_Shutdown OrElse reload_screen Then Exit Sub

        reload_screen = True
        Try
            Me.Cursor = Cursors.Wait
            scrName = Get_ScreenTypeName(typ)
            disp_ScrnRecs = New dispScrnRecs(cur_stud, scrName)

            ' The checkbox is hidden only when a student is selected and has no records. With no
            ' student selected, it stays visible.
            If disp_ScrnRecs.Count() = 0 AndAlso StudentSelected() Then         ' disallow disposition clicks if there are no saved screening records
                chk_Disposition_2.Visibility = Visibility.Hidden
            Else
                chk_Disposition_2.Visibility = Visibility.Visible
            End If

            disp_ScrnRecs.deSelectAll()
            ' Index 0 selects the first record, and -1 stands for "no record" when the list is
            ' empty.
            Dim i = If(0 < disp_ScrnRecs.Count(), 0, -1)
            Set_Screening(i)

            ' The group button is changed only when it is already visible and a student is
            ' selected. With no records it is hidden, and the add button is bolded if it is
            ' visible.
            If cmd_GrpInsert.Visibility = Visibility.Visible AndAlso StudentSelected() Then
                ' 2-22-18: Logic changed back to allowing edits for an individual even if screening records exist for a group
                If disp_ScrnRecs.Count() > 0 Then
                    cmd_GrpInsert.Visibility = Visibility.Visible
                Else
                    cmd_GrpInsert.Visibility = Visibility.Hidden
                    cmd_AddScrn.FontWeight = If(cmd_AddScrn.Visibility = Visibility.Visible, FontWeights.Bold, FontWeights.Regular)
                End If
            End If

        Catch ex As Exception
            rethrow = errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.Disp_Dbase_Info, 235374, "Error displaying " & scrName & " screening data in grid.",
                                                  ex, "No remedy is available.", "StudentInfo:ShowScrnHistory")
            If rethrow Then Throw

        Finally
            ' Restores the cursor and clears the reload flag even when loading fails, so later
            ' reloads are not blocked.
            Me.Cursor = Cursors.Arrow
            reload_screen = False

        End Try

    End Sub

    ''' <summary>
    ''' Returns BPs.Assessment_No for the "Combined" result, or 0 when gender, age, height
    ''' percentile or the readings are not enough. It is ByRef because a missing screening date is
    ''' overwritten with today. When updateForm is False, only the number is worked out and no
    ''' control is touched.
    ''' </summary>
    Private Function Update_BP_Stats(ByRef scrn As Screening, Optional updateForm As Boolean = True) As Integer

        Dim pct_Ht As Double
        Dim pct_Wt As Double
        ' Assigning to the function name sets the default result, so every path that does not
        ' reach the assessment returns 0.
        Update_BP_Stats = 0         ' Silly statement to avoid a compiler warning

        ' Validate some of the basic information needed to detect or predict a Blood Pressure Evaluation
        Dim _diast As Double = 0
        Dim _systl As Double = 0
        Dim systl As String = ""
        Dim diast As String = ""
        Dim _Gndr As String
        Dim _BP_Age As Integer = 0, _Age_Mos As Integer, scr_ID As Integer
        Dim HasBPrecord As Boolean = False      ' Validose to see if there is any indication of a BP screening 

        ' Splits the stored value into systolic and diastolic text. Each part is then turned into
        ' a Double.
        BP_Parse(scrn.Screening_Value, systl, diast)
        _systl = ParseDbl(systl)   ' Doublizes them
        _diast = ParseDbl(diast)
        ' Upper-casing means "m" and "f" are accepted. Any other gender leaves _BP_Age at 0.
        _Gndr = cur_stud.Gender.ToUpper

        If _Gndr = "M" OrElse _Gndr = "F" Then          ' Check to see if student has a valid gender
            ' Birth dates before this threshold count as unknown, and then no age is worked out.
            If cur_stud.Date_of_Birth >= #1/3/1900# Then ' and somewhat legitimate age (so all elements are present to make assessments & calculations)
                If scrn.Screening_Date < #1/3/1900# Then scrn.Screening_Date = Date.Today
                ' Dates before the threshold also count as missing, so they are replaced with
                ' today before the age is worked out.
                _Age_Mos = Calc_Age(cur_stud.Date_of_Birth, scrn.Screening_Date) ' Calc the student's age in # of months
                ' Integer division drops the extra months. For example, 125 months gives 10 years,
                ' and the label shows "10y, 5m" through Mod 12.
                _BP_Age = _Age_Mos \ 12     ' Truncated division ops the extra months and gives us BP age: 3-18 
                ' Clamps the age. For example, 30 months gives 2, which becomes 0 (too young), and
                ' 230 months gives 19, which becomes 18. _Age_Mos keeps the true value, so that
                ' label reads "18y, 2m".
                If _BP_Age < 3 Then _BP_Age = 0 Else If _BP_Age > 18 Then _BP_Age = 18
                ' True only when the gender is M or F, the birth date is valid and the clamped age
                ' is between 3 and 18.
                HasBPrecord = (_BP_Age > 0)
            End If
        End If
        If updateForm Then
            ' An age of 0 covers a bad gender, a bad birth date and a child under 3. _Age_Mos is
            ' still 0 when no age could be worked out, which is how "unknown age" is told apart
            ' from "too young".
            If _BP_Age = 0 Then

                If _Gndr <> "M" And _Gndr <> "F" Then
                    lbl_BP_GndrAge.Foreground = Brushes.LightCoral
                    If _Age_Mos = 0 Then        ' Note that the age defaults to zero for all odd ages and those too young for a 'ganeral' BP test
                        lbl_BP_GndrAge.Content = "Unknown gender and age"
                    Else
                        lbl_BP_GndrAge.Content = "Unknown gender and too young"
                    End If
                Else
                    If _Gndr = "M" Then
                        lbl_BP_GndrAge.Foreground = Brushes.LightCoral
                        If _Age_Mos = 0 Then        ' Note that the age defaults to zero for all odd ages and those too young for a 'ganeral' BP test
                            lbl_BP_GndrAge.Content = "Male of unknown age"
                        Else
                            lbl_BP_GndrAge.Content = "Male, too young"
                        End If
                    Else
                        lbl_BP_GndrAge.Foreground = Brushes.LightCoral
                        If _Age_Mos = 0 Then        ' Note that the age defaults to zero for all odd ages and those too young for a 'ganeral' BP test
                            lbl_BP_GndrAge.Content = "Female of unknown age"
                        Else
                            lbl_BP_GndrAge.Content = "Female, too young"
                        End If
                    End If
                End If
                lbl_BP_Assess.Content = ""
                ' Format "###" turns 0 into an empty string, so missing readings show as blank
                ' boxes.
                txt_BloodPress_0.Text = _systl.ToString("###")
                txt_BloodPress_1.Text = _diast.ToString("###")
                ' Leaves before any percentile lookup. When updateForm is False there is no early
                ' return, but HasBPrecord is then False, so the result is still 0.
                Return 0                    ' Not enough information to determine height percentile
            End If

            If _Gndr <> "M" And _Gndr <> "F" Then
                lbl_BP_GndrAge.Content = "Unknown gender, age " & _BP_Age.ToString & "y, " & (_Age_Mos Mod 12).ToString & "m"
                lbl_BP_GndrAge.Foreground = Brushes.LightCoral
            ElseIf _Gndr = "M" Then
                lbl_BP_GndrAge.Content = "Male, age " & _BP_Age.ToString & "y, " & (_Age_Mos Mod 12).ToString & "m"
                lbl_BP_GndrAge.Foreground = cmd_AddScrn.Foreground
            Else
                lbl_BP_GndrAge.Content = "Female, age " & _BP_Age.ToString & "y, " & (_Age_Mos Mod 12).ToString & "m"
                lbl_BP_GndrAge.Foreground = cmd_AddScrn.Foreground
            End If

            txt_BloodPress_0.Text = _systl.ToString.MakeZeroBlank
            txt_BloodPress_1.Text = _diast.ToString.MakeZeroBlank
            ' Backgrounds go back to white before any assessment, so an old assessment color never
            ' stays when the new one cannot be worked out.
            txt_BloodPress_0.Background = Brushes.White
            txt_BloodPress_1.Background = Brushes.White
            lbl_BP_Assess.Content = ""
        End If

        If HasBPrecord Then
            ' Reads the height percentile from this screening. If it is 0, the closest "Ht/Wt"
            ' screening is used instead (range argument 365), and -1 means none was found.
            scrn.HtWtParse(True, pct_Ht, pct_Wt)
            If pct_Ht = 0 Then
                scr_ID = cur_stud.Screenz.GetClosestScreening(scrn.Screening_Date, 365, "Ht/Wt")
                If scr_ID > -1 Then cur_stud.Screenz(scr_ID).HtWtParse(False, pct_Ht, pct_Wt)
            End If

            ' The assessment runs only when the height percentile is above 24. A value of 24 or
            ' less, or none at all, leaves the result at 0 and the boxes white.
            If pct_Ht > 24 Then ' We have enough information to assess only if this value is known
                ' If the height is too small, then leave the block alone!
                ' If the evaluation is run when we don't have enough information then this procedure is set up 
                '   to return values that make the evaluation benign.
                If _systl > 10 AndAlso _diast > 10 Then                     ' This is an important safety check that prevents the NIH BP percentile table from returning zero

                    ' The lookup object is created on first use and reused on later calls.
                    If BPs Is Nothing Then BPs = New BloodPressures
                    ' CInt rounds to the nearest whole number, with ties going to the even number.
                    ' For example, 118.6 becomes 119 and 118.5 becomes 118.
                    Dim BPres As Integer = BPs.Assessment_Percentiles(_Gndr, _BP_Age, pct_Ht, CInt(_systl), CInt(_diast))
                    ' The number is always returned. The box colors and the assessment text are
                    ' applied only when the form is being updated.
                    Update_BP_Stats = BPs.Assessment_No(BPres, "Combined")
                    If updateForm Then
                        txt_BloodPress_0.Background = BPs.Assessment_Color(BPres, "Combined")
                        txt_BloodPress_1.Background = txt_BloodPress_0.Background
                        lbl_BP_Assess.Content = BPs.Assessment_Text(BPres)
                    End If
                End If
            End If
        End If

    End Function


#End Region


End Class
