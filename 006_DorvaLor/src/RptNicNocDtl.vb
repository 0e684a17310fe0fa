' Prints one student's plan as indented text: diagnosis, outcome, indicator, intervention and
' activity lines. ReportStart reads Student_Key and IHP_No from the parent report's SQL, finds the
' highest Seq_No for that pair, and opens a reader on its rows. Detail_Format then consumes one
' row per detail pass, writing only the levels whose numbers changed since the previous row; it
' tracks them in Static variables that persist across passes. RecordCount keeps the passes coming
' until the reader is exhausted, at which point Detail_Format sets it to 0.
Option Compare Text

Imports System.Text

Public Class RptNicNocDtl
  Inherits NABaseSubRpt
  Private NN_Prog As NAV4_DBAcc.NNLinks
  Private nocScales As NAV4_DBAcc.NOC_Scales
  Private showCodes As Boolean
  Private dr As SqlClient.SqlDataReader = Nothing

  Private Sub RptNicNocDtl_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
    NN_Prog = New NAV4_DBAcc.NNLinks

    nocScales = New NAV4_DBAcc.NOC_Scales

    ' With one record and no reader, Detail_Format runs once, finds dr Nothing and prints a blank
    ' detail.
    RecordCount = 1      'At least print 1 page
    Dim SQLstmt As String
    SQLstmt = Rptstuf.SQL_Stmt_Get(ReportData)
    If SQLstmt <> "No_Sub" Then
      Dim Cn As String = RptStuf.ParseSQLNumericClause("Student_Key", SQLstmt)
      If Cn.Length Then
        ' The offset skips the column name plus two characters, the same rule that gives 8 for the
        ' six-letter IHP_No below; ParseInt falls back to 0 when parsing fails.
        Dim studKey As Integer = NAV4_DBAcc.SharedFns.ParseInt(Cn.Substring(13), 0)
        ' A missing or non-positive key leaves dr Nothing, so the report prints its single blank
        ' page.
        If studKey < 1 Then Exit Sub

        Dim ihpNo As Integer
        Cn = Rptstuf.ParseSQLNumericClause("IHP_No", SQLstmt)
        ' Without an IHP_No clause the query looks for rows stored under IHP_No -1.
        If Cn.Length = 0 Then
          ihpNo = -1
        Else
          ihpNo = NAV4_DBAcc.SharedFns.ParseInt(Cn.Substring(8), 0)
        End If
        SQLstmt = "Select Max(Seq_No) From IHP_NicNocV4 Where Student_Key = " & studKey.ToString
        SQLstmt &= " And IHP_No = " & ihpNo.ToString
        ' The same text is reused: once the maximum is known, Max(Seq_No) becomes *, e.g. "Select
        ' * From IHP_NicNocV4 Where Student_Key = 12 And IHP_No = 2 And Seq_No = 3"; an empty
        ' result leaves out the Seq_No filter, so every sequence is selected.
        Cn = RptStuf.DB_Access.ScalarResult(RptStuf.NA_Globals.DBType, SQLstmt)
        If Cn.Length > 0 Then SQLstmt &= " And Seq_No = " & Cn
        SQLstmt = SQLstmt.Replace("Max(Seq_No)", "*")

        Me.dr = RptStuf.DB_Access.Run_SQL_Select(RptStuf.NA_Globals.DBType, SQLstmt)
        ' This keeps detail passes coming; the real stop is when Detail_Format sets RecordCount to
        ' 0 after the last row.
        RecordCount = 1000000         'Thats probably enough pages
        ' Option Compare Text makes this comparison case-insensitive, so "show" also turns on the
        ' numeric codes.
        showCodes = ReportData.NameAddr = "Show"
      End If
    End If
  End Sub

  Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
    ' Static locals keep their values between passes, so the header block is written only for the
    ' first row this instance reads.
    Static SeqNo As Integer = 0
    Dim dgnsNo As Integer, otcmNo As Integer, indctrNo As Integer
    Dim intrvntnNo As Integer, actvtyNo As Integer
    Dim iPt As Integer
    Dim strVal As String
    Dim oneSpace As String = New String(" "c, 5)
    Dim sb As New StringBuilder("")
    Dim fnt As Drawing.Font = Txt_NicNoc.Font
    Dim txtWid As Single = Txt_NicNoc.Width
    Static dpi As Integer
    Dim liVar As Integer, scaleVals As System.Collections.ObjectModel.Collection(Of String)
    Static LastDgnsNo As Integer
    Static LastOtcmNo As Integer
    Static LastIndNo As Integer
    Static LastIntrvntnNo As Integer

    Try
      ' Read advances the reader one row per pass; once it returns False, the reader is closed and
      ' RecordCount 0 ends the detail section.
      If dr Is Nothing OrElse dr.IsClosed OrElse dr.Read() = False Then
        RecordCount = 0
        If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
        Txt_NicNoc.Text = ""
      Else
        If SeqNo = 0 Then
          'Get IHP info and set indentation
          Dim ihps As New NAV4_DBAcc.IHPs
          ' The header uses the keys of the first row; a positive return means at least ihps(0)
          ' exists.
          iPt = ihps.Get_IHPs(NAV4_DBAcc.GenDB.drInt(dr, "Student_Key"), NAV4_DBAcc.GenDB.drShrt(dr, "IHP_No"), NAV4_DBAcc.GenDB.drInt(dr, "Seq_No"))
          If iPt > 0 Then
            With ihps(0)
              sb.Append("   IHP Name:  " & .IHP_Name & Rptstuf.CRLF)
              sb.Append("   Date range:  ")
              ' Dates on or before this cutoff count as unset and are left blank, giving " - " for
              ' an open range.
              If .FromDate > #1/3/1900# Then
                sb.Append(.FromDate.ToString("M/d/yy") & " - ")
              Else
                sb.Append(" - ")
              End If
              If .ToDate > #1/3/1900# Then
                sb.Append(.ToDate.ToString("M/d/yy") & Rptstuf.CRLF)
              Else
                sb.Append(Rptstuf.CRLF)
              End If
            End With
          End If
          sb.Append(Rptstuf.CRLF)

          'Set up the indentation
          LastDgnsNo = -1
          ' -1 never equals a positive number, so the first row prints every level it carries.
          LastOtcmNo = -1
          LastIndNo = -1
          LastIntrvntnNo = -1
          dpi = 96  '48 + 48    '1/2"
        End If

        SeqNo += 1
        dgnsNo = NAV4_DBAcc.GenDB.drInt(dr, "Diagnosis_No")
        otcmNo = NAV4_DBAcc.GenDB.drInt(dr, "Outcome_No")
        ' One column holds both kinds: iiFlag 0 means an indicator number, anything else an
        ' intervention; the other gets -1 so only one branch below runs.
        If NAV4_DBAcc.GenDB.drShrt(dr, "iiFlag") = 0 Then
          indctrNo = NAV4_DBAcc.GenDB.drInt(dr, "Intervention_No")
          intrvntnNo = -1
        Else
          indctrNo = -1
          intrvntnNo = NAV4_DBAcc.GenDB.drInt(dr, "Intervention_No")
        End If
        actvtyNo = NAV4_DBAcc.GenDB.drInt(dr, "Activity_No")

        '--- Format the fields
        If LastDgnsNo <> dgnsNo AndAlso dgnsNo > 0 Then
          '>0 should always be true
          strVal = NAV4_DBAcc.NNLinks.GetText(NAV4_DBAcc.Acc_DB.NN_Type.DiagnosisType, dgnsNo)
          If showCodes Then strVal = dgnsNo.ToString & " - " & strVal
          strVal = Rptstuf.IndentText("Diagnosis: " & strVal, fnt, dpi, txtWid, "", New String(" "c, 20))
          sb.Append(strVal & Rptstuf.CRLF)
          ' Resetting the lower markers makes the outcome and its children print again under a new
          ' diagnosis, even when their numbers repeat.
          LastDgnsNo = dgnsNo
          LastOtcmNo = -1
          LastIndNo = -1
          LastIntrvntnNo = -1
        End If

        If LastOtcmNo <> otcmNo AndAlso otcmNo > 0 Then
          strVal = NAV4_DBAcc.NNLinks.GetText(NAV4_DBAcc.Acc_DB.NN_Type.OutcomeType, otcmNo)
          ' Multi-line text is joined with ": " so IndentText wraps a single paragraph.
          strVal = strVal.Replace(Rptstuf.CRLF, ": ")
          If showCodes Then strVal = otcmNo.ToString & " - " & strVal
          strVal = Rptstuf.IndentText("Outcome: " & strVal, fnt, dpi, txtWid, oneSpace, New String(" "c, 16))
          sb.Append(strVal & Rptstuf.CRLF)
          LastOtcmNo = otcmNo
          LastIndNo = -1
          LastIntrvntnNo = -1
        End If

        If indctrNo > 0 Then     'Can't use LastIndNo here because there may be multiple Intervention-OR-Activity lines for an Interv
          If LastIndNo <> indctrNo AndAlso indctrNo > 0 Then
            '>0 should always be true
            strVal = NAV4_DBAcc.NNLinks.GetText(NAV4_DBAcc.Acc_DB.NN_Type.IndicatorType, otcmNo, indctrNo)
            strVal = strVal.Replace(Rptstuf.CRLF, ": ")
            If showCodes Then strVal = indctrNo.ToString & " - " & strVal
            strVal = Rptstuf.IndentText("Indicator: " & strVal, fnt, dpi, txtWid, oneSpace & oneSpace, New String(" "c, 12))
            sb.Append(strVal & Rptstuf.CRLF)

            'Now put in the Current Status information
            strVal = NAV4_DBAcc.NOC_Scales.Get_ScaleCode(otcmNo, indctrNo Mod 10)
            ' The scale is chosen by the outcome and the indicator's last digit, e.g. indicator
            ' 123 uses 3.
            scaleVals = nocScales.Get_Scale(strVal)

            strVal = Convert.ToChar(&HBB) & " Current status: "
            ' actvtyNo packs three 1-based scale positions into two-digit groups: 30204 gives
            ' current 3, maintain 2 (302 Mod 100) and increase 4; 0 or a position past the scale's
            ' end prints Not Specified.
            liVar = actvtyNo \ 10000
            If liVar > 0 And liVar <= scaleVals.Count Then
              strVal &= scaleVals(liVar - 1)
            Else
              strVal &= "Not Specified"
            End If
            strVal = Rptstuf.IndentText(strVal, fnt, dpi, txtWid, oneSpace & oneSpace & oneSpace, New String(" "c, 20))
            sb.Append(strVal & Rptstuf.CRLF)

            strVal = Convert.ToChar(&HBB) & " Maintain at: "
            liVar = (actvtyNo \ 100) Mod 100
            If liVar > 0 And liVar <= scaleVals.Count Then
              strVal &= scaleVals(liVar - 1)
            Else
              strVal &= "Not Specified"
            End If
            strVal = Rptstuf.IndentText(strVal, fnt, dpi, txtWid, oneSpace & oneSpace & oneSpace, New String(" "c, 20))
            sb.Append(strVal & Rptstuf.CRLF)

            strVal = Convert.ToChar(&HBB) & " Increase to: "
            liVar = actvtyNo Mod 100
            If liVar > 0 And liVar <= scaleVals.Count Then
              strVal &= scaleVals(liVar - 1)
            Else
              strVal &= "Not Specified"
            End If
            strVal = Rptstuf.IndentText(strVal, fnt, dpi, txtWid, oneSpace & oneSpace & oneSpace, New String(" "c, 20))
            sb.Append(strVal & Rptstuf.CRLF)

            LastIndNo = indctrNo
          End If
        ElseIf intrvntnNo > 0 Then
          ' The intervention heading prints only when its number changes, but every row still adds
          ' its activity line below.
          If LastIntrvntnNo <> intrvntnNo AndAlso intrvntnNo > 0 Then
            strVal = NAV4_DBAcc.NNLinks.GetText(NAV4_DBAcc.Acc_DB.NN_Type.InterventionType, intrvntnNo)
            strVal = strVal.Replace(Rptstuf.CRLF, ": ")
            If showCodes Then strVal = intrvntnNo.ToString & " - " & strVal
            strVal = Rptstuf.IndentText("Intervention: " & strVal, fnt, dpi, txtWid, oneSpace & oneSpace, New String(" "c, 20))
            sb.Append(strVal & Rptstuf.CRLF)
          End If
          'Don't use LastActvtyNo here because there can be two activites per intervention no without a change in the intervention no
          strVal = NAV4_DBAcc.NNLinks.GetText(NAV4_DBAcc.Acc_DB.NN_Type.ActivityType, intrvntnNo, actvtyNo)
          strVal = strVal.Replace(Rptstuf.CRLF, ": ")
          If showCodes Then strVal = actvtyNo.ToString & " - " & strVal
          strVal = Rptstuf.IndentText("Activity: " & strVal, fnt, dpi, txtWid, oneSpace & oneSpace & oneSpace, New String(" "c, 14))
          ' No line break here, unlike the other levels.
          sb.Append(strVal)
          LastIntrvntnNo = intrvntnNo
        End If

        strVal = sb.ToString
        ' Drops the final two-character CRLF so the text box does not end on an empty line.
        If strVal.EndsWith(Rptstuf.CRLF) Then strVal = strVal.Substring(0, strVal.Length - 2)

        Txt_NicNoc.Text = strVal
      End If
    Catch ex As Exception
      ' Any failure goes to the shared handler along with the report's UserCancelled value, so
      ' Txt_NicNoc may keep its previous text.
      Rptstuf.Err_Hndler(ex, ReportData.UserCancelled, "RptNicNocDtl:Detail")
    End Try
  End Sub

End Class
