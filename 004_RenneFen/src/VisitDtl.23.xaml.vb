' Loads a student's review records for visit zero and the given visit, ordered by date and time,
' into the privacy list view.
Option Explicit On

Imports System.Windows
Imports System.Speech.Synthesis
Imports Microsoft.Win32
Imports System.Drawing
Imports System.Windows.Controls

Partial Public Class VisitDtl
    Inherits System.Windows.Window

    Private Sub Fill_PrivacyHistory(ky As Integer, vst As Short)
        If revs Is Nothing Then revs = New NAV4_DBAcc.Visit_Reviews
        Dim nme_srch As String = "Student_Key = " & ky.ToString
        nme_srch &= " And Visit_No in (0, " & vst.ToString & ")"
        nme_srch &= " Order By Date_Time"
        ' A zero result from Load_col returns early, leaving the list's previous items in place.
        If revs.Load_col(nme_srch) = 0 Then Return
        disp_Privs = New dispPrivs(revs)
        lv_PrivRecs.ItemsSource = disp_Privs
    End Sub
End Class
