' Configures the Comments Summary report: student identity fields plus the teacher's name from the
' joined Teachers table, rendered by an RptAASumry object that the ActiveReport getter creates on
' first read.
Imports GrapeCity.ActiveReports
Imports NAV4_DBAcc
Imports DorvaLor.RptStuf.Open_IRpts

Public Class clsIComments
    Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing
        ReportName = "Comments"
        Open_IRpts.Fill_Defaults(Me)
        Title = "Comments Summary"
        RecordDescrip = "# of Students to check"
        SubReportNo = 1
        KeyName = clsRptList.Get_Next_Key()
        TableList.Add("Teachers")
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 1.Last_Name as TLast_Name, " _
            & "1.First_Name as TFirst_Name, 1.Middle_Initial as TMiddle_Initial, 0.Gender, " _
            & "0.Student_ID, 0.Yr_Started_K, 0.School_No"
        FileName = AppPath_data & "Reports\rptComments.htm"
        ReviewFlag = 1
        ' ReviewWho and ReviewReason are cleared to empty strings after Fill_Defaults, so whatever
        ' that call put there is replaced.
        ReviewWho = ""
        ReviewReason = ""
        ReviewType = -999
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptAASumry
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
End Class
