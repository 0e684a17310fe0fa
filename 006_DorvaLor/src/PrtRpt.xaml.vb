' Drives a report-setup window. Set_Report takes a report key, finds that report in
' RptStuf.Open_IRpts, fills the title, copies, file name and privacy lists, and retrieves data to
' count the records; when ByPassDisplay is set it can also run the report at once. The user then
' picks a destination (screen, printer, or disk with an export format), a privacy reviewer and
' reason where the report needs them, and any e-mail recipients. cmd_RunRpt_Click copies those
' choices into the shared GenericReport, runs it, mails any exported file and closes the window.
' StartUp_ShutDown mutes the radio-button handlers until Loaded finishes, and PrivChanged records
' whether the user touched the privacy inputs. Option Compare Text makes plain = and <> string
' tests here, such as the key and report-name checks, ignore case.
Option Compare Text

Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Input
Imports System.ComponentModel
Imports Microsoft.Win32
Imports GrapeCity.ActiveReports
Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports GARROTIA_DBAcc.INAReport

Public Class PrtRpt
    ''' <summary>
    ''' Last known window top, left, height and width. The move and resize handlers keep them
    ''' current, and RptStuf.SetWindowValues writes them back, either when the report starts or when
    ''' the window closes unstarted.
    ''' </summary>
    Private lastTop As Integer = 0
    Private lastLeft As Integer = 0
    Private lastHt As Integer = 0
    Private lastWid As Integer = 0

    ''' <summary>
    ''' The report being set up. Set_Report replaces it with the entry from RptStuf.Open_IRpts and
    ''' PrtRpt_Closing releases it, so the handlers that read it depend on Set_Report having run
    ''' first.
    ''' </summary>
    Private RptIParms As GenericReport
    ''' <summary>
    ''' Record count returned by RetrieveData. Progress divides by it to get a percentage, so
    ''' progress is shown only after it becomes positive.
    ''' </summary>
    Private lclnumRecs As Integer = 0
    Private curProgress As Integer = 0
    ''' <summary>
    ''' When set before Set_Report, the report runs straight from Set_Report as soon as data
    ''' retrieval finds records, without the user pressing Run.
    ''' </summary>
    Private lclByPassDisplay As Boolean = False
    ''' <summary>
    ''' Stays false until the user changes a privacy list or text box. If it is still false at run
    ''' time, the reviewer text gets a trailing asterisk before it is stored in the report.
    ''' </summary>
    Private PrivChanged As Boolean = False
    Private lcl_Cancelled As Boolean = False
    ''' <summary>
    ''' Key last passed to Set_Report and returned by its getter. It is cleared when the key's
    ''' report is not found, and also before an automatic run.
    ''' </summary>
    Private lcl_LastKey As String = ""
    ''' <summary>
    ''' Printer name taken from the print dialog or from the default printer. It reaches RunReport
    ''' only when the printer destination is chosen.
    ''' </summary>
    Private pName As String = ""
    ''' <summary>
    ''' True from construction until the end of Loaded, and again from Closing on. While it is set,
    ''' the destination and format radio handlers do nothing, so setup and teardown do not trigger
    ''' them.
    ''' </summary>
    Private StartUp_ShutDown As Boolean = True
    ''' <summary>
    ''' Set by Prep2Run. Exit uses it to cancel a running report. Closing uses it to skip saving the
    ''' window size, which Prep2Run already saved before shrinking the window.
    ''' </summary>
    Private rptStarted As Boolean = False
    Private disp_SL_PrivWho As dispSimpleList
    Private disp_SL_PrivWhy As dispSimpleList
    ''' <summary>
    ''' Set by the list key handler when Tab was the last key, so the lost-focus handler lets focus
    ''' leave the privacy list and move to the next control.
    ''' </summary>
    Private lvTabWasLastKey As Boolean = False
    ''' <summary>
    ''' Student whose linked contacts supply the e-mail addresses. The e-mail panel appears only
    ''' when this is above zero, and mail is prepared only for such a student.
    ''' </summary>
    Private lclStudent_Key As Integer = -1
    ''' <summary>
    ''' Backs the e-mail list view. SetUp_Emails and the add button fill it, and each entry carries
    ''' a bracketed label such as [Stored] in front of the address.
    ''' </summary>
    Private disp_SL_Emails As New dispSimpleList

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        RptStuf.SetWindow("PrtRpt", Me)
        SafeNativeMethods.Do_Events()
        ' An empty report object, so that RptIParms is not Nothing before Set_Report swaps in the
        ' one found in Open_IRpts.
        RptIParms = New GenericReport
    End Sub

    Private Sub PrtRpt_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            If RptIParms IsNot Nothing Then
                ' Makes Flags odd. Set_Report later removes open reports whose Flags is odd and
                ' whose key differs from the report being set up.
                If RptIParms.Flags Mod 2 = 0 Then RptIParms.Flags += 1

                lcl_Cancelled = True
                ' Takes the report out of the shared list and drops its report, form and recordset
                ' references before Dispose, so nothing reached through the list keeps using the
                ' closed report.
                RptStuf.Open_IRpts.Remove(RptIParms)
                RptIParms.ActiveReport = Nothing
                RptIParms.callingForm = Nothing
                RptIParms.Recordset = Nothing
                RptIParms.Dispose()
                RptIParms = Nothing
            End If

            ' Saves the size only when no report ran. Prep2Run has already saved it before
            ' shrinking the window to the progress bar, and saving again would store the shrunken
            ' size.
            If Not rptStarted Then RptStuf.SetWindowValues("PrtRpt", lastHt, lastWid, lastTop, lastLeft)
            ' Mutes the radio handlers while the window tears down.
            StartUp_ShutDown = True
        Catch ex As Exception
            ' Any error while tearing down is written to the log file instead of being shown, so
            ' the window still closes.
            RptStuf.Put2File("PrtRpt.PrtRpt_Closing: Error - " & ex.Message)
        End Try
    End Sub


    Private Sub PrtRpt_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Fill listview control for e-mail addresses

        If lclStudent_Key > 0 Then
            Dim emFrom As String = ""

            ' Only a school number from 0 to 999 supplies the sender address. Outside that range
            ' emFrom stays empty and the panel is hidden.
            If Lcl_School.School_No >= 0 AndAlso Lcl_School.School_No <= 999 Then
                If Lcl_School.Email.Trim.Length > 0 Then emFrom = Lcl_School.Email.Trim
            End If
            If emFrom.Length = 0 Then
                exp_Email.Visibility = Visibility.Hidden
            Else
                'Make sure Server has been set up w/ Srvr_IP
                Dim retVal As String = ""
                ' Mail is offered only when a server address is found under section E-Mail, key
                ' Srvr_IP.
                retVal = DB_Access.Get_from_Lists(NA_Globals.DBType, "E-Mail", "Srvr_IP", "")
                ' When the Lists lookup is empty, the school's own Lists row is queried directly.
                ' This happens only for the local database (DBType 1) and not for school 999.
                If retVal.Trim.Length = 0 AndAlso Lcl_School.School_No <> 999 AndAlso NA_Globals.DBType = DBTypes.MSAccess Then
                    Dim dtr As System.Data.SqlClient.SqlDataReader = Nothing
                    ' The school number goes into the query unquoted as a number, while the
                    ' section and key names pass through GenDB.Prep_Fld with the widths 16 and 32.
                    retVal = "SELECT Key_Value FROM Lists (Nolock) Where"
                    retVal &= " School_No = " & CStr(RptStuf.Lcl_School.School_No)
                    retVal &= " And Section_Name = " & GenDB.Prep_Fld("E-Mail", 16)
                    retVal &= " And Key_Name = " & GenDB.Prep_Fld("Srvr_IP", 32)
                    dtr = DB_Access.Run_SQL_Select(NA_Globals.DBType, retVal)
                    ' Cleared so that an empty result set leaves retVal empty, which hides the
                    ' panel below.
                    retVal = ""
                    If dtr.HasRows Then
                        If dtr.Read Then retVal = GenDB.CatchNullC(dtr, 0)
                    End If ' HasRows
                End If

                If retVal.Trim.Length = 0 Then
                    exp_Email.Visibility = Visibility.Hidden
                Else
                    ' cmd_RunRpt_Click later recovers the sender by removing "From:" from this
                    ' label, so the label's text format has to stay as built here.
                    lbl_emFrom.Content = "From: " & emFrom

                    ' Enter data into listview, disp_SL_Emails
                    SetUp_Emails()

                    exp_Email.Visibility = Visibility.Visible
                End If ' no mail server
            End If ' no e-mail address at all
        Else
            exp_Email.Visibility = Visibility.Hidden
        End If

        ' Cleared before the default destination is checked, so the Checked handler raised by that
        ' step is not muted and sets the file box and buttons for screen output.
        StartUp_ShutDown = False
        DisplayInfo.Text = ""
        Opt_Dest_0.IsChecked = True
    End Sub

    Private Sub Form_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LocationChanged
        ' Mod keeps each stored coordinate under 10000 in size before CInt. For example, a top of
        ' 10250.6 becomes 250.6 and then 251.
        lastTop = CInt(Me.Top Mod 10000)
        lastLeft = CInt(Me.Left Mod 10000)
    End Sub

    Private Sub Form_SizeChanged(ByVal sender As Object, ByVal e As System.Windows.SizeChangedEventArgs) Handles MyBase.SizeChanged
        ' Same bound as the position handler, applied to the rendered size, so the values saved to
        ' the window settings stay under 10000.
        lastHt = CInt(Me.ActualHeight Mod 10000)
        lastWid = CInt(Me.ActualWidth Mod 10000)
    End Sub


#Region "Properties"


    Public Property ByPassDisplay() As Boolean
        ' ************************************************
        ' When report is loaded, the report window is not displayed;
        ' User cannot set Destination to display;
        ' Report automatically runs and prints
        ' ************************************************
        Get
            Return lclByPassDisplay
        End Get
        Set(Value As Boolean)
            lclByPassDisplay = Value
        End Set
    End Property
    Public Property Cancelled() As Boolean
        ' ************************************************
        ' External indicator (so application can set to True)
        '   or false (via program logic)
        '   For example, data retrieval can be slow; give user the
        '          chance to cancel data retrieval
        ' ************************************************
        Get
            Return lcl_Cancelled
        End Get
        Set(Value As Boolean)
            lcl_Cancelled = Value
        End Set
    End Property

    Public Property numRecs() As Integer
        Get
            numRecs = lclnumRecs
        End Get
        Set(Value As Integer)
            lclnumRecs = Value
        End Set
    End Property

    Public Property Progress() As Integer
        ' ************************************************
        ' Progress Bar
        ' Increment the Progress bar FROM report
        ' ************************************************
        Get
            Progress = curProgress
        End Get
        Set(Value As Integer)
            ' Ignored until numRecs is positive, which also keeps the division off zero. For
            ' example, numRecs 250 and Value 50 give CInt(50 / 250 * 100) = 20, and a Value of 300
            ' gives 120, clamped to 100.
            If lclnumRecs > 0 Then
                If pb_ProgBar.Value <> Value Then
                    Dim pct As Integer = CInt(Value / lclnumRecs * 100)
                    If pct < 0 Then pct = 0
                    If pct > 100 Then pct = 100
                    curProgress = pct
                    pb_ProgBar.Value = curProgress
                End If ' Progress changed
            End If ' Initialized: numRecs  Not Initialized
        End Set '  Set
    End Property ' Progress

    Public Property Set_Report() As String
        Get
            Return lcl_LastKey
        End Get
        Set(ByVal strKey As String)
            ' Guards against re-entry. Do_Events lets queued UI messages run during setup, and one
            ' of them could set the property again before the first call finishes.
            Static InProc As Boolean
            Dim indx As Integer
            ' Each step records a number here so the error message shows how far setup got before
            ' it failed.
            Dim ErrLocation As Integer
            Dim rptFN As String = ""
            Dim rptKey As String = ""

            If InProc Then Exit Property
            Try
                ErrLocation = 0
                InProc = True
                Cursor = System.Windows.Input.Cursors.Wait
                SafeNativeMethods.Do_Events()
                lcl_LastKey = strKey

                ' An empty key closes the window without setting up any report.
                If strKey.Length = 0 Then
                    ErrLocation = 1
                    Close()
                    Exit Property
                End If

                ErrLocation = 2
                RptIParms = RptStuf.Open_IRpts.Get_RptByKey(strKey)

                ErrLocation = 3
                ' A key that differs from the report the lookup returned means the requested
                ' report was not found. The key is cleared and the window closes. Because of
                ' Option Compare Text, a difference in case alone still counts as a match.
                If strKey <> RptIParms.KeyName Then
                    ErrLocation = 4
                    lcl_LastKey = ""
                    Close()
                    Exit Property
                End If

                ErrLocation = 5
                SafeNativeMethods.Do_Events()
                'Set values in privacy lists and textboxes
                disp_SL_PrivWho = New dispSimpleList
                disp_SL_PrivWhy = New dispSimpleList
                indx = sl_Load_from_INI(INILists.GetSource("Privacy_ToWhom"), disp_SL_PrivWho, "Privacy_ToWhom", False)
                disp_SL_PrivWho.AllEnabled(lv_PrivDoc_0) = True

                indx = sl_Load_from_INI(INILists.GetSource("Privacy_Reason"), disp_SL_PrivWhy, "Privacy_Reason", False)
                disp_SL_PrivWhy.AllEnabled(lv_PrivDoc_1) = True

                ErrLocation = 6
                ' A ReviewFlag of zero means no privacy record is needed, so the reviewer and
                ' reason frames stay hidden. At run time the run code reads them only when the
                ' flag is 1.
                If RptIParms.ReviewFlag = 0 Then
                    ErrLocation = 7
                    lbl_Prt_2.Visibility = Visibility.Hidden
                    fra_Priv_0.Visibility = Visibility.Hidden
                    fra_Priv_1.Visibility = Visibility.Hidden
                Else
                    ErrLocation = 8
                    fra_Priv_0.Visibility = Visibility.Visible
                    fra_Priv_1.Visibility = Visibility.Visible
                    ' Pre-checks the first choice in each list, or puts default text in the box
                    ' when a list is empty, so the reviewer and reason are not blank before the
                    ' user acts.
                    If disp_SL_PrivWho.Count > 0 Then disp_SL_PrivWho(0).IsChecked = True Else txt_PrivDoc_0.Text = "Nurse only"
                    If disp_SL_PrivWhy.Count > 0 Then disp_SL_PrivWhy(0).IsChecked = True Else txt_PrivDoc_1.Text = "Nurse's review"

                    lv_PrivDoc_0.ItemsSource = disp_SL_PrivWho
                    lv_PrivDoc_1.ItemsSource = disp_SL_PrivWhy
                    ' Reset after binding because the text and selection changes made during setup
                    ' fire the handlers that set this flag.
                    PrivChanged = False
                End If ' If rsRpts!ReviewFlag = 0}

                ErrLocation = 10
                txt_RptTitle.Text = RptIParms.Title
                txt_Copies.Text = RptIParms.NoCopies.ToString
                If RptIParms.allowFlatFileCreation Then
                    chk_FlatFile.Visibility = Visibility.Visible
                Else
                    chk_FlatFile.Visibility = Visibility.Hidden
                End If

                ' This walks up to the nearest existing folder. For example, "C:\Data\Reports\Old"
                ' that is missing becomes "C:\Data\Reports". If no ancestor exists, the path is
                ' dropped and only the key remains as the file name, as it does for a name with no
                ' folder.
                SharedFns.Split_PthFn(RptIParms.FileName, rptFN, rptKey) 'Separate out path and key
                'Check to see that the path exists; see if parent directory exists, etc (resolve "..\..")
                While rptFN.Length > 0 AndAlso Not Directory.Exists(rptFN)
                    ' GetParent returns Nothing at a drive root, which ends the climb with no
                    ' folder left.
                    If Directory.GetParent(rptFN) Is Nothing Then
                        rptFN = ""
                        Exit While
                    Else
                        rptFN = Directory.GetParent(rptFN).FullName
                    End If
                End While
                RptIParms.FileName = SharedFns.EndDelim(rptFN) & rptKey

                txt_Filename.Text = RptIParms.FileName

                ' The record description labels the count box, for example "Students:".
                lbl_Prt_1.Content = RptIParms.RecordDescrip & ":"
                Me.InvalidateVisual()
                ErrLocation = 11
                SafeNativeMethods.Do_Events()
                'Remove all other reports
                For indx = RptStuf.Open_IRpts.Count - 1 To 0 Step -1   'Process backwards to avoid skips
                    Dim irpt As GenericReport = RptStuf.Open_IRpts.Item(indx)
                    ' An odd Flags value, as PrtRpt_Closing leaves it, marks a report to be
                    ' dropped from the shared list unless it is the one being set up here.
                    If irpt.Flags Mod 2 = 1 Then
                        If strKey <> irpt.KeyName Then
                            RptStuf.Open_IRpts.Remove(RptStuf.Open_IRpts.Get_RptByKey(irpt.KeyName))
                        End If
                    End If
                    irpt = Nothing
                Next

                ErrLocation = 12
                SafeNativeMethods.Do_Events()
                ' Retrieves the data and returns the record count. A negative count blanks the
                ' box, and the Run button stays enabled for any count other than zero.
                lclnumRecs = RptIParms.RetrieveData(0)
                ErrLocation = 13
                If lclnumRecs < 0 Then
                    txt_RecCount.Text = ""
                Else
                    ' Grouped format, for example 1234567 shows as "1,234,567" and 0 shows as "0".
                    txt_RecCount.Text = lclnumRecs.ToString("#,###,##0")
                End If
                ErrLocation = 14
                cmd_RunRpt.IsEnabled = lclnumRecs <> 0

                ErrLocation = 15
                ' Runs automatically only when records exist. The last key is cleared first, and
                ' the click handler is called directly; it runs the report and then closes the
                ' window.
                If lclByPassDisplay AndAlso cmd_RunRpt.IsEnabled Then
                    ErrLocation = 16
                    txt_Copies.Text = RptIParms.NoCopies.ToString
                    lcl_LastKey = ""
                    cmd_RunRpt_Click(cmd_RunRpt, New System.EventArgs())
                End If
                ErrLocation = 17

            Catch ex As Exception
                ' Errors are shown only if the user has not cancelled, and the message includes
                ' the step number reached.
                If Not lcl_Cancelled Then errhdlr.HandleError(Error_Handler.ErrActions.DispMsg, _
                                                              235509, "Error setting up for report (location = " & ErrLocation.ToString & ")." _
                                                              , ex, "", "PrtRpt:Set_Report")
            Finally
                Cursor = System.Windows.Input.Cursors.Arrow
                ' Runs in every case, so a failed setup still restores the arrow cursor and allows
                ' the property to be set again.
                InProc = False
            End Try
        End Set
    End Property

    Public Property Student_Key As Integer
        Get
            Return lclStudent_Key
        End Get
        Set(value As Integer)
            lclStudent_Key = value
        End Set
    End Property


#End Region


    Private Sub cmd_AddAddr_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles cmd_AddAddr.Click
        ' A blank entry does nothing.
        Dim newName As String = txt_AddAddress.Text.Trim

        If newName.Length <> 0 Then
            Dim inLst As String
            Dim indx As Integer = 0
            ' Compares the new address against each entry after removing its bracketed label,
            ' ignoring case. For example, an entry "[School] X" blocks adding "x".
            For indx = 0 To disp_SL_Emails.Count - 1
                inLst = disp_SL_Emails(indx).Text
                inLst = RemoveLeaderText(inLst)
                If String.Compare(newName, inLst, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                    inLst = "This e-mail address is already in the list," & CRLF
                    inLst &= "so will not be added in again."
                    ShowMsg(inLst, "Duplicate E-mail")
                    Exit Sub
                End If
            Next

            ' New addresses go to the top of the list and are checked, so the next run includes
            ' them. They use the same first argument as the stored addresses in SetUp_Emails.
            If disp_SL_Emails.Count = 0 Then
                disp_SL_Emails.Add(New dispSimpleItem(4, newName, True))
            Else
                disp_SL_Emails.Insert(0, New dispSimpleItem(4, newName, True))
            End If
            disp_SL_Emails(0).IsChecked = True
        End If ' length <> 0
    End Sub
    Private Sub cmd_Browse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_Browse.Click
        ' Guards against a second dialog opening while one is already showing.
        Static InProc As Boolean

        If InProc Then Exit Sub
        Dim ext As String = ""
        Dim sPath As String = ""
        Dim sFN As String = ""
        Dim desc As String = ""

        Try
            InProc = True

            ' The filter and default extension follow the export-format radio buttons. When none
            ' of the six format buttons is checked, all files are offered.
            If Opt_Exts_0.IsChecked Then
                ext = ".rtf"
                desc = "Rich Text (*.rtf)|*.rtf"
            ElseIf Opt_Exts_1.IsChecked Then
                ext = ".txt"
                desc = "Text (*.txt)|*.txt"
            ElseIf Opt_Exts_2.IsChecked Then
                ext = ".htm"
                desc = "HTML (*.htm)|*.htm"
            ElseIf Opt_Exts_3.IsChecked Then
                ext = ".pdf"
                desc = "Adobe Acrobat (*.pdf)|*.pdf"
            ElseIf Opt_Exts_4.IsChecked Then
                ext = ".xls"
                desc = "Excel (*.xls)|*.xls"
            ElseIf Opt_Exts_5.IsChecked Then
                ext = ".tif"
                desc = "Tiff (*.tif)|*.tif"
            Else
                ext = ".*"
                desc = "All Files (*.*)|*.*"
            End If

            With New Microsoft.Win32.SaveFileDialog
                .DefaultExt = ext
                .Filter = desc
                .FilterIndex = 1
                .AddExtension = True
                .CheckFileExists = False
                .CheckPathExists = True
                .ValidateNames = True
                .Title = "Select Report File"

                ' ext is reused here to hold the current file name. An empty box, or a name with
                ' no folder, starts in the Reports folder under AppPath_data.
                ext = txt_Filename.Text.Trim
                If ext.Length = 0 Then
                    sPath = AppPath_data & "Reports\"
                    sFN = ""
                Else
                    SharedFns.Split_PthFn(ext, sPath, sFN)
                    If sPath.Length = 0 Then sPath = AppPath_data & "Reports\"
                End If
                .FileName = sFN
                ' A starting folder that no longer exists falls back to the process's current
                ' directory.
                If Directory.Exists(sPath) Then
                    .InitialDirectory = sPath
                Else
                    .InitialDirectory = SharedFns.EndDelim(System.Environment.CurrentDirectory)
                End If
                Dim dr As Nullable(Of Boolean) = .ShowDialog()
                ' ShowDialog returns a value whether the user saves or cancels. The box takes
                ' whatever non-blank file name the dialog holds when it closes.
                If dr.HasValue Then
                    If .FileName.Trim.Length > 0 Then txt_Filename.Text = .FileName
                End If
            End With
        Catch ex As Exception
            sFN = "There was an error when browsing for a filename." & CRLF
            sFN &= "Error: " & ex.Message
            ShowMsg(sFN, "Report Error")
        Finally
            InProc = False
        End Try

    End Sub

    Private Sub cmd_Browse_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_Browse.GotFocus
        DisplayInfo.Text = "Press this button to change the location the file will be saved and/or the file’s name."
    End Sub
    Private Sub cmd_Exit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_Exit.Click
        ' If a report is running, it is flagged cancelled, stopped through CancelAR and given a
        ' short delay before the window closes. Closing then releases RptIParms.
        If rptStarted Then
            lcl_Cancelled = True
            With RptIParms
                CancelAR(.ActiveReport)
                Share_Rpts.Delay(1)
            End With
        End If
        Me.Close()
    End Sub
    Private Sub cmd_Exit_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_Exit.GotFocus
        DisplayInfo.Text = ""
    End Sub

    Private Sub cmd_KeepRemv_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles cmd_KeepRemv.Click
        'Either save e-mail to use later, or remove it from list
        Dim ntry As String = txt_AddAddress.Text.Trim
        If ntry.Length <> 0 Then
            ' Stored addresses are kept in the user setting Email_List as one semicolon-separated
            ' string, which SetUp_Emails reads back on the next load.
            Dim nList As String = My.Settings.Email_List
            Dim btn As String = cmd_KeepRemv.Content.ToString
            ' The button caption doubles as its state. A caption starting with "Keep" stores the
            ' typed address; any other caption removes it. Each click flips the caption to offer
            ' the opposite action.
            If btn.StartsWith("Keep") Then
                cmd_KeepRemv.Content = "Remove this e-mail address from stored list"
                ' Contains tests for a substring of the whole stored string, so an address that is
                ' part of a longer stored one already counts as present and is not added.
                If Not nList.Contains(ntry) Then
                    If nList.Length > 0 AndAlso Not nList.EndsWith(";") Then nList &= ";"
                    nList &= ntry
                    My.Settings.Email_List = nList
                    disp_SL_Emails.Add(New dispSimpleItem(4, "[Stored] " & ntry, True))
                End If
            Else ' if Stored
                cmd_KeepRemv.Content = "Keep this e-mail address for future use"
                If nList.Contains(ntry) Then
                    ' Removes the address and closes the gap it leaves. For example, "a;b;c"
                    ' without "b" becomes "a;;c" and then "a;c". Removing "a" from "a;b" gives
                    ' ";b", and the next step turns that into "b".
                    nList = nList.Replace(ntry, "").Replace(";;", ";")
                    If nList.StartsWith(";") Then nList = (nList & " ").Substring(1).Trim
                    My.Settings.Email_List = nList
                    ntry = "[Stored] " & ntry
                    ' Only the entry labelled [Stored] is removed from the list view; the same
                    ' address under another label stays.
                    For indx = 0 To disp_SL_Emails.Count - 1
                        If disp_SL_Emails(indx).Text = ntry Then
                            disp_SL_Emails.RemoveAt(indx)
                            Exit Sub
                        End If
                    Next
                Else ' if in stored list
                    nList = "That e-mail address could not be found in the stored list."
                    ShowMsg(nList, "E-mail Not Found")
                End If ' if in stored list
            End If ' if Stored
        End If ' length <> 0
    End Sub

    Private Sub cmd_RunRpt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_RunRpt.Click
        ' Guards against a second run starting while one is being prepared, including a run
        ' started from Set_Report.
        Static InProc As Boolean

        Dim sPrivWho As String
        Dim sPrivWhy As String
        Dim prtName As String = ""

        If InProc Then Exit Sub
        Try
            InProc = True
            'Original code is set up to Retrieve Data while waiting for the report window to load
            '       in multi-threaded procedure
            'However, input parameters (Privacy panel) can be filled in WHILE report window
            '       is loading and retrieving - must postpone - be sure report data retrieval is complete

            lcl_Cancelled = False       ' Allow user to launch a report after they Cancelled one out

            ' Disk destination with the troubleshooting option writes the report's settings to a
            ' temporary file. The file is opened in Notepad and then deleted, and the handler
            ' returns without running the report.
            If Opt_Dest_2.IsChecked = True Then
                If Opt_Exts_7.IsChecked = True Then                         'Show report settings detail
                    Dim msg As String = "Checking Report Parameters" & CRLF
                    msg &= "Version: " & NA_Globals.VersionNo_exe & " as of " & NA_Globals.VersionDate_exe.ToString("MM/dd/yy") & CRLF & CRLF
                    With RptIParms
                        msg &= "Report Name: " & .ReportName & CRLF
                        msg &= "Report Type: " & CStr(.ReportType) & CRLF
                        msg &= "Short Description: " & .ShortDescrip & CRLF
                        msg &= "Subreport Number: " & CStr(.SubReportNo) & CRLF
                        msg &= "Report Title: " & .Title & CRLF
                        msg &= "Record Description: " & .RecordDescrip & CRLF
                        msg &= CRLF
                        msg &= "Destination: " & CStr(.Destination) & CRLF
                        msg &= "Export Format: " & CStr(.ExportFmt) & CRLF
                        msg &= "FileName: " & .FileName & CRLF
                        msg &= "Flags: " & CStr(.Flags) & CRLF
                        msg &= CRLF
                        msg &= "Main Table: " & .MainTable & CRLF
                        msg &= "Tables used: "
                        For indx As Integer = 0 To .TableList.Count - 1
                            If indx = 0 Then
                                msg &= .TableList(0)
                            Else
                                msg &= ", " & .TableList(indx)
                            End If
                        Next
                        msg &= CRLF
                        msg &= "SQL Select: " & SQL_Stmt_Get(RptIParms) & CRLF
                        msg &= "SQL Order By: " & .OrderBy & CRLF
                        msg &= CRLF
                        msg &= "SQL Statement(0): " & .GetSQLStatement(0) & CRLF
                        msg &= "SQL Statement(1): " & .GetSQLStatement(1) & CRLF
                        msg &= CRLF
                        msg &= "Body Text: " & .BodyText & CRLF
                        msg &= "Additional Info: " & .NameAddr & CRLF
                    End With
                    ' The temporary file name carries a timestamp to the second, for example
                    ' Rpt_240131_142530.tmp.
                    Dim outFN As String = RptStuf.AppPath_data & "Rpt_" & Date.Now.ToString("yyMMdd_HHmmss") & ".tmp"
                    Try
                        RptStuf.FileWrite(outFN, msg)
                        Interaction.Shell("notepad.exe " & outFN, AppWinStyle.NormalFocus, False)
                        Kill(outFN)
                    Catch ex As Exception
                        ' No code - just ignore error
                    End Try
                    Exit Sub
                End If
            End If

            ' Maps the destination radio buttons onto RptIParms.Destination. When none is checked,
            ' the report goes to the viewer.
            If Opt_Dest_0.IsChecked Then
                RptIParms.Destination = INAReport.INADestination.naViewer
            ElseIf Opt_Dest_1.IsChecked Then
                RptIParms.Destination = INAReport.INADestination.Printer
                ' Only the printer destination passes the chosen printer name to RunReport; the
                ' other destinations pass an empty name.
                prtName = pName
            ElseIf Opt_Dest_2.IsChecked Then
                RptIParms.Destination = INAReport.INADestination.ToDisk
                ' sPrivWho is borrowed here for the output file name. An empty box gets a
                ' timestamped name in the Reports folder, with no extension added.
                sPrivWho = txt_Filename.Text.Trim
                If sPrivWho.Length = 0 Then
                    sPrivWho = AppPath_data & "Reports\NA_Rpt_" & System.DateTime.Now.ToString("yy-MM-dd_HH-mm-ss")
                End If ' no filename specified - probably doesn't need to occur
                RptIParms.FileName = sPrivWho
                ' ExportFmt keeps its previous value when no format button is checked, including
                ' the troubleshooting option.
                If Opt_Exts_0.IsChecked Then
                    RptIParms.ExportFmt = INAReport.INARptFormat.Rtf
                ElseIf Opt_Exts_1.IsChecked Then
                    RptIParms.ExportFmt = INAReport.INARptFormat.Text
                ElseIf Opt_Exts_2.IsChecked Then
                    RptIParms.ExportFmt = INAReport.INARptFormat.Html
                ElseIf Opt_Exts_3.IsChecked Then
                    RptIParms.ExportFmt = INAReport.INARptFormat.Pdf
                ElseIf Opt_Exts_4.IsChecked Then
                    RptIParms.ExportFmt = INAReport.INARptFormat.Excel
                ElseIf Opt_Exts_5.IsChecked Then
                    RptIParms.ExportFmt = INAReport.INARptFormat.Tiff
                End If

            Else
                RptIParms.Destination = INAReport.INADestination.naViewer
            End If
            ' The criteria report rptCrit is merged with this report's data and runs first, with
            ' the same destination and format. A name with a dot past its first character gets
            ' "_crit" before the extension, for example out.pdf becomes out_crit.pdf. Otherwise
            ' rptCrit keeps its own file name.
            If chk_RptCrit.IsChecked Then
                Dim newpar As GenericReport = clsRptList.Get_RptByName("rptCrit")
                MergeRptData(newpar, RptIParms)
                newpar.Title = "Report Criteria: " & RptIParms.Title
                newpar.Destination = RptIParms.Destination
                newpar.ExportFmt = RptIParms.ExportFmt
                Dim pos As Integer = RptIParms.FileName.LastIndexOf(".")
                If pos > 0 Then
                    newpar.FileName = RptIParms.FileName.Substring(0, pos) & "_crit" & RptIParms.FileName.Substring(pos)
                End If
                RunReport(newpar, Me, lcl_Cancelled, prtName)
            End If

            ' Only a ReviewFlag of 1 requires a reviewer and a reason. Both are mandatory: a blank
            ' one shows a message, puts focus on its list and stops the run.
            If RptIParms.ReviewFlag = 1 Then
                sPrivWho = Share_Rpts.Get_Combined_Text(disp_SL_PrivWho, txt_PrivDoc_0)
                If sPrivWho.Length = 0 Then
                    ShowMsg("You must specify someone who will be viewing this report.", "Some Data Required")
                    lv_PrivDoc_0.Focus()
                    Exit Sub
                End If ' Validations & Automatic Fixes
                ' The reviewer is cut to 64 characters when the user changed it, or to 63 when
                ' untouched, so the "*" added below still fits in 64. For example, a 70-character
                ' default becomes 63 characters plus "*".
                If sPrivWho.Length > If(PrivChanged, 64, 63) Then
                    SoundBeep()
                    sPrivWho = sPrivWho.Substring(0, If(PrivChanged, 64, 63))
                End If
                sPrivWhy = Share_Rpts.Get_Combined_Text(disp_SL_PrivWhy, txt_PrivDoc_1)
                If sPrivWhy.Length = 0 Then
                    ShowMsg("You must specify a reason for generating this report.", "Some Data Required")
                    lv_PrivDoc_1.Focus()
                    Exit Sub
                End If ' Validations & Automatic Fixes
                ' The reason is cut to 254 characters, with a beep to tell the user.
                If sPrivWhy.Length > 254 Then
                    SoundBeep()
                    sPrivWhy = sPrivWhy.Substring(0, 254)
                End If
                ' The asterisk marks a reviewer taken from the defaults without any user change.
                If PrivChanged = False Then sPrivWho = sPrivWho & "*"
                RptIParms.ReviewWho = sPrivWho
                RptIParms.ReviewReason = sPrivWhy
            End If

            ' Add another window for IncompRecs to pick source table
            If RptIParms.ReportName = "IncompRecs" OrElse RptIParms.ReportName = "IncompCnts" Then
                ' IncompRecs and IncompCnts need a source table chosen in a modal window. Closing
                ' that window without OK stops the run.
                Dim IncompWin As New IncompRecs
                If RptIParms.ReportName = "IncompRecs" Then
                    IncompWin.RptType = "Recs"
                ElseIf RptIParms.ReportName = "IncompCnts" Then
                    IncompWin.RptType = "Cnts"
                End If
                Dim rVal As Nullable(Of Boolean) = IncompWin.ShowDialog
                If Not (rVal.HasValue AndAlso rVal.Value) Then Exit Sub
            ElseIf RptIParms.ReportName = "CntsList" OrElse RptIParms.ReportName = "CntsListSI" Then
                ' CntsList and CntsListSI ask which list to count through a modal PickList. The
                ' choice comes back through the CntsList or CntsListSI user setting, read just
                ' below.
                Dim winVis As New PickList
                Dim ExtraTbl As String = ""
                winVis.ReportNo = If(RptIParms.ReportName = "CntsListSI", 10, 0)
                Dim rsltVis As Nullable(Of Boolean) = winVis.ShowDialog()   'Modal
                If Not (rsltVis.HasValue AndAlso rsltVis.Value) Then Exit Sub
                If RptIParms.ReportName = "CntsList" Then
                    RptIParms.SubReportNo = 0
                    sPrivWho = My.Settings.CntsList.ToUpper
                    ' Each choice sets the wording put into the title and the table the counts
                    ' need. An unrecognised value counts interventions from Visit_Log.
                    Select Case sPrivWho
                        Case "OBSERVATIONS" : sPrivWhy = "Observations" : ExtraTbl = "Visit_Log"
                        Case "EXPLANATIONS" : sPrivWhy = "Student's Explanations" : ExtraTbl = "Visit_Log"
                        Case "VISITTYPES" : sPrivWhy = "Visit Types" : ExtraTbl = "Visit_Log"
                        Case "CONTACTED" : sPrivWhy = "Contacted" : ExtraTbl = "Visit_Log"
                        Case "RELEASETO" : sPrivWhy = "Released to" : ExtraTbl = "Visit_Log"
                        Case "RESULTS" : sPrivWhy = "Results" : ExtraTbl = "Visit_Log"
                        Case "REFERRINGTEACHER" : sPrivWhy = "Referring Teacher" : ExtraTbl = "Visit_Log"
                        Case "STUDENTCOUNTS" : sPrivWhy = "Student Counts" : ExtraTbl = "Visit_Log"
                        Case "PRIVACYREASONS" : sPrivWhy = "Privacy Reasons" : ExtraTbl = "Visit_Review"
                        Case "PRIVACYVIEWER" : sPrivWhy = "Privacy Viewer" : ExtraTbl = "Visit_Review"
                        Case Else : sPrivWhy = "Interventions" : ExtraTbl = "Visit_Log"
                    End Select
                    ' Only a title containing "Counts: Visit Details" changes, for example to
                    ' "Counts: Results".
                    RptIParms.Title = RptIParms.Title.Replace("Counts: Visit Details", "Counts: " & sPrivWhy)
                ElseIf RptIParms.ReportName = "CntsListSI" Then
                    RptIParms.SubReportNo = 10
                    sPrivWho = My.Settings.CntsListSI.ToUpper
                    Select Case sPrivWho
                        Case "ALERTS", "ALLERGIES" : sPrivWhy = "Alerts" : ExtraTbl = "AlertGeneral"
                        Case "CONTACT TYPES" : sPrivWhy = "Contact Types" : ExtraTbl = "Contact_Keys"
                        Case "SCREENING TYPES" : sPrivWhy = "Screening Types" : ExtraTbl = "Screenings"
                        ' The custom lists need no extra table, so ExtraTbl stays empty and the
                        ' FROM clause is left unchanged.
                        Case "CUSTOMLIST1" : sPrivWhy = "List 1"
                        Case "CUSTOMLIST2" : sPrivWhy = "List 2"
                        Case "CUSTOMLIST3" : sPrivWhy = "List 3"
                        Case "CUSTOMLIST4" : sPrivWhy = "List 4"
                        Case "EAP_IHP" : sPrivWhy = "EAP/IHP" : ExtraTbl = "IHPs"
                        Case Else : sPrivWhy = "Alerts" : ExtraTbl = "AlertGeneral"
                    End Select
                    RptIParms.Title = RptIParms.Title.Replace("Counts: Visit Details", "Counts: " & sPrivWhy)
                End If
                ' A needed table missing from TableList is added, and the FROM clause is rebuilt
                ' from the whole list so the query can reach it.
                If ExtraTbl.Length > 0 AndAlso Not RptIParms.TableList.Contains(ExtraTbl) Then
                    Dim lclSQL As New clsSQL_Tables
                    RptIParms.TableList.Add(ExtraTbl)
                    RptIParms.sqlClause_From = lclSQL.Build_SQL_FromClause(RptIParms.TableList)
                End If ' Add another table
            End If
            ' Send a copy of a report out as an e-mail
            Dim emFrom As String = lbl_emFrom.Content.ToString.Replace("From:", "").Trim
            Dim emList As String = ""
            Dim emSubject As String = ""
            Dim emFN As String = ""
            Dim emBody As String = "Please see the attached document relating to your child."
            ' Checked addresses are joined with "; " after their bracketed labels are removed.
            If emFrom.Length > 0 AndAlso exp_Email.Visibility = Visibility.Visible Then
                emList = ""
                For indx = 0 To disp_SL_Emails.Count - 1
                    If disp_SL_Emails(indx).IsChecked Then
                        If emList.Length > 0 Then emList &= "; "
                        sPrivWho = disp_SL_Emails(indx).Text
                        sPrivWho = RemoveLeaderText(sPrivWho)
                        emList &= sPrivWho
                    End If
                Next
                ' A subject, body and attachment are prepared only when at least one address is
                ' checked and a student is set. A blank subject gets a default line.
                If emList.Length > 0 AndAlso lclStudent_Key > 0 Then
                    emSubject = txt_SubjectLine.Text.Trim
                    If emSubject.Length = 0 Then emSubject = "Report from School Health Clinic"
                    Dim stud As New Students
                    ' Bookmarks in the RTF body are filled from the student's record, or from a
                    ' blank Student when the lookup finds no student.
                    emBody = CntrlHelpers.GetRTF(rtb_EmailBody)
                    If stud.Get_Students(lclStudent_Key) >= 1 Then
                        emBody = Share_Rpts.ReplaceBookmarks(emBody, stud(0))
                    Else
                        emBody = Share_Rpts.ReplaceBookmarks(emBody, New Student)
                    End If
                    ' A disk export is attached as it is. Otherwise the report is also exported,
                    ' as HTML or PDF according to the e-mail option, to a timestamped file in the
                    ' Reports folder, or in the current directory when that folder is missing.
                    If RptIParms.Destination = INAReport.INADestination.ToDisk Then            ' attach this file
                        emFN = RptIParms.FileName.Trim
                    Else
                        emFN = RptStuf.AppPath_data & "Reports\"
                        If Not Directory.Exists(emFN) Then
                            emFN = System.IO.Directory.GetCurrentDirectory()
                            emFN = SharedFns.EndDelim(emFN)
                        End If
                        emFN &= "NA_Rpt_" & System.DateTime.Now.ToString("yy-MM-dd_HH-mm-ss")

                        If Opt_Email_HTML.IsChecked Then
                            RptIParms.ExportFmt = INAReport.INARptFormat.Html
                            emFN = emFN & ".HTML"
                        Else
                            RptIParms.ExportFmt = INAReport.INARptFormat.Pdf
                            emFN = emFN & ".PDF"
                        End If
                        RptIParms.FileName = emFN
                        ' Or adds the disk destination to the chosen one, so the viewer or printer
                        ' output still happens alongside the export.
                        RptIParms.Destination = RptIParms.Destination Or INAReport.INADestination.ToDisk
                    End If ' attach this file
                End If ' valid e-mail address
            End If ' has sender e-mail

            ' The flat-file option counts only while its check box is shown.
            RptIParms.createFlatFile = If(chk_FlatFile.IsVisible, chk_FlatFile.IsChecked, False).Value

            ' Prep2Run must come before RunReport. It sets rptStarted, which lets Exit cancel the
            ' run, and it collapses the window to the progress bar.
            Prep2Run()
            RunReport(RptIParms, Me, lcl_Cancelled, prtName)
            ' Send an e-mail to the selected individuals
            If emList.Length > 0 AndAlso emFN.Length > 0 AndAlso File.Exists(emFN) Then
                SendEmail(emFrom, emList, emSubject, emFN, emBody)
            End If
            SafeNativeMethods.Do_Events()
            ' Closing through the Exit handler also cancels the report if it is still flagged as
            ' started.
            cmd_Exit_Click(eventSender, eventArgs)
        Catch ex As Exception
            ' After a cancel, errors from the interrupted run are not shown.
            If lcl_Cancelled Then Exit Sub
            ShowMsg("There was an error when preparing this report for printing." & CRLF & "Error: " & ex.Message, "Report Error")
        Finally
            InProc = False
        End Try
    End Sub
    Private Sub cmd_RunRpt_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_RunRpt.GotFocus
        DisplayInfo.Text = ""
    End Sub

    Private Sub cmd_Setup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_Setup.Click
        Static InProc As Boolean
        If InProc Then Exit Sub
        InProc = True

        Try
            Dim lclCopies As Integer
            ' Prefixing "0" makes an empty box read as 0. The value is then clamped to 1 through
            ' 99, so an empty box gives 1 and "150" gives 99.
            If IsNumeric("0" & txt_Copies.Text) Then lclCopies = CInt("0" & txt_Copies.Text) Else lclCopies = 1
            If lclCopies < 1 Then lclCopies = 1
            If lclCopies > 99 Then lclCopies = 99


            ' The copy count is clamped again after the dialog, and the chosen printer name is
            ' kept for RunReport. Errors from the dialog are shown in a message box.
            With New System.Windows.Forms.PrintDialog
                .PrinterSettings.Copies = CShort(lclCopies)
                .AllowSomePages = False
                .AllowSelection = False

                Try
                    .ShowDialog()
                    lclCopies = .PrinterSettings.Copies
                    If lclCopies < 1 Then lclCopies = 1
                    If lclCopies > 99 Then lclCopies = 99
                    ' Check to reduce copies
                    txt_Copies.Text = lclCopies.ToString
                    pName = .PrinterSettings.PrinterName
                Catch ex As Exception
                    ShowMsg("Problem Opening Printer Setup dialog box." & CRLF & "Eror: " & ex.Message, "System Error")
                End Try
            End With
        Catch ex As Exception
            ' Do nothing 
        Finally
            InProc = False
        End Try
    End Sub
    Private Sub cmd_Setup_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_Setup.GotFocus
        DisplayInfo.Text = ""
    End Sub

#Region "Listview Events"
    ''' <summary>
    ''' Shared click handler for the list views. A column-header click sorts. A check-box click
    ''' re-sorts the list so checked items move; for the privacy lists it also records a user
    ''' change.
    ''' </summary>
    Private Sub Listview_Click(ByVal sender As Object, e As System.Windows.RoutedEventArgs)
        e.Handled = True
        If e.Source Is Nothing Then Exit Sub
        ' The original source's type name tells a header click apart from a check-box click.
        Dim typ As String = e.OriginalSource.GetType.ToString
        If typ.EndsWith("GridViewColumnHeader") Then
            ListViewSort(sender, e)
        ElseIf typ.EndsWith("CheckBox") Then
            typ = CType(sender, ListView).Name
            Select Case typ
                Case "lv_PrivDoc_0"
                    PrivChanged = True
                    lv_Sort(lv_PrivDoc_0, "Just_re-Sort")
                Case "lv_PrivDoc_1"
                    PrivChanged = True
                    lv_Sort(lv_PrivDoc_1, "Just_re-Sort")
                ' Clicking an address's check box copies the address, without its label, into the
                ' entry box. The Keep/Remove caption is set to match whether the address is a
                ' stored one.
                Case "lv_Emails"
                    Dim addrTxt As String = CType(e.OriginalSource, CheckBox).Content.ToString.Trim
                    If addrTxt.StartsWith("[Stored]") Then
                        cmd_KeepRemv.Content = "Remove this e-mail address from stored list"
                    Else
                        cmd_KeepRemv.Content = "Keep this e-mail address for future use"
                    End If
                    addrTxt = RemoveLeaderText(addrTxt)
                    txt_AddAddress.Text = addrTxt
                    lv_Sort(lv_Emails, "Just_re-Sort")
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Forwards a header click to the column overload of lv_Sort. It returns quietly when the
    ''' source is not a header or the sender is not a list view.
    ''' </summary>
    Public Sub ListViewSort(sender As Object, e As System.Windows.RoutedEventArgs)
        If e IsNot Nothing Then
            Dim column As GridViewColumnHeader = TryCast(e.OriginalSource, GridViewColumnHeader)
            If column IsNot Nothing Then
                Dim lv As ListView = TryCast(sender, ListView)
                If lv IsNot Nothing Then
                    lv_Sort(lv, column)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Space toggles the check on the selected, enabled item of either privacy list and re-sorts
    ''' it. Tab is remembered for the lost-focus handler. Other keys go to the shared navigation
    ''' handler.
    ''' </summary>
    Private Sub lv_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles lv_PrivDoc_0.PreviewKeyDown, lv_PrivDoc_1.PreviewKeyDown
        If e.Key = Key.Space Then
            e.Handled = True
            Select Case CType(sender, ListView).Name
                Case "lv_PrivDoc_0"
                    If lv_PrivDoc_0.SelectedIndex > -1 Then
                        With CType(lv_PrivDoc_0.SelectedItem, dispSimpleItem)
                            If Not .IsEnabled Then Exit Sub
                            .IsChecked = Not .IsChecked
                        End With
                        PrivChanged = True
                        lv_Sort(lv_PrivDoc_0, "Just_re-Sort")
                    End If
                Case "lv_PrivDoc_1"
                    If lv_PrivDoc_1.SelectedIndex > -1 Then
                        With CType(lv_PrivDoc_1.SelectedItem, dispSimpleItem)
                            If Not .IsEnabled Then Exit Sub
                            .IsChecked = Not .IsChecked
                        End With
                        PrivChanged = True
                        lv_Sort(lv_PrivDoc_1, "Just_re-Sort")
                    End If
            End Select
            lvTabWasLastKey = False
        ElseIf e.Key = Key.Tab Then
            lvTabWasLastKey = True
        Else
            lvTabWasLastKey = False
            Share_Rpts.lv_Process_NavigationKeys(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' Keeps focus inside a privacy list unless Tab was just pressed or lv_HasLostFocus allows
    ''' leaving. On leaving, the list scrolls to its top. Tab then moves to the matching text box,
    ''' while Shift+Tab goes to the previous control.
    ''' </summary>
    Private Sub lv_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles lv_PrivDoc_0.PreviewLostKeyboardFocus, lv_PrivDoc_1.PreviewLostKeyboardFocus
        Static InProc As Boolean
        If InProc Then Exit Sub
        InProc = True
        Try
            If Not lvTabWasLastKey AndAlso Not Share_Rpts.lv_HasLostFocus(sender, e) Then
                e.Handled = True
            Else
                Dim lv As ListView = TryCast(sender, ListView)
                If lv IsNot Nothing Then
                    Share_Rpts.lv_Scroll2Index(lv, 0)
                    If lvTabWasLastKey Then
                        If e.KeyboardDevice.Modifiers = ModifierKeys.Shift Then
                            lv.MoveFocus(New System.Windows.Input.TraversalRequest(FocusNavigationDirection.Previous))
                        Else
                            Select Case lv.Name
                                Case "lv_PrivDoc_0" : txt_PrivDoc_0.Focus()
                                Case "lv_PrivDoc_1" : txt_PrivDoc_1.Focus()
                            End Select
                        End If
                        e.Handled = True
                    End If
                End If ' ListView
            End If
            lvTabWasLastKey = False
        Catch ex As Exception
        Finally
            InProc = False
        End Try
    End Sub
    Private Sub lv_PrivDoc_0_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles lv_PrivDoc_0.GotFocus
        DisplayInfo.Text = "Select who will view this report; check off as many as needed."
        ' Selecting the first item gives Space an item to toggle as soon as the list gains focus.
        If lv_PrivDoc_0.Items.Count > 0 Then lv_PrivDoc_0.SelectedIndex = 0
    End Sub
    Private Sub lv_PrivDoc_1_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles lv_PrivDoc_1.GotFocus
        DisplayInfo.Text = "Select reason(s) why this report is being generated."
        If lv_PrivDoc_1.Items.Count > 0 Then lv_PrivDoc_1.SelectedIndex = 0
    End Sub
    Private Sub lv_PrivDoc_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles lv_PrivDoc_0.SelectionChanged, lv_PrivDoc_1.SelectionChanged
        ' Any selection change counts as a user change, including arrow-key moves. Set_Report
        ' resets the flag after binding, because binding also raises this event.
        PrivChanged = True
    End Sub
    ''' <summary>
    ''' Sorts by the clicked header and keeps each list view's current header and arrow adorner in
    ''' the shared CntrlHelpers dictionaries. The next direction comes from the arrow last shown on
    ''' this list view, whichever column it was on.
    ''' </summary>
    Public Sub lv_Sort(ByRef lv As ListView, ByRef column As GridViewColumnHeader)
        Dim fld_nm As String
        ' A header without a display binding sorts on the item's Text property.
        If column.Column Is Nothing OrElse column.Column.DisplayMemberBinding Is Nothing Then
            fld_nm = "Text"
        Else
            fld_nm = CType(column.Column.DisplayMemberBinding, System.Windows.Data.Binding).Path.Path
        End If

        ' Static dictionary to remember which GridViewColumnHeader is currently sorted for each ListView
        If CntrlHelpers.sortColumns.Count = 0 OrElse Not CntrlHelpers.sortColumns.ContainsKey(lv) Then CntrlHelpers.sortColumns.Add(lv, Nothing)
        If CntrlHelpers.sortAdorners.Count = 0 OrElse Not CntrlHelpers.sortAdorners.ContainsKey(lv) Then CntrlHelpers.sortAdorners.Add(lv, Nothing)

        ' Remove arrow from previously sorted column
        If CntrlHelpers.sortColumns(lv) IsNot Nothing AndAlso CntrlHelpers.sortAdorners(lv) IsNot Nothing Then
            AdornerLayer.GetAdornerLayer(CntrlHelpers.sortColumns(lv)).Remove(CntrlHelpers.sortAdorners(lv))
        End If
        lv.Items.SortDescriptions.Clear()

        CntrlHelpers.sortColumns(lv) = column
        Dim newDir As System.ComponentModel.ListSortDirection
        ' Sort the rows
        If CntrlHelpers.sortAdorners(lv) Is Nothing Then                                                                'Column has no arrow
            newDir = System.ComponentModel.ListSortDirection.Ascending
        ElseIf CntrlHelpers.sortAdorners(lv).Direction = System.ComponentModel.ListSortDirection.Ascending Then         'Column now has up arrow
            newDir = System.ComponentModel.ListSortDirection.Descending
        ElseIf CntrlHelpers.sortAdorners(lv).Direction = System.ComponentModel.ListSortDirection.Descending Then        'Column now has down arrow
            ' Remove arrow
            CntrlHelpers.sortAdorners(lv) = Nothing
            ' The descending step turns sorting off. The arrow has been removed and the sort
            ' descriptions cleared, so the list goes back to its unsorted order.
            Return
        End If

        ' A Tag names a property that is sorted descending ahead of the column. Otherwise a
        ' dispSimpleList source puts selected items first.
        If lv.Tag IsNot Nothing AndAlso lv.Tag.ToString.Length > 0 Then
            lv.Items.SortDescriptions.Add(New SortDescription(lv.Tag.ToString, System.ComponentModel.ListSortDirection.Descending))
        ElseIf lv.ItemsSource.ToString.EndsWith("dispSimpleList") Then
            lv.Items.SortDescriptions.Add(New SortDescription("IsSelected", System.ComponentModel.ListSortDirection.Descending))
        End If

        CntrlHelpers.sortAdorners(lv) = New SortAdorner(CntrlHelpers.sortColumns(lv), newDir)            'Add arrow
        AdornerLayer.GetAdornerLayer(CntrlHelpers.sortColumns(lv)).Add(CntrlHelpers.sortAdorners(lv))

        ' Added last, so the clicked column only orders items that tie on the Tag or selection
        ' key.
        lv.Items.SortDescriptions.Add(New SortDescription(fld_nm, newDir))
        lv.Items.Refresh()
    End Sub
    ''' <summary>
    ''' An empty field clears sorting. "Just_re-Sort" re-applies the current sort descriptions so
    ''' changed check marks are reordered. The view is then refreshed, and the source list is sorted
    ''' by checked state through IdispList.
    ''' </summary>
    Public Sub lv_Sort(ByRef lv As ListView, ByRef fld As String)
        If fld.Length = 0 Then
            lv.Items.SortDescriptions.Clear()
        ElseIf fld = "Just_re-Sort" Then
            ' Use this code to re-sort items currently in the list when check status is changed
            Dim currentSort As New SortDescriptionCollection
            If lv.Items.SortDescriptions.Count > 0 Then
                For indx = 0 To lv.Items.SortDescriptions.Count - 1
                    currentSort.Add(lv.Items.SortDescriptions(indx))
                Next
            Else
                ' With no current sort, a list with no Tag whose source is not a dispSimpleList is
                ' left as it is.
                If lv.Tag Is Nothing OrElse lv.Tag.ToString.Length = 0 Then
                    If Not lv.ItemsSource.ToString.EndsWith("dispSimpleList") Then Exit Sub
                End If
            End If ' no current sort description
            lv.Items.SortDescriptions.Clear()
            For indx = 0 To currentSort.Count - 1
                lv.Items.SortDescriptions.Add(currentSort(indx))
            Next
        End If ' no sortdescr
        lv.Items.Refresh()
        ' The cast requires the bound source to implement IdispList.
        CType(lv.ItemsSource, IdispList).SortByChecked()
    End Sub

#End Region

    Private Sub opt_Dest_Checked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Opt_Dest_2.Checked, Opt_Dest_1.Checked, Opt_Dest_0.Checked
        If Not StartUp_ShutDown Then
            With CType(eventSender, RadioButton)
                If .IsChecked Then
                    ' The last character of the button name gives the destination: 0 for screen, 1
                    ' for printer, 2 for disk.
                    Dim typ As String = .Name.Substring(.Name.Length - 1)
                    Dim rptNo As Integer = CInt(typ)
                    Dim bln As Boolean
                    ' The file name box and Browse are editable only for disk output, and printer
                    ' setup is enabled only for printer output.
                    bln = rptNo < 2
                    txt_Filename.IsReadOnly = bln
                    cmd_Browse.IsEnabled = Not bln
                    cmd_Setup.IsEnabled = rptNo = 1                             ' Only allow Printer selection 
                    If rptNo = 1 Then                                           ' if change to Print
                        ' Choosing the printer takes the default printer, and opens printer setup
                        ' when there is no default.
                        pName = GetDefaultPrinter.Trim
                        If pName.Length = 0 Then cmd_Setup_Click("", New System.EventArgs())
                    End If
                    If Not bln Then                                             ' if not display,
                        ' Switching to disk with an empty name box fills in the Reports folder,
                        ' but only if that folder exists.
                        If txt_Filename.Text.Trim.Length = 0 Then               ' and if no filename has been entered
                            typ = RptStuf.AppPath_data & "Reports\"
                            If Directory.Exists(typ) Then txt_Filename.Text = typ
                        End If
                    End If

                End If ' IsChecked
            End With
        End If
    End Sub
    Private Sub opt_Dest_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Opt_Dest_2.GotFocus, Opt_Dest_1.GotFocus, Opt_Dest_0.GotFocus
        If StartUp_ShutDown Then Exit Sub
        Dim cur_ctl As RadioButton = Nothing
        ' ResolveControlIndex gives the button's index. An index of -1, or a disabled button,
        ' shows no hint.
        Dim indx As Integer = Share_Rpts.ResolveControlIndex(eventSender, cur_ctl)
        If indx = -1 OrElse Not cur_ctl.IsEnabled Then Exit Sub
        Select Case indx
            Case 0 : DisplayInfo.Text = "Display the report on the screen; may be printed after viewing."
            Case 1 : DisplayInfo.Text = "Send the report directly to the printer without viewing (not recommended)."
            Case 2 : DisplayInfo.Text = "Save the report in a different format instead of viewing it on the screen."
        End Select
    End Sub

    Private Sub Opt_Exts_Checked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Opt_Exts_7.Checked, Opt_Exts_5.Checked, Opt_Exts_4.Checked, Opt_Exts_3.Checked, Opt_Exts_2.Checked, Opt_Exts_0.Checked, Opt_Exts_1.Checked
        If Not StartUp_ShutDown Then
            Dim cntrl As RadioButton = CType(eventSender, RadioButton)
            Dim rptNo As Integer = CInt(cntrl.Name.Substring(cntrl.Name.Length - 1))

            If cntrl.IsChecked Then
                Dim ext As String
                Dim rptFN As String = ""
                Dim fn As String = ""
                'Set action radio button
                Opt_Dest_2.IsChecked = True
                ' The troubleshooting option, 7, needs no file name and only enables Run.
                If rptNo <> 7 Then
                    ext = txt_Filename.Text
                    ' With no file name typed, there is nothing to re-extend, so the handler
                    ' stops.
                    If ext.Length = 0 Then Exit Sub
                    Split_FnExt(ext, rptFN, fn)
                End If

                Select Case rptNo
                    Case 0 : ext = "rtf"
                    Case 1 : ext = "txt"
                    Case 2 : ext = "htm"
                    Case 3 : ext = "pdf"
                    Case 4 : ext = "xls"
                    Case 5 : ext = "tif"
                    Case 7 : cmd_RunRpt.IsEnabled = True : Exit Sub
                    ' Any other index, such as 6, falls back to PDF.
                    Case Else : ext = "pdf"
                End Select
                'Replace text in file name with new extension

                txt_Filename.Text = rptFN & "." & ext
                ' Handle the case where the only report has already been run since the
                '   program was started (in this instance)
                If txt_RecCount.Text.Trim = "0" Then
                    cmd_RunRpt.IsEnabled = False
                End If
            End If ' I'm checked
        End If ' I'm not being loaded
    End Sub
    Private Sub Opt_Exts_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Opt_Exts_7.GotFocus, Opt_Exts_5.GotFocus, Opt_Exts_4.GotFocus, Opt_Exts_3.GotFocus, Opt_Exts_2.GotFocus, Opt_Exts_0.GotFocus, Opt_Exts_1.GotFocus
        If StartUp_ShutDown Then Exit Sub
        Dim cur_ctl As RadioButton = Nothing
        Dim indx As Integer = Share_Rpts.ResolveControlIndex(eventSender, cur_ctl)
        If indx = -1 Then Exit Sub
        Select Case indx
            Case 0 : DisplayInfo.Text = "Creates a file that can be opened by most word processors."
            Case 1 : DisplayInfo.Text = "Creates a file in a very basic format; suitable for emails."
            Case 2 : DisplayInfo.Text = "Creates a file in the format used by browsers."
            Case 3 : DisplayInfo.Text = "Creates a file in the Adobe Acrobat (pdf) format."
            Case 4 : DisplayInfo.Text = "Creates a file in the Microsoft Excel (xls) format."
            Case 5 : DisplayInfo.Text = "Creates a file in the Tiff (tif) format."
            ' Index 6 has no hint.
            Case 6
            Case 7 : DisplayInfo.Text = "Creates a file for use by the software company for troubleshooting"
        End Select
    End Sub

    Private Sub rtb_EmailBody_GotFocus(eventSender As Object, eventArgs As System.EventArgs) Handles rtb_EmailBody.GotFocus
        DisplayInfo.Text = "You may edit this text, which will appear as the body of the e-mail."
    End Sub
    Private Sub txt_MouseUp(sender As Object, e As System.Windows.DependencyPropertyChangedEventArgs) Handles txt_RptTitle.IsMouseCaptureWithinChanged, txt_RecCount.IsMouseCaptureWithinChanged, txt_Filename.IsMouseCaptureWithinChanged, txt_Copies.IsMouseCaptureWithinChanged, txt_SubjectLine.IsMouseCaptureWithinChanged, txt_PrivDoc_1.IsMouseCaptureWithinChanged, txt_PrivDoc_0.IsMouseCaptureWithinChanged, txt_AddAddress.IsMouseCaptureWithinChanged
        ' Fires when mouse capture enters or leaves any of these text boxes, and passes the box to
        ' the shared click handler.
        Share_Rpts.MouseClickInTextbox(CType(sender, TextBox))
    End Sub

    Private Sub txt_AddAddress_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles txt_AddAddress.GotFocus
        DisplayInfo.Text = "Enter additional e-mail addresses here."
        SharedFns.SelText(txt_AddAddress)
    End Sub
    Private Sub txt_AddAddress_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_AddAddress.PreviewLostKeyboardFocus
        Dim newName As String = txt_AddAddress.Text.Trim
        ' A non-empty address that fails validation keeps focus in the box. An empty box may be
        ' left.
        If newName.Length > 0 AndAlso Not Share_Rpts.Is_Valid_EmailAddress(newName) Then
            ShowMsg("Please enter a valid E-mail address.", "Invalid E-mail Address")
            e.Handled = True
            txt_AddAddress.Focus()
        End If
    End Sub
    Private Sub txt_AddAddress_PreviewTextInput(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles txt_AddAddress.PreviewTextInput
        SharedFns.ChkKeyPress(e, txt_AddAddress, NA_DataTypes.dattyp_anycase, "")
        ' Any typing makes the button offer to keep the new address.
        cmd_KeepRemv.Content = "Keep this e-mail address for future use"
    End Sub


    Private Sub txt_Copies_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txt_Copies.GotFocus
        DisplayInfo.Text = "Enter the number of copies to be printed."
        SharedFns.SelText(txt_Copies)
    End Sub
    Private Sub txt_Copies_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_Copies.PreviewLostKeyboardFocus
        ' ***************************************
        ' txt_Copies_Validating event - Validates and updates
        '       to the report parameters object
        ' ***************************************
        Dim rslt As String = ""
        Dim newval As String
        newval = txt_Copies.Text.Trim
        ' Input must be numeric, with 0 read as 1, and must fall between 1 and 99. A valid value
        ' is written back and stored in NoCopies; otherwise the error is shown and focus stays.
        ' For example, "0" becomes 1, while "150" fails the range check.
        If ChkDataType(NA_DataTypes.dattyp_Numeric, newval, rslt) Then
            Dim nv As Integer = ParseInt(newval)
            If nv = 0 Then nv = 1
            If ChkNumericRange(nv, 1, 99, rslt) Then
                txt_Copies.Text = nv.ToString
                RptIParms.NoCopies = nv
                Set4Error(txt_Copies, "")
                Exit Sub
            End If
        End If
        Set4Error(txt_Copies, rslt)
        e.Handled = True
    End Sub
    Private Sub txt_Copies_PreviewTextInput(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles txt_Copies.PreviewTextInput
        SharedFns.ChkKeyPress(e, txt_Copies, NA_DataTypes.dattyp_Numeric, "")
    End Sub

    Private Sub txt_Filename_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txt_Filename.GotFocus
        DisplayInfo.Text = "This shows where the report will be saved and its default name."
        SharedFns.SelText(txt_Filename)
    End Sub
    Private Sub txt_Filename_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_Filename.PreviewLostKeyboardFocus
        Dim fs As String
        Dim fnm As String = ""
        Dim ext As String = ""

        ' Checked only while the box is editable, which happens with the disk destination.
        If Not txt_Filename.IsReadOnly Then
            fs = txt_Filename.Text.Trim
            If fs.Length = 0 Then               ' blank filename
                Set4Error(txt_Filename, "")
                Exit Sub
            End If

            Split_FnExt(fs, fnm, ext)
            ' A name without an extension gets one from the format buttons, or "htm" when none is
            ' checked. For example, "out" with PDF chosen becomes "out.pdf".
            If ext.Length = 0 Then
                If Opt_Exts_0.IsChecked Then             'Extension
                    ext = "rtf"
                ElseIf Opt_Exts_1.IsChecked Then
                    ext = "txt"
                ElseIf Opt_Exts_2.IsChecked Then
                    ext = "htm"
                ElseIf Opt_Exts_3.IsChecked Then
                    ext = "pdf"
                ElseIf Opt_Exts_4.IsChecked Then
                    ext = "xls"
                ElseIf Opt_Exts_5.IsChecked Then
                    ext = "tif"
                Else
                    ext = "htm"
                End If
                fs = fnm & "." & ext
                txt_Filename.Text = fs
            End If

            Split_PthFn(fs, fnm, ext)

            ' A name with no folder passes. A folder that does not exist shows an error and keeps
            ' focus in the box.
            If fnm.Length = 0 Then
                fs = ""
            ElseIf Not Directory.Exists(fnm) Then        'Path does not exist
                fs = "Please enter a valid path for the file."
                e.Handled = True
            Else
                fs = ""
            End If
            Set4Error(txt_Filename, fs)
        End If
    End Sub
    Private Sub txt_Filename_PreviewTextInput(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles txt_Filename.PreviewTextInput
        SharedFns.ChkKeyPress(e, txt_Filename, NA_DataTypes.dattyp_valid_file, "")
    End Sub

    Private Sub txt_PrivDoc_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txt_PrivDoc_0.TextChanged, txt_PrivDoc_1.TextChanged
        ' Typing in either privacy box counts as a user change, so no asterisk is added at run
        ' time.
        PrivChanged = True
    End Sub
    Private Sub txt_PrivDoc_0_GotFocus(eventSender As Object, eventArgs As System.EventArgs) Handles txt_PrivDoc_0.GotFocus
        DisplayInfo.Text = "If needed, enter more details about who will view this report."
    End Sub
    Private Sub txt_PrivDoc_0_PreviewTextInput(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles txt_PrivDoc_0.PreviewTextInput
        SharedFns.ChkKeyPress(e, txt_PrivDoc_0, NA_DataTypes.dattyp_valid_file, "")

    End Sub
    Private Sub txt_PrivDoc_1_GotFocus(eventSender As Object, eventArgs As System.EventArgs) Handles txt_PrivDoc_1.GotFocus
        DisplayInfo.Text = "If needed, enter more details about why this report is being generated."
    End Sub
    Private Sub txt_PrivDoc_1_PreviewTextInput(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles txt_PrivDoc_1.PreviewTextInput
        SharedFns.ChkKeyPress(e, txt_PrivDoc_1, NA_DataTypes.dattyp_valid_file, "")
    End Sub

    Private Sub txt_RecCount_GotFocus(eventSender As Object, eventArgs As System.EventArgs) Handles txt_RecCount.GotFocus
        DisplayInfo.Text = "Displays the number of records checked to create this report."
    End Sub

    Private Sub txt_RptTitle_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txt_RptTitle.GotFocus
        DisplayInfo.Text = "Change this report’s title as needed."
        SharedFns.SelText(txt_RptTitle)
    End Sub
    Private Sub txt_RptTitle_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_RptTitle.PreviewLostKeyboardFocus
        ' The typed title is copied into the report when the box loses focus, so RunReport prints
        ' it.
        If RptIParms IsNot Nothing AndAlso RptIParms.Title IsNot Nothing Then
            RptIParms.Title = txt_RptTitle.Text
        End If
    End Sub
    Private Sub txt_RptTitle_PreviewTextInput(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles txt_RptTitle.PreviewTextInput
        SharedFns.ChkKeyPress(e, txt_RptTitle, NA_DataTypes.dattyp_valid_file, "")
    End Sub
    Private Sub txt_SubjectLine_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles txt_SubjectLine.GotFocus
        DisplayInfo.Text = "Enter the subject line for this e-mail."
        SharedFns.SelText(txt_SubjectLine)
    End Sub
    Private Sub txt_SubjectLine_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_SubjectLine.PreviewLostKeyboardFocus
        Dim lclSubj As String = txt_SubjectLine.Text.Trim
        ' A non-empty subject that differs from the saved one, case included, is saved as the
        ' default for later reports.
        If lclSubj.Length > 0 AndAlso String.Compare(lclSubj, My.Settings.Email_Subject, False) <> 0 Then
            My.Settings.Email_Subject = lclSubj
        End If
    End Sub
    Private Sub txt_SubjectLine_PreviewTextInput(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles txt_SubjectLine.PreviewTextInput
        SharedFns.ChkKeyPress(e, txt_SubjectLine, NA_DataTypes.dattyp_valid_file, "")
    End Sub

    Private Sub cbo_EmailBody_GotFocus(eventSender As Object, eventArgs As System.Windows.RoutedEventArgs) Handles cbo_EmailBody.GotFocus
        DisplayInfo.Text = "Select from this list of e-mail body texts."
    End Sub
    Private Sub cbo_EmailBody_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_EmailBody.SelectionChanged
        Dim indx As Integer
        Dim txt As String = ""
        Dim formLtr_No As Short = -1

        ' if nothing, load nothing
        txt = CntrlHelpers.Get_cbo_SelectedText(cbo_EmailBody)
        ' An empty selection or the placeholder loads nothing.
        If txt.Length = 0 OrElse txt = "<Select a Form Letter>" Then Exit Sub

        ' Items read as "number-name". For example, "12-Welcome" gives form letter 12 and the name
        ' "Welcome". Without a dash, or with one in the first position, the number stays -1 and
        ' the whole text is the name.
        indx = txt.IndexOf("-"c)
        If indx > 0 Then
            formLtr_No = ParseInt(txt.Substring(0, indx), -1)
            If txt.Length > indx + 1 Then
                txt = txt.Substring(indx + 1).Trim
            Else
                Exit Sub
            End If
            If txt.Length = 0 Then Exit Sub
        End If
        ' Fetch the linked field values
        txt = New FormLetters().Fetch(formLtr_No, txt, RptStuf.NA_Globals.DBType)
        If txt.StartsWith("{") Then
            'RTF coding - leave the <> in the text
        Else
            ' Text file - change the {} to <>
            txt = txt.Replace("{", "<")
            txt = txt.Replace("}", ">")
        End If
        ' If the text fails to load as RTF, a warning is shown and it is loaded as plain text
        ' instead. Both failures are logged.
        Try
            CntrlHelpers.SetRTF(rtb_EmailBody, txt)
        Catch ex As Exception
            Share_Rpts.Put2LogFile("PrtRpt.cbo_EmailBody_SelectionChanged: Error - " & ex.Message)
            ShowMsg("There was a problem loading the text for your e-mail." & CRLF & "The formatting may be lost.", "Error loading Form Letter")
            Try
                CntrlHelpers.SetText(rtb_EmailBody, txt)
            Catch ex2 As Exception
                Share_Rpts.Put2LogFile("PrtRpt.cbo_EmailBody_SelectionChanged: Error(2) - " & ex2.Message)
            End Try

        End Try
    End Sub
    Private Sub cbo_PreviewTextInput(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles cbo_EmailBody.PreviewTextInput
        CntrlHelpers.chk_cbo_Input(sender, e)
    End Sub


    ''' <summary>
    ''' Switches the window to its running state. It first saves the window's size and place, then
    ''' hides the setup panels and the Run button, zeroes two header rows, and shrinks the window to
    ''' 120 around the progress bar.
    ''' </summary>
    Private Sub Prep2Run()
        rptStarted = True
        RptStuf.SetWindowValues("PrtRpt", lastHt, lastWid, lastTop, lastLeft)
        Me.MinHeight = 120
        DisplayInfo.Visibility = Visibility.Hidden
        gb_SndRpt2.Visibility = Visibility.Hidden
        lbl_Prt_2.Visibility = Visibility.Hidden
        grd_Ferpa.Visibility = Visibility.Hidden
        cmd_RunRpt.Visibility = Visibility.Hidden

        grd_Header.RowDefinitions(1).Height = New GridLength(0)
        grd_Header.RowDefinitions(2).Height = New GridLength(0)
        pb_ProgBar.Visibility = Visibility.Visible
        Me.Height = 120
    End Sub

    ''' <summary>
    ''' Removes a leading bracketed label. For example, "[Stored] x" gives "x", and "[x]" gives "".
    ''' The added space keeps Substring in range when "]" is the last character.
    ''' </summary>
    Private Function RemoveLeaderText(txt As String) As String
        If txt.StartsWith("[") Then
            Dim pos1 As Integer = txt.IndexOf("]")
            If pos1 > 0 Then
                txt = (txt & " ").Substring(pos1 + 1).Trim
            End If
        End If
        Return txt
    End Function

    ''' <summary>
    ''' Builds an EmailOut message that is shown to the user modally and copied to the sender. It is
    ''' addressed to each non-empty entry of the semicolon list, sends the body as HTML and attaches
    ''' the report file. A failed send or an exception is reported in a message box.
    ''' </summary>
    Private Sub SendEmail(emFrom As String, emList As String, emSubject As String, emFN As String, emBody As String)
        ' Send a copy of a report out as an e-mail
        Dim emErr As String = ""
        Dim smptServ As String
        Dim smptPswd As String
        Dim smptID As String
        Try
            Dim toAddrs() As String
            Dim indx As Integer

            Dim MyEmail As New EmailOut(True)
            With MyEmail
                .ShowUI = True
                .Modally = True

                .SentFrom = emFrom
                .CC = New List(Of String)
                .CC.Add(emFrom)
                .SendTo = New List(Of String)
                ' emErr is borrowed to hold each trimmed address. The "; " separators leave spaces
                ' that Trim removes, and empty pieces are skipped.
                toAddrs = emList.Split(";"c)
                For indx = 0 To toAddrs.GetUpperBound(0)
                    emErr = toAddrs(indx).Trim
                    If emErr.Length > 0 Then
                        .SendTo.Add(emErr)
                    End If
                Next

                .Subject = emSubject
                .IsHTML = True
                .Body = emBody
                .Attachments = New List(Of String)
                .Attachments.Add(emFN)

                If Not NA_Globals Is Nothing Then
                    emErr = DB_Access.Get_from_Lists(NA_Globals.DBType, "E-Mail", "Srvr_IP", "")
                Else
                    emErr = ""
                End If
                ' With no configured server, built-in connection values with SSL on port 587 are
                ' used.
                If emErr.Trim.Length = 0 Then
                    'Store server information directly in program - should be rare to occur
                    .MailServer = "smtp.gmail.com"
                    .MailServer_ID = "reports@clinic-mail.example"
                    .MailServer_Password = "YOUR_SMTP_PASSWORD"
                    .SMTP_Port = 587
                    .EnableSSL = True
                Else
                    smptServ = emErr
                    smptID = DB_Access.Get_from_Lists(NA_Globals.DBType, "E-Mail", "Srvr_LoginID", "")
                    smptPswd = DB_Access.Get_from_Lists(NA_Globals.DBType, "E-Mail", "Srvr_LoginPswd", "")
                    ' The port comes from SMTP_Port. An empty or non-numeric value falls back to
                    ' 25, so "abc" gives 25 while "2525" is kept. Configured servers run without
                    ' SSL.
                    Dim defPort As String = DB_Access.Get_from_Lists(NA_Globals.DBType, "E-Mail", "SMTP_Port", "25")
                    emErr = defPort
                    If String.IsNullOrEmpty(emErr) Then
                        defPort = "25"
                    Else
                        If Not IsNumeric(emErr) Then defPort = "25"
                    End If
                    .MailServer = smptServ
                    .MailServer_ID = smptID
                    .MailServer_Password = smptPswd
                    .SMTP_Port = ParseInt(defPort)
                    .EnableSSL = False
                End If
            End With
            emErr = ""
            ' Send returns false and fills emErr with the reason, which is then shown to the user.
            If Not MyEmail.Send(emErr) Then
                emErr = "Did not send out e-mail: " & CRLF & CRLF & emErr
                ShowMsg(emErr, "E-mail Message not Sent")
            End If
        Catch ex As Exception
            If RptStuf.naTrace Then RptStuf.Logit.LogMulti("PrtRpt.SendEmail: Error " & ex.Message)
            emErr = "Did not send out e-mail: " & CRLF & CRLF & ex.Message
            ShowMsg(emErr, "Error when Sending E-mail")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the address list in this order: the student's linked contacts, the school, the
    ''' school 999 address, then the stored addresses. oList drops repeats by exact text, so an
    ''' address appears once, under the first label it was found with.
    ''' </summary>
    Private Sub SetUp_Emails()
        Dim inLst As String
        Dim lsvItem As dispSimpleItem
        ' The saved subject, or a default line, fills the subject box.
        Dim lclSubj As String = My.Settings.Email_Subject.Trim
        If lclSubj.Length > 0 Then
            txt_SubjectLine.Text = lclSubj
        Else
            txt_SubjectLine.Text = "Report from School Health Clinic"
        End If

        Dim oList As New List(Of String)
        disp_SL_Emails.Clear()
        Dim links As New ContLinks
        ' Each link loads its contact record. An entry is labelled with the contact type, for
        ' example "[type] address".
        If 0 < links.Get_Links(lclStudent_Key, "S") Then
            Dim myOne As ContLink
            Dim myC As Contact
            For Each myOne In links
                myOne.Get_Data()            ' Fill the appropriate Student or Contact record
                myC = myOne.ContactData
                If myC.Email.Trim.Length > 0 AndAlso Not oList.Contains(myC.Email) Then
                    oList.Add(myC.Email)
                    inLst = "[" & myOne.Contact_Type & "] " & myC.Email
                    lsvItem = New dispSimpleItem(1, inLst)
                    disp_SL_Emails.Add(lsvItem)
                End If
                myC = Nothing
            Next
        End If
        ' Only schools numbered 1 to 998 add their own address here.
        If Lcl_School.School_No > 0 AndAlso Lcl_School.School_No < 999 Then
            If Lcl_School.Email.Trim.Length > 0 AndAlso Not oList.Contains(Lcl_School.Email) Then
                oList.Add(Lcl_School.Email)
                inLst = "[School] " & Lcl_School.Email
                lsvItem = New dispSimpleItem(2, inLst)
                disp_SL_Emails.Add(lsvItem)
            End If
        End If

        ' Add Admin's e-mail address if it is different 
        inLst = "Select Email From Schools where School_No = 999"
        inLst = DB_Access.ScalarResult(NA_Globals.DBType, inLst)
        If inLst.Trim.Length > 0 AndAlso Not oList.Contains(inLst) Then
            oList.Add(inLst)
            inLst = "[Admin] " & inLst
            lsvItem = New dispSimpleItem(3, inLst)
            disp_SL_Emails.Add(lsvItem)
        End If

        ' Fill in additional e-mail addresses entered here
        inLst = My.Settings.Email_List.Trim
        If inLst.Length > 0 Then
            Dim elst() As String = inLst.Split(";"c)
            For indx = 0 To elst.Length - 1
                inLst = elst(indx)
                inLst = inLst.Trim
                If inLst.Length > 0 AndAlso Not oList.Contains(inLst) Then
                    oList.Add(inLst)
                    inLst = "[Stored] " & inLst
                    lsvItem = New dispSimpleItem(4, inLst)
                    disp_SL_Emails.Add(lsvItem)
                End If
            Next
        End If

        ' Clearing ItemsSource first forces the list view to rebind to the same, now refilled,
        ' list.
        lv_Emails.ItemsSource = Nothing
        lv_Emails.ItemsSource = disp_SL_Emails      'Default sorting order (by Text)
        ' PDF is the default attachment format.
        Opt_Email_PDF.IsChecked = True
        ' Form letters of type "E-mail text" for school 999 and the active schools fill the combo
        ' box. A placeholder at index 0 is selected first, and the selection handler ignores it.
        inLst = "FormLetter_Type = 'E-mail text'"
        inLst &= " And School_No IN(999, " & allSchls.ListofActiveSchools & ")"
        inLst &= " Order By FormLetter_Name, School_No"
        CntrlHelpers.cbo_Load_from_Tbl(NA_Globals.DBType, cbo_EmailBody, "Formletters", "School_No", _
                                       "FormLetter_Name", inLst, "000")
        CntrlHelpers.Insert_cbo_Item(cbo_EmailBody, 0, "<Select a Form Letter>")
        cbo_EmailBody.SelectedIndex = 0


    End Sub
    ''' <summary>
    ''' Overload that loads values only, rather than "name - value" pairs.
    ''' </summary>
    Public Overloads Function sl_Load_from_INI(dbtyp As Short, ByRef sl As dispSimpleList, _
                                               ByVal Section As String, ByVal add_Blank As Boolean) As Integer
        Return sl_Load_from_INI(dbtyp, sl, Section, add_Blank, False)
    End Function

    ''' <summary>
    ''' Clears sl, adds a blank first item when add_Blank is set, then adds each entry of the INI
    ''' section, as "Key_Name - Key_Value" when twoflds is set. It returns the count from Get_INI,
    ''' so a list holding only the blank returns 0.
    ''' </summary>
    Public Overloads Function sl_Load_from_INI(dbtyp As Short, ByRef sl As dispSimpleList, _
                                               ByVal Section As String, ByVal add_Blank As Boolean, _
                                               ByVal twoflds As Boolean) As Integer
        Dim lclIni As New Ini_Data
        Dim txt As String
        Dim indx As Integer

        indx = lclIni.Get_INI(dbtyp, Section)

        sl.Clear()
        If add_Blank Then sl.Add(New dispSimpleItem(" "))
        If indx > 0 Then
            For Each dr As IniDatum In lclIni
                txt = dr.Key_Value
                If twoflds Then txt = dr.Key_Name & " - " & txt
                sl.Add(New dispSimpleItem(txt))
            Next
        End If
        Return indx
    End Function


End Class
