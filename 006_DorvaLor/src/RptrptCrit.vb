' Lists the criteria a report ran with, one detail row per entry in ReportData.ReportCriteria,
' then a final row that shows an assessment date when NameAddr holds one. Detail_Format keeps its
' own row counter between calls. For each criterion it builds a label with restrict and sort
' notes, plus a criteria line. Get_FldOperationText starts that line with a phrase picked from the
' comparator's first character and the item's data type. Option Compare Text makes the = and
' Select Case string tests here case-insensitive.
Option Compare Text
Imports GrapeCity.ActiveReports.Document.Section
Imports DorvaLor.RptStuf
Imports NAV4_DBAcc
Partial Public Class RptrptCrit

    Private Sub RptrptCrit_ReportStart(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.ReportStart
        ' Turned off when the report starts, so no record count is printed with the criteria list.
        Me.ShowRecordCount = False
    End Sub
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail.Format
        ' Static keeps the index between Format calls on this report instance; starting at -1
        ' makes the first row index 0.
        Static ix As Integer = -1
        'Additional Criteria
        Try
            ix += 1
            ' One past the last criterion is the extra date row: with 3 criteria, rows 0 to 2 show
            ' criteria and row 3 shows the date.
            If ix = ReportData.ReportCriteria.Count Then
                ' The date is shown only if NameAddr is longer than five characters after trimming
                ' and parses as a date; otherwise both boxes are cleared.
                If ReportData.NameAddr.Trim.Length > 5 AndAlso IsDate(ReportData.NameAddr) Then
                    Me.txt_Field.Text = "Assessment date"
                    Me.txt_Criteria.Text = ReportData.NameAddr
                Else
                    Me.txt_Field.Text = ""
                    Me.txt_Criteria.Text = ""
                End If
            ElseIf ix <= ReportData.ReportCriteria.Count Then
                Dim crit As sqlItem = ReportData.ReportCriteria(ix)
                Dim tstr As String = crit.DisplayText
                If crit.Restrict Then tstr &= CRLF & "      [Report on Selected]"
                ' A sort note is added only when SortOrder is positive; any SortDirection not
                ' starting with "d" is reported as ascending.
                If crit.SortOrder > 0 Then
                    tstr &= CRLF & "      [Sort: " & numberth(crit.SortOrder).ToLower
                    If crit.SortDirection.StartsWith("d") Then
                        tstr &= ", descending]"
                    Else
                        tstr &= ", ascending]"
                    End If
                End If
                Me.txt_Field.Text = tstr


                tstr = crit.DataSelected
                ' These placeholder selections are blanked so only the operation phrase remains.
                If tstr.ToUpper() = "SORT ONLY" OrElse tstr.ToUpper = "EXISTS" Then
                    tstr = ""
                End If
                ' AdditionalClause is a template: [MainClause] takes the selected text and [Table]
                ' takes the Table_Abbr result for the criterion's table.
                If crit.AdditionalClause.Length > 0 Then
                    tstr = crit.AdditionalClause.Replace("[MainClause]", tstr)
                    tstr = tstr.Replace("[Table]", Table_Abbr(crit.TableName))
                End If
                ' The appended space keeps Substring safe when Comparators is empty; the resulting
                ' " " matches no case, so the line becomes ": " plus the text.
                Dim tstr2 As String = (crit.Comparators & " ").Substring(0, 1)
                tstr = Get_FldOperationText(tstr2, crit.DataType) & ": " & tstr
                ' Sort-only criteria never get the [Not] prefix, even when Reverse is set.
                If crit.Reverse AndAlso tstr2 <> "^" Then tstr = "[Not] " & tstr
                Me.txt_Criteria.Text = tstr
                crit = Nothing
            End If

        Catch ex As Exception
            ' Any failure while formatting a row is passed to Err_Hndler with the cancel flag and
            ' a location label.
            Err_Hndler(ex, ReportData.UserCancelled, "RptStudLst:Detail")
        End Try

    End Sub
    ''' <summary>
    ''' Returns an empty string for any operator and data type pair not listed, for example "&lt;"
    ''' with BooleanValue or "[" with DateItem.
    ''' </summary>
    Public Function Get_FldOperationText(ByVal opTyp As String, ByVal dataTyp As sqlItem.sqlItemDataType) As String
        Dim tstr As String = ""
        Select Case opTyp
            Case "="
                Select Case dataTyp
                    Case sqlItem.sqlItemDataType.BooleanValue : tstr = "Is set to"
                    Case sqlItem.sqlItemDataType.DateItem : tstr = "Has the date"
                    Case sqlItem.sqlItemDataType.NumericItem : tstr = "Has the value"
                    Case sqlItem.sqlItemDataType.StringItem : tstr = "Has the exact text"
                    Case sqlItem.sqlItemDataType.StringList, sqlItem.sqlItemDataType.StringList1 : tstr = "Has the exact text"
                    Case sqlItem.sqlItemDataType.TimeItem : tstr = "Has the time"
                End Select
            Case "<"
                Select Case dataTyp
                    Case sqlItem.sqlItemDataType.DateItem : tstr = "On or before this date"
                    Case sqlItem.sqlItemDataType.NumericItem : tstr = "Smaller than or equal to the value"
                    Case sqlItem.sqlItemDataType.StringItem : tstr = "In the alphabet on or before"
                    Case sqlItem.sqlItemDataType.TimeItem : tstr = "At or before this time"
                End Select
            Case ">"
                Select Case dataTyp
                    Case sqlItem.sqlItemDataType.DateItem : tstr = "On or after this date"
                    Case sqlItem.sqlItemDataType.NumericItem : tstr = "Greater than or equal to the value"
                    Case sqlItem.sqlItemDataType.StringItem : tstr = "In the alphabet on or after"
                    Case sqlItem.sqlItemDataType.TimeItem : tstr = "At or after this time"
                End Select
            Case "-"
                Select Case dataTyp
                    Case sqlItem.sqlItemDataType.DateItem : tstr = "Between dates"
                    Case sqlItem.sqlItemDataType.NumericItem : tstr = "Between values"
                    Case sqlItem.sqlItemDataType.StringItem : tstr = "Alphabetically between strings"
                    Case sqlItem.sqlItemDataType.TimeItem : tstr = "Between times"
                End Select
            Case "%"
                Select Case dataTyp
                    Case sqlItem.sqlItemDataType.StringItem : tstr = "Contains the text"
                    Case sqlItem.sqlItemDataType.StringList, sqlItem.sqlItemDataType.StringList1 : tstr = "Contains the Text"
                End Select
            Case "[" 'starts with
                Select Case dataTyp
                    Case sqlItem.sqlItemDataType.StringItem : tstr = "Starts with the text"
                End Select
            Case "{"
                Select Case dataTyp
                    Case sqlItem.sqlItemDataType.StringList, sqlItem.sqlItemDataType.StringList1 : tstr = "Contains the items"
                End Select
            Case ":"
                Select Case dataTyp
                    Case sqlItem.sqlItemDataType.DateItem : tstr = "Has any date"
                    Case sqlItem.sqlItemDataType.NumericItem : tstr = "Has any value"
                    Case sqlItem.sqlItemDataType.StringItem : tstr = "Has any text"
                    Case sqlItem.sqlItemDataType.StringList, sqlItem.sqlItemDataType.StringList1 : tstr = "Has any selections"
                    Case sqlItem.sqlItemDataType.TimeItem : tstr = "Has any time"
                End Select
            ' Sort-only is the one operator that ignores the data type.
            Case "^"   'For the sort tables
                tstr = "Sort only"
        End Select
        Return tstr
    End Function
End Class
