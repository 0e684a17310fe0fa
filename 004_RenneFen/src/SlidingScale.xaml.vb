' Edits one sliding-scale record: a grid of carb ranges, each with a unit amount, plus
' blood-glucose settings, unit choices and notes. The caller assigns SlidingScaleRec, CanEdit and
' ItemDescrip before the window loads. Loaded then parses the record's Range_Amts text into grid
' rows and fills the boxes. Each text box cleans and commits its value into cur_SS when it loses
' keyboard focus, and grid edits go through key and edit handlers that validate the cell and keep
' a blank row at the end. Finished packs the rows back into Range_Amts, and Cancel copies the
' snapshot in orig_SS back into cur_SS. prog_ctrl stays True until Loaded finishes, so that
' control events raised while the window is being filled are not counted as user edits.
Option Compare Text
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports DorvaLor

Partial Public Class SlidingScale
   Inherits Window

   ''' <summary>
   ''' Window geometry kept by the LocationChanged and SizeChanged handlers and handed to
   ''' Generic.SetWindowValues on Closing. Each value is reduced Mod 10000 before CInt.
   ''' </summary>
   Private lastTop As Integer = 0
   Private lastLeft As Integer = 0
   Private lastHt As Integer = 0
   Private lastWid As Integer = 0
   ''' <summary>
   ''' Edit permission set through CanEdit. It defaults to view-only, so a caller that never sets it
   ''' gets a read-only window with a "_Quit" button.
   ''' </summary>
   Private lclCanEdit As Boolean = False
   Private lclCallingForm As Window = Nothing
   ''' <summary>
   ''' Shown in txt_ItemName on load when the caller gives no description.
   ''' </summary>
   Private lclItemDescrip As String = "[Unknown]"

   ''' <summary>
   ''' Stays True from construction until the Finally of Loaded. While it is True, the AutoCalc,
   ''' unit-option and cell-edit handlers ignore their events, and dg_Scale_Validate accepts
   ''' anything. This keeps the control values set during loading from being recorded as changes.
   ''' </summary>
   Private prog_ctrl As Boolean = True
   ''' <summary>
   ''' Set by any user change in this session and exposed through Modified. Cancel clears it.
   ''' Finished rebuilds Range_Amts only when it is True.
   ''' </summary>
   Private lclModified As Boolean = False
   ''' <summary>
   ''' The record being edited. SlidingScaleRec replaces it, and every commit handler writes its
   ''' field values here.
   ''' </summary>
   Private cur_SS As New NAV4_DBAcc.SlidingScale
   ''' <summary>
   ''' Snapshot taken by the SlidingScaleRec setter through SlidingScales.Copy. Cancel copies its
   ''' field values back into cur_SS.
   ''' </summary>
   Private orig_SS As New NAV4_DBAcc.SlidingScale

   ''' <summary>
   ''' Grid rows, one disp3Col per range: Column0 holds the start level, Column1 the end level and
   ''' Column2 the units. Ref_Key is a numeric string used by FindIndex to map a grid item back to
   ''' its entry here.
   ''' </summary>
   Private disp_SSs As New disp3Cols

   Public Sub New()
      InitializeComponent()
      ' Registers the window under the key "SlidingScale", the same key Closing uses to store the
      ' last size and position.
      Generic.SetWindow("SlidingScale", Me)
   End Sub

   Private Sub SlidingScale_Closing(ByVal sender As Object, ByVal EventArgs As System.ComponentModel.CancelEventArgs) Handles Me.Closing
      ' Saves the last geometry recorded by the LocationChanged and SizeChanged handlers. The
      ' values stay 0 if those events never fired.
      Generic.SetWindowValues("SlidingScale", lastHt, lastWid, lastTop, lastLeft)
   End Sub

   Private Sub SlidingScale_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
      Try
         ' The wait cursor is put back in the Finally, even if filling the controls throws.
         Me.Cursor = Input.Cursors.Wait
         txt_ItemName.Text = ItemDescrip
         DisplayInfo.Text = ""

         ' Rows are built from cur_SS as it stands at load time, so SlidingScaleRec must be
         ' assigned before the window is shown.
         disp_SSs = Bld_dispSS(cur_SS)
         ' Only an editable window gets the trailing blank row that the user types new ranges
         ' into.
         If CanEdit Then
            AssureSSAdditions()
         End If
         dg_Scale.ItemsSource = Nothing          'Need to reload grids when the collection it is pointing
         dg_Scale.ItemsSource = disp_SSs         'to - changes.  Also depends if Primary Key is defined.

         ' Setting IsChecked raises Checked or Unchecked, but prog_ctrl is still True, so
         ' chk_AutoCalc_Changed leaves the record and access alone.
         chk_AutoCalc.IsChecked = cur_SS.AutoCalc
         ' Zero or negative values show as a blank box, matching the -1 "no value" marker the
         ' focus-loss handlers store. For example, a BG_Target of -1 shows empty and 120 shows
         ' "120".
         If 0 < cur_SS.BG_Target Then
            txt_Target_bg.Text = cur_SS.BG_Target.ToString
         Else
            txt_Target_bg.Text = ""
         End If
         If 0 < cur_SS.BG_CorrectionFactor1 Then
            txt_CorrectionFactor1.Text = cur_SS.BG_CorrectionFactor1.ToString
         Else
            txt_CorrectionFactor1.Text = ""
         End If
         If 0 < cur_SS.BG_Threshhold1 Then
            txt_Threshhold1.Text = cur_SS.BG_Threshhold1.ToString
         Else
            txt_Threshhold1.Text = ""
         End If
         If 0 < cur_SS.BG_AdminAfterHrs Then
            ' The hours value is converted to Double for FmtNumber; the commit handler stores it
            ' back with CDec.
            txt_AdminAfterHrs.Text = Share_Rpts.FmtNumber(CDbl(cur_SS.BG_AdminAfterHrs), True)
         Else
            txt_AdminAfterHrs.Text = ""
         End If
         ' Only a stored value of exactly 1 selects opt_Units_1. Any other value, such as the 0.5
         ' written by opt_Units_Checked, selects opt_Units_0. The resulting Checked event is
         ' ignored because prog_ctrl is still True.
         If 1 = cur_SS.Unit4CorFac Then
            opt_Units_1.IsChecked = True
         Else
            opt_Units_0.IsChecked = True
         End If
         If 0 < cur_SS.BG_CorrectionFactor2 Then
            txt_CorrectionFactor2.Text = cur_SS.BG_CorrectionFactor2.ToString
         Else
            txt_CorrectionFactor2.Text = ""
         End If
         If 0 < cur_SS.BG_Threshhold2 Then
            txt_Threshhold2.Text = cur_SS.BG_Threshhold2.ToString
         Else
            txt_Threshhold2.Text = ""
         End If
         ' Same rule for the carb-count unit: 1 selects opt_Units_3, anything else selects
         ' opt_Units_2.
         If 1 = cur_SS.Unit4CarbCnt Then
            opt_Units_3.IsChecked = True
         Else
            opt_Units_2.IsChecked = True
         End If
         If 0 < cur_SS.CarbCoverage Then
            txt_CarbCoverage.Text = cur_SS.CarbCoverage.ToString
         Else
            txt_CarbCoverage.Text = ""
         End If
         txt_Notes.Text = cur_SS.Notes

         ' The numeric fields and the grid open for editing only when the window is editable and
         ' AutoCalc is off. Notes, the AutoCalc box and the buttons depend on lclCanEdit alone
         ' inside Set_Access.
         Set_Access(lclCanEdit AndAlso Not cur_SS.AutoCalc)
      Catch ex As Exception
         ' A load error is logged only when tracing is on. The window stays open with whatever
         ' controls were filled before the failure.
         If ProjStuf.uiTrace Then ProjStuf.Logit.LogMulti("SlidingScale.SlidingScale_Load: Error - " & ex.Message)
      Finally
         Me.Cursor = Input.Cursors.Arrow
         ' Cleared in the Finally so that user events are honoured afterwards, even when loading
         ' failed part way.
         prog_ctrl = False
      End Try
   End Sub

   ''' <summary>
   ''' Only stored and returned here; nothing in this window reads it.
   ''' </summary>
   Public Property CallingForm() As System.Windows.Window
      Get
         Return Me.lclCallingForm
      End Get
      Set(ByVal Value As System.Windows.Window)
         lclCallingForm = Value
      End Set
   End Property

   ''' <summary>
   ''' Before Loaded has run (prog_ctrl True) a new value is only stored, and Loaded applies it.
   ''' After loading, switching to editable calls Set_Access(True), which opens every field without
   ''' regard to AutoCalc.
   ''' </summary>
   Public Property CanEdit() As Boolean
      Get
         Return lclCanEdit
      End Get
      Set(Value As Boolean)
         If lclCanEdit <> Value Then
            lclCanEdit = Value
            If Not prog_ctrl AndAlso lclCanEdit Then
               Set_Access(lclCanEdit)
            End If
         End If
      End Set
   End Property

   ''' <summary>
   ''' Copied into txt_ItemName during Loaded, so it must be set before the window is shown.
   ''' </summary>
   Public Property ItemDescrip() As String
      Get
         Return lclItemDescrip
      End Get
      Set(ByVal Value As String)
         lclItemDescrip = Value
      End Set
   End Property

   ''' <summary>
   ''' True once the user changed anything in this session. Cancel sets it back to False.
   ''' </summary>
   ReadOnly Property Modified As Boolean
      Get
         Return lclModified
      End Get
   End Property

   ''' <summary>
   ''' Setting "CANCEL" or "FINISH" (compared after ToUpper) runs the matching button handler, which
   ''' closes the window. Any other value is ignored. Reading the property returns SlidingScale_ID.
   ''' </summary>
   Public Property Remote_Cmd As String
      Get
         Return SlidingScale_ID
      End Get
      Set(value As String)
         Select Case value.ToUpper
            Case "CANCEL"
               cmd_Cancel_Click("Remote_Cmd", New System.Windows.RoutedEventArgs)
            Case "FINISH"
               cmd_Finished_Click("Remote_Cmd", New System.Windows.RoutedEventArgs)
         End Select
      End Set
   End Property

   ReadOnly Property SlidingScale_ID() As String
      Get
         ' Student key and sequence number joined by a dash; Student_Key 12 with Seq_No 3 gives
         ' "12-3".
         Return cur_SS.Student_Key.ToString & "-" & cur_SS.Seq_No.ToString
      End Get
   End Property

   Public Property SlidingScaleRec() As NAV4_DBAcc.SlidingScale
      Get
         Return cur_SS
      End Get
      Set(ByVal Value As NAV4_DBAcc.SlidingScale)
         ' The record passed in becomes cur_SS, and a copy made by SlidingScales.Copy becomes
         ' orig_SS for Cancel to restore from. This must happen before Loaded runs.
         cur_SS = Value
         orig_SS = SlidingScales.Copy(cur_SS)
      End Set
   End Property

   Private Sub Form_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
      ' Mod 10000 keeps the position inside ±9999 before the conversion to Integer.
      lastTop = CInt(Me.Top Mod 10000)
      lastLeft = CInt(Me.Left Mod 10000)
   End Sub

   Private Sub Form_SizeChanged(ByVal sender As Object, ByVal e As System.Windows.SizeChangedEventArgs) Handles Me.SizeChanged
      ' Uses the rendered size rather than Height and Width, which may be unset (NaN) when the
      ' window sizes to content.
      lastHt = CInt(Me.ActualHeight Mod 10000)
      lastWid = CInt(Me.ActualWidth Mod 10000)
   End Sub

   Private Sub cmd_Cancel_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles cmd_Cancel.Click
      ' Clears both modified flags and copies each listed field back from the snapshot, then
      ' closes. Range_Amts is restored from orig_SS, so grid edits made since opening are dropped
      ' as well.
      lclModified = False
      cur_SS.Range_Amts = orig_SS.Range_Amts
      cur_SS.AutoCalc = orig_SS.AutoCalc
      cur_SS.BG_Target = orig_SS.BG_Target
      cur_SS.BG_CorrectionFactor1 = orig_SS.BG_CorrectionFactor1
      cur_SS.BG_Threshhold1 = orig_SS.BG_Threshhold1
      cur_SS.BG_AdminAfterHrs = orig_SS.BG_AdminAfterHrs
      cur_SS.BG_CorrectionFactor2 = orig_SS.BG_CorrectionFactor2
      cur_SS.BG_Threshhold2 = orig_SS.BG_Threshhold2
      cur_SS.CarbCoverage = orig_SS.CarbCoverage
      cur_SS.Unit4CorFac = orig_SS.Unit4CorFac
      cur_SS.Unit4CarbCnt = orig_SS.Unit4CarbCnt
      cur_SS.Notes = orig_SS.Notes
      cur_SS.Modified = False
      Me.Close()
   End Sub

   Private Sub cmd_Finished_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles cmd_Finished.Click
      ' Rows are packed as start-end>units and joined with "~". For example, rows (0, 100, 1) and
      ' (101, 150, 2) become "0-100>1~101-150>2". Rows with both range columns blank, such as the
      ' trailing entry row, are skipped. Bld_dispSS parses this same format when the window loads.
      If lclCanEdit AndAlso lclModified Then 'Take the disp_SSs collection, whose entries must have at least amounts
         Dim tmpStr As String = ""          'entered in the first two columns.
         For ii As Integer = 0 To disp_SSs.Count - 1   'Every row will get added to the sliding scale
            With disp_SSs.Item(ii)                     'First column is the starting No. of carbs in the range
               If 0 < .Column0.Trim.Length OrElse   'Second column is the ending No. if carbs in the range
                  0 < .Column1.Trim.Length Then       'Third column is the Unit amount.  This is optional
                  If 0 < tmpStr.Length Then           'just take it as is.
                     tmpStr &= "~"
                  End If
                  tmpStr &= .Column0.Trim & "-" & .Column1.Trim & ">" & .Column2.Trim
               End If
            End With
         Next
         ' If every row is blank, Range_Amts becomes an empty string.
         cur_SS.Range_Amts = tmpStr
      End If
      ' The window closes whether or not anything was written, so a view-only window simply quits.
      Me.Close()
   End Sub

   Private Sub Check_KeyPress_Integer(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles txt_Threshhold1.PreviewTextInput,
                                       txt_Threshhold2.PreviewTextInput, txt_CorrectionFactor1.PreviewTextInput, txt_Target_bg.PreviewTextInput,
                                       txt_CarbCoverage.PreviewTextInput, txt_CorrectionFactor2.PreviewTextInput
      ' Keystroke filtering for the six whole-number boxes is delegated to
      ' FldValidation.KeypressValidate_Integer.
      FldValidation.KeypressValidate_Integer(sender, e)
   End Sub

   Private Sub Check_KeyPress_Real(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles txt_AdminAfterHrs.PreviewTextInput
      ' The hours box is filtered as a real number so that a decimal point can be typed.
      FldValidation.KeypressValidate_Real(sender, e)
   End Sub

   Private Sub Check_KeyPress_Text(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles txt_Notes.PreviewTextInput
      FldValidation.KeypressValidate_Text(sender, e)
   End Sub

   ''' <summary>
   ''' Ctrl+Alt+S in the notes box starts speech entry. EnterTextViaSpeech logs and shows an
   ''' error; the text is left unchanged.
   ''' </summary>
   Private Sub txt_2Speech_KeyUp(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles txt_Notes.KeyUp
      Try
         ' Each modifier is tested with its own mask, so Ctrl+Alt+S is accepted even when another
         ' modifier such as Shift is also held. Any exception is swallowed, so a speech failure
         ' does not disturb the notes box.
         If (e.KeyboardDevice.Modifiers And Input.ModifierKeys.Control) = Input.ModifierKeys.Control AndAlso
                   (e.KeyboardDevice.Modifiers And Input.ModifierKeys.Alt) = Input.ModifierKeys.Alt AndAlso
                   e.Key = System.Windows.Input.Key.S Then
            Generic.EnterTextViaSpeech(CType(sender, TextBox))
         End If
      Catch ex As Exception
      End Try
   End Sub

   Private Sub txt_MouseUp(sender As Object, e As System.Windows.DependencyPropertyChangedEventArgs) _
                  Handles txt_CarbCoverage.IsMouseCaptureWithinChanged,
                       txt_CorrectionFactor1.IsMouseCaptureWithinChanged, txt_CorrectionFactor2.IsMouseCaptureWithinChanged,
                       txt_Notes.IsMouseCaptureWithinChanged, txt_Target_bg.IsMouseCaptureWithinChanged,
                       txt_Threshhold1.IsMouseCaptureWithinChanged, txt_Threshhold2.IsMouseCaptureWithinChanged
      ' This fires whenever mouse capture inside one of the boxes changes, which is treated as a
      ' click and passed to MouseClickInTextbox.
      Share_Rpts.MouseClickInTextbox(CType(sender, TextBox))
   End Sub

   Private Sub txt_AdminAfterHrs_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles txt_AdminAfterHrs.GotFocus
      ' Runs the shared focus tasks, then puts field-specific help in DisplayInfo. The other
      ' GotFocus handlers follow the same pattern.
      FldValidation.GotFocusTasks(txt_AdminAfterHrs)
      DisplayInfo.Text = "Enter the number of hours since last insulin dose."
   End Sub

   ''' <summary>
   ''' Re-entry guard. Focus() and the Text assignments inside the handler can raise focus events
   ''' for this box again, and the flag makes those nested calls skip the check.
   ''' </summary>
   Dim txt_AdminAfterHrs_changing As Boolean
   ''' <summary>
   ''' Validates the hours value when focus leaves the box. Spaces are removed and every character
   ''' other than a digit or "." is deleted with a beep. If anything was deleted, the cleaned text
   ''' is left with focus returned and nothing is committed, so the user must leave the box again.
   ''' Otherwise the text must pass Chk_Real_Range for 0 to 24, with blank allowed. A positive value
   ''' is formatted and stored. Blank, zero or rejected text clears the box and stores 0 or -1.
   ''' </summary>
   Private Sub txt_AdminAfterHrs_PreviewLostKeyboardFocus(sender As Object, e As Input.KeyboardFocusChangedEventArgs) Handles txt_AdminAfterHrs.PreviewLostKeyboardFocus
      If Not txt_AdminAfterHrs_changing AndAlso Not txt_AdminAfterHrs.IsReadOnly Then
         Try  'The KeyUp trap doesn't catch paste via mouse, so I must trap it here on losing focus.
            txt_AdminAfterHrs_changing = True
            Dim fldAmt As String = txt_AdminAfterHrs.Text.Replace(" ", "")
            Dim numStr As String = "0123456789."
            Dim ii As Integer
            Dim bldAmt As Double, found_err As Boolean = False
            ' The scan runs right to left, so deleting the character at ii never shifts the
            ' positions still to be visited. For "1a2": index 2 keeps "2", index 1 drops "a"
            ' giving "12", and index 0 keeps "1".
            For ii = fldAmt.Length - 1 To 0 Step -1
               If Not numStr.Contains(fldAmt.Substring(ii, 1)) Then
                  found_err = True
                  SharedFns.SoundBeep()
                  ' The three branches cut the first character, the last character or a middle
                  ' one; each leaves the string without position ii.
                  If ii = 0 Then
                     If 1 < fldAmt.Length Then
                        fldAmt = fldAmt.Substring(1)
                     Else
                        fldAmt = ""
                     End If
                  ElseIf ii = fldAmt.Length - 1 Then
                     fldAmt = fldAmt.Substring(0, ii)
                  Else
                     fldAmt = fldAmt.Substring(0, ii) & fldAmt.Substring(ii + 1)
                  End If
               End If
            Next
            txt_AdminAfterHrs.Text = fldAmt
            ' After a correction the cleaned text stays visible and focus is pulled back. The
            ' stored value is only updated on a later, clean focus loss.
            If found_err Then
               txt_AdminAfterHrs.Focus()
            Else
               found_err = False
               ' need to see that value is in 0 TO x range, though it could be nothing at all.
               If FldValidation.Chk_Real_Range(fldAmt, 0, 24, True) Then
                  ' A blank box parses as -1, the "no value" marker that Loaded shows as an empty
                  ' box.
                  If 0 = fldAmt.Length Then
                     fldAmt = "-1" 'Flag that there is no value.
                  End If
                  bldAmt = SharedFns.ParseDbl(fldAmt, -1)
                  ' Zero counts as an error: the box is cleared and focus returned, while 0 itself
                  ' is still stored below.
                  If bldAmt <= 0 Then
                     found_err = True
                  Else
                     fldAmt = Share_Rpts.FmtNumber(bldAmt, True)
                  End If
               Else
                  ' When the range check rejects the text, the box is cleared and -1 is stored, so
                  ' a bad entry erases the previous value instead of keeping it.
                  found_err = True 'Not in range or bad value so set flags.
                  fldAmt = "-1"
                  bldAmt = -1
                  txt_AdminAfterHrs.Text = ""
               End If
               If found_err Then
                  txt_AdminAfterHrs.Focus()
               End If
               If bldAmt <= 0 Then
                  txt_AdminAfterHrs.Text = ""
               Else
                  txt_AdminAfterHrs.Text = fldAmt
               End If
               ' Returning when nothing changed keeps Modified false after a focus pass that left
               ' the value as it was. The Finally still resets the guard.
               If cur_SS.BG_AdminAfterHrs = bldAmt Then
                  Return
               End If
               ' The field is Decimal, so the Double result is converted with CDec.
               cur_SS.BG_AdminAfterHrs = CDec(bldAmt)
               cur_SS.Modified = True
               lclModified = True
            End If
         Catch ex As Exception
         Finally
            ' Reset in the Finally so the guard cannot stay set after an exception or an early
            ' Return.
            txt_AdminAfterHrs_changing = False
         End Try
      End If
   End Sub

   Private Sub txt_AdminAfterHrs_PreviewTextInput(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles txt_AdminAfterHrs.PreviewTextInput
      ' Checks the last character already in the box, using its current Text rather than e.Text. A
      ' non-numeric last character blocks the keystroke with a beep. For an empty box,
      ' String.Contains("") is True, so input passes.
      Dim lastTxt As String

      ' The shared text check runs first and may mark the event handled by itself.
      FldValidation.KeypressValidate_Text(txt_AdminAfterHrs, e)
      lastTxt = txt_AdminAfterHrs.Text
      If 1 < lastTxt.Length Then
         lastTxt = lastTxt.Substring(lastTxt.Length - 1)
      End If

      If Not "0123456789.".Contains(lastTxt) Then
         SharedFns.SoundBeep()
         e.Handled = True
      End If
   End Sub

   Private Sub txt_CarbCoverage_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles txt_CarbCoverage.GotFocus
      FldValidation.GotFocusTasks(txt_CarbCoverage)
      DisplayInfo.Text = "Enter the grams of carbohydrates per unit of insulin as a number."
   End Sub

   Dim txt_CarbCoverage_changing As Boolean
   ''' <summary>
   ''' Same cleanup as the hours box, but the field is a whole number. Only digits survive (a "." is
   ''' removed), the range is 0 to 999, and the text is parsed with ParseInt. For example, "1.5"
   ''' beeps and leaves "15" with focus returned; leaving the box again commits 15.
   ''' </summary>
   Private Sub txt_CarbCoverage_PreviewLostKeyboardFocus(sender As Object, e As Input.KeyboardFocusChangedEventArgs) Handles txt_CarbCoverage.PreviewLostKeyboardFocus
      If Not txt_CarbCoverage_changing AndAlso Not txt_CarbCoverage.IsReadOnly Then
         Try  'The KeyUp trap doesn't catch paste via mouse, so I must trap it here on losing focus.
            txt_CarbCoverage_changing = True
            Dim fldAmt As String = txt_CarbCoverage.Text.Replace(" ", "")
            Dim numStr As String = "0123456789"
            Dim ii As Integer
            Dim bldAmt As Integer, found_err As Boolean = False
            For ii = fldAmt.Length - 1 To 0 Step -1
               If Not numStr.Contains(fldAmt.Substring(ii, 1)) Then
                  found_err = True
                  SharedFns.SoundBeep()
                  If ii = 0 Then
                     If 1 < fldAmt.Length Then
                        fldAmt = fldAmt.Substring(1)
                     Else
                        fldAmt = ""
                     End If
                  ElseIf ii = fldAmt.Length - 1 Then
                     fldAmt = fldAmt.Substring(0, ii)
                  Else
                     fldAmt = fldAmt.Substring(0, ii) & fldAmt.Substring(ii + 1)
                  End If
               End If
            Next
            txt_CarbCoverage.Text = fldAmt
            If found_err Then
               txt_CarbCoverage.Focus()
            Else
               found_err = False
               ' need to see that value is in 0 TO x range, though it could be nothing at all.
               If FldValidation.Chk_Real_Range(fldAmt, 0, 999, True) Then
                  If 0 = fldAmt.Length Then
                     fldAmt = "-1" 'Flag that there is no value.
                  End If
                  bldAmt = SharedFns.ParseInt(fldAmt, -1)
                  If bldAmt <= 0 Then
                     found_err = True
                  Else
                     fldAmt = Share_Rpts.FmtNumber(bldAmt, True)
                  End If
               Else
                  found_err = True 'Not in range or bad value so set flags.
                  fldAmt = "-1"
                  bldAmt = -1
                  txt_CarbCoverage.Text = ""
               End If
               If found_err Then
                  txt_CarbCoverage.Focus()
               End If
               If bldAmt <= 0 Then
                  txt_CarbCoverage.Text = ""
               Else
                  txt_CarbCoverage.Text = fldAmt
               End If
               ' Unchanged values return early, so the modified flags only change on a real edit.
               If cur_SS.CarbCoverage = bldAmt Then
                  Return
               End If
               cur_SS.CarbCoverage = bldAmt
               cur_SS.Modified = True
               lclModified = True
            End If
         Catch ex As Exception
         Finally
            txt_CarbCoverage_changing = False
         End Try
      End If
   End Sub

   ''' <summary>
   ''' Digits only: the last character of the current text must be 0 to 9, or the keystroke is
   ''' blocked with a beep.
   ''' </summary>
   Private Sub txt_CarbCoverage_PreviewTextInput(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles txt_CarbCoverage.PreviewTextInput
      Dim lastTxt As String

      FldValidation.KeypressValidate_Text(txt_CarbCoverage, e)
      lastTxt = txt_CarbCoverage.Text
      If 1 < lastTxt.Length Then
         lastTxt = lastTxt.Substring(lastTxt.Length - 1)
      End If

      If Not "0123456789".Contains(lastTxt) Then
         SharedFns.SoundBeep()
         e.Handled = True
      End If
   End Sub

   Private Sub txt_CorrectionFactor1_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles txt_CorrectionFactor1.GotFocus
      FldValidation.GotFocusTasks(txt_CorrectionFactor1)
      DisplayInfo.Text = "Enter the blood glucose correction / insulin sensitivity factor as a number."
   End Sub
   Dim txt_CorrectionFactor1_changing As Boolean
   ''' <summary>
   ''' Whole-number cleanup for the first correction factor with a 0 to 200 range. A non-digit
   ''' causes a beep, correction and refocus. A clean positive value is formatted and stored. Blank,
   ''' zero or an out-of-range value clears the box and stores 0 or -1.
   ''' </summary>
   Private Sub txt_CorrectionFactor1_PreviewLostKeyboardFocus(sender As Object, e As Input.KeyboardFocusChangedEventArgs) Handles txt_CorrectionFactor1.PreviewLostKeyboardFocus
      If Not txt_CorrectionFactor1_changing AndAlso Not txt_CorrectionFactor1.IsReadOnly Then
         Try  'The KeyUp trap doesn't catch paste via mouse, so I must trap it here on losing focus.
            txt_CorrectionFactor1_changing = True
            Dim fldAmt As String = txt_CorrectionFactor1.Text.Replace(" ", "")
            Dim numStr As String = "0123456789"
            Dim ii As Integer
            Dim bldAmt As Integer, found_err As Boolean = False
            For ii = fldAmt.Length - 1 To 0 Step -1
               If Not numStr.Contains(fldAmt.Substring(ii, 1)) Then
                  found_err = True
                  SharedFns.SoundBeep()
                  If ii = 0 Then
                     If 1 < fldAmt.Length Then
                        fldAmt = fldAmt.Substring(1)
                     Else
                        fldAmt = ""
                     End If
                  ElseIf ii = fldAmt.Length - 1 Then
                     fldAmt = fldAmt.Substring(0, ii)
                  Else
                     fldAmt = fldAmt.Substring(0, ii) & fldAmt.Substring(ii + 1)
                  End If
               End If
            Next
            txt_CorrectionFactor1.Text = fldAmt
            If found_err Then
               txt_CorrectionFactor1.Focus()
            Else
               found_err = False
               ' need to see that value is in 0 TO x range, though it could be nothing at all.
               If FldValidation.Chk_Real_Range(fldAmt, 0, 200, True) Then
                  If 0 = fldAmt.Length Then
                     fldAmt = "-1" 'Flag that there is no value.
                  End If
                  ' ParseInt falls back to -1, so anything that will not parse is handled like a
                  ' blank box.
                  bldAmt = SharedFns.ParseInt(fldAmt, -1)
                  If bldAmt <= 0 Then
                     found_err = True
                  Else
                     fldAmt = Share_Rpts.FmtNumber(bldAmt, True)
                  End If
               Else
                  found_err = True 'Not in range or bad value so set flags.
                  fldAmt = "-1"
                  bldAmt = -1
                  txt_CorrectionFactor1.Text = ""
               End If
               If found_err Then
                  txt_CorrectionFactor1.Focus()
               End If
               If bldAmt <= 0 Then
                  txt_CorrectionFactor1.Text = ""
               Else
                  txt_CorrectionFactor1.Text = fldAmt
               End If
               ' The early return leaves both modified flags untouched when the value is the same.
               If cur_SS.BG_CorrectionFactor1 = bldAmt Then
                  Return
               End If
               cur_SS.BG_CorrectionFactor1 = bldAmt
               cur_SS.Modified = True
               lclModified = True
            End If
         Catch ex As Exception
         Finally
            txt_CorrectionFactor1_changing = False
         End Try
      End If
   End Sub

   ''' <summary>
   ''' Blocks the keystroke with a beep when the last character already in the box is not a digit.
   ''' </summary>
   Private Sub txt_CorrectionFactor1_PreviewTextInput(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles txt_CorrectionFactor1.PreviewTextInput
      Dim lastTxt As String

      FldValidation.KeypressValidate_Text(txt_CorrectionFactor1, e)
      lastTxt = txt_CorrectionFactor1.Text
      If 1 < lastTxt.Length Then
         lastTxt = lastTxt.Substring(lastTxt.Length - 1)
      End If

      If Not "0123456789".Contains(lastTxt) Then
         SharedFns.SoundBeep()
         e.Handled = True
      End If
   End Sub

   Private Sub txt_CorrectionFactor2_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles txt_CorrectionFactor2.GotFocus
      FldValidation.GotFocusTasks(txt_CorrectionFactor2)
      DisplayInfo.Text = "Enter the points of glucose for every unit of insulin."
   End Sub
   Dim txt_CorrectionFactor2_changing As Boolean
   ''' <summary>
   ''' Same rules as the first correction factor, applied to the second one: digits only, 0 to 200,
   ''' with blank, zero or rejected input shown empty.
   ''' </summary>
   Private Sub txt_CorrectionFactor2_PreviewLostKeyboardFocus(sender As Object, e As Input.KeyboardFocusChangedEventArgs) Handles txt_CorrectionFactor2.PreviewLostKeyboardFocus
      If Not txt_CorrectionFactor2_changing AndAlso Not txt_CorrectionFactor2.IsReadOnly Then
         Try  'The KeyUp trap doesn't catch paste via mouse, so I must trap it here on losing focus.
            txt_CorrectionFactor2_changing = True
            Dim fldAmt As String = txt_CorrectionFactor2.Text.Replace(" ", "")
            Dim numStr As String = "0123456789"
            Dim ii As Integer
            Dim bldAmt As Integer, found_err As Boolean = False
            For ii = fldAmt.Length - 1 To 0 Step -1
               If Not numStr.Contains(fldAmt.Substring(ii, 1)) Then
                  found_err = True
                  SharedFns.SoundBeep()
                  If ii = 0 Then
                     If 1 < fldAmt.Length Then
                        fldAmt = fldAmt.Substring(1)
                     Else
                        fldAmt = ""
                     End If
                  ElseIf ii = fldAmt.Length - 1 Then
                     fldAmt = fldAmt.Substring(0, ii)
                  Else
                     fldAmt = fldAmt.Substring(0, ii) & fldAmt.Substring(ii + 1)
                  End If
               End If
            Next
            txt_CorrectionFactor2.Text = fldAmt
            If found_err Then
               txt_CorrectionFactor2.Focus()
            Else
               found_err = False
               ' need to see that value is in 0 TO x range, though it could be nothing at all.
               If FldValidation.Chk_Real_Range(fldAmt, 0, 200, True) Then
                  If 0 = fldAmt.Length Then
                     fldAmt = "-1" 'Flag that there is no value.
                  End If
                  bldAmt = SharedFns.ParseInt(fldAmt, -1)
                  If bldAmt <= 0 Then
                     found_err = True
                  Else
                     fldAmt = Share_Rpts.FmtNumber(bldAmt, True)
                  End If
               Else
                  found_err = True 'Not in range or bad value so set flags.
                  fldAmt = "-1"
                  bldAmt = -1
                  txt_CorrectionFactor2.Text = ""
               End If
               If found_err Then
                  txt_CorrectionFactor2.Focus()
               End If
               If bldAmt <= 0 Then
                  txt_CorrectionFactor2.Text = ""
               Else
                  txt_CorrectionFactor2.Text = fldAmt
               End If
               ' Nothing is marked modified when the committed value equals the stored one.
               If cur_SS.BG_CorrectionFactor2 = bldAmt Then
                  Return
               End If
               cur_SS.BG_CorrectionFactor2 = bldAmt
               cur_SS.Modified = True
               lclModified = True
            End If
         Catch ex As Exception
         Finally
            txt_CorrectionFactor2_changing = False
         End Try
      End If
   End Sub

   ''' <summary>
   ''' Digit-only keystroke filter for the second correction factor, based on the box's current last
   ''' character.
   ''' </summary>
   Private Sub txt_CorrectionFactor2_PreviewTextInput(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles txt_CorrectionFactor2.PreviewTextInput
      Dim lastTxt As String

      FldValidation.KeypressValidate_Text(txt_CorrectionFactor2, e)
      lastTxt = txt_CorrectionFactor2.Text
      If 1 < lastTxt.Length Then
         lastTxt = lastTxt.Substring(lastTxt.Length - 1)
      End If

      If Not "0123456789".Contains(lastTxt) Then
         SharedFns.SoundBeep()
         e.Handled = True
      End If
   End Sub

   Private Sub txt_Notes_GotFocus(eventSender As Object, eventArgs As System.Windows.RoutedEventArgs) Handles txt_Notes.GotFocus
      ' The extra True argument to GotFocusTasks is passed only for the notes box.
      FldValidation.GotFocusTasks(txt_Notes, True)
      DisplayInfo.Text = "Enter any special notes you want to keep."
   End Sub

   ''' <summary>
   ''' Notes are committed as typed, with no cleanup, whenever focus leaves an editable box and the
   ''' text differs from the record.
   ''' </summary>
   Private Sub txt_Notes_PreviewLostKeyboardFocus(sender As Object, e As Input.KeyboardFocusChangedEventArgs) Handles txt_Notes.PreviewLostKeyboardFocus
      If Not txt_Notes.IsReadOnly Then
         Dim tmpStr As String = txt_Notes.Text

         If cur_SS.Notes <> tmpStr Then
            cur_SS.Notes = tmpStr
            cur_SS.Modified = True
            lclModified = True
         End If
      End If
   End Sub

   Private Sub txt_Target_bg_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles txt_Target_bg.GotFocus
      FldValidation.GotFocusTasks(txt_Target_bg)
      DisplayInfo.Text = "Enter the target blood glucose level from the doctor's orders as a number."
   End Sub
   Dim txt_Target_bg_changing As Boolean
   ''' <summary>
   ''' Whole-number cleanup for the target glucose: digits only, range 0 to 999. A clean positive
   ''' value is stored; blank, zero or a rejected value clears the box.
   ''' </summary>
   Private Sub txt_Target_bg_PreviewLostKeyboardFocus(sender As Object, e As Input.KeyboardFocusChangedEventArgs) Handles txt_Target_bg.PreviewLostKeyboardFocus
      If Not txt_Target_bg_changing AndAlso Not txt_Target_bg.IsReadOnly Then
         Try  'The KeyUp trap doesn't catch paste via mouse, so I must trap it here on losing focus.
            txt_Target_bg_changing = True
            Dim fldAmt As String = txt_Target_bg.Text.Replace(" ", "")
            Dim numStr As String = "0123456789"
            Dim ii As Integer
            Dim bldAmt As Integer, found_err As Boolean = False
            For ii = fldAmt.Length - 1 To 0 Step -1
               If Not numStr.Contains(fldAmt.Substring(ii, 1)) Then
                  found_err = True
                  SharedFns.SoundBeep()
                  If ii = 0 Then
                     If 1 < fldAmt.Length Then
                        fldAmt = fldAmt.Substring(1)
                     Else
                        fldAmt = ""
                     End If
                  ElseIf ii = fldAmt.Length - 1 Then
                     fldAmt = fldAmt.Substring(0, ii)
                  Else
                     fldAmt = fldAmt.Substring(0, ii) & fldAmt.Substring(ii + 1)
                  End If
               End If
            Next
            txt_Target_bg.Text = fldAmt
            If found_err Then
               txt_Target_bg.Focus()
            Else
               found_err = False
               ' need to see that value is in 0 TO x range, though it could be nothing at all.
               If FldValidation.Chk_Real_Range(fldAmt, 0, 999, True) Then
                  If 0 = fldAmt.Length Then
                     fldAmt = "-1" 'Flag that there is no value.
                  End If
                  bldAmt = SharedFns.ParseInt(fldAmt, -1)
                  If bldAmt <= 0 Then
                     found_err = True
                  Else
                     fldAmt = Share_Rpts.FmtNumber(bldAmt, True)
                  End If
               Else
                  found_err = True 'Not in range or bad value so set flags.
                  fldAmt = "-1"
                  bldAmt = -1
                  txt_Target_bg.Text = ""
               End If
               If found_err Then
                  txt_Target_bg.Focus()
               End If
               If bldAmt <= 0 Then
                  txt_Target_bg.Text = ""
               Else
                  txt_Target_bg.Text = fldAmt
               End If
               ' An unchanged target returns early, without marking the record modified.
               If cur_SS.BG_Target = bldAmt Then
                  Return
               End If
               cur_SS.BG_Target = bldAmt
               cur_SS.Modified = True
               lclModified = True
            End If
         Catch ex As Exception
         Finally
            txt_Target_bg_changing = False
         End Try
      End If
   End Sub

   ''' <summary>
   ''' Keystroke filter for the target box: a non-digit last character blocks the input with a beep.
   ''' </summary>
   Private Sub txt_Target_bg_PreviewTextInput(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles txt_Target_bg.PreviewTextInput
      Dim lastTxt As String

      FldValidation.KeypressValidate_Text(txt_Target_bg, e)
      lastTxt = txt_Target_bg.Text
      If 1 < lastTxt.Length Then
         lastTxt = lastTxt.Substring(lastTxt.Length - 1)
      End If

      If Not "0123456789".Contains(lastTxt) Then
         SharedFns.SoundBeep()
         e.Handled = True
      End If
   End Sub

   Private Sub txt_Threshhold1_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles txt_Threshhold1.GotFocus
      FldValidation.GotFocusTasks(txt_Threshhold1)
      DisplayInfo.Text = "Enter the blood glucose threshhold as a number."
   End Sub
   ''' <summary>
   ''' The guard's name is spelled differently from the control but is used consistently in the
   ''' handler below.
   ''' </summary>
   Dim txt_Threshold1_changing As Boolean
   ''' <summary>
   ''' Whole-number cleanup for the first threshold, with a 0 to 300 range and the same correction,
   ''' refocus and -1 rules as the other numeric boxes.
   ''' </summary>
   Private Sub txt_Threshhold1_PreviewLostKeyboardFocus(sender As Object, e As Input.KeyboardFocusChangedEventArgs) Handles txt_Threshhold1.PreviewLostKeyboardFocus
      If Not txt_Threshold1_changing AndAlso Not txt_Threshhold1.IsReadOnly Then
         Try  'The KeyUp trap doesn't catch paste via mouse, so I must trap it here on losing focus.
            txt_Threshold1_changing = True
            Dim fldAmt As String = txt_Threshhold1.Text.Replace(" ", "")
            Dim numStr As String = "0123456789"
            Dim ii As Integer
            Dim bldAmt As Integer, found_err As Boolean = False
            For ii = fldAmt.Length - 1 To 0 Step -1
               If Not numStr.Contains(fldAmt.Substring(ii, 1)) Then
                  found_err = True
                  SharedFns.SoundBeep()
                  If ii = 0 Then
                     If 1 < fldAmt.Length Then
                        fldAmt = fldAmt.Substring(1)
                     Else
                        fldAmt = ""
                     End If
                  ElseIf ii = fldAmt.Length - 1 Then
                     fldAmt = fldAmt.Substring(0, ii)
                  Else
                     fldAmt = fldAmt.Substring(0, ii) & fldAmt.Substring(ii + 1)
                  End If
               End If
            Next
            txt_Threshhold1.Text = fldAmt
            If found_err Then
               txt_Threshhold1.Focus()
            Else
               found_err = False
               ' need to see that value is in 0 TO x range, though it could be nothing at all.
               If FldValidation.Chk_Real_Range(fldAmt, 0, 300, True) Then
                  If 0 = fldAmt.Length Then
                     fldAmt = "-1" 'Flag that there is no value.
                  End If
                  ' ParseInt's fallback of -1 makes an unparsable entry behave like a blank one.
                  bldAmt = SharedFns.ParseInt(fldAmt, -1)
                  If bldAmt <= 0 Then
                     found_err = True
                  Else
                     fldAmt = Share_Rpts.FmtNumber(bldAmt, True)
                  End If
               Else
                  found_err = True 'Not in range or bad value so set flags.
                  fldAmt = "-1"
                  bldAmt = -1
                  txt_Threshhold1.Text = ""
               End If
               If found_err Then
                  txt_Threshhold1.Focus()
               End If
               If bldAmt <= 0 Then
                  txt_Threshhold1.Text = ""
               Else
                  txt_Threshhold1.Text = fldAmt
               End If
               ' When the value matches the record, the handler leaves without setting the
               ' modified flags.
               If cur_SS.BG_Threshhold1 = bldAmt Then
                  Return
               End If
               cur_SS.BG_Threshhold1 = bldAmt
               cur_SS.Modified = True
               lclModified = True
            End If
         Catch ex As Exception
         Finally
            txt_Threshold1_changing = False
         End Try
      End If
   End Sub

   ''' <summary>
   ''' Digit-only keystroke filter for the first threshold box.
   ''' </summary>
   Private Sub txt_Threshhold1_PreviewTextInput(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles txt_Threshhold1.PreviewTextInput
      Dim lastTxt As String

      FldValidation.KeypressValidate_Text(txt_Threshhold1, e)
      lastTxt = txt_Threshhold1.Text
      If 1 < lastTxt.Length Then
         lastTxt = lastTxt.Substring(lastTxt.Length - 1)
      End If

      If Not "0123456789".Contains(lastTxt) Then
         SharedFns.SoundBeep()
         e.Handled = True
      End If
   End Sub

   Private Sub txt_Threshhold2_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles txt_Threshhold2.GotFocus
      FldValidation.GotFocusTasks(txt_Threshhold2)
      DisplayInfo.Text = "Enter the blood glucose threshhold as a number."
   End Sub
   Dim txt_Threshold2_changing As Boolean
   ''' <summary>
   ''' Same cleanup for the second threshold, with a range of 0 to 200 instead of the first
   ''' threshold's 300.
   ''' </summary>
   Private Sub txt_Threshhold2_PreviewLostKeyboardFocus(sender As Object, e As Input.KeyboardFocusChangedEventArgs) Handles txt_Threshhold2.PreviewLostKeyboardFocus
      If Not txt_Threshold2_changing AndAlso Not txt_Threshhold2.IsReadOnly Then
         Try  'The KeyUp trap doesn't catch paste via mouse, so I must trap it here on losing focus.
            txt_Threshold2_changing = True
            Dim fldAmt As String = txt_Threshhold2.Text.Replace(" ", "")
            Dim numStr As String = "0123456789"
            Dim ii As Integer
            Dim bldAmt As Integer, found_err As Boolean = False
            For ii = fldAmt.Length - 1 To 0 Step -1
               If Not numStr.Contains(fldAmt.Substring(ii, 1)) Then
                  found_err = True
                  SharedFns.SoundBeep()
                  If ii = 0 Then
                     If 1 < fldAmt.Length Then
                        fldAmt = fldAmt.Substring(1)
                     Else
                        fldAmt = ""
                     End If
                  ElseIf ii = fldAmt.Length - 1 Then
                     fldAmt = fldAmt.Substring(0, ii)
                  Else
                     fldAmt = fldAmt.Substring(0, ii) & fldAmt.Substring(ii + 1)
                  End If
               End If
            Next
            txt_Threshhold2.Text = fldAmt
            If found_err Then
               txt_Threshhold2.Focus()
            Else
               found_err = False
               ' need to see that value is in 0 TO x range, though it could be nothing at all.
               If FldValidation.Chk_Real_Range(fldAmt, 0, 200, True) Then
                  If 0 = fldAmt.Length Then
                     fldAmt = "-1" 'Flag that there is no value.
                  End If
                  bldAmt = SharedFns.ParseInt(fldAmt, -1)
                  If bldAmt <= 0 Then
                     found_err = True
                  Else
                     fldAmt = Share_Rpts.FmtNumber(bldAmt, True)
                  End If
               Else
                  found_err = True 'Not in range or bad value so set flags.
                  fldAmt = "-1"
                  bldAmt = -1
                  txt_Threshhold2.Text = ""
               End If
               If found_err Then
                  txt_Threshhold2.Focus()
               End If
               If bldAmt <= 0 Then
                  txt_Threshhold2.Text = ""
               Else
                  txt_Threshhold2.Text = fldAmt
               End If
               ' Only a value different from the record reaches the assignment and the modified
               ' flags.
               If cur_SS.BG_Threshhold2 = bldAmt Then
                  Return
               End If
               cur_SS.BG_Threshhold2 = bldAmt
               cur_SS.Modified = True
               lclModified = True
            End If
         Catch ex As Exception
         Finally
            txt_Threshold2_changing = False
         End Try
      End If
   End Sub

   ''' <summary>
   ''' Digit-only keystroke filter for the second threshold box.
   ''' </summary>
   Private Sub txt_Threshhold2_PreviewTextInput(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles txt_Threshhold2.PreviewTextInput
      Dim lastTxt As String

      FldValidation.KeypressValidate_Text(txt_Threshhold2, e)
      lastTxt = txt_Threshhold2.Text
      If 1 < lastTxt.Length Then
         lastTxt = lastTxt.Substring(lastTxt.Length - 1)
      End If

      If Not "0123456789".Contains(lastTxt) Then
         SharedFns.SoundBeep()
         e.Handled = True
      End If
   End Sub

   ''' <summary>
   ''' Shared by the Checked and Unchecked handlers. It is ignored while loading and when the value
   ''' already matches the record. Turning AutoCalc on makes the grid and numeric fields read-only,
   ''' and turning it off opens them again. The notes box and the AutoCalc box itself stay as
   ''' CanEdit set them.
   ''' </summary>
   Private Sub chk_AutoCalc_Changed(isChkd As Boolean)
      If Not prog_ctrl AndAlso cur_SS.AutoCalc <> isChkd Then
         cur_SS.AutoCalc = isChkd
         Set_Access(Not isChkd)
         cur_SS.Modified = True
         lclModified = True
      End If
   End Sub
   Private Sub chk_AutoCalc_Checked(sender As Object, e As System.Windows.RoutedEventArgs) Handles chk_AutoCalc.Checked
      chk_AutoCalc_Changed(True)
   End Sub

   Private Sub chk_AutoCalc_GotFocus(eventSender As Object, eventArgs As System.Windows.RoutedEventArgs) Handles chk_AutoCalc.GotFocus
      DisplayInfo.Text = "Check this box if this student's insulin pump calculates the dosage."
   End Sub

   Private Sub chk_AutoCalc_Unchecked(sender As Object, e As System.Windows.RoutedEventArgs) Handles chk_AutoCalc.Unchecked
      chk_AutoCalc_Changed(False)
   End Sub

   ''' <summary>
   ''' Only Checked is handled, so the button being unchecked in a group does not write anything.
   ''' ResolveControlIndex gives the option number: 0 and 1 set the correction-factor unit to 0.5 or
   ''' 1, and 2 and 3 set the carb-count unit to 0.5 or 1. Changes are ignored while loading or when
   ''' the window is view-only.
   ''' </summary>
   Private Sub opt_Units_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles opt_Units_0.Checked, opt_Units_1.Checked,
                     opt_Units_2.Checked, opt_Units_3.Checked
      If lclCanEdit AndAlso Not prog_ctrl Then
         Dim rb As RadioButton = Nothing
         Dim ndx As Integer = Share_Rpts.ResolveControlIndex(sender, rb)
         If ndx <> -1 Then
            Try
               Select Case ndx
                  Case 0
                     cur_SS.Unit4CorFac = 0.5D
                  Case 1
                     cur_SS.Unit4CorFac = 1
                  Case 2
                     cur_SS.Unit4CarbCnt = 0.5D
                  Case 3
                     cur_SS.Unit4CarbCnt = 1
               End Select
               cur_SS.Modified = True
               lclModified = True
            Catch ex As Exception
               ' Errors go to the shared error handler, and the exception is rethrown only when
               ' that handler asks for it through ProjStuf.rethrow.
               ProjStuf.rethrow = ProjStuf.errhdlr.HandleError(Error_Handler.ErrActions.DB_Dependant_NonCriticl, 235366,
                              "Error updating unit adjutsment data.", ex, "No remedy is available.",
                              "SlidingScale:opt_Units_Checked")
               If ProjStuf.rethrow Then Throw
            End Try
         End If
      End If
   End Sub

   Private Sub opt_Units_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles opt_Units_0.GotFocus,
               opt_Units_1.GotFocus, opt_Units_2.GotFocus, opt_Units_3.GotFocus
      ' One help text serves all four unit options.
      DisplayInfo.Text = "Select the unit amount for the Sliding Scale adjustment."
   End Sub

   ''' <summary>
   ''' Shows column-specific help, selects only the current row, and moves focus to the same column
   ''' of the first selected row. A column outside 0 to 2 focuses column 0.
   ''' </summary>
   Private Sub datagrid_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dg_Scale.CurrentCellChanged
      Dim locCol As Integer, chkRV As disp3Col

      ' If there is a current column, then we ensure focus on the column
      If Not dg_Scale.CurrentColumn Is Nothing Then
         chkRV = New disp3Col
         If dg_Scale_LocationGet(sender, chkRV, locCol) Then
            Select Case locCol
               Case 0
                  DisplayInfo.Text = "Enter the start level for this range."
               Case 1
                  DisplayInfo.Text = "Enter the end level for this range."
               Case 2
                  DisplayInfo.Text = "Enter the amount for this range."
               Case Else
                  locCol = 0
            End Select
            ' Clearing every selection first guarantees that FirstSelectedIndex below is the row
            ' just found.
            disp_SSs.deSelectAll()
            chkRV.IsSelected = True

            NAV4_DBAcc.CntrlHelpers.dg_SetCellFocus(dg_Scale, disp_SSs.FirstSelectedIndex, locCol)
         End If
      End If
   End Sub

   Private Sub datagrid_SizeChanged(ByVal sender As Object, ByVal e As System.Windows.SizeChangedEventArgs) Handles dg_Scale.SizeChanged
      ' Column sizing on resize is handled entirely by CntrlHelpers.grd_Resize.
      NAV4_DBAcc.CntrlHelpers.grd_Resize(sender, e)
   End Sub

   ''' <summary>
   ''' Validates a cell when its edit ends. The Static flag stops the message box and the refocus in
   ''' LocationSet from re-entering this handler. A rejection that comes with a message cancels the
   ''' edit and puts focus back on the same cell.
   ''' </summary>
   Private Sub dg_Scale_CellEditEnding(sender As Object, e As DataGridCellEditEndingEventArgs) Handles dg_Scale.CellEditEnding
      Static busyChecking As Boolean = False
      If Not busyChecking AndAlso Not prog_ctrl Then
         Try
            Dim itm As disp3Col, col As Integer, err_msg As String
            busyChecking = True

            itm = New disp3Col
            ' Uses the overload that reads the row and column from the event arguments, because
            ' CurrentCell may already point elsewhere when the edit ends.
            If dg_Scale_LocationGet(e, itm, col) AndAlso CanEdit Then
               err_msg = ""
               If Not dg_Scale_Validate(itm, col, err_msg) AndAlso 0 < err_msg.Length Then
                  SharedFns.ShowMsg(err_msg, "Invalid Sliding Scale Entry")
                  e.Cancel = True
                  dg_Scale_LocationSet(itm, col)
               End If
            End If
         Catch ex As Exception
            Share_Rpts.Put2LogFile("SlidingScale.dg_Scale_CellEditEnding: Error - " & ex.Message)
         Finally
            busyChecking = False
         End Try
      End If
   End Sub

   ''' <summary>
   ''' Finds the grid's current cell. Only text, check-box and combo-box columns qualify. The row is
   ''' looked up by Ref_Key so that dSS becomes the item stored in disp_SSs. It returns False with
   ''' col = -99 when there is no valid cell, the column type does not match, the key is not found
   ''' or an error is logged.
   ''' </summary>
   Private Function dg_Scale_LocationGet(sender As Object, ByRef dSS As disp3Col, ByRef col As Integer) As Boolean
      Dim success As Boolean = False

      dSS = New disp3Col : col = -99
      Try
         If Not sender Is Nothing Then    ' Make sure we have something to look at 
            With CType(sender, DataGrid)
               If .CurrentCell.IsValid Then
                  With .CurrentCell
                     ' The column type is matched by the end of its type name, so derived column
                     ' types with other names are not accepted.
                     If .Column.GetType().ToString.EndsWith("DataGridTextColumn") OrElse  ' Validation works with  
                        .Column.GetType().ToString.EndsWith("DataGridCheckBoxColumn") OrElse ' Text, CheckBox,  
                        .Column.GetType().ToString.EndsWith("DataGridComboBoxColumn") Then   ' and ComboBox columns  
                        col = .Column.DisplayIndex
                        dSS = CType(.Item, disp3Col)
                        Dim ndx As Integer = disp_SSs.FindIndex(dSS.Ref_Key)
                        If ndx > -1 Then
                           dSS = disp_SSs.Item(ndx)
                           success = True
                        Else
                           success = False
                        End If
                     End If
                  End With
               End If
            End With
         End If
      Catch ex As Exception
         Share_Rpts.Put2LogFile("SlidingScale.dg_Scale_LocationGet: Error(1) - " & ex.Message)
      End Try
      Return success
   End Function
   ''' <summary>
   ''' Overload for CellEditEnding that uses the edited row and column directly. It reports success
   ''' even when Ref_Key is not found in disp_SSs, in which case dSS stays the grid's own item.
   ''' </summary>
   Private Function dg_Scale_LocationGet(sender As DataGridCellEditEndingEventArgs, ByRef dSS As disp3Col, ByRef col As Integer) As Boolean
      Dim success As Boolean = False

      dSS = New disp3Col : col = -99
      Try
         If Not sender Is Nothing Then    ' Make sure we have something to look at 
            dSS = CType(sender.Row.Item, disp3Col)
            Dim ndx As Integer = disp_SSs.FindIndex(dSS.Ref_Key)
            If ndx > -1 Then   'we got something that should be here
               dSS = disp_SSs.Item(ndx)
            End If
            col = sender.Column.DisplayIndex
            success = True
         End If
      Catch ex As Exception
         Share_Rpts.Put2LogFile("SlidingScale.dg_Scale_LocationGet: Error(2) - " & ex.Message)
      End Try
      Return success
   End Function
   ''' <summary>
   ''' Moves focus to column col of dSS's row, wrapping at the edges. A column of -1 goes to the
   ''' last column of the previous row, and a column equal to Columns.Count goes to column 0 of the
   ''' next row. For example, with 3 columns, row 2 column 3 becomes row 3 column 0. Past the first
   ''' or last cell, or for a row not in disp_SSs, focus leaves the grid and True is returned.
   ''' </summary>
   Private Function dg_Scale_LocationSet(ByRef dSS As disp3Col, col As Integer) As Boolean
      Dim lclSuccess As Boolean = True

      Try
         Dim rw As Integer = disp_SSs.IndexOf(dSS)
         If rw < 0 Then    'the current pointer is not in this data set (or, perhaps, nothing is selected in this grid).
            dg_Scale.MoveFocus(New Input.TraversalRequest(Input.FocusNavigationDirection.Next))
            Return True
         Else
            If col < 0 Then   'must back up a row
               If rw = 0 Then 'unless we are already at the upper left or no rows exist in the grid yet.
                  dg_Scale.MoveFocus(New Input.TraversalRequest(Input.FocusNavigationDirection.Previous))
                  Return True
               End If
               rw -= 1
               col = dg_Scale.Columns.Count - 1
            ElseIf col >= dg_Scale.Columns.Count Then
               If rw + 1 >= disp_SSs.Count Then 'unless we are already at the end and need to exit to the next field.
                  dg_Scale.MoveFocus(New Input.TraversalRequest(Input.FocusNavigationDirection.Next))
                  Return True
               Else
                  rw += 1
                  col = 0
               End If
            End If
            If 0 <= col AndAlso col < dg_Scale.Columns.Count Then
               ' Pending edits are cleared before the new cell is focused.
               Generic.dg_ClearEdits(dg_Scale)
               NAV4_DBAcc.CntrlHelpers.dg_SetCellFocus(dg_Scale, rw, col)
               ' Tag records the key of the row passed in, which after a wrap is the row focus
               ' came from.
               dg_Scale.Tag = dSS.Ref_Key
            Else
               Return False
            End If
         End If
      Catch ex As Exception
         Share_Rpts.Put2LogFile("SlidingScale.dg_Scale_LocationSet: Error - " & ex.Message)
         lclSuccess = False
      End Try
      Return lclSuccess
   End Function

   Private Sub dg_Scale_LostKeyboardFocus(ByVal sender As Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles dg_Scale.LostKeyboardFocus
      ' Edits are cleared only when focus leaves the grid entirely, not when it moves between
      ' cells inside it.
      If sender Is dg_Scale AndAlso Not dg_Scale.IsKeyboardFocusWithin Then
         Generic.dg_ClearEdits(dg_Scale)
      End If
   End Sub
   ''' <summary>
   ''' Validates the cell, then steps one column. kbdShft equal to 4 (ModifierKeys.Shift) steps
   ''' left; any other value, including Ctrl+Shift (6), steps right. On failure the column is
   ''' unchanged, so LocationSet refocuses the same cell.
   ''' </summary>
   Private Function dg_Scale_MoveIfValid(ByRef itm As disp3Col, ByRef col As Integer, ByRef errMsg As String, kbdShft As Integer) As Boolean
      Dim lclSuccess As Boolean = False

      If dg_Scale_Validate(itm, col, errMsg) Then
         If kbdShft = 4 Then  '=== Shift key down - move to the left.
            col -= 1
         Else
            col += 1
         End If
         lclSuccess = True
      ElseIf 0 < errMsg.Length Then
         SharedFns.ShowMsg(errMsg, "Invalid Input")
         lclSuccess = False
      End If
      dg_Scale_LocationSet(itm, col)
      Return lclSuccess
   End Function
   Private Sub dg_Scale_PreviewKeyDown(sender As Object, e As Input.KeyEventArgs) Handles dg_Scale.PreviewKeyDown
      Dim locCol As Integer, chkRV As New disp3Col

      ' Up and Down keep the current column and move one row, beeping and doing nothing at the top
      ' or bottom. The edit is committed before focus moves.
      If e.Key = System.Windows.Input.Key.Up OrElse e.Key = System.Windows.Input.Key.Down Then
         If dg_Scale_LocationGet(sender, chkRV, locCol) Then   'Do the KeyPreviewer trick for DataGrids
            Dim rowNo As Integer = disp_SSs.FirstSelectedIndex ' Get the selected row                        
            If 0 <= rowNo Then
               Select Case e.Key
                  Case Input.Key.Up
                     If rowNo = 0 Then
                        SharedFns.SoundBeep()
                        Return
                     Else
                        rowNo -= 1
                        chkRV = disp_SSs.Item(rowNo)
                     End If
                  Case Input.Key.Down
                     If rowNo + 1 >= disp_SSs.Count Then
                        SharedFns.SoundBeep()
                        Return
                     Else
                        rowNo += 1
                        chkRV = disp_SSs.Item(rowNo)
                     End If

                  Case Input.Key.Right
                     locCol += 1
                     If locCol = disp_SSs.Count Then
                        If rowNo + 1 >= disp_SSs.Count Then
                           SharedFns.SoundBeep()
                           Return
                        Else
                           rowNo += 1
                           chkRV = disp_SSs.Item(rowNo)
                           locCol = 0
                        End If
                     End If
                  Case Input.Key.Left
                     If locCol <= 0 Then
                        If rowNo = 0 Then
                           SharedFns.SoundBeep()
                           Return
                        Else
                           rowNo -= 1
                           chkRV = disp_SSs.Item(rowNo)
                           locCol = dg_Scale.Columns.Count - 1
                        End If
                     Else
                        locCol -= 1
                     End If
                  Case Else
                     SharedFns.SoundBeep()
                     Return
               End Select
               e.Handled = True
               dg_Scale.CommitEdit()
               dg_Scale_LocationSet(chkRV, locCol)
            End If
         End If
      ElseIf e.Key = Input.Key.Back OrElse e.Key = Input.Key.Delete OrElse e.Key = System.Windows.Input.Key.X Then
         If e.Key <> Input.Key.X OrElse e.KeyboardDevice.Modifiers = Input.ModifierKeys.Control Then
            If CanEdit AndAlso dg_Scale_LocationGet(sender, chkRV, locCol) Then 'Do the KeyPreviewer trick for DataGrids
               ' Shift+Delete removes the whole row from disp_SSs. The grid is rebound, and focus
               ' goes to the same column position through LocationSet.
               If e.KeyboardDevice.Modifiers = Input.ModifierKeys.Shift AndAlso e.Key = System.Windows.Input.Key.Delete Then
                  If ProjStuf.uiTrace Then ProjStuf.Logit.LogMulti("SlidingScale.dg_Scale_PreviewKeyDown: Attempt to delete Sliding Scale record.")
                  If 0 <= disp_SSs.IndexOf(chkRV) Then
                     disp_SSs.Remove(chkRV)
                     lclModified = True
                     dg_Scale.ItemsSource = Nothing          'Need to reload grids when the collection it is pointing
                     dg_Scale.ItemsSource = disp_SSs         'to - changes.  Also depends if Primary Key is defined.
                     dg_Scale_LocationSet(chkRV, locCol)
                  End If
                  e.Handled = True
               Else
                  Dim txt As String
                  Dim nxtLoc As Integer = 0

                  ' For other deletions, Get_Text_AfterDelete gives the text as it will look after
                  ' the key. That text is written into the row, and the caret is put back at the
                  ' first position where old and new text differ.
                  txt = CntrlHelpers.Get_Text_AfterDelete(e)
                  Select Case locCol
                     Case 0
                        nxtLoc = GenTools.MismatchLocation(chkRV.Column0, txt)
                        chkRV.Column0 = txt
                     Case 1
                        nxtLoc = GenTools.MismatchLocation(chkRV.Column1, txt)
                        chkRV.Column1 = txt
                     Case 2
                        nxtLoc = GenTools.MismatchLocation(chkRV.Column2, txt)
                        chkRV.Column2 = txt
                  End Select
                  dg_Scale.ItemsSource = Nothing          'Need to reload grids when the collection it is pointing
                  dg_Scale.ItemsSource = disp_SSs         'to - changes.  Also depends if Primary Key is defined.
                  dg_Scale_LocationSet(chkRV, locCol)
                  e.Handled = True
                  CntrlHelpers.dg_SetCursorPosn(dg_Scale, disp_SSs.IndexOf(chkRV), locCol, nxtLoc)
                  cur_SS.Modified = True
                  lclModified = True
               End If
            End If
         End If
      ElseIf e.Key = Input.Key.Tab OrElse e.Key = Input.Key.Enter OrElse e.Key = Input.Key.Return Then
         Dim errMsg As String = ""
         If dg_Scale_LocationGet(sender, chkRV, locCol) Then
            e.Handled = True
            dg_Scale_MoveIfValid(chkRV, locCol, errMsg, e.KeyboardDevice.Modifiers)
         End If
      ElseIf Not CanEdit Then  'View-only so discard keystroke - don't let it pass
         e.Handled = True
      End If
   End Sub
   ''' <summary>
   ''' A left click that lands on a row within the first column's width sends focus to that row's
   ''' first cell. Errors are ignored.
   ''' </summary>
   Private Sub dg_Scale_PreviewMouseLeftButtonDown(sender As Object, e As Input.MouseButtonEventArgs) Handles dg_Scale.PreviewMouseLeftButtonDown
      Try
         Dim dSS As New disp3Col, dataGrid As DataGrid
         dataGrid = CType(sender, DataGrid)
         Dim point As Point = e.GetPosition(dataGrid)
         Dim myR As Object = CntrlHelpers.GetElementFromPoint(dataGrid, point)

         If myR IsNot Nothing Then
            dSS = TryCast(myR, disp3Col)
            If dSS IsNot Nothing AndAlso dg_Scale.Columns(0).ActualWidth > point.X Then
               dg_Scale_LocationSet(dSS, 0)
            End If
         End If
      Catch ex As Exception
      End Try
   End Sub
   ''' <summary>
   ''' Applies typed characters to the row directly rather than through the grid's editor.
   ''' Chk_KeyPress returns -1 to reject the key and fills newVal with the resulting text. The row
   ''' is updated, a blank row is ensured and the grid is rebound. A return of 1 then validates the
   ''' cell and moves on; any other value places the caret after the first changed position.
   ''' </summary>
   Private Sub dg_Scale_PreviewTextInput(sender As Object, e As Input.TextCompositionEventArgs) Handles dg_Scale.PreviewTextInput
      Dim locCol As Integer, chkRV As New disp3Col, newVal As String, tstVal As String
      Dim datatype As Integer = 0, openbrs As Integer = 0

      If dg_Scale.IsReadOnly OrElse Not CanEdit Then Return
      If dg_Scale_LocationGet(sender, chkRV, locCol) Then
         newVal = "" : tstVal = ""
         datatype = CntrlHelpers.Chk_KeyPress(e, "Text", newVal)
         If datatype <> -1 Then
            openbrs = GenTools.MismatchLocation(CType(e.OriginalSource, TextBox).Text, newVal)
            Select Case locCol
               Case 0
                  chkRV.Column0 = newVal
               Case 1
                  chkRV.Column1 = newVal
               Case 2
                  chkRV.Column2 = newVal
               Case Else
                  Return
            End Select
            AssureSSAdditions()
            dg_Scale.ItemsSource = Nothing          'Need to reload grids when the collection it is pointing
            dg_Scale.ItemsSource = disp_SSs         'to - changes.  Also depends if Primary Key is defined.
            dg_Scale_LocationSet(chkRV, locCol)
            e.Handled = True
            If 1 = datatype Then
               dg_Scale_MoveIfValid(chkRV, locCol, tstVal, 0)
            Else
               ' A -1 from MismatchLocation with non-empty text is treated as 0, so the caret goes
               ' to position 1.
               If openbrs = -1 And newVal.Length > 0 Then
                  openbrs = 0
               End If
               CntrlHelpers.dg_SetCursorPosn(dg_Scale, disp_SSs.IndexOf(chkRV), locCol, openbrs + 1)
            End If
         End If
      End If
   End Sub

   ''' <summary>
   ''' Normalises one cell and returns whether it is acceptable. A blank cell is read as -1 and
   ''' cleared. Columns 0 and 1 must be integers, and column 2 a number put through RoundNum with
   ''' 0.5. -998878899 is the fallback that marks a parse failure. For example, "abc" beeps, shows a
   ''' message, clears the cell and returns False, while "12" becomes FmtNumber(12). While loading,
   ''' every value is accepted.
   ''' </summary>
   Public Function dg_Scale_Validate(ByRef itm As disp3Col, col As Integer, ByRef errMsg As String) As Boolean
      Dim lclSuccess As Boolean = False, trgStr As String, trgNo As Integer
      Dim resNo As Double

      errMsg = ""
      If prog_ctrl Then
         dg_Scale_Validate = True
      Else
         Select Case col
            Case 0
               trgStr = itm.Column0.Trim
               ' Mapping blank to -1 makes an empty cell take the negative branch and stay empty,
               ' instead of failing to parse.
               If 0 = trgStr.Length Then trgStr = "-1"
               trgNo = SharedFns.ParseInt(trgStr, -998878899)
               If -998878899 <> trgNo Then
                  If trgNo < 0 Then
                     itm.Column0 = ""
                  Else
                     itm.Column0 = Share_Rpts.FmtNumber(trgNo, True)
                  End If
               Else
                  SharedFns.SoundBeep()
                  errMsg = "Please enter an integer amount." & ProjStuf.CRLF
                  SharedFns.ShowMsg(errMsg, "Invalid Entry")
                  itm.Column0 = "" 'Leave it so it will disappear.
                  dg_Scale_LocationSet(itm, col)
                  Return False
               End If
               lclSuccess = True
            Case 1
               trgStr = itm.Column1.Trim
               If 0 = trgStr.Length Then trgStr = "-1"
               trgNo = SharedFns.ParseInt(trgStr, -998878899)
               If -998878899 <> trgNo Then
                  If trgNo < 0 Then
                     itm.Column1 = ""
                  Else
                     itm.Column1 = Share_Rpts.FmtNumber(trgNo, True)
                  End If
               Else
                  SharedFns.SoundBeep()
                  errMsg = "Please enter an integer amount." & ProjStuf.CRLF
                  SharedFns.ShowMsg(errMsg, "Invalid Entry")
                  itm.Column1 = "" 'Leave it so it will disappear.
                  dg_Scale_LocationSet(itm, col)
                  Return False
               End If
               lclSuccess = True
            Case 2
               trgStr = itm.Column2.Trim
               If 0 = trgStr.Length Then trgStr = "-1"
               resNo = SharedFns.ParseDbl(trgStr, -998878899)
               If -998878899 <> resNo Then
                  If resNo < 0 Then
                     itm.Column2 = ""
                  Else
                     itm.Column2 = Share_Rpts.FmtNumber(SharedFns.RoundNum(resNo, 0.5), False)
                  End If
               Else
                  SharedFns.SoundBeep()
                  errMsg = "Please enter a valid 'Units' amount." & ProjStuf.CRLF
                  SharedFns.ShowMsg(errMsg, "Invalid Entry")
                  itm.Column2 = "" 'Leave it so it will disappear.
                  dg_Scale_LocationSet(itm, col)
                  Return False
               End If
               lclSuccess = True
            ' Any other column returns False without marking anything modified.
            Case Else
               Return lclSuccess
         End Select
         ' Every accepted cell counts as a change, and a fresh blank row is ensured, so filling
         ' the last row opens another.
         lclModified = True
         AssureSSAdditions()
         dg_Scale_Validate = lclSuccess
      End If
   End Function

   ''' <summary>
   ''' Keeps exactly one way to enter a new range: if no row has both range columns empty, one blank
   ''' row is added. Its key is the largest numeric Ref_Key plus 1; blank or unparsable keys count
   ''' as 0. For example, keys 1, 2 and 5 give the new row "6". The new row is scrolled into view.
   ''' </summary>
   Private Sub AssureSSAdditions()
      Dim mt_found As Boolean = False
      For ii As Integer = 0 To disp_SSs.Count - 1
         With disp_SSs.Item(ii)
            If 0 = .Column0.Length AndAlso .Column1.Length = 0 Then
               mt_found = True
               Exit For
            End If
         End With
      Next
      If Not mt_found Then
         disp_SSs.Add(New disp3Col)
         Dim lastKey As Integer = 0, tmpKey As Integer
         For ii As Integer = 0 To disp_SSs.Count - 1
            With disp_SSs.Item(ii)
               If 0 < .Ref_Key.Trim.Length Then
                  tmpKey = SharedFns.ParseInt(.Ref_Key, 0)
                  If tmpKey > lastKey Then lastKey = tmpKey
               End If
            End With
         Next
         disp_SSs.Item(disp_SSs.Count - 1).Ref_Key = (lastKey + 1).ToString
         dg_Scale.ScrollIntoView(disp_SSs.Item(disp_SSs.Count - 1))
      End If
   End Sub
   ''' <summary>
   ''' Parses Range_Amts into rows. Segments are split on "~", and each is read as
   ''' start-end&gt;units. A segment without "-" or without a later "&gt;" is skipped. An empty
   ''' start, end or units part leaves that column at its default. Ref_Key is the segment's position
   ''' plus 1, so a skipped segment leaves a gap. For example, "0-100&gt;1~bad~101-150&gt;2" gives
   ''' keys 1 and 3. An empty Range_Amts gives no rows.
   ''' </summary>
   Private Function Bld_dispSS(ss As NAV4_DBAcc.SlidingScale) As disp3Cols
      Dim lclCols As New disp3Cols, dsp_col As disp3Col, str As String, ii As Integer, strpos As Integer
      Dim arr As String() = ss.Range_Amts.Split(CChar("~"))

      For ii = 0 To arr.Length - 1
         dsp_col = New disp3Col : str = arr(ii)
         strpos = str.IndexOf("-")
         If strpos > -1 Then
            If strpos > 0 Then dsp_col.Column0 = str.Substring(0, strpos)
            ' Appending a space before Substring keeps the call valid when the dash or ">" is the
            ' last character.
            str = (str & " ").Substring(strpos + 1).Trim
            strpos = str.IndexOf(">")
            If strpos > -1 Then
               If strpos > 0 Then dsp_col.Column1 = str.Substring(0, strpos)
               str = (str & " ").Substring(strpos + 1).Trim
               If str.Length > 0 Then
                  dsp_col.Column2 = str
               End If
               dsp_col.Ref_Key = (ii + 1).ToString
               lclCols.Add(dsp_col)
            End If
         End If
      Next
      Return lclCols
   End Function

   ''' <summary>
   ''' Builds a key in the same student-sequence form as SlidingScale_ID, such as 12 and 3 giving
   ''' "12-3".
   ''' </summary>
   Private Function RefKey_Get(studKy As Integer, seqNo As Integer) As String
      Return studKy.ToString & "-" & seqNo.ToString
   End Function
   'Follows the style in the Error table.  Format key is 123-45-678-90, where 123 is Student_Key in Students; 
   'Page_No is a sequential counter for each Sliding Scale record that is held in the corresponding Student record.
   'If no '-' present, then Student_Key is present and Seq_No is not.
   'If a '-' is present then Student_Key IS present and, if a 2nd '-' is present, Seq_No is present.
   Private Sub RefKey_Split(RefKey As String, ByRef studKy As Integer, ByRef seqNo As Integer)
      ' Spaces are removed first, and both outputs start at -1 so that missing or non-positive
      ' parts stay -1. With no dash, the whole text is the student key. Otherwise the part before
      ' the first dash is the student key, and the sequence number is read after the second dash.
      ' For example, "12-3-7" gives student 12 and sequence 7.
      Dim ndx As Integer, trgt As Integer

      studKy = -1 : seqNo = -1
      RefKey = RefKey.Replace(" ", "")
      If 0 < RefKey.Length Then
         ndx = RefKey.IndexOf("-"c)
         If -1 = ndx Then
            trgt = SharedFns.ParseInt(RefKey, -1)
            If 0 < trgt Then
               studKy = trgt
            End If
         Else
            trgt = SharedFns.ParseInt(RefKey.Substring(0, ndx), -1)
            If 0 < trgt Then
               studKy = trgt
               If RefKey.Length > ndx + 1 Then
                  trgt = RefKey.IndexOf("-"c, ndx + 1)
                  If RefKey.Length > trgt + 1 Then
                     ndx = SharedFns.ParseInt(RefKey.Substring(trgt + 1), -1)
                     If 0 < ndx Then
                        seqNo = ndx
                     End If
                  End If
               End If
            End If
         End If
      End If
   End Sub

   ''' <summary>
   ''' Two independent switches. isEditable opens or locks the grid, the numeric boxes and the two
   ''' unit groups, which is how AutoCalc locks them. lclCanEdit alone sets the label, the AutoCalc
   ''' box, the notes box, the Cancel button's visibility and the caption of the finish button.
   ''' </summary>
   Private Sub Set_Access(ByVal isEditable As Boolean)
      If isEditable Then
         dg_Scale.IsReadOnly = False
         txt_Target_bg.IsReadOnly = False
         txt_CorrectionFactor1.IsReadOnly = False
         txt_Threshhold1.IsReadOnly = False
         txt_AdminAfterHrs.IsReadOnly = False
         gb_Units_CF.IsEnabled = True
         txt_CorrectionFactor2.IsReadOnly = False
         txt_Threshhold2.IsReadOnly = False
         gb_Units_CC.IsEnabled = True
         txt_CarbCoverage.IsReadOnly = False
      Else
         dg_Scale.IsReadOnly = True
         txt_Target_bg.IsReadOnly = True
         txt_CorrectionFactor1.IsReadOnly = True
         txt_Threshhold1.IsReadOnly = True
         txt_AdminAfterHrs.IsReadOnly = True
         gb_Units_CF.IsEnabled = False
         txt_CorrectionFactor2.IsReadOnly = True
         txt_Threshhold2.IsReadOnly = True
         gb_Units_CC.IsEnabled = False
         txt_CarbCoverage.IsReadOnly = True
      End If
      If lclCanEdit Then
         lbl_IsEditable.Content = "Editable"
         chk_AutoCalc.IsEnabled = True
         cmd_Cancel.Visibility = System.Windows.Visibility.Visible
         ' The underscore marks the access key, so Alt+F finishes an editable window and Alt+Q
         ' quits a view-only one.
         cmd_Finished.Content = "_Finished"
         txt_Notes.IsReadOnly = False
      Else
         lbl_IsEditable.Content = "Not Editable"
         chk_AutoCalc.IsEnabled = False
         cmd_Cancel.Visibility = System.Windows.Visibility.Hidden
         cmd_Finished.Content = "_Quit"
         txt_Notes.IsReadOnly = True
      End If
   End Sub

End Class
