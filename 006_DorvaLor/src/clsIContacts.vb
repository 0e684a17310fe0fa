Imports GrapeCity.ActiveReports
Imports DorvaLor.RptStuf.Open_IRpts

''' <summary>
''' Contact list definition. It shares its columns and ReviewType with clsIContsAlrtz and differs
''' only in layout.
''' </summary>
Public Class clsIContacts
    Inherits GenericReport
    Public Sub New()
        ' Assigning Nothing goes through the overriding setter and clears the base layout, so the
        ' first read of ActiveReport builds a fresh RptContacts.
        ActiveReport = Nothing
        ReportName = "Contacts"
        ' Fill_Defaults runs after ReportName is set, and the assignments that follow replace any
        ' values it gives those fields.
        Open_IRpts.Fill_Defaults(Me)
        Title = "Student Contacts"
        RecordDescrip = "# of Contact Recs"
        ' Each construction draws another key from clsRptList.
        KeyName = clsRptList.Get_Next_Key()
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial"
        FileName = AppPath_data & "Reports\rptContacts.htm"
        ReviewFlag = 1
        ReviewType = -81
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            ' The layout is created only when the base value is Nothing, and later reads return
            ' that same instance until the setter replaces it.
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptContacts
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

End Class
''' <summary>
''' Contacts plus alerts. It uses the same student columns as clsIContacts but the RptContsAlrtz
''' layout.
''' </summary>
Public Class clsIContsAlrtz
    Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing
        ReportName = "ContsAlrtz"
        Open_IRpts.Fill_Defaults(Me)
        Title = "Student Contacts and Alerts"
        RecordDescrip = "# of Contact Recs"
        KeyName = clsRptList.Get_Next_Key()
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial"
        FileName = AppPath_data & "Reports\rptContsAlrtz.htm"
        ReviewFlag = 1
        ReviewType = -81
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            ' This is the same lazy creation as in clsIContacts, building RptContsAlrtz instead,
            ' and assigning Nothing makes the next read build a new one.
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptContsAlrtz
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

End Class
