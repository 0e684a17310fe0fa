' Runs the detail section a set number of times without a data source, by counting instead of
' reading records. The caller sets RecordCount before the report runs. DataInitialize then resets
' the position and registers a single placeholder field. Each FetchData moves the position forward
' and signals the end once it reaches RecordCount. CurrentIndex exposes the zero-based position of
' the row being printed, and FetchData can be overridden.
Imports System.ComponentModel

Public Class NABaseSubRpt
    Inherits GrapeCity.ActiveReports.SectionReport

    'Required by the ActiveReports designer
    Private ARcomponents As IContainer

    Private RptParms As GenericReport
    Private lclIsSubReport As Boolean
    Private lclTag As String
    Private recCnt As Integer
    ''' <summary>
    ''' Holds the index of the last fetched row; it starts at -1 so the first fetch moves it to 0.
    ''' </summary>
    Private curRec As Integer

    'NOTE: The following procedure is required by the ActiveReports designer
    'It can be modified using the ActiveReports designer.
    'Do not modify it using the code editor!
    Protected Overloads Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports designer
    'It can be modified using the ActiveReports designer.
    'Do not modify it using the code editor!
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As New ComponentModel.ComponentResourceManager(GetType(NABaseRpt))
    End Sub

    Public Sub New()
        MyBase.New()
        Try
            'This call is required by the ActiveReports designer.
            InitializeComponent()

            RptParms = Nothing
            lclIsSubReport = True
            lclTag = ""
            recCnt = 0
            curRec = -1
        Catch clsE As Exception
            Call RptStuf.Err_Hndler(clsE, ReportData.UserCancelled, "NABaseSubRpt:New")
        End Try

    End Sub

    ''' <summary>
    ''' Setting this during a run shifts where counting resumes, since FetchData only adds one to it
    ''' and compares with RecordCount.
    ''' </summary>
    Public Property CurrentIndex() As Integer
        Get
            Return curRec
        End Get
        Set(ByVal Value As Integer)
            curRec = Value
        End Set
    End Property

    Public Property IsSubReport() As Boolean
        Get
            Return lclIsSubReport
        End Get
        Set(ByVal Value As Boolean)
            lclIsSubReport = Value
        End Set
    End Property

    Public Property RecordCount() As Integer
        Get
            Return recCnt
        End Get
        Set(ByVal Value As Integer)
            recCnt = Value
        End Set
    End Property

    Public Property ReportData() As GenericReport
        Get
            Return RptParms
        End Get
        Set(ByVal Value As GenericReport)
            RptParms = Value
        End Set
    End Property

    Public Property Tag() As String
        Get
            Return lclTag
        End Get
        Set(ByVal Value As String)
            lclTag = Value.Trim
        End Set
    End Property


    Private Sub NABaseSubRpt_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart

    End Sub

    Public Sub NABaseRpt_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
        Try
            ' A RecordCount of -1 skips field setup; FetchData then ends at once, because -1 + 1 =
            ' 0 is already at least -1.
            If RecordCount = -1 Then Exit Sub

            curRec = -1
            ' The report needs at least one field for FetchData to return rows, so a placeholder
            ' is registered.
            Me.Fields.Add("Dummy")

        Catch clsE As Exception
            Call RptStuf.Err_Hndler(clsE, ReportData.UserCancelled, "NABaseSubRpt:DataInitialize [" + ReportData.ReportName + "]")
        End Try

    End Sub

    Public Overridable Sub NABaseRpt_FetchData(ByVal sender As Object, ByVal eArgs As GrapeCity.ActiveReports.SectionReport.FetchEventArgs) Handles Me.FetchData

        Try
            curRec += 1
            ' With RecordCount 3, fetches give indexes 0, 1 and 2 as rows, and index 3 ends the
            ' data; a count of 0 ends on the first fetch.
            If curRec >= RecordCount Then
                eArgs.EOF = True
            Else
                Me.Fields("Dummy").Value = ""
                eArgs.EOF = False
            End If

            Do_Events()
        Catch clsE As Exception
            Call RptStuf.Err_Hndler(clsE, ReportData.UserCancelled, "NABaseSubRpt:FetchData [" + ReportData.ReportName + "]")
        End Try
    End Sub


End Class
