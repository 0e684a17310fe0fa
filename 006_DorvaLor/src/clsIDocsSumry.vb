' Configures two document-summary reports, both rendered by RptGenStudLst with the same review
' type. One lists students with their teacher's name, and the other adds the visit date and
' number. Each sets SubReportNo and review settings after Fill_Defaults, and its ActiveReport
' getter creates the report object on first read.
Imports GrapeCity.ActiveReports
Imports DorvaLor.RptStuf.Open_IRpts

Public Class clsIDocsSumry
    Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing
        ReportName = "DocsSumry"
        Open_IRpts.Fill_Defaults(Me)
        SubReportNo = 0
        Title = "Documents Summary"
        RecordDescrip = "# of Students to check"
        KeyName = clsRptList.Get_Next_Key()
        TableList.Add("Teachers")
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Student_ID, " _
                & "0.Date_of_Birth, 0.Yr_Started_K, 0.School_No, 1.Last_Name as TLast_Name, " _
                & "1.First_Name as TFirst_Name, 1.Middle_Initial as TMiddle_Initial"
        FileName = AppPath_data & "Reports\rptDocsSumry.htm"
        ReviewFlag = 1
        ReviewType = -61
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptGenStudLst
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

End Class
Public Class clsIDocsSumryVst
    Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing
        ReportName = "DocsSumryVst"
        Open_IRpts.Fill_Defaults(Me)
        SubReportNo = 2
        Title = "Visit Documents Summary"
        RecordDescrip = "# of Visits to check"
        KeyName = clsRptList.Get_Next_Key()
        ' Students and Teachers are added in that order; student columns here use prefix 1 and
        ' teacher columns prefix 2. Visit fields use prefix 0, whereas the student-level report
        ' above uses 0 and 1.
        TableList.Add("Students")
        TableList.Add("Teachers")
        Select_String = "1.Student_Key, 1.Last_Name, 1.First_Name, 1.Middle_Initial, 1.Student_ID, " _
            & "1.Date_of_Birth, 1.Yr_Started_K, 1.School_No, 2.Last_Name as TLast_Name, " _
            & "2.First_Name as TFirst_Name, 2.Middle_Initial as TMiddle_Initial, 0.Visit_Date, 0.Visit_No"
        FileName = AppPath_data & "Reports\rptDocsSumryVst.htm"
        ReviewFlag = 1
        ReviewType = -61
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptGenStudLst
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
End Class
