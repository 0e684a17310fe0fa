' Option Compare Text makes string tests such as the "Care Plans" check case-insensitive. Either
' combo's selection change refills lst_Reports: screening reports when opt_RptFor_5 is checked, or
' form letters when opt_RptFor_3 is checked. The form letters come from the FormLetters table or
' from the care plan list. Focusing either combo shows a matching hint in DisplayInfo. The report
' selected before the refill is reselected afterwards when it is still listed.
Option Compare Text
Option Explicit On
Imports System.Collections.ObjectModel
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.CntrlHelpers
Imports Microsoft.VisualBasic.FileIO
Imports NA_rtfEditor
Imports System.Windows
Imports System.Windows.Controls.Primitives
Partial Public Class Admin
    Inherits System.Windows.Window



    Private Sub cbo_ScreeningType_GotFocus(eventSender As Object, eventArgs As EventArgs) Handles cbo_ScreeningType.GotFocus,
                                         cbo_FormLtrTypes.GotFocus

        If opt_RptFor_5.IsChecked Then
            DisplayInfo.Text = "Choose the type of screening on which you want to report."
        ElseIf opt_RptFor_3.IsChecked Then
            DisplayInfo.Text = "Choose the type of Form Letter which you want to send/edit."
        End If

    End Sub

    Private Sub cbo_ScreeningType_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles _
     cbo_ScreeningType.SelectionChanged, cbo_FormLtrTypes.SelectionChanged

        Dim RptList As Collection(Of String) = Nothing
        Dim RtnStc As String, CurRpt As String
        Dim Letter_Where As String
        Dim FormLetter_Type As String
        Dim RptIndex As Integer
        Dim ScreeningType As Integer
        Dim i As Integer
        e.Handled = True

        ' While prog_ctrl is true the handler does nothing, so selection changes made during that
        ' time never reload the list.
        If prog_ctrl Then Exit Sub

        ' The current report name is read before the list is cleared, so it can be found again at
        ' the end.
        RtnStc = Get_lst_ItemText(lst_Reports, lst_Reports.SelectedIndex) : CurRpt = RtnStc.Trim

        If opt_RptFor_5.IsChecked Then

            ScreeningType = CInt(GetScreeningType)

            RptList = Open_IRpts.Get_RptList(INAReport.INARptType.naScreening, ScreeningType)
            RptList = sortCol(RptList, ">")

            LoadReportsLB(RptList)

        ElseIf opt_RptFor_3.IsChecked Then

            FormLetter_Type = ""

            rtb_Letter.Visibility = System.Windows.Visibility.Visible
            RptList = Open_IRpts.Get_RptList(INAReport.INARptType.naFormLetter)

            RtnStc = Get_cbo_SelectedText(cbo_FormLtrTypes)

            FormLetter_Type = RtnStc.Trim

            ' A blank type is treated as "Regular", so the query filters on Regular letters and
            ' the Custom Form Letter entry is added.
            If FormLetter_Type.Length = 0 Then

                FormLetter_Type = "Regular"

            ElseIf FormLetter_Type = "Care Plans" Then

                'gets the primary Care Plan book for each discipline

                RptList = Generic.GetCarePlanList

                ' -999 tags every care plan entry and hides the letter editor. After loading, the
                ' check below exits before the new-letter and reselect steps.
                RptIndex = -999 : rtb_Letter.Visibility = Visibility.Collapsed

                GoTo L10

            End If

            Letter_Where = "FormLetter_Name IS Not Null"
            ' Quotes are doubled so a type such as O'Neil becomes 'O''Neil' and stays one SQL
            ' literal.
            Letter_Where &= " And FormLetter_Type = '" & FormLetter_Type.Replace("'", "''") & "'"

            If CurrentUser = UserType.Networked OrElse CurrentUser = UserType.Networked_WithBU Then
                ' Networked users see only school 999 plus the schools in
                ' allSchls.ListofAllSchools.
                Letter_Where &= " And School_No IN(999, " & allSchls.ListofAllSchools & ")"
            End If

            Letter_Where &= " Order by FormLetter_Name, School_No"

            Load_col_from_Tbl(NA_Globals.DBType, RptList, "FormLetters", "School_No", "FormLetter_Name", Letter_Where, "000")

            ' Regular letters get the extra Custom Form Letter item and the FormLetter report
            ' index. Other types use FormLetterFillIn.
            If FormLetter_Type.Length = 0 OrElse FormLetter_Type = "Regular" Then
                RptList.Add("Custom Form Letter")
                RptIndex = Open_IRpts.Get_Index("FormLetter")
            Else
                RptIndex = Open_IRpts.Get_Index("FormLetterFillIn")
            End If

L10:
            lst_Reports.Items.Clear()

            For i = 0 To RptList.Count - 1
                Add_lst_Item(lst_Reports, RptList.Item(i), RptIndex)
            Next

            If RptIndex = -999 Then
                Exit Sub
            End If

        End If


        ' An empty form letter list starts a new letter, with saving, deleting and naming allowed.
        If lst_Reports.Items.Count = 0 Then
            ' An empty screening list has no new-letter state, so only the form letter path
            ' reaches the setup below.
            If opt_RptFor_5.IsChecked Then Exit Sub
            rtb_Letter.Clear()
            txt_LetterName.Text = "(New Form Letter)"

            cmd_SaveLetter.IsEnabled = True
            cmd_DelLetter.IsEnabled = cmd_SaveLetter.IsEnabled
            txt_LetterName.IsReadOnly = Not cmd_SaveLetter.IsEnabled
        Else

            i = Get_lst_index(lst_Reports, CurRpt)

            ' If the earlier report is no longer listed, the first item is selected instead.
            i = If(i = -1, 0, i)

            lst_Reports.SelectedIndex = i

        End If

    End Sub

    Private Sub cbo_FldOperation_GotFocus(sender As Object, e As RoutedEventArgs) Handles cbo_FldOperation.GotFocus

        ' Focusing the operation combo moves the report builder to step 2.
        Set_RptStepNo(2)

    End Sub

End Class
