''' <summary>
''' Sets up the Screening Template report with student identity fields and teacher names under
''' T-prefixed aliases, laid out by RptScrnForm. Teachers is the only table added, so its columns
''' carry the 1 prefix. GetSQLStatement is not overridden, so the inherited query building applies.
''' </summary>
Public Class clsIScrnForm
    Inherits GenericReport

    Public Sub New()
        ActiveReport = Nothing
        ReportName = "ScrnForm"
        Open_IRpts.Fill_Defaults(Me)
        Title = "Screening Template"
        RecordDescrip = "# of Students"
        KeyName = clsRptList.Get_Next_Key()
        'Change
        TableList.Add("Teachers")
        'Change End
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Student_ID, 0.Yr_Started_K, 0.Date_of_Birth, 1.Last_Name as TLast_Name, 1.First_Name as TFirst_Name, 1.Middle_Initial as TMiddle_Initial"
        FileName = AppPath_data & "Reports\rptScrnForm.htm"
    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            ' The layout is created on first read and then reused. The constructor's Nothing
            ' assignment leaves creation to that first read.
            If MyBase.ActiveReport Is Nothing Then
                MyBase.ActiveReport = New RptScrnForm()
            End If
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
End Class
