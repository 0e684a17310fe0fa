' Holds one student screening record and moves it between a database reader (FillSQL), a delimited
' text line (Text) and the SET/WHERE part of an update (BuildUpdateStatement). Every setter trims
' each field and cuts it to its column width. Setting the type or measure re-runs
' Verify_Screening_Measure, which replaces a measure the type does not allow. Is_Abnormal turns
' the stored value into a severity code for each screening type, using Passed_Vision,
' Did_Pass_Hearing, HtWtParse and helpers on StartDB, and caches its list-based limits in instance
' fields on first use. Option Compare Text makes the =, <> and Select Case string tests in this
' file ignore case.
Option Compare Text

<System.Runtime.InteropServices.ComVisible(False)>
Public Class Screening
    Implements IdbTable

#Region "Public Properties"

    ''' <summary>
    ''' Each String setter here works the same way: it trims the value, then cuts it to the width
    ''' given for its column in the member comments below. This one keeps 3 characters, so "ABCDE"
    ''' is stored as "ABC".
    ''' </summary>
    Public Property Administered_By As String
        Get
            Return lclAdministered_By
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclAdministered_By = ""
            Else
                value = value.Trim()
                If value.Length > 3 Then
                    value = value.Substring(0, 3)
                End If
                lclAdministered_By = value
            End If
        End Set
    End Property

    Public Property Completed As Boolean
        Get
            Return lclCompleted
        End Get
        Set(value As Boolean)
            If IsDBNull(value) Then
                lclCompleted = False
            Else
                lclCompleted = value
            End If
        End Set
    End Property

    Public Property Condition As String
        Get
            Return lclCondition
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclCondition = ""
            Else
                value = value.Trim()
                If value.Length > 16 Then
                    value = value.Substring(0, 16)
                End If
                lclCondition = value
            End If
        End Set
    End Property

    Public Property Device As String
        Get
            Return lclDevice
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclDevice = ""
            Else
                value = value.Trim
                If value.Length > 40 Then
                    value = value.Substring(0, 40)
                End If
                lclDevice = value
            End If
        End Set
    End Property

    Public Property ExtraInfo As String
        Get
            Return lclExtraInfo
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclExtraInfo = ""
            Else
                value = value.Trim()
                ' The cap depends on the open database's version number. At 43900 or above, values
                ' are cut to 255 characters; below it, to 32. The same text can therefore be
                ' stored differently on two databases.
                If StartDB._DB_VersionNo >= 43900 Then
                    If value.Length > 255 Then
                        value = value.Substring(0, 255)
                    End If
                Else
                    If value.Length > 32 Then
                        value = value.Substring(0, 32)
                    End If
                End If
                lclExtraInfo = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The default comes from the field, which holds the moment the object was created, not
    ''' 1/1/1900. BuildUpdateStatement ignores this property and writes the current time.
    ''' </summary>
    Public Property Last_Changed As Date
        Get
            Return lclLast_Changed
        End Get
        Set(value As Date)
            If IsDBNull(value) Then
                lclLast_Changed = #1/1/1900#
            Else
                lclLast_Changed = value
            End If
        End Set
    End Property

    Public Property ListItems As String
        Get
            Return lclListItems
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclListItems = ""
            Else
                value = value.Trim
                If value.Length > 100 Then
                    value = value.Substring(0, 100)
                End If
                lclListItems = value
            End If
        End Set
    End Property

    Public Property Notes As String
        Get
            Return lclNotes
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclNotes = ""
            Else
                value = value.Trim()
                If value.Length > 3000 Then
                    value = value.Substring(0, 3000)
                End If
                lclNotes = value
            End If
        End Set
    End Property

    Public Property Referred As Boolean
        Get
            Return lclReferred
        End Get
        Set(value As Boolean)
            If IsDBNull(value) Then
                lclReferred = False
            Else
                lclReferred = value
            End If
        End Set
    End Property

    Public Property ReScreen As Boolean
        Get
            Return lclReScreen
        End Get
        Set(value As Boolean)
            If IsDBNull(value) Then
                lclReScreen = False
            Else
                lclReScreen = value
            End If
        End Set
    End Property

    Public Property Result As String
        Get
            Return lclResult
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclResult = ""
            Else
                value = value.Trim
                If value.Length > 4 Then
                    value = value.Substring(0, 4)
                End If
                lclResult = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' -1 is the value used when no school is known; the Text setter also assigns it when the line
    ''' stops before this field.
    ''' </summary>
    Public Property School_No As Short
        Get
            Return lclSchool_No
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                lclSchool_No = -1
            Else
                lclSchool_No = value
            End If
        End Set
    End Property

    Public Property Screening_Date As Date
        Get
            Return lclScreening_Date
        End Get
        Set(value As Date)
            If IsDBNull(value) Then
                lclScreening_Date = #1/1/1900#
            Else
                lclScreening_Date = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting the measure re-checks it against the current type, so the stored value can differ
    ''' from what was assigned. With type Vision, assigning "Distance" stores "Far".
    ''' </summary>
    Public Property Screening_Measure As String
        Get
            Return lclScreening_Measure
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclScreening_Measure = ""
            Else
                value = value.Trim
                If value.Length > 16 Then
                    value = value.Substring(0, 16)
                End If
                lclScreening_Measure = value
                Verify_Screening_Measure()
            End If
        End Set
    End Property

    Public Property Screening_Type As String
        Get
            Return lclScreening_Type
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclScreening_Type = ""
            Else
                value = value.Trim
                If value.Length > 12 Then
                    value = value.Substring(0, 12)
                End If
                lclScreening_Type = value
                ' Changing the type re-checks the measure already held. With an empty measure and
                ' type Dental, the measure becomes "Visual" before any measure is assigned.
                Verify_Screening_Measure()
            End If
        End Set
    End Property

    Public Property Screening_Value As String
        Get
            Return lclScreening_Value
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclScreening_Value = ""
            Else
                value = value.Trim
                If value.Length > 32 Then
                    value = value.Substring(0, 32)
                End If
                lclScreening_Value = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' -1 is the default key until a record is loaded.
    ''' </summary>
    Public Property Student_Key As Integer
        Get
            Return lclStudent_Key
        End Get
        Set(value As Integer)
            If IsDBNull(value) Then
                lclStudent_Key = -1
            Else
                lclStudent_Key = value
            End If
        End Set
    End Property

    Public Property TestRes1 As String
        Get
            Return lclTestRes1
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclTestRes1 = ""
            Else
                value = value.Trim()
                If value.Length > 16 Then
                    value = value.Substring(0, 16)
                End If
                lclTestRes1 = value
            End If
        End Set
    End Property

    Public Property TestRes2 As String
        Get
            Return lclTestRes2
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclTestRes2 = ""
            Else
                value = value.Trim()
                If value.Length > 16 Then
                    value = value.Substring(0, 16)
                End If
                lclTestRes2 = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The line has 20 positional fields in a fixed order, and the Get and Set sides use the same
    ''' index order. A new field has to be placed at the same position on both sides.
    ''' </summary>
    Public Property Text(delim As String) As String
        Get
            Dim TextString As New System.Text.StringBuilder
            Dim lclDelim As String

            ' A comma delimiter is written as comma plus space. The Set side splits on the bare
            ' comma, and the string setters trim the leading space left on each field.
            If delim = "," Then
                lclDelim = delim + " "
            Else
                lclDelim = delim
            End If

            TextString.Append(Prep_Fld(Student_Key))
            TextString.Append(lclDelim + Prep_Fld(Screening_Type))
            TextString.Append(lclDelim + Prep_Fld(Screening_Date))
            TextString.Append(lclDelim + Prep_Fld(Screening_Measure))
            TextString.Append(lclDelim + Prep_Fld(Screening_Value))
            TextString.Append(lclDelim + Prep_Fld(Referred))
            TextString.Append(lclDelim + Prep_Fld(Under_Care))
            TextString.Append(lclDelim + Prep_Fld(Completed))
            TextString.Append(lclDelim + Prep_Fld(Administered_By))
            TextString.Append(lclDelim + Prep_Fld(Condition))
            TextString.Append(lclDelim + Prep_Fld(ExtraInfo))
            TextString.Append(lclDelim + Prep_Fld(Notes))
            TextString.Append(lclDelim + Prep_Fld(Last_Changed, True))
            TextString.Append(lclDelim + Prep_Fld(Result))
            TextString.Append(lclDelim + Prep_Fld(School_No))
            TextString.Append(lclDelim + Prep_Fld(ReScreen))
            TextString.Append(lclDelim + Prep_Fld(TestRes1))
            TextString.Append(lclDelim + Prep_Fld(TestRes2))
            TextString.Append(lclDelim + Prep_Fld(Device))
            TextString.Append(lclDelim + Prep_Fld(ListItems))
            Return TextString.ToString()
        End Get
        Set(Value As String)
            Dim ProtoArray() As String
            Dim ItemCnt As Integer

            ' Convert.ToChar needs delim to be exactly one character; a delimiter such as ", "
            ' raises an exception here.
            ProtoArray = Value.Split(Convert.ToChar(delim))
            ' GetUpperBound returns the last index, so ItemCnt is the field count minus one. Lines
            ' with 14 to 20 fields are accepted; any other count exits and leaves the object
            ' unchanged.
            ItemCnt = ProtoArray.GetUpperBound(0)
            If ItemCnt < 13 OrElse ItemCnt > 19 Then
                Exit Property
            End If
            ' The type is assigned before the measure, so Verify_Screening_Measure already sees
            ' the new type when the measure arrives.
            Student_Key = UnPrep_FldI(ProtoArray(0))
            Screening_Type = UnPrep_FldC(ProtoArray(1))
            Screening_Date = UnPrep_FldD(ProtoArray(2))
            Screening_Measure = UnPrep_FldC(ProtoArray(3))
            Screening_Value = UnPrep_FldC(ProtoArray(4))
            Referred = UnPrep_FldB(ProtoArray(5))
            Under_Care = UnPrep_FldC(ProtoArray(6))
            Completed = UnPrep_FldB(ProtoArray(7))
            Administered_By = UnPrep_FldC(ProtoArray(8))
            Condition = UnPrep_FldC(ProtoArray(9))
            ExtraInfo = UnPrep_FldC(ProtoArray(10))
            Notes = UnPrep_FldC(ProtoArray(11))
            Last_Changed = UnPrep_FldD(ProtoArray(12))
            Result = UnPrep_FldC(ProtoArray(13))
            ' Fields past index 13 are optional and are read only when present. A 16-field line
            ' (ItemCnt 15) reads School_No and ReScreen and blanks TestRes1 through ListItems.
            If ItemCnt > 13 Then
                School_No = UnPrep_FldS(ProtoArray(14))
                If ItemCnt > 14 Then
                    ReScreen = UnPrep_FldB(ProtoArray(15))
                    If ItemCnt > 15 Then
                        TestRes1 = UnPrep_FldC(ProtoArray(16))
                        ' From index 17 on, each field is read only if the line reaches it. A
                        ' 17-field line sets TestRes1 and blanks the last three.
                        TestRes2 = If(ItemCnt > 16, UnPrep_FldC(ProtoArray(17)), "")
                        Device = If(ItemCnt > 17, UnPrep_FldC(ProtoArray(18)), "")
                        ListItems = If(ItemCnt > 18, UnPrep_FldC(ProtoArray(19)), "")
                    Else
                        TestRes1 = ""
                        TestRes2 = ""
                        Device = ""
                        ListItems = ""
                    End If
                Else
                    ReScreen = False
                    TestRes1 = ""
                    TestRes2 = ""
                    Device = ""
                    ListItems = ""
                End If
            Else
                School_No = -1
                ReScreen = False
                TestRes1 = ""
                TestRes2 = ""
                Device = ""
                ListItems = ""
            End If
        End Set
    End Property

    Public Property Under_Care As String
        Get
            Return lclUnder_Care
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclUnder_Care = ""
            Else
                value = value.Trim()
                If value.Length > 12 Then
                    value = value.Substring(0, 12)
                End If
                lclUnder_Care = value
            End If
        End Set
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Produces only the SET and WHERE text; the table name comes from elsewhere. The four key
    ''' columns appear only in WHERE, so this statement cannot change them. Last_Changed is written
    ''' as the current time instead of the property value.
    ''' </summary>
    Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement
        Dim validInfo As New System.Text.StringBuilder

        validInfo.Append(" SET Screening_Value = " + Prep_Fld(Screening_Value))
        validInfo.Append(", Referred = " + Prep_Fld(Referred))
        validInfo.Append(", Under_Care = " + Prep_Fld(Under_Care))
        validInfo.Append(", Completed = " + Prep_Fld(Completed))
        validInfo.Append(", Administered_By = " + Prep_Fld(Administered_By))
        validInfo.Append(", Condition = " + Prep_Fld(Condition))
        validInfo.Append(", ExtraInfo = " + Prep_Fld(ExtraInfo))
        validInfo.Append(", Notes = " + Prep_Fld(Notes))
        validInfo.Append(", Last_Changed = " + Prep_Fld(Date.Now, True))
        validInfo.Append(", Result = " + Prep_Fld(Result))
        validInfo.Append(", School_No = " + Prep_Fld(School_No))
        validInfo.Append(", ReScreen = " + Prep_Fld(ReScreen))
        validInfo.Append(", TestRes1 = " + Prep_Fld(TestRes1))
        validInfo.Append(", TestRes2 = " + Prep_Fld(TestRes2))
        validInfo.Append(", Device = " + Prep_Fld(Device))
        validInfo.Append(", ListItems = " + Prep_Fld(ListItems))
        validInfo.Append(" WHERE Student_Key = " + Prep_Fld(Student_Key))
        validInfo.Append(" AND Screening_Type = " + Prep_Fld(Screening_Type))
        validInfo.Append(" AND Screening_Date = " + Prep_Fld(Screening_Date))
        validInfo.Append(" AND Screening_Measure = " + Prep_Fld(Screening_Measure))
        Return validInfo.ToString()
    End Function

    ''' <summary>
    ''' Counts the N characters in Screening_Value (Option Compare Text makes lowercase n count
    ''' too). The screen passes while the count stays below lim: "YNYNY" has 2, so it fails with lim
    ''' 2 and passes with lim 3. An empty value passes for any lim above 0.
    ''' </summary>
    Public Function Did_Pass_Hearing(lim As Integer) As Boolean
        ' Returns False if student Fails this screen
        Dim NoCnt = 0
        Dim n = Screening_Value.Length - 1

        For i = 0 To n
            If "N" = Screening_Value.Substring(i, 1) Then
                NoCnt += 1
            End If
        Next

        Return NoCnt < lim
    End Function

    ''' <summary>
    ''' Reads columns by ordinal, in the same order as the Text layout. Columns 16 to 19 are read
    ''' only when the reader has more than 16 columns; otherwise those fields are blanked.
    ''' </summary>
    Public Sub FillSQL(ByRef dr As SqlClient.SqlDataReader) Implements IdbTable.FillSQL
        Student_Key = CatchNullI(dr, 0)
        Screening_Type = CatchNullC(dr, 1)
        Screening_Date = CatchNullD(dr, 2)
        Screening_Measure = CatchNullC(dr, 3)
        Screening_Value = CatchNullC(dr, 4)
        Referred = CatchNullB(dr, 5)
        Under_Care = CatchNullC(dr, 6)
        Completed = CatchNullB(dr, 7)
        Administered_By = CatchNullC(dr, 8)
        Condition = CatchNullC(dr, 9)
        ExtraInfo = CatchNullC(dr, 10)
        Notes = CatchNullC(dr, 11)
        Last_Changed = CatchNullD(dr, 12)
        Result = CatchNullC(dr, 13)
        ' Ordinals 14 and 15 are read without a check, so the reader needs at least 16 columns.
        School_No = CatchNullS(dr, 14)
        ReScreen = CatchNullB(dr, 15)
        If dr.FieldCount > 16 Then
            TestRes1 = CatchNullC(dr, 16)
            TestRes2 = CatchNullC(dr, 17)
            Device = CatchNullC(dr, 18)
            ListItems = CatchNullC(dr, 19)
        Else
            TestRes1 = ""
            TestRes2 = ""
            Device = ""
            ListItems = ""
        End If

        ' Hearing values are converted to the current layout each time a row is loaded; the
        ' converted value replaces the loaded one in memory.
        If String.Compare(Screening_Type, "Hearing", StringComparison.InvariantCultureIgnoreCase) = 0 Then
            Screening_Value = HearingUpdate(Screening_Value)
        End If
    End Sub

    Public Sub GetSubData(ByVal dbTyp As Short) Implements IdbTable.GetSubData
        ' no subobjects
    End Sub

    ''' <summary>
    ''' Values of 11 or more characters pass through unchanged. Shorter ones are padded with dots to
    ''' 10 characters, then followed by two spaces and a fixed 10-digit suffix. "YYN" becomes
    ''' "YYN......." plus "  0510204060", 22 characters in all.
    ''' </summary>
    Private Function HearingUpdate(scrVal As String) As String
        ' Convert old style to current
        Dim returnStr As String

        returnStr = scrVal
        If scrVal.Length < 11 Then
            returnStr = (returnStr + StrDup(10, ".")).Substring(0, 10)
            returnStr = returnStr + "  " + "0510204060"
        End If
        Return returnStr
    End Function

    ''' <summary>
    ''' Parses Screening_Value rather than ExtraInfo.
    ''' </summary>
    Public Sub HtWtParse(ByRef ht As Double, ByRef wt As Double)
        HtWtParse(False, ht, wt)
    End Sub

    ''' <summary>
    ''' Both outputs are reset to 0 first, so any part that can't be parsed comes back as 0.
    ''' </summary>
    Public Sub HtWtParse(useExtraInfo As Boolean, ByRef ht As Double, ByRef wt As Double)
        Dim HtWt As String
        Dim Sep As Integer
        Dim wtStr As String

        ht = 0
        wt = 0
        ' With useExtraInfo, the text after the first | is used. Without a |, the whole of
        ' ExtraInfo is used only if it holds a colon; otherwise nothing is parsed. "BP|60.5:98"
        ' yields "60.5:98".
        If useExtraInfo Then
            HtWt = ExtraInfo + " "
            Sep = HtWt.IndexOf("|"c)
            If Sep = -1 Then
                Sep = HtWt.IndexOf(":"c)
                If Sep = -1 Then
                    HtWt = ""
                Else
                    HtWt = HtWt.Trim
                End If
            Else
                HtWt = (HtWt + " ").Substring(Sep + 1).Trim
            End If
        Else
            HtWt = Screening_Value.Trim
        End If
        If HtWt.Length > 0 Then
            ' Without a colon the whole value is a height only, reduced Mod 1000 before RoundNum
            ' ("1062" gives 62). With a colon, the left side is the height and the right side the
            ' weight, each passed through RoundNum with step 0.005.
            Sep = HtWt.IndexOf(":")
            If Sep = -1 Then
                If IsNumeric(HtWt) Then
                    ht = RoundNum(ParseDbl(HtWt) Mod 1000, 0.005)
                End If
            Else
                wtStr = (HtWt + " ").Substring(Sep + 1).Trim
                HtWt = HtWt.Substring(0, Sep)
                If IsNumeric(HtWt) Then
                    ht = RoundNum(ParseDbl(HtWt), 0.005)
                End If
                If IsNumeric(wtStr) Then
                    wt = RoundNum(ParseDbl(wtStr), 0.005)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses an empty gender and age 0, then returns the three-argument result.
    ''' </summary>
    Public Function Is_Abnormal() As Integer
        Dim gndr As String = ""
        Dim age As Integer = 0

        Return Is_Abnormal(gndr, age)
    End Function

    Public Function Is_Abnormal(ByRef gndr As String) As Integer
        Dim age As Integer = 0

        Return Is_Abnormal(gndr, age)
    End Function

    ''' <summary>
    ''' Returns 0 for normal and a positive code otherwise; what the code means depends on the type
    ''' branch. The Vision branch treats age as years. The Ht/Wt branch splits it into years and
    ''' months (age \ 12, age Mod 12). The blood-pressure lookup receives it unchanged.
    ''' </summary>
    Public Function Is_Abnormal(ByRef gndr As String, ByRef age As Integer) As Integer
        Dim severity As Integer
        Dim Units As String = ""
        Dim VRange As String = ""
        Dim LimitCode As String = ""
        Dim pctL As Decimal
        Dim strVals() As String
        Dim htWt As HtsWts

        severity = 0
        ' Because of Option Compare Text, "VISION" or "vision" also matches these Case labels.
        Select Case Screening_Type
            Case "Vision"
                ' Color tests always score 0. Other vision tests load the limit once into
                ' visionLim, and the birth date passed on is age years before today.
                If String.Compare(lclScreening_Measure, "Color", StringComparison.InvariantCultureIgnoreCase) = 0 Then
                    severity = 0
                Else
                    If visionLim = 0 Then
                        visionLim = Get_AbnVisionLimit()
                    End If
                    severity = Passed_Vision(Date.Today.AddYears(-age), visionLim)
                End If
            Case "Spinal"
                ' Blank or N/A scores 0 and non-numeric text scores 3. Numbers go through CInt, so
                ' "7.6" rounds to 8 and scores 2, "5" scores 1, and "4" scores 0.
                If Screening_Value.Trim.Length = 0 Then
                    severity = 0
                ElseIf String.Compare(Screening_Value, "N/A", True) = 0 Then
                    severity = 0
                ElseIf Not IsNumeric(Screening_Value) Then
                    severity = 3
                Else
                    Select Case CInt(Screening_Value)
                        Case Is > 7
                            severity = 2
                        Case Is > 4
                            severity = 1
                        Case Else
                            severity = 0
                    End Select
                End If
            Case "Ht/Wt"
                ' Both limits load together the first time HeightLim is 0. Val with a leading "0"
                ' turns empty text into 0. Mod 100 keeps the last two digits ("115" gives 15), and
                ' a result of 0 falls back to 10 and 25.
                If HeightLim = 0 Then
                    VRange = StartDB.DB_Access.Get_from_Lists(GetINISource("Abnormal_Screen:Height"), "Abnormal_Screen", "Height", "10")
                    HeightLim = CInt(Fix(Val("0" + VRange.Trim) Mod 100))
                    If HeightLim = 0 Then
                        HeightLim = 10
                    End If
                    VRange = StartDB.DB_Access.Get_from_Lists(GetINISource("Abnormal_Screen:Weight"), "Abnormal_Screen", "Weight", "25")
                    WeightLim = CInt(Fix(Val("0" + VRange.Trim) Mod 100))
                    If WeightLim = 0 Then
                        WeightLim = 25
                    End If
                End If

                htWt = New HtsWts
                ' Appending a colon guarantees at least two parts, so index 1 always exists. "52"
                ' splits into "52" and "", and the "0" prefix below turns the empty weight into
                ' "0".
                strVals = (Screening_Value + ":").Split(":"c)
                If strVals.Length = 0 Then
                    strVals = "0:0:".Split(":"c)
                ElseIf strVals.Length = 1 Then
                    strVals = (Screening_Value + ":0:").Split(":"c)
                End If
                ' InterpolateStats fills Units, VRange and LimitCode by reference. Units holds a
                ' value with a % sign, which is stripped before parsing; VRange is reused here as
                ' an output.
                htWt.InterpolateStats(gndr, CShort(age \ 12), age Mod 12, "W", ParseDbl("0" + strVals(1)), Units, VRange, LimitCode)
                pctL = CDec(ParseDbl(Units.Replace("%", ""), 0))
                ' Weight is flagged when its percentile lies within WeightLim of either end. With
                ' a limit of 25, a percentile of 80 (at or above 75) scores 1 and 10 (at or below
                ' 25) scores 2. A zero percentile is settled by the VRange check that follows.
                If (100 - WeightLim) <= pctL OrElse WeightLim >= pctL Then
                    If pctL <> 0 Then
                        If pctL < 50 Then
                            severity = 2
                        Else
                            severity = 1
                        End If
                    End If
                End If
                If pctL = 0 Then
                    If VRange = "100%" Then
                        severity = 2
                    ElseIf VRange = "0%" Then
                        severity = 1
                    End If
                End If
                ' Height uses the same test with HeightLim but adds 6 or 3. Weight (0, 1, 2) and
                ' height (0, 3, 6) therefore combine into one code from 0 to 8; a low height with
                ' a high weight gives 7.
                htWt.InterpolateStats(gndr, CShort(age \ 12), age Mod 12, "H", ParseDbl("0" + strVals(0)), Units, VRange, LimitCode)
                pctL = CDec(ParseDbl(Units.Replace("%", ""), 0))
                If (100 - HeightLim) <= pctL OrElse HeightLim >= pctL Then
                    If pctL <> 0 Then
                        If pctL < 50 Then
                            severity += 6
                        Else
                            severity += 3
                        End If
                    End If
                End If
                If pctL = 0 Then
                    If VRange = "100%" Then
                        severity += 6
                    ElseIf VRange = "0%" Then
                        severity += 3
                    End If
                End If
            Case "Hearing"
                ' The hearing limit is cached like the others. Mod 8 keeps it below 8, and 0 falls
                ' back to 1, which means a single N fails the screen.
                If HearingLim = 0 Then
                    VRange = StartDB.DB_Access.Get_from_Lists(GetINISource("Abnormal_Screen:Hearing"), "Abnormal_Screen", "Hearing", "1")
                    HearingLim = CInt(Fix(Val("0" + VRange.Trim) Mod 8))
                    If HearingLim = 0 Then
                        HearingLim = 1
                    End If
                End If
                severity = CInt(IIf(Did_Pass_Hearing(HearingLim), 0, 1))
            Case "Acanthosis"
                ' Blank scores 0; otherwise only a value starting with 0 is normal.
                If Screening_Value.Trim.Length > 0 Then
                    If Screening_Value.StartsWith("0") Then
                        severity = 0
                    Else
                        severity = 1
                    End If
                End If
            Case "Dental", "Head Lice"
                ' Substring test against "PASS|OK": PASS, OK and an empty value score 0, as does
                ' any other fragment of that text such as "P". Everything else scores 1.
                If Not "PASS|OK".Contains(Screening_Value.Trim.ToUpper) Then
                    severity = 1
                End If
            Case "Drug"
                ' Drug results also count as normal when they start with NEG, so "Negative" scores
                ' 0.
                If Not (Screening_Value.Trim.ToUpper.StartsWith("NEG") OrElse "PASS|OK".Contains(Screening_Value.Trim.ToUpper)) Then
                    severity = 1
                End If
            Case "Blood Press"
                Dim ht As Double = 0
                Dim wt As Double = 0
                Dim sys As String = ""
                Dim dst As String = ""

                ' Height comes from ExtraInfo, not Screening_Value. The assessment runs only when
                ' that height is over 24; otherwise severity stays 0.
                HtWtParse(True, ht, wt)
                If ht > 24 Then
                    ' The BloodPressures object lives on StartDB and is created on first use, so
                    ' every screening uses that one instance.
                    If StartDB.BP_Assess Is Nothing Then
                        StartDB.BP_Assess = New BloodPressures
                    End If
                    BP_Parse(Screening_Value, sys, dst)
                    ' BP_Parse fills sys and dst from Screening_Value; the "0" prefix turns a
                    ' blank part into 0 before ParseInt.
                    severity = StartDB.BP_Assess.Assessment_No(StartDB.BP_Assess.Assessment_Percentiles(gndr, CShort(age), ht, ParseInt("0" + sys, 0), ParseInt("0" + dst, 0)), "B")
                End If
            Case Else   'Unknown
                If Not "PASS|OK".Contains(Screening_Value.Trim.ToUpper) Then
                    severity = 1
                End If
        End Select

        Return severity
    End Function

    ''' <summary>
    ''' Passing 0 makes the two-argument form look up the limit again on every call.
    ''' </summary>
    Public Function Passed_Vision(dob As Date) As Integer
        Return Passed_Vision(dob, 0)
    End Function

    ''' <summary>
    ''' Returns a bit code: 1 when the first part of Screening_Value fails, 2 when the second fails,
    ''' 3 when both fail, 0 when neither does. A nonzero scrn_vision is used as given; 0 is replaced
    ''' by Get_AbnVisionLimit() and that value goes back to the caller.
    ''' </summary>
    Public Function Passed_Vision(dob As Date, ByRef scrn_vision As Integer) As Integer
        Dim LeftEye As String = ""
        Dim RightEye As String = ""
        Dim BadValue As Integer = 0
        Dim valL As Integer
        Dim valR As Integer
        Dim OverSVA As Boolean

        ' VisionSVA starts at Date's default in year 1. The first call therefore sets it to five
        ' years before today and keeps it for this instance.
        If VisionSVA < #1/3/1900# Then
            VisionSVA = Date.Today.AddYears(-5)
        End If
        If scrn_vision = 0 Then
            scrn_vision = Get_AbnVisionLimit()
        End If

        ' VisionParse takes (LeftEye, RightEye), so here the first part of the value lands in
        ' RightEye and the second in LeftEye. The bit values below follow these local names.
        VisionParse(RightEye, LeftEye)
        valR = Get_AbnVisionLimit(RightEye)
        ' When the eye text yields less than 1, a leading - or the word FAIL sets it one below the
        ' limit, so it fails. Anything else is set one above the limit and passes.
        If valR < 1 Then
            If RightEye.StartsWith("-") OrElse RightEye.ToUpper.Contains("FAIL") Then
                valR = scrn_vision - 1
            Else
                valR = scrn_vision + 1
            End If
        End If
        valL = Get_AbnVisionLimit(LeftEye)
        If valL < 1 Then
            If LeftEye.StartsWith("-") OrElse LeftEye.ToUpper.Contains("FAIL") Then
                valL = scrn_vision - 1
            Else
                valL = scrn_vision + 1
            End If
        End If

        If IsDBNull(dob) Then
            OverSVA = True
        ElseIf dob <= VisionSVA Then
            OverSVA = True
        Else
            OverSVA = False
        End If
        ' Children born on or before VisionSVA use the configured limit: a value at or below it
        ' fails that eye.
        If OverSVA Then
            If valL <= scrn_vision Then
                BadValue = 2
                If valR <= scrn_vision Then
                    BadValue += 1
                End If
            ElseIf valR <= scrn_vision Then
                BadValue = 1
            End If
        Else        ' Only applies under SVA
            ' 2009 - Use 40 and compare difference for SVA
            If valR > 40 AndAlso valL > 40 Then
                ' Both eyes are above 40 here. An eye whose value is at least 50 above the other's
                ' is marked: right 100 and left 50 gives 1.
                If (valR - valL) >= 50 Then
                    BadValue = 1
                ElseIf (valL - valR) >= 50 Then
                    BadValue = 2
                Else
                    BadValue = 0
                End If
            Else
                ' Otherwise each eye at or below the fixed 40 fails on its own, and both together
                ' give 3.
                If valR <= 40 AndAlso valL <= 40 Then
                    BadValue = 3
                ElseIf valR <= 40 Then
                    BadValue = 1
                ElseIf valL <= 40 Then
                    BadValue = 2
                End If
            End If
        End If

        Return BadValue
    End Function

    ''' <summary>
    ''' Rewrites a bare number as a 20/ fraction and drops its sign. Any + marks collapse into one
    ''' trailing +, so "-40++" becomes "20/40+". Non-numeric text such as "20/40++" or "+20/40"
    ''' keeps its form but ends with a single +; "N/A" is unchanged.
    ''' </summary>
    Public Sub VisionAssureValid(ByRef scrnVal As String)
        Dim hadPlus As Boolean

        ' make sure visual notation is valid format
        scrnVal = scrnVal.Trim()
        If scrnVal.Length = 0 Then
            Exit Sub
        End If

        hadPlus = False
        If scrnVal.Contains("+") Then
            hadPlus = True
            scrnVal = scrnVal.Replace("+", "")
        End If
        If IsNumeric(scrnVal) Then
            scrnVal = "20/" + Math.Abs(ParseInt(scrnVal)).ToString
        End If
        If hadPlus Then
            scrnVal = scrnVal + "+"
        End If

    End Sub

    ''' <summary>
    ''' Scores Screening_Value by the part after the first /, doubled when any + is present:
    ''' "20/40+" gives 80 and "40" gives 40. A trailing slash keeps the part before it ("20/" gives
    ''' 20), and non-numeric text gives 0.
    ''' </summary>
    Public Function VisionGetNumber() As Integer
        Dim starPnts As Integer
        Dim scrn As String
        Dim locDiv As Integer

        scrn = Screening_Value
        If scrn.Length = 0 Then
            Return 0
        End If

        If scrn.Contains("+") Then
            starPnts = 2
            scrn = scrn.Replace("+", "")
        Else
            starPnts = 1
        End If
        locDiv = scrn.IndexOf("/"c)
        If locDiv > -1 Then
            If locDiv = scrn.Length - 1 Then
                scrn = scrn.Substring(0, locDiv)     ' Remove Unknown denominator (bad entry)
            Else
                scrn = scrn.Substring(locDiv + 1)    ' Remove Snellen denominator
            End If
        End If
        If IsNumeric(scrn) Then
            Return starPnts * ParseInt(scrn)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' The third part is parsed into a local that is then discarded.
    ''' </summary>
    Public Sub VisionParse(ByRef LeftEye As String, ByRef RightEye As String)
        VisionParse(LeftEye, RightEye, "")
    End Sub

    ''' <summary>
    ''' Trims Screening_Value and writes it back through its setter, then splits on colons. Blank or
    ''' "0" parts become "N/A", and each part is normalised by VisionAssureValid. "40:0" gives
    ''' "20/40" and "N/A", and an empty value gives a single "N/A". Parts beyond the third are
    ''' ignored.
    ''' </summary>
    Public Sub VisionParse(ByRef LeftEye As String, ByRef RightEye As String, ByRef BothEyes As String)
        Dim eyes() As String
        Dim cnt As Integer

        Screening_Value = Screening_Value.Trim
        eyes = Screening_Value.Split(":"c)
        For cnt = 0 To eyes.Length - 1
            If (eyes(cnt).Trim.Length = 0 OrElse eyes(cnt) = "0") Then
                eyes(cnt) = "N/A"
            End If
        Next
        Select Case eyes.Length
            Case 0
                LeftEye = ""
                RightEye = ""
                BothEyes = ""
            Case 1
                LeftEye = eyes(0)
                RightEye = ""
                BothEyes = ""
                VisionAssureValid(LeftEye)
            Case 2
                LeftEye = eyes(0)
                RightEye = eyes(1)
                BothEyes = ""
                VisionAssureValid(LeftEye)
                VisionAssureValid(RightEye)
            Case Else
                LeftEye = eyes(0)
                RightEye = eyes(1)
                BothEyes = eyes(2)
                VisionAssureValid(LeftEye)
                VisionAssureValid(RightEye)
                VisionAssureValid(BothEyes)
        End Select
    End Sub

#End Region

#Region "Private functions"
    ''' <summary>
    ''' Forces lclScreening_Measure to an allowed value for the current type. It writes the field
    ''' directly, because going through the Screening_Measure setter would call this method again.
    ''' Empty, Hearing and unknown types leave the measure as it is.
    ''' </summary>
    Private Sub Verify_Screening_Measure()
        Dim MeasureTXT As String
        Dim StarCnt As Integer
        Dim ValidMeas As Boolean

        ' StarCnt counts the + marks removed, plus any spaces they exposed at the ends. ValidMeas
        ' becomes True only when a default has replaced the measure.
        MeasureTXT = lclScreening_Measure.Replace("+", "").Trim.ToUpper
        StarCnt = lclScreening_Measure.Length - MeasureTXT.Length
        ValidMeas = False
        Select Case lclScreening_Type.Trim.ToUpper
            Case ""
            Case "VISION"
                Select Case MeasureTXT
                    Case "FAR", "NEAR", "COLOR"
                    Case Else
                        lclScreening_Measure = "Far"
                        ValidMeas = True
                End Select
            Case "HEARING"
            Case "SPINAL"
                Select Case MeasureTXT
                    Case "SPINAL", "SCOLIOMETER", "PRIOR TREATMENT"
                    Case Else
                        lclScreening_Measure = "Spinal"
                        ValidMeas = True
                End Select
            Case "HT/WT"
                If MeasureTXT <> "HT:WT" Then
                    lclScreening_Measure = "Ht:Wt"
                    ValidMeas = True
                End If
            Case "ACANTHOSIS"
                Select Case MeasureTXT
                    Case "VISUAL", "PRIOR TREATMENT"
                    Case Else
                        lclScreening_Measure = "Visual"
                        ValidMeas = True
                End Select
            Case "DENTAL"
                If MeasureTXT <> "VISUAL" Then
                    lclScreening_Measure = "Visual"
                    ValidMeas = True
                End If
            Case "HEAD LICE"
                If MeasureTXT <> "VISUAL" Then
                    lclScreening_Measure = "Visual"
                    ValidMeas = True
                End If
            Case "BLOOD PRESS"
                If MeasureTXT <> "MANUAL" Then
                    lclScreening_Measure = "Manual"
                    ValidMeas = True
                End If
            Case "DRUG"
                Select Case MeasureTXT
                    Case "PARENT", "NONE"
                    Case Else
                        lclScreening_Measure = "None"
                        ValidMeas = True
                End Select
            Case Else
        End Select

        ' A replaced measure gets back the original number of + marks, stopping at 16 characters:
        ' type Vision with "Distance++" becomes "Far++". A measure that was already allowed keeps
        ' its marks as typed.
        If ValidMeas AndAlso StarCnt > 0 Then
            For i = 1 To StarCnt
                If lclScreening_Measure.Length >= 16 Then
                    Exit For
                End If
                lclScreening_Measure += "+"
            Next
        End If
    End Sub
#End Region

#Region "Member variables"
    ''' <summary>
    ''' The four fields marked READ-ONLY form the row key in BuildUpdateStatement's WHERE clause and
    ''' never appear in its SET list.
    ''' </summary>
    Private lclStudent_Key As Integer = -1   'Integer (READ-ONLY)
    Private lclScreening_Type As String = "" 'char(12) (READ-ONLY)
    Private lclScreening_Date As Date = #1/1/1900#   'Datetime (READ-ONLY)
    Private lclScreening_Measure As String = ""  'char(16) (READ-ONLY)
    Private lclScreening_Value As String = ""    'char(32)
    Private lclReferred As Boolean = False   'Boolean
    Private lclUnder_Care As String = "" 'char(12)
    Private lclCompleted As Boolean = False   'Boolean
    Private lclAdministered_By As String = ""    'char(3)
    Private lclCondition As String = ""  'char(16)
    Private lclExtraInfo As String = ""
    Private lclNotes As String = ""  'char(3000)
    ''' <summary>
    ''' Initialised to the creation time, so a record not yet filled from a reader or text line
    ''' carries that moment.
    ''' </summary>
    Private lclLast_Changed As Date = Date.Now   'Datetime
    Private lclResult As String = "" 'char(4)
    Private lclSchool_No As Short = -1
    Private lclReScreen As Boolean = False
    Private lclTestRes1 As String = ""   'char(16)
    Private lclTestRes2 As String = ""   'char(16)
    Private lclDevice As String = "" 'char(40)
    Private lclListItems As String = ""  'char(100)
    ''' <summary>
    ''' Is_Abnormal caches these limits per instance, with 0 meaning not yet loaded, so each new
    ''' Screening reads the lists again.
    ''' </summary>
    Private visionLim As Integer
    Private HearingLim As Integer
    Private HeightLim As Integer
    Private WeightLim As Integer
    ''' <summary>
    ''' Left at Date's default until Passed_Vision first sets it to five years before today.
    ''' </summary>
    Private VisionSVA As Date
#End Region

End Class
