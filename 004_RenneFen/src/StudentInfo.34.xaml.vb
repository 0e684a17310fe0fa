' Code-behind for the StudentInfo window that governs the IHP editing area, cleans up temporary
' document files, and counts a student's external document records. Set_Access_IHPs derives each
' control's read-only state from the caller's open flag, the OK2ChangeIHPs permission, the list's
' item count and the selected option button. ShowSomeIHPs steps the list filter until the list
' shows entries. Delete_TempDocs prunes the docs2BDeleted list, and extDocsFor runs a scalar count
' query.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.CntrlHelpers

Imports DorvaLor.MiscRptFns


Partial Public Class StudentInfo
    Inherits System.Windows.Window


    Private Sub Set_Access_IHPs(is_open As Boolean)

        ' The caller's flag is only honoured when OK2ChangeIHPs also allows changes, so a closed
        ' flag or a denied permission both give a locked state.
        is_open = is_open AndAlso Me.OK2ChangeIHPs()

        If is_open = True Then
            Me.cmd_IHPAdd.Visibility = Windows.Visibility.Visible
        Else
            Me.cmd_IHPAdd.Visibility = Windows.Visibility.Collapsed
        End If

        Dim can_change = Me.OK2ChangeIHPs()
        ' not_edit is True when the area is closed, changes are denied, or the list is empty; the
        ' shared fields below all use it.
        Dim not_edit = Not is_open OrElse Not can_change OrElse Me.lv_IHPsList.Items.Count <= 0

        ' With an empty list, an open Add button is bolded, and is_open is then cleared so that
        ' both combo boxes below stay locked.
        If lv_IHPsList.Items.Count = 0 Then
            If is_open Then
                Me.cmd_IHPAdd.FontWeight = FontWeights.Bold
            End If
            is_open = False
        Else
            Me.cmd_IHPAdd.FontWeight = FontWeights.Regular
        End If


        Me.opt_IHPNicNoc.IsEnabled = NA_Globals.UseNicNoc AndAlso Not not_edit
        Me.opt_EAPFreeForm.IsEnabled = Not not_edit

        ' The checked option decides which combo box may be edited; even that one unlocks only
        ' while the current IHP is new.
        If Me.opt_IHPNicNoc.IsEnabled AndAlso Me.opt_IHPNicNoc.IsChecked Then

            cbo_IsReadOnly(Me.cbo_IHP, Not is_open OrElse Not can_change OrElse Not Me.Get_CurrentIHP.IsNew)
            cbo_IsReadOnly(Me.cbo_EAP, True)
            Me.rtb_EAP.IsReadonly = True

        ElseIf Me.opt_EAPFreeForm.IsEnabled AndAlso Me.opt_EAPFreeForm.IsChecked Then

            cbo_IsReadOnly(Me.cbo_IHP, True)
            cbo_IsReadOnly(Me.cbo_EAP, Not is_open OrElse Not can_change OrElse Not Me.Get_CurrentIHP.IsNew)
            Me.rtb_EAP.IsReadonly = Not is_open OrElse Not can_change OrElse Not Me.Get_CurrentIHP.IsNew

        Else

            cbo_IsReadOnly(Me.cbo_IHP, True)
            cbo_IsReadOnly(Me.cbo_EAP, True)
            Me.rtb_EAP.IsReadonly = True

        End If

        Me.dg_IHPs.IsReadOnly = not_edit
        Me.txt_IHPName.IsReadOnly = not_edit
        Me.rtb_EAP.IsReadonly = not_edit
        Me.chk_IHPMedOrders.IsEnabled = Not not_edit

        Me.txt_IHPNotes.IsReadOnly = not_edit

        Call SafeNativeMethods.Do_Events()

    End Sub


    ''' <summary>
    ''' Tries filter indexes 0, 1 and then 2, stopping at the first that leaves the list non-empty.
    ''' If the student has no IHPs at all, the filter is left alone.
    ''' </summary>
    Private Sub ShowSomeIHPs()

        Dim prog_ctrl_sav = Me.prog_ctrl
        Try
            ' prog_ctrl is cleared while the selection changes and is restored in Finally,
            ' including on the early Return or an error.
            Me.prog_ctrl = False

            If Me.cur_stud.IHPz.Count = 0 Then Return

            If cbo_ShowIHPs.SelectedIndex <> 0 Then
                Me.cbo_ShowIHPs.SelectedIndex = 0
                ' Events are pumped after each selection change so the item count checked next
                ' reflects the new filter.
                Call SafeNativeMethods.Do_Events()
            End If

            If lv_IHPsList.Items.Count = 0 Then
                Me.cbo_ShowIHPs.SelectedIndex = 1
                Call SafeNativeMethods.Do_Events()

                If lv_IHPsList.Items.Count = 0 Then
                    Me.cbo_ShowIHPs.SelectedIndex = 2
                    Call SafeNativeMethods.Do_Events()
                End If

            End If

        Catch ex As Exception
            If RenneFen.uiTrace Then

                Logit.LogMulti("StudentInfo.ShowSomeIHPs: Error - " & ex.Message)

            End If
        Finally
            Me.prog_ctrl = prog_ctrl_sav

        End Try

    End Sub


    Private Sub Delete_TempDocs()

        If docs2BDeleted.Count > 0 Then

            Dim doc_nm As String
            ' Walks backwards so RemoveAt does not shift entries not yet visited.
            For nx = docs2BDeleted.Count - 1 To 0 Step -1
                doc_nm = docs2BDeleted.Item(nx).Trim
                If doc_nm.Length > 0 Then
                    If System.IO.File.Exists(doc_nm) Then

                        ' A path is dropped when it is blank, no longer exists, or Delete_Rpt
                        ' returns 0; any other result keeps it listed for a later call.
                        If GenTools.Delete_Rpt(doc_nm, False, False) = 0 Then
                            docs2BDeleted.RemoveAt(nx)
                        End If

                    Else
                        Me.docs2BDeleted.RemoveAt(nx)
                    End If

                Else
                    Me.docs2BDeleted.RemoveAt(nx)
                End If
            Next

        End If

    End Sub


    '---------------------------------------------------------------------------------------
    ' Procedure : extDocsFor
    ' DateTime  : 9/4/2006
    ' Purpose   : Check if a document table entry exists for a student
    '---------------------------------------------------------------------------------------
    '
    Private Function extDocsFor(studKy As Integer) As Integer

        ' Counts rows for the given student's key that have the external document type.
        Dim sql As String = "Select count(*) From ExtDocuments Where " &
            "Student_Key = " & studKy.ToString &
            " And Document_Type = 'External Docus'"

        ' The sql variable is reused to hold the scalar result as text.
        sql = RenneFen.DB_Access.ScalarResult(NA_Globals.DBType, sql)

        ' ParseInt is given 0 as its fallback value.
        Return ParseInt(sql, 0)

    End Function


End Class
