' ImmuNotc holds one immunization notice row, keyed by student and notice number, and cleans each
' column as it is set: strings are trimmed and cut to their column limits, and unset numbers and
' dates fall back to -1 and 1/1/1900. Rows come in from a SqlDataReader through FillSQL, or from
' delimited text through the Text setter. They go out as delimited text or as the SET and WHERE
' part of an UPDATE. Text, FillSQL and the reader's query must all use the same column order:
' student, notice number, date, immunizations, text, initials. Option Compare Text makes string
' comparisons here case-insensitive.
Option Compare Text
Imports NAV4_CompConst, NAV4_KVPs, NAV4_Structs
Imports System.Configuration, Infralution.Localization.Wpf
Imports System.Collections.ObjectModel, System.Text
Imports System.Threading.Thread, System.Threading
Imports System.Windows.Input, System.Windows
Imports System.Data, System.Data.SqlClient, System.Windows.Media
Imports System.IO, System.Runtime.InteropServices

<ComVisible(False)> Public Class ImmuNotc
  Implements IdbTable

#Region "Non-Standard Column Variables"

  Private lclStudent_Key As Integer, lclNotice_No As Short
  Private lclNotice_Date As Date, lcl_Imms As String
  Private lclAdditional_Text, lclSentBy_Inits As String

#End Region

#Region "Class Initialization"

  ''' <summary>
  ''' The -1 keys mark a notice number that is not yet assigned; ImmuNots.AssureKeyIsSet replaces
  ''' any Notice_No below 1 with the next free number.
  ''' </summary>
  Sub New()
    lclStudent_Key = -1
    lclNotice_No = -1
    lclNotice_Date = #1/1/1900#
    lcl_Imms = ""
    lclAdditional_Text = ""
    lclSentBy_Inits = ""

  End Sub

#End Region

#Region "Non-Standard Column Property Attributes"

  Public Property Additional_Text As String
    Get
      Return lclAdditional_Text
    End Get
    Set(value As String)
      If IsDBNull(value) Then
        lclAdditional_Text = ""
      Else
        value = value.Trim()
        ' The trim comes before the cut, so a 7,950-character value with 100 leading spaces keeps
        ' all of its 7,850 remaining characters.
        If value.Length() > 7900 Then
          value = value.Substring(0, 7900)
        End If
        lclAdditional_Text = value
      End If
    End Set
  End Property

  Public Property Immunizations As String
    Get
      Return lcl_Imms
    End Get
    Set(value As String)
      ' Trim fails on a Nothing value; the error handler decides whether to rethrow, and if it
      ' does not, the value is stored as it came in.
      Try
        value = value.Trim()
        If value.Length() > 0 AndAlso value.Length() > 511 Then
          value = value.Substring(0, 511)
        End If
      Catch ex As Exception
        If StartDB.DB_Access.Error_Hndlr.HandleError _
            (Error_Handler.ErrActions.DbError, 235100, _
             "Error setting immunization noices list.", ex, _
             "No remedy is available." _
             , "ImmuNots:Immunizations") Then Throw
      End Try
      lcl_Imms = value
    End Set
  End Property

  Public Property Notice_Date As Date
    Get
      Return lclNotice_Date
    End Get
    Set(value As Date)
      If IsDBNull(value) Then
        lclNotice_Date = #1/1/1900#
      Else
        lclNotice_Date = value
      End If
    End Set
  End Property

  Public Property Notice_No As Short
    Get
      Return lclNotice_No
    End Get
    Set(value As Short)
      If IsDBNull(value) Then
        lclNotice_No = -1
      Else
        lclNotice_No = value
      End If
    End Set
  End Property

  Public Property SentBy_Inits As String
    Get
      Return lclSentBy_Inits
    End Get
    Set(value As String)
      If IsDBNull(value) Then
        lclSentBy_Inits = ""
      Else
        value = value.Trim()
        ' For example, " ABCD " is trimmed to "ABCD" and then cut to "ABC".
        If value.Length() > 3 Then
          value = value.Substring(0, 3)
        End If
        lclSentBy_Inits = value
      End If
    End Set
  End Property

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

#End Region

#Region "Public Methods"

  Public Property Text(ByVal delim As String) As String

    Get
      Dim sTxt As New System.Text.StringBuilder
      Dim iDelim As String

      ' A comma delimiter is written as ", " between fields, but the setter splits on the single
      ' delimiter character only.
      If delim = "," Then
        iDelim = delim & " "
      Else
        iDelim = delim
      End If

      sTxt.Append(GenDB.Prep_Fld(Student_Key))
      sTxt.Append(iDelim & GenDB.Prep_Fld(Notice_No))
      sTxt.Append(iDelim & GenDB.Prep_Fld(Notice_Date))
      sTxt.Append(iDelim & GenDB.Prep_Fld(lcl_Imms))
      sTxt.Append(iDelim & GenDB.Prep_Fld(Additional_Text))
      sTxt.Append(iDelim & GenDB.Prep_Fld(SentBy_Inits))

      Text = sTxt.ToString()

    End Get
    Set(ByVal Value As String)
      ' Convert.ToChar needs a one-character delimiter; a longer or empty string throws here.
      Dim s() As String = Value.Split(System.Convert.ToChar(delim))
      Dim iLastIndex As Integer = s.GetUpperBound(0)

      ' Only five or six fields are accepted; with five, SentBy_Inits keeps its current value, and
      ' any other count leaves the object unchanged.
      If iLastIndex >= 4 AndAlso iLastIndex <= 5 Then
        Student_Key = GenDB.UnPrep_FldI(s(0))
        Notice_No = GenDB.UnPrep_FldS(s(1))
        Notice_Date = GenDB.UnPrep_FldD(s(2))
        Immunizations = GenDB.UnPrep_FldC(s(3))
        Additional_Text = GenDB.UnPrep_FldC(s(4))
        If iLastIndex > 4 Then SentBy_Inits = GenDB.UnPrep_FldC(s(5))
      End If
    End Set
  End Property

    ''' <summary>
    ''' Builds and returns SQL text for SQL Update command.
    ''' </summary>
    Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement

    ' Only the text from " SET" onward is returned, so the caller adds the UPDATE and table name;
    ' Student_Key and Notice_No appear only in the WHERE clause, so the key itself is never
    ' changed.
    Dim upSQL As New StringBuilder

    upSQL.Append(" SET Notice_Date = " & GenDB.Prep_Fld(Notice_Date))
    upSQL.Append(", Immunizations = " & GenDB.Prep_Fld(lcl_Imms))
    upSQL.Append(", Additional_Text = " & GenDB.Prep_Fld(Additional_Text))
    upSQL.Append(", SentBy_Inits = " & GenDB.Prep_Fld(SentBy_Inits))
    upSQL.Append(" WHERE Student_Key = " & GenDB.Prep_Fld(Student_Key))
    upSQL.Append(" AND Notice_No = " & GenDB.Prep_Fld(Notice_No))

    Return upSQL.ToString

  End Function

  Public Sub FillSQL(ByRef dr As SqlDataReader) Implements IdbTable.FillSQL

    ' The ordinals 0 to 5 assume the reader's columns come in the same order as the Text fields.
    Student_Key = GenDB.CatchNullI(dr, 0)
    Notice_No = GenDB.CatchNullS(dr, 1)
    Notice_Date = GenDB.CatchNullD(dr, 2)
    Me.Immunizations = GenDB.CatchNullC(dr, 3)
    Additional_Text = GenDB.CatchNullC(dr, 4)
    SentBy_Inits = GenDB.CatchNullC(dr, 5)

  End Sub

  Public Sub GetSubData(ByVal dbTyp As Short) Implements IdbTable.GetSubData

    'Not applicable.

  End Sub

#End Region

End Class
