' Fills a student window's height, weight and BMI boxes with percentile text and colours based on
' age and gender, and lists the student's visits. The three Update_HtWt routines follow one
' pattern: get the age in months from cur_stud's birth date and a reference date, reduce it to
' whole years clamped to 3–18 (0 meaning no usable data), then call an InterpolateStats routine
' for each measure and colour its box from the result. For visits, BuildVisitSelect turns the
' time-range, IHP and meter selections into SQL criteria, DisplayVisits wraps them in a joined,
' ordered query and loads it, and Fill_lv binds the rows and counts them by kind. Option Compare
' Text makes the = and <> string tests case-insensitive, but not the Contains and StartsWith
' calls.
Option Compare Text

Imports System.ServiceProcess
Imports System.Windows
Imports System.Windows.Media
Imports NAV4_DBAcc
Imports DorvaLor

Partial Public Class StudentInfo
    Inherits System.Windows.Window



#Region " HtWt "

    '*******************************************************************
    'Routine to display Height/Weight data,
    'then populates BMI textbox, calls Interpolate Percentiles
    '*******************************************************************
    Private Sub Update_HtWt(ht As Double, wt As Double, fromdate As Date)
        ' Percent is reused as scratch text, first for each label string and then for the rounded
        ' value shown in each box. AvgText, CentText and Avg are read back after each
        ' InterpolateStats call.
        Dim Gender As String, Percent As String, Avg As String, CentText As String, AvgText As String
        Dim eAge As Integer, yAge As Integer
        Dim HwData_Pull As Boolean
        Dim BMI As Double, bgBrush As Brush

        CentText = ""
        AvgText = ""                    'set to blank (to compare and see what Routine below does with it)
        Avg = ""
        Percent = ""

        ' ToUpper together with Option Compare Text makes "m" and "M" equal; any other value falls
        ' into the unknown-gender messages.
        Gender = cur_stud.Gender.ToUpper()      'to make sure it is M or F
        HwData_Pull = False

        ' Birth dates before 1/3/1900 count as missing: eAge and yAge keep their default 0 and
        ' HwData_Pull stays False, so the early-exit branch below runs. A reference date before
        ' the same cutoff falls back to today.
        If cur_stud.Date_of_Birth >= #1/3/1900# Then
            If fromdate < #1/3/1900# Then fromdate = DateTime.Today
            eAge = Calc_Age(cur_stud.Date_of_Birth, fromdate)
            ' Calc_Age gives months here, so integer division gives whole years and eAge Mod 12
            ' gives the leftover months; for example, 125 months gives 10 years and 5 months.
            yAge = eAge \ 12
            ' Ages under 3 collapse to 0, the no-data marker tested next, and ages over 18 are
            ' looked up as 18. Example: 230 months gives 19, clamped to 18, and the label then
            ' reads 18y, 2m.
            If yAge < 3 Then yAge = 0 Else If yAge > 18 Then yAge = 18
            HwData_Pull = True
        End If

        ' An eAge of 0 is reported as unknown age; any other value in this branch means the child
        ' is under 3 years.
        If yAge = 0 Then                    ' These data are only valid for kids 3 to 18
            If (Gender <> "M") And (Gender <> "F") Then
                If eAge = 0 Then
                    lbl_Scrn_HtWtDescr_0.Content = "Unknown gender and age"
                Else
                    lbl_Scrn_HtWtDescr_0.Content = "Unknown gender and too young"
                End If
            Else
                If Gender = "M" Then
                    If eAge = 0 Then
                        lbl_Scrn_HtWtDescr_0.Content = "Male of unknown age"
                    Else
                        lbl_Scrn_HtWtDescr_0.Content = "Male, too young"
                    End If
                Else
                    If eAge = 0 Then
                        lbl_Scrn_HtWtDescr_0.Content = "Female of unknown age"
                    Else
                        lbl_Scrn_HtWtDescr_0.Content = "Female, too young"
                    End If
                End If
            End If
            lbl_Scrn_HtWtDescr_1.Content = "? percentile" & CRLF & "avg: ?"
            lbl_Scrn_HtWtDescr_2.Content = "? percentile" & CRLF & "avg: ?"
            lbl_Scrn_HtWtDescr_3.Content = "? percentile" & CRLF & "avg: ?"
            lbl_Scrn_HtWtDescr_7.Content = "Insufficient data"

            ' Raw values are shown unrounded with coral backgrounds and BMI left blank, and the
            ' routine exits before any percentile lookup.
            txt_HtWt_0.Text = BTZ(ht.ToString)
            txt_HtWt_1.Text = BTZ(wt.ToString)
            txt_HtWt_2.Text = ""            'don't have enough info for BMI
            txt_HtWt_0.Background = Brushes.LightCoral
            txt_HtWt_1.Background = Brushes.LightCoral
            txt_HtWt_2.Background = Brushes.LightCoral
            Exit Sub
        Else
            If (Gender <> "M") And (Gender <> "F") Then
                lbl_Scrn_HtWtDescr_0.Content = "Unknown gender, age " & yAge.ToString & "y, " & (eAge Mod 12).ToString & "m"
            Else
                If Gender = "M" Then
                    lbl_Scrn_HtWtDescr_0.Content = "Male, age " & yAge.ToString & "y, " & (eAge Mod 12).ToString & "m"
                Else
                    lbl_Scrn_HtWtDescr_0.Content = "Female, age " & yAge.ToString & "y, " & (eAge Mod 12).ToString & "m"
                End If
            End If
        End If

        'put HT to Text boxes and interpolate percentiles-------------------------
        If HwData_Pull AndAlso (ht > 15) Then

            ' HwData_Pull is always True once past the early exit, so the ht > 15 test alone
            ' decides whether height is looked up. Leftover months are passed along with the
            ' clamped year.
            InterpolateStats(Gender, yAge, (eAge Mod 12), "H", ht, AvgText, CentText, Avg)

            ' The label is CentText without its % sign, with the average on a second line.
            ' Example: CentText "75%" gives "75 percentile". An Avg of "?" is shown as is;
            ' otherwise it is parsed and passed through RoundNum with step 0.5.
            Percent = CentText.Replace("%", "") & " percentile"
            If Avg = "?" Then
                Percent &= CRLF & "avg: ?"
            Else
                Percent &= (CRLF & "avg: " & RoundNum(ParseDbl(Avg), 0.5).ToString)
            End If
            lbl_Scrn_HtWtDescr_1.Content = Percent
            ' Height and weight colours come from AvgText, not from the percentile text.
            bgBrush = Set_HtWt_BrushClr(AvgText)
        Else
            lbl_Scrn_HtWtDescr_1.Content = "? percentile" & CRLF & "avg: ?"
            ' Without a lookup, the background shows whether the box is editable: WhiteSmoke when
            ' read-only, White otherwise.
            If txt_HtWt_0.IsReadOnly Then
                bgBrush = Brushes.WhiteSmoke
            Else
                bgBrush = Brushes.White
            End If
        End If

        ' The box shows the height after RoundNum with a 0.005 step and BTZ. A result of "0" is
        ' blanked, so a missing height leaves the box empty rather than showing 0.
        Percent = BTZ(RoundNum(ht, 0.005).ToString)
        If Percent = "0" Then Percent = ""

        txt_HtWt_0.Text = Percent
        txt_HtWt_0.Background = bgBrush

        'put WT to Text boxes and interpolate percentiles-------------------------
        If HwData_Pull AndAlso wt > 4 Then

            ' Weight needs only to exceed 4, rather than height's 15, before a lookup; otherwise
            ' the steps mirror the height block.
            InterpolateStats(Gender, yAge, (eAge Mod 12), "W", wt, AvgText, CentText, Avg)

            Percent = CentText.Replace("%", "") & " percentile"
            If Avg = "?" Then
                Percent &= CRLF & "avg: ?"
            Else
                Percent &= (CRLF & "avg: " & RoundNum(ParseDbl(Avg), 0.5).ToString)
            End If
            lbl_Scrn_HtWtDescr_2.Content = Percent
            bgBrush = Set_HtWt_BrushClr(AvgText)

        Else
            lbl_Scrn_HtWtDescr_2.Content = "? percentile" & CRLF & "avg: ?"
            If txt_HtWt_1.IsReadOnly Then
                bgBrush = Brushes.WhiteSmoke
            Else
                bgBrush = Brushes.White
            End If
        End If

        Percent = BTZ(RoundNum(wt, 0.005).ToString)
        If Percent = "0" Then Percent = ""

        txt_HtWt_1.Text = Percent
        txt_HtWt_1.Background = bgBrush

        'BMI-------------------------
        If HwData_Pull AndAlso ht > 24 AndAlso wt > 24 Then     'N/A for age less than 2 years 

            'Calc BMI now
            BMI = Calc_BMI(ht, wt)

            'interpolate BMI now----------
            InterpolateStats(Gender, yAge, (eAge Mod 12), "B", BMI, AvgText, CentText, Avg)

            ' BMI is computed and looked up only when both height and weight exceed 24. Unlike
            ' height and weight, its average is shown as returned, without rounding or a "?"
            ' check. Both its colour and the BMI text come from the percentile in CentText.
            Percent = CentText.Replace("%", "") & " percentile"
            Percent &= (CRLF & "avg: " & Avg)
            lbl_Scrn_HtWtDescr_3.Content = Percent
            bgBrush = Set_BMI_BrushClr(CentText)

            SetBMIText(CentText)
        Else
            lbl_Scrn_HtWtDescr_3.Content = "? percentile" & CRLF & "avg: ?"
            bgBrush = Brushes.WhiteSmoke

            ' Label 7 is blanked and made transparent when no BMI lookup happens; the early exit
            ' above sets it to "Insufficient data" instead.
            lbl_Scrn_HtWtDescr_7.Background = Brushes.Transparent
            lbl_Scrn_HtWtDescr_7.Content = ""
        End If

        ' BMI keeps its default 0 when not computed, so this box then shows 0.0.
        txt_HtWt_2.Text = BMI.ToString("#0.0")
        txt_HtWt_2.Background = bgBrush

    End Sub


    ''' <summary>
    ''' Fills boxes 10 and 11 with height and weight, coloured through HW_Vals.InterpolateStats. Age
    ''' is computed only for gender M or F, so an unknown gender also leaves yAge at 0 and reaches
    ''' the early exit. Lookups need height over 24 and weight over 20; otherwise the box is plain
    ''' White whether or not it is read-only.
    ''' </summary>
    Private Sub Update_HtWt_Acanth(ht As Double, wt As Double, fromdate As Date)
        Dim Gender As String, Percent As String, AvgText As String, CentText As String
        Dim eAge As Integer, yAge As Integer
        Dim HwData_Pull As Boolean
        Dim bgBrush As Brush

        CentText = ""
        Percent = ""
        AvgText = ""                    'set to blank (to compare and see what Routine below does with it)

        Gender = cur_stud.Gender.ToUpper()
        HwData_Pull = False

        If Gender = "M" OrElse Gender = "F" Then
            If cur_stud.Date_of_Birth >= #1/3/1900# Then
                If fromdate < #1/3/1900# Then fromdate = DateTime.Today
                eAge = Calc_Age(cur_stud.Date_of_Birth, fromdate)
                yAge = eAge \ 12

                If yAge < 3 Then yAge = 0 Else If yAge > 18 Then yAge = 18
                HwData_Pull = True
            End If
        End If

        ' Values here are shown raw through BTZ and MakeZeroBlank, not rounded as in Update_HtWt.
        If yAge = 0 OrElse ((Gender <> "M") AndAlso (Gender <> "F")) Then   ' These data are only valid for kids 3 to 18
            txt_HtWt_10.Background = Brushes.LightCoral
            txt_HtWt_11.Background = Brushes.LightCoral
            txt_HtWt_10.Text = MakeZeroBlank(BTZ(ht.ToString))
            txt_HtWt_11.Text = MakeZeroBlank(BTZ(wt.ToString))
            Exit Sub
        End If

        'put HT to Text boxes and interpolate percentiles-------------------------
        If HwData_Pull AndAlso ht > 24 Then     'N/A for age less than 2 years 
            ' The text returned in Percent picks the background colour; AvgText and CentText are
            ' not read afterwards.
            HW_Vals.InterpolateStats(Gender, yAge, (eAge Mod 12), "H", ht, Percent, AvgText, CentText)
            bgBrush = Set_HtWt_BrushClr(Percent)
        Else
            bgBrush = Brushes.White
        End If

        txt_HtWt_10.Text = MakeZeroBlank(BTZ(ht.ToString))
        txt_HtWt_10.Background = bgBrush

        'put WT to Text boxes and interpolate percentiles-------------------------
        If HwData_Pull AndAlso wt > 20 Then       'N/A for age less than 2 years 

            HW_Vals.InterpolateStats(Gender, yAge, (eAge Mod 12), "W", wt, Percent, AvgText, CentText)
            bgBrush = Set_HtWt_BrushClr(Percent)

        Else
            bgBrush = Brushes.White
        End If

        txt_HtWt_11.Text = MakeZeroBlank(BTZ(wt.ToString))
        txt_HtWt_11.Background = bgBrush


    End Sub
    ''' <summary>
    ''' Same steps as Update_HtWt_Acanth, but for boxes 20 and 21 and with the thresholds
    ''' Update_HtWt uses: height over 15 and weight over 4.
    ''' </summary>
    Private Sub Update_HtWt_BP(ht As Double, wt As Double, fromdate As Date)
        Dim Gender As String, Percent As String, AvgText As String, CentText As String
        Dim eAge As Integer, yAge As Integer
        Dim HwData_Pull As Boolean
        Dim bgBrush As Brush

        CentText = ""
        Percent = ""
        AvgText = ""                    'set to blank (to compare and see what Routine below does with it)

        Gender = cur_stud.Gender.ToUpper()
        HwData_Pull = False

        If Gender = "M" OrElse Gender = "F" Then
            If cur_stud.Date_of_Birth >= #1/3/1900# Then
                If fromdate < #1/3/1900# Then fromdate = DateTime.Today
                eAge = Calc_Age(cur_stud.Date_of_Birth, fromdate)
                yAge = eAge \ 12

                If yAge < 3 Then yAge = 0 Else If yAge > 18 Then yAge = 18
                HwData_Pull = True
            End If
        End If

        If yAge = 0 OrElse ((Gender <> "M") AndAlso (Gender <> "F")) Then   ' These data are only valid for kids 3 to 18
            txt_HtWt_20.Background = Brushes.LightCoral
            txt_HtWt_21.Background = Brushes.LightCoral
            txt_HtWt_20.Text = MakeZeroBlank(BTZ(ht.ToString))
            txt_HtWt_21.Text = MakeZeroBlank(BTZ(wt.ToString))
            Exit Sub
        End If

        'put HT to Text boxes and interpolate percentiles-------------------------
        If HwData_Pull AndAlso ht > 15 Then
            HW_Vals.InterpolateStats(Gender, yAge, (eAge Mod 12), "H", ht, Percent, AvgText, CentText)
            bgBrush = Set_HtWt_BrushClr(Percent)
        Else
            bgBrush = Brushes.White
        End If

        txt_HtWt_20.Text = MakeZeroBlank(BTZ(ht.ToString))
        txt_HtWt_20.Background = bgBrush

        'put WT to Text boxes and interpolate percentiles-------------------------
        If HwData_Pull AndAlso wt > 4 Then

            HW_Vals.InterpolateStats(Gender, yAge, (eAge Mod 12), "W", wt, Percent, AvgText, CentText)
            bgBrush = Set_HtWt_BrushClr(Percent)

        Else
            bgBrush = Brushes.White
        End If

        txt_HtWt_21.Text = MakeZeroBlank(BTZ(wt.ToString))
        txt_HtWt_21.Background = bgBrush


    End Sub

    Private Sub Update_ScreeningHistoryGrid()
        ' The previous selection index must be read before disp_ScrnRecs is replaced; -1 means
        ' nothing was selected.
        Dim lastSel As Integer = disp_ScrnRecs.FirstSelectedIndex

        Dim scrnTyp = Get_ScreenTypeName(Get_ScreenTypeNum)

        disp_ScrnRecs = New dispScrnRecs(cur_stud, scrnTyp)
        ' The same position is reselected only if the rebuilt list is long enough; otherwise the
        ' selection is simply lost.
        If lastSel > -1 AndAlso lastSel < disp_ScrnRecs.Count Then disp_ScrnRecs(lastSel).IsSelected = True

        dg_ScrnHist.ItemsSource = Nothing
        dg_ScrnHist.ItemsSource = disp_ScrnRecs
    End Sub

    ''' <summary>
    ''' Tags a screening's notes, at most once, with the screening type they were copied from. The
    ''' test looks for the lowercase phrase "from &lt;type&gt; screening", which both appended forms
    ''' contain, so repeat calls add nothing. Example: Notes "Refused" with type "Vision" becomes
    ''' "Refused, data pulled from Vision screening"; blank or whitespace-only notes are replaced by
    ''' "Data pulled from Vision screening".
    ''' </summary>
    Private Sub Update_ScreeningNotes(ByRef scrn As Screening, scrnTyp As String)
        If scrn.Notes.Contains("from " & scrnTyp & " screening") Then Exit Sub

        If scrn.Notes.Trim.Length > 0 Then
            scrn.Notes &= (", data pulled from " & scrnTyp & " screening")
        Else
            scrn.Notes = "Data pulled from " & scrnTyp & " screening"
        End If
    End Sub

#End Region

#Region " Visits"
    ''' <summary>
    ''' Returns the WHERE text for the visit query: a student key test plus date, IHP and meter
    ''' criteria. Visit_Log columns are written with a leading " ." placeholder and qualified at the
    ''' end. Visit_Special columns are qualified directly. The IHPS subquery's columns stay
    ''' unqualified because they carry no dot.
    ''' </summary>
    Private Function BuildVisitSelect() As String
        Dim prefix = " .Student_Key = ", Datecrit1 As String, Datecrit2 As String
        Dim Datecrit As String, fromDate As Date
        Dim v As String, SelectText As String

        SelectText = prefix & cur_stud.Student_Key.ToString

        If opt_Time_0.IsChecked = True Then    'Today
            Datecrit = " AND .Visit_Date = " & GenDB.Prep_Fld(Date.Today)
        ElseIf opt_Time_1.IsChecked = True Then      'This Week
            ' Weekday with Sunday first gives 1 for Sunday through 7 for Saturday, so adding 1
            ' minus the weekday lands on this week's Sunday. Example: on a Wednesday the weekday
            ' is 4 and the start is three days back.
            fromDate = Date.Today.AddDays(1 - Weekday(Date.Today, FirstDayOfWeek.Sunday))
            Datecrit = GenDB.Prep_Fld(fromDate)
            Datecrit = " AND .Visit_Date >= " & Datecrit
        ElseIf opt_Time_2.IsChecked = True Then      'Last Week
            ' Seven more days back gives last week's Sunday, and six days on from there gives its
            ' Saturday; Between includes both ends.
            fromDate = Date.Today.AddDays(1 - Weekday(Date.Today, FirstDayOfWeek.Sunday) - 7)
            Datecrit1 = GenDB.Prep_Fld(fromDate)
            fromDate = fromDate.AddDays(6)
            Datecrit2 = GenDB.Prep_Fld(fromDate)
            Datecrit = " AND .Visit_Date Between " & Datecrit1 & " AND " & Datecrit2
        ElseIf opt_Time_3.IsChecked = True Then      'This Month
            fromDate = DateSerial(Date.Today.Year, Date.Today.Month, 1)
            Datecrit = GenDB.Prep_Fld(fromDate)
            Datecrit = " AND .Visit_Date >= " & Datecrit
        ElseIf opt_Time_4.IsChecked = True Then      'Last Month
            ' From the first of this month, one month back is the first of last month and one day
            ' back is its last day. Example: any day in March gives February 1 through the last
            ' day of February.
            fromDate = DateSerial(Date.Today.Year, Date.Today.Month, 1)
            Datecrit1 = GenDB.Prep_Fld(fromDate.AddMonths(-1))
            fromDate = fromDate.AddDays(-1)
            Datecrit2 = GenDB.Prep_Fld(fromDate)
            Datecrit = " AND .Visit_Date Between " & Datecrit1 & " AND " & Datecrit2
        ElseIf opt_Time_5.IsChecked = True Then      'Since [start date]
            Datecrit = GenDB.Prep_Fld(NA_Globals.StartDate)
            Datecrit = " AND .Visit_Date >= " & Datecrit
        ElseIf opt_Time_6.IsChecked = True Then      'Past school year
            ' Spans from one year before NA_Globals.StartDate up to StartDate itself.
            Datecrit1 = GenDB.Prep_Fld(NA_Globals.StartDate.AddYears(-1))
            Datecrit = " AND .Visit_Date Between " & Datecrit1
            Datecrit &= (" AND " & GenDB.Prep_Fld(NA_Globals.StartDate))
        ElseIf opt_Time_7.IsChecked = True Then      'Yesterday
            Datecrit = " AND .Visit_Date = " & GenDB.Prep_Fld(Date.Today.AddDays(-1))
        Else        'from and to date box
            ' Custom range: either box may be empty, which leaves that end open, and with both
            ' empty no date criterion is added. CDate raises an exception on text it cannot read
            ' as a date.
            Datecrit1 = txt_VisitDates_0.Text.Trim
            Datecrit2 = txt_VisitDates_1.Text.Trim
            If Datecrit1.Length > 0 AndAlso Datecrit2.Length > 0 Then
                Datecrit1 = GenDB.Prep_Fld(CDate(Datecrit1))
                Datecrit2 = GenDB.Prep_Fld(CDate(Datecrit2))
                Datecrit = " AND .Visit_Date Between " & Datecrit1 & " AND " & Datecrit2
            ElseIf Datecrit1.Length > 0 Then
                Datecrit1 = GenDB.Prep_Fld(CDate(Datecrit1))
                Datecrit = " AND .Visit_Date >= " & Datecrit1
            ElseIf Datecrit2.Length > 0 Then
                Datecrit2 = GenDB.Prep_Fld(CDate(Datecrit2))
                Datecrit = " AND .Visit_Date <= " & Datecrit2
            Else
                Datecrit = ""
            End If

        End If

        Dim ihp_key As Integer
        ' Index 0 applies no IHP filter. Any later entry limits visits to those listed in IHPS for
        ' this student and the selected IHP key.
        If cbo_IHPNames.SelectedIndex > 0 Then
            ihp_key = Get_cbo_SelectedKey(cbo_IHPNames)
            Datecrit &= " AND .Visit_No IN(Select Visit_No from IHPS"     'Not listed in ShowDetails as most visits would have no entries
            Datecrit &= " Where Student_Key = " & cur_stud.Student_Key.ToString & " And IHP_No = " & ihp_key.ToString & ")"
        End If

        'if Assess/Proc are narrowed down, we will Join to Visit_Special for just those entries

        Dim TypString As String = "", NonGlc_Meter As String
        ' The selected print-list text picks a Visit_Special type filter, and these Contains tests
        ' are case-sensitive despite Option Compare Text. Any of these branches makes the criteria
        ' mention the Visit_Special abbreviation, which DisplayVisits checks before adding that
        ' join.
        NonGlc_Meter = Get_cbo_SelectedText(cbo_PrintList)
        If NonGlc_Meter.Contains("Flowmeter") Then  'Flowmeters added to BP table as "Asthma" type, 07/22/2015
            TypString = "Visit_Special"
            Datecrit &= (" And " & Table_Abbr(TypString) & ".Visit_Type = '" & "Asthma" & "'")
        ElseIf NonGlc_Meter.Contains("Glucometer") Then
            TypString = "Visit_Special"
            Datecrit &= (" And " & Table_Abbr(TypString) & ".Visit_Type = '" & "Diabetes" & "'")
            'BP Readings are no longer in DailyMeds table, 01/14/2018
        ElseIf NonGlc_Meter.Contains("Blood Pressure") Then
            TypString = "Visit_Special"
            Datecrit &= (" And " & Table_Abbr(TypString) & ".Visit_Type = '" & "Blood Pressure" & "'")
            Datecrit &= " And (Not (" & Table_Abbr(TypString) & ".Measure_1 = 0 And " _
                     & Table_Abbr(TypString) & ".Measure_2 = 0))"    'both measures cannot be zero for rejected and "no measure" ones
        ElseIf NonGlc_Meter.Contains("Pulse Oximeter") Then
            TypString = "Visit_Special"
            Datecrit &= (" And " & Table_Abbr(TypString) & ".Visit_Type = '" & "Pulse Ox" & "'")
        End If

        ' Only " ." with a leading space is rewritten, so Visit_Special columns already qualified
        ' by their abbreviation are left alone. Example: with abbreviation X, " .Visit_Date >=
        ' ..." becomes " X.Visit_Date >= ...".
        v = Table_Abbr("Visit_Log")
        Datecrit2 = SelectText & Datecrit
        Datecrit2 = Datecrit2.Replace(" .", " " & v & ".")
        Return Datecrit2

    End Function

    ''' <summary>
    ''' BuildVisitSelect must run first, because its text decides whether the Visit_Special join is
    ''' added. The query selects all Visit_Log columns, newest date and time-in first, and Load_col
    ''' fills v before Fill_lv binds it.
    ''' </summary>
    Private Sub DisplayVisits()
        Dim joinTbls As String, abbrTbl As String, typ As String, orderflds As String

        Dim visitCrit = BuildVisitSelect()

        Dim v As New Visit_Logs
        typ = "Visit_Log"
        joinTbls = Join_Tables("vwHighest_RevNo", typ)
        abbrTbl = Table_Abbr("Visit_Special")
        ' The existing join is wrapped in parentheses before the Visit_Special join is appended.
        If visitCrit.Contains(abbrTbl) Then joinTbls = "(" & joinTbls & ")" & Join_Tables("vwHighest_RevNo", "Visit_Special", True)
        abbrTbl = Table_Abbr(typ)

        joinTbls = "Select " & abbrTbl & ".* From " & joinTbls & " Where "
        orderflds = " Order By " & abbrTbl & ".Visit_Date Desc, " & abbrTbl & ".Time_In Desc"

        v.Load_col(joinTbls & visitCrit & orderflds)
        disp_Visits.Clear()
        Fill_lv(v)
    End Sub

    ''' <summary>
    ''' Rebuilds disp_Visits from the loaded logs, counts each description into one bucket, and sets
    ''' the access-dependent controls and the summary label.
    ''' </summary>
    Private Sub Fill_lv(ByRef lst As Visit_Logs)
        Dim v As Visit_Log, d As dispVisit
        Dim ct As Integer, typ As String, cnt As Integer

        disp_Visits.Clear()

        Dim missedCnt As Integer = 0, Sched As Integer = 0, Daily_Proc As Integer = 0, reg As Integer = 0

        For Each v In lst
            d = New dispVisit(v)
            typ = d.Description
            disp_Visits.Add(d)

            ' The checks run in order and the first match wins, so a description that starts with
            ' a missed prefix counts as missed even if it also contains a "given" phrase. Only the
            ' [No Show] test, which uses =, ignores case under Option Compare Text.
            If typ.StartsWith("Scheduled Med missed") OrElse typ.StartsWith("Scheduled Proc missed") _
            OrElse typ.StartsWith("Missed Med:") OrElse typ.StartsWith("Missed Proc:") Then
                missedCnt += 1
            ElseIf typ.Contains("Recorded on Scheduled Med") OrElse typ.Contains("Recorded on Scheduled Proc") _
            OrElse typ.Contains("Procedure(") OrElse typ.Contains("Med given") OrElse typ.Contains("Proc given") OrElse typ.Contains("Procedure given") _
            OrElse typ.Contains("Daily med") OrElse typ.Contains("Daily proc") OrElse typ.Contains("Daily procedure") _
            OrElse typ.Contains("PRN med") OrElse typ.Contains("PRN proc") OrElse typ.Contains("PRN procedure") Then
                Daily_Proc += 1
            ElseIf typ = "[No Show]" Then
                cnt += 1
            Else
                reg += 1
            End If
        Next
        lv_Visits.ItemsSource = disp_Visits
        ' Rows are enabled only for users whose tCV_Record access is above NONE. The detail button
        ' is hidden when the list is empty or tCV access is below READ.
        disp_Visits.AllEnabled(lv_Visits) = (UserAccess.GetAccess("tCV_Record") > NA3_Util.UserAccess_Type.NONE)
        If lst.Count = 0 OrElse UserAccess.GetAccess("tCV") < NA3_Util.UserAccess_Type.READ Then
            cmd_Visit_Detail.Visibility = Visibility.Collapsed
        Else
            cmd_Visit_Detail.Visibility = Visibility.Visible
        End If

        ct = lst.Count
        ' When any [No Show] rows exist, the label shows only their count and none of the other
        ' counts. Example: 10 visits with 3 [No Show] give "Total missed visits: 3"; with none, 12
        ' visits give the total plus the regular, meds/procs and missed counts. The "##,##0"
        ' format adds group separators, so 1234 shows as 1,234.
        If ct = 0 Then
            typ = "No visits"
        ElseIf cnt > 0 Then
            typ = "Total missed visits: " & cnt.ToString("##,##0")
        Else
            typ = "Total visits: " & ct.ToString("##,##0")
            typ &= ("     Regular visits: " & reg.ToString("##,##0"))
            typ &= ("     Day's Meds/Procs: " & Daily_Proc.ToString("##,##0"))
            typ &= ("     Day's Meds/Procs Missed: " & missedCnt.ToString("##,##0"))
        End If
        lbl_VisitTots.Content = typ
    End Sub

#End Region

End Class
