''' <summary>
''' Sets up the blank Screening Template, which reuses the RptScrnForm layout but selects only
''' Student_Key and adds no tables. GetSQLStatement ignores filters, BodyText and sorting and
''' returns fixed statements, so the count and the row set always agree on 11.
''' </summary>
Public Class clsIScrnFormBlank
    Inherits GenericReport

    Public Sub New()
        ActiveReport = Nothing
        ReportName = "ScrnFormBlank"
        SubReportNo = 1
        Open_IRpts.Fill_Defaults(Me)
        Title = "Screening Template (blank)"
        RecordDescrip = "# of Students"
        KeyName = clsRptList.Get_Next_Key()
        Select_String = "0.Student_Key"
        FileName = AppPath_data & "Reports\rptScrnFormBlank.htm"
    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then
                MyBase.ActiveReport = New RptScrnForm()
            End If
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    Public Overrides Function GetSQLStatement(typ As Integer) As String
        Dim SqlStmt As String
        ' typ 0 yields the constant 11 as the record count. Any other typ takes the first 11
        ' Student_Key values from Students using Top syntax, with no WHERE or ORDER BY.
        If typ = 0 Then
            SqlStmt = "Select 11"
        Else
            SqlStmt = "Select Top 11 " & "Student_Key from Students"
        End If
        Return SqlStmt

    End Function
End Class
