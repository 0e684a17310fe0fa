' Lists administrative visits. The constructor sets the report up with Visit_Meds as an extra
' table. GetSQLStatement turns the stored filter from RptStuf.SQL_Stmt_Get into either a count of
' distinct visits (mode 0) or a distinct, sorted row list (mode 1), restricted to Visit_Type Admin
' in both modes.
Imports GrapeCity.ActiveReports

Imports NAV4_DBAcc

Public Class clsIAdminTasks
    Inherits GenericReport

    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If Not MyBase.ActiveReport Is Nothing Then Return MyBase.ActiveReport
            MyBase.ActiveReport = New RptAdminTasks
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    Sub New()

        Me.ActiveReport = Nothing

        Me.ReportName = "AdminTasks"

        Open_IRpts.Fill_Defaults(Me)

        Me.Title = "Administrative Tasks Report"
        Me.RecordDescrip = "# of Records"

        Me.KeyName = clsRptList.Get_Next_Key

        Me.TableList.Add("Visit_Meds")
        Me.Select_String = "0.Visit_Date, 0.Time_In, 0.Time_Out, 0.Notes, " & _
                           "0.Student_Key, 0.Admitted_By, 0.Student_Explanation, 0.ShortDescrip, " & _
                           "1.Interventions, " & _
                           "0.Visit_No, 0.Revision_No"

        Me.FileName = RptStuf.AppPath_data & "Reports\rptAdminTasks.htm"

    End Sub

    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        Dim ss As String

        ss = RptStuf.SQL_Stmt_Get(Me).Trim

        Dim MT As String = Table_Abbr(MainTable)
        Dim ky As String = ""
        Dim wh As String = ""

        If ss.Length > 0 Then
            ' References to .School_No in the stored filter are rewritten as .Student_Key before
            ' the Admin test is appended.
            ss = ss.Replace(".School_No", ".Student_Key")
            ss = ss & " And "
        Else
            ss = "Where "
        End If

        ss = ss & MT & ".Visit_Type = 'Admin'"

        Select Case typ
            Case 0
                ' Each visit is counted once by folding the student and visit number into one
                ' value. For example, Student_Key 57 with Visit_No 3 gives 5703.
                wh = "Select count(Distinct " & MT & ".Student_Key * 100 +" & MT & ".Visit_No)"
                wh = wh & " " & sqlClause_From

            Case 1
                ky = sqlClause_OrderBy

                wh = "Select Distinct " & Share_Rpts.DistinctWithSort(Select_String, ky)
                wh = wh & " " & sqlClause_From

                'the sort must contain a Date and Time. Add it if it isn't there.
                If ky.Length > 0 Then
                    ' Visit_Date and Time_In are appended only when the user's sort lacks them. A
                    ' sort that already names either one keeps its own direction for it.
                    If Not ky.ToLower.Contains("visit_date") Then
                        ky = ky & ", " & MT & ".Visit_Date desc"
                    End If
                    If Not ky.ToLower.Contains("time_in") Then
                        ky = ky & ", " & MT & ".Time_In"
                    End If
                Else
                    ky = "Order By " & MT & ".Visit_Date desc, " & MT & ".Time_In desc"
                End If

                ' Revision_No desc always comes last, so among rows that tie on every earlier key,
                ' the highest revision is listed first.
                ky = ky & ", " & MT & ".Revision_No desc"

                ss = ss & " " & ky

        End Select

        ' The Select and From text built in wh is put in front of the Where clause and the sort
        ' only at this point.
        ss = wh & " " & ss

        Return ss

    End Function

End Class
