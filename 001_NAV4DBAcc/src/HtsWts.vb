' Reads the HeightWeight percentile table for a gender and age, converting height and weight rows
' to inches and pounds, and turns a measurement into a percentile by linear interpolation between
' neighbouring percentile rows. Get_Pct and Get_Stats both reload the inherited collection through
' Get_Measures and then scan it, and the two Interpolate methods call them for two ages and blend
' the results by months. Get_BPRanges combines these: it finds the student's nearest Ht/Wt
' screening, places it on a percentile band through Get_Stats, then reloads the collection with
' the systolic and diastolic rows for that band. Every lookup clears and refills the same
' collection, so rows read from Me.Item are only valid until the next call.
Option Compare Text
Imports System.Math

<System.Runtime.InteropServices.ComVisible(False)>
Public Class HtsWts
    Inherits GenericDBTable(Of HtWt)

    ''' <summary>
    ''' Set from the error handler's answer in each Catch; when True the caught exception is
    ''' rethrown.
    ''' </summary>
    Private rethrow As Boolean
    ''' <summary>
    ''' Filled through InitLocalVars in the constructor; the class name also tags error reports with
    ''' the failing method.
    ''' </summary>
    Private lclClsName As String
    Private lclTableName As String
    Private lclObjType As String
    Private lclDfltSortOrder As String
    Private lclNeedKey As Boolean
    Private lclMirror As Boolean
    Private lclIgnoreInvalidRecs As Boolean

#Region "Standard Entry/Exit Methods"

    Public Sub New()
        MyBase.New()
        ' The fields are passed ByRef, so the override below writes the table name, type name and
        ' default sort straight into this instance.
        InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey, lclMirror, lclIgnoreInvalidRecs)
    End Sub
    Friend Overrides Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String, ByRef ObjType As String, ByRef DfltSortOrder As String, ByRef NeedKey As Boolean, ByRef Mirror As Boolean, ByRef IgnoreInvalidRecs As Boolean)
        ClsName = "HtsWts"
        TableName = "HeightWeight"
        ObjType = "HtWt"
        ' The scans in Get_Pct and Get_Stats expect the rows of one gender, age and type in
        ' ascending Percentile order, which this sort ends with.
        DfltSortOrder = "Gender, Age, Measure_Type, Percentile"
        NeedKey = False
        Mirror = False
        IgnoreInvalidRecs = False
    End Sub

#End Region

#Region "Overriding Functions"

    ''' <summary>
    ''' No key is generated for this table: both AssureKeyIsSet overrides just return -1 and
    ''' BuildDeleteStatement returns an empty statement.
    ''' </summary>
    Overrides Function AssureKeyIsSet(ByRef rec As HtWt) As Integer
        'do nothing
        Return (-1)
    End Function
    Overrides Function AssureKeyIsSet(ByRef rec As HtWt, ByVal nextKy As Integer) As Integer
        'do nothing
        Return (-1)
    End Function
    Overrides Function BuildDeleteStatement(ByVal Ky As Integer) As String
        'do nothing
        Return ("")
    End Function
    Shadows Function Count() As Integer
        Return (MyBase.Count())
    End Function
    Overrides Sub DB_Add_SubTables(ByVal dbtyp As Short, ByRef rec As HtWt)
        'no sub classes exist
    End Sub
    Overrides Sub DB_Update_SubTables(ByVal dbtyp As Short, ByRef rec As HtWt)
        'no sub classes exist
    End Sub
    Overrides Function RecordIsValid(ByRef rec As HtWt) As Boolean
        RecordIsValid = False
        ' With Option Compare Text this test ignores case, so "f" and "m" also pass; any other
        ' gender, including an empty one, makes the record invalid.
        If rec.Gender <> "F" AndAlso rec.Gender <> "M" Then Return (False)

        RecordIsValid = True

    End Function
    Overrides Sub WhenConnDropped(ByRef rec As HtWt)
        'no code needed here
    End Sub

    ''' <summary>
    ''' Sets sysmin and diamin from the age band, and sysmax and diamax from the table rows at the
    ''' student's height percentile band. Returns the day gap to the nearest Ht/Wt screening when
    ''' one lies within 365 days, otherwise -9999. The ranges are still filled when no screening is
    ''' used, and -9999 also comes back for a missing birth date or a handled error.
    ''' </summary>
    Function Get_BPRanges(ByVal Stud_Key As Integer, ByVal gndr As String, ByVal dob As DateTime _
                 , ByVal asofDate As DateTime, ByRef sysmin As Integer, ByRef sysmax As Integer _
                 , ByRef diamin As Integer, ByRef diamax As Integer) As Integer

        Dim scrnVal As String = ""
        Dim scrnDte As String = ""
        Dim scrnTim As String = ""
        Dim scrnAge As Integer
        Dim chldHts As Screenings
        Dim TotScrns As Integer
        Dim percentile As Short
        Dim DateDif As Integer
        Dim cnt As Integer
        Dim minDif As Integer
        Dim minDifSub As Integer
        Dim HtsPct50 As Double
        Dim OutOfRangeND As Integer = -9999

        Get_BPRanges = OutOfRangeND
        ' All four outputs start at 0, so the early return or a missing table row leaves them 0.
        sysmin = 0 : sysmax = 0 : diamin = 0 : diamax = 0

        Try

            'ignore kids who haven't had birthdays yet
            If dob < #1/3/1900# Then Return (OutOfRangeND)
            ' A date before the early-1900 cutoff counts as unset: a missing birth date ends the
            ' method above, and a missing as-of date is replaced by today.
            If asofDate < #1/3/1900# Then asofDate = Today

            'figure out age in years for retrieving ht wt stats
            scrnAge = (DateDiff(DateInterval.Month, dob, asofDate) - If(asofDate.Day < dob.Day, 1, 0)) \ 12

            'establish normal ranges, based upon age
            If scrnAge < 5 Then
                ' Age is in completed years: calendar months between the dates, less one if the
                ' day of month is not yet reached, divided by 12. Born on the 15th and measured on
                ' the 10th, 120 calendar months later, gives 119 months, so 9. Under 5 gives
                ' 82/50, 5 to 9 gives 84/54, 10 to 13 gives 89/58, and 14 up gives 94/62.
                sysmin = 82 : diamin = 50
            ElseIf scrnAge < 10 Then
                sysmin = 84 : diamin = 54
            ElseIf scrnAge < 14 Then
                sysmin = 89 : diamin = 58
            Else
                sysmin = 94 : diamin = 62
            End If

            'check if student has been screened for ht/wt.  If not, set %=50
            chldHts = New Screenings
            ' The screenings go into a separate Screenings list, so this class's own collection is
            ' untouched until Get_Stats runs.
            TotScrns = chldHts.Get_Scrns(Stud_Key, "Ht/Wt")

            If TotScrns = 0 Then
                ' With no screening the middle band, 50, is used.
                percentile = 50
            Else
                'find the closest screening date to the new screening date.
                minDif = 32000 : minDifSub = -1
                ' Keeps the screening with the smallest absolute day gap; because the test is
                ' strict, the first of equal gaps wins, and a gap of 32000 days or more is never
                ' picked.
                For cnt = 0 To TotScrns - 1
                    DateDif = Abs(DateDiff(DateInterval.Day, chldHts.Item(cnt).Screening_Date, asofDate))
                    If DateDif < minDif Then
                        minDif = DateDif : minDifSub = cnt
                    End If
                Next cnt

                'If not within 365 days, set %=50
                If minDifSub = -1 Then
                    ' minDifSub stays -1 only when every screening was 32000 or more days away.
                    percentile = 50
                ElseIf minDif > 365 Then
                    ' A nearest screening more than a year away is not used, so band 50 applies
                    ' and the return value stays -9999.
                    percentile = 50
                Else

                    'pull measurement from the closest screening
                    OutOfRangeND = minDif
                    ' From here the return value is the day gap. The screening text is shortened
                    ' at its first colon, if any, and Val reads its leading number; the "0" prefix
                    ' makes an empty text read as 0.
                    scrnVal = chldHts.Item(minDifSub).Screening_Value
                    cnt = scrnVal.IndexOf(":", StringComparison.InvariantCultureIgnoreCase)
                    If cnt > -1 Then scrnVal = MaxLength(scrnVal, cnt)
                    HtsPct50 = Val("0" & scrnVal.Trim)

                    'retrieve the Percentile that this measurement is on for his gndr/age
                    Get_Stats(gndr, CShort(scrnAge), "H", HtsPct50, scrnTim, scrnVal, scrnDte)
                    ' Get_Stats, which reloads this collection with height rows, puts the
                    ' percentile text such as "37%" into scrnVal, and Val reads 37. When no
                    ' percentile could be worked out the text is "?%", which reads as 0 and lands
                    ' in the 5 band.
                    HtsPct50 = Val("0" & scrnVal)

                    'Identify real 50% percentile
                    If HtsPct50 <= 5 Then
                        percentile = 5
                    ElseIf HtsPct50 <= 10 Then
                        percentile = 10
                    ElseIf HtsPct50 <= 25 Then
                        percentile = 25
                    ElseIf HtsPct50 <= 50 Then
                        percentile = 50
                    ElseIf HtsPct50 <= 75 Then
                        percentile = 75
                    ElseIf HtsPct50 <= 90 Then
                        percentile = 90
                    ElseIf HtsPct50 <= 95 Then
                        percentile = 95
                    Else
                        percentile = 100
                    End If

                End If

            End If

            chldHts = Nothing

            'retrieve the ht and wt stats at this percentile for this gndr/age combo.
            scrnDte = "Gender = " & GenDB.Prep_Fld(gndr.ToUpper, 1S)
            ' The filter selects both blood-pressure rows, S and D, for the upper-cased gender,
            ' the age in years and the chosen percentile.
            scrnDte = scrnDte & " AND Age = " & GenDB.Prep_Fld(scrnAge)
            scrnDte = scrnDte & " AND Measure_Type IN(" & GenDB.Prep_Fld("S")
            scrnDte = scrnDte & ", " & GenDB.Prep_Fld("D") & ")"
            scrnDte = scrnDte & " AND Percentile = " & GenDB.Prep_Fld(percentile)

            ' Clearing discards the height rows Get_Stats left behind, so this reload has to
            ' follow the percentile lookup.
            Me.Clear()
            TotScrns = Load_col(scrnDte)
            If TotScrns > 0 Then
                For cnt = 0 To Me.Count - 1
                    ' An S row gives the systolic maximum and any other row the diastolic one; if
                    ' several rows match, the last of each wins.
                    If Me.Item(cnt).Measure_Type = "S" Then
                        sysmax = Me.Item(cnt).Value
                    Else
                        diamax = Me.Item(cnt).Value
                    End If
                Next cnt
            End If


        Catch ex As Exception

            ' An error resets the return value to -9999, while outputs already set are kept.
            OutOfRangeND = -9999
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.HandleGenEx _
                , 235090 _
                , "Eror retrieving Blood Pressure Ranges" _
                , ex _
                , "No remedy is available." _
                , lclClsName & ":Get_BP_Ranges")
            ' When the handler asks for it the original exception propagates; otherwise the method
            ' returns -9999.
            If rethrow Then Throw

        End Try

        Return (OutOfRangeND)

    End Function
    ''' <summary>
    ''' Age 0 and an empty type mean no age filter and no type filter in the full overload.
    ''' </summary>
    Function Get_Measures(ByVal gndr As String) As Integer
        Return (Get_Measures(gndr, 0S, ""))
    End Function
    Function Get_Measures(ByVal gndr As String, ByVal Age As Short) As Integer
        Return (Get_Measures(gndr, Age, ""))
    End Function
    ''' <summary>
    ''' Clears and reloads the collection with rows for the gender, optionally narrowed by age and
    ''' type, converts height and weight values in memory, and returns the number of rows loaded.
    ''' </summary>
    Function Get_Measures(ByVal gndr As String, ByVal Age As Short _
                      , ByVal typ As String) As Integer

        Dim Wrk_select_string As String
        Dim cnt As Integer
        Dim tmp As Integer

        Me.Clear()

        'this really says gender = 'f' or gender = 'm', need proper quotes
        Wrk_select_string = "Gender = " & GenDB.Prep_Fld(gndr.ToUpper, 1S)

        If Age > 0 Then
            'Convert months to years
            If Age > 30 Then Age = CShort(Age \ 12)
            ' An Age above 30 is taken as months and cut to whole years, so 150 becomes 12; 30 and
            ' below are used as years.
            Wrk_select_string = Wrk_select_string & " AND Age = " & Age.ToString
        End If
        ' The type is trimmed and upper-cased before filtering, so " h " selects the H rows.
        If typ.Trim.Length > 0 Then
            Wrk_select_string = Wrk_select_string & " AND Measure_Type = " & GenDB.Prep_Fld(typ.Trim.ToUpper, 1S)
        End If

        tmp = Load_col(Wrk_select_string)

        'translate from metric to English units, if necessary
        For cnt = 0 To tmp - 1
            With Me.Item(cnt)
                ' Heights are multiplied by 0.3937 (centimetres to inches) and weights by 2.2046
                ' (kilograms to pounds); other types, such as the S and D rows, stay as loaded.
                ' Measurements passed to Get_Pct and Get_Stats must therefore be in inches and
                ' pounds.
                If .Measure_Type = "H" Then  'metric Height (In metric) to english
                    .Value = .Value * 0.3937
                ElseIf .Measure_Type = "W" Then  'metric weight (kg) to English
                    .Value = .Value * 2.2046
                End If
            End With
        Next cnt

        Return (tmp)

    End Function
    ''' <summary>
    ''' Returns the whole-number percentile of meas by interpolating between the last row below it
    ''' and the first row at or above it; returns 0 when no rows load.
    ''' </summary>
    Function Get_Pct(ByVal gndr As String, ByVal Age As Short _
                      , ByVal typ As String, ByVal meas As Double) As Integer

        Dim tmp As Integer
        Dim strt As Double
        Dim incr As Double
        Dim pctile As Integer


        Get_Pct = pctile
        Try
            tmp = Get_Measures(gndr, Age, typ)
            If tmp < 1 Then Return (0)
            Dim after As Boolean = False
            Dim befor As New HtWt
            Dim upperRow As New HtWt
            after = False
            ' Relies on ascending percentile order: upperRow is the first row at or above meas,
            ' and befor is the last row seen before it.
            For tmp = 0 To Count() - 1
                If Me.Item(tmp).Value >= meas AndAlso after = False Then
                    upperRow = Me.Item(tmp)
                    after = True
                ElseIf after = False Then
                    befor = Me.Item(tmp)
                End If
            Next tmp

            'if nothing was set in befor then make it something
            If befor.Age = 0 Then
                ' A befor still unset (Age 0) means meas is below every row, so the lower anchor
                ' becomes percentile 0 at value 1.0.
                befor.Percentile = 0
                befor.Value = 1.0
            End If
            'if nothing was set in upperRow then make it something
            If after = False Then
                ' When meas is above every row, the upper anchor is percentile 100 at the same
                ' value as the last row.
                upperRow.Percentile = 100
                upperRow.Value = befor.Value
            End If

            ' This is the fraction of the way from the lower row to the upper one, clamped to 0.01
            ' to 0.99 so the percentile stays strictly between the anchors before rounding.
            ' Example: a 50th row at 110 and a 75th row at 120 with meas 114 give 4 / 10 = 0.4,
            ' then 0.4 * 25 + 50 = 60.
            strt = DividedBy(Abs(meas - befor.Value), upperRow.Value - befor.Value)
            If strt < 0.01 Then strt = 0.01
            If strt > 0.99 Then strt = 0.99

            incr = upperRow.Percentile - befor.Percentile   'whole number
            strt = strt * incr + befor.Percentile
            pctile = CInt(RoundNum(strt, 1.0R))


        Catch ex As Exception
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.HandleGenEx _
            , 235091 _
            , "Error retrieving ht/wt stats" _
            , ex _
            , "No remedy is available." _
            , lclClsName & ":Get_Pct")
            If rethrow Then Throw
        End Try

        Return (pctile)
    End Function
    ''' <summary>
    ''' Uses the same interpolation as Get_Pct but returns text: out2 is the percentile, out1 is 100
    ''' minus it, both ending in "%", and out3 is the 50th-percentile value. The outputs stay "?%",
    ''' "?%" and "?" when no rows load or an error is handled.
    ''' </summary>
    Public Sub Get_Stats(ByVal gndr As String, ByVal Age As Short _
                      , ByVal typ As String, ByVal meas As Double _
                      , ByRef out1 As String, ByRef out2 As String, ByRef out3 As String)

        Dim tmp As Integer
        Dim Percentile As Double
        Dim strt As Double
        Dim incr As Double

        out1 = "?%"
        out2 = "?%"
        out3 = "?"

        Try

            tmp = Get_Measures(gndr, Age, typ)
            If tmp < 1 Then Return

            Dim after As Boolean = False
            Dim befor As New HtWt
            Dim upperRow As New HtWt
            Dim avge As New HtWt

            Dim got50 As Boolean = False 'Med%is50
            Dim gotOut As Boolean = False

            ' One pass finds both the 50th-percentile row and the first row at or above meas,
            ' leaving the loop as soon as both are known.
            For tmp = 0 To Count() - 1
                If Me.Item(tmp).Percentile = 50 Then
                    avge = Me.Item(tmp)
                    got50 = True
                    If gotOut Then Exit For
                End If
                If Me.Item(tmp).Value >= meas AndAlso gotOut = False Then
                    upperRow = Me.Item(tmp)  'but stop at first one>val, as earlier pctiles have obviously smaller values
                    gotOut = True
                    If got50 Then Exit For
                Else
                    If gotOut = False Then
                        befor = Me.Item(tmp)
                    End If
                End If
            Next tmp

            'if nothing was set in befor then make it something
            If befor.Age = 0 Then
                befor.Percentile = 0
                befor.Value = 1.0
            End If
            'if nothing was set in upperRow then make it something
            If gotOut = False Then
                upperRow.Percentile = 100
                upperRow.Value = befor.Value
            End If

            strt = DividedBy(Abs(meas - befor.Value), upperRow.Value - befor.Value)
            If strt < 0.01 Then strt = 0.01
            If strt > 0.99 Then strt = 0.99

            incr = upperRow.Percentile - befor.Percentile   'whole number
            Percentile = strt * incr + befor.Percentile
            Percentile = RoundNum(Percentile, 1.0R)

            ' Once computed, out1 and out2 add to 100, so a percentile of 60 gives "40%" and
            ' "60%".
            out1 = (100.0 - Percentile).ToString & "%"
            out2 = Percentile.ToString & "%"
            ' If no 50th-percentile row loaded, this shows the value of a new HtWt.
            out3 = avge.Value.ToString

        Catch ex As Exception
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.HandleGenEx _
            , 235091 _
            , "Error retrieving ht/wt stats" _
            , ex _
            , "No remedy is available." _
            , lclClsName & ":Get_Stats")
            If rethrow Then Throw
        End Try

    End Sub
    ''' <summary>
    ''' Blends this year's percentile with next year's by the share of the year in months. For
    ''' example, 40 at yrs and 52 at yrs + 1 with mos 6 gives 40 + 0.5 * 12 = 46. With mos 0, or
    ''' from age 18, only the current year is used.
    ''' </summary>
    Function InterpolatePct(ByVal gndr As String, ByVal yrs As Short _
                     , ByVal mos As Integer _
                     , ByVal typ As String, ByVal meas As Double _
                     ) As Integer

        Dim intpPct As Integer = 0
        Dim pctNow As Integer
        Dim pctNext As Integer

        pctNow = Get_Pct(gndr, yrs, typ, meas)
        If mos <> 0 AndAlso yrs < 18 Then
            pctNext = Get_Pct(gndr, yrs + 1S, typ, meas)
            intpPct = CInt(pctNow + (mos / 12.0) * (pctNext - pctNow))
        Else
            intpPct = pctNow
        End If
        Return (intpPct)

    End Function
    ''' <summary>
    ''' Blends the text results of Get_Stats for yrs and yrs + 1 by months, keeping the average in
    ''' quarter units.
    ''' </summary>
    Sub InterpolateStats(ByVal gndr As String, ByVal yrs As Short _
                     , ByVal mos As Integer _
                     , ByVal typ As String, ByVal meas As Double _
                     , ByRef outLargePct As String, ByRef outSmallPct As String _
                     , ByRef outAvg As String)

        Dim yrLrgPct As String = ""
        Dim yrSmlPct As String = ""
        Dim yrAvg As String = ""
        Dim intpLrgPct As Integer
        Dim intpAvg As Double
        Dim ratio As Double

        Get_Stats(gndr, yrs, typ, meas, outLargePct, outSmallPct, outAvg)
        ' The current year's average is rounded to a 0.25 step before any blending.
        If outAvg <> "?" Then outAvg = RoundNum(ParseDbl(outAvg), 0.25R).ToString()

        If mos <> 0 AndAlso yrs < 18 Then
            ' Blending runs only when the current year gave a number; if next year's lookup gives
            ' "?%", that is not numeric and the current year's figures stand.
            If IsNumeric(outLargePct.Replace("%", "")) Then
                Get_Stats(gndr, yrs + 1S, typ, meas, yrLrgPct, yrSmlPct, yrAvg)
                ratio = mos / 12.0R
                If IsNumeric(outLargePct.Replace("%", "")) AndAlso IsNumeric(yrLrgPct.Replace("%", "")) Then
                    ' Example: "60%" now and "50%" next year with mos 6 give 60 + 0.5 * (50 - 60)
                    ' = 55, so outLargePct becomes "55%" and outSmallPct "45%".
                    intpLrgPct = CInt(ParseInt(outLargePct.Replace("%", "")) _
                                      + ratio * (ParseInt(yrLrgPct.Replace("%", "")) - ParseInt(outLargePct.Replace("%", ""))))
                    outLargePct = intpLrgPct.ToString & "%"
                    outSmallPct = (100S - intpLrgPct).ToString & "%"
                End If
                If IsNumeric(outAvg) AndAlso IsNumeric(yrAvg) Then
                    ' Blends the already rounded current average with next year's unrounded one,
                    ' then rounds to 0.25 again.
                    intpAvg = ParseDbl(outAvg) + ratio * (ParseDbl(yrAvg) - ParseDbl(outAvg))
                    outAvg = RoundNum(intpAvg, 0.25R).ToString
                End If
            End If
        End If

    End Sub

#End Region

End Class
