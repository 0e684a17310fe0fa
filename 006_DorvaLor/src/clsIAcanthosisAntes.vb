' Defines the acanthosis screening report. The constructor adds the Screenings table, the student
' columns and the output page, and GetSQLStatement builds SQL for two modes. Mode 0 takes the base
' class query and makes sure it is limited to acanthosis screenings. Mode 1 builds a grouped query
' of each student's latest acanthosis screening date, then UNIONs it with one placeholder row per
' start year after 1980, and sorts with the start year first.
Imports GrapeCity.ActiveReports

Imports NAV4_DBAcc

#Region "clsIAcanthosisAntes"

Public Class clsIAcanthosisAntes
    Inherits GenericReport

    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If Not MyBase.ActiveReport Is Nothing Then Return MyBase.ActiveReport
            MyBase.ActiveReport = New RptAcanthosisAntes
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    Sub New()

        Me.ActiveReport = Nothing

        Me.ReportName = "AcanthosisAntes"

        Open_IRpts.Fill_Defaults(Me)

        Me.Title = "Acanthosis Report"
        Me.RecordDescrip = "# of Students"

        Me.KeyName = clsRptList.Get_Next_Key
        Me.PrintWidth = 10

        Me.TableList.Add("Screenings")
        Me.Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Student_ID, 0.Date_of_Birth, 0.Gender, 0.Yr_Started_K, 0.School_No"

        Me.FileName = RptStuf.AppPath_data & "Reports\rptAntes.htm"

    End Sub

    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        Dim ss As String, ky As String, whereStr As String, unionStr As String

        ss = ""

        Select Case typ
            Case 0
                ss = MyBase.GetSQLStatement(0)
                ' The Screening_Type test is added only when the base query does not already
                ' mention Screening_Type, so an existing filter on that column is not doubled.
                If Not ss.Contains(".Screening_Type") Then
                    If Not ss.Contains("Where ") Then
                        ss = ss & "Where "
                    Else
                        ss = ss & " And "
                    End If
                    ss = ss & Table_Abbr("Screenings") & ".Screening_Type = 'Acanthosis'"
                End If
            Case 1 ' Both Antes and Past Years
                Dim MT As String, ST As String

                MT = Table_Abbr(MainTable)
                ST = Table_Abbr("Screenings")

                'Build the 1st SQL portion. It Includes a Group by Clause and the Max Function for the Health Info
                ss = "Select " & Select_String & ", Max(" & ST & ".Screening_Date) as Screening_Date"
                ss = ss & " " & sqlClause_From & " "

                whereStr = sqlClause_Where
                ' With no user filter the clause starts with Where; otherwise the screening test
                ' is joined on with And. The same whereStr is reused for the second half of the
                ' UNION.
                If whereStr.Length = 0 Then whereStr = "Where " Else whereStr = whereStr & " And "
                ss = ss & whereStr

                'Build Antes (without the year started in the where statement)
                ss = ss & "(" & ST & ".Screening_Type = 'Acanthosis'"
                ss = ss & ")"

                ' Group By repeats the whole column list, so Max(Screening_Date) collapses each
                ' student's acanthosis screenings into one row carrying the latest date.
                ss = ss & " Group By " & Select_String

                ' Both halves of a UNION need the same column count. The first half has ten
                ' columns: the nine in Select_String plus Max(Screening_Date). The placeholder
                ' half therefore supplies ten values, with Yr_Started_K in eighth place to match
                ' the eighth entry of Select_String and Null as Screening_Date in tenth.
                unionStr = RptStuf.CRLF & "UNION" & RptStuf.CRLF

                'add in the 2nd table. I use the Health History again for the fields.
                unionStr = unionStr & "Select Distinct Null, Null as Last_Name, Null as First_Name, Null as Middle_Initial, " & _
                            "Null, Null, Null, " & MT & ".Yr_Started_K," & _
                            " Null, Null as Screening_Date"
                unionStr = unionStr & " " & sqlClause_From & " "

                unionStr = unionStr & whereStr

                'and add in the last batch of Students and year started
                unionStr = unionStr & MT & ".Yr_Started_K > 1980"

                ss = ss & unionStr

                ky = sqlClause_OrderBy
                If ky.Length = 0 Then
                    ky = "Order By " & MT & ".Yr_Started_K desc, Last_Name, First_Name, Middle_Initial"
                Else
                    ' Table prefixes are stripped from the user's sort, leaving bare column names
                    ' that both halves of the UNION share.
                    ky = ky.Replace(MT & ".", "").Replace(ST & ".", "")

                    If Not ky.ToLower.Contains("yr_started_k") Then
                        ' Substring(9) drops the leading Order By and its space (nine characters)
                        ' so the start year can be put first. For example, Order By Last_Name
                        ' becomes Order By, then the main abbreviation with .Yr_Started_K desc,
                        ' then Last_Name.
                        ky = "Order By " & MT & ".Yr_Started_K desc, " & ky.Substring(9)
                    End If
                End If

                ss = ss & " " & ky

        End Select

        Return ss

    End Function

End Class

#End Region
