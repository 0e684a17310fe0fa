' Prints the rows for one student visit: the caller sets Student_Key and Visit_No before the
' report runs, DataInitialize loads matching rows into the shared RptStuf.revs collection, and
' Detail_Format copies the row at CurrentIndex into the text boxes.
Imports System.Drawing.Printing
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document
Imports GrapeCity.ActiveReports.Document.Section
Imports NAV4_DBAcc

Public Class RptPrivacyDtl

    Private lcl_Student_Key As Integer
    Private lcl_Visit_No As Short

    Public Property Student_Key As Integer
        Get
            Return lcl_Student_Key
        End Get
        Set(value As Integer)
            lcl_Student_Key = value
        End Set
    End Property

    Public Property Visit_No As Short
        Get
            Return lcl_Visit_No
        End Get
        Set(value As Short)
            lcl_Visit_No = value
        End Set
    End Property

    Private Sub RptPrivacyDtl_DataInitialize(sender As Object, e As EventArgs) Handles Me.DataInitialize

        ' For Student_Key 12 and Visit_No 3 this builds "Student_Key = 12 And Visit_No = 3 Order
        ' By Date_Time".
        Dim wStm As String = "Student_Key = " & Me.lcl_Student_Key.ToString
        wStm &= " And Visit_No = " & Me.lcl_Visit_No.ToString

        wStm &= " Order By Date_Time"
        ' Clearing first keeps rows from an earlier run out of the list.
        RptStuf.revs.Clear()
        ' RecordCount sets how many detail rows the report formats.
        Me.RecordCount = RptStuf.revs.Load_col(wStm)
    End Sub

    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        ' Skips an index past the loaded rows.
        If Me.CurrentIndex >= RptStuf.revs.Count Then Exit Sub
        With RptStuf.revs(CurrentIndex)
            txt_DateTime.Text = .Date_Time.ToString("MM/dd/yy HH:mm:ss")
            txt_Type.Text = .Review_Action
            txt_Nurse.Text = .NurseInitials
            txt_ForWhom.Text = Share_Rpts.RemoveStarredText(.ForWhom).Trim
            txt_Reason.Text = Share_Rpts.RemoveStarredText(.Reason).Trim
        End With

    End Sub

End Class
