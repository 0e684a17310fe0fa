Option Compare Text

Imports System.Collections.Generic

Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document
Imports GrapeCity.ActiveReports.Document.Section

Imports NAV4_DBAcc

Public Class RptContsAlrtz
    Private unqs As List(Of Integer)
    Private genAlrtz As AlertGenerals
    Private studKey As Integer

    Private Sub RptContsAlrtz_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        unqs = New List(Of Integer)
        genAlrtz = New AlertGenerals()
    End Sub

    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        Dim hasData As Boolean = False
        Dim ii As Integer = 0
        Dim jj As Integer
        Dim alertCnt As Integer
        Dim lastName As String
        Dim tmp As String = Nothing
        Dim midInit As String
        Dim wrkStr As String

        Try
            If dr Is Nothing Then Exit Sub

            '-------- Check for duplicates
            studKey = drInt(dr, "Student_Key")
            If unqs.Contains(studKey) = True Then
                'Duplicate, don't include in report
                LayoutAction = LayoutAction.NextRecord
                Exit Sub
            Else
                'Not a duplicate
                unqs.Add(studKey)
            End If
            '-----------------------------

            CurrentRecord += 1
            '------- Name ------
            lastName = drStr(dr, "Last_Name").Trim
            wrkStr = drStr(dr, "First_Name").Trim
            midInit = drStr(dr, "Middle_Initial").Trim
            wrkStr = SharedFns.Bld_Name(lastName, wrkStr, midInit)
            txt_Name.Text = wrkStr

            '------- Contacts -----
            wrkStr = "Source_Key = " & studKey.ToString
            wrkStr &= " And Source_Type = 'S'"
            If DB_Access.RowsExist(NA_Globals.DBType, "Contact_Keys", wrkStr) = True Then
                Dim sr As New RptSubContactsAbbr()
                sr.Tag = wrkStr
                SubRptContacts.Report = sr
                hasData = True
            Else
                SubRptContacts.Report = Nothing
            End If

            '------- Alerts -----
            genAlrtz.Clear()
            wrkStr = "Student_Key = " & studKey.ToString
            wrkStr &= " And Alert_Type IN('Alert', 'Allergy')"
            alertCnt = genAlrtz.Load_col(wrkStr)

            If alertCnt > 0 Then
                '[Allergy1] [Notes1], [SI Date]
                'e.g., Seasonal allergies, no antihistamines: Notes blah blah blah [2/26/19]

                lbl_Hdr4.Height = 0.188!
                lbl_Hdr4.Visible = True
                txt_Alerts.Height = 0.188!
                txt_Alerts.Visible = True
                wrkStr = ""
                For ii = 0 To alertCnt - 1
                    With genAlrtz.Item(ii)
                        For jj = 0 To .Notes.Count - 1
                            If .Notes.Item(jj).Confidential = False Then
                                If .Alert_Type = "Alert" Then
                                    If .AlertAllergy.Trim.Length > 0 AndAlso .Notes.Item(jj).DateOfEntry > #1/3/1900# Then
                                        tmp = .AlertAllergy & " [" & .Notes.Item(jj).DateOfEntry.ToString("M/d/yy") & "]: "
                                    ElseIf .AlertAllergy.Trim.Length > 0 Then
                                        tmp = .AlertAllergy & ": "
                                    ElseIf .Notes.Item(jj).DateOfEntry > #1/3/1900# Then
                                        tmp = "[" & .Notes.Item(jj).DateOfEntry.ToString("M/d/yy") & "]: "
                                    Else
                                        tmp = ""
                                    End If
                                    tmp &= RemoveStarredText(.Notes.Item(jj).Notes.Trim)

                                Else
                                    tmp = RemoveStarredText(.Notes.Item(jj).Notes.Trim)
                                    If .AlertAllergy.Trim.Length > 0 Then
                                        If tmp.Trim.Length > 0 Then
                                            tmp = .AlertAllergy.Trim & ": " & tmp
                                        Else
                                            tmp = .AlertAllergy.Trim & " [allergy]"
                                        End If
                                    End If
                                End If
                                If wrkStr.Length > 0 AndAlso tmp.Length > 0 Then wrkStr &= CRLF
                                wrkStr &= tmp
                            End If
                        Next
                    End With
                Next
                txt_Alerts.Text = wrkStr
                hasData = True
            Else
                lbl_Hdr4.Height = 0.0!
                lbl_Hdr4.Visible = False
                txt_Alerts.Height = 0.0!
                txt_Alerts.Visible = False
            End If


            If hasData = True Then
                LayoutAction = LayoutAction.MoveLayout Or LayoutAction.NextRecord Or LayoutAction.PrintSection
            Else
                LayoutAction = LayoutAction.PrintSection
            End If

        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptContsAlrtz:Detail")
        End Try
    End Sub
End Class
