Option Compare Text
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text

''' <summary>
''' The contact class gives one persons critical information.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class Contact
    Implements NAV4_DBAcc.IdbTable

    ''' <summary>
    ''' -1 marks a contact whose key has not been set or loaded.
    ''' </summary>
    Dim lclContact_Key As Integer = -1S
    ''' <summary>
    ''' Every text field starts as an empty string, not Nothing, so a new Contact can be passed to
    ''' Text, FullName or BuildUpdateStatement before any setter has run.
    ''' </summary>
    Dim lclLast_Name As String = ""
    Dim lclFirst_Name As String = ""
    Dim lclMiddle_Initial As String = ""
    ''' <summary>
    ''' LivesWith starts False, which is also the value its setter falls back to when handed a
    ''' DBNull.
    ''' </summary>
    Dim lclLivesWith As Boolean = False

    Dim lclAddress1 As String = ""
    Dim lclAddress2 As String = ""
    Dim lclCity As String = ""

    ''' <summary>
    ''' State holds at most two characters, because its setter keeps only the first two after
    ''' trimming.
    ''' </summary>
    Dim lclState As String = ""

    Dim lclZip As String = ""
    Dim lclEmail As String = ""
    Dim lclHome_Phone As String = ""
    Dim lclOffice_Phone As String = ""
    Dim lclOffice_Phone_ext As String = ""
    Dim lclCell_Phone As String = ""
    Dim lclPager As String = ""
    Dim lclFax As String = ""
    ''' <summary>
    ''' Last_Changed starts at the moment the object is built. A new Contact sent to
    ''' BuildUpdateStatement without setting it therefore writes that construction time, not the
    ''' time of the update.
    ''' </summary>
    Dim lclLast_Changed As Date = DateTime.Now
    Dim lclNotes As String = ""
    ''' <summary>
    ''' No property setter raises this flag. It changes only through Modified and is cleared by
    ''' FillSQL.
    ''' </summary>
    Dim changed As Boolean = False

    ''' <summary>
    ''' The Address1 setter is reached from FillSQL, the Text setter and Copy. Every way into the
    ''' field therefore applies the same trim and 32-character cut.
    ''' </summary>
    Public Property Address1() As String
        Get
            Return lclAddress1
        End Get
        Set(ByVal Value As String)
            ' A DBNull value stores an empty string rather than being trimmed, and the other text
            ' properties follow the same pattern.
            If IsDBNull(Value) Then
                lclAddress1 = ""
            Else
                Value = Value.Trim()
                ' Each text setter trims before cutting to the column width, so a 40-character
                ' address with 10 trailing blanks is stored whole as 30 characters.
                If Value.Length > 32 Then Value = Value.Substring(0, 32)
                lclAddress1 = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Address2 follows the same trim-then-cut rule as Address1, with the same 32-character width.
    ''' </summary>
    Public Property Address2() As String
        Get
            Return lclAddress2
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclAddress2 = ""
            Else
                Value = Value.Trim()
                If Value.Length > 32 Then Value = Value.Substring(0, 32)
                lclAddress2 = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Cell_Phone, Home_Phone, Office_Phone, Pager and Fax all share a 15-character limit.
    ''' </summary>
    Public Property Cell_Phone() As String
        Get
            Return lclCell_Phone
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclCell_Phone = ""
            Else
                Value = Value.Trim()
                If Value.Length > 15 Then Value = Value.Substring(0, 15)
                lclCell_Phone = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Because trimming happens before the cut, the cut can still leave a trailing blank.
    ''' "Springfield Heights Township" is cut at 20 characters to "Springfield Heights " with its
    ''' final space kept.
    ''' </summary>
    Public Property City() As String
        Get
            Return lclCity
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclCity = ""
            Else
                Value = Value.Trim()
                If Value.Length > 20 Then Value = Value.Substring(0, 20)
                lclCity = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Contact_Key stays -1 until FillSQL, the Text setter, Copy or a caller sets it.
    ''' BuildUpdateStatement uses it only to build its WHERE clause.
    ''' </summary>
    Public Property Contact_Key() As Integer
        Get
            Return lclContact_Key
        End Get
        Set(ByVal Value As Integer)
            If IsDBNull(Value) Then
                lclContact_Key = -1S
            Else
                lclContact_Key = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Email has the widest single-line limit, 80 characters, so longer addresses are cut and
    ''' stored without any error.
    ''' </summary>
    Public Property Email() As String
        Get
            Return lclEmail
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclEmail = ""
            Else
                Value = Value.Trim()
                If Value.Length > 80 Then Value = Value.Substring(0, 80)
                lclEmail = Value
            End If
        End Set
    End Property

    Public Property Fax() As String
        Get
            Return lclFax
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclFax = ""
            Else
                Value = Value.Trim()
                If Value.Length > 15 Then Value = Value.Substring(0, 15)
                lclFax = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' First_Name keeps 16 characters, whereas Last_Name keeps 60.
    ''' </summary>
    Public Property First_Name() As String
        Get
            Return lclFirst_Name
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclFirst_Name = ""
            Else
                Value = Value.Trim()
                If Value.Length > 16 Then Value = Value.Substring(0, 16)
                lclFirst_Name = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The stored, already trimmed and cut name parts go to SharedFns.Bld_Name, so any shortening
    ''' done by the setters shows in the built name.
    ''' </summary>
    Public ReadOnly Property FullName() As String
        Get
            ' Passes False, giving the same result as FullName(False).
            Return SharedFns.Bld_Name(Last_Name, First_Name, Middle_Initial, False)
        End Get
    End Property

    ''' <summary>
    ''' FirstNameFirst is passed straight through to Bld_Name, which alone decides the order of the
    ''' parts.
    ''' </summary>
    Public ReadOnly Property FullName(ByVal FirstNameFirst As Boolean) As String
        Get
            Return SharedFns.Bld_Name(Last_Name, First_Name, Middle_Initial, FirstNameFirst)
        End Get
    End Property

    Public Property Home_Phone() As String
        Get
            Return lclHome_Phone
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclHome_Phone = ""
            Else
                Value = Value.Trim()
                If Value.Length > 15 Then Value = Value.Substring(0, 15)
                lclHome_Phone = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Last_Changed is written by Text and BuildUpdateStatement through the two-argument Prep_Fld
    ''' call with True. FillSQL reads it from ordinal 17 and the Text setter reads it from index 17.
    ''' </summary>
    Public Property Last_Changed() As Date
        Get
            Return lclLast_Changed
        End Get
        Set(ByVal Value As Date)
            If IsDBNull(Value) Then
                ' Here a DBNull falls back to the current time, whereas AlertNote falls back to
                ' 1/1/1900.
                lclLast_Changed = DateTime.Now
            Else
                lclLast_Changed = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Last_Name allows 60 characters, the longest of the name fields.
    ''' </summary>
    Public Property Last_Name() As String
        Get
            Return lclLast_Name
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclLast_Name = ""
            Else
                Value = Value.Trim()
                If Value.Length > 60 Then Value = Value.Substring(0, 60)
                lclLast_Name = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' FillSQL reads this value from ordinal 4 through CatchNullB, and the Text setter reads it
    ''' from index 4 through UnPrep_FldB.
    ''' </summary>
    Public Property LivesWith() As Boolean
        Get
            Return lclLivesWith
        End Get
        Set(ByVal Value As Boolean)
            If IsDBNull(Value) Then
                lclLivesWith = False
            Else
                lclLivesWith = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Middle_Initial holds at most one character, so an empty string is the only other value it
    ''' can take.
    ''' </summary>
    Public Property Middle_Initial() As String
        Get
            Return lclMiddle_Initial
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclMiddle_Initial = ""
            Else
                Value = Value.Trim()
                ' Only the first character after trimming is kept, so " Jo " becomes "J".
                If Value.Length > 1 Then Value = Value.Substring(0, 1)
                lclMiddle_Initial = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Callers that rely on Modified must set it themselves after editing, and Copy carries the
    ''' flag over to the new object.
    ''' </summary>
    Public Property Modified() As Boolean
        Get
            Return changed
        End Get
        Set(ByVal value As Boolean)
            ' Assigning False here has the same effect as the reset at the end of FillSQL.
            changed = value

        End Set
    End Property

    ''' <summary>
    ''' Notes is the last field in Text, BuildUpdateStatement and FillSQL. FillSQL reads it only
    ''' when the reader returns a 19th column.
    ''' </summary>
    Public Property Notes() As String
        Get
            Return lclNotes
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclNotes = ""
            Else
                Value = Value.Trim()
                ' The limit is 4096 characters, unlike the 8000 allowed for AlertNote notes.
                If Value.Length > 4096 Then Value = Value.Substring(0, 4096)
                lclNotes = Value
            End If
        End Set
    End Property

    Public Property Office_Phone() As String
        Get
            Return lclOffice_Phone
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclOffice_Phone = ""
            Else
                Value = Value.Trim()
                If Value.Length > 15 Then Value = Value.Substring(0, 15)
                lclOffice_Phone = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Office_Phone_ext keeps five characters, so " x123456 " is trimmed to "x123456" and then
    ''' stored as "x1234".
    ''' </summary>
    Public Property Office_Phone_ext() As String
        Get
            Return lclOffice_Phone_ext
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclOffice_Phone_ext = ""
            Else
                Value = Value.Trim()
                If Value.Length > 5 Then Value = Value.Substring(0, 5)
                lclOffice_Phone_ext = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Pager uses the same 15-character limit as the other phone numbers.
    ''' </summary>
    Public Property Pager() As String
        Get
            Return lclPager
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclPager = ""
            Else
                Value = Value.Trim()
                If Value.Length > 15 Then Value = Value.Substring(0, 15)
                lclPager = Value
            End If
        End Set
    End Property

    Public Property State() As String
        Get
            Return lclState
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclState = ""
            Else
                Value = Value.Trim()
                ' Only two characters are kept, so a longer entry is cut to its first two
                ' characters.
                If Value.Length > 2 Then Value = Value.Substring(0, 2)
                lclState = Value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Text carries a whole contact as one delimited line. The getter joins all 19 fields, and the
    ''' setter splits the line and feeds the parts back through the property setters in the same
    ''' order.
    ''' </summary>
    Public Property Text(ByVal delim As String) As String
        Get
            Dim sb As New StringBuilder
            ' Only a comma gets a following space. The order of these 19 fields must match indexes
            ' 0 to 18 in the setter and the ordinals in FillSQL.
            Dim myDelim As String = If(delim = ",", delim & " ", delim)
            ' Contact_Key is written first with no delimiter in front of it, so a line holds 18
            ' delimiters between 19 fields. With delim "|", a contact with key 7 begins with the
            ' Prep_Fld form of 7 followed by "|".
            sb.Append(GenDB.Prep_Fld(Contact_Key))           '  1
            sb.Append(myDelim & GenDB.Prep_Fld(Last_Name))            '  2
            sb.Append(myDelim & GenDB.Prep_Fld(First_Name))           '  3
            sb.Append(myDelim & GenDB.Prep_Fld(Middle_Initial))       '  4
            sb.Append(myDelim & GenDB.Prep_Fld(LivesWith))            '  5
            sb.Append(myDelim & GenDB.Prep_Fld(Address1))             '  6
            sb.Append(myDelim & GenDB.Prep_Fld(Address2))             '  7
            sb.Append(myDelim & GenDB.Prep_Fld(City))                 '  8
            sb.Append(myDelim & GenDB.Prep_Fld(State))                '  9
            sb.Append(myDelim & GenDB.Prep_Fld(Zip))                  ' 10
            sb.Append(myDelim & GenDB.Prep_Fld(Email))                ' 11
            sb.Append(myDelim & GenDB.Prep_Fld(Home_Phone))           ' 12
            sb.Append(myDelim & GenDB.Prep_Fld(Office_Phone))         ' 13
            sb.Append(myDelim & GenDB.Prep_Fld(Office_Phone_ext))     ' 14
            sb.Append(myDelim & GenDB.Prep_Fld(Cell_Phone))           ' 15
            sb.Append(myDelim & GenDB.Prep_Fld(Pager))                ' 16
            sb.Append(myDelim & GenDB.Prep_Fld(Fax))                  ' 17
            ' Last_Changed is the only field passed with the extra True argument here, matching
            ' the call in BuildUpdateStatement.
            sb.Append(myDelim & GenDB.Prep_Fld(Last_Changed, True))   ' 18
            sb.Append(myDelim & GenDB.Prep_Fld(Notes))                ' 19
            ' No delimiter is added after Notes, so splitting the line gives back exactly the 19
            ' parts the setter expects.
            Return sb.ToString
        End Get
        Set(ByVal Value As String)

            ' delim must be a single character for Convert.ToChar. Exactly 19 parts are required.
            ' A delimiter inside any field, such as a comma in Address1, yields 20 parts and the
            ' line is ignored. Loading through this setter does not touch the Modified flag.
            Dim strAry As String() = Value.Split(Convert.ToChar(delim))
            ' An upper bound of 18 means 19 parts. Any other count leaves every field as it was,
            ' with no exception and no sign to the caller.
            If strAry.GetUpperBound(0) = 18 Then
                ' With delim ",", the getter wrote ", ", so each part after the first starts with
                ' a blank. The text setters trim that blank away, while parts for the key,
                ' LivesWith and Last_Changed reach UnPrep_FldI, UnPrep_FldB and UnPrep_FldD still
                ' carrying it.
                Contact_Key = GenDB.UnPrep_FldI(strAry(0))
                Last_Name = GenDB.UnPrep_FldC(strAry(1))
                First_Name = GenDB.UnPrep_FldC(strAry(2))
                Middle_Initial = GenDB.UnPrep_FldC(strAry(3))
                LivesWith = GenDB.UnPrep_FldB(strAry(4))
                Address1 = GenDB.UnPrep_FldC(strAry(5))
                Address2 = GenDB.UnPrep_FldC(strAry(6))
                City = GenDB.UnPrep_FldC(strAry(7))
                State = GenDB.UnPrep_FldC(strAry(8))
                Zip = GenDB.UnPrep_FldC(strAry(9))
                Email = GenDB.UnPrep_FldC(strAry(10))
                Home_Phone = GenDB.UnPrep_FldC(strAry(11))
                Office_Phone = GenDB.UnPrep_FldC(strAry(12))
                Office_Phone_ext = GenDB.UnPrep_FldC(strAry(13))
                Cell_Phone = GenDB.UnPrep_FldC(strAry(14))
                Pager = GenDB.UnPrep_FldC(strAry(15))
                Fax = GenDB.UnPrep_FldC(strAry(16))
                ' Index 17 matches the eighteenth field written by the getter, the one formatted
                ' with the True argument.
                Last_Changed = GenDB.UnPrep_FldD(strAry(17))
                Notes = GenDB.UnPrep_FldC(strAry(18))

            End If

        End Set
    End Property

    ''' <summary>
    ''' Zip keeps 11 characters after trimming, for example "12345-6789" at 10 characters is stored
    ''' whole.
    ''' </summary>
    Public Property Zip() As String
        Get
            Return lclZip
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclZip = ""
            Else
                Value = Value.Trim()
                If Value.Length > 11 Then Value = Value.Substring(0, 11)
                lclZip = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike AlertNote, Last_Changed is written from the property, not the current time, so the
    ''' caller must set it. Contact_Key appears only in WHERE and cannot be changed by this
    ''' statement.
    ''' </summary>
    Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement
        ' The result starts with " SET", so the caller must put the UPDATE keyword and table name
        ' in front of it.
        Dim sb As New StringBuilder

        ' Columns are assigned in the same order as Text and FillSQL, with the key left out of the
        ' SET list.
        sb.Append(" SET Last_Name = " & GenDB.Prep_Fld(Last_Name))                 '  2
        sb.Append(", First_Name = " & GenDB.Prep_Fld(First_Name))                  '  3
        sb.Append(", Middle_Initial = " & GenDB.Prep_Fld(Middle_Initial))          '  4
        sb.Append(", LivesWith = " & GenDB.Prep_Fld(LivesWith))                    '  5
        sb.Append(", Address1 = " & GenDB.Prep_Fld(Address1))                      '  6
        sb.Append(", Address2 = " & GenDB.Prep_Fld(Address2))                      '  7
        sb.Append(", City = " & GenDB.Prep_Fld(City))                              '  8
        sb.Append(", State = " & GenDB.Prep_Fld(State))                            '  9
        sb.Append(", Zip = " & GenDB.Prep_Fld(Zip))                                ' 10
        sb.Append(", Email = " & GenDB.Prep_Fld(Email))                            ' 11
        sb.Append(", Home_Phone = " & GenDB.Prep_Fld(Home_Phone))                  ' 12
        sb.Append(", Office_Phone = " & GenDB.Prep_Fld(Office_Phone))              ' 13
        sb.Append(", Office_Phone_ext = " & GenDB.Prep_Fld(Office_Phone_ext))      ' 14
        sb.Append(", Cell_Phone = " & GenDB.Prep_Fld(Cell_Phone))                  ' 15
        sb.Append(", Pager = " & GenDB.Prep_Fld(Pager))                            ' 16
        sb.Append(", Fax = " & GenDB.Prep_Fld(Fax))                                ' 17
        sb.Append(", Last_Changed = " & GenDB.Prep_Fld(Last_Changed, True))              ' 18
        sb.Append(", Notes = " & GenDB.Prep_Fld(Notes))                            ' 19
        ' The WHERE clause comes last and matches on the current Contact_Key, so a contact still
        ' holding -1 targets the row with key -1.
        sb.Append(" WHERE Contact_Key = " & GenDB.Prep_Fld(Contact_Key))           '  1

        Return sb.ToString

    End Function

    ''' <summary>
    ''' Copy gives a separate Contact whose fields hold the same values, so edits to the copy leave
    ''' this instance unchanged.
    ''' </summary>
    Public Function Copy() As Contact

        ' Values pass through the setters again. Since they are already trimmed and cut, they stay
        ' as they are. Modified is copied from the source.
        Return New Contact() With {.Contact_Key = Me.Contact_Key, .Last_Name = Me.Last_Name, .First_Name = Me.First_Name, .Middle_Initial = Me.Middle_Initial,
            .LivesWith = Me.LivesWith, .Address1 = Me.Address1, .Address2 = Me.Address2, .City = Me.City, .State = Me.State, .Zip = Me.Zip,
            .Email = Me.Email, .Home_Phone = Me.Home_Phone, .Office_Phone = Me.Office_Phone, .Office_Phone_ext = Me.Office_Phone_ext,
            .Cell_Phone = Me.Cell_Phone, .Pager = Me.Pager, .Fax = Me.Fax, .Last_Changed = Me.Last_Changed, .Notes = Me.Notes, .Modified = Me.changed}

    End Function

    ''' <summary>
    ''' Ordinals 0 to 17 must be present in this order. Ordinal 18 is optional.
    ''' </summary>
    Public Sub FillSQL(ByRef dr As SqlDataReader) Implements IdbTable.FillSQL

        ' Each ordinal matches the field order used by Text and BuildUpdateStatement, so the
        ' SELECT must list its columns in that order.
        Contact_Key = GenDB.CatchNullI(dr, 0)               '  1
        Last_Name = GenDB.CatchNullC(dr, 1)                 '  2
        First_Name = GenDB.CatchNullC(dr, 2)                '  3
        Middle_Initial = GenDB.CatchNullC(dr, 3)            '  4
        LivesWith = GenDB.CatchNullB(dr, 4)                 '  5
        Address1 = GenDB.CatchNullC(dr, 5)                  '  6
        Address2 = GenDB.CatchNullC(dr, 6)                  '  7
        City = GenDB.CatchNullC(dr, 7)                      '  8
        State = GenDB.CatchNullC(dr, 8)                     '  9
        Zip = GenDB.CatchNullC(dr, 9)                       ' 10
        Email = GenDB.CatchNullC(dr, 10)                    ' 11
        Home_Phone = GenDB.CatchNullC(dr, 11)              ' 12
        Office_Phone = GenDB.CatchNullC(dr, 12)            ' 13
        Office_Phone_ext = GenDB.CatchNullC(dr, 13)        ' 14
        Cell_Phone = GenDB.CatchNullC(dr, 14)              ' 15
        Pager = GenDB.CatchNullC(dr, 15)                   ' 16
        Fax = GenDB.CatchNullC(dr, 16)                     ' 17
        ' CatchNullD decides the value for a null date, and that result then passes through the
        ' Last_Changed setter.
        Last_Changed = GenDB.CatchNullD(dr, 17)            ' 18
        ' A query that returns only 18 columns leaves Notes empty instead of failing on a missing
        ' ordinal.
        If dr.FieldCount > 18 Then                         ' 19
            ' The 19th column passes through the Notes setter, so text longer than 4096 characters
            ' is cut on load.
            Notes = GenDB.CatchNullC(dr, 18)
        Else
            Notes = ""
        End If
        ' A freshly read record counts as unmodified, even though the setters above were called.
        changed = False
    End Sub

    ''' <summary>
    ''' GetSubData has an empty body, so calling it through IdbTable does nothing for a Contact and
    ''' dbTyp is not used.
    ''' </summary>
    Public Sub GetSubData(ByVal dbTyp As Short) Implements IdbTable.GetSubData

    End Sub

End Class
