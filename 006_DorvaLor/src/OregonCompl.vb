' Defines two report descriptors for the Oregon compliance output, a main page and a second page,
' both inheriting GenericReport. Each constructor fills in the report's settings: its name, title,
' tables, selected columns, output template path, and a key taken from clsRptList.Get_Next_Key.
' Each constructor sets the base ActiveReport to Nothing. The ActiveReport getter then creates the
' matching renderer on the first read and returns that same object afterwards.
Imports System.Collections.ObjectModel

Public Class clsIOregonCompl
    Inherits GenericReport
    ''' <summary>Initializes a new instance of the <see cref="clsIOregonCompl"/> class.</summary>
    Public Sub New()
        MyBase.ActiveReport = Nothing
        MyBase.ReportName = "OregonCompl"

        RptStuf.Open_IRpts.Fill_Defaults(Me)

        Title = "Oregon Compliance Report"
        RecordDescrip = "# of Students"

        KeyName = clsRptList.Get_Next_Key()

        'tables
        TableList.Add("Schools")
        TableList.Add("Teachers")

        'print the following fields for each row
        Select_String = "0.Student_Key, 0.Enrolled, 0.Date_of_Birth, 0.Yr_Started_K, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 1.School_Name, 0.Student_ID, 2.Last_Name as TLast_Name, 2.First_Name as TFirst_Name, 2.Middle_Initial as TMiddle_Initial"

        FileName = RptStuf.AppPath_data & "Reports\rptOregonCompl.htm"
    End Sub

    ''' <summary>Gets or sets the active report.</summary>
    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then
                MyBase.ActiveReport = New RptOregonCompl
            End If
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
End Class


Public Class clsIOregonComplSub3
    Inherits GenericReport

    Public Sub New()
        MyBase.ActiveReport = Nothing
        MyBase.ReportName = "OregonComplSub3"

        ReportType = INAReport.INARptType.naImmunization
        ReportSubType = INAReport.INARptSubType.None

        SubReportNo = 0

        ShortDescrip = "OR Compliance, Pg 2"
        MainTable = "Students"
        ' This constructor does not call Fill_Defaults, so the table list is built here from
        ' scratch. MainTable is its first and only entry, and Student_Key is the only selected
        ' field.
        TableList = New Collection(Of String)
        TableList.Add(MainTable)

        Title = "Oregon Compliance Report-Page 2"
        RecordDescrip = "# of Students"

        KeyName = clsRptList.Get_Next_Key()

        'select fields
        PrintWidth = 10
        Select_String = "0.Student_Key"

        FileName = RptStuf.AppPath_data & "Reports\rptOregonComplSub3.htm"


        'list supertool forms/etc this report will greyout
        ReviewFlag = 1
        ReviewType = -81
    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then
                MyBase.ActiveReport = New RptOregonComplSub3
            End If
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property


End Class
