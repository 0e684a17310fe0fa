' Holds one IHP record, keyed by student, IHP number and sequence number, and moves its fields
' between a SQL data reader, an UPDATE fragment and a delimited text line. Property setters trim
' and cap text and fall back to defaults on DBNull, and changing Seq_No pushes the new number into
' the child NicNocs list. FillSQL marks the record as loaded, and GetSubData then fills either the
' NicNocs list or, for IHP numbers of 1000 and up, the FreeFormEAP text from an external document.
' Copy builds a separate record with copies of the child items.
Option Compare Text

<System.Runtime.InteropServices.ComVisible(False)>
Public Class IHP
    Implements IdbTable

    Private lclStudent_Key As Integer         'HP
    Private lclIHP_No As Short                'HP
    Private lclSeq_No As Integer              'HP
    Private lclIHP_Name As String             'P
    Private lclFromDate As Date               'P
    Private lclToDate As Date                 'P
    Private lclCreated_By As String           'P
    Private lclMed_OrdersOnFile As Boolean    'P    'Are med orders on file?
    Private lclNotes As String                'P
    Private lclChanged_By As String           'P
    Private lclChangeDate As Date             'P
    Private lclVisit_No As Short              'P
    Private lclRevision_No As Short           'P
    Private lclSchool_No As Short             'P
    ''' <summary>
    ''' True until FillSQL loads the record; it is written neither to the update statement nor to
    ''' Text.
    ''' </summary>
    Private lclIsNew As Boolean               'not data.
    ''' <summary>
    ''' Child list that follows this record's Seq_No; Copy gives the copy a fresh list.
    ''' </summary>
    Public NicNocs As IHP_NicNocs
    ''' <summary>
    ''' Filled only by GetSubData for an IHP_No of 1000 or more, and not part of Text or the update
    ''' statement.
    ''' </summary>
    Private lclFreeFormEAP As String
#Region " Initialization Code "

    Sub New()
        MyBase.New()
        ' Keys and the visit, revision and school numbers start at -1 and Seq_No at 0; ChangeDate
        ' starts at the moment of construction.
        lclStudent_Key = -1
        lclIHP_No = -1
        lclSeq_No = 0
        lclIHP_Name = ""
        lclFromDate = #1/1/1900#
        lclToDate = #1/1/1900#
        lclCreated_By = ""
        lclMed_OrdersOnFile = False
        lclNotes = ""
        lclChanged_By = ""
        lclChangeDate = Date.Now
        lclVisit_No = -1
        lclRevision_No = -1
        lclSchool_No = -1
        lclIsNew = True
        ' NicNocs has to exist before any Seq_No assignment, because the Seq_No setter calls into
        ' it.
        NicNocs = New IHP_NicNocs
        lclFreeFormEAP = ""

    End Sub
#End Region

#Region " Properties carried to csv, as well as db "
    Public Property Changed_By As String
        Get
            Return lclChanged_By
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclChanged_By = ""
                Exit Property
            End If
            value = value.Trim
            ' Keeps at most the first 3 characters after trimming, so " abcd" becomes "abc".
            If value.Length > 3 Then value = value.Substring(0, 3)
            lclChanged_By = value
        End Set
    End Property
    Public Property ChangeDate As Date
        Get
            Return lclChangeDate
        End Get
        Set(value As Date)
            If IsDBNull(value) Then
                lclChangeDate = #1/1/1900#
                Exit Property
            End If
            lclChangeDate = value
        End Set
    End Property
    Public Property Created_By As String
        Get
            Return lclCreated_By
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclCreated_By = ""
                Exit Property
            End If
            value = value.Trim
            ' Same 3-character cap as Changed_By.
            If value.Length > 3 Then value = value.Substring(0, 3)
            lclCreated_By = value
        End Set
    End Property
    Public Property FreeFormEAP As String                'has the free form EAP been entered?  0 or 1
        Get
            Return lclFreeFormEAP
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclFreeFormEAP = ""
                Exit Property
            End If
            value = value.Trim
            lclFreeFormEAP = value
        End Set
    End Property
    Public Property FromDate As Date
        Get
            Return lclFromDate
        End Get
        Set(value As Date)
            If IsDBNull(value) Then
                lclFromDate = #1/1/1900#
                Exit Property
            End If
            lclFromDate = value
        End Set
    End Property
    Public Property IHP_Name As String
        Get
            Return lclIHP_Name
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclIHP_Name = ""
                Exit Property
            End If
            value = value.Trim
            ' Names are capped at 64 characters after trimming.
            If value.Length > 64 Then value = value.Substring(0, 64)
            lclIHP_Name = value
        End Set
    End Property
    Public Property IHP_No As Short           'HP
        Get
            Return lclIHP_No
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                ' The DBNull fallback here is 1, while the constructor starts this at -1.
                lclIHP_No = 1
                Exit Property
            End If
            lclIHP_No = value
        End Set
    End Property
    Public Property IsNew As Boolean          'not data.
        Get
            Return lclIsNew
        End Get
        Set(value As Boolean)
            If IsDBNull(value) Then
                lclIsNew = True
                Exit Property
            End If
            lclIsNew = value
        End Set
    End Property
    Public Property Med_OrdersOnFile As Boolean
        Get
            Return lclMed_OrdersOnFile
        End Get
        Set(value As Boolean)
            If IsDBNull(value) Then
                lclMed_OrdersOnFile = False
                Exit Property
            End If
            lclMed_OrdersOnFile = value
        End Set
    End Property
    Public Property Notes As String           'memo field
        Get
            Return lclNotes
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclNotes = ""
                Exit Property
            End If
            value = value.Trim
            ' Notes are capped at 8000 characters after trimming.
            If value.Length > 8000 Then value = value.Substring(0, 8000)
            lclNotes = value
        End Set
    End Property
    Public Property Revision_No As Short      'HP
        Get
            Return lclRevision_No
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                lclRevision_No = 1
                Exit Property
            End If
            lclRevision_No = value
        End Set
    End Property
    Public Property Seq_No As Integer         'HP
        Get
            Return lclSeq_No
        End Get
        Set(value As Integer)
            If IsDBNull(value) Then
                lclSeq_No = 0
                Exit Property
            End If

            ' Only a real change reaches the children: each NicNocs item gets the new number and
            ' the list is flagged as modified.
            If lclSeq_No <> value Then
                lclSeq_No = value
                'set all child objects to this seq nbr
                NicNocs.SetSeq_No(lclSeq_No)
                NicNocs.Modified = True
            End If

        End Set
    End Property
    Public Property School_No As Short
        Get
            Return lclSchool_No
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                lclSchool_No = 1
                Exit Property
            End If
            lclSchool_No = value
        End Set
    End Property
    Public Property Student_Key As Integer         'HP
        Get
            Return lclStudent_Key
        End Get
        Set(value As Integer)
            If IsDBNull(value) Then
                lclStudent_Key = -1
                Exit Property
            End If
            lclStudent_Key = value
        End Set
    End Property

    ''' <summary>
    ''' The getter joins 14 fields in a fixed order, each formatted by Prep_Fld, separated by ", "
    ''' when delim is a comma and by delim otherwise; IsNew and FreeFormEAP are left out. The setter
    ''' reads the same order back.
    ''' </summary>
    Public Property Text(ByVal delim As String) As String
        Get
            Dim sbInst As New System.Text.StringBuilder
            Dim dlm As String
            If delim = "," Then dlm = delim & " " Else dlm = delim

            sbInst.Append(GenDB.Prep_Fld(Student_Key))
            sbInst.Append(dlm & GenDB.Prep_Fld(IHP_No))
            sbInst.Append(dlm & GenDB.Prep_Fld(Seq_No))
            sbInst.Append(dlm & GenDB.Prep_Fld(IHP_Name))
            sbInst.Append(dlm & GenDB.Prep_Fld(FromDate))
            sbInst.Append(dlm & GenDB.Prep_Fld(ToDate))
            sbInst.Append(dlm & GenDB.Prep_Fld(Created_By))
            sbInst.Append(dlm & GenDB.Prep_Fld(Med_OrdersOnFile))
            sbInst.Append(dlm & GenDB.Prep_Fld(Notes))
            sbInst.Append(dlm & GenDB.Prep_Fld(Changed_By))
            sbInst.Append(dlm & GenDB.Prep_Fld(ChangeDate))
            sbInst.Append(dlm & GenDB.Prep_Fld(Visit_No))
            sbInst.Append(dlm & GenDB.Prep_Fld(Revision_No))
            sbInst.Append(dlm & GenDB.Prep_Fld(School_No))

            Return (sbInst.ToString)

        End Get
        Set(ByVal Value As String)

            'Seq_No, IHP_Name, FromDate, ToDate, Created_By, Med_OrdersOnFile, Notes
            'Changed_By, ChangeDate, Visit_No, Revision_No, School_No
            Dim tmp() As String = Value.Split(System.Convert.ToChar(delim))
            ' The split needs delim to be exactly one character for Convert.ToChar. GetUpperBound
            ' gives the last index, so 13 or 14 fields are accepted, and any other count leaves
            ' the record unchanged.
            Dim cnt As Integer = tmp.GetUpperBound(0)
            If cnt < 12 Then Return
            If cnt > 13 Then Return
            Student_Key = GenDB.UnPrep_FldI(tmp(0))
            IHP_No = GenDB.UnPrep_FldS(tmp(1))
            ' Setting Seq_No here also renumbers the NicNocs children when the value differs.
            Seq_No = GenDB.UnPrep_FldI(tmp(2))
            IHP_Name = GenDB.UnPrep_FldC(tmp(3))
            FromDate = GenDB.UnPrep_FldD(tmp(4))
            ToDate = GenDB.UnPrep_FldD(tmp(5))
            Created_By = GenDB.UnPrep_FldC(tmp(6))
            Med_OrdersOnFile = GenDB.UnPrep_FldB(tmp(7))
            Notes = GenDB.UnPrep_FldC(tmp(8))
            Changed_By = GenDB.UnPrep_FldC(tmp(9))
            ChangeDate = GenDB.UnPrep_FldD(tmp(10))
            Visit_No = GenDB.UnPrep_FldS(tmp(11))
            Revision_No = GenDB.UnPrep_FldS(tmp(12))
            ' School_No is read only when a 14th field is present; otherwise it keeps its current
            ' value.
            If cnt > 12 Then Me.School_No = GenDB.UnPrep_FldS(tmp(13))

        End Set
    End Property
    Public Property ToDate As Date
        Get
            Return lclToDate
        End Get
        Set(value As Date)
            If IsDBNull(value) Then
                lclToDate = #1/1/1900#
                Exit Property
            End If
            lclToDate = value
        End Set
    End Property
    Public Property Visit_No As Short
        Get
            Return lclVisit_No
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                lclVisit_No = 1
                Exit Property
            End If
            lclVisit_No = value
        End Set
    End Property

#End Region

#Region " DB Access "

    ''' <summary>
    ''' Returns only the SET and WHERE clauses. Student_Key, IHP_No and Seq_No form the WHERE key
    ''' and are never changed by it; IsNew and FreeFormEAP are not written.
    ''' </summary>
    Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement
        Dim sbInst As New System.Text.StringBuilder

        sbInst.Append(" SET IHP_Name = " & GenDB.Prep_Fld(IHP_Name))
        sbInst.Append(", FromDate = " & GenDB.Prep_Fld(FromDate))
        sbInst.Append(", ToDate = " & GenDB.Prep_Fld(ToDate))
        sbInst.Append(", Created_By = " & GenDB.Prep_Fld(Created_By))
        sbInst.Append(", Med_OrdersOnFile = " & GenDB.Prep_Fld(Med_OrdersOnFile))
        sbInst.Append(", Notes = " & GenDB.Prep_Fld(Notes))
        sbInst.Append(", Changed_By = " & GenDB.Prep_Fld(Changed_By))
        sbInst.Append(", ChangeDate = " & GenDB.Prep_Fld(ChangeDate))
        sbInst.Append(", Visit_No = " & GenDB.Prep_Fld(Visit_No))
        sbInst.Append(", Revision_No = " & GenDB.Prep_Fld(Revision_No))
        sbInst.Append(", School_No = " & GenDB.Prep_Fld(School_No))
        sbInst.Append(" WHERE Student_Key = " & GenDB.Prep_Fld(Student_Key))
        sbInst.Append(" AND IHP_No = " & GenDB.Prep_Fld(IHP_No))
        sbInst.Append(" AND Seq_No = " & GenDB.Prep_Fld(Seq_No))

        Return (sbInst.ToString)

    End Function
    ''' <summary>
    ''' Copies every field, IsNew and FreeFormEAP included, and gives the copy its own NicNocs
    ''' filled with each child's Copy rather than the same items.
    ''' </summary>
    Public Function Copy() As IHP
        Dim ohp As New IHP
        With ohp
            .Student_Key = Me.Student_Key
            .IHP_No = Me.IHP_No
            .Seq_No = Me.Seq_No
            .IHP_Name = Me.IHP_Name
            .FromDate = Me.FromDate
            .ToDate = Me.ToDate
            .Created_By = Me.Created_By
            .Med_OrdersOnFile = Me.Med_OrdersOnFile
            .Notes = Me.Notes
            .Changed_By = Me.Changed_By
            .ChangeDate = Me.ChangeDate
            .Visit_No = Me.Visit_No
            .Revision_No = Me.Revision_No
            .School_No = Me.School_No
            .IsNew = Me.IsNew
            .FreeFormEAP = Me.FreeFormEAP
            ' The list is replaced after Seq_No is set, so it also discards the constructor's
            ' empty list that the Seq_No setter may have renumbered.
            .NicNocs = New IHP_NicNocs
            For iCnt As Integer = 0 To Me.NicNocs.Count - 1
                .NicNocs.Add(Me.NicNocs.Item(iCnt).Copy)
            Next iCnt
        End With

        Return (ohp)
    End Function
    ''' <summary>
    ''' Reads the columns by position 0 to 13, so the query must return them in this order. A Seq_No
    ''' other than 0 also flags NicNocs as modified through the setter, and IsNew becomes False at
    ''' the end.
    ''' </summary>
    Public Sub FillSQL(ByRef dr As SqlClient.SqlDataReader) Implements IdbTable.FillSQL
        Student_Key = GenDB.CatchNullI(dr, 0) 'HP
        IHP_No = GenDB.CatchNullS(dr, 1)      'HP
        Seq_No = GenDB.CatchNullI(dr, 2)      'HP
        IHP_Name = GenDB.CatchNullC(dr, 3)
        FromDate = GenDB.CatchNullD(dr, 4)
        ToDate = GenDB.CatchNullD(dr, 5)
        Created_By = GenDB.CatchNullC(dr, 6)
        Med_OrdersOnFile = GenDB.CatchNullB(dr, 7)
        Notes = GenDB.CatchNullC(dr, 8)
        Changed_By = GenDB.CatchNullC(dr, 9)
        ChangeDate = GenDB.CatchNullD(dr, 10)
        Visit_No = GenDB.CatchNullS(dr, 11)
        Revision_No = GenDB.CatchNullS(dr, 12)  'HP
        School_No = GenDB.CatchNullS(dr, 13)
        IsNew = False
    End Sub
    Public Sub GetSubData(ByVal dbTyp As Short) Implements IdbTable.GetSubData

        ' An IHP_No below 1000 loads NicNocs child rows. From 1000 up, the first EAP external
        ' document for this student and Seq_No is loaded and its bytes become the FreeFormEAP
        ' text.
        If IHP_No < 1000 Then  'old style eap
            NicNocs.Get_NicNocs(Student_Key, IHP_No, Seq_No, dbTyp)
        Else
            Dim eapd As New ExtDocuments
            ' CShort throws OverflowException when Seq_No is outside the Short range. When no
            ' document matches, FreeFormEAP keeps its current value.
            If eapd.Get_ExtDocs(Student_Key, "EAP", CShort(Seq_No)) > 0 Then
                Me.FreeFormEAP = GenDB.ByteArrayToString(eapd.Item(0).BlobData)
            End If
            eapd = Nothing
        End If
    End Sub

#End Region

End Class
