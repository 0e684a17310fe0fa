' Holds one row of the STUDENT table, keeping each column in a private field with a default (-1
' for keys and numbers, empty strings, 1/1/1900 for dates) and trimming and length-capping strings
' as they are set. A row comes in either from a SqlDataReader through FillSQL or from a delimited
' string through the Text setter. It goes out through the Text getter or through the SET/WHERE
' part of an UPDATE built by BuildUpdateStatement. GetSubData fills the child collections using
' Student_Key, so the key must be loaded first. Per-area Modified flags record pending changes and
' switch the optional update TextBox on or off. Option Compare Text makes string comparisons here,
' such as the delimiter test in Text, ignore case.
Option Compare Text

Imports System.Data.SqlClient
Imports StartDB
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media


<System.Runtime.InteropServices.ComVisible(False)> _
Public Class Student
    Implements IdbTable
    Public Const TblName As String = "STUDENT"   'the flag Student.Modified knows this table by

    ''' <summary>
    ''' Each default equals the fallback its property setter uses, so a fresh object and one loaded
    ''' with empty values look the same; Student_Key stays -1 until a row is loaded.
    ''' </summary>
    Dim lclStudent_Key As Integer = -1
    Dim lclSchool_No As Short = -1
    Dim lclStudent_ID As String = ""
    Dim lclLast_Name As String = ""
    Dim lclFirst_Name As String = ""
    Dim lclMiddle_Initial As String = ""
    Dim lclSoundex As String = ""
    ''' <summary>
    ''' 1/1/1900 is the "no date" value; the Text getter resets any earlier date to it before
    ''' writing.
    ''' </summary>
    Dim lclDate_of_Birth As Date = #1/1/1900#
    Dim lclGender As String = ""
    Dim lclYr_Started_K As Short = -1
    Dim lclTeacher_Key As Integer = -1
    Dim lclSSN As String = ""
    Dim lclEnrolled As Date = #1/1/1900#
    Dim lclInsurance_Type As String = ""
    Dim lclPicture_Loc As String = ""
    Dim lclNotes As String = ""
    Dim lclCustomYN_1 As Boolean = False
    Dim lclCustomYN_2 As Boolean = False
    Dim lclCustomYN_3 As Boolean = False
    Dim lclCustom As String = ""
    Dim lclCustom_Date As Date = #1/1/1900#
    ''' <summary>
    ''' Unlike the other dates, this one defaults to the moment the object is built, and its setter
    ''' falls back to Date.Now as well.
    ''' </summary>
    Dim lclLast_Changed As Date = Date.Now
    Dim lclCustom2 As String = ""
    Dim lclMedicaid_No As String = ""
    Dim lclLast_School_No As Short = -1
    Dim lclCustomYN_4 As Boolean = False
    Dim lclCustom4 As String = ""
    Dim lclCustom_Date2 As Date = #1/1/1900#

    ''' <summary>
    ''' These child collections are filled by GetSubData and keyed on Student_Key; they are created
    ''' empty with the object, so reading them before GetSubData gives no rows rather than Nothing.
    ''' </summary>
    Public Contax As New ContLinks
    Public Medz As New MedGenerals

    Public Alertz2 As New AlertGenerals

    Public Immunz As New Immunizations

    Public Screenz As New Screenings

    Public Procs As New Procedures

    Public IHPz As New IHPs


    ''' <summary>
    ''' One pending-change flag per area. They are only read and written through the Modified
    ''' property, which maps a case-insensitive name to each flag.
    ''' </summary>
    Private mod_Student As Boolean = False
    Private mod_Contax As Boolean = False
    Private mod_Medz As Boolean = False
    Private mod_Alertz As Boolean = False
    Private mod_Allergeez As Boolean = False
    Private mod_IandI As Boolean = False
    Private mod_Immunz As Boolean = False
    Private mod_Screenz As Boolean = False
    Private mod_Procs As Boolean = False
    Private mod_IHPs As Boolean = False

    ''' <summary>
    ''' Optional TextBox whose IsEnabled is switched by Modified; it stays Nothing until
    ''' UpdateControl is set.
    ''' </summary>
    Private updControl As TextBox

    Public Property Custom() As String
        Get
            Return lclCustom
        End Get
        Set(ByVal Value As String)
            ' Every string setter follows this pattern: trim, then cut to the column width. Here,
            ' 1030 characters after trimming keep the first 1024. The value must be an actual
            ' string, since Trim is called on it.
            If IsDBNull(Value) Then
                lclCustom = ""
            Else
                Value = Value.Trim
                If Value.Length > 1024 Then Value = Value.Substring(0, 1024)
                lclCustom = Value
            End If
        End Set
    End Property

    Public Property Custom2() As String
        Get
            Return lclCustom2
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclCustom2 = ""
            Else
                Value = Value.Trim
                If Value.Length > 1024 Then Value = Value.Substring(0, 1024)
                lclCustom2 = Value
            End If
        End Set
    End Property

    Public Property Custom4() As String
        Get
            Return lclCustom4
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclCustom4 = ""
            Else
                Value = Value.Trim
                If Value.Length > 1024 Then Value = Value.Substring(0, 1024)
                lclCustom4 = Value
            End If
        End Set
    End Property

    Public Property Custom_Date() As Date
        Get
            Return lclCustom_Date
        End Get
        Set(ByVal Value As Date)
            ' Date, Boolean and number setters keep the same shape as the string setters, falling
            ' back to the field's default.
            If IsDBNull(Value) Then
                lclCustom_Date = #1/1/1900#
            Else
                lclCustom_Date = Value
            End If
        End Set
    End Property

    Public Property Custom_Date2() As Date
        Get
            Return lclCustom_Date2
        End Get
        Set(ByVal Value As Date)
            If IsDBNull(Value) Then
                lclCustom_Date2 = #1/1/1900#
            Else
                lclCustom_Date2 = Value
            End If
        End Set
    End Property

    Public Property CustomYN_1() As Boolean
        Get
            Return lclCustomYN_1
        End Get
        Set(ByVal Value As Boolean)
            If IsDBNull(Value) Then
                lclCustomYN_1 = False
            Else
                lclCustomYN_1 = Value
            End If
        End Set
    End Property

    Public Property CustomYN_2() As Boolean
        Get
            Return lclCustomYN_2
        End Get
        Set(ByVal Value As Boolean)
            If IsDBNull(Value) Then
                lclCustomYN_2 = False
            Else
                lclCustomYN_2 = Value
            End If
        End Set
    End Property

    Public Property CustomYN_3() As Boolean
        Get
            Return lclCustomYN_3
        End Get
        Set(ByVal Value As Boolean)
            If IsDBNull(Value) Then
                lclCustomYN_3 = False
            Else
                lclCustomYN_3 = Value
            End If
        End Set
    End Property

    Public Property CustomYN_4() As Boolean
        Get
            Return lclCustomYN_4
        End Get
        Set(ByVal Value As Boolean)
            If IsDBNull(Value) Then
                lclCustomYN_4 = False
            Else
                lclCustomYN_4 = Value
            End If
        End Set
    End Property

    Public Property Date_of_Birth() As Date
        Get
            Return lclDate_of_Birth
        End Get
        Set(ByVal Value As Date)
            If IsDBNull(Value) Then
                lclDate_of_Birth = #1/1/1900#
            Else
                lclDate_of_Birth = Value
            End If
        End Set
    End Property

    Public Property Enrolled() As Date
        Get
            Return lclEnrolled
        End Get
        Set(ByVal Value As Date)
            If IsDBNull(Value) Then
                lclEnrolled = #1/1/1900#
            Else
                lclEnrolled = Value
            End If
        End Set
    End Property

    Public Property First_Name() As String
        Get
            Return lclFirst_Name
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclFirst_Name = ""
            Else
                Value = Value.Trim
                ' For example, "  Christopherson-Lee  " trims to 20 characters and is stored as
                ' its first 16.
                If Value.Length > 16 Then Value = Value.Substring(0, 16)
                lclFirst_Name = Value
            End If
        End Set
    End Property

    Public ReadOnly Property FullName() As String
        Get
            Return FullName(False)    'Default to Last, First
        End Get
    End Property

    Public ReadOnly Property FullName(ByVal FirstNameFirst As Boolean) As String
        Get
            ' Bld_Name gets last, first and middle in that order, plus the flag that picks the
            ' ordering; FullName without an argument passes False.
            Return Bld_Name(Last_Name, First_Name, Middle_Initial, FirstNameFirst)
        End Get
    End Property

    Public Property Gender() As String
        Get
            Return lclGender
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclGender = ""
            Else
                Value = Value.Trim
                ' Only the first character is kept, so " Male " is stored as "M".
                If Value.Length > 1 Then Value = Value.Substring(0, 1)
                lclGender = Value
            End If
        End Set
    End Property

    Public Property Grade() As Short
        Get
            ' Grade is not stored; it is worked out each time from Yr_Started_K by Calc_Grade, so
            ' setting Grade really sets Yr_Started_K.
            Return Calc_Grade(Yr_Started_K)
        End Get
        Set(ByVal Value As Short)
            ' Only grades -3 through 36 are accepted; anything else sets Yr_Started_K to 0.
            If Value > -4 And Value < 37 Then
                ' syr is the calendar year in which the current school year began, using the month
                ' and day of NA_Globals.StartDate. Example with a start of August 15: on March 10
                ' of year Y, tmp = 3 - 8 = -5, so syr = Y - 1. On August 10, tmp = 0 and the day
                ' is before 15, so syr = Y - 1. On August 20, syr = Y.
                Dim syr As Short = Date.Today.Year
                Dim tmp As Integer = Date.Today.Month - NA_Globals.StartDate.Month
                If tmp < 0 Then
                    syr -= 1
                ElseIf tmp = 0 Then
                    If Date.Today.Day < NA_Globals.StartDate.Day Then
                        syr -= 1
                    End If
                End If

                ' For grade 3 with syr = Y - 1, this stores Y - 4 as the year kindergarten was
                ' started.
                Yr_Started_K = syr - Value
            Else
                Yr_Started_K = 0
            End If
        End Set
    End Property

    Public Property Insurance_Type() As String
        Get
            Return lclInsurance_Type
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclInsurance_Type = ""
            Else
                Value = Value.Trim
                If Value.Length > 1024 Then Value = Value.Substring(0, 1024)
                lclInsurance_Type = Value
            End If
        End Set
    End Property

    Public Property Last_Changed() As Date
        Get
            Return lclLast_Changed
        End Get
        Set(ByVal Value As Date)
            If IsDBNull(Value) Then
                ' A missing change date becomes the current time, not 1/1/1900.
                lclLast_Changed = Date.Now
            Else
                lclLast_Changed = Value
            End If
        End Set
    End Property

    Public Property Last_Name() As String
        Get
            Return lclLast_Name
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclLast_Name = ""
            Else
                Value = Value.Trim
                If Value.Length > 40 Then Value = Value.Substring(0, 40)
                lclLast_Name = Value
            End If
        End Set
    End Property

    Public Property Last_School_No() As Short
        Get
            Return lclLast_School_No
        End Get
        Set(ByVal Value As Short)
            If IsDBNull(Value) Then
                lclLast_School_No = -1
            Else
                lclLast_School_No = Value
            End If
        End Set
    End Property

    Public Property Medicaid_No() As String
        Get
            Return lclMedicaid_No
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclMedicaid_No = ""
            Else
                Value = Value.Trim
                If Value.Length > 16 Then Value = Value.Substring(0, 16)
                lclMedicaid_No = Value
            End If
        End Set
    End Property

    Public Property Middle_Initial() As String
        Get
            Return lclMiddle_Initial
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclMiddle_Initial = ""
            Else
                Value = Value.Trim
                If Value.Length > 16 Then Value = Value.Substring(0, 16)
                lclMiddle_Initial = Value
            End If
        End Set
    End Property

    ''' <summary>The screenings' changed flag, the same as Modified("SCREENZ").</summary>
    Public Property Screenz_IsDirty As Boolean
        Get
            Return Modified("SCREENZ")
        End Get
        Set(value As Boolean)
            Modified("SCREENZ") = value
        End Set
    End Property

    Public Property Modified(ByVal typ As String) As Boolean
        'Only set one. PRESERVES Any other flag that's set!
        Get
            ' "ANY" is a read-only name that ORs every flag. "ALL" and "CLEAR" are only for the
            ' setter, so reading them, or any unknown name, falls to Case Else and returns False.
            Select Case UCase(typ)
                Case "ANY"
                    Return (mod_Student OrElse mod_Contax OrElse mod_Medz OrElse mod_Alertz OrElse _
                                mod_Allergeez OrElse mod_IandI OrElse mod_Immunz OrElse mod_Screenz OrElse mod_Procs OrElse mod_IHPs)
                Case "STUDENT"
                    Return mod_Student
                Case "CONTAX"
                    Return mod_Contax
                Case "MEDZ"
                    Return mod_Medz
                Case "ALERTZ"
                    Return mod_Alertz
                Case "ALLERGEEZ"
                    Return mod_Allergeez
                Case "IANDI"
                    Return mod_IandI
                Case "IMMUNZ"
                    Return mod_Immunz
                Case "SCREENZ"
                    Return mod_Screenz
                Case "PROCS"
                    Return mod_Procs
                Case "IHPZ"
                    Return mod_IHPs
                Case Else
                    Return False
            End Select
        End Get
        Set(ByVal Value As Boolean)
            ' enableIt only becomes True for "CLEAR"; it is the value passed to the update
            ' control.
            Dim enableIt As Boolean = False
            Select Case UCase(typ)
                ' "ALL" copies Value into every flag. A single name changes just its own flag and
                ' leaves the others as they are.
                Case "ALL"
                    mod_Student = Value
                    mod_Contax = Value
                    mod_Medz = Value
                    mod_Alertz = Value
                    mod_Allergeez = Value
                    mod_IandI = Value
                    mod_Immunz = Value
                    mod_Screenz = Value
                    mod_Procs = Value
                    mod_IHPs = Value
                ' "CLEAR" stores the inverse of Value. Modified("CLEAR") = True resets every flag
                ' to False, while Modified("CLEAR") = False sets them all to True; either way the
                ' control is then enabled.
                Case "CLEAR"                    'To show the object is not modified.
                    mod_Student = Not Value
                    mod_Contax = Not Value
                    mod_Medz = Not Value
                    mod_Alertz = Not Value
                    mod_Allergeez = Not Value
                    mod_IandI = Not Value
                    mod_Immunz = Not Value
                    mod_Screenz = Not Value
                    mod_Procs = Not Value
                    mod_IHPs = Not Value
                    enableIt = True
                Case "STUDENT"
                    mod_Student = Value
                Case "CONTAX"
                    mod_Contax = Value
                Case "MEDZ"
                    mod_Medz = Value
                Case "ALERTZ"
                    mod_Alertz = Value
                Case "ALLERGEEZ"
                    mod_Allergeez = Value
                Case "IANDI"
                    mod_IandI = Value
                Case "IMMUNZ"
                    mod_Immunz = Value
                Case "SCREENZ"
                    mod_Screenz = Value
                Case "PROCS"
                    mod_Procs = Value
                Case "IHPZ"
                    mod_IHPs = Value
            End Select
            'The Update button is attached to ONE flag.
            If Value OrElse enableIt Then
                ' Traced cases: setting any single flag or "ALL" to True calls
                ' EnableUpdControl(False). "CLEAR" calls it with True. Setting a single flag to
                ' False skips the call and leaves the control as it was. An unknown name with True
                ' changes no flag but still calls it with False. Exceptions from the control are
                ' swallowed, so the flags are always updated.
                Try
                    EnableUpdControl(enableIt)
                Catch ex As Exception
                End Try
            End If
        End Set
    End Property

    ' Apart from Modified, so that Modified runs where the WPF assemblies are absent (tests on Linux).
    Private Sub EnableUpdControl(enableIt As Boolean)
        If Not updControl Is Nothing Then updControl.IsEnabled = enableIt
    End Sub

    Public Property Notes() As String
        Get
            Return lclNotes
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclNotes = ""
            Else
                Value = Value.Trim
                ' Notes gets the widest cap, 7900 characters after trimming.
                If Value.Length > 7900 Then Value = Value.Substring(0, 7900)
                lclNotes = Value
            End If
        End Set
    End Property

    Public Property Picture_Loc() As String
        Get
            Return lclPicture_Loc
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclPicture_Loc = ""
            Else
                Value = Value.Trim
                If Value.Length > 127 Then Value = Value.Substring(0, 127)
                lclPicture_Loc = Value
            End If
        End Set
    End Property

    Public Property School_No() As Short
        Get
            Return lclSchool_No
        End Get
        Set(ByVal Value As Short)
            If IsDBNull(Value) Then
                lclSchool_No = -1
            Else
                lclSchool_No = Value
            End If
        End Set
    End Property

    Public Property Soundex() As String
        Get
            Return lclSoundex
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclSoundex = ""
            Else
                Value = Value.Trim
                If Value.Length > 5 Then Value = Value.Substring(0, 5)
                lclSoundex = Value
            End If
        End Set
    End Property

    Public Property SSN() As String
        Get
            Return lclSSN
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclSSN = ""
            Else
                Value = Value.Trim
                If Value.Length > 11 Then Value = Value.Substring(0, 11)
                lclSSN = Value
            End If
        End Set
    End Property

    Public Property Student_ID() As String
        Get
            Return lclStudent_ID
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclStudent_ID = ""
            Else
                Value = Value.Trim
                If Value.Length > 40 Then Value = Value.Substring(0, 40)
                lclStudent_ID = Value
            End If
        End Set
    End Property

    Public Property Student_Key() As Integer
        Get
            Return lclStudent_Key
        End Get
        Set(ByVal Value As Integer)
            If IsDBNull(Value) Then
                lclStudent_Key = -1
            Else
                lclStudent_Key = Value
            End If
        End Set
    End Property

    Public Property Teacher_Key() As Integer
        Get
            Return lclTeacher_Key
        End Get
        Set(ByVal Value As Integer)
            If IsDBNull(Value) Then
                lclTeacher_Key = -1
            Else
                lclTeacher_Key = Value
            End If
        End Set
    End Property

    Public Property Text(ByVal delim As String) As String
        'Shared serialization function
        Get
            Dim r As New System.Text.StringBuilder
            Dim delim2 As String

            ' A comma becomes ", " between fields; any other delimiter is used exactly as given.
            If delim = "," Then
                delim2 = delim & " "
            Else
                delim2 = delim
            End If

            ' Fields are written in a fixed order, positions 0 through 27, which the setter below
            ' reads back by the same index.
            r.Append(Prep_Fld(Student_Key))         'Only exists on DB.
            r.Append(delim2 & Prep_Fld(School_No))
            r.Append(delim2 & Prep_Fld(Student_ID))
            r.Append(delim2 & Prep_Fld(Last_Name))
            r.Append(delim2 & Prep_Fld(First_Name))
            r.Append(delim2 & Prep_Fld(Middle_Initial))
            r.Append(delim2 & Prep_Fld(Soundex))
            ' The getter writes to the property, so an earlier date such as 1/2/1900 is reset to
            ' 1/1/1900 on the object itself, not just in the output. The same holds for Enrolled,
            ' Custom_Date and Custom_Date2.
            If Date_of_Birth < #1/3/1900# Then Date_of_Birth = #1/1/1900#
            r.Append(delim2 & Prep_Fld(Date_of_Birth))
            r.Append(delim2 & Prep_Fld(Gender))
            r.Append(delim2 & Prep_Fld(Yr_Started_K))
            r.Append(delim2 & Prep_Fld(Teacher_Key))
            r.Append(delim2 & Prep_Fld(SSN))
            If Enrolled < #1/3/1900# Then Enrolled = #1/1/1900#
            r.Append(delim2 & Prep_Fld(Enrolled))
            r.Append(delim2 & Prep_Fld(Insurance_Type))
            r.Append(delim2 & Prep_Fld(Picture_Loc))
            r.Append(delim2 & Prep_Fld(Notes))
            r.Append(delim2 & Prep_Fld(CustomYN_1))
            r.Append(delim2 & Prep_Fld(CustomYN_2))
            r.Append(delim2 & Prep_Fld(CustomYN_3))
            r.Append(delim2 & Prep_Fld(Custom))
            If Custom_Date < #1/3/1900# Then Custom_Date = #1/1/1900#
            r.Append(delim2 & Prep_Fld(Custom_Date))
            ' Last_Changed is the only field passed to Prep_Fld with the extra True argument, and
            ' the same call shape appears in BuildUpdateStatement.
            r.Append(delim2 & Prep_Fld(Last_Changed, True))
            r.Append(delim2 & Prep_Fld(Custom2))
            r.Append(delim2 & Prep_Fld(Medicaid_No))
            r.Append(delim2 & Prep_Fld(Last_School_No))
            r.Append(delim2 & Prep_Fld(CustomYN_4))
            r.Append(delim2 & Prep_Fld(Custom4))
            If Custom_Date2 < #1/3/1900# Then Custom_Date2 = #1/1/1900#
            r.Append(delim2 & Prep_Fld(Custom_Date2))

            Return r.ToString
        End Get
        Set(ByVal Value As String)
            'Shared (IF in data locker) de-serialization function.
            Dim fields() As String = Value.Split(Convert.ToChar(delim))
            ' Convert.ToChar needs delim to be exactly one character, and Split uses only that
            ' character. lstIndex is the field count minus one.
            Dim lstIndex As Integer = fields.GetUpperBound(0)

            If lstIndex < 22 OrElse lstIndex > 27 Then Exit Property        'Okay to use this mechanism on NTB structures. Doesn't have "key" (base only).

            ' Each index matches the getter's order. Values go through the property setters, so
            ' trimming and width caps apply again on the way in.
            Student_Key = UnPrep_FldI(fields(0))
            School_No = UnPrep_FldS(fields(1))
            Student_ID = UnPrep_FldC(fields(2))
            Last_Name = UnPrep_FldC(fields(3))
            First_Name = UnPrep_FldC(fields(4))
            Middle_Initial = UnPrep_FldC(fields(5))
            Soundex = UnPrep_FldC(fields(6))
            Date_of_Birth = UnPrep_FldD(fields(7))
            Gender = UnPrep_FldC(fields(8))
            Yr_Started_K = UnPrep_FldS(fields(9))
            Teacher_Key = UnPrep_FldI(fields(10))
            SSN = UnPrep_FldC(fields(11))
            Enrolled = UnPrep_FldD(fields(12))
            Insurance_Type = UnPrep_FldC(fields(13))
            Picture_Loc = UnPrep_FldC(fields(14))
            Notes = UnPrep_FldC(fields(15))
            CustomYN_1 = UnPrep_FldB(fields(16))
            CustomYN_2 = UnPrep_FldB(fields(17))
            CustomYN_3 = UnPrep_FldB(fields(18))
            Custom = UnPrep_FldC(fields(19))
            Custom_Date = UnPrep_FldD(fields(20))
            Last_Changed = UnPrep_FldD(fields(21))
            Custom2 = UnPrep_FldC(fields(22))

            ' Trailing fields are optional and read in nested groups. With 24 fields only
            ' Medicaid_No is read. With 25 to 27 fields Last_School_No is read as well. Only the
            ' full 28 fields also read CustomYN_4, Custom4 and Custom_Date2. Fields not read keep
            ' whatever values the object already held.
            If lstIndex >= 23 Then
                Medicaid_No = UnPrep_FldC(fields(23))

                If lstIndex >= 24 Then
                    Last_School_No = UnPrep_FldS(fields(24))

                    If lstIndex >= 27 Then
                        CustomYN_4 = UnPrep_FldB(fields(25))
                        Custom4 = UnPrep_FldC(fields(26))
                        Custom_Date2 = UnPrep_FldD(fields(27))
                    End If
                End If
            Else            'NO medicaid no, so other fields can't exist!
                ' With exactly 23 fields, all five trailing fields are reset to their defaults
                ' rather than left as they were.
                Medicaid_No = ""
                Last_School_No = -1
                CustomYN_4 = False
                Custom4 = ""
                Custom_Date2 = #1/1/1900#
            End If
        End Set
    End Property

    Public Property UpdateControl() As TextBox
        Get
            Return updControl
        End Get
        Set(ByVal Value As TextBox)
            'Setup the color scheme for the update control
            updControl = Value

            ' The control gets a transparent background and black text as soon as it is attached;
            ' Value must not be Nothing, since the brushes are set on it at once.
            updControl.Background = Brushes.Transparent
            updControl.Foreground = Brushes.Black
        End Set
    End Property

    Public Property Yr_Started_K() As Short
        Get
            Return lclYr_Started_K
        End Get
        Set(ByVal Value As Short)
            If IsDBNull(Value) Then
                ' A missing start year falls back to 0 here, unlike the -1 field default, which
                ' matches the out-of-range case in the Grade setter.
                lclYr_Started_K = 0
            Else
                lclYr_Started_K = Value
            End If
        End Set
    End Property

    Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement
        'Creates the majority of the UPDATE statement that can be used
        ' for any subtable (with a key). *any child part not needed.
        Dim Upd_Sql As New System.Text.StringBuilder

        ' Only the text from " SET" through the WHERE clause is built; the caller must put the
        ' UPDATE keyword and table name in front of it. Student_Key appears only in the WHERE
        ' clause, so the key itself is never changed.
        Upd_Sql.Append(" SET School_No = " & Prep_Fld(School_No))
        Upd_Sql.Append(", Student_ID = " & Prep_Fld(Student_ID))
        Upd_Sql.Append(", Last_Name = " & Prep_Fld(Last_Name))
        Upd_Sql.Append(", First_Name = " & Prep_Fld(First_Name))
        Upd_Sql.Append(", Middle_Initial = " & Prep_Fld(Middle_Initial))
        Upd_Sql.Append(", Soundex = " & Prep_Fld(Soundex))
        Upd_Sql.Append(", Date_of_Birth = " & Prep_Fld(Date_of_Birth))
        Upd_Sql.Append(", Gender = " & Prep_Fld(Gender))
        Upd_Sql.Append(", Yr_Started_K = " & Prep_Fld(Yr_Started_K))
        Upd_Sql.Append(", Teacher_Key = " & Prep_Fld(Teacher_Key))
        Upd_Sql.Append(", SSN = " & Prep_Fld(SSN))
        Upd_Sql.Append(", Enrolled = " & Prep_Fld(Enrolled))
        Upd_Sql.Append(", Insurance_Type = " & Prep_Fld(Insurance_Type))
        Upd_Sql.Append(", Picture_Loc = " & Prep_Fld(Picture_Loc))
        Upd_Sql.Append(", Notes = " & Prep_Fld(Notes))
        Upd_Sql.Append(", CustomYN_1 = " & Prep_Fld(CustomYN_1))
        Upd_Sql.Append(", CustomYN_2 = " & Prep_Fld(CustomYN_2))
        Upd_Sql.Append(", CustomYN_3 = " & Prep_Fld(CustomYN_3))
        Upd_Sql.Append(", Custom = " & Prep_Fld(Custom))
        Upd_Sql.Append(", Custom_Date = " & Prep_Fld(Custom_Date))
        ' The stored change date is the time of building the statement, not the Last_Changed
        ' property, which stays unchanged on the object.
        Upd_Sql.Append(", Last_Changed = " & Prep_Fld(Date.Now, True))
        Upd_Sql.Append(", Custom2 = " & Prep_Fld(Custom2))
        Upd_Sql.Append(", Medicaid_No = " & Prep_Fld(Medicaid_No))
        Upd_Sql.Append(", Last_School_No = " & Prep_Fld(Last_School_No))
        Upd_Sql.Append(", CustomYN_4 = " & Prep_Fld(CustomYN_4))
        Upd_Sql.Append(", Custom4 = " & Prep_Fld(Custom4))
        Upd_Sql.Append(", Custom_Date2 = " & Prep_Fld(Custom_Date2))
        ' With Student_Key still -1 (never loaded), the WHERE clause targets key -1.
        Upd_Sql.Append(" WHERE Student_Key = " & Prep_Fld(Student_Key))
        'Return All Sql string
        Return Upd_Sql.ToString
    End Function

    Public Sub FillSQL(ByRef dr As SqlClient.SqlDataReader) Implements IdbTable.FillSQL
        ' Columns are read by ordinal 0 through 27, so the SELECT that produced dr must list them
        ' in exactly the order used by Text and BuildUpdateStatement. The reader must already be
        ' on a row.
        Try
            Student_Key = CatchNullI(dr, 0)
            School_No = CatchNullS(dr, 1)
            Student_ID = CatchNullC(dr, 2)
            Last_Name = CatchNullC(dr, 3)
            First_Name = CatchNullC(dr, 4)
            Middle_Initial = CatchNullC(dr, 5)
            ' This extra Trim runs before the setter's own trim and 5-character cap.
            Soundex = CatchNullC(dr, 6).Trim
            Date_of_Birth = CatchNullD(dr, 7)
            Gender = CatchNullC(dr, 8)
            Yr_Started_K = CatchNullS(dr, 9)
            Teacher_Key = CatchNullI(dr, 10)
            SSN = CatchNullC(dr, 11)
            Enrolled = CatchNullD(dr, 12)
            Insurance_Type = CatchNullC(dr, 13)
            Picture_Loc = CatchNullC(dr, 14)
            Notes = CatchNullC(dr, 15)
            CustomYN_1 = CatchNullB(dr, 16)
            CustomYN_2 = CatchNullB(dr, 17)
            CustomYN_3 = CatchNullB(dr, 18)
            Custom = CatchNullC(dr, 19)
            Custom_Date = CatchNullD(dr, 20)
            Last_Changed = CatchNullD(dr, 21)
            Custom2 = CatchNullC(dr, 22)
            Medicaid_No = CatchNullC(dr, 23)
            Last_School_No = CatchNullS(dr, 24)
            CustomYN_4 = CatchNullB(dr, 25)
            Custom4 = CatchNullC(dr, 26)
            Custom_Date2 = CatchNullD(dr, 27)
        Catch ex As Exception
            ' The error is logged with the method name and then rethrown, so a failed row stops
            ' the caller. Fields assigned before the failure keep their new values.
            logit.LogMulti("Students.FillSQL: Error - " & ex.Message)
            Throw
        End Try
    End Sub

    Public Sub GetSubData(ByVal dbTyp As Short) Implements IdbTable.GetSubData
        'For each of this record, get the contacts, alerts, immun, screenings, meds & procedures subparts.

        Dim where As Integer = 0            'Tracks where something happens in case of error.
        Try
            ' Every loader is keyed on Student_Key, so FillSQL or the Text setter must run first.
            ' The steps run in this order and stop at the first exception.
            Contax.Get_Links(Student_Key, "S", dbTyp)					'Get all the contexts for this record.
            where = 1
            Alertz2.Get_Alerts(Student_Key, -1, dbTyp)				'Get Current Alerts for this student
            where = 2
            Immunz.Get_Immuns(Student_Key, 0, -1, dbTyp)				'Get ALL Immunzs for this student
            where = 5
            Screenz.Get_Scrns(Student_Key, "", #1/1/1900#, dbTyp)					    'Get ALL Screenings for this student
            where = 6
            Medz.Get_Meds(Student_Key, 0, 0, dbTyp)						    'Get ALL Meds for this student
            where = 7
            Procs.Get_Procs(Student_Key, -1, 0, dbTyp)				'Get ALL Procedures (with their details) for this student
            where = 8
        Catch ex As Exception
            ' where holds the number of the last step that finished: 0 means contacts failed, 1
            ' alerts, 2 immunizations, 5 screenings, 6 meds, 7 procedures. The gaps in the
            ' numbering mean only the value matters, not a count of steps.
            logit.LogMulti("Students.GetSubData: Error (location=" & where.ToString & ") - " & ex.Message)
            Throw
        End Try
    End Sub

End Class
