' Runs a WPF window that creates, edits, lists and prints either immunization or screening notices
' for one student, with the mode set by Notice_Type. Callers set StudentKey, Notice_Type, ImmData
' and, for screenings, ScreeningType and ScreeningDate before the window loads. Loaded fills the
' form-letter combo and builds one grid row per immunization or screening in disp_Notcs. It also
' puts the notice to edit, cur_immnot, at index 0 of both ImmNotices and cbo_PrevDates. Choosing a
' date decodes that notice's Immunizations string into the grid's checks and dates, and only index
' 0 is left editable. Grid edits are validated and re-encoded by Parse_List, and Print saves index
' 0 before it submits the report, while prog_ctrl is raised whenever code itself changes the
' controls so that the grid handlers ignore those changes.
Option Compare Text
Option Explicit On

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports NAV4_DBAcc
Imports NAV4_DBAcc.CntrlHelpers
Imports NAV4_DBAcc.SharedFns
Imports DorvaLor
Imports DorvaLor.Share_Rpts

''' <summary>
''' Interaction logic for ImmNotc.xaml
''' </summary>
Public Class ImmNotc

    ''' <summary>Date_Chk's check flags: 3 accepts a date or a blank (a blank becomes 1/1/1900).</summary>
    Private Enum Val_Types As Short
        isDate_or_NoDate = 3
    End Enum

    ''' <summary>
    ''' Puts every field into its starting state before Loaded runs. prog_ctrl starts True, so the
    ''' edit and check handlers stay inactive until Loaded has filled the controls and lowers it.
    ''' </summary>
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        lastTop = 0
        lastLeft = 0
        lastHt = 0
        lastWid = 0
        ' The window key passed here is the same one ImmNotc_Closing passes to SetWindowValues, so
        ' the two strings must stay equal.
        SetWindow("ImmNotc", Me)
        DisplayInfo.Text = ""

        ' stud_key stays -1 until the StudentKey property is set, and Loaded uses it to fetch both
        ' the student and the student's notices.
        disp_Notcs = New dispImms
        stud_key = -1
        ImmNotices = New ImmuNots
        cur_stud = New Student
        cur_immnot = New ImmuNotc
        formLtrs = New FormLetters
        ' curRow is an index into disp_Notcs for the grid's current row, and -1 means no row;
        ' cbo_PrevDates_GotFocus and dg_NotcRecs_CheckChanged test for -1 before indexing.
        curRow = -1
        flgUpdateGrid = False
        lclImmData = ""
        noticeType = "" : scrnType = ""
        scrnMeasure = ""
        ' 1/1/1900 serves as the "no date" value in this class; the comparisons below treat any
        ' date not after 1/3/1900 as empty.
        scrnDate = #1/1/1900#
        lclAsOfDate = Date.Today
        prog_ctrl = True
    End Sub
    ''' <summary>
    ''' Window height, width, top and left, kept current by the size and location handlers and
    ''' written out when the window closes.
    ''' </summary>
    Dim lastTop As Integer
    Dim lastLeft As Integer
    Dim lastHt As Integer
    Dim lastWid As Integer
    ''' <summary>
    ''' Saves the size and position last recorded by Form_LocationChanged and Form_SizeChanged under
    ''' the same key that the constructor gave SetWindow.
    ''' </summary>
    Private Sub ImmNotc_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        SetWindowValues("ImmNotc", lastHt, lastWid, lastTop, lastLeft)
    End Sub

    ''' <summary>
    ''' Grid rows, one per known immunization or screening, each holding a check flag, a code, a
    ''' name and a date held as text.
    ''' </summary>
    Dim disp_Notcs As dispImms
    Dim stud_key As Int32
    ''' <summary>
    ''' Notices of the current mode only, since Loaded removes the other kind; entry i lines up with
    ''' index i of cbo_PrevDates, and entry 0 is the editable one.
    ''' </summary>
    Dim ImmNotices As ImmuNots
    Dim cur_stud As Student
    ''' <summary>
    ''' The notice the form shows; cbo_PrevDates_SelectionChanged points it at the chosen ImmNotices
    ''' entry, so edits change that entry object directly.
    ''' </summary>
    Dim cur_immnot As ImmuNotc
    Dim formLtrs As FormLetters
    Dim curRow As Int32
    Dim flgUpdateGrid As Boolean
    ''' <summary>
    ''' Backing store for ImmData, the Immunizations string given to a brand-new Imm notice in
    ''' Loaded.
    ''' </summary>
    Dim lclImmData As String
    Dim noticeType As String
    Dim scrnType As String
    Dim scrnMeasure As String
    Dim scrnDate As Date
    Dim lclAsOfDate As Date
    ''' <summary>
    ''' True while code rather than the user changes the grid or combos; Validate, CellEditEnding
    ''' and CheckChanged return early while it is set.
    ''' </summary>
    Dim prog_ctrl As Boolean
    '//--------------------------------------------------------------------------------
    '//--------------------------------------------------------------------------------
    Private Sub ImmNotc_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        Dim ndx As Int32
        Dim sel As String
        ' Get_Students returns a 1-based position, so 0 or less means the key was not found and a
        ' blank Student is used in its place.
        ndx = ProjStuf.Stdnts.Get_Students(stud_key)
        If ndx > 0 Then
            cur_stud = ProjStuf.Stdnts.Item(ndx - 1)
        Else
            cur_stud = New Student
        End If
        Me.txt_Student.Text = cur_stud.FullName

        ' Loads the student's notices of both kinds; each mode branch below then removes the
        ' entries belonging to the other kind.
        ndx = ImmNotices.Get_Notices(stud_key)
        Dim cnt_added As Int32 = 0
        ' Option Compare Text makes this = and every other plain string comparison in the class
        ' ignore case.
        If noticeType = "Imm" Then
            sel = "FormLetter_Type = 'Imm Notice'"
            ' For networked users the letter list is limited to school number 999 plus the schools
            ' returned by ListofActiveSchools.
            If (ProjStuf.CurrentUser = ProjStuf.UserType.Networked) OrElse (ProjStuf.CurrentUser = ProjStuf.UserType.Networked_WithBU) Then
                sel += " And School_No IN(999, " & ProjStuf.allSchls.ListofActiveSchools & ")"
            End If
            sel += " Order By FormLetter_Name, School_No"
            ' Fills cbo_FormLetter from Formletters rows matching sel, which have already been
            ' ordered by letter name and then school number.
            cbo_Load_from_Tbl(ProjStuf.NA_Globals.DBType, Me.cbo_FormLetter, "Formletters", "School_No", "FormLetter_Name", sel, "000")

            ' Builds one grid row per immunization in Immunz_All; its date column shows when the
            ' student's record says that immunization is due.
            For ndx = 0 To ProjStuf.Immunz_All.Count - 1
                Dim lclImm As St_Immun = ProjStuf.Immunz_All.Item(ndx)
                Dim tmp_Imm As New dispImm
                tmp_Imm.ImmCode = lclImm.Immuniz_Code
                tmp_Imm.ImmType = ProjStuf.Immunz_All.Get_Name(lclImm.Immuniz_Code)
                tmp_Imm.IsChecked = False
                Dim tmp_Dte As Date = #1/1/1900#
                ' The first student record whose code matches decides the date. An explicit
                ' deferral date is used as it is. Otherwise the computed deferral date is used:
                ' blank if it is the sentinel or today, kept if it is in the future, and replaced
                ' by today if it is in the past, so yesterday shows as today.
                For i As Int32 = 0 To cur_stud.Immunz.Count - 1
                    Dim this_imm As Immunization = cur_stud.Immunz(i)
                    If tmp_Imm.ImmCode = this_imm.Immuniz_Code Then
                        ' An explicit deferral date takes precedence over the computed one.
                        If this_imm.Deferral_Date > #1/3/1900# Then
                            tmp_Dte = this_imm.Deferral_Date
                            Exit For
                        Else
                            ' Get_DeferralDate works out a due date from all of the student's
                            ' immunization records for this code.
                            tmp_Dte = ImmVaccine.Get_DeferralDate(cur_stud.Immunz, this_imm.Immuniz_Code, True)
                            ' A computed date equal to the sentinel or to today is shown as a
                            ' blank cell.
                            If tmp_Dte = #1/1/1900# OrElse tmp_Dte = Date.Today Then
                                tmp_Dte = #1/1/1900#
                                Exit For
                            End If
                            If tmp_Dte >= Date.Today Then Exit For
                            ' A computed date already in the past is shown as today's date.
                            tmp_Dte = Date.Today
                            Exit For
                        End If
                    End If
                    this_imm = Nothing
                Next
                ' Dates on or before 1/3/1900 display as an empty cell; the rest use M/dd/yy.
                If tmp_Dte > #1/3/1900# Then
                    tmp_Imm.DeferralDate = tmp_Dte.ToString("M/dd/yy")
                Else
                    tmp_Imm.DeferralDate = ""
                End If
                lclImm = Nothing
                disp_Notcs.Add(tmp_Imm)
            Next

            Me.dg_NotcRecs.ItemsSource = Nothing
            Me.dg_NotcRecs.ItemsSource = disp_Notcs
            ' The loop runs backwards so RemoveAt doesn't shift entries not yet visited. A leading
            ' '*' marks a screening notice, and Imm mode drops those. The appended space makes
            ' Substring(0, 1) work on an empty string.
            For i As Int32 = ImmNotices.Count - 1 To 0 Step -1
                Dim temp1 As String = (ImmNotices(i).Immunizations & " ").Substring(0, 1)
                If temp1 = "*" Then
                    ImmNotices.RemoveAt(i)
                End If
            Next
        Else
            ' Screening mode relabels the grid columns to describe screenings instead of
            ' deferrals.
            txt_dg_NotcRecs.Header = "Screened"
            txt_dg_NotcRecs0.Header = "   Screening"
            dg_NotcRecs.InvalidateVisual()
            sel = "FormLetter_Type = 'Screening Notice'"
            If (ProjStuf.CurrentUser = ProjStuf.UserType.Networked) OrElse (ProjStuf.CurrentUser = ProjStuf.UserType.Networked_WithBU) Then
                sel += " And School_No IN(999, " & ProjStuf.allSchls.ListofActiveSchools & ")"
            End If
            sel += " Order By FormLetter_Name, School_No"
            cbo_Load_from_Tbl(ProjStuf.NA_Globals.DBType, Me.cbo_FormLetter, "Formletters", "School_No", "FormLetter_Name", sel, "000")

            ' One row per name from Get_Screenings_List, with ImmCode taken from Get_ScreeningNo
            ' for that name.
            Dim scrns As System.Collections.ObjectModel.Collection(Of String) = Get_Screenings_List()
            For ndx = 0 To scrns.Count - 1
                Dim tmp_Imm As New dispImm
                Dim tmp_String = scrns.Item(ndx)
                tmp_Imm.ImmType = tmp_String
                tmp_Imm.ImmCode = Get_ScreeningNo(tmp_String)
                ' The screening named by ScreeningType starts out checked and carries
                ' ScreeningDate; case is ignored in the comparison.
                If String.Compare(tmp_String, scrnType, True) = 0 Then
                    tmp_Imm.DeferralDate = scrnDate.ToString("M/dd/yy")
                    tmp_Imm.IsChecked = True
                Else
                    tmp_Imm.DeferralDate = ""
                    tmp_Imm.IsChecked = False
                End If
                disp_Notcs.Add(tmp_Imm)
            Next
            Me.dg_NotcRecs.ItemsSource = Nothing
            Me.dg_NotcRecs.ItemsSource = disp_Notcs
            ' Keeps only the notices whose Immunizations string starts with '*', the screening
            ' marker.
            For i As Int32 = ImmNotices.Count - 1 To 0 Step -1
                If (ImmNotices(i).Immunizations & " ").Substring(0, 1) <> "*" Then
                    ImmNotices.RemoveAt(i)
                End If
            Next

        End If


        ' The placeholder sits at index 0, so real letters begin at index 1, and later code
        ' selects index 1 as the default letter.
        Insert_cbo_Item(Me.cbo_FormLetter, 0, "<Select a Form Letter>")
        Me.cbo_FormLetter.SelectedIndex = 0

        ' Entry 0 of ImmNotices is the one checked against today's date and against
        ' Get_RecentStartDate.
        Dim lastNotc_Today As Boolean = False
        cnt_added = ImmNotices.Count
        If cnt_added > 0 Then
            If IsDate(ImmNotices(0).Notice_Date) Then
                lastNotc_Today = ImmNotices(0).Notice_Date = Date.Today
            End If
        End If
        ' An Imm notice dated today is edited in place. No entry is added, so cnt_added stays the
        ' same. Screening mode never takes this branch.
        If (cnt_added > 0) AndAlso (lastNotc_Today <> False) AndAlso (noticeType = "Imm") Then    'Just edit the last notice that was printed today
            cur_immnot = ImmNotices(0)
        ElseIf (cnt_added > 0) AndAlso (ImmNotices(0).Notice_Date >= Get_RecentStartDate) Then 'Last notice was within recent schoolyear
            ' Entry 0 falls on or after Get_RecentStartDate, so a new unsaved notice (Notice_No
            ' -1) is started that copies that entry's letter text and, in Imm mode, its
            ' immunization list. In screening mode the list is rebuilt from ScreeningType and
            ' ScreeningDate, using the default Date-to-String conversion instead of the MM/dd/yy
            ' used in the branch below.
            cur_immnot = New ImmuNotc
            Dim last_immnot As ImmuNotc = ImmNotices.Item(0)
            cur_immnot.Student_Key = stud_key
            cur_immnot.Notice_No = -1
            cur_immnot.Notice_Date = Date.Today
            If noticeType = "Imm" Then
                sel = last_immnot.Immunizations
                cur_immnot.Immunizations = sel
            Else
                cur_immnot.Immunizations = "*" & scrnType & "| " & scrnDate
            End If
            sel = last_immnot.Additional_Text
            cur_immnot.Additional_Text = sel
            cur_immnot.SentBy_Inits = ProjStuf.NA_Globals.NursesInitials
            last_immnot = Nothing

            ' Add on an empty list and Insert(0) both leave the new notice at index 0, matching
            ' cbo_PrevDates index 0.
            If ImmNotices.Count = 0 Then
                ImmNotices.Add(cur_immnot)
            Else
                ImmNotices.Insert(0, cur_immnot)
            End If
            cnt_added += 1
        Else
            ' No recent notice exists, so a blank unsaved notice is started for today, signed with
            ' the current initials.
            cur_immnot = New ImmuNotc
            cur_immnot.Student_Key = stud_key
            cur_immnot.Notice_No = -1
            cur_immnot.Notice_Date = Date.Today
            cur_immnot.SentBy_Inits = ProjStuf.NA_Globals.NursesInitials
            If noticeType = "Imm" Then
                ' ImmData seeds the list; cbo_PrevDates_SelectionChanged later decodes it in the
                ' same "code date;code date" form that Parse_List writes.
                cur_immnot.Immunizations = ImmData
                sel = ""
                cur_immnot.Additional_Text = sel
                ' With at least one real letter, selecting index 1 raises
                ' cbo_FormLetter_SelectionChanged, which loads that letter into rtb_Msg and
                ' Additional_Text.
                If Me.cbo_FormLetter.Items.Count < 2 Then
                    cur_immnot.Additional_Text = ""
                Else
                    Me.cbo_FormLetter.SelectedIndex = 1
                End If
            Else
                If Me.cbo_FormLetter.Items.Count < 2 Then
                    cur_immnot.Additional_Text = ""
                Else
                    Me.cbo_FormLetter.SelectedIndex = 1
                End If
                ' Produces "*" plus the screening type, then "| " and the date as MM/dd/yy; the
                ' '*' is what keeps this notice in screening mode.
                sel = "*" & scrnType & "| " & scrnDate.ToString("MM/dd/yy")
                cur_immnot.Immunizations = sel
            End If

            If ImmNotices.Count = 0 Then
                ImmNotices.Add(cur_immnot)
            Else
                ImmNotices.Insert(0, cur_immnot)
            End If
            cnt_added += 1
        End If

        ' Adds one date per notice in ImmNotices order, so a combo index can be used directly as a
        ' list index in cbo_PrevDates_SelectionChanged.
        For ndx = 0 To cnt_added - 1
            If IsDate(ImmNotices(ndx).Notice_Date) Then
                Add_cbo_Item(Me.cbo_PrevDates, ImmNotices(ndx).Notice_Date.ToString("M/dd/yy"))
            End If
        Next

        ' prog_ctrl is lowered before the selection. Setting index 0 raises
        ' cbo_PrevDates_SelectionChanged, which loads cur_immnot into the grid and unlocks
        ' editing.
        prog_ctrl = False       'Change not made in code
        Me.cbo_PrevDates.SelectedIndex = 0

    End Sub

    '//--------------------------------------------------------------------------------
    Private Sub Form_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        ' Window-level preview handler: Ctrl+Enter is swallowed with a beep before any control
        ' receives it.
        Try
            If e.KeyboardDevice.Modifiers = ModifierKeys.Control Then
                If e.Key = Key.Enter Then
                    SoundBeep()
                    e.Handled = True
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            Put2LogFile("ImmNotc_PreviewKeyDown: Error - " & ex.Message)
        End Try
    End Sub

    '//--------------------------------------------------------------------------------
    Private Sub Form_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        ' Top and Left are Doubles; the Mod result is converted to Integer with rounding before it
        ' is stored for the close handler.
        lastTop = Top Mod 10000
        lastLeft = Left Mod 10000
    End Sub
    Private Sub Form_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles Me.SizeChanged
        ' Records the rendered size, reduced Mod 10000 like the position, so it can be saved on
        ' close.
        lastHt = ActualHeight Mod 10000
        lastWid = ActualWidth Mod 10000
    End Sub

    '//--------------------------------------------------------------------------------
    ''' <summary> Date by which 'deferred' immunizations are to be completed </summary>
    Public Property asOfDate() As Date
        Get
            Return lclAsOfDate
        End Get
        Set(value As Date)
            ' Read only by cmd_Print_Click, which passes it as MM/dd/yy in the Imm report's
            ' NameAddr.
            lclAsOfDate = value
        End Set
    End Property
    ''' <summary>
    ''' Read by Loaded only when no recent notice exists, so it must be set before the window loads
    ''' to have any effect.
    ''' </summary>
    Public Property ImmData() As String     'Notices related to immunizations
        Get
            Return lclImmData
        End Get
        Set(value As String)
            lclImmData = value
        End Set
    End Property
    Public Property Notice_Type() As String
        Get
            Return noticeType
        End Get
        Set(value As String)
            ' Only the first three letters matter, upper-cased. For example "screening" gives SCR
            ' and screening mode, while an empty or Nothing value pads to spaces and falls back to
            ' immunization mode. The window title follows the mode.
            Dim tmp As String = (Value & "   ").Substring(0, 3).ToUpper
            If tmp = "IMM" Then
                noticeType = "Imm"
                Title = "Immunization Notice"
            ElseIf tmp = "SCR" Then
                noticeType = "Scr"
                Title = "Screening Notice"
            Else
                noticeType = "Imm"
                Title = "Immunization Notice"
            End If
        End Set
    End Property
    ''' <summary>
    ''' Loaded uses this date to pre-check the matching screening row, and print passes it as the
    ''' screening report's NameAddr.
    ''' </summary>
    Public Property ScreeningDate() As Date
        Get
            Return scrnDate
        End Get
        Set(value As Date)
            scrnDate = value
        End Set
    End Property
    Public Property ScreeningMeasure() As String
        Get
            Return scrnMeasure
        End Get
        Set(value As String)
            scrnMeasure = value
        End Set
    End Property
    Public Property ScreeningType() As String
        Get
            Return scrnType
        End Get
        Set(value As String)
            scrnType = value
        End Set
    End Property
    ''' <summary>
    ''' Must be set before the window loads, because Loaded reads it once to fetch the student and
    ''' the student's notices.
    ''' </summary>
    Public Property StudentKey() As Int32
        Get
            Return stud_key
        End Get
        Set(value As Int32)
            stud_key = value
        End Set
    End Property


    '//--------------------------------------------------------------------------------
    '//--------------------------------------------------------------------------------
    Dim inproc_DatesList As Boolean
    ''' <summary>
    ''' inproc_DatesList blocks a second click while a list is being built; Finally clears it even
    ''' after an error.
    ''' </summary>
    Private Sub cmd_DatesList_Click(sender As Object, e As RoutedEventArgs) Handles cmd_DatesList.Click
        If inproc_DatesList Then Exit Sub
        inproc_DatesList = True
        Try
            Dim temp, temp1 As String
            ' The report body is built as raw RTF: a header with a font table, a title line, then
            ' one numbered paragraph per saved notice, using \par for breaks and \tab between
            ' fields.
            Dim Prt_Rpt As GenericReport

            'This is the beginning of an RTF document
            Dim ImmList As String = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033\deflangfe1033"
            'This is the font table
            ImmList += "{\fonttbl{\f0\fmodern\fprq1\fcharset0 Arial;}{\f1\fswiss\fprq2\fcharset0 Arial;}}" & CRLF
            'This is the generator and the start of the body
            ImmList += "{\*\generator Msftedit 5.41.21.2508;}" & "\viewkind4\uc1\pard\nowidctlpar\f0\fs24\par" & CRLF

            If noticeType = "Imm" Then temp1 = "Immunization" Else temp1 = "Screening"

            'Assign temp the bodytext
            ImmList += "***** " & temp1 & " Notices that have been sent for " & cur_stud.FullName(True) & " *****"
            ' cnt numbers the listed notices from 1 and counts only saved ones, so gaps from
            ' skipped entries don't show.
            Dim cnt As Int32 = 0

            For i As Int32 = 0 To ImmNotices.Count - 1
                ' Notice_No above 0 means the notice was saved; the new entry 0 with -1 is left
                ' out of the list.
                If ImmNotices(i).Notice_No > 0 Then
                    cnt += 1
                    ImmList += " \par\par " & cnt.ToString & ")\tab " & ImmNotices(i).Notice_Date.ToString("MM/dd/yy") & "\tab "
                    ' joins the contents from the multi-line field to the bodytext.
                    If noticeType = "Imm" Then
                        ' Each ';' entry has the form "code date". Only the leading code is used,
                        ' turned into a vaccine name, so "12 date;7 date" lists the names for
                        ' codes 12 and 7 separated by a comma.
                        Dim imms() As String = ImmNotices(i).Immunizations.Split(";")
                        Dim sep_needed As Boolean = False
                        For j As Int32 = 0 To imms.Length - 1
                            Dim tmp2 As String = First_Word(imms(j).Trim)
                            If tmp2.Length > 0 Then
                                ' ParseInt returns 0 for non-numeric text, so such an entry is
                                ' skipped, as is a code whose name lookup comes back empty.
                                Dim tmpImmunz As Int32 = ParseInt(tmp2, 0)
                                If tmpImmunz > 0 Then
                                    tmp2 = ProjStuf.Immunz_All.Get_Name(tmpImmunz)
                                    If tmp2.Length > 0 Then
                                        If sep_needed Then ImmList += ","
                                        ImmList += " " & tmp2
                                        sep_needed = True
                                    End If
                                End If
                            End If
                        Next
                    Else
                        ' Screening entries have the form "name|date". Each '*' is removed, the
                        ' name and the date are printed together, and a "Blood Press" name, in any
                        ' case, is shortened to BP.
                        Dim imms() As String = ImmNotices(i).Immunizations.Split(";")
                        Dim sep_needed As Boolean = False
                        For j As Int32 = 0 To imms.Length - 1
                            Dim tmp2 As String
                            temp = imms(j).Trim.Replace("*", "")
                            Dim tmpPos As Int32 = temp.IndexOf("|"c)
                            If tmpPos > -1 Then
                                tmp2 = temp.Substring(0, tmpPos)
                                temp = (temp & " ").Substring(tmpPos + 1).Trim
                            Else
                                tmp2 = temp
                                temp = ""
                            End If
                            If tmp2.Length > 0 Then
                                If tmp2.ToUpper = "BLOOD PRESS" Then tmp2 = "BP"
                                If sep_needed Then ImmList += ","
                                ImmList += " " & tmp2 & " " & temp
                                sep_needed = True
                            End If
                        Next
                    End If


                End If
            Next

            ' Sends the text through the "JustText" report and registers it in Open_IRpts before
            ' submitting it by key name.
            Prt_Rpt = clsRptList.Get_RptByName("JustText")
            Prt_Rpt.Title = "Notice Dates List"
            Prt_Rpt.BodyText = ImmList
            ProjStuf.Open_IRpts.Add(Prt_Rpt)
            clsRptList.Submit(Prt_Rpt.KeyName)
        Catch ex As Exception
            ' HandleError logs and displays the error and returns whether the exception should be
            ' rethrown.
            ProjStuf.rethrow = ProjStuf.errhdlr.HandleError(Error_Handler.ErrActions.LogMsg_DisplayMsg_Rethrn, 235313, "Error printing dates list from Notices form.", ex, "No remedy is available.", "ImmNotc:cmd_DatesList_Click")
            If ProjStuf.rethrow Then Throw
        Finally
            inproc_DatesList = False
        End Try
    End Sub

    '//--------------------------------------------------------------------------------
    Dim inproc_Print As Boolean
    Private Sub cmd_Print_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Print.Click
        Dim i As Int32
        Dim imm_list As String
        ' Static keeps one criteria object across clicks; Clear below empties it so each print
        ' starts with only the two items added here.
        Static lclCriteria As RptCriteria = Nothing
        Dim sql_itm As sqlItem = Nothing

        If inproc_Print Then Exit Sub
        inproc_Print = True
        Try
            ' An Exit Sub inside this Try still runs Finally, so inproc_Print is reset on every
            ' early return.
            i = cbo_PrevDates.SelectedIndex
            If i = -1 Then Exit Sub 'Not available to print

            'Make the listing of checked Immunizations
            imm_list = Parse_List(disp_Notcs)
            ' Parse_List returns an empty string when no row is checked, and in that case nothing
            ' is saved or printed.
            If imm_list.Length = 0 Then
                imm_list = "Please mark one or more "
                If noticeType = "Imm" Then
                    imm_list += "Immunizations"
                Else
                    imm_list += "Screenings"
                End If
                imm_list += " to list on the notice."
                ShowMsg(imm_list, "Nothing Selected")
                Exit Sub
            End If

            ' Only entry 0, the editable notice, is written to the database; older entries print
            ' as they are stored.
            If i = 0 Then   'Insert or update a Notice with the cbo_PrevDates text
                Try
                    cur_immnot.Immunizations = imm_list
                    If cur_immnot.Notice_No < 1 Then
                        ' A notice without a number gets the next key for this student, forced to
                        ' at least 1, and is inserted; a numbered notice is updated.
                        cur_immnot.Notice_No = ImmNotices.Get_Next_Key(stud_key)
                        If cur_immnot.Notice_No < 1 Then cur_immnot.Notice_No = 1
                        ImmNotices.DB_AddRec(cur_immnot)
                    Else
                        ImmNotices.DB_UpdRec(cur_immnot)
                    End If
                Catch ex As Exception
                    ProjStuf.rethrow = ProjStuf.errhdlr.HandleError(Error_Handler.ErrActions.LogMsg_DisplayMsg_Rethrn, 235286, "Error updating Notice data.", ex, "No remedy is available.", "ImmNotc:cmd_Print_Click")
                    If ProjStuf.rethrow Then Throw
                    ' If the save fails and the handler doesn't rethrow, printing stops so that no
                    ' report refers to an unsaved notice.
                    Exit Sub
                End Try
            End If    'If position = 0 Then Inserting/updating a notice
            If lclCriteria Is Nothing Then lclCriteria = New RptCriteria
            lclCriteria.Clear()

            ' Two criteria restrict the report to this student's key and this notice's number, and
            ' they use sort orders 1 and 2.
            sql_itm = New sqlItem(lclCriteria.Count)
            sql_itm.Type = sqlItem.sqlItemType.isString_List
            sql_itm.Level = 1
            sql_itm.DataType = sqlItem.sqlItemDataType.isInteger
            sql_itm.DataLength = 1
            sql_itm.DisplayText = "Student Key"
            sql_itm.TableName = "Students"
            sql_itm.ColumnName = "Student_Key"
            sql_itm.Comparators = "=<>-^&|~"
            sql_itm.Translate = False
            sql_itm.SortOrder = 1
            sql_itm.DataSelected = cur_immnot.Student_Key.ToString
            lclCriteria.Add(sql_itm)

            sql_itm = New sqlItem(lclCriteria.Count)
            sql_itm.Type = sqlItem.sqlItemType.isString_List
            sql_itm.Level = 1
            sql_itm.DataType = sqlItem.sqlItemDataType.isInteger
            sql_itm.DataLength = 1
            sql_itm.DisplayText = "Notice Number"
            sql_itm.TableName = "ImmunNotice"
            sql_itm.ColumnName = "Notice_No"
            sql_itm.Comparators = "=<>-^&|~"
            sql_itm.Translate = False
            sql_itm.SortOrder = 2
            sql_itm.DataSelected = cur_immnot.Notice_No.ToString
            lclCriteria.Add(sql_itm)

            Dim tmpReport As GenericReport
            ' Imm notices use the "ImmNotice" report with the as-of date. Screening notices fill a
            ' form letter from rtb_Msg's current text, keyed by notice number, and add ImmunNotice
            ' to its tables.
            If noticeType = "Imm" Then
                tmpReport = clsRptList.Get_RptByName("ImmNotice")
                tmpReport.Title = "Immunization Notice"
                tmpReport.NameAddr = lclAsOfDate.ToString("MM/dd/yy")
            Else
                tmpReport = clsRptList.Get_RptByName("FormLetterFillIn")
                tmpReport.Title = "Screening Notice"
                tmpReport.SubReportNo = cur_immnot.Notice_No
                tmpReport.BodyText = RTF_Control_GetText(rtb_Msg)
                tmpReport.NameAddr = scrnDate.ToString("MM/dd/yy")
                tmpReport.TableList.Add("ImmunNotice")
            End If

            ' PrepareReport returns False when the report can't be set up, and then nothing is
            ' submitted.
            If PrepareReport(tmpReport, lclCriteria) Then
                ProjStuf.Open_IRpts.Add(tmpReport)
                clsRptList.Submit(tmpReport.KeyName, cur_immnot.Student_Key)
            End If

        Catch ex As Exception
            ProjStuf.rethrow = ProjStuf.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.LogMsg_DisplayMsg_Rethrn, 235287, "Error attempting to print report.", ex, "No remedy is available.", "ImmNotc.cmd_Print_Click")
            If ProjStuf.rethrow Then Throw
        Finally
            inproc_Print = False
        End Try
    End Sub

    '//--------------------------------------------------------------------------------
    Private Sub cmd_Quit_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Quit.Click
        Me.Close()
    End Sub

    '//--------------------------------------------------------------------------------
    Private Sub rtb_Msg_GotFocus(sender As Object, e As RoutedEventArgs) Handles rtb_Msg.GotFocus
        If noticeType = "Imm" Then
            DisplayInfo.Text = "This text will be added to the notice; you may modify it."
        Else
            DisplayInfo.Text = "This text comprises the notice to be sent; you may modify it."
        End If
    End Sub
    Private Sub rtb_Msg_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles rtb_Msg.PreviewLostKeyboardFocus
        ' Older notices are read-only, so nothing is copied from them. For entry 0 the edited text
        ' is stored before focus leaves, which is how changes made in rtb_Msg reach the saved
        ' notice.
        If rtb_Msg.IsReadonly Then Exit Sub
        Dim tmp As String = RTF_Control_GetText(rtb_Msg)
        If cur_immnot.Additional_Text <> tmp Then
            cur_immnot.Additional_Text = tmp
        End If
    End Sub
    '//--------------------------------------------------------------------------------
    Private Sub txt_Student_GotFocus(sender As Object, e As RoutedEventArgs) Handles txt_Student.GotFocus
        DisplayInfo.Text = "This is the name of the student who will receive the notice."
    End Sub

    '//--------------------------------------------------------------------------------

    Private Sub cbo_PreviewTextInput(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles cbo_PrevDates.PreviewTextInput, cbo_FormLetter.PreviewTextInput
        ' chk_cbo_Input filters typed characters for both combos.
        chk_cbo_Input(sender, e)
    End Sub

    '//--------------------------------------------------------------------------------

    '//--------------------------------------------------------------------------------
    Private Sub cbo_FormLetter_GotFocus(eventSender As Object, eventArgs As System.Windows.RoutedEventArgs) Handles cbo_FormLetter.GotFocus
        DisplayInfo.Text = "Select from this list of notices which may be sent."
    End Sub

    '//--------------------------------------------------------------------------------
    Private Sub cbo_FormLetter_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cbo_FormLetter.SelectionChanged
        Dim template As String = ""
        Dim sel As String
        Dim sep As Int32
        Dim formType As Short = -1
        ' An empty selection or the placeholder leaves the letter text unchanged.
        sel = Get_cbo_SelectedText(cbo_FormLetter)
        If sel.Length = 0 Then Exit Sub
        If sel = "<Select a Form Letter>" Then Exit Sub

        ' Text before the first '-' is parsed as formType and the rest is the letter name, so
        ' "7-Sample" gives 7 and "Sample". With no '-', or a '-' in first position, formType stays
        ' -1 and the whole text is the name.
        sep = sel.IndexOf("-"c)
        If sep > 0 Then
            formType = ParseInt(sel.Substring(0, sep), -1)
            If sel.Length <= sep + 1 Then Exit Sub
            sel = sel.Substring(sep + 1).Trim
            If sel.Length = 0 Then Exit Sub
        End If

        If noticeType = "Imm" Then
            template = formLtrs.Fetch(formType, sel, ProjStuf.NA_Globals.DBType)
            ' The immunization-list token is removed. <RemoveText> is renamed so that
            ' ReplaceBookmarks leaves it alone, then restored once the student's bookmarks are
            ' filled in.
            template = template.Replace("<ImmunizationsList>", "")
            template = template.Replace("<RemoveText>", "<*RemoveText*>")
            template = ReplaceBookmarks(template, cur_stud)
            template = template.Replace("<*RemoveText*>", "<RemoveText>")
        Else
            template = formLtrs.Fetch(formType, sel, ProjStuf.NA_Globals.DBType)
        End If
        ' The template is loaded into rtb_Msg and read back, so Additional_Text holds the
        ' control's version of the text.
        RTF_Control_Fill(template, rtb_Msg)
        sel = RTF_Control_GetText(rtb_Msg)
        cur_immnot.Additional_Text = sel
    End Sub

    '//--------------------------------------------------------------------------------
    '//--------------------------------------------------------------------------------
    Private Sub cbo_PrevDates_GotFocus(eventSender As Object, eventArgs As System.Windows.RoutedEventArgs) Handles cbo_PrevDates.GotFocus
        ' When flgUpdateGrid is set, the grid is re-sorted with checked rows first and focus goes
        ' back to the row that was current before the sort.
        If flgUpdateGrid = False Then
            DisplayInfo.Text = "This is a list of dates on which notices were sent."
        Else
            ' prog_ctrl is raised around the rebind so the grid handlers ignore it, and Finally
            ' restores the earlier value.
            Dim ctrlState As Boolean = prog_ctrl
            Dim tmp_cur As dispImm
            If curRow = -1 Then tmp_cur = New dispImm Else tmp_cur = disp_Notcs.Item(curRow)
            Try
                prog_ctrl = True
                disp_Notcs.SortByChecked()
                Me.dg_NotcRecs.ItemsSource = Nothing
                Me.dg_NotcRecs.ItemsSource = disp_Notcs
                Me.dg_NotcRecs.Focus()
                ' Get_Index looks the row up by its Text, which finds it again after SortByChecked
                ' has moved it.
                curRow = disp_Notcs.Get_Index(tmp_cur.Text)
                If curRow > -1 Then dg_SetCellFocus(Me.dg_NotcRecs, curRow, 0)
            Catch
            Finally
                flgUpdateGrid = False
                prog_ctrl = ctrlState
            End Try
        End If
    End Sub

    '//--------------------------------------------------------------------------------
    Dim prevDateRow As Int32 = -1
    ''' <summary>
    ''' prevDateRow starts at -1, so the first selection always runs; after that only a change of
    ''' index reloads the grid.
    ''' </summary>
    Private Sub cbo_PrevDates_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cbo_PrevDates.SelectionChanged
        Dim prev_Row As Int32
        Dim i, j As Int32
        Dim ndx As Int32
        Dim sVals() As String
        Dim dated_Rec As dispImm = Nothing
        Dim tmp_Imm As Int32
        Dim tmp_Date As Date
        Dim tmp_String As String
        Dim tmp_Str2 As String

        prev_Row = cbo_PrevDates.SelectedIndex
        ' Rejects indexes outside ImmNotices, which also covers the -1 set while a combo is being
        ' cleared.
        If prev_Row < 0 OrElse prev_Row >= ImmNotices.Count Then
            Exit Sub
        End If

        If prevDateRow <> prev_Row Then
            prevDateRow = prev_Row

            ' From here on, edits change this entry object inside ImmNotices.
            cur_immnot = ImmNotices(prev_Row)
            ' Clears every check and its date before the chosen notice's entries are applied.
            For ndx = 0 To disp_Notcs.Count - 1
                Dim tmp_disp As dispImm = disp_Notcs.Item(ndx)
                If tmp_disp.IsChecked Then
                    tmp_disp.IsChecked = False
                    tmp_disp.DeferralDate = ""
                End If
                tmp_disp = Nothing
            Next
            ' Decodes the stored list. A leading '*' (screening) is stripped. Otherwise the text
            ' must start with a digit and contain a space, as "12 date" does, or it is treated as
            ' free text and ignored.
            tmp_String = cur_immnot.Immunizations.Trim
            If tmp_String.StartsWith("*") Then   'If 'patched', remove the '*' to reveal immunization codes
                If tmp_String.Length = 1 Then tmp_String = "" Else tmp_String = tmp_String.Substring(1)
            ElseIf "0123456789".Contains(((tmp_String & "*").Substring(0, 1))) = False Then     'If the first character is not a digit, clear list; assumes text with extraneous data
                tmp_String = ""
            ElseIf tmp_String.Contains(" ") = False Then
                tmp_String = ""
            End If
            If tmp_String.Length > 0 Then
                ' Entries are separated by ';'; an empty entry, such as one after a trailing ';',
                ' is skipped.
                sVals = tmp_String.Split(";")
                For i = 0 To sVals.GetUpperBound(0)
                    tmp_String = sVals(i)
                    If tmp_String.Length = 0 Then Continue For
                    'Set the marks in the deferral date field indicating which immunizations are in use
                    If noticeType = "Imm" Then
                        ' The leading number is reduced Mod 10000 and, if below 15, raised by 1000
                        ' before it is matched to a row's ImmCode. For example 7 becomes 1007 and
                        ' 10012 becomes 12.
                        tmp_Imm = first_num(tmp_String) Mod 10000
                        If tmp_Imm < 15 Then tmp_Imm += 1000
                        tmp_Str2 = tmp_String
                        ' The whole entry string is given to IsDate; if it doesn't parse as a
                        ' date, the matched row's date is left blank.
                        If IsDate(tmp_Str2) = True Then
                            tmp_Date = tmp_Str2
                        Else
                            tmp_Date = #1/1/1900#
                        End If

                        For j = 0 To disp_Notcs.Count - 1
                            Dim tmp_disp As dispImm = disp_Notcs.Item(j)
                            If tmp_Imm = tmp_disp.ImmCode Then
                                tmp_disp.IsChecked = True
                                If tmp_Date > #1/3/1900# Then
                                    tmp_disp.DeferralDate = tmp_Date.ToString("M/dd/yy")
                                Else
                                    tmp_disp.DeferralDate = ""
                                End If
                                ' The first matched row is remembered so the grid can scroll to it
                                ' after sorting.
                                If dated_Rec Is Nothing Then dated_Rec = disp_Notcs.Item(j)
                                Exit For
                            End If
                            tmp_disp = Nothing
                        Next
                    Else
                        ' A screening entry must split into exactly two parts on '|', a name and a
                        ' date; anything else is skipped.
                        Dim vals() As String = tmp_String.Split("|")
                        If vals.GetUpperBound(0) <> 1 Then Continue For
                        If IsDate(vals(1)) = True Then
                            tmp_Date = vals(1)
                        Else
                            tmp_Date = #1/1/1900#
                        End If
                        tmp_String = vals(0).Trim
                        For j = 0 To disp_Notcs.Count - 1
                            Dim tmp_disp As dispImm = disp_Notcs.Item(j)
                            ' Rows are matched by screening name, ignoring case.
                            If tmp_String = tmp_disp.ImmType Then
                                tmp_disp.IsChecked = True
                                If tmp_Date > #1/3/1900# Then
                                    tmp_disp.DeferralDate = tmp_Date.ToString("M/dd/yy")
                                Else
                                    tmp_disp.DeferralDate = ""
                                End If
                                If dated_Rec Is Nothing Then dated_Rec = disp_Notcs.Item(j)
                                Exit For
                            End If
                            tmp_disp = Nothing
                        Next
                    End If

                Next
            End If

            ' Only entry 0 unlocks the check column, the date column and the letter text.
            If prev_Row = 0 Then
                Me.dg_NotcRecs.Columns(0).IsReadOnly = False
                Me.dg_NotcRecs.Columns(2).IsReadOnly = False
                Me.rtb_Msg.IsReadonly = False
                If noticeType = "Imm" Then
                    ' A current explicit deferral on the student's record replaces the row's date
                    ' when that date is blank or earlier. The row's check is left as it is.
                    For i = 0 To cur_stud.Immunz.Count - 1   'If a current immunization was deferred earlier, show its deferral date here
                        Dim itm As Immunization = cur_stud.Immunz.Item(i)
                        If itm.Deferral_Date > #1/3/1900# Then
                            j = -1
                            For ndx = 0 To disp_Notcs.Count - 1
                                If disp_Notcs(ndx).ImmCode = itm.Immuniz_Code Then
                                    j = ndx
                                    Exit For
                                End If
                            Next
                            If j > -1 Then
                                tmp_Str2 = disp_Notcs(j).DeferralDate.Trim
                                ' The cell text is converted back to a Date to compare it with the
                                ' recorded deferral.
                                If tmp_Str2.Length = 0 OrElse itm.Deferral_Date > CType(tmp_Str2, Date) Then
                                    disp_Notcs(j).DeferralDate = itm.Deferral_Date.ToString("M/dd/yy")
                                End If
                            End If
                        End If
                        itm = Nothing
                    Next
                End If
                'Get the other notice data from the form instead of the DB
                If cur_immnot.Additional_Text.Length = 0 Then
                    ' Runs only when the notice has no letter text: the first real letter is
                    ' loaded, or the INI text is used if there is none.
                    If noticeType = "Imm" Then
                        If cbo_FormLetter.Items.Count > 1 Then
                            ' Passing through -1 makes WPF raise SelectionChanged again even when
                            ' index 1, the first real letter, was already selected.
                            If cbo_FormLetter.SelectedIndex = 1 Then
                                cbo_FormLetter.SelectedIndex = -1
                            End If
                            cbo_FormLetter.SelectedIndex = 1
                        Else
                            ' Fallback text is built from the Immun_Notice INI entries. Get_INI
                            ' returns the count, and each value is stripped of its first and last
                            ' character, so a 5-character value adds its middle 3 and values of 2
                            ' characters or fewer add nothing.
                            Dim tmp_ini As New Ini_Data
                            i = tmp_ini.Get_INI(1, "Immun_Notice")
                            tmp_String = ""
                            For j = 0 To i - 1
                                tmp_Str2 = tmp_ini(j).Key_Value
                                If tmp_Str2.Length > 2 Then
                                    tmp_Str2 = tmp_Str2.Substring(1, tmp_Str2.Length - 2)
                                Else
                                    tmp_Str2 = ""
                                End If
                                tmp_String += tmp_Str2
                            Next
                            cur_immnot.Additional_Text = tmp_String
                        End If
                    Else
                        ' Clearing to -1 first makes selecting index 1 raise SelectionChanged
                        ' again, as in the Imm branch.
                        If cbo_FormLetter.SelectedIndex = 1 Then
                            cbo_FormLetter.SelectedIndex = -1
                        End If
                        If cbo_FormLetter.Items.Count > 1 Then
                            cbo_FormLetter.SelectedIndex = 1
                        Else
                            ' With no screening letters, the user is told how to create one and
                            ' the letter text stays empty.
                            tmp_String = "There are no Screening notice form letters." & CRLF
                            tmp_String += "To create these letters, go into Administrivia > Reports" & CRLF
                            tmp_String += "and create a form letter." & CRLF
                            ShowMsg(tmp_String, "No Form Letters available.")
                        End If
                    End If
                End If
            Else
                ' Older notices are shown read-only: the grid columns and letter text are locked.
                Me.dg_NotcRecs.Columns(0).IsReadOnly = True
                Me.dg_NotcRecs.Columns(2).IsReadOnly = True
                Me.rtb_Msg.IsReadonly = True
            End If
            ' Checked rows are sorted to the top and the grid is rebound so it shows the new
            ' order. ScrollIntoView then finds the remembered row by reference.
            disp_Notcs.SortByChecked()
            Me.dg_NotcRecs.ItemsSource = Nothing
            Me.dg_NotcRecs.ItemsSource = disp_Notcs
            If dated_Rec IsNot Nothing Then Me.dg_NotcRecs.ScrollIntoView(dated_Rec)

            ' rtb_Msg shows the selected notice's stored letter text, or the text just loaded
            ' above.
            tmp_String = cur_immnot.Additional_Text
            RTF_Control_Fill(tmp_String, rtb_Msg)

        End If
    End Sub
    '//--------------------------------------------------------------------------------
    Private Sub datagrid_CurrentCellChanged(sender As Object, e As EventArgs) Handles dg_NotcRecs.CurrentCellChanged
        ' inProcess is Static so it persists between calls; it stops the cell focus set below from
        ' re-entering this handler.
        Static inProcess As Boolean
        Dim dGrid As DataGrid
        Dim col As Int32

        If inProcess = True Then Exit Sub
        ' The handler returns early whenever hasMinTimeElapsed reports False for its argument.
        If hasMinTimeElapsed(5000000) = False Then Exit Sub
        Try
            inProcess = True
            ' These early exits happen after inProcess is set, and Finally still clears it.
            If CType(sender, DataGrid).CurrentColumn Is Nothing Then Exit Sub
            dGrid = CType(sender, DataGrid)
            If dGrid.CurrentColumn Is Nothing Then Exit Sub
            If dGrid.IsReadOnly Then Exit Sub

            Dim tmpDta As New dispImm
            ' Shows help text for the current column, worded for immunizations or screenings by
            ' mode.
            If dg_NotcRecs_LocationGet(sender, tmpDta, col) Then
                If noticeType = "Imm" Then
                    If col = 0 Then
                        DisplayInfo.Text = "Put a check mark in this box if this immunization is to be included."
                    ElseIf col = 1 Then
                        DisplayInfo.Text = "The vaccine name; this cannot be edited."
                    Else
                        DisplayInfo.Text = "This is the date by which the immunization is required."
                    End If
                Else
                    If col = 0 Then
                        DisplayInfo.Text = "Put a check mark in this box if this screening is to be included."
                    ElseIf col = 1 Then
                        DisplayInfo.Text = "The screening name; this cannot be edited."
                    Else
                        DisplayInfo.Text = "This is the date on which the screening was done."
                    End If
                End If
            End If
            ' Keeps curRow on the current cell's row so the check handlers toggle the right entry.
            curRow = disp_Notcs.Get_Index(tmpDta.Text)
            dg_SetCellFocus(Me.dg_NotcRecs, curRow, col)

            dGrid = Nothing

        Catch ex As Exception
            Put2LogFile("ImmNotc.datagrid_CurrentCellChanged: Error - " & ex.Message)
        Finally
            inProcess = False
        End Try
    End Sub

    '//--------------------------------------------------------------------------------
    Private Sub datagrid_GotFocus(sender As Object, e As RoutedEventArgs) Handles dg_NotcRecs.GotFocus
        ' Marking focus handled stops the grid's GotFocus from going on to ancestor elements.
        e.Handled = True
    End Sub
    '//--------------------------------------------------------------------------------
    Private Sub datagrid_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles dg_NotcRecs.SizeChanged
        ' grd_Resize adjusts the grid for its new size.
        grd_Resize(sender, e)
    End Sub

    '//--------------------------------------------------------------------------------
    Dim inproc_CellEdit As Boolean = False
    Private Sub dg_NotcRecs_CellEditEnding(sender As Object, e As DataGridCellEditEndingEventArgs) Handles dg_NotcRecs.CellEditEnding
        Dim tmpDta As dispImm
        Dim col As Int32
        ' Edits that end while prog_ctrl is raised, or while this handler is already running, are
        ' not validated.
        If inproc_CellEdit OrElse prog_ctrl Then Exit Sub
        Try
            inproc_CellEdit = True
            tmpDta = New dispImm
            ' This overload reads the row and column from the edit event rather than from the
            ' grid's current cell.
            If dg_NotcRecs_LocationGet(e, tmpDta, col) = True Then
                Dim errMsg As String = ""
                If dg_NotcRecs_Validate(tmpDta, col, errMsg) = False Then
                    ' The edit is cancelled and focus returned to the cell only when the validator
                    ' returns False with a non-empty errMsg.
                    If errMsg.Length > 0 Then
                        ShowMsg(errMsg, "Invalid Date Entry")
                        e.Cancel = True
                        dg_NotcRecs_LocationSet(tmpDta, col)
                    End If
                End If
            End If

        Catch ex As Exception
            Put2LogFile("ImmNotc.dg_NotcRecs_CellEditEnding: Error - " & ex.Message)
        Finally
            inproc_CellEdit = False
        End Try
    End Sub


    '//--------------------------------------------------------------------------------
    Private Sub dg_NotcRecs_CheckChanged(sender As Object, e As RoutedEventArgs, isChked As Boolean)
        ' Ignored while code changes the grid, for read-only cells and when there is no current
        ' row.
        If prog_ctrl Then Exit Sub
        Try
            Dim dgrCell As DataGridCell = TryCast(sender, DataGridCell)
            If dgrCell Is Nothing Then Exit Sub
            If dgrCell.IsReadOnly = True Then Exit Sub
            If curRow >= 0 Then
                Dim chkCol As DataGridCheckBoxColumn = TryCast(dgrCell.Column, DataGridCheckBoxColumn)
                If chkCol Is Nothing Then Exit Sub
                ' Only the checkbox column shown first toggles a row's check.
                If chkCol.DisplayIndex = 0 Then
                    Dim tmpImm As New dispImm
                    tmpImm = disp_Notcs.Item(curRow)
                    ' If the check already has the requested value, nothing happens and the event
                    ' is not marked handled.
                    If tmpImm.IsChecked = isChked Then Exit Sub
                    tmpImm.IsChecked = isChked
                    e.Handled = True
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    '//--------------------------------------------------------------------------------
    Private Sub dg_NotcRecs_Checked(sender As Object, e As RoutedEventArgs)
        Dim tmp As dispImm = TryCast(CType(sender, DataGridCell).DataContext, dispImm)
        ' Acts only on rows with a positive ImmCode that are also the current row, then hands on
        ' to dg_NotcRecs_CheckChanged.
        If tmp.ImmCode > 0 Then
            Dim ndx As Int32 = disp_Notcs.IndexOf(tmp)
            If ndx >= 0 AndAlso ndx = curRow Then
                dg_NotcRecs_CheckChanged(sender, e, True)
            End If
        End If
    End Sub
    '//--------------------------------------------------------------------------------
    Private Function dg_NotcRecs_LocationGet(sender As Object, ByRef dRec As dispImm, ByRef col As Int32) As Boolean
        ' Defaults: False, a blank record and col -99 are returned whenever there is no valid
        ' current cell.
        dg_NotcRecs_LocationGet = False
        dRec = New dispImm
        col = -99
        Try
            If sender Is Nothing Then Exit Function
            Dim tmpGrd As DataGrid = DirectCast(sender, DataGrid)
            If Not tmpGrd.CurrentCell.IsValid Then Exit Function
            Dim tmpCel As DataGridCellInfo = tmpGrd.CurrentCell
            ' Columns are recognised by the end of their type name; text and checkbox columns
            ' return their display index and row record, and any other column type returns False.
            If tmpCel.Column.[GetType]().ToString().EndsWith("DataGridTextColumn") Then
                col = tmpCel.Column.DisplayIndex
                dRec = DirectCast(tmpCel.Item, dispImm)
                Return True
            ElseIf tmpCel.Column.[GetType]().ToString().EndsWith("DataGridCheckBoxColumn") Then
                col = tmpCel.Column.DisplayIndex
                dRec = DirectCast(tmpCel.Item, dispImm)
                Return True
            End If
            tmpCel = Nothing
            tmpGrd = Nothing
        Catch ex As Exception
            Put2LogFile("ImmNotc.dg_NotcRecs_LocationGet: Error(1) - " & ex.Message)
        End Try
    End Function
    '//--------------------------------------------------------------------------------
    Private Function dg_NotcRecs_LocationGet(sender As DataGridCellEditEndingEventArgs, ByRef dRec As dispImm, ByRef col As Int32) As Boolean
        dg_NotcRecs_LocationGet = False
        dRec = New dispImm
        col = -99
        Try
            If sender Is Nothing Then Exit Function
            Dim tmpGrd As DataGridCellEditEndingEventArgs = DirectCast(sender, DataGridCellEditEndingEventArgs)
            ' The edited row's data item must be a dispImm, or the cast throws and the error is
            ' logged.
            dRec = DirectCast(tmpGrd.Row.Item, dispImm)
            col = tmpGrd.Column.DisplayIndex
            Return True
        Catch ex As Exception
            Put2LogFile("ImmNotc.dg_NotcRecs_LocationGet: Error(2) - " & ex.Message)
        End Try
    End Function
    '//--------------------------------------------------------------------------------
    Private Function dg_NotcRecs_LocationSet(ByRef dRec As dispImm, col As Int32) As Boolean
        Dim rtrnVal As Boolean = True
        Dim ndx As Int32
        Try
            ' A negative column is refused without moving focus.
            If col < 0 Then dg_NotcRecs_LocationSet = False : Exit Function
            ' A column past the last one wraps to column 0 of the next row. For example, with
            ' three columns, column 3 on row 4 goes to row 5, column 0. On the last row, or when
            ' the record isn't in disp_Notcs, focus moves on to the next control.
            If col >= dg_NotcRecs.Columns.Count Then
                ndx = disp_Notcs.IndexOf(dRec)
                If ndx > -1 Then
                    If ndx + 1 >= disp_Notcs.Count Then
                        dg_NotcRecs.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
                        dg_NotcRecs_LocationSet = True : Exit Function
                    End If
                    dRec = disp_Notcs(ndx + 1)
                    col = 0
                Else
                    dg_NotcRecs.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
                    dg_NotcRecs_LocationSet = True : Exit Function
                End If
            End If
            If col >= 0 AndAlso col < dg_NotcRecs.Columns.Count Then
                ' curRow is set from the target record, so later check toggles apply to the row
                ' now focused.
                curRow = disp_Notcs.Get_Index(dRec.Text)
                dg_SetCellFocus(Me.dg_NotcRecs, curRow, col)
            Else
                rtrnVal = False
            End If
        Catch ex As Exception
            Put2LogFile("ImmNotc.dg_NotcRecs_LocationSet: Error - " & ex.Message)
            rtrnVal = False
        End Try
        dg_NotcRecs_LocationSet = rtrnVal
    End Function
    '//--------------------------------------------------------------------------------
    Private Sub dg_NotcRecs_MouseDoubleClick(sender As Object, e As Input.MouseButtonEventArgs) Handles dg_NotcRecs.MouseDoubleClick
        Dim col As Int32
        Dim tmpDta As dispImm
        Dim grid As System.Windows.Controls.DataGrid = TryCast(sender, System.Windows.Controls.DataGrid)
        If grid Is Nothing Then SoundBeep() : Exit Sub
        Dim hitEl = GetElementFromPoint(grid, e.GetPosition(grid))
        If hitEl Is Nothing Then Exit Sub

        tmpDta = New dispImm
        If dg_NotcRecs_LocationGet(sender, tmpDta, col) Then
            ' Double-clicking the date column fills in today's date, then commits the edit and
            ' puts focus back on that cell.
            If col = 2 Then
                Dim dte As String = Date.Today.ToString("M/dd/yy")
                If tmpDta.DeferralDate.ToUpper <> dte.ToUpper Then
                    tmpDta.DeferralDate = dte
                    dg_NotcRecs.CommitEdit()
                    e.Handled = True
                    If dg_NotcRecs_LocationGet(sender, tmpDta, col) Then
                        dg_NotcRecs_LocationSet(tmpDta, col)
                    End If
                End If
            End If
        End If

    End Sub

    '//--------------------------------------------------------------------------------
    Private Sub dg_NotcRecs_MouseLeftButtonDown(sender As Object, e As Input.MouseButtonEventArgs) Handles dg_NotcRecs.MouseLeftButtonDown
        Dim col As Int32
        Try
            Dim tmpDta As New dispImm
            If dg_NotcRecs_LocationGet(sender, tmpDta, col) Then
                ' Clicks on the name column are left to the grid's default handling so the name
                ' isn't opened for editing.
                If col = 1 Then
                    Exit Sub    'Prevent Immunization Name from being edited
                End If
                curRow = disp_Notcs.Get_Index(tmpDta.Text)
                dg_SetCellFocus(Me.dg_NotcRecs, curRow, col)
                e.Handled = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    '//--------------------------------------------------------------------------------
    Private Sub dg_NotcRecs_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles dg_NotcRecs.MouseLeftButtonUp
        ' When the grid itself raised the event, a click in column 0 toggles that row's check and
        ' makes it the current row.
        Dim dGrid As DataGrid = TryCast(sender, DataGrid)

        If Not dGrid Is Nothing Then
            If dGrid.CurrentColumn Is Nothing Then Exit Sub
            If dGrid.IsReadOnly Then Exit Sub
            Dim col As Int32
            Dim tmpDta As New dispImm
            If dg_NotcRecs_LocationGet(sender, tmpDta, col) Then
                If col = 0 Then     'First column is the checkbox in this display
                    curRow = disp_Notcs.Get_Index(tmpDta.Text)
                    tmpDta.IsChecked = Not tmpDta.IsChecked
                    e.Handled = True
                End If
            End If
        Else
            ' When a cell raised the event, the toggle applies to the row at curRow.
            Dim dgrCell As DataGridCell = TryCast(sender, DataGridCell)

            If Not dgrCell Is Nothing AndAlso dgrCell.IsReadOnly = False Then
                Dim chkCol As DataGridCheckBoxColumn = TryCast(dgrCell.Column, DataGridCheckBoxColumn)

                If Not chkCol Is Nothing AndAlso chkCol.DisplayIndex = 0 Then
                    Dim tmpDta As dispImm = disp_Notcs.Item(curRow)
                    tmpDta.IsChecked = Not tmpDta.IsChecked
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    '//--------------------------------------------------------------------------------
    Private Function dg_NotcRecs_MoveIfValid(ByRef itm As dispImm, ByRef col As Int32, ByRef errMsg As String, kbdShft As Int32) As Boolean
        'Assume valid data entered.  Move to next/prev cell.
        'Returns entered data is valid or cannot be validated
        'Returns errMsg = "" unless invalid data is entered
        '-------------------------------------------------------------------------------------------
        Dim cellCtrl As Boolean
        ' On success the column moves, and Shift moves it back. For example, from column 2 a Tab
        ' gives 3, which LocationSet wraps to the next row, and Shift gives 1. A backward step
        ' landing on 0 becomes -1, which LocationSet refuses.
        If dg_NotcRecs_Validate(itm, col, errMsg) Then
            ' The modifiers must equal Shift exactly, so Ctrl+Shift counts as a forward move.
            If kbdShft = ModifierKeys.Shift Then
                col -= 1
                If col = 0 Then col = -1
            Else
                col += 1
                If col = 0 Then col = 1
            End If
            dg_NotcRecs_MoveIfValid = True
        Else
            ' When validation fails with an empty errMsg, no message is shown and the function
            ' falls through to its default False.
            If errMsg.Trim.Length > 0 Then
                ShowMsg(errMsg, "Invalid Input")
                dg_NotcRecs_MoveIfValid = False
            End If
        End If
        ' prog_ctrl is raised while focus moves so the resulting edit end and check events are
        ' ignored. This runs even when validation failed, putting focus back on the same cell.
        cellCtrl = prog_ctrl
        prog_ctrl = True
        dg_NotcRecs_LocationSet(itm, col)
        prog_ctrl = cellCtrl
    End Function
    '//--------------------------------------------------------------------------------
    Private Sub dg_NotcRecs_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles dg_NotcRecs.PreviewKeyDown
        Dim scrnRec As dispImm = New dispImm
        Dim col As Int32
        Dim txt As String
        Dim tmpPos As Int32

        ' Up and Down move to the neighbouring row in the same column, with a beep at the first or
        ' last row.
        If e.Key = Key.Up OrElse e.Key = Key.Down Then
            If dg_NotcRecs_LocationGet(sender, scrnRec, col) = True Then
                ' The current row is found by ImmCode.
                Dim tmpRow As Int32 = disp_Notcs.Get_Index(scrnRec.ImmCode)
                If tmpRow >= 0 Then
                    Select Case e.Key
                        Case Key.Up
                            If tmpRow = 0 Then SoundBeep() : Exit Sub
                            tmpRow -= 1
                            scrnRec = disp_Notcs(tmpRow)
                        Case Key.Down
                            If tmpRow + 1 >= disp_Notcs.Count Then SoundBeep() : Exit Sub
                            tmpRow += 1
                            scrnRec = disp_Notcs(tmpRow)
                        Case Key.Right
                            col += 1
                            If col = disp_Notcs.Count Then
                                If tmpRow + 1 >= disp_Notcs.Count Then SoundBeep() : Exit Sub
                                tmpRow += 1
                                scrnRec = disp_Notcs(tmpRow)
                                col = 0
                            ElseIf col = 1 Then
                                col = 2
                            End If
                        Case Key.Left
                            If col <= 0 Then
                                If tmpRow = 0 Then SoundBeep() : Exit Sub
                                tmpRow -= 1
                                scrnRec = disp_Notcs(tmpRow)
                                col = dg_NotcRecs.Columns.Count - 1
                            Else
                                col -= 1
                                If col = 1 Then col = 0
                            End If
                        Case Else
                            SoundBeep()
                            Exit Sub
                    End Select
                    ' The pending edit is committed before focus moves so typed text reaches the
                    ' row record.
                    e.Handled = True
                    dg_NotcRecs.CommitEdit()
                    dg_NotcRecs_LocationSet(scrnRec, col)
                    Exit Sub
                End If
            End If
        ElseIf e.Key = Key.Back OrElse e.Key = Key.Delete OrElse e.Key = Key.X Then
            ' X is handled only as Ctrl+X; a plain X goes on as ordinary text input.
            If e.Key = Key.X AndAlso e.KeyboardDevice.Modifiers <> ModifierKeys.Control Then Exit Sub
            If dg_NotcRecs_LocationGet(sender, scrnRec, col) = True Then
                ' Shift+Delete in the grid is blocked with a beep.
                If e.KeyboardDevice.Modifiers = ModifierKeys.Shift AndAlso e.Key = Key.Delete Then SoundBeep() : e.Handled = True : Exit Sub
                tmpPos = 0
                If col = 2 Then
                    ' In the date column, the text left after the delete replaces the date, and
                    ' the caret goes to the first position where the old and new text differ.
                    txt = Get_Text_AfterDelete(e)
                    tmpPos = MismatchLocation(scrnRec.DeferralDate, txt)
                    scrnRec.DeferralDate = txt
                    dg_SetCursorPosn(dg_NotcRecs, disp_Notcs.IndexOf(scrnRec), col, tmpPos)
                    e.Handled = True : Exit Sub
                End If
            End If
        ElseIf e.Key = Key.Tab OrElse e.Key = Key.Enter Then

            txt = ""
            If dg_NotcRecs_LocationGet(sender, scrnRec, col) = True Then
                e.Handled = True
                ' Tab and Enter are marked handled before moving so the grid's own navigation
                ' doesn't also run; validation decides whether focus moves.
                dg_NotcRecs_MoveIfValid(scrnRec, col, txt, CInt(e.KeyboardDevice.Modifiers))
            End If
        End If
    End Sub

    '//--------------------------------------------------------------------------------
    Private Sub dg_NotcRecs_PreviewMouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs)
        ' Cell-level click handler: read-only cells are ignored, and the clicked cell takes focus
        ' before the toggle.
        Dim cell As DataGridCell = TryCast(sender, DataGridCell)
        Dim rec As dispImm
        If cell Is Nothing OrElse cell.IsReadOnly Then Exit Sub
        If cell.IsFocused = False Then cell.Focus()
        Dim grid As DataGrid = FindVisualParent(Of DataGrid)(cell)
        If Not cell Is Nothing Then
            If grid Is Nothing Then Exit Sub

            ' In cell selection mode a click toggles the check of the current row. In full-row
            ' mode it only selects the row.
            If grid.SelectionUnit <> DataGridSelectionUnit.FullRow Then
                rec = CType(cell.DataContext, dispImm)
                If disp_Notcs.IndexOf(rec) = curRow Then
                    rec.IsChecked = Not rec.IsChecked
                    If cell.IsSelected = False Then cell.IsSelected = True
                    e.Handled = True
                    Exit Sub
                Else
                    rec = disp_Notcs.Item(curRow)
                    rec.IsChecked = Not rec.IsChecked
                    e.Handled = True
                    Exit Sub
                End If
            Else
                Dim myRow As DataGridRow = FindVisualParent(Of DataGridRow)(cell)
                If myRow Is Nothing = False AndAlso myRow.IsSelected = False Then
                    myRow.IsSelected = True
                End If
            End If
        End If
    End Sub
    '//--------------------------------------------------------------------------------

    '//--------------------------------------------------------------------------------
    Private Sub dg_NotcRecs_PreviewTextInput(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles dg_NotcRecs.PreviewTextInput
        Dim col As Int32
        Dim tmp_rec As New dispImm

        If dg_NotcRecs_LocationGet(sender, tmp_rec, col) = False Then Exit Sub

        ' Typed characters are filtered only in the date column; other columns keep the grid's
        ' default input.
        If col = 2 Then
            Dim txt As String = ""
            Dim errMsg As String = "", tmpPos As Int32 = 0, tst As Int32 = 0
            ' When Chk_KeyPress returns anything other than -1, txt holds the resulting date text,
            ' which replaces the cell's date and is marked handled.
            tst = Chk_KeyPress(e, "Date", txt)
            If tst <> -1 Then
                tmpPos = MismatchLocation(tmp_rec.DeferralDate, txt)
                tmp_rec.DeferralDate = txt
                e.Handled = True
                ' If the texts don't differ, the caret goes after the first character; otherwise
                ' it goes just past the changed position.
                If tmpPos = -1 And txt.Length > 0 Then tmpPos = 0

                dg_SetCursorPosn(Me.dg_NotcRecs, disp_Notcs.IndexOf(tmp_rec), col, tmpPos + 1)
                ' A return of 1 from Chk_KeyPress also validates the cell and moves on, as Tab
                ' would.
                If tst = 1 Then dg_NotcRecs_MoveIfValid(tmp_rec, col, errMsg, 0)
            End If
        End If
    End Sub

    '//--------------------------------------------------------------------------------
    Private Sub dg_NotcRecs_UnChecked(sender As Object, e As RoutedEventArgs)
        Dim tmp As dispImm = TryCast(CType(sender, DataGridCell).DataContext, dispImm)
        If tmp.ImmCode > 0 Then
            Dim ndx As Int32 = disp_Notcs.IndexOf(tmp)
            If ndx >= 0 AndAlso ndx = curRow Then
                dg_NotcRecs_CheckChanged(sender, e, False)
            End If
        End If
    End Sub

    '//--------------------------------------------------------------------------------
    Dim varNot_Validated As Boolean = False
    ''' <summary>
    ''' Returns False only for a date column entry that is invalid or, in screening mode, not on
    ''' record. On success it also rewrites cur_immnot.Immunizations from the grid.
    ''' </summary>
    Public Function dg_NotcRecs_Validate(ByRef itm As dispImm, col As Int32, ByRef errMsg As String) As Boolean
        Dim tmpData As String
        Dim tmp_rec As dispImm
        Dim deferralDate As Date
        Dim ownsGuard As Boolean = False

        Try
            errMsg = ""
            ' Changes made by code are accepted without checks.
            If prog_ctrl Then Return True
            ' A nested call returns True at once while the outer call holds the guard.
            If varNot_Validated = True Then Return True
            ' Reentrancy guard. ShowMsg and dg_NotcRecs_LocationSet can end the cell edit again
            ' and call back into this function. Only the call that set the flag clears it, in
            ' Finally, so a nested call's early Return leaves it set.
            varNot_Validated = True
            ownsGuard = True

            ' Only the date column, index 2, is checked; the check and name columns are always
            ' accepted.
            Select Case col
                Case 0
                    Return True
                Case 1
                    Return True
                Case 2
                    tmp_rec = itm
                    tmpData = tmp_rec.DeferralDate.Trim
                    ' A blank passes and becomes 1/1/1900, which the next test turns into an
                    ' empty, unchecked row. A valid date is reformatted to M/dd/yy and checks the
                    ' row.
                    If Date_Chk(tmpData, Val_Types.isDate_or_NoDate, "M/dd/yyyy") Then
                        deferralDate = tmpData
                        If deferralDate < #1/3/1900# Then
                            tmpData = ""
                            tmp_rec.IsChecked = False
                        Else
                            tmpData = deferralDate.ToString("M/dd/yy")
                            tmp_rec.IsChecked = True
                        End If
                        tmp_rec.DeferralDate = tmpData
                    Else
                        ' An unparseable date beeps, shows a message and puts focus back on the
                        ' same cell.
                        SoundBeep()
                        tmpData = "That is not a valid date." & CRLF
                        tmpData += "Please enter a valid date in the 'Screened' column."
                        ShowMsg(tmpData, "Invalid Date Entered")
                        dg_NotcRecs_LocationSet(itm, col)
                        Return False
                    End If
                    ' In screening mode a date is accepted only if Get_Scrns finds a screening of
                    ' that type for this student on that date.
                    If noticeType = "Scr" AndAlso deferralDate > #1/3/1900# Then
                        Dim tmpScr As New Screenings
                        If tmpScr.Get_Scrns(stud_key, tmp_rec.ImmType, deferralDate) = 0 Then
                            tmpData = "That screening date for that screening cannot be found." & CRLF
                            tmpData += "Please enter an actual Screening Date."
                            ShowMsg(tmpData, "Invalid Screening Entered")
                            ' A date not on record is cleared, but the row keeps its check.
                            tmp_rec.DeferralDate = ""
                            Return False
                        End If
                    End If
                Case Else
                    Return True
            End Select
            ' The notice's stored list is rebuilt from every checked row after each accepted date
            ' edit.
            cur_immnot.Immunizations = Parse_List(disp_Notcs)
        Catch ex As Exception
            Put2LogFile("ImmNotc.dg_NotcRecs_Validate: Error(2) - " & ex.Message)
        Finally
            ' Only the call that set the guard clears it, and the Returns inside Try still pass
            ' through Finally.
            If ownsGuard Then varNot_Validated = False
        End Try
        Return True
    End Function
    '//--------------------------------------------------------------------------------
    '//--------------------------------------------------------------------------------
    Private Shared Function FindVisualParent(Of T As UIElement)(ByVal element As UIElement) As T
        ' The walk starts with the element itself, so a cell passed as T = DataGridCell is
        ' returned unchanged.
        Dim parent As UIElement = element
        While Not parent Is Nothing
            Dim correctlyTyped As T = TryCast(parent, T)
            If Not correctlyTyped Is Nothing Then
                Return correctlyTyped
            End If
            ' A parent that isn't a UIElement ends the walk, and Nothing is returned.
            parent = TryCast(VisualTreeHelper.GetParent(parent), UIElement)
        End While
        Return Nothing
    End Function
    '//--------------------------------------------------------------------------------
    Private Function Parse_List(ByRef dNotcs As dispImms) As String

        Dim tmpDate As String
        Dim tmpNotic As Date
        Dim immsList As String = ""
        ' Encodes the checked rows into a notice's Immunizations string. Imm gives "code date;code
        ' date", and screening gives "*name|date;name|date" with one leading '*'. Unchecked rows
        ' are left out.
        For i As Int32 = 0 To dNotcs.Count - 1
            Dim notc As dispImm = dNotcs(i)
            If notc.IsChecked Then
                If immsList.Length > 0 Then
                    immsList += ";"
                ElseIf noticeType = "Scr" Then
                    immsList = "*"
                End If
                If noticeType = "Imm" Then immsList += notc.ImmCode.ToString() Else immsList += notc.ImmType & "|"
                tmpDate = notc.DeferralDate.Trim
                ' A blank date is stored as today.
                If tmpDate.Length = 0 Then tmpNotic = Date.Today : GoTo SetString
                ' A date that fails Date_Chk or falls on or before 1/3/1900 is also stored as
                ' today, so every entry carries a real date.
                If Date_Chk(tmpDate, Val_Types.isDate_or_NoDate, "M/dd/yy") Then
                    tmpNotic = tmpDate
                    If tmpNotic < #1/3/1900# Then tmpNotic = Date.Today
                Else
                    tmpNotic = Date.Today
                End If
SetString:
                ' For example, a checked row with code 12 and a blank date gives "12 " followed by
                ' today's date as M/dd/yy.
                immsList += " " & tmpNotic.ToString("M/dd/yy")
            End If
            notc = Nothing
        Next

        ' An empty string means no row was checked, and cmd_Print_Click then refuses to print.
        Return immsList
    End Function

End Class
