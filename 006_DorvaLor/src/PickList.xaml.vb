' Shows a dialog where the user picks which list a counts report covers and whether results are
' ordered by rank or by item. ReportNo, set before the window opens, picks the mode: 0 offers
' clinic-visit lists, and 10 relabels the radio buttons for student record lists, hiding unused
' ones and naming custom lists from the database. Loaded preselects the button that matches the
' saved setting. Run Report maps the checked button back to a list name, writes it and the order
' to My.Settings, and closes with DialogResult True. Window position and size are tracked while
' the window moves and are saved on closing.
Option Compare Text

Imports DBAcc = NAV4_DBAcc


Partial Public Class PickList
    Inherits System.Windows.Window
    ''' <summary>
    ''' Last known geometry, updated by the LocationChanged and SizeChanged handlers and handed to
    ''' SetWindowValues when the window closes.
    ''' </summary>
    Dim lastTop As Integer = 0
    Dim lastLeft As Integer = 0
    Dim lastHt As Integer = 0
    Dim lastWid As Integer = 0
    ''' <summary>
    ''' Mode selector. Loaded handles only 0 and 10. Any other value skips both branches, so no list
    ''' button is preselected, and Run Report then uses the student record names.
    ''' </summary>
    Dim rptNo As Integer = 0

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Must be assigned before the window is shown, because Loaded reads it only once.
    ''' </summary>
    Public Property ReportNo As Integer
        Get
            Return rptNo
        End Get
        Set(value As Integer)
            rptNo = value
        End Set
    End Property

    Private Sub PickList_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Saves the geometry under the same "PickList" key that Loaded passes to SetWindow.
        SetWindowValues("PickList", lastHt, lastWid, lastTop, lastLeft)
    End Sub

    Private Sub PickList_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim wrkstr As String
        SetWindow("PickList", Me)
        DisplayInfo.Text = "Select the list on which you want to report."
        ' The case order differs from the button order (RESULTS is button 9, REFERRINGTEACHER is
        ' button 6), but each name matches what Run Report writes for that button. An empty or
        ' unknown setting falls back to button 0.
        If rptNo = 0 Then
            wrkstr = My.Settings.CntsList.Trim.ToUpper
            Select Case wrkstr
                Case "INTERVENTIONS"
                    Opt_Lst_0.IsChecked = True
                Case "OBSERVATIONS"
                    Opt_Lst_1.IsChecked = True
                Case "EXPLANATIONS"
                    Opt_Lst_2.IsChecked = True
                Case "VISITTYPES"
                    Opt_Lst_3.IsChecked = True
                Case "CONTACTED"
                    Opt_Lst_4.IsChecked = True
                Case "RELEASETO"
                    Opt_Lst_5.IsChecked = True
                Case "RESULTS"
                    Opt_Lst_9.IsChecked = True
                Case "STUDENTCOUNTS"
                    Opt_Lst_10.IsChecked = True
                Case "REFERRINGTEACHER"
                    Opt_Lst_6.IsChecked = True
                Case "PRIVACYREASONS"
                    Opt_Lst_7.IsChecked = True
                Case "PRIVACYVIEWER"
                    Opt_Lst_8.IsChecked = True
                Case "TOTALVISITS"
                    Opt_Lst_11.IsChecked = True
                Case Else
                    Opt_Lst_0.IsChecked = True
            End Select
        ElseIf rptNo = 10 Then
            ' Buttons 0 to 3 and 8 are reused with student record labels, and buttons 9 to 11 have
            ' no meaning in this mode, so they are collapsed.
            Opt_Lst_0.Content = "Alerts"
            Opt_Lst_1.Content = "Allergies"
            Opt_Lst_2.Content = "Contact types"
            Opt_Lst_3.Content = "Screening types"
            Opt_Lst_8.Content = "EAPs and IHPs"
            Opt_Lst_9.Visibility = Visibility.Collapsed
            Opt_Lst_10.Visibility = Visibility.Collapsed
            Opt_Lst_11.Visibility = Visibility.Collapsed

            ' Each slot starts empty, so a list with no configured name leaves its button hidden.
            Dim dropDown$() = New String(3) {"", "", "", ""}

            ' The four keys fill buttons 4 to 7 in this order: Custom2, Custom, Custom2_List,
            ' Custom4.
            wrkstr = DB_Access.Get_from_Lists(NA_Globals.DBType, "Global", "Custom2", "").Trim
            If wrkstr.Length > 0 Then
                dropDown(0) = wrkstr
            End If

            wrkstr = DB_Access.Get_from_Lists(NA_Globals.DBType, "Global", "Custom", "").Trim
            If wrkstr.Length > 0 Then
                dropDown(1) = wrkstr
            End If

            wrkstr = DB_Access.Get_from_Lists(NA_Globals.DBType, "Global", "Custom2_List", "").Trim
            If wrkstr.Length > 0 Then
                dropDown(2) = wrkstr
            End If

            wrkstr = DB_Access.Get_from_Lists(NA_Globals.DBType, "Global", "Custom4", "").Trim
            If wrkstr.Length > 0 Then
                dropDown(3) = wrkstr
            End If

            ' A configured name becomes the button label; an empty one collapses the button.
            If dropDown(0).Length > 0 Then
                Opt_Lst_4.Content = dropDown(0)
            Else
                Opt_Lst_4.Visibility = Visibility.Collapsed
            End If
            If dropDown(1).Length > 0 Then
                Opt_Lst_5.Content = dropDown(1)
            Else
                Opt_Lst_5.Visibility = Visibility.Collapsed
            End If
            If dropDown(2).Length > 0 Then
                Opt_Lst_6.Content = dropDown(2)
            Else
                Opt_Lst_6.Visibility = Visibility.Collapsed
            End If
            If dropDown(3).Length > 0 Then
                Opt_Lst_7.Content = dropDown(3)
            Else
                Opt_Lst_7.Visibility = Visibility.Collapsed
            End If

            ' These names are the ones Run Report writes to CntsListSI in this mode, so the last
            ' choice is restored.
            wrkstr = My.Settings.CntsListSI.Trim.ToUpper
            Select Case wrkstr
                Case "ALERTS"
                    Opt_Lst_0.IsChecked = True
                Case "ALLERGIES"
                    Opt_Lst_1.IsChecked = True
                Case "CONTACT TYPES"
                    Opt_Lst_2.IsChecked = True
                Case "SCREENING TYPES"
                    Opt_Lst_3.IsChecked = True
                Case "CUSTOMLIST1"
                    Opt_Lst_4.IsChecked = True
                Case "CUSTOMLIST2"
                    Opt_Lst_5.IsChecked = True
                Case "CUSTOMLIST3"
                    Opt_Lst_6.IsChecked = True
                Case "CUSTOMLIST4"
                    Opt_Lst_7.IsChecked = True
                Case "EAP_IHP"
                    Opt_Lst_8.IsChecked = True
                Case Else
                    Opt_Lst_0.IsChecked = True
            End Select
        End If
        ' The order setting is shared by both modes. Any value other than RANK, including an empty
        ' one, selects Item.
        wrkstr = My.Settings.CntsOrder.Trim.ToUpper
        If wrkstr = "RANK" Then
            Opt_Rank.IsChecked = True
        Else
            Opt_Item.IsChecked = True
        End If
    End Sub

    Private Sub Form_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        ' Mod 10000 keeps each coordinate to at most four digits; for example, a Top of 10250 is
        ' stored as 250. The Double result is narrowed to Integer when it is stored.
        lastTop = Me.Top Mod 10000
        lastLeft = Me.Left Mod 10000
    End Sub

    Private Sub Form_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles Me.SizeChanged
        ' Uses the rendered size rather than the requested Height and Width, with the same Mod
        ' 10000 limit.
        lastHt = Me.ActualHeight Mod 10000
        lastWid = Me.ActualWidth Mod 10000
    End Sub

    Private Sub cmd_Exit_Click(sender As Object, e As EventArgs) Handles cmd_Exit.Click
        ' Closes the dialog without changing any setting.
        Me.DialogResult = False
    End Sub

    Private Sub cmd_RunRpt_Click(sender As Object, e As EventArgs) Handles cmd_RunRpt.Click
        ' The buttons are tested in index order and the first checked one wins. In mode 10 the
        ' hidden buttons 9 to 11 map to ALERTS, and so does the fallback when nothing is checked.
        Dim rpt As String = ""

        If Opt_Lst_0.IsChecked = True Then
            If rptNo = 0 Then
                rpt = "INTERVENTIONS"
            Else
                rpt = "ALERTS"
            End If
        ElseIf Opt_Lst_1.IsChecked = True Then
            If rptNo = 0 Then
                rpt = "OBSERVATIONS"
            Else
                rpt = "ALLERGIES"
            End If
        ElseIf Opt_Lst_2.IsChecked = True Then
            If rptNo = 0 Then
                rpt = "EXPLANATIONS"
            Else
                rpt = "CONTACT TYPES"
            End If
        ElseIf Opt_Lst_3.IsChecked = True Then
            If rptNo = 0 Then
                rpt = "VISITTYPES"
            Else
                rpt = "SCREENING TYPES"
            End If
        ElseIf Opt_Lst_4.IsChecked = True Then
            If rptNo = 0 Then
                rpt = "CONTACTED"
            Else
                rpt = "CUSTOMLIST1"
            End If
        ElseIf Opt_Lst_5.IsChecked = True Then
            If rptNo = 0 Then
                rpt = "RELEASETO"
            Else
                rpt = "CUSTOMLIST2"
            End If
        ElseIf Opt_Lst_6.IsChecked = True Then
            If rptNo = 0 Then
                rpt = "REFERRINGTEACHER"
            Else
                rpt = "CUSTOMLIST3"
            End If
        ElseIf Opt_Lst_7.IsChecked = True Then
            If rptNo = 0 Then
                rpt = "PRIVACYREASONS"
            Else
                rpt = "CUSTOMLIST4"
            End If
        ElseIf Opt_Lst_8.IsChecked = True Then
            If rptNo = 0 Then
                rpt = "PRIVACYVIEWER"
            Else
                rpt = "EAP_IHP"
            End If
        ElseIf Opt_Lst_9.IsChecked = True Then
            If rptNo = 0 Then
                rpt = "RESULTS"
            Else
                rpt = "ALERTS"
            End If
        ElseIf Opt_Lst_10.IsChecked = True Then
            If rptNo = 0 Then
                rpt = "STUDENTCOUNTS"
            Else
                rpt = "ALERTS"
            End If
        ElseIf Opt_Lst_11.IsChecked = True Then
            If rptNo = 0 Then
                rpt = "TOTALVISITS"
            Else
                rpt = "ALERTS"
            End If
        Else
            If rptNo = 0 Then
                rpt = "INTERVENTIONS"
            Else
                rpt = "ALERTS"
            End If
        End If
        ' Each mode keeps its own saved choice, so switching modes does not overwrite the other
        ' mode's selection.
        If rptNo = 0 Then
            My.Settings.CntsList = rpt
        Else
            My.Settings.CntsListSI = rpt
        End If

        ' The value is stored in mixed case, and Loaded upper-cases it before comparing with RANK.
        If Opt_Rank.IsChecked = True Then
            My.Settings.CntsOrder = "Rank"
        Else
            My.Settings.CntsOrder = "Item"
        End If

        ' Setting DialogResult to True closes the dialog and tells the caller the choices were
        ' saved.
        Me.DialogResult = True
    End Sub

    ''' <summary>
    ''' One handler for all twelve list buttons; it shows a description of the focused list in
    ''' DisplayInfo.
    ''' </summary>
    Private Sub Opt_Lst_GotFocus(sender As Object, e As RoutedEventArgs) Handles Opt_Lst_0.GotFocus, Opt_Lst_1.GotFocus, Opt_Lst_2.GotFocus,
        Opt_Lst_3.GotFocus, Opt_Lst_4.GotFocus, Opt_Lst_5.GotFocus, Opt_Lst_6.GotFocus, Opt_Lst_7.GotFocus, Opt_Lst_8.GotFocus,
        Opt_Lst_9.GotFocus, Opt_Lst_10.GotFocus, Opt_Lst_11.GotFocus
        Dim msg As String = ""
        Dim j As Integer
        Dim obj As RadioButton = Nothing

        ' A result of -1 means the sender did not resolve to a list button, and the text is left
        ' as it was.
        j = ResolveControlIndex(sender, obj)

        If j = -1 Then Exit Sub
        ' A disabled button keeps the previous description.
        If obj.IsEnabled = False Then Exit Sub

        ' The index is combined with the mode: mode 0 gives keys 0 to 11, and mode 10 gives 20
        ' plus the index. For example, button 5 in mode 10 gives 25, which shows the custom list
        ' text. Keys such as 29 to 31 (hidden buttons in mode 10) fall to Case Else, which clears
        ' the text.
        Select Case j + rptNo * 2
            Case 0
                msg = "This reports on Clinic Visit Interventions."
            Case 1
                msg = "This reports on Clinic Visit Observations."
            Case 2
                msg = "This reports on Clinic Visit Student Explanations."
            Case 3
                msg = "This reports on Clinic Visit visit types."
            Case 4
                msg = "This reports on who was contacted during the visit."
            Case 5
                msg = "This reports on to whom the student was released."
            Case 6
                msg = "This reports on the referring teachers for clinic visits."
            Case 7
                msg = "This reports on FERPA/HIPAA privacy explanations."
            Case 8
                msg = "This reports on FERPA/HIPAA record viewers."
            Case 9
                msg = "This reports on the results of clinic visits."
            Case 10
                msg = "This reports each student and his/her number of visits."
            Case 11
                msg = "This reports the total number of visits per campus."
            Case 20
                msg = "This reports on student record Alerts."
            Case 21
                msg = "This reports on student record Allergies."
            Case 22
                msg = "This reports on student record Contact types."
            Case 23
                msg = "This reports on student record Screening types."
            Case 24 To 27
                msg = "This reports on a student record custom list."
            Case 28
                msg = "This reports on student Care plans, EAPs and IHPs."
            Case Else
                msg = ""
        End Select

        DisplayInfo.Text = msg
    End Sub

End Class
