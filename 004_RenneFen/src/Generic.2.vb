' Shared helpers for the WPF screens: they size, find and refresh DataGrid rows and cells; fill
' combo boxes and list views from the medication list and INI-backed lists; find open windows; and
' format SSNs, phone numbers, doses and blood-pressure colors. They also build the screening,
' grade and student-picture lookups. Most routines read global lists such as MedsLst_All,
' IHPsLst_All and ProcsLst_All, or query the database through DB_Access, and each returns its own
' result. The only state kept between calls is the cached BloodPressures table in bpLookup. Option
' Compare Text makes every =, <>, Select Case and Like comparison in this file case-insensitive.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Configuration
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media
Imports NAV4_DBAcc
Imports NAV4_DBAcc.CntrlHelpers
Imports NAV4_DBAcc.SharedFns
Imports RenneFen.ProjStuf
Imports DorvaLor

Partial Module Generic

    ''' <summary>
    ''' Applies saved column widths to a grid, picking the setting string by the grid's name.
    ''' Unknown names leave sWidths empty, so the grid keeps its current widths.
    ''' </summary>
    Public Sub dg_Config_Set(dg As DataGrid, nam As String)
        'Column widths are read from the app-level *.config file -
        '<applicationSettings>
        '... other stuff ...
        '         <setting Name="nam" serializeAs="String">
        '          <value>34|34|34|34|34|34|34</value>
        '         </setting>
        '... other stuff ...
        '</applicationSettings>
        Dim sWidths As String = ""                  'width values

        ' The match is case-insensitive because of Option Compare Text, so "admin_DG_immreqs"
        ' finds the same setting.
        Select Case nam
            Case "Admin_dg_ImmReqs"
                sWidths = My.Settings.Admin_dg_ImmReqs
            Case "StudentInfo_dg_AA2_Descrip"
                sWidths = My.Settings.StudentInfo_dg_AA2_Descrip
            Case "StudentInfo_dg_AA2s"
                sWidths = My.Settings.StudentInfo_dg_AA2s
            Case "StudentInfo_dg_IHPs"
                sWidths = My.Settings.StudentInfo_dg_IHPs
            Case "StudentInfo_dg_Imms"
                sWidths = My.Settings.StudentInfo_dg_Imms
            Case "StudentInfo_dg_MedDose"
                sWidths = My.Settings.StudentInfo_dg_MedDose
            Case "StudentInfo_dg_MedTrack"
                sWidths = My.Settings.StudentInfo_dg_MedTrack
            Case "StudentInfo_dg_Procs"
                sWidths = My.Settings.StudentInfo_dg_Procs
            Case "StudentInfo_dg_ScrnHist"
                sWidths = My.Settings.StudentInfo_dg_ScrnHist
            Case "StudentInfo_dg_Spinal"
                sWidths = My.Settings.StudentInfo_dg_Spinal
            Case "DaysMedsProcs_dg_MedProcs"
                sWidths = My.Settings.DaysMedsProcs_dg_MedProcs
            Case Else

        End Select
        ' Example: "34|50||NaN|80" on a three-column grid sets column 0 to 34 and column 1 to 50.
        ' It leaves column 2 alone because an empty entry is not numeric, and it never reaches the
        ' last two entries.
        sWidths = sWidths.Trim
        If sWidths.Length > 0 Then
            Dim orig_widths() As String = sWidths.Split("|"c)
            Dim uB As Integer = orig_widths.GetUpperBound(0)
            ' Limits the loop to the columns that exist. Extra widths are ignored, and columns
            ' with no width entry keep theirs.
            If dg.Columns.Count <= uB Then uB = dg.Columns.Count - 1
            For k = 0 To uB
                If IsNumeric(orig_widths(k)) Then
                    ' CInt cannot convert NaN, so a width saved as NaN is skipped. Under text
                    ' comparison "nan" is skipped too.
                    If orig_widths(k) <> "NaN" Then
                        ' CInt rounds fractional widths, so "34.6" becomes 35.
                        dg.Columns(k).Width = CInt(orig_widths(k))
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Returns Nothing when the row index is out of range, when the row or its cells presenter
    ''' cannot be produced, or when the cell is still not generated after one scroll attempt.
    ''' Callers must check for Nothing.
    ''' </summary>
    Public Function dg_GetCell(ByRef dgGrid As DataGrid_SpedUp, nRow As Integer, nCol As Integer) As DataGridCell
        If nRow < 0 OrElse nRow >= dgGrid.Items.Count Then Return Nothing
        Dim row = dg_GetRow(dgGrid, nRow)
        If row Is Nothing Then Return Nothing

        ' presenter is visual child of row
        Dim presenter As DataGridCellsPresenter = Nothing
        ' The cells presenter inside the row hosts the generated DataGridCell containers, one per
        ' column index.
        presenter = dg_GetVisualChild2(row)
        If presenter Is Nothing Then Return Nothing

        ' cell is visual child of presenter
        Dim cell As DataGridCell = TryCast(presenter.ItemContainerGenerator.ContainerFromIndex(nCol), DataGridCell)
        ' With column virtualization an offscreen cell has no container yet. Scrolling the row and
        ' column into view asks the grid to create it, and then the lookup is retried once.
        If cell Is Nothing Then
            ' cells might be virtualized, so scroll them into view
            dgGrid.ScrollIntoView(dgGrid.Items(nRow), dgGrid.Columns(nCol))
            cell = TryCast(presenter.ItemContainerGenerator.ContainerFromIndex(nCol), DataGridCell)
        End If

        Return cell
    End Function

    ''' <summary>
    ''' Returns the row container for an item index, or Nothing for an out-of-range index.
    ''' </summary>
    Public Function dg_GetRow(ByRef dgGrid As DataGrid_SpedUp, nRow As Integer) As DataGridRow
        If nRow < 0 OrElse nRow >= dgGrid.Items.Count Then Return Nothing

        ' row might be virtualized, so scroll it into view
        Dim row As DataGridRow = TryCast(dgGrid.ItemContainerGenerator.ContainerFromIndex(nRow), DataGridRow)
        ' A virtualized row has no container until it is laid out on screen. Layout is updated,
        ' the item is scrolled into view, and the generator is asked again.
        If row Is Nothing Then
            dgGrid.UpdateLayout()
            dgGrid.ScrollIntoView(dgGrid.Items(nRow))
            row = CType(dgGrid.ItemContainerGenerator.ContainerFromIndex(nRow), DataGridRow)
        End If

        Return row
    End Function

    ''' <summary>
    ''' The Static flag is one value shared by every grid passed in. A refresh asked for while
    ''' another is running is skipped, not queued.
    ''' </summary>
    Public Sub dg_Refresh(ByRef dgGrid As DataGrid_SpedUp)
        'Need to guard multi-threaded access to this routine
        Static refreshBusy As Boolean = False
        If Not refreshBusy Then
            Try
                refreshBusy = True
                ' Committing first keeps the pending edit. The cancel that follows then only
                ' closes the editing state, and Items.Refresh does not run against a row still in
                ' edit.
                dgGrid.CommitEdit()  ' Must commit whatever occured in here
                dgGrid.CancelEdit()  ' Kill row drop down, marks (in-edit) row as committed 
                dgGrid.Items.Refresh()
            Catch ex As Exception
                ' Errors are logged and swallowed, so callers see no failure. The Finally always
                ' clears the flag so later refreshes can run.
                Share_Rpts.Put2LogFile("Generic.dg_Refresh: Error - " & ex.Message)
            Finally
                refreshBusy = False
            End Try
        End If
    End Sub

    Public Sub EnterTextViaSpeech(ByRef txtBox As TextBox)

        ' A failed speech entry is logged and shown, and the text is left unchanged.
        Try
            ' The dialog is seeded with the box's text and caret position. After Show returns, its
            ' text and caret are copied back into the box.
            Dim new_su As New clsSpeech2Txt
            ' A TextBox's MaxLength of 0 means no limit, which the dialog takes as its largest length.
            new_su.MaxLength = If(txtBox.MaxLength = 0, 32768, txtBox.MaxLength)
            new_su.Text = txtBox.Text
            new_su.caretLocation = txtBox.SelectionStart

            new_su.Show()

            txtBox.Text = new_su.Text
            txtBox.SelectionStart = new_su.caretLocation
        Catch ex As Exception
            Put2LogFile("Generic.EnterTextViaSpeech: " & ex.Message)
            ShowMsg("Speech entry could not be completed." & CRLF & ex.Message, "Speech Entry Error")
        End Try

    End Sub

    ''' <summary>
    ''' Default fill: all medications regardless of prescription type, with dot-prefixed codes
    ''' hidden.
    ''' </summary>
    Public Sub Fill_MedsList(ByRef ctrl As ComboBox)
        Fill_MedsList(ctrl, -999, True)
    End Sub

    ''' <summary>
    ''' Example: prescrip = -1 keeps meds whose Prescription is anything but 1. prescrip = 1 keeps
    ''' only Prescription = 1.
    ''' </summary>
    Public Sub Fill_MedsList(ByRef ctrl As ComboBox, prescrip As Short, hideSome As Boolean)
        'If hideSome is True, any meds with Med_Code that begins with "." will be excluded.
        'If prescrip = -999   then do not filter by Prescription value
        '            =   0    then include only type med
        '            =   1    then include only type prescription
        '            =  -1    then include only type NOT prescription
        'Adds entries to combobox so the description is what is displayed and the
        ' assigned key is the med_key value (integer)
        ctrl.Items.Clear()
        ' BeginInit/EndInit bracket the bulk add, so the combo box handles the new items as one
        ' batch.
        ctrl.BeginInit()
        Dim itemTxt As String
        Dim ok_to_use As Boolean
        Dim by_presc As Boolean = (prescrip <> -999)
        For j = 0 To MedsLst_All.Count() - 1
            Dim med As MedItem = MedsLst_All.Item(j)
            ' A Med_Code starting with "." marks entries left out when hideSome is True.
            If hideSome AndAlso med.Med_Code.StartsWith(".", StringComparison.InvariantCultureIgnoreCase) Then
                ' skip it
            Else
                If by_presc Then
                    If prescrip < 0 Then
                        ' A negative filter is negated and used as an exclusion, so -1 excludes
                        ' value 1.
                        ok_to_use = (med.Prescription <> -prescrip)
                    Else
                        ok_to_use = (med.Prescription = prescrip)
                    End If
                Else
                    ok_to_use = True
                End If
                If ok_to_use Then
                    ' Display text is the code plus the description in brackets, such as "ASA
                    ' [Aspirin]"; the key stored with it is Med_Key.
                    itemTxt = med.Med_Code
                    If med.Description.Trim.Length > 0 Then
                        itemTxt = itemTxt & " [" & med.Description & "]"
                    End If
                    Call Add_cbo_Item(ctrl, itemTxt, med.Med_Key)
                End If
            End If
            med = Nothing
        Next
        ctrl.EndInit()

    End Sub

    ''' <summary>
    ''' Loads the Complaints list and then filters on a leading "*". A typ below 2 keeps only
    ''' unstarred entries, typ 2 keeps only starred ones, and any typ above 2 keeps everything.
    ''' </summary>
    Public Sub Fill_Subjective(ByRef cntrl As ComboBox,
                             typ As Integer)
        'typ < 2 -  nurse dx - do NOT include starred entries
        'typ = 2 -  office visit - include only starred entries

        Call cbo_Load_from_INI(INILists.GetSource("Complaints"), cntrl, "Complaints", False)

        ' The loop walks backward so that RemoveAt does not shift items not yet visited.
        For x = cntrl.Items.Count() - 1 To 0 Step -1
            If cntrl.Items.Item(x).ToString.StartsWith("*", StringComparison.InvariantCultureIgnoreCase) Then
                If typ < 2 Then cntrl.Items.RemoveAt(x)
            Else
                If typ = 2 Then cntrl.Items.RemoveAt(x)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Unlike the ComboBox version, starred entries are not filtered out here. typ 2 switches the
    ''' source to the AdminTasks list, and any other value uses Complaints.
    ''' </summary>
    Public Sub Fill_Subjective(ByRef si As dispClrList,
                             ByRef cntrl As ListView,
                             typ As Integer)
        'typ = 0 -  nurse dx - do include starred entries
        'typ = 2 -  office visit - use the AdminTasks list

        Dim lstNam As String = If(typ = 2, "AdminTasks", "Complaints")

        ' The list is filled in place and then bound as the ListView's ItemsSource, so the view
        ' shows the caller's collection.
        Call sl_Load_from_INI(INILists.GetSource(lstNam), si, lstNam, False)

        cntrl.ItemsSource = si

    End Sub

    ''' <summary>
    ''' Same as the dispClrList overload, but it fills a dispSimpleList.
    ''' </summary>
    Public Sub Fill_Subjective(ByRef si As dispSimpleList,
                           ByRef cntrl As ListView,
                           typ As Integer)
        'typ = 0 -  nurse dx - do include starred entries
        'typ = 2 -  office visit - use the AdminTasks list

        Dim lstNam As String = If(typ = 2, "AdminTasks", "Complaints")

        Call sl_Load_from_INI(INILists.GetSource(lstNam), si, lstNam, False)

        cntrl.ItemsSource = si

    End Sub

    ''' <summary>
    ''' Finds an open StudentInfo window whose Remote_Cmd equals the student key as text. If none
    ''' matches, it returns a new StudentInfo that has not been shown, which the caller must show or
    ''' close.
    ''' </summary>
    Public Function Find_Open_StudentForm(studKey As Integer) As StudentInfo
        For indx As Integer = 0 To Application.Current.Windows.Count() - 1
            If Application.Current.Windows(indx).GetType().Name = "StudentInfo" Then
                If DirectCast(Application.Current.Windows(indx), StudentInfo).Remote_Cmd = studKey.ToString Then
                    If uiTrace Then Logit.LogMulti("Generic:Find_Open_StudentForm-Student Info Form found")
                    Return DirectCast(Application.Current.Windows(indx), StudentInfo)
                End If
            End If
        Next
        'Not found, create a hidden one to work with
        Return New StudentInfo
    End Function

    ''' <summary>
    ''' Builds a masked SSN of exactly 11 characters, with dashes after the third and fifth digits.
    ''' Characters other than digits and "*" are skipped, and missing digits are padded with "*".
    ''' </summary>
    Public Function Fmt_SSN(ssn_txt As String) As String

        ssn_txt = ssn_txt.Trim
        Dim lth As Integer = ssn_txt.Length
        ' Blank input returns an empty string rather than a fully masked value.
        If lth = 0 Then Return ""
        Dim ssn As String = ""
        Dim oneChr As String
        Dim p As Integer = 0
        ' Examples: "123456789" and "123-45-6789" both give "123-45-6789", "12345" gives
        ' "123-45-****", and "abc" gives "***-**-****".
        Do Until ssn.Length >= 11
            If ssn.Length = 3 OrElse ssn.Length = 6 Then
                ssn &= "-"
            End If
            If p >= lth Then
                ssn &= "*"
            Else
                oneChr = ssn_txt.Substring(p, 1)
                If "0123456789*".Contains(oneChr) Then
                    ssn &= oneChr
                ElseIf p = 0 And oneChr.ToUpper = "S" Then
                    ssn = "S"
                End If
                p += 1
            End If
        Loop
        Return ssn
    End Function

    ''' <summary>
    ''' Builds a one-line dose description such as "ASA [5mg, BID], Oral". The time is added only
    ''' when Time_Of_Day is positive, and the route only when it is not blank.
    ''' </summary>
    Public Function FmtDose(ByVal dos As MedDose) As String

        Dim retVal As String
        With dos
            retVal = MedsLst_All.Get_Code(.Med_Key) & " ["
            retVal &= .Dosage
            If .Time_Of_Day > 0 Then
                retVal &= " @ " & FmtTime(.Time_Of_Day)
            End If
            retVal &= ", " & .Frequency
            ' Closes the bracket and trims the text. Any "[]" left in it is removed.
            retVal = (retVal & "]").Replace("[]", "").Trim
            If .Route.Trim.Length > 0 Then
                retVal &= ", " & .Route
            End If
        End With
        Return retVal

    End Function

    ''' <summary>
    ''' Normalizes 7- or 10-digit numbers, with or without an extension. Any other input comes back
    ''' only trimmed.
    ''' </summary>
    Public Function FmtPhone(inp As String) As String
        'Remove spaces, (), - and make "x","X", "#" lower case X
        'if is x-digit string except: "#- #####", mark as valid
        'else return input string unchanged

        Dim retVal As String
        Dim valid As Boolean = False
        retVal = inp.Trim
        'If it has any alpha characters in it, just leave as is
        If Not retVal Like "*[A-WY-Za-wy-z]*" Then
            retVal = retVal.Replace(" ", "")
            retVal = retVal.Replace("-", "")
            retVal = retVal.Replace("(", "")
            retVal = retVal.Replace(")", "")
            retVal = retVal.Replace("X", "x")
            ' "#" is also read as an extension marker.
            retVal = retVal.Replace("#", "x")

            Dim lth As Integer = retVal.Length
            If lth > 0 Then
                ' In Like, "#" matches a single digit, so this pattern is true only when every
                ' character is a digit.
                If retVal Like New String("#"c, lth) Then
                    'Ambiguous case
                    Select Case lth
                        Case 7
                            ' Example: "555 1234" becomes "5551234" and then "555-1234".
                            retVal = (retVal & "   ").Substring(0, 3) & "-" & retVal.Substring(3)
                            valid = True
                        Case 10
                            ' Example: "(555) 123-4567" becomes "5551234567" and then
                            ' "(555)123-4567".
                            retVal = "(" & (retVal & "   ").Substring(0, 3) & ")" &
                                    retVal.Substring(3, 3) & "-" & retVal.Substring(6, 4)
                            valid = True
                        Case Else
                    End Select

                ElseIf retVal.Contains("x") Then
                    ' The position of x tells local from full numbers. For example, "555-123-4567
                    ' #12" becomes "5551234567x12", where x is at index 10, giving
                    ' "(555)123-4567x12".
                    Select Case retVal.IndexOf("x")
                        Case 7
                            retVal = (retVal & "   ").Substring(0, 3) & "-" & retVal.Substring(3)
                            valid = True
                        Case 10
                            retVal = "(" & (retVal & "   ").Substring(0, 3) & ")" &
                                    retVal.Substring(3, 3) & "-" & retVal.Substring(6, 4) &
                                    retVal.Substring(10)
                            valid = True
                        Case Else
                    End Select
                End If
            End If
        End If
        If valid Then
            Return retVal
        Else
            ' Input that fits none of the patterns is returned trimmed, with no characters
            ' removed.
            Return inp.Trim
        End If


    End Function

    ''' <summary>
    ''' The blood-pressure table is created on first use and kept for later calls.
    ''' </summary>
    Private bpLookup As BloodPressures
    ''' <summary>
    ''' Gives a color for a BP reading from gender, age and the closest height. White means not
    ''' assessed.
    ''' </summary>
    Public Function Get_BP_Color(screenz As Screenings,
                                 syst As Integer, dias As Integer, scrnDat As Date,
                              gndr As String, age As Integer) As SolidColorBrush
        'Set up optimal/normal pressures by ages

        Dim mColor As SolidColorBrush = Brushes.White
        ' Gender must be M or F (case-insensitive under Option Compare Text). Readings with both
        ' values under 10 and children under 3 are also left white.
        If gndr <> "M" AndAlso gndr <> "F" Then Return mColor
        If dias < 10 AndAlso syst < 10 Then Return mColor
        If age < 3 Then Return mColor
        ' Ages above 18 are looked up as 18.
        If age > 18 Then age = 18
        Dim wt As Double
        Dim ht As Double
        ' Uses the Ht/Wt screening closest to the BP date, within 365. Without one the color stays
        ' white.
        Dim indx As Integer = screenz.GetClosestScreening(scrnDat, 365, "Ht/Wt") 'look back a year, if you can
        If indx > -1 Then
            screenz(indx).HtWtParse(False, ht, wt)
            ' Heights of 24 or less are treated as unusable, and the color stays white.
            If ht > 24 Then
                If bpLookup Is Nothing Then bpLookup = New BloodPressures
                indx = bpLookup.Assessment_Percentiles(gndr, age, ht, syst, dias)
                mColor = bpLookup.Assessment_Color(indx, "Combined")
            End If
        End If
        Return mColor

    End Function

    ''' <summary>
    ''' Returns the text of the first IHP whose Number matches, or "" when none does. Numbers above
    ''' 1000 return "" without searching.
    ''' </summary>
    Public Function Get_IHP_Name(ihpNo As Short) As String
        Dim retVal As String = ""
        If ihpNo > 1000 Then Return ""

        For j = 0 To IHPsLst_All.Count - 1
            If IHPsLst_All.Item(j).Number = ihpNo Then
                retVal = IHPsLst_All.Item(j).Text
                Exit For
            End If
        Next
        Return retVal
    End Function

    ''' <summary>
    ''' Returns the index in Application.Current.Windows of the first NicNocProg window with this
    ''' IHP_ID, or -1. The index is only valid until windows are opened or closed.
    ''' </summary>
    Public Function Get_NN_FormIndex(ihpID As String) As Integer
        Dim retVal As Integer = -1
        Dim uB As Integer = Application.Current.Windows.Count() - 1
        For iForm = 0 To uB
            If Application.Current.Windows(iForm).GetType().ToString().EndsWith(".NicNocProg") Then
                If ihpID = DirectCast(Application.Current.Windows(iForm), NicNocProg).IHP_ID Then
                    retVal = iForm
                    Exit For
                End If
            End If
        Next

        Return retVal
    End Function

    ''' <summary>
    ''' Returns the position in ProcsLst_All of the first procedure with this number, or -1.
    ''' </summary>
    Public Function Get_Proc_Index(procNo As Short) As Integer
        Dim retVal As Integer = -1
        For j = 0 To ProcsLst_All.Count - 1
            If ProcsLst_All.Item(j).Number = procNo Then
                retVal = j
                Exit For
            End If
        Next
        Return retVal
    End Function


    ''' <summary>
    ''' Loads the screening names from the Lists table and makes sure Vision, Hearing, Ht/Wt and
    ''' Spinal are present.
    ''' </summary>
    Public Function Get_Screenings_List() As Collection(Of String)
        Dim found_Vision As Boolean = False
        Dim found_Hearing As Boolean = False
        Dim found_HtWt As Boolean = False
        Dim found_Spinal As Boolean = False
        Dim scrns As Collection(Of String) = Nothing

        ' The loop below relies on this call having set scrns to a collection.
        Call Load_col_from_Tbl(INILists.GetSource("Screenings"), scrns, "Lists", "Key_Value", "", "Section_Name = 'Screenings'", "")
        Dim tstStr As String
        For y = 0 To scrns.Count - 1
            tstStr = scrns(y).Trim.ToUpper
            ' A prefix match counts as found, so an entry such as "Vision Recheck" stops "Vision"
            ' from being added.
            If tstStr.StartsWith("VISION") Then
                found_Vision = True
            ElseIf tstStr.StartsWith("HEARING") Then
                found_Hearing = True
            ElseIf tstStr.StartsWith("HT/WT") Then
                found_HtWt = True
            ElseIf tstStr.StartsWith("SPINAL") Then
                found_Spinal = True
            End If
        Next
        ' Missing names go in at the front in reverse order. If all four are missing, the list
        ' starts Vision, Hearing, Ht/Wt, Spinal, followed by the loaded entries.
        If Not found_Spinal Then
            If scrns.Count = 0 Then
                scrns.Add("Spinal")
            Else
                scrns.Insert(0, "Spinal")
            End If
        End If
        If Not found_HtWt Then
            scrns.Insert(0, "Ht/Wt")
        End If
        If Not found_Hearing Then
            scrns.Insert(0, "Hearing")
        End If
        If Not found_Vision Then
            scrns.Insert(0, "Vision")
        End If
        Return scrns
    End Function

    ''' <summary>
    ''' Maps a screening name to its fixed number, ignoring case. Unknown names get 0, the same as
    ''' Vision.
    ''' </summary>
    Public Function Get_ScreeningNo(scrnType As String) As Integer
        Dim retVal As Integer = 0
        Select Case scrnType
            Case "Vision"
                retVal = 0
            Case "Hearing"
                retVal = 1
            Case "Spinal"
                retVal = 2
            Case "Ht/Wt"
                retVal = 3
            Case "Acanthosis"
                retVal = 4
            Case "Dental"
                retVal = 5
            Case "Head Lice"
                retVal = 6
            Case "Blood Press"
                retVal = 7
            Case "Drug"
                retVal = 8
            Case Else
                retVal = 0
        End Select
        Return retVal
    End Function

    ''' <summary>
    ''' Finds a student's picture file and returns its full path, or "" if none is found.
    ''' </summary>
    Public Function Get_Stud_Pict(ByRef stud As Student) As String
        Dim fn As String = ""
        Dim dpth As String = ""
        Dim lcl_Path As String = ""
        Dim pic As String = ""
        pic = stud.Picture_Loc.Trim
        If pic.Length > 0 Then
            ' The stored location is split into folder and file name. A location with no file name
            ' goes straight to the name-based search.
            Call Split_PthFn(pic, lcl_Path, fn)
            If fn.Length > 0 Then
                'either App_path or local path
                If Directory.Exists(lcl_Path) Then
                    'local is valid, does it have file?
                    If File.Exists(pic) Then Return pic
                Else
                    'app_path
                    For j = 0 To 3
                        ' The folder may contain the "[App_Path]\" placeholder. Four candidates
                        ' are tried in order, and the first that exists is returned.
                        Select Case j
                            Case 0
                                pic = lcl_Path.Replace("[App_Path]\", NA_Globals.dfltPictLoc) & fn
                            Case 1
                                pic = lcl_Path.Replace("[App_Path]\", uiAppPath_data) & fn
                            Case 2
                                pic = EndDelim(NA_Globals.dfltPictLoc, "\") & lcl_Path.Replace("[App_Path]\", "") & fn
                            Case 3
                                pic = uiAppPath_data & lcl_Path.Replace("[App_Path]\", "") & fn
                        End Select
                        If File.Exists(pic) Then Return pic
                    Next
                End If
            End If
        End If

        'Still  here, see if there is a file named firstName lastName.* within
        'the dfltPictLoc directories. 
        pic = stud.FullName.Trim
        If pic.Length > 0 Then
            ' Example: "Mary Ann O'Hara, Jr." is built into a pattern like "Mary_Ann_OHara_Jr.*"
            ' in the default picture folder: spaces become underscores and commas, periods and
            ' apostrophes are removed.
            pic = Share_Rpts.StrDeb(pic).Replace(" ", "_")
            pic = pic.Replace(",", "")
            pic = pic.Replace(".", "")
            pic = pic.Replace("'", "")
            pic = NA_Globals.dfltPictLoc.Replace("[App_Path]\", uiAppPath_data) & pic & ".*"

            ' Dir_FN returns the matched file name without its folder, so the folder is split back
            ' off the pattern and joined to the match.
            fn = Dir_FN(pic)
            If fn.Length = 0 Then
                pic = ""
            Else
                Call Split_PthFn(pic, lcl_Path, dpth)
                pic = lcl_Path & fn
            End If
        End If
        Return pic
    End Function

    ''' <summary>
    ''' Reads the student's school number. Anything that does not parse as a number above zero,
    ''' including a missing student, gives -1.
    ''' </summary>
    Public Function Get_Stud_School_No(studKey As Integer) As Short
        Dim retVal As Short = -1
        Dim tstStr As String = DB_Access.ScalarResult(NA_Globals.DBType, "Select School_No From Students Where Student_Key = " & studKey.ToString)
        If 0 < ParseInt(tstStr, -1) Then
            retVal = CShort(tstStr)
        End If
        Return retVal

    End Function

    ''' <summary>
    ''' Returns Visit_Date for the first revision of a visit and Last_Changed for later revisions.
    ''' </summary>
    Public Function Get_Visit_Date(ByRef vst As Visit_Log) As Date
        ' Revision #0 of a visit uses the visit date; later revisions use
        ' the date they were last changed (Last_Changed).
        If vst.Revision_No = 0 Then Return vst.Visit_Date
        Return vst.Last_Changed
    End Function

    ''' <summary>
    ''' Builds the grade list from the lowest to the highest grade found in the configured grade
    ''' list or among current students.
    ''' </summary>
    Public Function GetAllGrades() As ObservableCollection(Of String)
        ' Gets a string collection of grades.
        ' If System Is school-based, grades are from Lists I.e. "School_Grade"
        '  else the system-wide grade list I.e. "Grade_Level"
        Dim vals As New ObservableCollection(Of String)
        Dim lstName As String
        Dim sqlSt As String
        Dim curGrd As Integer
        Dim maxCurGrd As Integer = -9
        Dim minCurGrd As Integer = -9
        Dim maxGrade As Integer = -99
        Dim minGrade As Integer = 99
        Dim aryIndx As Integer
        Dim foundRow As Boolean
        Dim lType As Short 'Keys for INILists.GetSource
        Dim lst As dispSimpleList
        Dim data As SqlClient.SqlDataReader = Nothing

        Try
            ' works differently dependent upon whether Licensed for all or Not
            If 999 <= Lcl_School.School_No OrElse 0 >= Lcl_School.School_No Then
                lstName = "Grade_Level"
                lType = 2
            Else
                lstName = "School_Grade"
                lType = 1
            End If
            lst = New dispSimpleList
            Call sl_Load_from_INI(lType, lst, lstName)

            ' Tracks the lowest and highest grade in the list. Values below -3 are ignored, and -9
            ' stands for not set. The first usable grade sets both bounds.
            For grd As Integer = 0 To lst.Count() - 1
                curGrd = Convert_Grade(lst(grd).Text)
                If -3 <= curGrd Then 'ignore special ones from list of schools
                    If minCurGrd = -9 Then
                        minCurGrd = curGrd
                        maxCurGrd = curGrd
                    ElseIf curGrd > maxCurGrd Then
                        maxCurGrd = curGrd
                    ElseIf curGrd < minCurGrd Then
                        minCurGrd = curGrd
                    End If
                End If
            Next

            ' The earliest kindergarten start year is read as maxGrade and the latest as minGrade,
            ' because an earlier start means a higher grade once passed to Calc_Grade.
            sqlSt = "Select Min(Yr_Started_K) as maxGrade, Max(Yr_Started_K) as minGrade"
            sqlSt &= " From Students (Nolock)"
            sqlSt &= " Where Yr_Started_K > 1980"
            sqlSt &= " And " & allSchls.SQLStmt_Schools("")
            data = DB_Access.Run_SQL_Select(NA_Globals.DBType, sqlSt)
            If data.HasRows Then
                foundRow = data.Read()
                If foundRow Then
                    maxGrade = GenDB.CatchNullS(data, 0)
                    minGrade = GenDB.CatchNullS(data, 1)
                Else
                    ' A result with no readable row leaves the Try at once, so vals comes back
                    ' empty.
                    Exit Try
                End If
                ' A start year not above 1970 means no usable students. The bounds are reset so
                ' the list range alone decides.
                If maxGrade > 1970 Then
                    minGrade = Calc_Grade(minGrade)
                    maxGrade = Calc_Grade(maxGrade)
                Else
                    minGrade = 99
                    maxGrade = -99
                End If
            End If
            If minCurGrd <> -9 AndAlso minCurGrd < minGrade Then minGrade = minCurGrd
            If maxCurGrd <> -9 AndAlso maxCurGrd > maxGrade Then maxGrade = maxCurGrd
            ' If both sources are empty, minGrade 99 exceeds maxGrade -99 and no grades are added.
            For aryIndx = minGrade To maxGrade
                vals.Add(Convert_Grade(aryIndx))
            Next
        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.act_LogPerm, 235415, _
                    "Error adding archived grades to combobox.", ex, _
                    "No remedy is available.", "Generic:AddInArchiveGrades")
            If rethrow Then Throw
        Finally
            DB_Access.CloseDataReader(data)
        End Try
        Return vals


    End Function

    ''' <summary>
    ''' Returns the names from the Screenings section other than the five listed below, sorted by
    ''' the database and with blank entries dropped.
    ''' </summary>
    Public Function GetAuxScreenings() As Collection(Of String)
        ' Load screening types excluding the 5 primary ones
        Dim sqlStmt As String
        Dim scrnLst As New Collection(Of String)
        Dim foundrow As Boolean
        Dim retStr As String

        Dim data As SqlClient.SqlDataReader = Nothing

        Try

            sqlStmt = "Select Key_Value From Lists (Nolock) Where"
            ' An Access database reads the current school's rows, and other database types read
            ' the shared rows under school 999.
            If NA_Globals.DBType = DBTypes.MSAccess Then
                sqlStmt &= " School_No = " & DB_Access.School_No.ToString
            Else
                sqlStmt &= " School_No = 999"
            End If
            sqlStmt &= " And Section_Name = 'Screenings'"
            sqlStmt &= " And Key_Value Not IN('Vision', 'Hearing', 'Spinal', 'Ht/Wt', 'Acanthosis')"
            sqlStmt &= " Order By Key_Value"

            data = DB_Access.Run_SQL_Select(NA_Globals.DBType, sqlStmt)
            If data.HasRows Then
                Do
                    foundrow = data.Read
                    If foundrow Then
                        retStr = GenDB.CatchNullC(data, 0).Trim
                        If retStr.Length > 0 Then
                            scrnLst.Add(retStr)
                        End If
                    Else
                        Exit Do
                    End If
                Loop
            Else
                ' No rows gives an empty collection, not an error.
                Exit Try
            End If
        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.act_LogPerm, 235420,
                        "Screening types not Fetched!",
                        ex, "No remedy is available.", "Generic:GetAuxScreenings")
            If rethrow Then Throw
        Finally
            DB_Access.CloseDataReader(data)
        End Try

        Return scrnLst
    End Function

    ''' <summary>
    ''' Reads a whole file into bytes for storing in the database.
    ''' </summary>
    Public Function GetBlobDataFromFile(fn As String) As Byte()
        ' Returns byte array filled from binary image file
        ' image: binary image of picture.Stream (for db store)
        Dim imgByte() As Byte = Nothing

        Try
            ' read image file to local byte array. Used to store image onto the db.
            imgByte = File.ReadAllBytes(fn)
        Catch ex As Exception
            Share_Rpts.Put2LogFile("SudentInfo.GetBlobDataFromFile: Error - " & ex.Message)
            ' On any read failure, the error is logged and the result is built from a single
            ' space, so callers always get a non-empty array to store.
            imgByte = GenDB.StringToByteArray(" ")
        End Try
        Return imgByte
    End Function

End Module
