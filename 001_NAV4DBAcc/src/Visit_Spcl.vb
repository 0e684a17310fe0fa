' Holds one row of the Visit_Special table: a composite key (Student_Key, Visit_No, Revision_No,
' Visit_Type) plus two integer measures and four text fields. The property setters trim strings
' and cut them to fixed lengths before storing them. FillSQL loads a row from a data reader by
' column position. Text turns the row into a delimited line and reads it back.
' BuildUpdateStatement writes the SET and WHERE parts of an update. MoreData2 is written only when
' StartDB._DB_VersionNo is at least 43000, and it is read only when a tenth column or field is
' present.
Option Compare Text

Imports System.Data.SqlClient
Imports System.Text

<System.Runtime.InteropServices.ComVisible(False)> Public Class Visit_Spcl
	Implements IdbTable

	''' <summary>
	''' Student_Key and Visit_No start at -1, so an unfilled record fails RecordIsValid in
	''' Visit_Spcls, which needs both to be above zero.
	''' </summary>
	Private lclStudent_Key As Integer = -1
	Private lclVisit_No As Short = -1
	Private lclRevision_No As Short = 0
	Private lclVisit_Type As String = ""
	Private lclMeasure_1 As Integer = 0
	Private lclMeasure_2 As Integer = 0
	Private lclNotes As String = ""
	Private lclExtraInfo As String = ""
	Private lclMoreData As String = ""
	Private lclMoreData2 As String = ""

	Public Property ExtraInfo() As String
		Get
			Return lclExtraInfo
		End Get
		Set(ByVal Value As String)
			If IsDBNull(Value) Then
				lclExtraInfo = ""
			Else
				Value = Value.Trim
				' Trimming comes before the length cut, so the 32-character limit counts only the
				' text left after trimming; a 40-character value keeps its first 32.
				If Value.Length > 32 Then Value = Value.Substring(0, 32)
				lclExtraInfo = Value
			End If
		End Set
	End Property
	Public Property Measure_1() As Integer
		Get
			Return lclMeasure_1
		End Get
		Set(ByVal Value As Integer)
			If IsDBNull(Value) Then
				lclMeasure_1 = 0
			Else
				lclMeasure_1 = Value
			End If
		End Set
	End Property
	Public Property Measure_2() As Integer
		Get
			Return lclMeasure_2
		End Get
		Set(ByVal Value As Integer)
			If IsDBNull(Value) Then
				lclMeasure_2 = 0
			Else
				lclMeasure_2 = Value
			End If
		End Set
	End Property
	Public Property MoreData() As String
		Get
			Return lclMoreData
		End Get
		Set(ByVal Value As String)
			If IsDBNull(Value) Then
				lclMoreData = ""
			Else
				Value = Value.Trim
				If Value.Length > 32 Then Value = Value.Substring(0, 32)
				lclMoreData = Value
			End If
		End Set
	End Property
	Public Property MoreData2() As String
		Get
			Return lclMoreData2
		End Get
		Set(ByVal Value As String)
			If IsDBNull(Value) Then
				lclMoreData2 = ""
			Else
				Value = Value.Trim
				If Value.Length > 32 Then Value = Value.Substring(0, 32)
				lclMoreData2 = Value
			End If
		End Set
	End Property
	Public Property Notes() As String
		Get
			Return lclNotes
		End Get
		Set(ByVal Value As String)
			If IsDBNull(Value) Then
				lclNotes = ""
			Else
				Value = Value.Trim
				' Notes allows 1023 characters, far more than the 32-character text fields.
				If Value.Length > 1023 Then Value = Value.Substring(0, 1023)
				lclNotes = Value
			End If
		End Set
	End Property
	Public Property Revision_No() As Short
		Get
			Return lclRevision_No
		End Get
		Set(ByVal Value As Short)
			If IsDBNull(Value) Then
				lclRevision_No = 0
			Else
				lclRevision_No = Value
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
	''' <summary>
	''' Method to set this item from a string with values separated by a designated delimiter.
	''' </summary>
	''' <param name="delim">String used to separate values in string to be parsed.</param>
	''' <param name="Value">String containing values (in the same order as the database)</param>
	''' <remarks>Use as an aid in writing text files.</remarks>
	Public Property Text(ByVal delim As String) As String
		Get
			Dim sb As New StringBuilder()
			Dim dl As String
			' A comma delimiter gets a trailing space on output, but the setter splits on a single
			' character, because Convert.ToChar needs a one-character string.
			If delim = "," Then
				dl = delim & " "
			Else
				dl = delim
			End If
			' The field order here matches the setter's indices 0 to 9 and the column order
			' FillSQL reads, so all three must change together.
			sb.Append(Prep_Fld(Student_Key))
			sb.Append(dl & Prep_Fld(Visit_No))
			sb.Append(dl & Prep_Fld(Revision_No))
			sb.Append(dl & Prep_Fld(Visit_Type))
			sb.Append(dl & Prep_Fld(Measure_1))
			sb.Append(dl & Prep_Fld(Measure_2))
			sb.Append(dl & Prep_Fld(Notes))
			sb.Append(dl & Prep_Fld(ExtraInfo))
			sb.Append(dl & Prep_Fld(MoreData))
			' Older database versions get nine fields, newer ones get ten.
			If StartDB._DB_VersionNo >= 43000 Then sb.Append(dl & Prep_Fld(MoreData2))
			Return sb.ToString
		End Get
		Set(ByVal Value As String)
			Dim colDta() As String
			Dim endOfString As Integer
			colDta = Value.Split(Convert.ToChar(delim))
			' An upper bound of 8 means nine fields and 9 means ten. Any other count leaves every
			' property unchanged and raises no error.
			endOfString = colDta.GetUpperBound(0)
			If endOfString = 8 OrElse endOfString = 9 Then
				Student_Key = UnPrep_FldI(colDta(0))
				Visit_No = UnPrep_FldS(colDta(1))
				Revision_No = UnPrep_FldS(colDta(2))
				Visit_Type = UnPrep_FldC(colDta(3))
				Measure_1 = UnPrep_FldI(colDta(4))
				Measure_2 = UnPrep_FldI(colDta(5))
				Notes = UnPrep_FldC(colDta(6))
				ExtraInfo = UnPrep_FldC(colDta(7))
				MoreData = UnPrep_FldC(colDta(8))
				If endOfString = 9 Then
					MoreData2 = UnPrep_FldC(colDta(9))
				Else
					' A nine-field line clears MoreData2, so no value is left over from an earlier
					' load.
					MoreData2 = ""
				End If
			End If
		End Set
	End Property
	Public Property Visit_No() As Short
		Get
			Return lclVisit_No
		End Get
		Set(ByVal Value As Short)
			If IsDBNull(Value) Then
				lclVisit_No = -1
			Else
				lclVisit_No = Value
			End If
		End Set
	End Property

	Public Property Visit_Type() As String
		Get
			Return lclVisit_Type
		End Get
		Set(ByVal Value As String)
			If IsDBNull(Value) Then
				lclVisit_Type = ""
			Else
				Value = Value.Trim
				If Value.Length > 16 Then Value = Value.Substring(0, 16)
				lclVisit_Type = Value
			End If
		End Set
	End Property

	''' <summary>
	''' The four key fields appear only in the WHERE clause, so this statement never changes a
	''' record's key. Its text starts at SET with no table name.
	''' </summary>
	Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement
		Dim sbCmd As New StringBuilder
		sbCmd.Append(" SET Measure_1 = " & Prep_Fld(Measure_1))
		sbCmd.Append(", Measure_2 = " & Prep_Fld(Measure_2))
		sbCmd.Append(", Notes = " & Prep_Fld(Notes))
		sbCmd.Append(", ExtraInfo = " & Prep_Fld(ExtraInfo))
		sbCmd.Append(", MoreData = " & Prep_Fld(MoreData))
		' The MoreData2 column is left out for database versions below 43000.
		If StartDB._DB_VersionNo >= 43000 Then sbCmd.Append(", MoreData2 = " & Prep_Fld(MoreData2))
		sbCmd.Append(" WHERE Student_Key = " & Prep_Fld(Student_Key))
		sbCmd.Append(" AND Visit_No = " & Prep_Fld(Visit_No))
		sbCmd.Append(" AND Revision_No = " & Prep_Fld(Revision_No))
		sbCmd.Append(" AND Visit_Type = " & Prep_Fld(Visit_Type))
		Return sbCmd.ToString
	End Function
	''' <summary>
	''' Columns are read by position, so the SELECT feeding this reader must list them in
	''' key-then-data order.
	''' </summary>
	Public Sub FillSQL(ByRef dr As SqlDataReader) Implements IdbTable.FillSQL
		Student_Key = CatchNullI(dr, 0)
		Visit_No = CatchNullS(dr, 1)
		Revision_No = CatchNullS(dr, 2)
		Visit_Type = CatchNullC(dr, 3)
		Measure_1 = CatchNullI(dr, 4)
		Measure_2 = CatchNullI(dr, 5)
		Notes = CatchNullC(dr, 6)
		ExtraInfo = CatchNullC(dr, 7)
		MoreData = CatchNullC(dr, 8)
		' A reader with only nine columns comes from the older schema, so MoreData2 is set to an
		' empty string.
		If dr.FieldCount > 9 Then
			MoreData2 = CatchNullC(dr, 9)
		Else
			MoreData2 = ""
		End If
	End Sub
	''' <summary>
	''' Visit_Special has no child tables to load.
	''' </summary>
	Public Sub GetSubData(ByVal dbTyp As Short) Implements IdbTable.GetSubData
		' No sub-data
	End Sub
End Class
