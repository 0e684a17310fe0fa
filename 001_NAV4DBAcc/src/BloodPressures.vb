' Holds child blood-pressure limit tables as a list of BloodPressure rows and turns a reading into
' one packed assessment code. The constructor fills the list from fixed text rows, each split into
' a systolic and a diastolic record. Assessment_Percentiles later finds rows by computed position,
' so the load order works as a layout contract. Assessment_Percentiles, or the adult variant,
' packs a systolic band code times 10000 plus a diastolic band code into one Integer;
' Assessment_No, Assessment_Color, Assessment_Text and ParsePct read that Integer back. Option
' Compare Text makes the gender and type string comparisons case-insensitive.
Option Compare Text

Imports System.Windows

''' <summary>
''' Inherits List so records are reached by index. Each gender takes 120 records: ages 3 to 17, with
''' 8 records per age. An age block starts at the gender offset plus (age - 3) * 8.
''' </summary>
Public Class BloodPressures
    Inherits List(Of BloodPressure)

    ''' <summary>
    ''' Height-for-age percentile source; Assessment_Percentiles uses it to place a child's height
    ''' between the table's height columns.
    ''' </summary>
    Private lcl_HtsWts As HtsWts


    Sub New()
        BuildTables()
        lcl_HtsWts = New HtsWts()
    End Sub

    ''' <summary>
    ''' Parses one table row of 15 fields: the BP percentile, seven systolic limits for the Ht05 to
    ''' Ht95 columns, then seven diastolic limits. It adds the systolic record and then the
    ''' diastolic one, so each row fills two adjacent list slots, S at an even offset and D right
    ''' after.
    ''' </summary>
    Private Sub Add_BP_rec(gndr As String, age As Integer, inpRec As String)
        ' Tabs become spaces, then a single pass turns each double space into one. This collapses
        ' the double tab before the diastolic columns and the double space in one age 8 row. A run
        ' of three or more whitespace characters would still leave an empty field and fail the
        ' 15-field check.
        inpRec = inpRec.Replace(Convert.ToChar(9), " ")
        inpRec = inpRec.Replace("  ", " ")
        Dim arr As String() = inpRec.Split(" ")
        ' A row that does not split into exactly 15 fields throws here, which aborts construction
        ' of the whole table.
        If (arr.Length <> 15) Then Throw New ArgumentException("Invalid Initialization string")
        Dim rec As BloodPressure
        ' Both records share the percentile from field 0; they differ only in Type "S" or "D" and
        ' in which half of the fields they take.
        rec = New BloodPressure() With {.Gender = gndr, .Age = age, .Type = "S",
            .BP_Percentile = SharedFns.ParseInt(arr(0), -1),
            .mmHg_Ht05 = SharedFns.ParseInt(arr(1), -1),
            .mmHg_Ht10 = SharedFns.ParseInt(arr(2), -1),
            .mmHg_Ht25 = SharedFns.ParseInt(arr(3), -1),
            .mmHg_Ht50 = SharedFns.ParseInt(arr(4), -1),
            .mmHg_Ht75 = SharedFns.ParseInt(arr(5), -1),
            .mmHg_Ht90 = SharedFns.ParseInt(arr(6), -1),
            .mmHg_Ht95 = SharedFns.ParseInt(arr(7), -1)
        }
        Me.Add(rec)
        rec = New BloodPressure() With {.Gender = gndr, .Age = age, .Type = "D",
            .BP_Percentile = SharedFns.ParseInt(arr(0), -1),
            .mmHg_Ht05 = SharedFns.ParseInt(arr(8), -1),
            .mmHg_Ht10 = SharedFns.ParseInt(arr(9), -1),
            .mmHg_Ht25 = SharedFns.ParseInt(arr(10), -1),
            .mmHg_Ht50 = SharedFns.ParseInt(arr(11), -1),
            .mmHg_Ht75 = SharedFns.ParseInt(arr(12), -1),
            .mmHg_Ht90 = SharedFns.ParseInt(arr(13), -1),
            .mmHg_Ht95 = SharedFns.ParseInt(arr(14), -1)
        }
        Me.Add(rec)
    End Sub

    ''' <summary>
    ''' Maps the 0-4 rating from Assessment_No to a brush: 0 and 1 are both light green, 2 is
    ''' yellow, 3 is orange and 4 is salmon.
    ''' </summary>
    Public Function Assessment_Color(pcts As Integer, typ As String) As Media.Brush
        Dim clr As Media.Brush
        Select Case Assessment_No(pcts, typ)
            Case 0, 1
                clr = Media.Brushes.LightGreen
            Case 2
                clr = Media.Brushes.LightYellow
            Case 3
                clr = Media.Brushes.Orange
            Case 4
                clr = Media.Brushes.Salmon
            Case Else
                clr = Media.Brushes.Transparent
        End Select
        Return clr
    End Function

    ''' <summary>
    ''' Decodes a packed code as sys = pcts \ 10000 and dia = pcts Mod 10000; for 9500950 both are
    ''' 950. It rates one side, or the worse of the two, on a 0-4 scale. Band codes are 500 (up to
    ''' the 50th), 900 (up to the 90th), 950 (up to the 95th), 990 (up to the 99th) and 1000 (above
    ''' the 99th). The variants 501 and 901 mark readings at 120/80 or more, and 1001 marks a
    ''' reading within 5 mmHg of the 99th limit.
    ''' </summary>
    Public Function Assessment_No(pcts As Integer, typ As String) As Integer
        Dim sys As Integer
        Dim dia As Integer
        Dim no As Integer

        no = 0

        sys = pcts \ 10000
        dia = pcts Mod 10000

        ' Appending "*" keeps Substring from throwing on an empty type. Only a first letter S or D
        ' picks one side; any other text, such as "Both", takes the combined branch.
        Select Case (typ & "*").Substring(0, 1).ToUpper
            Case "S"
                no = sys
            Case "D"
                no = dia
            Case Else
                ' Borderline codes are moved to their rating level before the two sides are
                ' compared: 901 rates like 950 and 1001 like 990. Without this step, 10011000 (sys
                ' 1001, dia 1000) would keep 1001 and rate 3 instead of the diastolic 4.
                If (sys = 901) Then sys = 950
                If (sys = 1001) Then sys = 990
                If (dia = 901) Then dia = 950
                If (dia = 1001) Then dia = 990
                If (sys < dia) Then
                    no = dia
                Else
                    no = sys
                End If
        End Select

        ' Up to 500 gives 0; up to 900, including 501, gives 1; 901 through 950 gives 2; up to 990
        ' gives 3. Above that, 1001 gives 3 and 1000 gives 4.
        Select Case no
            Case Is <= 500
                no = 0
            Case Is <= 900
                no = 1
            Case Is <= 901
                no = 2
            Case Is <= 950
                no = 2
            Case Is <= 990
                no = 3
            Case Else
                ' Single-side calls reach this point with 1001 not remapped, so the last digit
                ' separates a reading within 5 mmHg of the 99th limit (3) from one further above
                ' it (4).
                If (1 = (no Mod 10)) Then
                    no = 3
                Else
                    no = 4
                End If
        End Select

        Return no
    End Function

    ''' <summary>
    ''' Returns 0 when the inputs fall outside the tables: gender not M or F, age under 3, height
    ''' outside 24 to 80, or both pressures at 40 or below. A 0 result rates as 0 in Assessment_No.
    ''' Ages over 17 use the fixed adult bands instead. Otherwise it interpolates the 50th, 90th,
    ''' 95th and 99th limits at the child's height percentile and packs the band each side falls in.
    ''' </summary>
    Public Function Assessment_Percentiles(gndr As String, age As Integer, ht As Double, sys As Integer, dia As Integer) As Integer
        Dim pct As Integer = 0
        Dim ndx As Integer
        Dim idx As Integer
        Dim sysPct As Integer
        Dim diaPct As Integer
        Dim pctInt As Double
        Dim sysVal As Double
        Dim diaVal As Double
        Dim foundSys As Boolean = False
        Dim foundDia As Boolean = False

        If (gndr <> "M" AndAlso gndr <> "F") Then Return pct
        If (age < 3) Then Return pct
        If (age > 17) Then Return (Assessment_Percentiles_Adult(sys, dia))
        If (ht < 24 OrElse (ht > 80 AndAlso age < 18)) Then Return pct
        If (sys <= 40 AndAlso dia <= 40) Then Return pct

        pct = lcl_HtsWts.InterpolatePct(gndr, CShort(age), CShort(0), "H", ht)
        ' Finds which pair of height columns brackets the height percentile and how far between
        ' them it lies; pct then holds a segment number. For example, 60 falls in 50-75, giving
        ' segment 3 and pctInt = (60 - 50) / 25 = 0.4. At or below 5, segment -1 uses Ht05 alone,
        ' and above 95, segment 6 uses Ht95 alone, so nothing is extrapolated.
        Select Case pct
            Case Is <= 5
                pctInt = pct / 5
                pct = -1
            Case Is <= 10
                pctInt = (pct - 5) / 5.0
                pct = 0
            Case Is <= 25
                pctInt = (pct - 10) / 15.0
                pct = 1
            Case Is <= 50
                pctInt = (pct - 25) / 25.0
                pct = 2
            Case Is <= 75
                pctInt = (pct - 50) / 25.0
                pct = 3
            Case Is <= 90
                pctInt = (pct - 75) / 15.0
                pct = 4
            Case Is <= 95
                pctInt = (pct - 90) / 5.0
                pct = 5
            Case Else
                pctInt = (pct - 95) / 5.0
                pct = 6
        End Select

        ' Female records start at 120. A boy of 10 starts at 0 + (10 - 3) * 8 = 56.
        If (gndr = "M") Then ndx = 0 Else ndx = 120

        ndx = ndx + ((age - 3) * 8)

        ' Steps through the 50th, 90th, 95th and 99th rows in that order; idx is each row's
        ' systolic record and idx + 1 its diastolic partner.
        For idx = ndx To ndx + 6 Step 2
            With Me(idx)
                Select Case pct
                    Case -1
                        sysVal = .mmHg_Ht05
                    Case 0
                        ' Linear interpolation between the bracketing columns. For the boy of 10
                        ' at height percentile 60, the 50th row gives 102 + (103 - 102) * 0.4 =
                        ' 102.4.
                        sysVal = ((.mmHg_Ht10 - .mmHg_Ht05) * pctInt) + .mmHg_Ht05
                    Case 1
                        sysVal = ((.mmHg_Ht25 - .mmHg_Ht10) * pctInt) + .mmHg_Ht10
                    Case 2
                        sysVal = ((.mmHg_Ht50 - .mmHg_Ht25) * pctInt) + .mmHg_Ht25
                    Case 3
                        sysVal = ((.mmHg_Ht75 - .mmHg_Ht50) * pctInt) + .mmHg_Ht50
                    Case 4
                        sysVal = ((.mmHg_Ht90 - .mmHg_Ht75) * pctInt) + .mmHg_Ht75
                    Case 5
                        sysVal = ((.mmHg_Ht95 - .mmHg_Ht90) * pctInt) + .mmHg_Ht90
                    Case 6
                        sysVal = .mmHg_Ht95
                End Select
            End With
            With Me(idx + 1)
                Select Case pct
                    Case -1
                        diaVal = .mmHg_Ht05
                    Case 0
                        diaVal = ((.mmHg_Ht10 - .mmHg_Ht05) * pctInt) + .mmHg_Ht05
                    Case 1
                        diaVal = ((.mmHg_Ht25 - .mmHg_Ht10) * pctInt) + .mmHg_Ht10
                    Case 2
                        diaVal = ((.mmHg_Ht50 - .mmHg_Ht25) * pctInt) + .mmHg_Ht25
                    Case 3
                        diaVal = ((.mmHg_Ht75 - .mmHg_Ht50) * pctInt) + .mmHg_Ht50
                    Case 4
                        diaVal = ((.mmHg_Ht90 - .mmHg_Ht75) * pctInt) + .mmHg_Ht75
                    Case 5
                        diaVal = ((.mmHg_Ht95 - .mmHg_Ht90) * pctInt) + .mmHg_Ht90
                    Case 6
                        diaVal = .mmHg_Ht95
                End Select
            End With
            ' The first row whose limit the reading does not exceed sets the band: (idx - ndx) \ 2
            ' gives 0 to 3 for the 50th to 99th rows, and exceeding all four gives 4. A systolic
            ' of 110 for the boy exceeds 102.4 but not the 90th-row limit 115 + (117 - 115) * 0.4
            ' = 115.8, so sysPct = 1.
            If (foundSys = False) Then
                If (sys <= sysVal) Then
                    sysPct = (idx - ndx) \ 2
                    foundSys = True
                Else
                    If (idx = ndx + 6) Then
                        sysPct = 4
                        foundSys = True
                    End If
                End If
            End If
            If (foundDia = False) Then
                If (dia <= diaVal) Then
                    diaPct = (idx - ndx) \ 2
                    foundDia = True
                Else
                    If (idx = ndx + 6) Then
                        diaPct = 4
                        foundDia = True
                    End If
                End If
            End If
            ' The loop stops once both sides are placed, so sysVal and diaVal hold the limits of
            ' the last row read. Band 4 is only set on the 99th row, so in that case they hold the
            ' 99th-percentile limits used below.
            If (foundSys AndAlso foundDia) Then Exit For
        Next
        ' Packs the systolic band code times 10000. A side at 40 or below adds nothing. Below the
        ' 90th, a systolic of 120 or more takes the trailing-1 code. Above the 99th, a reading
        ' within 5 mmHg of the limit gets 10010000 rather than 10000000. The boy's 110 gives
        ' 9000000.
        pct = 0
        If (sys > 40) Then
            Select Case sysPct
                Case 0
                    If (sys < 120) Then
                        pct = 5000000
                    Else
                        pct = 5010000
                    End If
                Case 1
                    If (sys < 120) Then
                        pct = 9000000
                    Else
                        pct = 9010000
                    End If
                Case 2
                    pct = 9500000
                Case 3
                    pct = 9900000
                Case 4
                    If (sys <= (sysVal + 5)) Then
                        pct = 10010000
                    Else
                        pct = 10000000
                    End If
            End Select
        End If
        ' The diastolic side follows the same scheme with 80 as the cut for 501 and 901. A
        ' diastolic of 70 in band 0 adds 500, so the boy's result would be 9000500.
        If (dia > 40) Then
            Select Case diaPct
                Case 0
                    If (dia < 80) Then
                        pct += 500
                    Else
                        pct += 501
                    End If
                Case 1
                    If (dia < 80) Then
                        pct += 900
                    Else
                        pct += 901
                    End If
                Case 2
                    pct += 950
                Case 3
                    pct += 990
                Case 4
                    If (dia <= (diaVal + 5)) Then
                        pct += 1001
                    Else
                        pct += 1000
                    End If
            End Select
        End If

        Return pct
    End Function

    ''' <summary>
    ''' Fixed adult bands, coded on the child scale so Assessment_No rates them alike. Systolic below
    ''' 120, 120-139, 140-159, and 160 or above gives 5000000, 9500000, 9900000 or 10000000. Diastolic
    ''' below 80, 80-89, 90-99, and 100 or above adds 500, 950, 990 or 1000. For example, 130/85 gives
    ''' 9500950 (prehypertensive).
    ''' </summary>
    Public Function Assessment_Percentiles_Adult(sys As Integer, dia As Integer) As Integer
        Dim pct As Integer = 0

        If (sys < 120) Then
            pct = 5000000
        ElseIf (sys > 119 AndAlso sys < 140) Then
            pct = 9500000
        ElseIf (sys > 139 AndAlso sys < 160) Then
            pct = 9900000
        Else
            pct = 10000000
        End If
        ' Unlike the child path there is no 40 mmHg cutoff here, so a zero reading still packs as
        ' 5000500.
        If (dia < 80) Then
            pct += 500
        ElseIf (dia > 79 AndAlso dia < 90) Then
            pct += 950
        ElseIf (dia > 89 AndAlso dia < 100) Then
            pct += 990
        Else
            pct += 1000
        End If

        Return pct
    End Function

    ''' <summary>
    ''' Gives the combined 0-4 rating from Assessment_No as a label; "Both" only needs to start with
    ''' something other than S or D.
    ''' </summary>
    Public Function Assessment_Text(pcts As Integer) As String
        Dim typ As String = "Unknown"
        Select Case Assessment_No(pcts, "Both")
            Case 0, 1
                typ = "Normal"
            Case 2
                typ = "Prehypertensive"
            Case 3
                typ = "Stage 1 hypertensive"
            Case 4
                typ = "Stage 2 hypertensive"
        End Select
        Return typ
    End Function

    Private Sub BuildTables()
        ' Rows must stay in this order: males aged 3 to 17, then females aged 3 to 17, with the
        ' 50th, 90th, 95th and 99th rows for each age. Assessment_Percentiles finds them by
        ' computed index, not by Gender, Age or BP_Percentile. Each string holds the percentile,
        ' seven systolic limits and seven diastolic limits.
        Add_BP_rec("M", 3, "50	86	87	89	91	93	94	95		44	44	45	46	47	48	48")
        Add_BP_rec("M", 3, "90	100	101	103	105	107	108	109		59	59	60	61	62	63	63")
        Add_BP_rec("M", 3, "95	104	105	107	109	110	112	113		63	63	64	65	66	67	67")
        Add_BP_rec("M", 3, "99	111	112	114	116	118	119	120		71	71	72	73	74	75	75")

        Add_BP_rec("M", 4, "50	88	89	91	93	95	96	97		47	48	49	50	51	51	52")
        Add_BP_rec("M", 4, "90	102	103	105	107	109	110	111		62	63	64	65	66	66	67")
        Add_BP_rec("M", 4, "95	106	107	109	111	112	114	115		66	67	68	69	70	71	71")
        Add_BP_rec("M", 4, "99	113	114	116	118	120	121	122		74	75	76	77	78	78	79")

        Add_BP_rec("M", 5, "50	90	91	93	95	96	98	98		50	51	52	53	54	55	55")
        Add_BP_rec("M", 5, "90	104	105	106	108	110	111	112		65	66	67	68	69	69	70")
        Add_BP_rec("M", 5, "95	108	109	110	112	114	115	116		69	70	71	72	73	74	74")
        Add_BP_rec("M", 5, "99	115	116	118	120	121	123	123		77	78	79	80	81	81	82")

        Add_BP_rec("M", 6, "50	91	92	94	96	98	99	100		53	53	54	55	56	57	57")
        Add_BP_rec("M", 6, "90	105	106	108	110	111	113	113		68	68	69	70	71	72	72")
        Add_BP_rec("M", 6, "95	109	110	112	114	115	117	117		72	72	73	74	75	76	76")
        Add_BP_rec("M", 6, "99	116	117	119	121	123	124	125		80	80	81	82	83	84	84")

        Add_BP_rec("M", 7, "50	92	94	95	97	99	100	101		55	55	56	57	58	59	59")
        Add_BP_rec("M", 7, "90	106	107	109	111	113	114	115		70	70	71	72	73	74	74")
        Add_BP_rec("M", 7, "95	110	111	113	115	117	118	119		74	74	75	76	77	78	78")
        Add_BP_rec("M", 7, "99	117	118	120	122	124	125	126		82	82	83	84	85	86	86")

        Add_BP_rec("M", 8, "50	94	95	97	99	100	102	102		56	57	58	59	60	60	61")
        Add_BP_rec("M", 8, "90  107	109	110	112	114	115	116		71	72	72	73	74	75	76")
        Add_BP_rec("M", 8, "95	111	112	114	116	118	119	120		75	76	77	78	79	79	80")
        Add_BP_rec("M", 8, "99	119	120	122	123	125	127	127		83	84	85	86	87	87	88")

        Add_BP_rec("M", 9, "50	95	96	98	100	102	103	104		57	58	59	60	61	61	62")
        Add_BP_rec("M", 9, "90	109	110	112	114	115	117	118		72	73	74	75	76	76	77")
        Add_BP_rec("M", 9, "95	113	114	116	118	119	121	121		76	77	78	79	80	81	81")
        Add_BP_rec("M", 9, "99	120	121	123	125	127	128	129		84	85	86	87	88	88	89")

        Add_BP_rec("M", 10, "50	97	98	100	102	103	105	106		58	59	60	61	61	62	63")
        Add_BP_rec("M", 10, "90	111	112	114	115	117	119	119		73	73	74	75	76	77	78")
        Add_BP_rec("M", 10, "95	115	116	117	119	121	122	123		77	78	79	80	81	81	82")
        Add_BP_rec("M", 10, "99	122	123	125	127	128	130	130		85	86	86	88	88	89	90")

        Add_BP_rec("M", 11, "50	99	100	102	104	105	107	107		59	59	60	61	62	63	63")
        Add_BP_rec("M", 11, "90	113	114	115	117	119	120	121		74	74	75	76	77	78	78")
        Add_BP_rec("M", 11, "95	117	118	119	121	123	124	125		78	78	79	80	81	82	82")
        Add_BP_rec("M", 11, "99	124	125	127	129	130	132	132		86	86	87	88	89	90	90")

        Add_BP_rec("M", 12, "50	101	102	104	106	108	109	110		59	60	61	62	63	63	64")
        Add_BP_rec("M", 12, "90	115	116	118	120	121	123	123		74	75	75	76	77	78	79")
        Add_BP_rec("M", 12, "95	119	120	122	123	125	127	127		78	79	80	81	82	82	83")
        Add_BP_rec("M", 12, "99	126	127	129	131	133	134	135		86	87	88	89	90	90	91")

        Add_BP_rec("M", 13, "50	104	105	106	108	110	111	112		60	60	61	62	63	64	64")
        Add_BP_rec("M", 13, "90	117	118	120	122	124	125	126		75	75	76	77	78	79	79")
        Add_BP_rec("M", 13, "95	121	122	124	126	128	129	130		79	79	80	81	82	83	83")
        Add_BP_rec("M", 13, "99	128	130	131	133	135	136	137		87	87	88	89	90	91	91")

        Add_BP_rec("M", 14, "50	106	107	109	111	113	114	115		60	61	62	63	64	65	65")
        Add_BP_rec("M", 14, "90	120	121	123	125	126	128	128		75	76	77	78	79	79	80")
        Add_BP_rec("M", 14, "95	124	125	127	128	130	132	132		80	80	81	82	83	84	84")
        Add_BP_rec("M", 14, "99	131	132	134	136	138	139	140		87	88	89	90	91	92	92")

        Add_BP_rec("M", 15, "50	109	110	112	113	115	117	117		61	62	63	64	65	66	66")
        Add_BP_rec("M", 15, "90	122	124	125	127	129	130	131		76	77	78	79	80	80	81")
        Add_BP_rec("M", 15, "95	126	127	129	131	133	134	135		81	81	82	83	84	85	85")
        Add_BP_rec("M", 15, "99	134	135	136	138	140	142	142		88	89	90	91	92	93	93")

        Add_BP_rec("M", 16, "50	111	112	114	116	118	119	120		63	63	64	65	66	67	67")
        Add_BP_rec("M", 16, "90	125	126	128	130	131	133	134		78	78	79	80	81	82	82")
        Add_BP_rec("M", 16, "95	129	130	132	134	135	137	137		82	83	83	84	85	86	87")
        Add_BP_rec("M", 16, "99	136	137	139	141	143	144	145		90	90	91	92	93	94	94")

        Add_BP_rec("M", 17, "50	114	115	116	118	120	121	122		65	66	66	67	68	69	70")
        Add_BP_rec("M", 17, "90	127	128	130	132	134	135	136		80	80	81	82	83	84	84")
        Add_BP_rec("M", 17, "95	131	132	134	136	138	139	140		84	85	86	87	87	88	89")
        Add_BP_rec("M", 17, "99	139	140	141	143	145	146	147		92	93	93	94	95	96	97")

        Add_BP_rec("F", 3, "50	86	87	88	89	91	92	93		47	48	48	49	50	50	51")
        Add_BP_rec("F", 3, "90	100	100	102	103	104	106	106		61	62	62	63	64	64	65")
        Add_BP_rec("F", 3, "95	104	104	105	107	108	109	110		65	66	66	67	68	68	69")
        Add_BP_rec("F", 3, "99	111	111	113	114	115	116	117		73	73	74	74	75	76	76")

        Add_BP_rec("F", 4, "50	88	88	90	91	92	94	94		50	50	51	52	52	53	54")
        Add_BP_rec("F", 4, "90	101	102	103	104	106	107	108		64	64	65	66	67	67	68")
        Add_BP_rec("F", 4, "95	105	106	107	108	110	111	112		68	68	69	70	71	71	72")
        Add_BP_rec("F", 4, "99	112	113	114	115	117	118	119		76	76	76	77	78	79	79")

        Add_BP_rec("F", 5, "50	89	90	91	93	94	95	96		52	53	53	54	55	55	56")
        Add_BP_rec("F", 5, "90	103	103	105	106	107	109	109		66	67	67	68	69	69	70")
        Add_BP_rec("F", 5, "95	107	107	108	110	111	112	113		70	71	71	72	73	73	74")
        Add_BP_rec("F", 5, "99	114	114	116	117	118	120	120		78	78	79	79	80	81	81")

        Add_BP_rec("F", 6, "50	91	92	93	94	96	97	98		54	54	55	56	56	57	58")
        Add_BP_rec("F", 6, "90	104	105	106	108	109	110	111		68	68	69	70	70	71	72")
        Add_BP_rec("F", 6, "95	108	109	110	111	113	114	115		72	72	73	74	74	75	76")
        Add_BP_rec("F", 6, "99	115	116	117	119	120	121	122		80	80	80	81	82	83	83")

        Add_BP_rec("F", 7, "50	93	93	95	96	97	99	99		55	56	56	57	58	58	59")
        Add_BP_rec("F", 7, "90	106	107	108	109	111	112	113		69	70	70	71	72	72	73")
        Add_BP_rec("F", 7, "95	110	111	112	113	115	116	116		73	74	74	75	76	76	77")
        Add_BP_rec("F", 7, "99	117	118	119	120	122	123	124		81	81	82	82	83	84	84")

        Add_BP_rec("F", 8, "50	95	95	96	98	99	100	101		57	57	57	58	59	60	60")
        Add_BP_rec("F", 8, "90	108	109	110	111	113	114	114		71	71	71	72	73	74	74")
        Add_BP_rec("F", 8, "95	112	112	114	115	116	118	118		75	75	75	76	77	78	78")
        Add_BP_rec("F", 8, "99	119	120	121	122	123	125	125		82	82	83	83	84	85	86")

        Add_BP_rec("F", 9, "50	96	97	98	100	101	102	103		58	58	58	59	60	61	61")
        Add_BP_rec("F", 9, "90	110	110	112	113	114	116	116		72	72	72	73	74	75	75")
        Add_BP_rec("F", 9, "95	114	114	115	117	118	119	120		76	76	76	77	78	79	79")
        Add_BP_rec("F", 9, "99	121	121	123	124	125	127	127		83	83	84	84	85	86	87")

        Add_BP_rec("F", 10, "50	98	99	100	102	103	104	105		59	59	59	60	61	62	62")
        Add_BP_rec("F", 10, "90	112	112	114	115	116	118	118		73	73	73	74	75	76	76")
        Add_BP_rec("F", 10, "95	116	116	117	119	120	121	122		77	77	77	78	79	80	80")
        Add_BP_rec("F", 10, "99	123	123	125	126	127	129	129		84	84	85	86	86	87	88")

        Add_BP_rec("F", 11, "50	100	101	102	103	105	106	107		60	60	60	61	62	63	63")
        Add_BP_rec("F", 11, "90	114	114	116	117	118	119	120		74	74	74	75	76	77	77")
        Add_BP_rec("F", 11, "95	118	118	119	121	122	123	124		78	78	78	79	80	81	81")
        Add_BP_rec("F", 11, "99	125	125	126	128	129	130	131		85	85	86	87	87	88	89")

        Add_BP_rec("F", 12, "50	102	103	104	105	107	108	109		61	61	61	62	63	64	64")
        Add_BP_rec("F", 12, "90	116	116	117	119	120	121	122		75	75	75	76	77	78	78")
        Add_BP_rec("F", 12, "95	119	120	121	123	124	125	126		79	79	79	80	81	82	82")
        Add_BP_rec("F", 12, "99	127	127	128	130	131	132	133		86	86	87	88	88	89	90")

        Add_BP_rec("F", 13, "50	104	105	106	107	109	110	110		62	62	62	63	64	65	65")
        Add_BP_rec("F", 13, "90	117	118	119	121	122	123	124		76	76	76	77	78	79	79")
        Add_BP_rec("F", 13, "95	121	122	123	124	126	127	128		80	80	80	81	82	83	83")
        Add_BP_rec("F", 13, "99	128	129	130	132	133	134	135		87	87	88	89	89	90	91")

        Add_BP_rec("F", 14, "50	106	106	107	109	110	111	112		63	63	63	64	65	66	66")
        Add_BP_rec("F", 14, "90	119	120	121	122	124	125	125		77	77	77	78	79	80	80")
        Add_BP_rec("F", 14, "95	123	123	125	126	127	129	129		81	81	81	82	83	84	84")
        Add_BP_rec("F", 14, "99	130	131	132	133	135	136	136		88	88	89	90	90	91	92")

        Add_BP_rec("F", 15, "50	107	108	109	110	111	113	113		64	64	64	65	66	67	67")
        Add_BP_rec("F", 15, "90	120	121	122	123	125	126	127		78	78	78	79	80	81	81")
        Add_BP_rec("F", 15, "95	124	125	126	127	129	130	131		82	82	82	83	84	85	85")
        Add_BP_rec("F", 15, "99	131	132	133	134	136	137	138		89	89	90	91	91	92	93")

        Add_BP_rec("F", 16, "50	108	108	110	111	112	114	114		64	64	65	66	66	67	68")
        Add_BP_rec("F", 16, "90	121	122	123	124	126	127	128		78	78	79	80	81	81	82")
        Add_BP_rec("F", 16, "95	125	126	127	128	130	131	132		82	82	83	84	85	85	86")
        Add_BP_rec("F", 16, "99	132	133	134	135	137	138	139		90	90	90	91	92	93	93")

        Add_BP_rec("F", 17, "50	108	109	110	111	113	114	115		64	65	65	66	67	67	68")
        Add_BP_rec("F", 17, "90	122	122	123	125	126	127	128		78	79	79	80	81	81	82")
        Add_BP_rec("F", 17, "95	125	126	127	129	130	131	132		82	83	83	84	85	85	86")
        Add_BP_rec("F", 17, "99	133	133	134	136	137	138	139		90	90	91	91	92	93	93")
    End Sub

    ''' <summary>
    ''' Hides the inherited Count property with a method that returns the same value.
    ''' </summary>
    Public Function Count() As Integer
        Return MyBase.Count
    End Function

    ''' <summary>
    ''' Turns one side of a packed code back into a percentile number. Systolic divides by 100000,
    ''' so 9500000 gives 95 and both 10000000 and 10010000 give 100. Diastolic divides the low four
    ''' digits by 10, so 950 gives 95 and 501 gives 50. Types other than S or D throw, so the
    ''' combined form that Assessment_No accepts is rejected here.
    ''' </summary>
    Public Function ParsePct(pcts As Integer, typ As String) As Integer
        Dim pct As Integer = 0

        Select Case (typ & "*").Substring(0, 1).ToUpper
            Case "S"
                pct = pcts \ 100000
            Case "D"
                pct = (pcts Mod 10000) \ 10
            Case Else
                Throw New ArgumentException("Invalid BP type")
        End Select
        Return pct
    End Function
End Class
