' Configures the alerts report: one row per student with school, identity fields and the teacher's
' name from the joined Teachers table, rendered by RptAAI.
Imports GrapeCity.ActiveReports
Imports DorvaLor.RptStuf.Open_IRpts

Public Class clsIGenAlert
    Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing
        ReportName = "GenAlert"
        Open_IRpts.Fill_Defaults(Me)
        SubReportNo = 5
        Title = "Alerts (Need to know)"
        RecordDescrip = "# of Students to check"
        KeyName = clsRptList.Get_Next_Key()
        TableList.Add("Teachers")
        Select_String = "0.Student_Key, 0.School_No, 0.Last_Name, 0.First_Name, 0.Middle_Initial, " &
            "0.Student_ID, 0.Date_of_Birth, 0.Gender, 1.Last_Name as TLast_Name, " &
            "1.First_Name as TFirst_Name, 1.Middle_Initial as TMiddle_Initial"
        FileName = AppPath_data & "Reports\rptAAI.htm"
        ' ReviewFlag is set but ReviewType is not, so ReviewType keeps whatever value it has after
        ' Fill_Defaults.
        ReviewFlag = 1
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptAAI
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
End Class
