' Configures two form-letter reports over students with their teacher's name: a fixed message
' letter and a fill-in letter. Both join Teachers and select the same columns. They differ in
' report name, title, output file, review type and the report class their ActiveReport getter
' creates on first read.
Imports GrapeCity.ActiveReports
Imports DorvaLor.RptStuf.Open_IRpts

Public Class clsIFormLetter
    Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing
        ReportName = "FormLetter"
        Open_IRpts.Fill_Defaults(Me)
        Title = "Important Message"
        RecordDescrip = "# of Students"
        KeyName = clsRptList.Get_Next_Key()
        TableList.Add("Teachers")
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Student_ID, 0.Yr_Started_K, " _
            & "0.Date_of_Birth, 1.Last_Name as TLast_Name, 1.First_Name as TFirst_Name, 1.Middle_Initial as TMiddle_Initial"

        FileName = AppPath_data & "Reports\rptFormLetter.htm"
        ReviewFlag = 1
        ReviewType = -42
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            ' Built only when first read, and rebuilt after ActiveReport is set back to Nothing.
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptFormLetter
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
End Class
Public Class clsIFormLetterFillin
    Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing
        ReportName = "FormLetterFillIn"
        Open_IRpts.Fill_Defaults(Me)
        Title = "Fill In Form Letter"
        RecordDescrip = "# of Students"
        KeyName = clsRptList.Get_Next_Key()
        TableList.Add("Teachers")
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Student_ID, 0.Yr_Started_K, " _
            & "0.Date_of_Birth, 1.Last_Name as TLast_Name, 1.First_Name as TFirst_Name, 1.Middle_Initial as TMiddle_Initial"

        FileName = AppPath_data & "Reports\rptFormLetterFillIn.htm"
        ReviewFlag = 1
        ReviewType = -41
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            ' The fill-in variant builds RptFormLetterFillin instead of RptFormLetter, in the same
            ' lazy way.
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptFormLetterFillin
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
End Class
