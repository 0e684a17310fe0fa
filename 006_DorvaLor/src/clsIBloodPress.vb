' Builds the blood pressure report over Blood Pressure visits. The constructor adds Students and
' Visit_Special to the table list and picks student and visit columns. GetSQLStatement extends the
' stored filter so that only rows with that visit type and a student last name remain. Mode 0
' counts distinct students. Mode 1 returns distinct rows sorted with the newest visit first,
' unless the user's sort already names Visit_Date. Apart from the visit type, title and output
' page, the SQL matches the flowmeter report's.
Imports GrapeCity.ActiveReports

Imports NAV4_DBAcc

Public Class clsIBloodPress
    Inherits GenericReport

    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If Not MyBase.ActiveReport Is Nothing Then Return MyBase.ActiveReport
            MyBase.ActiveReport = New RptGeneric
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    Sub New()

        Me.ActiveReport = Nothing

        Me.ReportName = "BloodPress"
        Open_IRpts.Fill_Defaults(Me)

        Me.Title = "Blood Pressure Report"
        Me.RecordDescrip = "# of Students to check"

        Me.KeyName = clsRptList.Get_Next_Key

        Me.TableList.Add("Students")
        Me.TableList.Add("Visit_Special")

        Me.Select_String = "0.Student_Key, 1.Last_Name, 1.First_Name, 1.Middle_Initial, 1.Student_ID, " & _
            "1.Date_of_Birth, 1.Gender, 0.Visit_No, 0.Visit_Date"

        Me.FileName = RptStuf.AppPath_data & "Reports\rptBloodPress.htm"

        Me.ReviewFlag = ReviewFlagsEnum.Option
        Me.ReviewType = 0

    End Sub

    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        Dim ss As String, mss As String, ky As String
        Dim MT As String, ST As String

        ss = RptStuf.SQL_Stmt_Get(Me).Trim
        mss = ""
        ky = ""

        MT = Table_Abbr(MainTable)
        ST = Table_Abbr("Students")

        If ss.Length > 0 Then
            ss = ss & " And "
        Else
            ss = "Where "
        End If

        ' Rows whose Students side has no last name are excluded before the visit type test is
        ' added.
        ss = ss & ST & ".Last_Name Is Not NULL"

        ss = ss & " And " & Table_Abbr("Visit_Special") & ".Visit_Type = 'Blood Pressure'"

        Select Case typ
            Case 0
                ky = "Select Count(Distinct " & MT & ".Student_Key)"
                ky = ky & " " & sqlClause_From

                ss = ky & " " & ss

            Case 1
                ky = sqlClause_OrderBy

                ' The column list goes through Share_Rpts.DistinctWithSort together with the
                ' user's sort, before Visit_Date is added to that sort below.
                mss = "Select Distinct " & Share_Rpts.DistinctWithSort(Select_String, ky)
                mss = mss & " " & sqlClause_From & " " & ss

                If ky.Length > 0 Then
                    If Not ky.ToUpper.Contains("VISIT_DATE") Then
                        ky = ky & ", " & MT & ".Visit_Date desc"
                    End If
                Else
                    ' With no user sort, the clause begins with a space because mss is joined to
                    ' it directly.
                    ky = ky & " Order By " & MT & ".Visit_Date desc"
                End If

                ss = mss & ky

        End Select

        Return ss

    End Function

End Class
