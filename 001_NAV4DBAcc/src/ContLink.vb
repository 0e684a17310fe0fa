Option Compare Text

#Region " Imports "

#End Region

''' <summary>
''' One row of Contact_Keys. It links a source (Source_Type "S" or "T") to a contact under a
''' contact type, and carries the linked Contact itself.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class ContLink
    Implements IdbTable

#Region " Local Vars and Properties"

    ''' <summary>
    ''' -1 marks the key as unset. Source_Type starts as "S".
    ''' </summary>
    Private lclSource_Key As Integer = -1
    Private lclSource_Type As String = "S"
    Private lclContact_Type As String = ""
    Private lclContact_Key As Integer = -1
    Private lclOrig_Contact_Key As Integer = -1

    Private lclContact As New Contact
    ''' <summary>
    ''' Reused by every Get_Data call. Get_Contacts clears it each time.
    ''' </summary>
    Private temp_conts As New Contacts

#End Region

#Region " Methods / Properties"

    '--------------------------------------------------------------------------------
    'ContLink::Contact_Key Property Let
    '   This is a SQL Table property
    ' Inputs:	1) newValue - Property's new value
    '--------------------------------------------------------------------------------
    Public Property Contact_Key() As Integer
        Get
            Contact_Key = lclContact_Key
        End Get
        Set(ByVal Value As Integer)
            If IsDBNull(Value) Then lclContact_Key = -1 : Exit Property
            lclContact_Key = Value
        End Set
    End Property

    '--------------------------------------------------------------------------------
    'ContLinks::Contact_Type Property Let
    '   This is a SQL Table property
    ' Inputs:		1) newValue - Property's new value
    '--------------------------------------------------------------------------------
    Public Property Contact_Type() As String
        Get
            Contact_Type = lclContact_Type
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then lclContact_Type = "" : Exit Property
            ' Normalises to one fixed spelling, so " mother " is stored as "Mother".
            Dim tempChar As String = Value.Trim.ToUpper
            If tempChar = "TEACHER" Then
                Value = "Teacher"
            ElseIf tempChar = "MOTHER" Then
                Value = "Mother"
            ElseIf tempChar = "FATHER" Then
                Value = "Father"
            ElseIf tempChar = "GUARDIAN" Then
                Value = "Guardian"
            ElseIf tempChar = "EMERGENCY" Then
                Value = "Emergency"
            ElseIf tempChar = "EMERGENCY+" Then
                Value = "Emergency+"
            ElseIf tempChar = "DOCTOR" Then
                Value = "Doctor"
            ElseIf tempChar = "DENTIST" Then
                Value = "Dentist"
            ElseIf tempChar = "HOSPITAL" Then
                Value = "Hospital"
            ElseIf tempChar = "SPECIALIST" Then
                Value = "Specialist"
            ElseIf tempChar = "OTHER" Then
                Value = "Other"
            Else
                ' An unrecognised type is stored as "" rather than rejected. Such links are
                ' later dropped by ContLinks.Sort.
                Value = ""
            End If
            lclContact_Type = Value
        End Set
    End Property

    '--------------------------------------------------------------------------------
    ' ContLinks::ContactData Property Let 
    '--------------------------------------------------------------------------------
    Public Property ContactData() As Contact
        Get
            Return Me.lclContact
        End Get
        Set(ByVal Value As Contact)
            ' Nothing is replaced by a new Contact, so ContactData never returns Nothing.
            If Value Is Nothing Then Me.lclContact = New Contact : Exit Property
            Me.lclContact = Value
        End Set
    End Property

    '--------------------------------------------------------------------------------
    'ContLinks::Source_Key Property Let
    '   This is a SQL Table property
    ' Inputs:		1) newValue - Property's new value
    '--------------------------------------------------------------------------------
    Public Property Source_Key() As Integer
        Get
            Source_Key = lclSource_Key
        End Get
        Set(ByVal Value As Integer)
            If IsDBNull(Value) Then lclSource_Key = -1 : Exit Property
            lclSource_Key = Value
        End Set
    End Property

    '--------------------------------------------------------------------------------
    'ContLinks::Source_Type Property Let
    '   This is a SQL Table property
    ' Inputs:		1) newValue - Property's new value
    '--------------------------------------------------------------------------------
    Public Property Source_Type() As String
        Get
            Source_Type = lclSource_Type
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then lclSource_Type = "S" : Exit Property
            ' Only one character is kept. The appended "*" gives an empty value a character
            ' that matches neither branch, so it falls to "S". "teacher" gives "T".
            Dim tempChar As String = SharedFns.MaxLength(Value & "*", 1).ToUpper
            If tempChar = "S" Then
                lclSource_Type = "S"
            ElseIf tempChar = "T" Then
                lclSource_Type = "T"
            Else
                lclSource_Type = "S"
            End If
        End Set
    End Property

    '--------------------------------------------------------------------------------
    'ContLinks::Text Property Let
    '   This property that takes delimited string passed in and popluates object's 
    '   properties with the values contained in the string
    ' Inputs:		1) newValue - Property's new value
    '--------------------------------------------------------------------------------
    Public Property Text(ByVal delim As String) As String
        Get
            Dim retObj As New System.Text.StringBuilder
            Dim delim1 As String
            ' A comma delimiter gets a trailing space for display; any other delimiter is used
            ' as is.
            If delim = "," Then
                delim1 = delim & " "
            Else
                delim1 = delim
            End If
            ' The field order here must match the indexes read by the Text setter.
            retObj.Append(GenDB.Prep_Fld(Me.Source_Key))
            retObj.Append(delim1 & GenDB.Prep_Fld(Me.Source_Type))
            retObj.Append(delim1 & GenDB.Prep_Fld(Me.Contact_Type))
            retObj.Append(delim1 & GenDB.Prep_Fld(Me.Contact_Key))
            Text = retObj.ToString
        End Get
        Set(ByVal Value As String)
            ' Convert.ToChar needs a one-character string and throws otherwise, so the ", "
            ' form written by the getter cannot be passed back as delim.
            Dim ary() As String = Value.Split(Convert.ToChar(delim))
            ' Exactly four fields are required. Any other count leaves the object unchanged
            ' without an error.
            If ary.GetUpperBound(0) <> 3 Then Exit Property
            Me.Source_Key = GenDB.UnPrep_FldI(ary(0))
            Me.Source_Type = GenDB.UnPrep_FldC(ary(1))
            Me.Contact_Type = GenDB.UnPrep_FldC(ary(2))
            Me.Contact_Key = GenDB.UnPrep_FldI(ary(3))
        End Set
    End Property

    '--------------------------------------------------------------------------------
    ' ContLinks::BuildUpdateStatement
    '--------------------------------------------------------------------------------
    Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement

        Dim SQLStr As New System.Text.StringBuilder
        ' Returns only the SET and WHERE clauses; no UPDATE keyword or table name is included.
        SQLStr.Append(" SET Contact_Key = " & GenDB.Prep_Fld(Me.Contact_Key))
        SQLStr.Append(" WHERE Source_Key = " & GenDB.Prep_Fld(Me.Source_Key))
        SQLStr.Append(" AND Source_Type = " & GenDB.Prep_Fld(Me.Source_Type))
        SQLStr.Append(" AND Contact_Type = " & GenDB.Prep_Fld(Me.Contact_Type))
        SQLStr.Append(" AND Contact_Key = " & GenDB.Prep_Fld(If(lclOrig_Contact_Key = -1, Me.Contact_Key, lclOrig_Contact_Key)))
        ' From here on the row is under the current key, by this update or by the insert that
        ' follows when no row matched.
        lclOrig_Contact_Key = Me.Contact_Key
        Return SQLStr.ToString

    End Function

    '--------------------------------------------------------------------------------
    'ContLinks::Copy
    '   This function creates a copy of the current object's data
    ' Returns:	the copy object
    '--------------------------------------------------------------------------------
    Public Function Copy() As ContLink

        Dim tObj As New ContLink
        ' The values go through the property setters, so they are normalised again on the
        ' copy.
        tObj.Source_Key = Me.Source_Key
        tObj.Source_Type = Me.Source_Type
        tObj.Contact_Type = Me.Contact_Type
        tObj.Contact_Key = Me.Contact_Key
        tObj.lclOrig_Contact_Key = Me.lclOrig_Contact_Key

        ' ContactData is copied, not shared, so changes to the copy's contact do not reach
        ' this object.
        tObj.ContactData = Me.lclContact.Copy()

        Return tObj

    End Function

    '--------------------------------------------------------------------------------
    ' ContLinks::FillSQL
    '--------------------------------------------------------------------------------
    Public Sub FillSQL(ByRef dr As SqlClient.SqlDataReader) Implements IdbTable.FillSQL

        ' Column positions 0 to 3 must follow the Contact_Keys select order: Source_Key,
        ' Source_Type, Contact_Type, Contact_Key.
        Me.Source_Key = GenDB.CatchNullI(dr, 0)
        Me.Source_Type = GenDB.CatchNullC(dr, 1)
        Me.Contact_Type = GenDB.CatchNullC(dr, 2)
        Me.Contact_Key = GenDB.CatchNullI(dr, 3)
        lclOrig_Contact_Key = Me.Contact_Key

    End Sub

    '--------------------------------------------------------------------------------
    'ContLinks::Get_Data
    '   This function populates the caller's object with the values from the correct
    '   row in the Contacts table
    ' Returns:	the Contact found, or a new Contact when no row is found
    '--------------------------------------------------------------------------------
    Public Function Get_Data() As Contact

        ' -1 selects the configured database type.
        Return Get_Data(-1)

    End Function

    '--------------------------------------------------------------------------------
    'ContLinks::Get_Data
    '   This function populates the caller's object with the values from the correct
    '   row in the Contacts table
    ' Returns:	the Contact found, or a new Contact when no row is found
    '--------------------------------------------------------------------------------
    Public Function Get_Data(ByRef dbtyp As Short) As Contact

        With temp_conts
            ' A contact is taken only when exactly one row comes back. Any other count gives a
            ' new, empty Contact.
            If .Get_Contacts(Contact_Key, dbtyp) = 1 Then lclContact = temp_conts(0) Else lclContact = New Contact
        End With
        Return lclContact

    End Function

    '--------------------------------------------------------------------------------
    'ContLink::GetSubData
    '   This routine retrieves the Cont_Data object for this ContLink record
    '--------------------------------------------------------------------------------
    Public Sub GetSubData(ByVal dbTyp As Short) Implements IdbTable.GetSubData

        ' Routed through ContactData, so a Nothing result would still leave a Contact in
        ' place.
        ContactData = Me.Get_Data(dbTyp)

    End Sub

#End Region

End Class
