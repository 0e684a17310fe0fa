' Configures three CDC growth-chart reports (height/weight, BMI, and both together) on top of
' GenericReport. Each constructor clears ActiveReport, sets ReportName and then calls
' Open_IRpts.Fill_Defaults. Only after that does it assign the title, key, column list, output
' .htm path and review settings, so those later values are the ones that stick. All three select
' the same student columns from the main table. They differ only in name, output file, review type
' and the report object their ActiveReport getter builds on demand.
Imports GrapeCity.ActiveReports
Imports DorvaLor.RptStuf.Open_IRpts

Public Class clsIChartHtWt
    Inherits GenericReport
    Public Sub New()
        ' Assigning Nothing goes through the overridden setter; leaving the base value empty makes
        ' the getter below build the chart report the first time it is read.
        ActiveReport = Nothing
        ReportName = "ChartHtWt"
        Open_IRpts.Fill_Defaults(Me)
        Title = "CDC Height/Weight Chart"
        RecordDescrip = "# of Students to check"
        KeyName = clsRptList.Get_Next_Key()
        PrintWidth = 0
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Gender, 0.Date_of_Birth"
        FileName = AppPath_data & "Reports\rptChartHtWt.htm"
        ReviewFlag = 1
        ReviewType = -14
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            ' Lazy creation: the report object is built on first read, and setting ActiveReport
            ' back to Nothing makes the next read build a new one.
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptChartHtWt
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
End Class
Public Class clsIChartBMI
    Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing
        ReportName = "ChartBMI"
        Open_IRpts.Fill_Defaults(Me)
        Title = "CDC BMI Chart"
        RecordDescrip = "# of Students to check"
        KeyName = clsRptList.Get_Next_Key()
        PrintWidth = 0
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Gender, 0.Date_of_Birth"
        FileName = AppPath_data & "Reports\rptChartBMI.htm"
        ReviewFlag = 1
        ReviewType = ReviewTypesEnum.ReportBMI
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptChartBMI
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
End Class
Public Class clsIChartHtWt_BMI
    Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing
        ReportName = "ChartHtWt_BMI"
        Open_IRpts.Fill_Defaults(Me)
        Title = "CDC Ht/Wt & BMI Charts"
        RecordDescrip = "# of Students to check"
        KeyName = clsRptList.Get_Next_Key()
        PrintWidth = 0
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Gender, 0.Date_of_Birth"
        FileName = AppPath_data & "Reports\rptChartHtWt_BMI.htm"
        ReviewFlag = 1
        ReviewType = ReviewTypesEnum.ReportBMI
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptChartHtWt_BMI
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
End Class
