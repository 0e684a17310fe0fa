''' <summary>
''' Builds one immunization label per student in an ActiveReports layout. ReportStart fills a
''' working list from RptStuf.Immunz_All. Each Detail.Format call loads the student and that
''' student's immunization records and writes them as fixed-width text rows into txt_Imms. The
''' working list and the static set of seen student keys last across Format calls, so when
''' ReportData.BodyText narrows the working list, that narrowing also applies to every later
''' student.
''' </summary>
Public Class RptImmsLabel
  Dim Studs As NAV4_DBAcc.Students
  Dim Imms As NAV4_DBAcc.Immunizations
  Dim tImmunz_All As NAV4_DBAcc.St_Immunz     ' List (of St_Immun) for temporary in modification runtime

  Private Sub RptImmsLabel_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
    Studs = New NAV4_DBAcc.Students
    Imms = New NAV4_DBAcc.Immunizations
    tImmunz_All = New NAV4_DBAcc.St_Immunz    ' Temporary List (of St_Immun) for report runtime

    ' The list is rebuilt each report run because Detail_Format removes entries from it.
    For ix As Integer = 0 To RptStuf.Immunz_All.Count() - 1
      tImmunz_All.Add(RptStuf.Immunz_All.Copy(ix))
    Next
  End Sub

  Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
    Static tStuds As New List(Of Integer)
    Dim ix, slc_ix, ret_ix, stu_key, dis_ix, txtLen As Integer
    Dim dueDate As Date
    Dim immcode As Short
    Dim tStr, tImm, rowTxt As String

    txt_DOB.Text = "DOB: " + txt_DOB.Text
    txt_Student_ID.Text = "ID: " + txt_Student_ID.Text
    stu_key = NAV4_DBAcc.SharedFns.ParseInt(txt_Student_Key.Text)
    ' The static list lives as long as this report instance, so each Student_Key gets its full
    ' layout once. A repeated key only advances the record, so it prints no second label.
    If tStuds.Contains(stu_key) Then
      Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.NextRecord
      Return
    End If
    tStuds.Add(stu_key)
    Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection
    CurrentRecord += 1
    Studs.Clear()
    ' Load_col returns the number of rows loaded, so zero means the key matched no student.
    slc_ix = Studs.Load_col("Student_Key = " + stu_key.ToString, False)
    If slc_ix = 0 Then
      txt_Name.Text = "[Not found]"
      txt_Imms.Text = ""
      Return
    End If
    txt_Name.Text = Studs.Item(0).FullName(False)
    If ReportData.BodyText.Length > 0 Then
      ' BodyText is used as a filter clause, and the student key is ANDed onto it.
      tStr = ReportData.BodyText + " And Student_Key = " + stu_key.ToString
      slc_ix = Imms.Load_col(tStr)

      tStr = ReportData.BodyText
      ' Parentheses become comma delimiters, so a list such as "(1001, 1004)" reads ", 1001,
      ' 1004,". Only codes matching ", code," survive. The loop runs backwards so RemoveAt leaves
      ' the unvisited indexes valid.
      tStr = tStr.Replace("(", ", ").Replace(")", ",")
      For ix = tImmunz_All.Count() - 1 To 0 Step -1
        If tStr.Contains(", " + tImmunz_All.Item(ix).Immuniz_Code.ToString + ",") = False Then
          tImmunz_All.RemoveAt(ix)
        End If
      Next
    Else
      slc_ix = Imms.Get_Immuns(stu_key)
    End If
    If slc_ix = 0 Then
      txt_Imms.Text = "No records found"
      Return
    End If

    State_ImmReqs.Fill_Reqs(tImmunz_All, Imms)
    Dim ltImmunz_Seq As New List(Of Short)   ' Immunizations record in order they are presented -> To find corresponding row in report
    Dim lstImmuns As New List(Of String)
    ' There are sixteen blank rows of 85 columns. Each immunization type takes the next free row
    ' in order of first appearance, and types beyond the sixteenth are dropped.
    For ix = 0 To 15
      lstImmuns.Add(New String(" "c, 85))
    Next
    tStr = ""
    For ix = 0 To Imms.Count() - 1
      immcode = Imms.Item(ix).Immuniz_Code
      dis_ix = tImmunz_All.Find_Index(immcode)   ' Position in list coming from report file (tImmunz_All)
      If dis_ix >= 0 Then
        ret_ix = ltImmunz_Seq.IndexOf(immcode)
        If ret_ix < lstImmuns.Count Then
          If ret_ix = -1 Then
            ltImmunz_Seq.Add(immcode)
            tImm = tImmunz_All(dis_ix).Immuniz_Name
            ret_ix = ltImmunz_Seq.Count - 1
            If ret_ix < lstImmuns.Count Then
              If tImm.Length > 15 Then tImm = tImm.Substring(0, 15)
              lstImmuns(ret_ix) = "   " + tImm.PadRight(82)
            End If
          End If
          If ret_ix < lstImmuns.Count Then
            rowTxt = lstImmuns(ret_ix)
            With Imms.Item(ix)
              '                                  1         2         3         4         5         6         7         8         9         0 
              '                        1234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890
              'Influenza        11/25/99 11/25/99 __/__/__ __________ __/__/__ __________ Sept 23,12 Religious Dec 10,12
              If .Treatment_No < 7 Then
                ' Dates on or before 1/3/1900 count as empty, and 1/1/1900 is the empty marker.
                If .Deferral_Date > #1/3/1900# Then
                  dueDate = .Deferral_Date
                Else
                  dueDate = #1/1/1900#
                End If
                tImm = NAV4_DBAcc.ImmVaccine.Get_Exemption(Imms, .Immuniz_Code, Date.Today)
                ' An exemption named "Dummy" does not count as an exemption. A real exemption's
                ' date pushes the due date later when it is the later date.
                If tImm.Length > 0 AndAlso String.Compare(tImm, "Dummy", StringComparison.InvariantCultureIgnoreCase) <> 0 Then
                  tStr = tImm
                  If dueDate < .Exemption_Date Then dueDate = .Exemption_Date
                Else
                  tStr = ""
                End If
                If .Immunized_On < #1/3/1900# Then
                  ' An undated record with a "Dummy" exemption prints a blank placeholder in the
                  ' first dose column.
                  If String.Compare(.Exemption, "Dummy", StringComparison.InvariantCultureIgnoreCase) = 0 Then
                    tImm = "________"
                    .Treatment_No = 1
                  Else
                    tImm = ""
                  End If
                Else
                  tImm = .Immunized_On.ToString("MM/dd/yy")
                  ' For code 1004 only, result text from Share_Rpts.Set_Imm_Result is appended
                  ' after the date.
                  If .Immuniz_Code = 1004 Then tImm += Share_Rpts.Set_Imm_Result(.Imm_Result, False)
                End If

                If .Treatment_No > 0 Then
                  txtLen = tImm.Length
                  If txtLen > 0 Then
                    ' Dose n starts at column 20+(n-1)*10, so dose 1 lands at column 20 and dose 3
                    ' at column 40. Only as many characters as the text has are replaced.
                    dis_ix = 20 + (.Treatment_No - 1) * 10
                    rowTxt = rowTxt.Substring(0, dis_ix) + tImm + rowTxt.Substring(dis_ix + txtLen)
                  End If
                End If
                ' When a due date exists, it goes at column 60 with the exemption name, or with
                ' "Next Due" if there is no exemption. When only an exemption exists, the name
                ' goes at column 70. Each branch cuts the row at that column first, dropping
                ' anything after it.
                If dueDate > #1/3/1900# AndAlso tStr.Length > 0 Then
                  tImm = dueDate.ToString("MMM dd,yy")
                  If tStr.Length > 13 Then tStr = tStr.Substring(0, 13)
                  ' From column 60 the row holds a 9-character date such as "Sep 23,12", a space,
                  ' and the reason padded to 15 characters.
                  rowTxt = rowTxt.Substring(0, 60) + tImm + " " + tStr.PadRight(15, " "c)
                ElseIf dueDate > #1/3/1900# Then
                  tImm = dueDate.ToString("MMM dd,yy")
                  tStr = "Next Due"
                  rowTxt = rowTxt.Substring(0, 60) + tImm + " " + tStr.PadRight(15, " "c)
                ElseIf tStr.Length > 0 Then
                  If tStr.Length > 13 Then tStr = tStr.Substring(0, 13)
                  rowTxt = rowTxt.Substring(0, 70) + tStr.PadRight(15, " "c)
                End If
              End If

            End With
            lstImmuns(ret_ix) = rowTxt
          End If
        End If
      End If
    Next
    tStr = ""
    For ix = 0 To lstImmuns.Count - 1
      ' Rows no immunization touched are all spaces, so they trim to empty and are skipped. The
      ' remaining rows are joined with CRLF.
      tImm = lstImmuns(ix).Trim
      If tImm.Length > 0 Then
        If tStr.Length = 0 Then
          tStr = tImm
        Else
          tStr += RptStuf.CRLF + tImm
        End If
      End If
    Next
    txt_Imms.Text = tStr
  End Sub

End Class
