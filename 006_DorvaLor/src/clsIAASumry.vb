' Five report definitions share one pattern. Each subclass of GenericReport fills in, from its
' constructor, the report name, title, record caption, key, extra table, column list, output page
' and review flag, and builds its layout object only when that object is first read. Four of them
' lay out through RptAASumry and differ only in name, title, output page and SubReportNo. clsIAAI
' uses RptAAI, and its column list adds Date_of_Birth and drops Yr_Started_K. None of them
' overrides GetSQLStatement, so their query text comes from GenericReport.
Imports GrapeCity.ActiveReports

Imports NAV4_DBAcc

#Region "clsIAASumryShort"

Public Class clsIAASumryShort
    Inherits GenericReport

    ''' <summary>
    ''' The first Get stores a new RptAASumry in the base property, and later Gets return that same
    ''' instance. Assigning Nothing makes the next Get build a fresh one.
    ''' </summary>
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If Not MyBase.ActiveReport Is Nothing Then Return MyBase.ActiveReport
            MyBase.ActiveReport = New RptAASumry
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    Sub New()

        ' This goes through the overridden setter, so the base holds no report and the first read
        ' of ActiveReport creates a new one.
        Me.ActiveReport = Nothing

        Me.ReportName = "AASumryShort"

        ' ReportName is set before Fill_Defaults runs. Each property assigned after this call
        ' replaces any value Fill_Defaults put there.
        Open_IRpts.Fill_Defaults(Me)

        Me.Title = "Alerts/Allergies Summary (Short)"
        Me.RecordDescrip = "# of Students to check"
        ' Only this class (2) and clsIAlertUpdate (3) set SubReportNo. The other three classes in
        ' this file keep whatever Fill_Defaults left.
        Me.SubReportNo = 2

        ' Each instance takes its key from clsRptList.Get_Next_Key when it is constructed.
        Me.KeyName = clsRptList.Get_Next_Key

        Me.TableList.Add("Teachers")
        ' The teacher name columns are aliased TLast_Name, TFirst_Name and TMiddle_Initial so they
        ' do not clash with the 0-prefixed Last_Name, First_Name and Middle_Initial in the same
        ' result.
        Me.Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, " & _
                           "1.Last_Name as TLast_Name, 1.First_Name as TFirst_Name, " & _
                           "1.Middle_Initial as TMiddle_Initial, 0.Gender, 0.Student_ID, 0.Yr_Started_K, 0.School_No"

        Me.FileName = RptStuf.AppPath_data & "Reports\rptAASumryShort.htm"

        Me.ReviewFlag = ReviewFlagsEnum.Option

    End Sub

End Class

#End Region

#Region "clsIAlertUpdate"

Public Class clsIAlertUpdate
    Inherits GenericReport

    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If Not MyBase.ActiveReport Is Nothing Then Return MyBase.ActiveReport
            MyBase.ActiveReport = New RptAASumry
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    Sub New()

        Me.ActiveReport = Nothing

        Me.ReportName = "AlertUpdate"

        Open_IRpts.Fill_Defaults(Me)

        Me.Title = "Alerts to be updated"
        Me.RecordDescrip = "# of Students to check"
        ' This uses the same column list, extra table and review flag as the short summary. Only
        ' ReportName, Title, SubReportNo and FileName differ.
        Me.SubReportNo = 3

        Me.KeyName = clsRptList.Get_Next_Key

        Me.TableList.Add("Teachers")
        Me.Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, " & _
                           "1.Last_Name as TLast_Name, 1.First_Name as TFirst_Name, " & _
                           "1.Middle_Initial as TMiddle_Initial, 0.Gender, 0.Student_ID, 0.Yr_Started_K, 0.School_No"

        Me.FileName = RptStuf.AppPath_data & "Reports\rptAlertUpdate.htm"

        Me.ReviewFlag = ReviewFlagsEnum.Option

    End Sub

End Class

#End Region

#Region "clsIAllergySumry"

Public Class clsIAllergySumry
    Inherits GenericReport

    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If Not MyBase.ActiveReport Is Nothing Then Return MyBase.ActiveReport
            MyBase.ActiveReport = New RptAASumry
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    Sub New()

        Me.ActiveReport = Nothing

        Me.ReportName = "AllergySumry"

        Open_IRpts.Fill_Defaults(Me)

        Me.Title = "Allergies Summary"
        Me.RecordDescrip = "# of Students to check"

        Me.KeyName = clsRptList.Get_Next_Key

        Me.TableList.Add("Teachers")
        Me.Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, " & _
                           "1.Last_Name as TLast_Name, 1.First_Name as TFirst_Name, " & _
                           "1.Middle_Initial as TMiddle_Initial, 0.Gender, 0.Student_ID, 0.Yr_Started_K, 0.School_No"

        Me.FileName = RptStuf.AppPath_data & "Reports\rptAllergySumry.htm"

        Me.ReviewFlag = ReviewFlagsEnum.Option

    End Sub

End Class

#End Region

#Region "clsIAAI"

Public Class clsIAAI
    Inherits GenericReport

    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If Not MyBase.ActiveReport Is Nothing Then Return MyBase.ActiveReport
            MyBase.ActiveReport = New RptAAI
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    Sub New()

        Me.ActiveReport = Nothing

        Me.ReportName = "AAI"

        Open_IRpts.Fill_Defaults(Me)

        Me.Title = "Alerts/Allergies/Health History"
        Me.RecordDescrip = "# of Students to check"

        Me.KeyName = clsRptList.Get_Next_Key

        Me.TableList.Add("Teachers")
        ' The column order differs from the other four classes here: School_No comes second, and
        ' Date_of_Birth takes the place of Yr_Started_K.
        Me.Select_String = "0.Student_Key, 0.School_No, 0.Last_Name, 0.First_Name, 0.Middle_Initial, " &
                           "0.Student_ID, 0.Date_of_Birth, 0.Gender, 1.Last_Name as TLast_Name, " &
                           "1.First_Name as TFirst_Name, 1.Middle_Initial as TMiddle_Initial"

        Me.FileName = RptStuf.AppPath_data & "Reports\rptAAI.htm"

        Me.ReviewFlag = ReviewFlagsEnum.Option

    End Sub

End Class

#End Region

#Region "clsIAASumry"

Public Class clsIAASumry
    Inherits GenericReport

    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If Not MyBase.ActiveReport Is Nothing Then Return MyBase.ActiveReport
            MyBase.ActiveReport = New RptAASumry
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    Sub New()

        Me.ActiveReport = Nothing

        Me.ReportName = "AASumry"

        Open_IRpts.Fill_Defaults(Me)

        Me.Title = "Alerts/Allergies Summary"
        Me.RecordDescrip = "# of Students to check"

        Me.KeyName = clsRptList.Get_Next_Key

        Me.TableList.Add("Teachers")
        Me.Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, " & _
                           "1.Last_Name as TLast_Name, 1.First_Name as TFirst_Name, " & _
                           "1.Middle_Initial as TMiddle_Initial, 0.Gender, 0.Student_ID, 0.Yr_Started_K, 0.School_No"

        Me.FileName = RptStuf.AppPath_data & "Reports\rptAASumry.htm"

        Me.ReviewFlag = ReviewFlagsEnum.Option

    End Sub

End Class

#End Region
