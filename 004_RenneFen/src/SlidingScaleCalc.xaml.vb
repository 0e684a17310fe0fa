' Computes a suggested insulin dose in a WPF window from a sliding-scale record, a blood glucose
' reading and a carbohydrate count. The caller sets SlidingScaleRec, ItemDescrip and AdminTime,
' and may set BGReading and CarbReading. Each reading setter runs DoCalcs at once, so a value set
' before the window loads is worked out against an empty scale list. Loaded then fills the scale
' combo from the record, checks when the medication was last given, and runs DoCalcs again.
' Leaving either text box re-cleans its value and reruns DoCalcs. CalcTot gives the caller the
' outcome: -1 if nothing was worked out, -3 on Cancel, otherwise the chosen or suggested units.
Imports NAV4_DBAcc
Imports DorvaLor.Share_Rpts
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input


Public Class SlidingScaleCalc
    ''' <summary>
    ''' The form events record the last window position and size here, and Closing passes them to
    ''' SetWindowValues.
    ''' </summary>
    Private lastTop As Int32 = 0
    Private lastLeft As Int32 = 0
    Private lastHt As Int32 = 0
    Private lastWid As Int32 = 0

    ''' <summary>
    ''' lclCalcTot stays -1 until DoCalcs or a dose option sets it, and Cancel sets it to -3.
    ''' </summary>
    Private lclItemDescrip As String = "[Unknown]", lclCalcTot As Double = -1
    ''' <summary>
    ''' Holds flat triples of low bound, high bound and units, one triple per parsed range. They are
    ''' in the same order as the combo items after the blank item at index 0, which is why DoCalcs
    ''' steps through the list by 3.
    ''' </summary>
    Private scaleRanges As New List(Of Double)
    ''' <summary>
    ''' The combo index that DoCalcs matched; the SelectionChanged handler forces the combo back to
    ''' it, so the user cannot pick a range.
    ''' </summary>
    Private lclScaleIndex As Integer = 0
    ''' <summary>
    ''' lclAdminTimeOK stays True unless Loaded finds an earlier administration too close to
    ''' AdminTime; when False, every calculation in DoCalcs shows zero.
    ''' </summary>
    Private lclAdminTime As Integer = -1, lclBGReading As Integer = 0, lclCarbReading As Integer = 0, lclAdminTimeOK As Boolean = True
    Private prog_ctrl As Boolean = True
    ''' <summary>
    ''' Starts as an empty record so the handlers have something to read if the caller never assigns
    ''' SlidingScaleRec.
    ''' </summary>
    Private cur_SS As NAV4_DBAcc.SlidingScale = New NAV4_DBAcc.SlidingScale

    Public Sub New()
        ' This call is required by the designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Call SetWindow("SlidingScaleCalc", Me)
    End Sub

    Public Property AdminTime As Integer
        Get
            Return lclAdminTime
        End Get
        Set(value As Integer)
            lclAdminTime = value
        End Set
    End Property
    ''' <summary>
    ''' The "####" format turns 0 into an empty string, so a zero reading leaves the box blank and
    ''' DoCalcs treats it as no reading.
    ''' </summary>
    Public Property BGReading As Integer
        Get
            Return lclBGReading
        End Get
        Set(value As Integer)
            lclBGReading = value
            Me.txt_Actual_bg.Text = lclBGReading.ToString("####")
            Call DoCalcs()
        End Set
    End Property

    Public ReadOnly Property CalcTot As Double
        Get
            Return lclCalcTot
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as BGReading: it fills txt_CarbCount and recalculates at once.
    ''' </summary>
    Public Property CarbReading As Integer
        Get
            Return lclCarbReading
        End Get
        Set(value As Integer)
            lclCarbReading = value
            Me.txt_CarbCount.Text = lclCarbReading.ToString("####")
            Call DoCalcs()
        End Set
    End Property
    Public Property ItemDescrip As String
        Get
            Return lclItemDescrip
        End Get
        Set(value As String)
            lclItemDescrip = value
        End Set
    End Property

    Public Property SlidingScaleRec As NAV4_DBAcc.SlidingScale
        Get
            Return cur_SS
        End Get
        Set(value As NAV4_DBAcc.SlidingScale)
            cur_SS = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the last position and size that the LocationChanged and SizeChanged handlers
    ''' recorded.
    ''' </summary>
    Private Sub SlidingScaleCalc_Closing(sender As Object, EventArgs As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Call SetWindowValues("SlidingScaleCalc", Me.lastHt, Me.lastWid, Me.lastTop, Me.lastLeft)
    End Sub

    ''' <summary>
    ''' The order matters here. CboPopulate must fill scaleRanges before DoCalcs can match a range,
    ''' and the last-administration check must set lclAdminTimeOK before DoCalcs reads it.
    ''' </summary>
    Private Sub SlidingScaleCalc_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        Dim tmpSQL As String, tmpAdminTime As String, dest_Date As Date
        Const THIS_PROC As String = "SlidingScaleCalc.SlidingScaleCalc_Load"

        Try
            Me.Cursor = Cursors.Wait
            Me.txt_ItemName.Text = Me.ItemDescrip
            Me.DisplayInfo.Text = ""
            Me.lbl_Calc1_Msg.Foreground = brush_Required
            Me.lbl_Calc2_Msg.Foreground = brush_Required

            Call CboPopulate(Me.cur_SS)

            If Me.cur_SS.BG_Threshhold1 > 0 Then
                Me.lbl_Threshhold1.Content = Me.cur_SS.BG_Threshhold1.ToString
            Else
                Me.lbl_Threshhold1.Content = "[N/A]"
            End If

            If Me.cur_SS.BG_AdminAfterHrs > 0 Then
                Me.lbl_AdminAfterHrs.Content = FmtNumber(Me.cur_SS.BG_AdminAfterHrs, True)
                ' Finds the latest Med_Time for this student and medication on visits dated after
                ' yesterday, which means today or later.
                tmpSQL = "Select max(m.Med_Time) from Visit_Meds as m" 'Retrieve time last given
                tmpSQL &= " Left Join Visit_Log As l"
                tmpSQL &= " On m.Student_Key = l.Student_Key And m.Visit_No = l.Visit_No And m.Revision_No = l.Revision_No"
                tmpSQL &= " Where l.Student_Key = " & Prep_Fld(Me.cur_SS.Student_Key)
                tmpSQL &= " And m.Med_Key = " & Prep_Fld(Me.cur_SS.Ref_Key)
                dest_Date = Date.Today.AddDays(-1)
                tmpSQL &= " And l.Visit_Date > " & Prep_Fld(dest_Date.ToString("MM/dd/yyyy"))
                tmpAdminTime = DB_Access.ScalarResult(NA_Globals.DBType, tmpSQL)
                ' An empty result means no administration was found, so lclAdminTimeOK keeps its
                ' True default.
                If tmpAdminTime.Trim.Length > 0 Then
                    ' The hours are turned into minutes before Add_Time, so BG_AdminAfterHrs = 3
                    ' passes 180. A fraction such as 1.5 passes 90.
                    Me.lclAdminTimeOK = Add_Time(CShort(ParseInt(tmpAdminTime, -1)), CShort(Me.cur_SS.BG_AdminAfterHrs * 60)) < Me.lclAdminTime
                End If
            Else
                Me.lbl_AdminAfterHrs.Content = "[N/A]"
            End If

            Call DoCalcs()

            Me.txt_Notes.Text = Me.cur_SS.Notes

        Catch ex As Exception
            ' Errors are only logged when uiTrace is set. The Finally block restores the cursor
            ' either way.
            If uiTrace Then Logit.LogMulti(THIS_PROC & ": Error - " & ex.Message)
        Finally
            Me.Cursor = Cursors.Arrow
            Me.prog_ctrl = False
        End Try

    End Sub

    Private Sub Form_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        ' Mod 10000 keeps the stored value below 10000 in size; for example, a Top of 10250 is
        ' stored as 250.
        Me.lastTop = CInt(Me.Top Mod 10000)
        Me.lastLeft = CInt(Me.Left Mod 10000)
    End Sub

    Private Sub Form_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles Me.SizeChanged
        Me.lastHt = CInt(Me.ActualHeight Mod 10000)
        Me.lastWid = CInt(Me.ActualWidth Mod 10000)
    End Sub

    Private Sub Cmd_Cancel_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_Cancel.Click
        ' -3 lets the caller tell a cancel apart from the -1 default and from any real dose.
        Me.lclCalcTot = -3
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without changing lclCalcTot, so the caller gets whatever DoCalcs or the dose options
    ''' last set.
    ''' </summary>
    Private Sub Cmd_Finished_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_Finished.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both text boxes also have their own PreviewTextInput handler further down, so each keystroke
    ''' runs through both checks.
    ''' </summary>
    Private Sub Check_KeyPress_Integer(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles txt_Actual_bg.PreviewTextInput, txt_CarbCount.PreviewTextInput
        Call FldValidation.KeypressValidate_Integer(sender, e)
    End Sub

    Private Sub Txt_MouseUp(ByVal sender As Object, ByVal e As System.Windows.DependencyPropertyChangedEventArgs) Handles txt_Actual_bg.IsMouseCaptureWithinChanged, txt_CarbCount.IsMouseCaptureWithinChanged
        Call MouseClickInTextbox(CType(sender, TextBox))
    End Sub

    Private Sub Txt_Actual_bg_GotFocus(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles txt_Actual_bg.GotFocus
        Call GotFocusTasks(Me.txt_Actual_bg)
        Me.DisplayInfo.Text = "Enter the actual blood glucose reading as a number."
    End Sub

    ''' <summary>
    ''' The static flag blocks re-entry, because the Focus calls below can raise focus events on
    ''' this box again while the handler is running.
    ''' </summary>
    Private Sub Txt_Actual_bg_PreviewLostKeyboardFocus(ByVal sender As Object, ByVal e As KeyboardFocusChangedEventArgs) Handles txt_Actual_bg.PreviewLostKeyboardFocus
        Static dblClickFlag As Boolean : If dblClickFlag Then Exit Sub

        Dim lclText As String, chkChars As String
        Dim x As Integer
        Dim tmpNum As Integer
        Dim badValue As Boolean

        Try
            dblClickFlag = True
            lclText = Me.txt_Actual_bg.Text.Replace(" ", "")

            chkChars = "0123456789"
            badValue = False
            ' Working from the right means that removing a character never shifts one that is
            ' still to be checked. For example, "1a2" keeps '2', drops 'a' and ends as "12".
            For x = lclText.Length - 1 To 0 Step -1 'Right to left, removing any non-numeric characters
                If Not chkChars.Contains(lclText.Substring(x, 1)) Then
                    badValue = True : SoundBeep()
                    If x = 0 Then
                        If lclText.Length > 1 Then
                            lclText = lclText.Substring(1)
                        Else
                            lclText = ""
                        End If
                    ElseIf x = lclText.Length - 1 Then
                        lclText = lclText.Substring(0, x)
                    Else
                        lclText = lclText.Substring(0, x) & lclText.Substring(x + 1)
                    End If
                End If
            Next
            ' If any character was dropped, the cleaned text is put back, the box is refocused,
            ' and the handler leaves without recalculating.
            Me.txt_Actual_bg.Text = lclText : If badValue Then Me.txt_Actual_bg.Focus() : Exit Sub

            badValue = False
            ' Empty text becomes -1, so a blank box counts as bad alongside zero. A positive value
            ' is reformatted by FmtNumber.
            If Chk_Real_Range(lclText, 0, 999, True) Then
                If lclText.Length = 0 Then lclText = "-1"
                tmpNum = ParseInt(lclText, -1)
                If tmpNum <= 0 Then
                    badValue = True
                Else
                    lclText = FmtNumber(tmpNum, True)
                End If
            Else
                badValue = True : lclText = "-1" : tmpNum = -1
                Me.txt_Actual_bg.Text = ""
            End If
            If badValue Then Me.txt_Actual_bg.Focus()

            ' A blank, zero or out-of-range value leaves the box empty, which DoCalcs reads as "no
            ' reading".
            If tmpNum <= 0 Then
                Me.txt_Actual_bg.Text = ""
            Else
                Me.txt_Actual_bg.Text = lclText
            End If
            Call DoCalcs()

        Catch ex As Exception
        Finally
            dblClickFlag = False
        End Try
    End Sub

    Private Sub Txt_Actual_bg_PreviewTextInput(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles txt_Actual_bg.PreviewTextInput
        ' Looks at the last character already in the box, not the one being typed, and blocks the
        ' input with a beep if that character is not a digit. An empty box passes, because any
        ' string contains "".
        Dim chkChar As String, chkStr As String

        Call FldValidation.KeypressValidate_Text(Me.txt_Actual_bg, e)

        chkStr = Me.txt_Actual_bg.Text : If chkStr.Length > 1 Then chkStr = chkStr.Substring(chkStr.Length - 1)
        chkChar = "0123456789"
        If Not chkChar.Contains(chkStr) Then SoundBeep() : e.Handled = True
    End Sub

    Private Sub Txt_CarbCount_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles txt_CarbCount.GotFocus
        Call GotFocusTasks(Me.txt_CarbCount)
        Me.DisplayInfo.Text = "Enter the grams of carbohydrates in the meal/snack as a number."
    End Sub

    ''' <summary>
    ''' Same cleanup and range check as the blood glucose box, applied to the carbohydrate grams.
    ''' </summary>
    Private Sub Txt_CarbCount_PreviewLostKeyboardFocus(ByVal sender As Object, ByVal e As KeyboardFocusChangedEventArgs) Handles txt_CarbCount.PreviewLostKeyboardFocus
        Static dblClickFlag As Boolean : If dblClickFlag Then Exit Sub

        Dim lclText As String, chkChars As String
        Dim x As Integer
        Dim tmpNum As Integer
        Dim badValue As Boolean

        Try
            dblClickFlag = True
            ' Spaces are removed before the digit scan, so "1 5" becomes "15" with no beep.
            lclText = Me.txt_CarbCount.Text.Replace(" ", "")

            chkChars = "0123456789"
            badValue = False
            For x = lclText.Length - 1 To 0 Step -1 'Right to left, removing any non-numeric characters
                If Not chkChars.Contains(lclText.Substring(x, 1)) Then
                    badValue = True : SoundBeep()
                    If x = 0 Then
                        If lclText.Length > 1 Then
                            lclText = lclText.Substring(1)
                        Else
                            lclText = ""
                        End If
                    ElseIf x = lclText.Length - 1 Then
                        lclText = lclText.Substring(0, x)
                    Else
                        lclText = lclText.Substring(0, x) & lclText.Substring(x + 1)
                    End If
                End If
            Next
            ' Exits before DoCalcs whenever a character was removed, so the user sees the cleaned
            ' text before any recalculation.
            Me.txt_CarbCount.Text = lclText : If badValue Then Me.txt_CarbCount.Focus() : Exit Sub

            badValue = False
            If Chk_Real_Range(lclText, 0, 999, True) Then
                If lclText.Length = 0 Then lclText = "-1"
                tmpNum = ParseInt(lclText, -1)
                If tmpNum <= 0 Then
                    badValue = True
                Else
                    lclText = FmtNumber(tmpNum, True)
                End If
            Else
                badValue = True : lclText = "-1" : tmpNum = -1
                Me.txt_CarbCount.Text = ""
            End If
            If badValue Then Me.txt_CarbCount.Focus()

            If tmpNum <= 0 Then
                Me.txt_CarbCount.Text = ""
            Else
                Me.txt_CarbCount.Text = lclText
            End If
            Call DoCalcs()

        Catch ex As Exception
        Finally
            dblClickFlag = False
        End Try
    End Sub

    ''' <summary>
    ''' Same last-character check as the blood glucose box.
    ''' </summary>
    Private Sub Txt_CarbCount_PreviewTextInput(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles txt_CarbCount.PreviewTextInput
        Dim chkChar As String, chkStr As String

        Call FldValidation.KeypressValidate_Text(Me.txt_CarbCount, e)

        chkStr = Me.txt_CarbCount.Text : If chkStr.Length > 1 Then chkStr = chkStr.Substring(chkStr.Length - 1)
        chkChar = "0123456789"
        If Not chkChar.Contains(chkStr) Then SoundBeep() : e.Handled = True
    End Sub

    Private Sub Cbo_Scale_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cbo_Scale.SelectionChanged
        ' Setting SelectedIndex inside the handler raises SelectionChanged again; the static flag
        ' makes that nested call return at once.
        Static dblClickFlag As Boolean = False : If dblClickFlag Then Exit Sub

        Try
            dblClickFlag = True
            Me.cbo_Scale.SelectedIndex = Me.lclScaleIndex

        Catch ex As Exception
        Finally
            dblClickFlag = False
        End Try
    End Sub

    ''' <summary>
    ''' ResolveControlIndex gives 1 or 2 for the two options. The leading number of the option's
    ''' text becomes the total, so "3.5 units" sets lclCalcTot to 3.5.
    ''' </summary>
    Private Sub Opt_Amt_Checked(sender As Object, e As RoutedEventArgs) Handles opt_Amt1.Checked, opt_Amt2.Checked
        Dim optIndex As Integer, indexValue As Integer
        Dim lclOptCtrl As RadioButton = Nothing
        Dim acValue As String

        optIndex = ResolveControlIndex(sender, lclOptCtrl) : If optIndex = -1 Then Exit Sub
        indexValue = optIndex
        If indexValue = 1 OrElse indexValue = 2 Then
            acValue = GetLeadingNos(lclOptCtrl.Content.ToString)

            Me.lbl_Total.Content = acValue
            Me.lclCalcTot = ParseDbl(acValue, 0)
        Else
            Me.lbl_Total.Content = "--"
            Me.lclCalcTot = 0
        End If
    End Sub

    Private Sub Opt_Amt_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles opt_Amt1.GotFocus, opt_Amt2.GotFocus
        Me.DisplayInfo.Text = "Select the dosage amount you want to use."
    End Sub

    ''' <summary>
    ''' Each "~"-separated entry has the form low-high&gt;units. For example, "151-200&gt;2" shows
    ''' "From 151   To 200 &gt;&gt; 2 units" and adds 151, 200 and 2. A missing low bound shows
    ''' "From 1" but stores 0, and a missing high bound stores 999.
    ''' </summary>
    Private Sub CboPopulate(ss As NAV4_DBAcc.SlidingScale)
        Dim rangeTxt As String, tmpStr As String, hyphenIndex As Integer, gtIndex As Integer
        Dim lowRange As Integer, upperRange As Integer, insulinAmt As Double, rangeAmts() As String
        Dim x As Integer

        rangeAmts = ss.Range_Amts.Split(CChar("~"))
        ' The blank first item is index 0, which DoCalcs selects when no range matches.
        Call Add_cbo_Item(Me.cbo_Scale, "")
        For x = 0 To rangeAmts.Length - 1
            rangeTxt = rangeAmts(x)
            hyphenIndex = rangeTxt.IndexOf("-")
            If hyphenIndex > -1 Then
                If hyphenIndex > 0 Then
                    lowRange = ParseInt(rangeTxt.Substring(0, hyphenIndex), 0)
                    tmpStr = "From " & lowRange.ToString
                Else
                    tmpStr = "From 1" : lowRange = 0
                End If
                ' Appending a space keeps Substring in range when the hyphen is the last character
                ' of the entry.
                rangeTxt = (rangeTxt & " ").Substring(hyphenIndex + 1).Trim
                gtIndex = rangeTxt.IndexOf(">")
                If gtIndex > -1 Then
                    If gtIndex > 0 Then
                        upperRange = ParseInt(rangeTxt.Substring(0, gtIndex), 0)
                        tmpStr &= "   To " & upperRange.ToString
                    Else
                        tmpStr &= "   To 999" : upperRange = 999
                    End If

                    rangeTxt = (rangeTxt & " ").Substring(gtIndex + 1).Trim
                    ' Entries with no hyphen, no ">" or no amount add neither a combo item nor a
                    ' triple, which keeps the two lists aligned.
                    If rangeTxt.Length > 0 Then
                        insulinAmt = ParseDbl(rangeTxt, 0)
                        tmpStr &= " >> " & insulinAmt.ToString & " units"
                        Call Add_cbo_Item(Me.cbo_Scale, tmpStr)
                        scaleRanges.Add(lowRange) : scaleRanges.Add(upperRange) : scaleRanges.Add(insulinAmt)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The formula templates have their placeholders replaced with real values, so the labels show
    ''' the worked arithmetic next to each result.
    ''' </summary>
    Private Sub DoCalcs()
        Dim lclFactor As String = "(ABS - TBS) ÷ FAC = RES", lclCalc1 As String, lclCalc2 As String
        Dim lclFactor2 As String = "(ABS - THA) ÷ FAC = RES"
        Dim lclRuleCalc As String = "CIM ÷ CPU = RES", lclCalc3 As String, abs_amt As Integer
        Dim lclCalc1Num As Double, lclCalc2Num As Double, lclScaleAmt As Double
        Dim tmpTot As Double = 0, processedBG As Boolean = False

        Me.lbl_Calc1_Msg.Content = "" : Me.lbl_Calc2_Msg.Content = ""

        If Me.txt_Actual_bg.Text.Trim.Length > 0 Then
            abs_amt = ParseInt(Me.txt_Actual_bg.Text, 0)
            lclScaleAmt = 0 : lclScaleIndex = 0
            ' The first range containing the reading wins, and the +1 skips the blank combo item.
            ' For example, with [0,150,0,151,200,2] a reading of 175 matches at x=3, giving index
            ' 2 and 2 units. No match gives index 0 and 0 units.
            For x As Integer = 0 To scaleRanges.Count - 2 Step 3
                If abs_amt >= scaleRanges.Item(x) AndAlso abs_amt <= scaleRanges.Item(x + 1) Then
                    lclScaleIndex = (x \ 3) + 1
                    lclScaleAmt = scaleRanges.Item(x + 2)
                    Exit For
                End If
            Next
            Me.cbo_Scale.SelectedIndex = lclScaleIndex

            ' Doses are only worked out when the reading is above BG_Threshhold1, or no threshold
            ' is set (below 1), and no recent administration blocked it.
            If (Me.cur_SS.BG_Threshhold1 < abs_amt OrElse Me.cur_SS.BG_Threshhold1 < 1) AndAlso Me.lclAdminTimeOK Then

                Me.lbl_Result0.Content = lclScaleAmt.ToString("0.00")
                tmpTot += lclScaleAmt

                If Me.cur_SS.BG_Target > 0 AndAlso Me.cur_SS.BG_CorrectionFactor1 > 0 Then
                    lclCalc1 = lclFactor.Replace("ABS", abs_amt.ToString)
                    lclCalc1 = lclCalc1.Replace("TBS", Me.cur_SS.BG_Target.ToString)
                    lclCalc1 = lclCalc1.Replace("FAC", Me.cur_SS.BG_CorrectionFactor1.ToString)
                    ' Example: a reading of 250, target 150 and factor 50 give 2.00. A negative
                    ' result shows "No insulin recommended" and adds nothing to the total.
                    lclCalc1Num = (abs_amt - Me.cur_SS.BG_Target) / Me.cur_SS.BG_CorrectionFactor1
                    lclCalc1Num = RoundNum(lclCalc1Num, 0.01)
                    lclCalc1 = lclCalc1.Replace("RES", FmtNumber(lclCalc1Num, True))
                    If lclCalc1Num < 0 Then
                        Me.lbl_Calc1_Msg.Content = "No insulin recommended"
                        Me.lbl_Result1.Content = "0.00"
                    Else
                        Me.lbl_Result1.Content = lclCalc1Num.ToString("0.00")
                        tmpTot += lclCalc1Num
                    End If
                    processedBG = True
                Else
                    lclCalc1 = "[Not used]" : Me.lbl_Calc1.Foreground = brush_Required
                End If

                If Me.cur_SS.BG_Threshhold2 > 0 AndAlso Me.cur_SS.BG_CorrectionFactor2 > 0 Then
                    lclCalc2 = lclFactor2.Replace("ABS", abs_amt.ToString)
                    lclCalc2 = lclCalc2.Replace("THA", Me.cur_SS.BG_Threshhold2.ToString)
                    lclCalc2 = lclCalc2.Replace("FAC", FmtNumber(Me.cur_SS.BG_CorrectionFactor2 / Me.cur_SS.Unit4CorFac, True))
                    ' The second factor is divided by Unit4CorFac first. Example: a reading of
                    ' 250, threshold 200, factor 100 and Unit4CorFac 2 give 50 ÷ 50 = 1.00.
                    lclCalc2Num = (abs_amt - Me.cur_SS.BG_Threshhold2) / (Me.cur_SS.BG_CorrectionFactor2 / Me.cur_SS.Unit4CorFac)
                    lclCalc2Num = RoundNum(lclCalc2Num, 0.01)
                    lclCalc2 = lclCalc2.Replace("RES", FmtNumber(lclCalc2Num, True))
                    If lclCalc2Num < 0 Then
                        Me.lbl_Calc2_Msg.Content = "No insulin recommended"
                        Me.lbl_Result2.Content = "0.00"
                    Else
                        Me.lbl_Result2.Content = lclCalc2Num.ToString("0.00")
                        tmpTot += lclCalc2Num
                    End If
                    processedBG = True
                Else
                    lclCalc2 = "[Not used]" : Me.lbl_Calc2.Foreground = brush_Required
                End If
            ElseIf Me.lclAdminTimeOK Then
                lclCalc1 = "Glucose reading below threshhold"
                lclCalc2 = "Glucose reading below threshhold"
                Me.lbl_Result0.Content = "0" : Me.lbl_Result1.Content = "0" : Me.lbl_Result2.Content = "0"
            Else
                If Me.lclItemDescrip.Trim.Length > 0 Then
                    abs_amt = Me.lclItemDescrip.IndexOf(",")
                    If abs_amt > 0 Then
                        lclCalc1 = Me.lclItemDescrip.Substring(0, abs_amt)
                    Else
                        abs_amt = Me.lclItemDescrip.IndexOf("[")
                        If abs_amt > 0 Then
                            lclCalc1 = Me.lclItemDescrip.Substring(0, abs_amt)
                        Else
                            lclCalc1 = "Med"
                        End If
                    End If
                Else
                    lclCalc1 = "Med"
                End If
                lclCalc1 &= " administered within last " & FmtNumber(Me.cur_SS.BG_AdminAfterHrs, True) & " hours"
                lclCalc2 = lclCalc1
                Me.lbl_Result0.Content = "0" : Me.lbl_Result1.Content = "0" : Me.lbl_Result2.Content = "0"
            End If
        Else
            ' With no reading, abs_amt stays 0. The carb section below therefore only computes a
            ' dose when BG_Threshhold1 is unset.
            Me.cbo_Scale.SelectedIndex = 0
            lclCalc1 = "" : lclCalc2 = ""
            Me.lbl_Result0.Content = "0" : Me.lbl_Result1.Content = "0" : Me.lbl_Result2.Content = "0"
        End If
        Me.lbl_Calc1.Content = lclCalc1 : Me.lbl_Calc2.Content = lclCalc2

        If Me.txt_CarbCount.Text.Trim.Length > 0 Then
            ' Uses the same gate as the reading section, with abs_amt still holding the blood
            ' glucose value until it is overwritten with the carb grams.
            If (Me.cur_SS.BG_Threshhold1 < abs_amt OrElse Me.cur_SS.BG_Threshhold1 < 1) AndAlso Me.lclAdminTimeOK Then

                If Me.cur_SS.CarbCoverage > 0 Then
                    abs_amt = ParseInt(Me.txt_CarbCount.Text, 0)
                    lclCalc3 = lclRuleCalc.Replace("CIM", abs_amt.ToString)
                    lclCalc3 = lclCalc3.Replace("CPU", FmtNumber(Me.cur_SS.CarbCoverage / Me.cur_SS.Unit4CarbCnt, True))
                    ' Example: 60 g with CarbCoverage 15 and Unit4CarbCnt 1 gives 4.00 units.
                    lclScaleAmt = abs_amt / (Me.cur_SS.CarbCoverage / Me.cur_SS.Unit4CarbCnt)
                    lclScaleAmt = RoundNum(lclScaleAmt, 0.01)
                    lclCalc3 = lclCalc3.Replace("RES", FmtNumber(lclScaleAmt, True))
                    Me.lbl_Result3.Content = lclScaleAmt.ToString("0.00")
                    tmpTot += lclScaleAmt
                    processedBG = True
                Else
                    lclCalc3 = "[Not used]" : Me.lbl_Calc3.Foreground = brush_Required
                End If
            ElseIf Me.lclAdminTimeOK Then
                lclCalc3 = "Glucose reading below threshhold" : Me.lbl_Result3.Content = "0"
            Else
                lclCalc3 = "Med administered with last " & FmtNumber(Me.cur_SS.BG_AdminAfterHrs, True) & " hours"
                Me.lbl_Result3.Content = "0"
            End If
        Else
            lclCalc3 = "" : Me.lbl_Result3.Content = "0"
        End If
        Me.lbl_Calc3.Content = lclCalc3

        Dim dose_1 As Double, roundBy5 As Double
        Dim decPart As Double

        ' The fraction of the total, rounded to cents, decides whether a half-unit choice is
        ' offered. For example, 4.30 gives 0.30, so both a whole-unit and a half-step amount are
        ' offered, while fractions below 0.25 or from 0.75 up offer only the whole-unit amount.
        lclScaleAmt = RoundNum(tmpTot, 0.01)
        Me.lbl_Result4.Content = lclScaleAmt.ToString("0.00")
        decPart = lclScaleAmt Mod 1
        If decPart < 0.25 Then
            dose_1 = RoundNum(tmpTot, 1.0) : roundBy5 = 0
        ElseIf decPart < 0.5 Then
            dose_1 = RoundNum(tmpTot, 1.0) : roundBy5 = RoundNum(tmpTot, 0.5)
        ElseIf decPart < 0.75 Then
            dose_1 = RoundNum(tmpTot, 1.0) : roundBy5 = RoundNum(tmpTot, 0.5)
        Else
            dose_1 = RoundNum(tmpTot, 1.0) : roundBy5 = 0
        End If
        ' The half-step rounded total is the single suggestion when no choice is offered.
        tmpTot = RoundNum(tmpTot, 0.5)

        ' The two options appear only when some calculation ran and a half-step amount exists.
        ' Until one is checked, the total shows "--" and lclCalcTot is 0; Opt_Amt_Checked sets the
        ' real value once the user picks.
        If processedBG AndAlso roundBy5 > 0 Then
            Me.opt_Amt1.Visibility = Visibility.Visible : Me.opt_Amt2.Visibility = Visibility.Visible
            Me.lbl_Choices.Content = "Use the following dose amount: "
            Me.opt_Amt1.Content = dose_1.ToString & " units"
            Me.opt_Amt2.Content = roundBy5.ToString & " units"
            If Me.opt_Amt1.IsChecked Then
                Me.lbl_Total.Content = dose_1.ToString : tmpTot = dose_1
            ElseIf Me.opt_Amt2.IsChecked Then
                Me.lbl_Total.Content = roundBy5.ToString : tmpTot = roundBy5
            Else
                Me.lbl_Total.Content = "--" : tmpTot = 0
            End If
        Else
            Me.opt_Amt1.Visibility = Visibility.Collapsed : Me.opt_Amt2.Visibility = Visibility.Collapsed
            Me.lbl_Choices.Content = "The following dose amount is suggested: " & tmpTot.ToString & " units"
            Me.lbl_Total.Content = tmpTot.ToString

        End If
        ' Every run overwrites lclCalcTot, including any value an option set earlier, so the
        ' caller always sees the latest calculation.
        Me.lclCalcTot = tmpTot

    End Sub

End Class
