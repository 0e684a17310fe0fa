' Builds a detail subreport that lists the screenings of one type (Spinal, Head Lice or Dental),
' with one row per screening. At ReportStart it adds a type filter to the report's SQL, loads and
' de-duplicates the screenings, and loads the observation labels for that type. Detail_Format then
' uses CurrentIndex to pick each screening, looks up its student, and fills the name or screener,
' disposition, date, result and notes boxes. ScreeningType and UseStudentName need to be set
' before ReportStart, because it reads their fields. Option Compare Text makes "=" and Select Case
' string matches in this file case-insensitive.
Option Compare Text

Imports System.Collections.ObjectModel
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document
Imports NAV4_DBAcc

Public Class RptScrnListTypeDtl
    Inherits NABaseSubRpt
    Dim Scrns As Screenings
    Dim stdnts As Students
    ''' <summary>
    ''' When true, the first column shows the student's full name; otherwise it shows the screener
    ''' resolved from Administered_By.
    ''' </summary>
    Dim useStudName As Boolean = False
    ''' <summary>
    ''' Holds one of three canonical names, and "Spinal" is the fallback, so SQL, labels and Select
    ''' Case branches always see an exact spelling.
    ''' </summary>
    Dim lclScreeningType As String = "Spinal"
    ''' <summary>
    ''' Labels indexed by flag position in ExtraInfo (Spinal, Head Lice) and filled once per report
    ''' in ReportStart.
    ''' </summary>
    Dim ObsrvLst As Collection(Of String)

    Public Property ScreeningType As String
        Get
            Return lclScreeningType
        End Get
        Set(ByVal value As String)
            ' Input such as "dental" is stored as "Dental", and any unrecognised text becomes
            ' "Spinal".
            If IsDBNull(value) Then
                lclScreeningType = "Spinal"
            ElseIf String.Compare(value, "Head Lice", True) = 0 Then
                lclScreeningType = "Head Lice"
            ElseIf String.Compare(value, "Dental", True) = 0 Then
                lclScreeningType = "Dental"
            Else
                lclScreeningType = "Spinal"
            End If
        End Set
    End Property

    Public Property UseStudentName As Boolean
        Get
            Return useStudName
        End Get
        Set(ByVal value As Boolean)
            useStudName = value
        End Set
    End Property

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub RptScrnListTypeDtl_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        ' Selection text kept only for the trace log below.
        Dim tmpStr As String = Me.Tag.ToString
        Table_Abbr("Screenings")
        Scrns = New Screenings

        ' Without report data there is nothing to query, so the report is cancelled before any SQL
        ' is built.
        If ReportData Is Nothing Then
            Me.Cancel()
            Return
        End If

        Dim sqlStr As String = AdjustSQL4Scrns(Me, lclScreeningType)
        ' Adds the type filter in one of three ways. "… Where A=1 Order By B" becomes "… Where
        ' (Screening_Type = 'Dental') And A=1 Order By B", where idx + 6 skips past "Where ". If
        ' there is no Where but there is an Order By, a new Where goes before the Order By.
        ' Otherwise the Where is appended.
        Dim idx = sqlStr.IndexOf("Where ", StringComparison.CurrentCultureIgnoreCase)
        If idx = -1 Then
            idx = sqlStr.IndexOf("Order By ", StringComparison.CurrentCultureIgnoreCase)
            If idx > -1 Then
                sqlStr = sqlStr.Insert(idx, "Where Screening_Type = '" & lclScreeningType & "' ")
            Else
                sqlStr = sqlStr + " Where Screening_Type = '" & lclScreeningType & "'"
            End If
        Else
            sqlStr = sqlStr.Insert(idx + 6, "(Screening_Type = '" & lclScreeningType & "') And ")
        End If
        ' Load_col returns the raw row count, but RemoveDups can drop rows, so RecordCount is
        ' taken again from the collection.
        RecordCount = Scrns.Load_col(sqlStr)
        Scrns.RemoveDups()
        RecordCount = Scrns.Count
        If naTrace Then
            Logit.LogMulti("RptScrnListTypeDtl.ReportStart: Selection='" & tmpStr & "'; Count=" & RecordCount.ToString)
        End If
        Label5.Text = "Screening: " & lclScreeningType

        ' With no rows, the group header is hidden and setup stops, so no student helper or
        ' observation list is created.
        If RecordCount > 0 Then
            stdnts = New Students

            If useStudName Then
                Label1.Text = "Name"
            Else
                Update_RevTbl(Scrns(0).Student_Key, -12, Scrns(0).School_No, ReportData)
            End If
            GroupHeader1.Visible = True
        Else
            Me.GroupHeader1.Visible = False
            Return
        End If

        ObsrvLst = New Collection(Of String)
        INILists = New clsIniLists
        ' Head Lice and Dental labels come from INI sections, and every other type uses the
        ' built-in spinal list.
        Select Case lclScreeningType
            Case "Head Lice"
                col_Load_from_INI(INILists.GetSource("Observe_HeadLice"), ObsrvLst, "Observe_HeadLice")
            Case "Dental"
                col_Load_from_INI(INILists.GetSource("Observe_Dental"), ObsrvLst, "Observe_Dental")
            Case Else
                ObsrvLst = Spinal_Observation_List()
        End Select

        InitAllUsers()
    End Sub
    '
    ' Indicates the effective end of the detail section of the report.
    ' By accessing the current index you can get and set/update the values for each student
    '
 Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        Dim str As String = ""
        Dim lclObs As String = ""

        Try
            ' Guards the collection lookup so that an index outside the loaded screenings formats
            ' nothing.
            If CurrentIndex >= 0 AndAlso CurrentIndex < Scrns.Count Then
                Dim scrn = Scrns(CurrentIndex)
                stdnts.Clear()
                ' The student is reloaded for each row. Only an exact single match is used; zero
                ' or several matches give "[Unknown]".
                stdnts.Load_col("Student_Key = " & scrn.Student_Key.ToString)
                If 1 = stdnts.Count Then
                    If useStudName Then
                        str = stdnts(0).FullName
                    Else
                        ' A blank Administered_By gives an empty cell without a screener lookup.
                        str = If(Scrns(CurrentIndex).Administered_By.Trim.Length = 0, "", Get_Screener_Name(Scrns(CurrentIndex), stdnts(0).School_No, True))
                    End If
                Else
                    str = "[Unknown]"
                End If
                txt_By.Text = str

                str = ""
                ' Disposition parts are joined with "/ ". A completed, referred screening shows
                ' "Complete/ Referred".
                If scrn.Completed Then
                    If str.Length > 0 Then str &= "/ "
                    str &= "Complete"
                End If
                If scrn.Referred Then
                    If str.Length > 0 Then str &= "/ "
                    str &= "Referred"
                End If
                If scrn.Under_Care.Trim.Length > 0 Then
                    If str.Length > 0 Then str &= "/ "
                    str &= scrn.Under_Care
                    ' The stored value "Ref. Not Exa" is shown as "Ref. Not Exam".
                    If String.Compare(scrn.Under_Care, "Ref. Not Exa", System.StringComparison.InvariantCultureIgnoreCase) = 0 Then str &= "m"
                End If
                txt_Disp.Text = str

                ' Dates before 1/3/1900 are treated as unset and left blank.
                If scrn.Screening_Date < #1/3/1900# Then
                    lbl_Date.Text = ""
                Else
                    lbl_Date.Text = scrn.Screening_Date.ToString("M/dd/yy")
                End If
                lbl_Result.Text = scrn.Result
                str = RemoveStarredText(scrn.Notes).Trim
                Dim Pos As Integer
                Dim idx As Integer = 0
                Select Case lclScreeningType
                    Case "Spinal"
                        ' Each "Y" in positions 0–14 of ExtraInfo flags a spinal observation.
                        ' Positions 0–11 pair onto labels 0–5, with even positions as right and
                        ' odd as left, while 12–14 map to labels 6–8. A Y at 5 gives label 2
                        ' "(left)", and a Y at 13 gives label 7. The first Y at 15 or beyond ends
                        ' the loop.
                        Pos = scrn.ExtraInfo.IndexOf("Y", idx, StringComparison.InvariantCultureIgnoreCase)
                        While Pos > -1 AndAlso Pos < 15
                            If Pos > 11 Then
                                lclObs = ObsrvLst(Pos - 6)
                            Else
                                Select Case Pos Mod 2
                                    Case 0
                                        lclObs = ObsrvLst(Pos \ 2) & " (right)"
                                    Case 1
                                        lclObs = ObsrvLst(Pos \ 2) & " (left)"
                                End Select
                            End If
                            If lclObs.Length > 0 Then
                                If str.Length > 0 Then
                                    str &= ";" & CRLF & "Observation: " & lclObs
                                Else
                                    str = "Observation: " & lclObs
                                End If
                            End If
                            idx = Pos + 1
                            Pos = scrn.ExtraInfo.IndexOf("Y", idx, StringComparison.InvariantCultureIgnoreCase)
                        End While
                        ' Treatment, Current Treatment and Scoliometer are each prepended. The
                        ' final order is Scoliometer, Current Treatment, Treatment, notes, then
                        ' observations.
                        If scrn.Condition.Trim.Length > 0 Then
                            If str.Length > 0 Then
                                str = "Treatment: " & scrn.Condition & CRLF & str
                            Else
                                str = "Treatment: " & scrn.Condition
                            End If
                        End If
                        ' "+" is stripped first so that "Prior Treatment+" also matches.
                        If String.Compare(scrn.Screening_Measure.Replace("+", ""), "Prior Treatment", True) = 0 Then
                            If str.Length > 0 Then
                                str = "Current Treatment" & CRLF & str
                            Else
                                str = "Current Treatment"
                            End If
                        End If
                        lclObs = scrn.Screening_Value.Trim
                        ' A value of "0" counts as no scoliometer reading.
                        If lclObs.Length > 0 AndAlso lclObs <> "0" Then
                            If str.Length > 0 Then
                                str = "Scoliometer: " & lclObs & CRLF & str
                            Else
                                str = "Scoliometer: " & lclObs
                            End If
                        End If
                    Case "Dental"
                        ' Bracketed items become one line each. "[A][B]" turns into "Observation:
                        ' A", a line break, then "Observation: B".
                        lclObs = scrn.ExtraInfo.Replace("][", CRLF & "Observation: ").Replace("[", "Observation: ").Replace("]", "")
                        If lclObs.Length > 0 Then
                            If str.Length > 0 Then
                                str &= ";" & CRLF & lclObs
                            Else
                                str = lclObs
                            End If
                        End If
                        If scrn.Condition.Trim.Length > 0 Then
                            If str.Length > 0 Then
                                str = "Treatment: " & scrn.Condition & CRLF & str
                            Else
                                str = "Treatment: " & scrn.Condition
                            End If
                        End If
                    Case "Head Lice"
                        ' Each "Y" maps straight to the label at the same position, bounded by the
                        ' list size. Each match is prepended, so later flags print first.
                        Pos = scrn.ExtraInfo.IndexOf("Y", idx, StringComparison.InvariantCultureIgnoreCase)
                        While Pos > -1 AndAlso Pos < ObsrvLst.Count
                            lclObs = ObsrvLst(Pos)
                            If lclObs.Length > 0 Then
                                If str.Length > 0 Then
                                    str = "Observation: " & lclObs & "; " & CRLF & str
                                Else
                                    str = "Observation: " & lclObs
                                End If
                            End If
                            idx = Pos + 1
                            Pos = scrn.ExtraInfo.IndexOf("Y", idx, StringComparison.InvariantCultureIgnoreCase)
                        End While
                        If scrn.Condition.Trim.Length > 0 Then
                            If str.Length > 0 Then
                                str = "Treatment: " & scrn.Condition & CRLF & str
                            Else
                                str = "Treatment: " & scrn.Condition
                            End If
                        End If
                End Select
                txt_Notes.Text = str

                scrn = Nothing
            End If
        Catch ex As Exception
            ' Any failure while formatting a row is passed to Err_Hndler with the cancel flag and
            ' this method's name.
            Err_Hndler(ex, ReportData.UserCancelled, "RptScrnListTypeDtl:Detail_Format")
        End Try
    End Sub

End Class
