' Helpers for the screenings evaluation report: one strips group-screening and "data pulled from"
' boilerplate out of note text, one picks a single screening of a given type (and optionally
' measure) from a collection, and one turns referral, completion, care and abnormality flags into
' a summary sentence. Option Compare Text makes the = and <> string comparisons here
' case-insensitive, but it does not affect String.Replace.
Option Compare Text

Imports System.Data.SqlClient
Imports DorvaLor.Share_Rpts
Imports NAV4_DBAcc
Imports GrapeCity.ActiveReports.Document.Section
Imports GrapeCity.ActiveReports.PageReportModel
Imports GrapeCity.ActiveReports

Partial Public Class RptScreeningsEval
    Inherits NABaseRpt

    ''' <summary>
    ''' txt must not be Nothing, since Trim is called on it; blank input comes back as an empty
    ''' string.
    ''' </summary>
    Private Function CleanNotes(ByVal txt As String) As String
        Dim str As String = txt.Trim
        If str.Length > 0 Then
            str = StrDeb(str.Replace("Group Screening", ""))
            ' The check ignores case through ToUpper, but each Replace matches exact case only.
            ' Longer phrases are removed before their prefixes: "Data pulled from Ht/Wt screening,
            ' Blood Pressure screenings" must go first, or the shorter Ht/Wt removal would leave "
            ' Blood Pressure screenings" behind.
            If str.ToUpper.Contains("DATA PULLED FROM") Then
                str = str.Replace("Data pulled from Ht/Wt screening, Blood Pressure screenings", "")
                str = str.Replace(", data pulled from Acanthosis screening", "")
                str = str.Replace("Data pulled from Acanthosis screening", "")
                str = str.Replace(", data pulled from Blood Pressure screening", "")
                str = str.Replace("Data pulled from Blood Pressure screening", "")
                str = str.Replace("Data pulled from Ht/Wt screening,", "")
                str = StrDeb(str.Replace("Data pulled from Ht/Wt screening", ""))
            End If
        End If
        Return str
    End Function
    Private Function MostRecentScrn(ByRef allScrns As Screenings, ByVal typ As String, Optional ByVal meas As String = "") As Screening
        MostRecentScrn = New Screening
        Dim idx As Integer = -1
        typ = typ.Trim.ToUpper
        meas = meas.Trim.ToUpper
        ' Scans from the end toward index 0 and overwrites idx on every match, so the match with
        ' the lowest index wins; if nothing matches, the new empty Screening is returned. An empty
        ' meas accepts any measure, otherwise the measure only has to start with it.
        For cnt As Integer = allScrns.Count - 1 To 0 Step -1
            Dim runScrn As Screening = allScrns(cnt)
            If runScrn.Screening_Type.ToUpper = typ Then
                If meas.Length = 0 OrElse runScrn.Screening_Measure.ToUpper.StartsWith(meas) Then
                    'because going in descending date order, 
                    'the only one non measure specific type we would encouter first is the most recent
                    idx = cnt
                End If
            End If
            runScrn = Nothing
        Next cnt
        If idx > -1 Then MostRecentScrn = allScrns(idx)
    End Function
    Private Function SumryMsg(ByVal scrnTyp As String, ByVal referd As Boolean, ByVal compltd As Boolean, ByVal undrCare As String, ByVal measur As String, ByVal isAbnormal As Boolean) As String
        Dim ret As String = "Health assessment cannot be determined"
        ' Spinal or Acanthosis with a Prior Treatment measure returns before isAbnormal is even
        ' looked at.
        If scrnTyp = "Spinal" OrElse scrnTyp = "Acanthosis" Then
            If measur = "Prior Treatment" Then
                Return "Health concern under treatment -- keep it up!"
            End If
        End If
        If isAbnormal Then
            ' Branch order matters: if abnormal, referred and undrCare is "Not Seen", the first
            ' two tests fail and the third gives the evaluation-recommended message; a case that
            ' was not referred reports treatment if completed, else a pending rescreen.
            If referd AndAlso undrCare.Trim.Length = 0 Then
                ret = "Health concern -- professional evaluation recommended"
            ElseIf undrCare.Trim.Length > 0 AndAlso undrCare.ToUpper <> "NOT SEEN" Then
                'undrCare could be notn seen if speciifed or "Y"/"N" value
                ret = "Health concern evaluated -- congratulations!"
            ElseIf referd Then
                ret = "Health concern -- professional evaluation recommended"
            ElseIf Not referd Then
                If compltd Then
                    ret = "Health concern under treatment -- keep it up!"
                Else
                    ret = "Possible health concern -- school rescreen pending"
                End If
            End If
        Else
            ret = "No health concerns -- congratulations!"
        End If

        Return ret

    End Function

End Class
