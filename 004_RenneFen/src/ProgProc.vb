' Tracks nested busy periods with a depth counter and disables a registered set of buttons while
' busy. The first ProgStart records each button's enabled state and disables the unfocused ones,
' and nested calls only raise the depth. Each ProgStart needs a matching ProgStop, and only the
' one that brings the depth back to zero re-enables the buttons.
Imports System.Windows

<System.Runtime.InteropServices.ComVisible(False)>
Public Class ProgProc
    Private lclProcDepth As Integer = 0
    Private lclCntrls As New List(Of Controls.Button)
    Private lclCntrlState As New List(Of Boolean)

    Public Sub AddControl(ByRef cntrl As Controls.Button)
        lclCntrls.Add(cntrl)
    End Sub

    Public Function InProcess() As Boolean
        ' True from the first ProgStart until the matching final ProgStop, however deeply the
        ' calls are nested.
        Return (lclProcDepth > 0)
    End Function

    Public Sub ProgStart()
        Dim i As Integer

        If lclProcDepth < 1 Then
            lclProcDepth = 1

            ' Disable the list of controls... unless they have the focus
            lclCntrlState.Clear()
            For i = 0 To lclCntrls.Count - 1
                ' The saved flag is the enabled state. ProgStop re-enables only
                ' buttons that were enabled when processing began.
                lclCntrlState.Add(lclCntrls(i).IsEnabled)
                If lclCntrls(i).IsFocused = False Then lclCntrls(i).IsEnabled = False
            Next
        Else
            ' Nested call: the buttons are already disabled and their states already saved, so
            ' only the depth changes.
            lclProcDepth += 1
        End If
    End Sub

    Public Sub ProgStop()
        Dim i As Integer

        If lclProcDepth > 1 Then
            lclProcDepth -= 1
        Else
            If lclProcDepth = 1 Then
                lclProcDepth = 0

                For i = 0 To lclCntrls.Count - 1
                    If lclCntrlState(i) = True Then lclCntrls(i).IsEnabled = True
                Next
            Else
                ' A ProgStop with no matching ProgStart leaves the depth at zero and touches no
                ' buttons.
                lclProcDepth = 0
            End If
        End If
    End Sub

    Public Sub RemoveControl(ByRef cntrl As Controls.Button)
        Try
            lclCntrls.Remove(cntrl)
        Catch ex As Exception
        End Try
    End Sub
End Class
