' Persists per-window size and position into user settings, parses free-form time entries into
' 24-hour hhmm integers, and builds a one-line visit description. SetWindowValues writes only into
' My.Settings and saves it, deleting the user config file and reloading when the configuration
' layer fails. ValidateTime reports bad input through its errMsg argument and returns 0 rather
' than throwing. VisitDescrip reads a Visit_Log and may add medication text from GetMeds4Vst.
' Option Compare Text makes the = and Select Case string comparisons case-insensitive, but
' String.Contains and Replace stay case-sensitive, which is why inputs are upper-cased first.
Option Compare Text
#Region "Option Statements"
Option Explicit On
Option Strict On
Option Infer On
#End Region

#Region "Imports Statements"
Imports System.Configuration
Imports System.Deployment.Application
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows
Imports NAV4_DBAcc
Imports DorvaLor.Share_Rpts
#End Region

Partial Module Generic

    ''' <summary>
    ''' Stores height, width, top and left for the named window into its four settings and saves
    ''' them; values are written only when positive (the CONTROLPANEL height when nonzero), so a
    ''' call such as (0, 800, 0, 0) updates just the width and keeps the rest.
    ''' </summary>
    Public Sub SetWindowValues(ByVal wndName As String, ByVal ht As Integer, ByVal wid As Integer, ByVal tp As Integer, ByVal lft As Integer)
        'NOTE: Read actions can do multiple reads for single windows, so ignore calls that would overwrite good data with 0s.
        If ht = 0 AndAlso wid = 0 AndAlso tp = 0 AndAlso lft = 0 Then
            ' Any one nonzero argument lets the call through; the zero ones are then filtered
            ' individually below.
            Exit Sub
        End If

        Try
            ' Name matching is case-insensitive both from ToUpper and from Option Compare Text; a
            ' Nothing name throws here and lands in the general handler.
            Select Case wndName.ToUpper
                Case "ADMIN"
                    If ht > 0 Then My.Settings.Admin_Height = ht
                    If wid > 0 Then My.Settings.Admin_Width = wid
                    If tp > 0 Then My.Settings.Admin_Top = tp
                    If lft > 0 Then My.Settings.Admin_Left = lft
                Case "CONTROLPANEL"
                    If ht <> 0 Then My.Settings.CP_Height = ht
                    If wid > 0 Then My.Settings.CP_Width = wid
                    If tp > 0 Then My.Settings.CP_Top = tp
                    If lft > 0 Then My.Settings.CP_Left = lft
                Case "DAYSMEDSPROCS"
                    If ht > 0 Then My.Settings.DaysMedsProcs_Height = ht
                    If wid > 0 Then My.Settings.DaysMedsProcs_Width = wid
                    If tp > 0 Then My.Settings.DaysMedsProcs_Top = tp
                    If lft > 0 Then My.Settings.DaysMedsProcs_Left = lft
                Case "STUDPICT"
                    If ht > 0 Then My.Settings.StudPict_Height = ht
                    If wid > 0 Then My.Settings.StudPict_Width = wid
                    If tp > 0 Then My.Settings.StudPict_Top = tp
                    If lft > 0 Then My.Settings.StudPict_Left = lft
                Case "NA_GAINACCESS"
                    If ht > 0 Then My.Settings.NA_GainAccess_Height = ht
                    If wid > 0 Then My.Settings.NA_GainAccess_Width = wid
                    If tp > 0 Then My.Settings.NA_GainAccess_Top = tp
                    If lft > 0 Then My.Settings.NA_GainAccess_Left = lft
                Case "NICNOCPROG"
                    If ht > 0 Then My.Settings.NicNocProg_Height = ht
                    If wid > 0 Then My.Settings.NicNocProg_Width = wid
                    If tp > 0 Then My.Settings.NicNocProg_Top = tp
                    If lft > 0 Then My.Settings.NicNocProg_Left = lft
                Case "STUDENTINFO"
                    If ht > 0 Then My.Settings.StudentInfo_Height = ht
                    If wid > 0 Then My.Settings.StudentInfo_Width = wid
                    If tp > 0 Then My.Settings.StudentInfo_Top = tp
                    If lft > 0 Then My.Settings.StudentInfo_Left = lft
                Case "VISITDTL"
                    If ht > 0 Then My.Settings.VisitDtl_Height = ht
                    If wid > 0 Then My.Settings.VisitDtl_Width = wid
                    If tp > 0 Then My.Settings.VisitDtl_Top = tp
                    If lft > 0 Then My.Settings.VisitDtl_Left = lft
                Case "VISITS"
                    If ht > 0 Then My.Settings.Visits_Height = ht
                    If wid > 0 Then My.Settings.Visits_Width = wid
                    If tp > 0 Then My.Settings.Visits_Top = tp
                    If lft > 0 Then My.Settings.Visits_Left = lft
                Case "TODO_CLOCK"
                    If ht > 0 Then My.Settings.ToDo_Clock_Height = ht
                    If wid > 0 Then My.Settings.ToDo_Clock_Width = wid
                    If tp > 0 Then My.Settings.ToDo_Clock_Top = tp
                    If lft > 0 Then My.Settings.ToDo_Clock_Left = lft
                Case "TODO_EDIT"
                    If ht > 0 Then My.Settings.ToDo_Edit_Height = ht
                    If wid > 0 Then My.Settings.ToDo_Edit_Width = wid
                    If tp > 0 Then My.Settings.ToDo_Edit_Top = tp
                    If lft > 0 Then My.Settings.ToDo_Edit_Left = lft
                Case "GRPSCREEN"
                    If ht > 0 Then My.Settings.GrpScreen_Height = ht
                    If wid > 0 Then My.Settings.GrpScreen_Width = wid
                    If tp > 0 Then My.Settings.GrpScreen_Top = tp
                    If lft > 0 Then My.Settings.GrpScreen_Left = lft
                Case "MEDENTRY"
                    If ht > 0 Then My.Settings.MedEntry_Height = ht
                    If wid > 0 Then My.Settings.MedEntry_Width = wid
                    If tp > 0 Then My.Settings.MedEntry_Top = tp
                    If lft > 0 Then My.Settings.MedEntry_Left = lft
                Case "IMMNOTC"
                    If ht > 0 Then My.Settings.ImmNotc_Height = ht
                    If wid > 0 Then My.Settings.ImmNotc_Width = wid
                    If tp > 0 Then My.Settings.ImmNotc_Top = tp
                    If lft > 0 Then My.Settings.ImmNotc_Left = lft
                Case "SLIDINGSCALE"
                    If ht > 0 Then My.Settings.SlidingScale_Height = ht
                    If wid > 0 Then My.Settings.SlidingScale_Width = wid
                    If tp > 0 Then My.Settings.SlidingScale_Top = tp
                    If lft > 0 Then My.Settings.SlidingScale_Left = lft
                Case "SLIDINGSCALECALC"
                    If ht > 0 Then My.Settings.SlidingScaleCalc_Height = ht
                    If wid > 0 Then My.Settings.SlidingScaleCalc_Width = wid
                    If tp > 0 Then My.Settings.SlidingScaleCalc_Top = tp
                    If lft > 0 Then My.Settings.SlidingScaleCalc_Left = lft
                Case "IMPAIRASSESS"
                    If ht > 0 Then My.Settings.ImpairAssess_Height = ht
                    If wid > 0 Then My.Settings.ImpairAssess_Width = wid
                    If tp > 0 Then My.Settings.ImpairAssess_Top = tp
                    If lft > 0 Then My.Settings.ImpairAssess_Left = lft
                Case "ADMINCP"
                    If ht > 0 Then My.Settings.AdminCP_Height = ht
                    If wid > 0 Then My.Settings.AdminCP_Width = wid
                    If tp > 0 Then My.Settings.AdminCP_Top = tp
                    If lft > 0 Then My.Settings.AdminCP_Left = lft
                Case "PGMACCESS"
                    If ht > 0 Then My.Settings.PgmAccess_Height = ht
                    If wid > 0 Then My.Settings.PgmAccess_Width = wid
                    If tp > 0 Then My.Settings.PgmAccess_Top = tp
                    If lft > 0 Then My.Settings.PgmAccess_Left = lft
                Case "LOC8CNTX"
                    If ht > 0 Then My.Settings.Loc8Cntx_Height = ht
                    If wid > 0 Then My.Settings.Loc8Cntx_Width = wid
                    If tp > 0 Then My.Settings.Loc8Cntx_Top = tp
                    If lft > 0 Then My.Settings.Loc8Cntx_Left = lft
                Case "LOC8PICT"
                    If ht > 0 Then My.Settings.Loc8Pict_Height = ht
                    If wid > 0 Then My.Settings.Loc8Pict_Width = wid
                    If tp > 0 Then My.Settings.Loc8Pict_Top = tp
                    If lft > 0 Then My.Settings.Loc8Pict_Left = lft
                Case "ENDOFYEAR"
                    If ht > 0 Then My.Settings.EndOfYear_Height = ht
                    If wid > 0 Then My.Settings.EndOfYear_Width = wid
                    If tp > 0 Then My.Settings.EndOfYear_Top = tp
                    If lft > 0 Then My.Settings.EndOfYear_Left = lft
                Case Else
                    ' Unrecognized window names leave settings untouched and skip the Save, so no
                    ' file write happens.
                    Exit Sub
            End Select

            ' One Save per call persists whichever of the four values were assigned.
            My.Settings.Save()

        Catch ex As ConfigurationException
            ' A configuration failure means the user settings file could not be read or written;
            ' the path is taken from the inner ConfigurationErrorsException, that file is deleted
            ' and settings reloaded, so they fall back to defaults and this call's values are
            ' lost.
            File.Delete(DirectCast(ex.InnerException, ConfigurationErrorsException).Filename)
            My.Settings.Reload()
        Catch ex As Exception
            ' Other failures go to the error handler with this error number and the window name;
            ' its answer decides whether the exception propagates.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogWriteNotify, 235307,
                      "Error saving form size/location: " & wndName & ".", ex, "No remedy is available.", Join(New String() {"Generic", "SetWindow"}, "."))
            If rethrow Then Throw
        End Try
    End Sub

    ''' <summary>
    ''' Turns typed times like "9:30p", "530" or "13:45" into a 24-hour hhmm integer; returns 0 with
    ''' errMsg set when the text can't be read, falls outside 0 to 2400 or has minutes above 59, and
    ''' returns 0 with no message for empty or "0" input.
    ''' </summary>
    Public Function ValidateTime(ByVal inpTim As String, ByRef errMsg As String) As Integer
        'NOTE: REturns a formated integer of form hmm or hhmm.
        errMsg = ""
        Dim cnvrtVal = inpTim.Replace(" ", "").ToUpper
        Dim amPm As Integer
        ' The A test runs first, so text containing both letters counts as AM; upper-casing
        ' matters because Contains is case-sensitive.
        If cnvrtVal.Contains("A") Then
            amPm = 1
        ElseIf cnvrtVal.Contains("P") Then
            amPm = 2
        End If

        Dim rtrnVal As Integer
        If cnvrtVal.Length = 0 OrElse cnvrtVal = "0" Then
            rtrnVal = 0
        ElseIf Date_Chk(cnvrtVal, 2, "HH:mm") Then
            'NOTE: Use date validate to see if it is a time stamp, first, and then process as time.
            If cnvrtVal = "00:00" Then cnvrtVal = "24:00"
            ' Midnight typed as 00:00 becomes 2400, keeping it distinct from the 0 used for empty
            ' input; "13:45" gives 1345.
            rtrnVal = CInt(cnvrtVal.Replace(":", ""))
        ElseIf IsNumeric(cnvrtVal) Then
            rtrnVal = CInt(cnvrtVal)
        Else
            ' Fallback for mixed text: "9:30 PM" loses spaces, colon and A/P/M to leave "930";
            ' anything with more than four characters left is rejected.
            cnvrtVal = cnvrtVal.Replace(":", "")
            If amPm > 0 Then
                cnvrtVal = cnvrtVal.Replace("A", "")
                cnvrtVal = cnvrtVal.Replace("P", "")
                cnvrtVal = cnvrtVal.Replace("M", "")
            End If
            If IsNumeric(cnvrtVal) AndAlso cnvrtVal.Length < 5 Then
                rtrnVal = CInt(cnvrtVal)
            Else
                errMsg = "That is not a valid time."
                Return 0
            End If
        End If

        ' Values above 600 are read as a full hmm/hhmm clock time: with AM, 1200 becomes 2400 and
        ' 1230 becomes 30; with PM, 930 becomes 2130; unmarked values stay as typed.
        If rtrnVal > 600 Then
            If amPm = 1 AndAlso rtrnVal >= 1200 AndAlso rtrnVal <= 1259 Then
                If rtrnVal = 1200 Then
                    rtrnVal = 2400
                Else
                    rtrnVal = rtrnVal Mod 1200
                End If
            ElseIf amPm = 2 AndAlso rtrnVal <= 1159 Then
                rtrnVal += 1200
            End If
        ElseIf rtrnVal > 24 Then
            ' Between 25 and 600 the value is a short hmm time taken as afternoon unless marked
            ' AM: 530 becomes 1730, while 530A stays 530.
            If amPm <> 1 Then
                rtrnVal += 1200
            End If
        Else
            ' Up to 24 the number is a bare hour: 9 gives 900, 9P gives 2100, 12P stays 1200, 12A
            ' gives 0, and an unmarked 3 becomes 1500 because unmarked 1 through 5 o'clock are
            ' taken as afternoon.
            rtrnVal *= 100
            If amPm = 2 Then
                rtrnVal = rtrnVal Mod 1200 + 1200
            ElseIf amPm = 1 Then
                rtrnVal = rtrnVal Mod 1200
            ElseIf rtrnVal > 0 AndAlso rtrnVal < 600 Then
                rtrnVal += 1200
            End If
        End If
        ' Negatives such as "-5" (by now -500) and values past 2400 like 2460 fail the range test;
        ' 975 passes the range but fails on its 75 minutes.
        If rtrnVal < 0 OrElse rtrnVal > 2400 Then
            rtrnVal = 0
            errMsg = "Please enter a time between 0:01 and 23:59."
        ElseIf ((rtrnVal Mod 100) > 59) Then
            rtrnVal = 0
            errMsg = "Please enter a time with minutes specified bewteen 0 and 59."
        End If

        Return rtrnVal
    End Function

    ''' <summary>
    ''' Picks the first nonblank of ShortDescrip, Student_Explanation and Notes, appends the visit's
    ''' medications in brackets unless the text already names a med, procedure or no-show entry, and
    ''' flattens line breaks to slashes so the result fits on one line.
    ''' </summary>
    Public Function VisitDescrip(ByRef vst As Visit_Log) As String
        Dim rtrnVal = vst.ShortDescrip.Trim
        If rtrnVal.Length = 0 Then
            rtrnVal = vst.Student_Explanation.Trim
            If rtrnVal.Length = 0 Then
                rtrnVal = vst.Notes.Trim
            End If
        End If
        ' The upper-cased copy is used only for the marker search, because Contains is
        ' case-sensitive; the returned text keeps its original case.
        Dim tmpVal = rtrnVal.ToUpper
        If Not tmpVal.Contains("MED GIVEN(") AndAlso Not tmpVal.Contains("DAILY MED") AndAlso _
           Not tmpVal.Contains("PROC GIVEN(") AndAlso Not tmpVal.Contains("DAILY PROC") AndAlso _
           Not tmpVal.Contains("PROCEDURE GIVEN(") AndAlso Not tmpVal.Contains("DAILY PROCEDURE") AndAlso _
           Not tmpVal.Contains("PRN MED (") AndAlso Not tmpVal.Contains("PRN PROC (") AndAlso _
           Not tmpVal.Contains("PRN PROCEDURE (") AndAlso Not tmpVal.Contains("MISSED MED") AndAlso Not tmpVal.Contains("MISSED PROCEDURE") AndAlso _
           Not tmpVal.Contains("PROCEDURE(") AndAlso Not tmpVal.Contains("[NO SHOW]") Then
            ' Medications are looked up by student key, visit number and revision; an empty result
            ' adds nothing.
            tmpVal = GetMeds4Vst(vst.Student_Key, vst.Visit_No, vst.Revision_No)
            If tmpVal.Length > 0 Then rtrnVal &= " [" & tmpVal & "]"
        End If
        ' Done after the medications are appended, so line breaks in either part become slashes.
        rtrnVal = rtrnVal.Replace(CRLF, "/")
        Return rtrnVal
    End Function

End Module
