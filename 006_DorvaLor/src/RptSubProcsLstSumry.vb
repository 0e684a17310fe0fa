Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document

Imports NAV4_DBAcc

Public Class RptSubProcsLstSumry

    Inherits NABaseSubRpt
#Region "Declarations"

    ' for report type (rpt no.), that we're looking for
    Private rptType As Integer = 5

    Private schlStartDate As Date

#End Region

#Region "Subrpt settings"

    Public Property ReportType() As Integer
        Get
            Return rptType
        End Get
        Set(ByVal Value As Integer)

            ' Only 5, 6 and 7 are accepted; any other value falls back to 5, so callers never get
            ' an unknown type.
            Select Case Value
                Case 5, 6, 7
                    rptType = Value
                Case Else
                    rptType = 5
            End Select
        End Set
    End Property

#End Region

#Region "Event Hndlers"
    'Event stuff
    Private Sub RptSubProcsLstSumry_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart

        Try


            Share_Rpts.InitAllUsers()

            rpt_procs = New Procedures

            Dim i As Integer

            ' Tag must be set before the report starts. For types 5 and 6 it is a bare WHERE
            ' condition with no ORDER BY. For type 7 it is the whole query.
            Dim selCrit As String = Tag.ToString             ' tag is set by the launching rpt to filter the records

            Dim rcdCnt As Integer                       ' the record count needed to init the progress bar at launch
            Dim procCnt As Integer

            rpt_procs.Clear()

            If rptType < 7 Then

                Select Case rptType
                    Case 5
                        ' Type 5 keeps procedures ending today or later, or whose ToDate is on or
                        ' before 1 Jan 1899.
                        selCrit &= " And (ToDate >= " & GenDB.Prep_Fld(Date.Today)
                        selCrit &= " Or ToDate <= " & GenDB.Prep_Fld(New Date(1899, 1, 1)) & ")"
                    Case 6
                        ' Type 6 uses the same rule, but measured from the most recent start date
                        ' instead of today.
                        selCrit &= " And (ToDate >= " & GenDB.Prep_Fld(SharedFns.Get_RecentStartDate())
                        selCrit &= " Or ToDate <= " & GenDB.Prep_Fld(New Date(1899, 1, 1)) & ")"
                End Select

                selCrit &= " Order By Proc_No, Seq_No"

                selCrit = "Select * From Procedures" & " Where " & selCrit
                rcdCnt = rpt_procs.Load_col(selCrit)

            Else
                rcdCnt = rpt_procs.Load_col(selCrit)        ' we're passing in a class containing record info
                ' the criteria is the only thing we need,
                ' and we simply assume it is an access
                ' against the '.Procedures' table
            End If


            ' actual recordCount
            procCnt = rpt_procs.Count - 1
            ' Detail_Format stops at this count, so it must equal the number of loaded procedures.
            RecordCount = procCnt + 1  ' that what the 'start' event is asking for
            ' ie, a 'real' count

            If naTrace Then
                Logit.LogMulti("RptSubProcsLstSumry:Start - " & _
                                          "Selection='" & selCrit & "'; " & _
                                          "Count=" & rcdCnt.ToString)
            End If

            ' On an empty result the report exits before the revision history is updated. It
            ' prints no rows.
            If procCnt > -1 Then
                ' get the report info, for the 'revision history' of this report
                Share_Rpts.Update_RevTbl(rpt_procs(0).Student_Key, -53, -1, ReportData)
            Else
                Exit Sub
            End If

            If procCnt > -1 Then

                ' get the schl start date for this facility
                schlStartDate = SharedFns.Get_RecentStartDate()

                ' then build the proc scheds that we're using
                Dim sortedProcs As New Procedures

                ' We need to sort the 'procs'  by the name of the procedure.
                '  But, when we created the 'data sources' for the designer to use in this rpt,
                '   we allowed them to sort by proc no.  What we're going to do is read in the data
                '      into arrays, sort it and then read it into a new object and then feed that 
                '          object to the designer sources
                Dim allProcs() As String = New String(procCnt) {}
                Dim allNdxs() As Integer = New Integer(procCnt) {}

                For i = 0 To procCnt
                    allProcs(i) = SharedFns.Get_Proc_Name(rpt_procs(i).Proc_No)
                Next

                SharedFns.Sort_strs(allProcs, allNdxs)

                For i = 0 To procCnt
                    sortedProcs.Add(rpt_procs.Item(allNdxs(i)))
                Next

                ' this way only the new object is sent to the report
                rpt_procs = sortedProcs

            End If

        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptSubProcsLstSumry:Reportstart")
        End Try

    End Sub

    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format

        Dim msg As String

        Try
            If CurrentIndex < RecordCount Then

                Dim aProc As Procedure = rpt_procs.Item(CurrentIndex)

                Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection

                msg = SharedFns.Get_Proc_Name(aProc.Proc_No)
                ' This placeholder keeps the row readable when the procedure number has no name.
                If msg.Trim.Length = 0 Then msg = "[Proc not found]"
                txt_Proc.Text = msg

                msg = Share_Rpts.BuildProcDescrip(rpt_procs.Item(CurrentIndex), False)
                txt_Instructions.Text = msg

            End If
        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptSubMedsLstSumry:Detail")
        End Try
    End Sub

#End Region

End Class
