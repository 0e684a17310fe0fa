' Handles three buttons: opening the newest external document attached to the selected medication
' or procedure, and showing the selected IHP. The medication and procedure handlers query the
' student's rows for that item ordered by Doc_Seq_No descending and take the first. They then open
' the first external document with that sequence number. The IHP handler maps the list selection
' to IHPz through GetIHPIndex and reuses an open NicNocProg window for that IHP if one exists.
Option Explicit On
Option Strict On

Imports System.Windows
Imports System.Windows.Controls

Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns

Imports ProjStuf

Partial Public Class VisitDtl
    ''' <summary>
    ''' Get_Selected_Med_Proc(0) supplies the selected disp_MedDoses row; a negative row skips the
    ''' lookup and nothing is shown.
    ''' </summary>
    Private Sub cmd_Med_Ass_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Med_Ass.Click
        Dim ext_doc As New NAV4_DBAcc.ExtDocuments
        Dim Selected_Row As Integer
        Dim test_sel As String

        Try
            Dim sel_med As New NAV4_DBAcc.MedGenerals
            Selected_Row = Get_Selected_Med_Proc(0)
            If Selected_Row >= 0 Then
                ' Ordering by descending Doc_Seq_No puts the newest row first, so sel_med(0) is
                ' the latest; rows with 3, 1 and 2 yield 3.
                test_sel = "Select * From MedGeneral Where Student_Key = " & cur_stud.Student_Key.ToString
                test_sel &= " And Med_Key = " & disp_MedDoses(Selected_Row).Med_Key.ToString
                test_sel &= " Order By Doc_Seq_No desc"

                If sel_med.Load_col(test_sel) > 0 Then
                    Selected_Row = ext_doc.Get_ExtDocs(cur_stud.Student_Key, "External Docus", sel_med(0).Doc_Seq_No)
                    If ext_doc.Count > 0 Then test_sel = Generic.PrepareDoc(ext_doc(0), True)
                End If
            End If
        Catch ex As Exception
            rethrow = errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.MsgBox, 235568,
                               "Error displaying Doctor's Orders.", ex,
                               "No remedy is available.", "VisitDtl:cmd_Med_Ass_Click")

            If rethrow Then Throw
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same flow as cmd_Med_Ass_Click, but for the selected disp_ProcDtls row and the
    ''' Procedures table, reporting errors under the same code.
    ''' </summary>
    Private Sub cmd_Proc_Ass_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Proc_Ass.Click
        Dim ext_doc As New NAV4_DBAcc.ExtDocuments
        Dim Selected_Row As Integer
        Dim test_sel As String

        Try
            Dim sel_proc As New NAV4_DBAcc.Procedures
            Selected_Row = Get_Selected_Med_Proc(1)
            If Selected_Row >= 0 Then
                test_sel = "Select * From Procedures Where Student_Key = " & cur_stud.Student_Key.ToString
                test_sel &= " And Proc_No = " & disp_ProcDtls(Selected_Row).Proc_No.ToString
                test_sel &= " Order By Doc_Seq_No desc"

                If sel_proc.Load_col(test_sel) > 0 Then
                    Selected_Row = ext_doc.Get_ExtDocs(cur_stud.Student_Key, "External Docus", sel_proc(0).Doc_Seq_No)
                    If ext_doc.Count > 0 Then test_sel = Generic.PrepareDoc(ext_doc(0), True)
                End If
            End If
        Catch ex As Exception
            rethrow = errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.MsgBox, 235568,
                               "Error displaying Doctor's Orders.", ex,
                               "No remedy is available.", "VisitDtl:cmd_Proc_Ass_Click")

            If rethrow Then Throw
        End Try

    End Sub

    Private Sub cmd_IHPDisplay_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles cmd_IHPDisplay.Click

        Dim ihp_index, active_ix As Integer
        Dim sel_ihp As NAV4_DBAcc.IHP

        Try
            ' An empty list returns silently, while a list with no selection prompts the user.
            If lv_IHPsList.Items.Count = 0 Then
                Exit Sub
            ElseIf lv_IHPsList.SelectedIndex = -1 Then
                ShowMsg("Please select an IHP before trying to view it.", "Select IHP First")
                Exit Sub
            End If

            active_ix = GetIHPIndex()
            If active_ix = -1 Then
                ShowMsg("The selected IHP could not be found.", "Select IHP First")
                Exit Sub
            End If
            sel_ihp = IHPz(active_ix)
            ' Open windows are found by the key "StudentKey-IHPNo-SeqNo", e.g. "512-3-1". A result
            ' of -1 means none is open and a new window is created; otherwise the existing one is
            ' brought forward.
            ihp_index = Generic.Get_NN_FormIndex(sel_ihp.Student_Key.ToString & "-" & sel_ihp.IHP_No.ToString & "-" & sel_ihp.Seq_No.ToString)
            sel_ihp = Nothing

            If ihp_index = -1 Then
                Dim myhandler As New NicNocProg

                'declare primary properties
                myhandler.Student_Rec = cur_stud
                'Change 3569. IHP really is a global variable...not CUR_IHP!!!!
                myhandler.IHPRec = IHPz(active_ix)
                ' The new window is editable only when this form is, and isAdministrative holds
                ' only when vstr_typ is 2.
                myhandler.CanEdit = Me.is_editable
                'Change 5805...hide JIT orders from regular users.
                myhandler.isAdministrative = (vstr_typ = 2)

                'show the form
                myhandler.Show()
            Else
                ' ihp_index is used directly as an index into My.Application.Windows.
                CntrlHelpers.Form2Front(CType(My.Application.Windows(ihp_index), NicNocProg))
            End If

        Catch ex As Exception
            rethrow = errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.MsgBox, 235548,
                            "Error displaying IHP record.", ex,
                            "No remedy is available.", "VisitDtl:cmd_IHPDisplay_Click")

            If rethrow Then Throw
        End Try

    End Sub

End Class
