Option Compare Text
Option Strict On
Option Explicit On
Option Infer Off

Imports System.ComponentModel
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports DorvaLor
Imports System.Windows.Input

''' <summary>
''' Interaction logic for ToDo_Edit.xaml
''' </summary>
Partial Public Class ToDo_Edit
    Inherits Window

#Region " Class Variables "
    Private TDs As To_Dos = New To_Dos
    Private curTD As To_Do = New To_Do
    Private disp_SL_Schools As New dispSimpleList

    ''' <summary>
    ''' Field initializers run at construction. Callers can override these through the properties
    ''' before the window loads, and Loaded reads them.
    ''' </summary>
    Private lclSchlNo As Short = Lcl_School.School_No
    Private lclInits As String = NA_Globals.NursesInitials
    Private lclSeqNo As Short = -1

    Private modified As Boolean = False
    ''' <summary>
    ''' Stays True until Loaded finishes, so the combo and radio handlers that check it ignore the
    ''' selections made while the lists are filled and the first record is shown. The School, Status
    ''' and Type handlers do not check it; they rely on comparing the selection against curTD
    ''' instead.
    ''' </summary>
    Private prog_ctl As Boolean = True
#End Region
#Region " Properties "
    Public Property Initials() As String
        Get
            Return lclInits
        End Get
        Set(ByVal value As String)
            If IsDBNull(value) Then
                lclInits = NA_Globals.NursesInitials
            Else
                lclInits = value
            End If
        End Set
    End Property
    Public Property School_No() As Short
        Get
            Return lclSchlNo
        End Get
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclSchlNo = Lcl_School.School_No
            ElseIf value < 1 OrElse value > 999 Then
                lclSchlNo = Lcl_School.School_No
            Else
                lclSchlNo = value
            End If
        End Set
    End Property
    Public Property Seq_No() As Short
        Get
            Return lclSeqNo
        End Get
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclSeqNo = -1
            ElseIf value < 0 Then
                lclSeqNo = -1
            Else
                lclSeqNo = value
            End If
        End Set
    End Property
#End Region
#Region " Constructor "
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        '   It might be better to retrieve the previous saved value from the database.
        lastTop = 0   ' init form's top coord
        ' Zeros remain until LocationChanged or SizeChanged fire. Closing writes whatever these
        ' hold.
        lastLeft = 0  '   and left coord
        lastHt = 0    '   and its height
        lastWid = 0   '   and its width

        Generic.SetWindow("ToDo_Edit", Me)
    End Sub
#End Region

#Region "Form-Level Events"
    Private Sub ToDo_Edit_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        SetWindowValues("ToDo_Edit", lastHt, lastWid, lastTop, lastLeft)
    End Sub
    Private Sub ToDo_Edit_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Try
            Me.Show()
            DisplayInfo.Text = ""

            Dim inx As Integer

            'Load Type combo box
            Dim cnt As Integer
            ' An empty type list gives -1 here, and the loop does not run.
            cnt = ProjStuf.To_Do_Types.Count - 1

            For inx = 0 To cnt
                Add_cbo_Item(cbo_Type, ProjStuf.To_Do_Types(inx), inx)
            Next inx
            ' Status and period keys are positions only; lookups elsewhere go by text through
            ' Get_cbo_index.
            Add_cbo_Item(cbo_Status, "Pending", 0)
            Add_cbo_Item(cbo_Status, "Completed", 1)
            Add_cbo_Item(cbo_Status, "Cancelled", 2)
            Add_cbo_Item(cbo_Status, "Notified", 3)
            ' Key 0 is the blank "no recurrence" entry. Keys 1 to 30 match their text, so the
            ' number N sits at index N.
            Add_cbo_Item(cbo_EveryNum, "", 0)
            For inx = 1 To 30
                Add_cbo_Item(cbo_EveryNum, inx.ToString, inx)
            Next
            Add_cbo_Item(cbo_EveryPeriod, "", 0)
            Add_cbo_Item(cbo_EveryPeriod, "Day(s)", 1)
            Add_cbo_Item(cbo_EveryPeriod, "Week(s)", 2)
            Add_cbo_Item(cbo_EveryPeriod, "Month(s)", 3)


            'load school#s in combo-box
            Dim cUser As String = Get_ParmVal(NA_Globals.ConnectionStringMain, "User ID", ";")
            Call SchoolList_Populate(disp_SL_Schools, cUser, lclInits)
            ' Get_IndexByKey returns -1 when the school is absent. A placeholder entry is added so
            ' that ShowTD can select it and the school is kept on save.
            inx = disp_SL_Schools.Get_IndexByKey(lclSchlNo)
            If inx = -1 Then
                'force the current school into the list of schools for selection
                disp_SL_Schools.Add(New dispSimpleItem(lclSchlNo, "School " & lclSchlNo.ToString))
            End If
            cbo_School.ItemsSource = disp_SL_Schools
            ' With only one school there is nothing to choose, so the combo is disabled.
            If disp_SL_Schools.Count < 2 Then
                disp_SL_Schools.AllEnabled(cbo_School) = False
            End If

            'Check to see if the requested To-Do already exists by checking Seq_No:
            '   if it does, load the not-completed ones, sorted by Seq_No Descending
            '   if not, or none exist, then create a new To_Do with default settings/values
            If lclSeqNo < 1 Then
                'we should create a new one with the default values (generally set by "New" button)
                Call Cre8_ToDo()
            Else
                ' Returns how many records were found; 0 falls back to a new task. Otherwise the
                ' last record returned is shown.
                inx = TDs.Get_To_Dos(lclSchlNo.ToString, lclInits, lclSeqNo)
                If inx = 0 Then
                    Call Cre8_ToDo()
                Else
                    curTD = TDs(TDs.Count - 1)
                End If
            End If
            'load the current data to the form
            Call ShowTD(curTD)
            cbo_Type.Focus()
        Catch ex As Exception
            Call Put2LogFile("ToDo_Edit:Loaded-Error loading form: " & ex.Message)
        Finally
            ' Released even if loading failed, because the errors above are only logged.
            prog_ctl = False
        End Try
    End Sub
#End Region
#Region "Traking Current Form Metrics"
    Private lastTop As Integer      'used to keep track of the top of the current form
    Private lastLeft As Integer     '   and the left side of the form
    Private lastHt As Integer       '   ... the current height of the form
    Private lastWid As Integer      '   ... and the current width
    Private Sub Form_LocationChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LocationChanged
        ' Mod 10000 keeps the value within Integer range before CInt. For example, a Left of
        ' 12345.6 is stored as 2346. Positions on a monitor to the left stay negative.
        lastTop = CInt(Me.Top Mod 10000)
        lastLeft = CInt(Me.Left Mod 10000)
    End Sub
    Private Sub Form_SizeChanged(ByVal sender As Object, ByVal e As SizeChangedEventArgs) Handles Me.SizeChanged
        lastHt = CInt(Me.ActualHeight Mod 10000)
        lastWid = CInt(Me.ActualWidth Mod 10000)
    End Sub
#End Region

#Region "Button Events"
    ''' <summary>
    ''' Saves the current task first if it passes Chk_Data. Then the same in-memory task gets a new
    ''' Seq_No, so the next save writes a new record and the saved original stays as it was.
    ''' </summary>
    Private Sub cmd_Copy_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Copy.Click
        'create a new To-Do record from the current values entered on the form (but w/a new Seq_No!)

        'call the function that saves the current data as a new To-Do record
        If UpdateRec(curTD) Then Call Refresh_TD_Clock()

        curTD.Seq_No = To_Dos.Get_Next_Seq_No(curTD.School_No, curTD.Initials)
        curTD.Status = "Pending"
        curTD.Status_Date = Date.Now
        modified = True

        'reload the form, but now the Completed task(s) should not be showing
        ShowTD(curTD)

    End Sub
    Private Sub cmd_Delete_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Delete.Click
        'delete the currently displayed task from the database

        If Delete_To_Do_Rec(curTD) Then
            Call Refresh_TD_Clock()
            Me.Close()
        End If
    End Sub
    Private Sub cmd_Exit_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Exit.Click
        If modified Then
            If UpdateRec(curTD) Then Call Refresh_TD_Clock()
        End If
        ' Close runs whether or not the save above returned True.
        Me.Close()
    End Sub
    Private Sub cmd_GoToRec_Click(sender As Object, e As RoutedEventArgs) Handles cmd_GoToRec.Click
        'open the Students form for this student_key
        '   or the Visit_Detail form for the visit indicated on the To-do item
        Static blnGoTo As Boolean
        ' cMsg is set in each branch before its work, so the error report names the form that
        ' failed.
        Dim cMsg As String = ""
        If blnGoTo Then Exit Sub
        Try
            blnGoTo = True

            If curTD.Action.StartsWith("Visit:") Then
                'we want to open the corresponding visit detail screen
                cMsg = "Error initializing Visit Detail form."
                ' For example, "Visit:12" becomes "12 ", which ParseInt reads as 12. Text that
                ' does not parse gives the -1 fallback, and then nothing opens. A value above the
                ' Short range makes CShort throw into the handler below.
                Dim vstNo As Short = CShort(ParseInt((curTD.Action & " ").Substring(6), -1))
                If vstNo > 0 Then
                    Dim vsts As New Visit_Logs
                    If 0 < vsts.Get_Log(curTD.Student_Key, vstNo) Then
                        Call Send2Detail(curTD.Student_Key, vstNo)
                    Else
                        Call ShowMsg("That visit record no longer exists." & CRLF & _
                                     "Record cannot be opened.", "Visit Record Missing")
                    End If

                End If
            Else
                cMsg = "Error initializing Student Information form."
                Dim ff As StudentInfo = Find_Open_StudentForm(curTD.Student_Key)
                ' An empty Remote_Cmd or "-1" is taken as a form that has not been told which
                ' student to show. It is shown and then sent "Slct" with the key; otherwise it is
                ' only brought to the front.
                If ff.Remote_Cmd.Length = 0 OrElse ff.Remote_Cmd = "-1" Then
                    ff.Show()
                    ff.Remote_Cmd = "Slct " & curTD.Student_Key.ToString
                Else
                    Call Form2Front(ff)
                End If
            End If

        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.DoEvents, 235405, cMsg, ex, "No remedy is available.",
                                          "ToDo_Edit:cmd_GoToRec_Click")
            If rethrow Then
                Throw
            End If
        Finally
            blnGoTo = False
        End Try
    End Sub
    Private Sub cmd_New_Click(sender As Object, e As RoutedEventArgs) Handles cmd_New.Click

        If UpdateRec(curTD) Then Call Refresh_TD_Clock()

        Call Cre8_ToDo()

        'reload the form
        Call ShowTD(curTD)
    End Sub
    Private Sub cmd_Print_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Print.Click
        'format up the data into an RTF file, then open the RTF Editor with the new data on it
        Static blnPrinting As Boolean
        If blnPrinting Then Exit Sub
        blnPrinting = True

        Try
            'set up rpt title and initial heading
            Dim rtfBody As String = _
                 "{\rtf1\ansi\ansicpg1252\deff0\deflang1033\deflangfe1033{\fonttbl{\f0\fmodern\fprq1\fcharset0 Arial;}" & _
                  "{\f1\fswiss\fprq2\fcharset0 Arial;}}" & CRLF
            rtfBody &= "{\*\generator Msftedit 5.41.21.2508;}\viewkind4\uc1\pard\nowidctlpar\f0\fs24\par "
            rtfBody &= "***** To-Do Item ***** \par\par "

            Dim rptTD As DorvaLor.GenericReport

            'walk the To-Do record and place all components of it into the rtf body text
            With curTD
                rtfBody &= " \b School: \b " & .School_No.ToString & "      \b Initials: \b " & RtfText(.Initials) & " \par\par "
                rtfBody &= " \b Type: \b " & RtfText(.Type) & " \par\par "
                rtfBody &= " \b Description: \b " & RtfText(.ShortDescription) & " \par\par "
                ' Dates before 1/3/1900 and times outside 1 to 2400 are the empty values and print
                ' as blanks. Times are hhmm, for example 1330.
                If .Start_Date < #1/3/1900# Then
                    rtfBody &= " \b Start Date: \b "
                Else
                    rtfBody &= " \b Start Date\b : " & .Start_Date.ToString("M/d/yy")
                End If
                If .Start_Time < 1 OrElse .Start_Time > 2400 Then
                    rtfBody &= "      \b Start Time: \b \par\par "
                Else
                    rtfBody &= "      \b Start Time: \b " & FmtTime(CInt(.Start_Time)) & " \par\par "
                End If
                If .Notify_Date < #1/3/1900# Then
                    rtfBody &= " \b Notify Date: \b "
                Else
                    rtfBody &= " \b Notify Date: \b " & .Notify_Date.ToString("M/d/yy")
                End If
                If .Notify_Time < 1 OrElse .Notify_Time > 2400 Then
                    rtfBody &= "      \b Notify Time: \b \par\par "
                Else
                    rtfBody &= "      \b Notify Time: \b " & FmtTime(CInt(.Notify_Time)) & " \par\par "
                End If
                rtfBody &= " \b Recurs: \b " & RtfText(.Recurs) & " \par\par "
                rtfBody &= " \b Status: \b " & RtfText(.Status) & " (as of " & .Status_Date.ToString("M/d/yy @ HH:mm:ss") & ") \par\par "
                rtfBody &= " \b Details: \b " & RtfText(.LongDescription)
            End With
            rptTD = clsRptList.Get_RptByName("JustText")
            rptTD.Title = "To-Do"
            rptTD.BodyText = rtfBody

            'call new report instance for all data up to specified control types
            Open_IRpts.Add(rptTD)

            'point to the appropriate key of the Rpt. Link for processing
            clsRptList.Submit(rptTD.KeyName)

        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.DoEvents, 235313, "Error printing to-do item.", ex,
                                          "No remedy is available.", "ToDo_Edit:cmd_Print_Click")
            If rethrow Then
                Throw
            End If
        Finally
            blnPrinting = False
        End Try
    End Sub
#End Region
#Region "Text Box Events"
    Private Sub Check_KeyPress_Date(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles txt_NotifyDate.PreviewTextInput, txt_StartDate.PreviewTextInput
        KeypressValidate_Date(sender, e)
    End Sub
    Private Sub Check_KeyPress_Time(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles txt_NotifyTime.PreviewTextInput, txt_StartTime.PreviewTextInput
        KeypressValidate_Time(sender, e)
    End Sub
    Private Sub txt_2Speech_KeyUp(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles txt_LongDescrip.KeyUp, txt_ShortDescrip.KeyUp
        Try
            If (e.KeyboardDevice.Modifiers And ModifierKeys.Control) = ModifierKeys.Control AndAlso _
               (e.KeyboardDevice.Modifiers And ModifierKeys.Alt) = ModifierKeys.Alt AndAlso _
               e.Key = Key.S Then
                EnterTextViaSpeech(CType(sender, TextBox))
            End If
        Catch ex As Exception
            'do nothing
        End Try
    End Sub
    Private Sub txt_Date_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles txt_StartDate.MouseDoubleClick, txt_NotifyDate.MouseDoubleClick
        Dim txt As TextBox = CType(sender, TextBox)
        ' Entered as "M/dd/yy"; leaving the box reformats it to "M/d/yy".
        If Not txt.IsReadOnly Then txt.Text = Date.Today.ToString("M/dd/yy")
    End Sub
    Private Sub txt_MouseUp(sender As Object, e As System.Windows.DependencyPropertyChangedEventArgs) _
                                            Handles txt_StartDate.IsMouseCaptureWithinChanged, _
                                                    txt_StartTime.IsMouseCaptureWithinChanged, _
                                                    txt_NotifyDate.IsMouseCaptureWithinChanged, _
                                                    txt_NotifyTime.IsMouseCaptureWithinChanged, _
                                                    txt_LongDescrip.IsMouseCaptureWithinChanged, _
                                                    txt_ShortDescrip.IsMouseCaptureWithinChanged, _
                                                    txt_RecursDays.IsMouseCaptureWithinChanged
        Dim txt As TextBox = CType(sender, TextBox)
        Call MouseClickInTextbox(txt)
    End Sub
    Private Sub txt_Time_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles txt_StartTime.MouseDoubleClick, txt_NotifyTime.MouseDoubleClick
        Dim txt As TextBox = CType(sender, TextBox)
        ' hhmm form, for example 14:05 gives 1405.
        If Not txt.IsReadOnly Then txt.Text = FmtTime(Date.Now.Hour * 100 + Date.Now.Minute)
    End Sub

    'START Current Textbox Control(s) Code ..............................................
    Private Sub txt_Dates_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles txt_StartDate.GotFocus, txt_NotifyDate.GotFocus
        Dim curControl As TextBox = DirectCast(eventSender, TextBox)
        GotFocusTasks(curControl)
        If curControl.Name.Contains("Notify") Then
            DisplayInfo.Text = "Enter the date that you want to be notified about this task."
        Else
            DisplayInfo.Text = "Enter the date on which this task is to be done."
        End If
    End Sub
    Private Sub txt_Dates_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_StartDate.PreviewLostKeyboardFocus, txt_NotifyDate.PreviewLostKeyboardFocus
        ' Static guard: txt.Focus() and ShowMsg below move focus again and would re-enter this
        ' handler. Exit Sub inside the Try still runs Finally, so the guard is always reset.
        Static blnDateChk As Boolean
        If blnDateChk Then Exit Sub
        Try
            blnDateChk = True

            Dim txt As TextBox = DirectCast(sender, TextBox)
            Dim strD As String = txt.Text.Trim

            'if we leave it empty, we need to defult it in:
            '   For To_Do, we simply set the Start_Date to Today
            '   For Notify Date, we can leave it empty to denote that no notification is required
            If strD.Length = 0 Then
                If txt.Name.Contains("Notify") Then
                    ' 1/1/1900 is the "no date" value. Every check in this class treats dates
                    ' before 1/3/1900 as empty. A notify time of 0 likewise means none.
                    curTD.Notify_Date = #1/1/1900#
                    curTD.Notify_Time = 0
                    modified = True
                    txt_NotifyTime.Text = ""
                    Exit Sub
                Else
                    strD = Date.Today.ToString("M/d/yy")
                End If
            End If

            If Date_Chk(strD, 3, "M/dd/yyyy") = False Then
                'they entered something wrong - tell 'em to try again
                SoundBeep()
                strD = "Please enter a valid date in the input area."
                ShowMsg(strD, "Invalid Date Entry")
                'set focus back to textbox so that they definbutely are not left w/o a useful date entry
                '   display old date
                If txt.Name.Contains("Notify") Then
                    If curTD.Notify_Date < #1/3/1900# Then
                        txt.Text = ""
                    Else
                        txt.Text = curTD.Notify_Date.ToString("M/d/yy")
                    End If
                Else
                    If curTD.Start_Date < #1/3/1900# Then
                        ' A missing start date is replaced by today in memory only; modified is
                        ' not set here.
                        curTD.Start_Date = Date.Today
                    End If
                    txt.Text = curTD.Start_Date.ToString("M/d/yy")
                End If

                txt.Focus()
                ' Marking the event handled keeps focus in the box until a valid date is entered.
                ' The previous value is put back first.
                e.Handled = True
            Else
                'convert the input to a real numeric date, and see if it is different from
                'the value already stored in memory
                Dim dt As Date = CDate(strD)
                txt.Text = dt.ToString("M/d/yy")

                'compare new date against old date in the current task to see if it was modified
                If txt.Name.Contains("Notify") Then
                    ' An unchanged date exits before modified is set, so only tabbing through a
                    ' field does not trigger a save on Exit.
                    If curTD.Notify_Date = dt Then Exit Sub  'nothing has changed here
                    curTD.Notify_Date = dt
                Else
                    If curTD.Start_Date = dt Then Exit Sub  'nothing has changed here
                    curTD.Start_Date = dt
                End If
                modified = True
            End If    ' end of Else clause - from Proper Date check

        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.DoEvents, 235563, "Error validating To-Do date.",
                                              ex, "No remedy is available.", "ToDo_Edit:txt_Dates_PreviewLostKeyboardFocus")
            If rethrow Then
                Throw
            End If
        Finally
            blnDateChk = False
        End Try

    End Sub
    Private Sub txt_Descrips_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles txt_ShortDescrip.GotFocus, txt_LongDescrip.GotFocus
        If DirectCast(eventSender, TextBox).Name.Contains("Short") Then
            DisplayInfo.Text = "Enter a brief description of this To-Do task."
        Else
            DisplayInfo.Text = "Enter a complete description of this To-Do task."
        End If
    End Sub
    Private Sub txt_Descrips_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_ShortDescrip.PreviewLostKeyboardFocus, txt_LongDescrip.PreviewLostKeyboardFocus
        'Check the Description, put it into the text record, then set the [modified] flag
        Dim txt As TextBox = DirectCast(sender, TextBox)
        Dim str As String
        If Not txt.IsReadOnly Then
            str = txt.Text.Trim
            If txt.Name.Contains("Short") Then
                If curTD.ShortDescription = str Then Exit Sub
                curTD.ShortDescription = str
            Else
                If curTD.LongDescription = str Then Exit Sub
                curTD.LongDescription = str
            End If
            modified = True
        End If
    End Sub
    Private Sub txt_RecursDays_GotFocus(sender As Object, e As RoutedEventArgs) Handles txt_RecursDays.GotFocus
        GotFocusTasks(txt_RecursDays)
        DisplayInfo.Text = "Enter the days of the week for this task (e.g. M-W-F)."
    End Sub
    Private Sub txt_RecursDays_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_RecursDays.PreviewLostKeyboardFocus
        'This control is hidden by default and designed to be accessed ONLY IF the Days of the Week
        'radio button is checked and the Textbox is "active" - otherwise, it should be empty
        Dim strR As String, strRec As String = ""
        If Not txt_RecursDays.IsReadOnly Then
            strR = txt_RecursDays.Text.Trim

            ' Compared before validation, so text that is unchanged is never re-checked or
            ' flagged.
            If curTD.Recurs = strR Then Exit Sub   'nothing changed from what we read into here

            If strR.Trim.Length = 0 Then
                strRec = ""
            ElseIf Chk_DOW(strR, strRec) Then
                'has passed the periodic checks, plus we've taken off any trailing delimiters
                txt_RecursDays.Text = strRec
            Else
                'bad entry - tell the user to do it over
                strR = "Invalid data has been entered into this field." & CRLF
                strR &= "It must be in the form of hyphenated day codes, "
                strR &= "as in 'M-W-F' or 'T-Th'."
                ShowMsg(strR, "Invalid Input")
                txt_RecursDays.Text = curTD.Recurs
                txt_RecursDays.Focus() 'send focus back because its content is not valid data
                Exit Sub
            End If
            curTD.Recurs = strRec
            modified = True
        End If
    End Sub

    Private Sub txt_Times_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles txt_StartTime.GotFocus, txt_NotifyTime.GotFocus
        Dim curControl As TextBox = DirectCast(eventSender, TextBox)
        GotFocusTasks(curControl)
        If curControl.Name.Contains("Notify") Then
            DisplayInfo.Text = "Enter the time to be notified for this To-Do item."
        Else
            DisplayInfo.Text = "Enter the time at which this item needs to be done."
        End If
    End Sub
    Private Sub txt_Times_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_StartTime.PreviewLostKeyboardFocus, txt_NotifyTime.PreviewLostKeyboardFocus
        'Time is entered as Military Time values and displayed as "regular time" during entry and when re-displayed
        Static blnTimeChk As Boolean

        ' Same re-entry guard as the date handler, because Focus() is called from inside.
        If blnTimeChk Then Exit Sub
        Try
            blnTimeChk = True

            Dim txt As TextBox = DirectCast(sender, TextBox)
            If txt.IsReadOnly Then Exit Sub
            Dim strT As String = txt.Text
            Dim lngT As Integer
            If strT.Length = 0 Then
                'nothing has been entered: set to 0
                lngT = 0
            ElseIf Date_Chk(strT, 2) Then
                'Time is in range and converted to military Time string
                lngT = FmtTime(strT)
            Else
                'need to make sure the user isn't just goofing around
                If txt.Name.Contains("Notify") Then
                    strT = "Please enter a valid 'Notify Time' (for example 9:30 or 1:15)."
                Else
                    strT = "Please enter a valid 'Start Time' (for example 9:30 or 1:15)."
                End If
                ShowMsg(strT, "Invalid Time Entered")
                ' Handled keeps focus in the box. The bad text is left in place for the user to
                ' correct.
                txt.Focus() : e.Handled = True
                Exit Sub
            End If

            'now redisplay the time and set it's corresponding value in the record
            txt.Text = FmtTime(lngT)
            If txt.Name.Contains("Notify") Then
                If curTD.Notify_Time = lngT Then Exit Sub      'just leave, as nothing has changed
                curTD.Notify_Time = CShort(lngT)
            Else
                'should not be zero here
                If curTD.Start_Time = lngT Then Exit Sub      'just leave, as nothing has changed
                ' Start time may not be 0 and defaults to 8:00. The no-change test above runs
                ' first, so a stored 0 stays 0 until Chk_Data turns it into 800 at save time.
                If lngT = 0 Then
                    lngT = 800
                    txt.Text = FmtTime(lngT)
                End If
                curTD.Start_Time = CShort(lngT)
            End If
            modified = True

        Catch ex As Exception
            If uiTrace Then Logit.LogNext("ToDo_Edit.txt_Times_PreviewLostKeyboardFocus: Error - " & ex.Message)
        Finally
            blnTimeChk = False
        End Try
    End Sub

    'END Current Textbox Control(s) Code ..............................................
#End Region
#Region "Combo Box Events"
    'START Type Test and Type CheckBox(ish) Events and Code .............................
    Private Sub cbo_PreviewTextInput(sender As Object, e As TextCompositionEventArgs) _
            Handles cbo_Status.PreviewTextInput, cbo_School.PreviewTextInput, cbo_Type.PreviewTextInput, _
                    cbo_EveryNum.PreviewTextInput, cbo_EveryPeriod.PreviewTextInput
        Call chk_cbo_Input(sender, e)
    End Sub
    Private Sub cbo_EveryNum_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles cbo_EveryNum.GotFocus
        DisplayInfo.Text = "Select the offset for the next day/week/month period."
    End Sub
    ''' <summary>
    ''' Key 0 is the blank entry and key -1 means nothing is selected. The blank entry clears only
    ''' an "N period" recurrence; a day-of-week pattern has no leading number and is left untouched.
    ''' </summary>
    Private Sub cbo_EveryNum_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_EveryNum.SelectionChanged
        If prog_ctl Then Exit Sub
        Try
            Dim lngK As Integer = Get_cbo_SelectedKey(cbo_EveryNum)
            If lngK < 0 Then
                Exit Sub
            ElseIf lngK = 0 Then
                'he wants no recurrence
                If curTD.Recurs.Length = 0 Then Exit Sub    'nothing changed or being changed
                If GetLeadingNos(curTD.Recurs).Length <= 0 Then Exit Sub
                curTD.Recurs = ""
                cbo_EveryPeriod.SelectedIndex = -1
            Else
                'ck to see if the existing value is the same as this one: if so, do nothing more
                If curTD.Recurs.StartsWith(lngK.ToString & " ") Then Exit Sub   'nothing has changed

                Dim strP As String = Get_cbo_SelectedText(cbo_EveryPeriod)
                If strP.Length = 0 Then
                    strP = "Week(s)"
                    ' Setting SelectedIndex raises the period handler, which also writes Recurs.
                    ' The assignment below then sets the same value, for example "3 Week(s)".
                    cbo_EveryPeriod.SelectedIndex = Get_cbo_index(cbo_EveryPeriod, strP)
                End If
                curTD.Recurs = lngK.ToString & " " & strP
            End If
            modified = True
        Catch ex As Exception
            Put2LogFile("ToDo_Edit.cbo_EveryNum_SelectionChanged: Error - " & ex.Message)
        Finally
            e.Handled = True
        End Try
    End Sub
    Private Sub cbo_EveryPeriod_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles cbo_EveryPeriod.GotFocus
        DisplayInfo.Text = "Select the period for the offset to the next recurrence."
    End Sub
    Private Sub cbo_EveryPeriod_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_EveryPeriod.SelectionChanged
        If prog_ctl Then Exit Sub
        Try
            Dim strP As String = Get_cbo_SelectedText(cbo_EveryPeriod)
            strP = strP.Trim
            If strP.Length > 0 Then
                If curTD.Recurs.EndsWith(strP) Then Exit Sub    'completed check since nothing changed
            Else
                'no period means no "every N" recurrence
                If curTD.Recurs.Length = 0 Then Exit Sub
                If GetLeadingNos(curTD.Recurs).Length <= 0 Then Exit Sub
                curTD.Recurs = ""
                cbo_EveryNum.SelectedIndex = -1
                modified = True
                Exit Sub
            End If

            Dim strN As String = Get_cbo_SelectedText(cbo_EveryNum)
            strN = strN.Trim
            If strN.Length = 0 Then
                strN = "1"
                ' Setting SelectedIndex raises the number handler. The result is the same as the
                ' line below, for example "1 Month(s)".
                cbo_EveryNum.SelectedIndex = Get_cbo_index(cbo_EveryNum, strN)
            End If
            curTD.Recurs = strN & " " & strP
            modified = True
        Catch ex As Exception
            Put2LogFile("ToDo_Edit.cbo_EveryPeriod_SelectionChanged: Error - " & ex.Message)
        Finally
            e.Handled = True
        End Try
    End Sub

    Private Sub cbo_School_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles cbo_School.GotFocus
        DisplayInfo.Text = "Select the school with which this To-Do is associated."
    End Sub
    ''' <summary>
    ''' A new school keeps every field but takes a new Seq_No under that school, so saving writes a
    ''' new record there. The old record is only saved if the user answers Yes. lclSchlNo is not
    ''' changed, so Refresh_TD_Clock still reports the window's starting school.
    ''' </summary>
    Private Sub cbo_School_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_School.SelectionChanged
        'If the school# changes, ck a) if we want to change it to that value;
        'b) if we do want it changed, then we need to get that school#'s next available
        'Seq_No before saving the changes, after which,
        'c) we reload the form give up control
        Try
            Dim lngS As Integer = If(cbo_School.SelectedIndex = -1, -1, CType(cbo_School.SelectedItem, dispSimpleItem).Key)
            ' Below 1 covers no selection (-1). Equal to curTD.School_No covers ShowTD
            ' re-selecting the current school, which raises this handler.
            If lngS < 1 Then
                Exit Sub
            ElseIf lngS = curTD.School_No Then
                Exit Sub
            End If
            'if the record ws modified, ck if we want the previous item saved before going to the next one
            If modified Then
                Dim answr As MessageBoxResult
                answr = MessageBox.Show("The current To-Do record has been modified." & CRLF & _
                                        "Do you want to save this record before creating another one?", _
                                        "Save Record?", MessageBoxButton.YesNo, MessageBoxImage.Question, _
                                        MessageBoxResult.Yes)
                If answr = MessageBoxResult.Yes Then
                    If UpdateRec(curTD) = False Then
                        'there was an error saving this data, so ... que pasa?
                        Exit Sub
                    End If
                End If
            End If
            'now cre8 a brand new one, with this info
            With curTD
                .School_No = CShort(lngS)
                .Seq_No = To_Dos.Get_Next_Seq_No(.School_No, .Initials)
                .Status = "Pending"
                .Status_Date = Date.Now
            End With
            modified = True
            ShowTD(curTD)

        Catch ex As Exception
            Put2LogFile("ToDo_Edit.cbo_School_SelectionChanged: Error - " & ex.Message)
        Finally
            e.Handled = True
        End Try
    End Sub
    Private Sub cbo_Status_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles cbo_Status.GotFocus
        DisplayInfo.Text = "Select the current status of this To-Do item."
    End Sub
    Private Sub cbo_Status_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_Status.SelectionChanged
        Try
            Dim strS As String = Get_cbo_SelectedText(cbo_Status)
            If strS.Trim.Length = 0 Then
                Exit Sub
            ElseIf curTD.Status = strS Then
                Exit Sub
            End If
            curTD.Status = strS
            ' Every real status change restamps the date. The equality test above keeps ShowTD's
            ' re-selection from restamping it.
            curTD.Status_Date = Date.Now
            lbl_StatusDate.Content = "Changed on  " & curTD.Status_Date.ToString("M/d/yy @ HH:mm:ss")
            modified = True
        Catch ex As Exception
            Put2LogFile("ToDo_Edit.cbo_Status_SelectionChanged: Error - " & ex.Message)
        Finally
            e.Handled = True
        End Try

    End Sub
    Private Sub cbo_Type_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles cbo_Type.GotFocus
        DisplayInfo.Text = "Select the type of this To-Do item."
    End Sub
    Private Sub cbo_Type_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_Type.SelectionChanged
        Try
            Dim strT As String = Get_cbo_SelectedText(cbo_Type)
            If strT.Trim.Length = 0 Then
                Exit Sub
            ElseIf curTD.Type = strT Then
                Exit Sub
            End If
            curTD.Type = strT
            modified = True
        Catch ex As Exception
            Put2LogFile("ToDo_Edit.cbo_Type_SelectionChanged: Error - " & ex.Message)
        Finally
            e.Handled = True
        End Try

    End Sub
    'END Type Test and Type CheckBox(ish) Events and Code .............................
    'START Recurring Radio Group(ish) Events and Code .........................................

    Private Sub opt_Recurs_Changed(ByVal indx As Integer, ByVal isChkd As Boolean)
        Select Case indx
            Case 0  ' selected value = every N days/weeks/months
                If isChkd Then
                    Call cbo_IsReadOnly(cbo_EveryNum, False)
                    Call cbo_IsReadOnly(cbo_EveryPeriod, False)
                    txt_RecursDays.IsReadOnly = True : txt_RecursDays.Text = ""
                Else
                    Call cbo_IsReadOnly(cbo_EveryNum, True)
                    Call cbo_IsReadOnly(cbo_EveryPeriod, True)
                    cbo_EveryNum.SelectedIndex = -1
                    cbo_EveryPeriod.SelectedIndex = -1
                End If
            Case 1  ' selected value = Days of the Week
                If isChkd Then
                    txt_RecursDays.IsReadOnly = False
                    Call cbo_IsReadOnly(cbo_EveryNum, True)
                    Call cbo_IsReadOnly(cbo_EveryPeriod, True)
                    cbo_EveryNum.SelectedIndex = -1
                    cbo_EveryPeriod.SelectedIndex = -1
                Else
                    txt_RecursDays.IsReadOnly = True : txt_RecursDays.Text = ""
                End If
        End Select
        If curTD.Recurs.Length > 0 Then modified = True
        curTD.Recurs = ""
    End Sub
    Private Sub opt_Recurs_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) _
            Handles opt_Recurs_0.Checked, opt_Recurs_1.Checked
        'pass opt_Recurs array item to this event for proper handling
        Dim rb As RadioButton = Nothing
        Dim indx As Integer = ResolveControlIndex(sender, rb)
        ' -1 means the sender did not resolve to one of the opt_Recurs buttons.
        If indx = -1 Then Exit Sub
        If prog_ctl Then Exit Sub
        opt_Recurs_Changed(indx, True)
    End Sub
    Private Sub opt_Recurs_Unchecked(sender As Object, e As System.Windows.RoutedEventArgs) _
            Handles opt_Recurs_0.Unchecked, opt_Recurs_1.Unchecked
        'pass opt_Recurs array item to this event for proper handling
        Dim rb As RadioButton = Nothing
        Dim indx As Integer = ResolveControlIndex(sender, rb)
        If indx = -1 Then Exit Sub
        If prog_ctl Then Exit Sub

        opt_Recurs_Changed(indx, False)
    End Sub

    'END Recurring Radio Group(ish) Events and Code ...................................

#End Region

#Region "Privae Subs and Functions"

    ''' <summary>
    ''' Fills in defaults where it can and sets modified so that they get saved. It returns False
    ''' with a message only for a missing school, initials, Seq_No, type, description or start date.
    ''' School and initials are settled before Seq_No because Get_Next_Seq_No is keyed on both.
    ''' </summary>
    Private Function Chk_Data(ByRef td As To_Do) As Boolean
        '*** This sub Validates that the MINIMUM amount of data is present in a record so that
        '   we can potentially save it reasonably safely; but it does NOT check data previously
        '   saved as to its validity ***

        'Nec Flds are: School_No, Init, Seq_No, Type, Descrip [one or both], Start_Date
        Chk_Data = True
        Dim strD As String
        With td
            If .School_No < 1 OrElse .School_No > 999 Then
                'we have to identify which school # belongs to this record
                If Lcl_School.School_No > 0 AndAlso Lcl_School.School_No <= 999 Then
                    .School_No = Lcl_School.School_No : modified = True
                Else
                    strD = "Please select a school number for this To-Do record."
                    ShowMsg(strD, "School # Required") : Return False
                End If
            End If

            If .Initials.Trim.Length = 0 Then
                'Currently restricted to saving only your own To-Dos
                If NA_Globals.NursesInitials.Trim.Length > 0 Then
                    .Initials = NA_Globals.NursesInitials.Trim : modified = True
                Else
                    strD = "This record cannot be saved since the program cannot " & _
                           "determine who you are."
                    ShowMsg(strD, "User's Initials Cannot Be Determined") : Return False
                End If
            End If

            If .Seq_No < 0 Then
                .Seq_No = To_Dos.Get_Next_Seq_No(.School_No, .Initials)
                If .Seq_No < 0 Then
                    strD = "This record cannot be saved since the program cannot " & _
                           "uniquely identify it."
                    ShowMsg(strD, "Internal Program Error") : Return False
                Else
                    modified = True
                End If
            End If

            If .Status.Trim.Length = 0 Then
                .Status = "Pending" : .Status_Date = Date.Now
                modified = True
            ElseIf .Status_Date < #1/3/1900# Then
                .Status_Date = Date.Now
                modified = True
            End If

            If .Type.Trim.Length = 0 Then
                ShowMsg("Please select the type of To-Do record.", "Type Required")
                cbo_Type.Focus() : Return False
            ElseIf .ShortDescription.Trim.Length = 0 AndAlso .LongDescription.Trim.Length = 0 Then
                ShowMsg("Please enter some description of this To-Do record.", "Description Required")
                txt_ShortDescrip.Focus() : Return False
            End If

            If .Start_Date < #1/3/1900# Then
                ShowMsg("Please enter a start date for this To-Do record.", "Start Date Required")
                txt_StartDate.Focus() : Return False
            End If

            ' Start_Time is settled here, before the notify rules below use it. Times are hhmm
            ' integers, for example 1330, and anything outside 1 to 2400 becomes 800.
            If .Start_Time < 1 OrElse .Start_Time > 2400 Then
                .Start_Time = 800 : modified = True
            End If

            ' Notify rules: a date and a time in range are kept. A date alone gets a time 15
            ' minutes before Start_Time, or 800 if the start time is 15 or less. A time alone gets
            ' a date: the start date if the time is earlier than the start time, today if the task
            ' starts today, otherwise the day before the start. For example, start 3/10 at 900
            ' with notify 1000 gives a notify date of 3/9.
            If .Notify_Date > #1/3/1900# AndAlso .Notify_Time > 0 AndAlso .Notify_Time < 2401 Then
                ' do nothing here: everything is likely fine
            ElseIf .Notify_Date > #1/3/1900# Then
                'Notify Date is available, but not the time to notify -- default it to 15 minutes before the Start_Time
                If .Start_Time > 15 AndAlso .Start_Time < 2401 Then
                    .Notify_Time = Add_Time(.Start_Time, -15) : modified = True
                Else
                    'start time is less than 15 minutes after the beginning of the day ... still
                    'no matter: just set it to 8:00 am
                    .Notify_Time = 800 : modified = True
                End If
            Else
                'no Notify_Date, so only look at start_date and time to see if there's some
                'value we can put in there
                If .Notify_Time > 0 AndAlso .Notify_Time < 2401 Then
                    'we have a time on which to notify: also need the date
                    If .Notify_Time < .Start_Time Then
                        .Notify_Date = .Start_Date : modified = True
                    ElseIf .Start_Date = Date.Today Then
                        .Notify_Date = Date.Today : modified = True
                    Else
                        .Notify_Date = .Start_Date.AddDays(-1) : modified = True
                    End If
                End If
            End If

        End With
    End Function
    ''' <summary>
    ''' Uses the window's starting school and initials, not the current combo selection. modified is
    ''' True, so Exit attempts a save; an untouched new task then fails Chk_Data on Type, and Exit
    ''' still closes the window.
    ''' </summary>
    Private Sub Cre8_ToDo()
        'This creates a new To-Do record with the defaults suggested by the class variables
        curTD = New To_Do(lclSchlNo, lclInits)
        curTD.Status = "Pending"
        curTD.Status_Date = Date.Now

        modified = True
    End Sub
    Private Function RtfText(ByVal s As String) As String
        If s Is Nothing Then Return ""
        Return s.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}")
    End Function
    Private Sub Refresh_TD_Clock()
        'after I save or create a new record, I connect with the current clock (if it is loaded)
        'telling it to refresh To-Do data in case anythinhg has changed.
        Dim ndx As Integer = Get_Form_Index("ToDo_Clock")
        If ndx > -1 Then
            ' The open clock takes a "school|initials|To-Do" string through its default property;
            ' for school 12 it begins "12|". A -1 index means no clock window is open, and nothing
            ' is sent.
            CType(My.Application.Windows(ndx), ToDo_Clock)("ToDo_Refresh") = lclSchlNo.ToString & "|" & lclInits & "|To-Do"
        End If
    End Sub
    Private Sub ShowTD(ByRef td As To_Do)

        With td
            'first, background stuff
            cbo_School.SelectedIndex = disp_SL_Schools.Get_IndexByKey(.School_No)

            lbl_Inits.Content = "Initials  " & .Initials
            ' The button shows only for a linked student and school numbers 1 to 998.
            If .Student_Key > 0 AndAlso .School_No > 0 AndAlso .School_No < 999 Then
                cmd_GoToRec.Visibility = Visibility.Visible
            Else
                cmd_GoToRec.Visibility = Visibility.Collapsed
            End If

            cbo_Type.SelectedIndex = Get_cbo_index(cbo_Type, .Type)

            txt_ShortDescrip.Text = .ShortDescription
            If .Start_Date < #1/3/1900# Then
                txt_StartDate.Text = ""
            Else
                txt_StartDate.Text = .Start_Date.ToString("M/d/yy")
            End If
            txt_StartTime.Text = FmtTime(CInt(.Start_Time))
            If .Notify_Date < #1/3/1900# Then
                txt_NotifyDate.Text = ""
            Else
                txt_NotifyDate.Text = .Notify_Date.ToString("M/d/yy")
            End If
            txt_NotifyTime.Text = FmtTime(CInt(.Notify_Time))

            Dim strR As String = .Recurs.Trim
            Dim strN As String
            Dim lngI As Integer
            If strR.Length = 0 Then
                opt_Recurs_0.IsChecked = False
                cbo_IsReadOnly(cbo_EveryNum, True)
                cbo_IsReadOnly(cbo_EveryPeriod, True)
                opt_Recurs_1.IsChecked = False
                txt_RecursDays.IsReadOnly = True

            Else
                ' A leading number means the "Every N period" form, for example "2 Month(s)" gives
                ' "2" here. No leading number means a day-of-week pattern.
                strN = GetLeadingNos(strR).Trim
                If strN.Length = 0 Then
                    ' Chk_DOW hands back the normalized pattern in strN. If it differs from the
                    ' stored text, the stored text is replaced.
                    If Chk_DOW(strR, strN) Then
                        If strR <> strN Then
                            .Recurs = strN
                            modified = True
                        End If
                        opt_Recurs_1.IsChecked = True
                        cbo_IsReadOnly(cbo_EveryNum, True)
                        cbo_IsReadOnly(cbo_EveryPeriod, True)
                        cbo_EveryNum.SelectedIndex = -1
                        cbo_EveryPeriod.SelectedIndex = -1
                    Else
                        ' If the text is neither form, every recurrence control is cleared, but
                        ' .Recurs itself is left unchanged.
                        strN = ""
                        opt_Recurs_0.IsChecked = False
                        cbo_IsReadOnly(cbo_EveryNum, True)
                        cbo_IsReadOnly(cbo_EveryPeriod, True)
                        cbo_EveryNum.SelectedIndex = -1
                        cbo_EveryPeriod.SelectedIndex = -1
                        opt_Recurs_1.IsChecked = False
                        txt_RecursDays.IsReadOnly = True
                    End If
                    txt_RecursDays.Text = strN
                Else
                    opt_Recurs_0.IsChecked = True
                    txt_RecursDays.IsReadOnly = True : txt_RecursDays.Text = ""
                    ' Strips the number off the front. For example, "2 Month(s)" becomes "
                    ' Month(s) " and then "Month(s)" after Trim.
                    strR = (strR & " ").Substring(strN.Length).Trim

                    lngI = Get_cbo_index(cbo_EveryNum, strN)
                    ' Index 1 holds "1" because index 0 is the blank entry added in Loaded.
                    If lngI = -1 Then strN = "1" : lngI = 1
                    cbo_EveryNum.SelectedIndex = lngI

                    lngI = Get_cbo_index(cbo_EveryPeriod, strR)
                    ' Index 2 is "Week(s)", after the blank entry and "Day(s)". Any defaulted part
                    ' is written back into Recurs and marks the task modified.
                    If lngI = -1 Then strR = "Week(s)" : lngI = 2
                    cbo_EveryPeriod.SelectedIndex = lngI

                    strN = strN & " " & strR
                    If .Recurs <> strN Then
                        .Recurs = strN : modified = True
                    End If
                End If
            End If

            cbo_Status.SelectedIndex = Get_cbo_index(cbo_Status, .Status)
            If .Status_Date < #1/3/1900# Then
                lbl_StatusDate.Content = ""
            Else
                lbl_StatusDate.Content = "Changed on  " & .Status_Date.ToString("M/d/yy @ HH:mm:ss")
            End If
            txt_LongDescrip.Text = .LongDescription
        End With
    End Sub
    ''' <summary>
    ''' Validates and writes curTD, which is what every caller passes. An unmodified record that
    ''' passes Chk_Data counts as success, so callers still refresh the clock.
    ''' </summary>
    Private Function UpdateRec(ByRef td As To_Do) As Boolean
        'updates the DB with a TD record: if the checks do not pass, we fail: if it passes but is unchanged, it IS passsed
        If Chk_Data(curTD) = False Then UpdateRec = False : Exit Function

        'modified says it changed since read, so just write the entire record back to the DB; can
        'no longer write individual cols - they were not being saved
        If modified Then
            Try
                TDs.DB_UpdRec(curTD) : modified = False
                UpdateRec = True
            Catch ex As Exception
                rethrow = errhdlr.HandleError(Error_Handler.ErrActions.DoEvents, 235562, "Error saving To-Do record data.",
                                              ex, "No remedy is available.", "To_Do_Edit:UpdateRec")
                If rethrow Then
                    Throw
                End If
                UpdateRec = False
            End Try
        Else
            UpdateRec = True
        End If
    End Function


#End Region

End Class
