' Deletes an immunization type after confirming in the database that no immunization records still
' use its code, and after the user agrees. The function returns False on refusal, cancellation or
' a logged failure, and True only once the delete has run. On success it removes the item from the
' displayed collection, clears the caller's reference and rebinds the grid so the row disappears.
Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports NAV4_DBAcc.SharedFns

Partial Public Class Admin
    Inherits Window

#Region "Class variables, enums, & structures"

#End Region

#Region "Private support functions"

    ''' <summary>
    ''' itm is passed ByRef, so setting it to Nothing after a successful delete also clears the
    ''' caller's variable.
    ''' </summary>
    Private Function Delete_Imm(ByRef itm As dispImmReq) As Boolean
        Delete_Imm = False
        Dim SQLCmd As String = "Select Count(Immuniz_Code) From Immunizations " _
                                  & "Where Immuniz_Code = " & itm.Immunization_Number.ToString
        Dim ResultStr As String = DB_Access.ScalarResult(NA_Globals.DBType, SQLCmd)

        ' An empty scalar result is treated as a failed lookup, so deletion is refused rather than
        ' assumed to be allowed.
        Select Case ResultStr
            Case Is = ""
                SQLCmd = "Problem encountered when verifying that this immunization" & CRLF
                SQLCmd &= "has no assigned immunization records." & CRLF
                SQLCmd &= "This immunization cannot be deleted at this time."
                ShowMsg(SQLCmd, "Database retrieval error")
            Case Else
                If ResultStr <> "0" Then
                    '_____ Immunization found to be associated with students _____
                    SQLCmd = "This immunization has " & ResultStr & " immunization record"
                    ' The count is inserted as text. A result of "3" gives "3 immunization
                    ' records", while "1" keeps the singular "record".
                    If ResultStr <> "1" Then SQLCmd &= "s"
                    SQLCmd &= " associated with it." & CRLF
                    SQLCmd &= "You must replace these records with alternate ones for" & CRLF
                    SQLCmd &= "each of these students." & CRLF & CRLF
                    SQLCmd &= "This immunization cannot be deleted at this time."
                    ShowMsg(SQLCmd, "Immunization has Records")
                    Exit Function
                End If

                '_____ OK to remove selected immunization _____
                SQLCmd = "Are you sure you want to delete the immunization '" & itm.Text & "'?"
                ' Because No is the default button, pressing Enter cancels the delete; only an
                ' explicit Yes continues.
                If MessageBox.Show(SQLCmd, "Verify Delete", MessageBoxButton.YesNo,
                                    MessageBoxImage.Question, MessageBoxResult.No) _
                                    = MessageBoxResult.No Then Exit Function
                Try
                    SQLCmd = "Delete From State_Immunizations Where " _
                                & "Immuniz_Code = " & itm.Immunization_Number.ToString
                    DB_Access.Run_SQL_Cmd(NA_Globals.DBType, SQLCmd)
                    Delete_Imm = True
                Catch ex As Exception
                    SQLCmd = "Problem encountered when deleting this immunization." & CRLF
                    SQLCmd &= "Error:" & ex.Message & CRLF & CRLF
                    SQLCmd &= "This immunization has not been deleted!"
                    ' The error is logged, and the handler's return value decides whether the
                    ' exception is rethrown or the function simply returns False.
                    rethrow = DB_Access.Error_Hndlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.Log,
                                                                235204, SQLCmd, ex,
                                                                "No remedy is available.",
                                                                "Admin:dg_ImmReqs_KeyDown")
                    If rethrow Then Throw
                    Exit Function
                End Try

                '_____ Immunization deleted, remove it from the Display _____
                disp_ImmReqs.FindIndex(itm.Immunization_Number)
                disp_ImmReqs.Remove(itm)
                itm = Nothing

                ' Clearing ItemsSource before assigning the same collection again forces the grid
                ' to rebind and drop the removed row.
                dg_ImmReqs.ItemsSource = Nothing
                dg_ImmReqs.ItemsSource = disp_ImmReqs
        End Select
    End Function

#End Region

End Class
