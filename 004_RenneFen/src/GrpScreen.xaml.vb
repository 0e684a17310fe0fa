' Lets the user choose students from a supplied list and, for each checked student, runs a SQL
' statement with that student's key substituted, then adds the current screening record unless
' delete-only mode is checked. Callers set DisplayText, ScrnTemplate, SQL_Statement and
' StudentList before the window loads; StudentList builds the item list that Loaded binds through
' cmd_Reset_Click. cmd_Proc_Click runs every student inside one transaction and checks PostScrn
' after each Do_Events call, so the Closing handler can stop the loop by clearing that flag.
' Whenever the selection changes, the "###" marker in DisplayText is replaced with the number of
' checked students.
Option Compare Text
Option Strict On
Option Explicit On

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports RenneFen.SearchFuncs
Imports DorvaLor.Share_Rpts
Imports NAV4_DBAcc
Imports NAV4_DBAcc.Error_Handler

Public Class GrpScreen
    ''' <summary>
    ''' Last window position and size, each reduced mod 10000, stored by GrpScreen_Closing through
    ''' Generic.SetWindowValues.
    ''' </summary>
    Private lastTop As Integer = 0
    Private lastLeft As Integer = 0
    Private lastHt As Integer = 0
    Private lastWid As Integer = 0

    ''' <summary>
    ''' Items bound to lv_Students; replaced with a new list each time StudentList is set.
    ''' </summary>
    Private disp_SL_Students As New dispSimpleList

#Region "Class PROPERTIES"
    Public Property DisplayText As String
        Get
            Return dispText
        End Get
        Set(value As String)
            dispText = value
        End Set
    End Property
    ''' <summary>
    ''' The setter creates a new Screening and assigns the template through Text(vbTab);
    ''' cmd_Proc_Click reuses that one object for every student and changes only its Student_Key.
    ''' </summary>
    Public Property ScrnTemplate As String
        Get
            Return scrnString
        End Get
        Set(value As String)
            ScrnString = value
            scrn = New Screening
            scrn.Text(vbTab) = ScrnString
        End Set
    End Property
    Public Property SQL_Statement As String
        Get
            Return sqlStmt
        End Get
        Set(value As String)
            sqlStmt = value
        End Set
    End Property
    ''' <summary>
    ''' Expects tab-separated "name|key" entries, e.g. "Ann|12" gives Text "Ann" and Key 12; each
    ''' valid entry starts checked.
    ''' </summary>
    Public Property StudentList As String
        Get
            Return studString
        End Get
        Set(value As String)
            studString = value

            disp_SL_Students = New dispSimpleList

            ' Empty entries from doubled or trailing tabs are skipped by the length test.
            For Each studItem As String In studString.Split(CChar(vbTab))
                If studItem.Length > 0 Then
                    Dim idx As Integer = studItem.IndexOf("|")
                    ' Requires a "|" with at least one character after it, so "Bob|" or "Bob" is
                    ' dropped; the key text goes to ParseInt with -1 as its second argument.
                    If idx >= 0 AndAlso studItem.Length > idx + 1 Then  '--- if proper format...
                        Dim dispStud = New dispSimpleItem With {
                            .IsChecked = True, .IsEnabled = True,
                            .Text = studItem.Substring(0, idx),
                            .Key = ParseInt(studItem.Substring(idx + 1), -1)}
                        disp_SL_Students.Add(dispStud)
                    End If
                End If
            Next

        End Set
    End Property
#End Region

    Private studString As String = ""
    Private scrn As New Screening
    Private scrnString As String = ""
    Private dispText As String = ""
    Private sqlStmt As String = ""
    ''' <summary>
    ''' True while cmd_Proc_Click is posting; clearing it from elsewhere makes the loop stop at its
    ''' next row.
    ''' </summary>
    Private PostScrn As Boolean = False

    Public Sub New()
        InitializeComponent()
        Generic.SetWindow("GrpScreen", Me)
        DisplayInfo.Text = ""
    End Sub

    Private Sub GrpScreen_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Static guard so that a second Closing raised while Do_Events runs below returns at once
        ' instead of nesting.
        Static thisLock As Boolean = False
        If thisLock Then Exit Sub
        Try
            thisLock = True

            Generic.SetWindowValues("GrpScreen", lastHt, lastWid, lastTop, lastLeft)
            ' If posting is under way, clearing PostScrn makes the cmd_Proc_Click loop exit at its
            ' next check; Do_Events and Delay give that loop a chance to run before the window
            ' goes.
            If PostScrn Then
                PostScrn = False  '--- so Display_Objective_Progress won't run
                Do_Events()
                Delay(1)
            End If

        Catch ex As Exception
            rethrow = DB_Access.Error_Hndlr.HandleError(ErrActions.Log, 235284,
                                        "Error updating Custom date information.",
                                        ex, "No remedy is available.", "GrpScreen.GrpScreen_Closing")
            If rethrow Then Throw
        Finally
            thisLock = False
        End Try
    End Sub

    Private Sub GrpScreen_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        ' Shows the total count of students, since every item starts checked.
        txt_ScrnData.Text = dispText.Replace("###", disp_SL_Students.Count.ToString)

        ' On first load lv_Students has no items, so this call takes the binding branch of
        ' cmd_Reset_Click.
        cmd_Reset_Click(cmd_Reset, New RoutedEventArgs())
    End Sub
    Private Sub Form_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        lastTop = CInt(Me.Top Mod 10000)
        lastLeft = CInt(Me.Left Mod 10000)
    End Sub
    Private Sub Form_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles Me.SizeChanged
        lastHt = CInt(Me.ActualHeight Mod 10000)
        lastWid = CInt(Me.ActualWidth Mod 10000)
    End Sub

    Private Sub cmd_Exit_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Exit.Click
        Me.Close()
    End Sub
    Private Sub cmd_Proc_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Proc.Click
        Dim rtnMsg As String
        Dim DBTyp As Short = NA_Globals.DBType
        Dim idx As Integer
        Dim RtnCode As Integer = 0
        Dim NoRecs As Long = 0L
        Dim TotRecs As Long = 0L

        ' Stays disabled after processing; within this class only toggling chk_DeleteOnly enables
        ' it again.
        cmd_Proc.IsEnabled = False
        Me.Cursor = Cursors.Wait

        Dim scrns As New Screenings
        Try
            ' One transaction covers every student, so an exception on any row rolls back the SQL
            ' and screenings written for earlier rows.
            DB_Access.Transaction("Begin")
            '--- now replace the student key in the sql stmt   -------------
            idx = 0
            PostScrn = True
            ' Do_Events on each row lets clicks and a Closing event run mid-loop; the PostScrn
            ' test then ends it early.
            For rowNum = 0 To lv_Students.Items.Count - 1
                Do_Events()
                If PostScrn = False Then Exit For

                Dim rowItm = CType(lv_Students.Items(rowNum), dispSimpleItem)
                If rowItm.IsChecked Then
                    Dim strKey As String = rowItm.Key.ToString
                    scrn.Student_Key = rowItm.Key

                    ' SQL_Statement must carry the literal 999999 wherever the student key
                    ' belongs, and every occurrence is replaced. For example, key 1234 turns
                    ' "...Key = 999999" into "...Key = 1234". Without the marker the same
                    ' statement runs once per checked student.
                    ' The statement runs in both modes, but only in delete-only mode is the
                    ' affected-row total reported. In add mode the count shown is idx.
                    DB_Access.Run_SQL_Cmd(DBTyp, sqlStmt.Replace("999999", strKey), RtnCode, NoRecs)
                    TotRecs += NoRecs

                    If chk_DeleteOnly.IsChecked = False Then  '--- adding screenings -
                        If NA_Globals.AutoUpdScrn Then  '--- Part I ---
                            ' Loads this student's existing screenings, appends the shared scrn,
                            ' lets AutoUpdateScreenings rework the set, then writes the set back.
                            scrns.Clear()
                            scrns.Get_Scrns(rowItm.Key)  '--- search DB for scrns for this S/T
                            scrns.Add(scrn)
                            AutoUpdateScreenings(scrns)
                            scrns.DB_Update()
                            '--- the above keeps screenings together by type for the same S/T ------
                        Else
                            scrns.DB_AddRec(scrn)   'just add it to the end
                        End If
                        '--- adding screenings -----
                    End If

                    idx += 1
                End If
                rowItm = Nothing
            Next
            ' Run_SQL_Cmd writes RtnCode on each call, so it is reset here; the summary below runs
            ' only when it is 0.
            RtnCode = 0

            DB_Access.Transaction("Commit")
        Catch ex As Exception
            DB_Access.Transaction("Rollback")
            ' -1 suppresses the results summary, since the failure message has already been shown.
            RtnCode = -1
            '--- notify user of failure!!! ------
            If chk_DeleteOnly.IsChecked Then
                rtnMsg = "deleted"
            Else
                rtnMsg = "added"
            End If
            Dim scrnMsg As String = "Screenings were NOT successfully " & rtnMsg & "." & CRLF
            scrnMsg &= "Description: " & ex.Message
            ShowMsg(scrnMsg, "Screening Records NOT " & rtnMsg)
            ' When the handler asks for a rethrow, PostScrn is cleared first because the trailing
            ' reset below is skipped; otherwise execution falls through and the reset below clears
            ' it.
            rethrow = errhdlr.HandleError(ErrActions.Log, 235285,
                                        scrnMsg, ex,
                                        "No remedy is available.", "GrpScreen:cmd_Proc_Click")
            If rethrow Then
                PostScrn = False
                Throw
            End If
        Finally
            Me.Cursor = Cursors.Arrow
        End Try

        If RtnCode = 0 Then
            ' After a completed run, PostScrn is false only when Closing cleared it, so idx
            ' reports how many students were finished before the stop.
            If PostScrn = False Then  '--- user cancelled posts ---
                rtnMsg = "Screenings stopped by user action." & CRLF
                rtnMsg &= "Number of screenings processed: " & idx.ToString & "."
            Else

                If chk_DeleteOnly.IsChecked Then  '--- delting screenings --- -
                    ' TotRecs sums NoRecs over every checked student; e.g. 2 rows and then 1 row
                    ' give "3 screenings successfully deleted."
                    If TotRecs = 0 Then
                        rtnMsg = "No screenings were deleted." & CRLF
                        rtnMsg &= "(This is probably because there were no" & CRLF
                        rtnMsg &= "screenings of this type on this day.)"
                    ElseIf TotRecs = 1 Then
                        rtnMsg = "One screening successfully deleted."
                    Else
                        rtnMsg = TotRecs.ToString & " screenings successfully deleted."
                    End If
                Else  '--- adding screenings
                    If idx = 1 Then
                        rtnMsg = "One screening successfully added."
                    Else
                        rtnMsg = idx.ToString & " screenings successfully added."
                    End If
                End If  '--- if delit or not ------
            End If

            ShowMsg(rtnMsg, "Screening Results")
        End If  '--- if no error
        PostScrn = False
    End Sub

    Private Sub cmd_Reset_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Reset.Click
        ' Three states keyed on the button caption (the underscore marks the access key): first
        ' call binds the list, later calls alternate between clearing and setting every check.
        If lv_Students.Items.Count = 0 Then  '--- initial data load  -------
            lv_Students.ItemsSource = Nothing
            lv_Students.ItemsSource = disp_SL_Students
            cmd_Reset.Content = "De-_Select All"
            ' The "##,###" format shows 1234 as "1,234" but shows zero as an empty string, which
            ' is why the de-select branch writes "0" directly.
            txt_ScrnData.Text = dispText.Replace("###", disp_SL_Students.Count.ToString("##,###"))

        ElseIf cmd_Reset.Content.ToString = "De-_Select All" Then
            cmd_Reset.Content = "_Select All"
            For idx = 0 To disp_SL_Students.Count - 1
                disp_SL_Students(idx).IsChecked = False
            Next
            ' Refresh redraws the rows after the IsChecked values are changed directly on the
            ' items.
            lv_Students.Items.Refresh()
            txt_ScrnData.Text = dispText.Replace("###", "0")

        Else
            cmd_Reset.Content = "De-_Select All"
            For idx = 0 To disp_SL_Students.Count - 1
                disp_SL_Students(idx).IsChecked = True
            Next
            lv_Students.Items.Refresh()
            txt_ScrnData.Text = dispText.Replace("###", disp_SL_Students.Count.ToString("##,###"))

        End If

    End Sub

    ''' <summary>
    ''' Space toggles the check on the selected row and is marked handled so the ListView does not
    ''' also act on it; all other keys go to lv_Process_NavigationKeys.
    ''' </summary>
    Private Sub lv_PreviewKeyDown(sender As Object, e As Input.KeyEventArgs) Handles lv_Students.PreviewKeyDown
        If e.Key = Input.Key.Space Then
            e.Handled = True
            If lv_Students.SelectedIndex > -1 Then
                Dim item As dispSimpleItem = CType(lv_Students.SelectedItem, dispSimpleItem)
                item.IsChecked = Not item.IsChecked
                lv_Students.Items.Refresh()
                lv_Students_SelectionChanged()
            End If
        Else
            lv_Process_NavigationKeys(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' A click on a row toggles its check; marking the event handled keeps the ListView from
    ''' processing the click as well, and clicks away from any item fall through.
    ''' </summary>
    Private Sub lv_Students_PreviewMouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles lv_Students.PreviewMouseDown
        Dim lv As ListView = CType(sender, ListView)
        Dim p As Point = e.GetPosition(lv)
        Dim item = GetElementFromPoint(lv, p)
        If item Is Nothing = False Then
            Dim obj = CType(item, dispSimpleItem)
            obj.IsChecked = Not obj.IsChecked
            lv_Students.Items.Refresh()
            lv_Students_SelectionChanged()
            e.Handled = True
        End If
    End Sub

    Private Sub lv_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles lv_Students.SizeChanged
        lv_Resize(sender, e)
    End Sub
    Private Sub lv_Students_GotFocus(sender As Object, e As RoutedEventArgs) Handles lv_Students.GotFocus
        DisplayInfo.Text = "Select or de-select the students that you want to be processed."
    End Sub
    ''' <summary>
    ''' Not wired to an event; the key and mouse handlers call it after each toggle to update the
    ''' count shown.
    ''' </summary>
    Private Sub lv_Students_SelectionChanged()
        txt_ScrnData.Text = dispText.Replace("###", CountStuds().ToString("##,###"))
    End Sub

    ''' <summary>
    ''' Checking or unchecking the box is what enables cmd_Proc again after a run.
    ''' </summary>
    Private Sub chk_DeleteOnly_Checked(sender As Object, e As RoutedEventArgs) Handles chk_DeleteOnly.Checked
        cmd_Proc.IsEnabled = True
    End Sub
    Private Sub chk_DeleteOnly_GotFocus(sender As Object, e As RoutedEventArgs) Handles chk_DeleteOnly.GotFocus
        DisplayInfo.Text = "Check this box only if you want to delete the screening records."
    End Sub
    Private Sub chk_DeleteOnly_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_DeleteOnly.Unchecked
        cmd_Proc.IsEnabled = True
    End Sub

    ''' <summary>
    ''' Counts checked rows by walking lv_Students.Items, which holds the same items as
    ''' disp_SL_Students once bound.
    ''' </summary>
    Private Function CountStuds() As Integer
        Dim total As Integer = 0
        For row = 0 To lv_Students.Items.Count - 1
            Dim rowItm = CType(lv_Students.Items(row), dispSimpleItem)
            If rowItm.IsChecked Then total += 1
        Next
        Return total
    End Function

    Private Sub txt_ScrnData_GotFocus(sender As Object, e As RoutedEventArgs) Handles txt_ScrnData.GotFocus
        DisplayInfo.Text = "This text indicates how the screening will be recorded."
    End Sub
End Class
