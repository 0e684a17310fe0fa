Option Compare Text

Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Text

''' <summary>
''' A list of special-visit rows from the Visit_Special table, loaded and deleted by student.
''' </summary>
<ComVisible(False)> Public Class Visit_Spcls
	Inherits GenericDBTable(Of Visit_Spcl)

	Private changed As Boolean
	Dim rethrow As Boolean
	Private lclClsName As String
	Private lclTableName As String
	Private lclObjType As String
	Private lclDfltSortOrder As String
	Private lclNeedKey As Boolean
	Private lclMirror As Boolean
	Private lclIgnoreInvalidRecs As Boolean

	Sub New()
		' Initialize class variables here
		InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey, lclMirror, lclIgnoreInvalidRecs)
	End Sub
	Friend Overrides Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String, ByRef ObjType As String, ByRef DfltSortOrder As String, ByRef NeedKey As Boolean, _
			ByRef Mirror As Boolean, ByRef IgnoreInvalidRecs As Boolean)
		ClsName = "Visit_Spcls"
		TableName = "Visit_Special"
		ObjType = "Visit_Spcl"
		' Within each student, the highest visit and revision come first.
		DfltSortOrder = "Student_Key, Visit_no desc, Revision_No desc, Visit_Type"
		' No single generated key exists, because rows are identified by the composite key.
		NeedKey = False
		IgnoreInvalidRecs = True
	End Sub
	Public Overrides Function AssureKeyIsSet(ByRef rec As Visit_Spcl) As Integer
		' Only has composite keys since it is a detail file
		Return -1
	End Function
	Public Overloads Overrides Function AssureKeyIsSet(ByRef rec As Visit_Spcl, ByVal nextKy As Integer) As Integer
		Return -1
	End Function
	''' <summary>
	''' Ky is ignored, and an empty list gives an empty command. Every item is assumed to belong
	''' to the student of item 0. For items with visit 3 rev 0 and visit 4 rev 1, the condition
	''' is (visit 3 and rev 0) OR (visit 4 and rev 1). Visit_Type is not tested, so every type
	''' under those pairs is deleted.
	''' </summary>
	Public Overrides Function BuildDeleteStatement(ByVal Ky As Integer) As String
		Dim sbCmd As New StringBuilder
		If Me.Count = 0 Then
			If Ky > 0 Then ' do nothing
			Else    ' ky is not a composite key
			End If
		Else
			' Delete a group from list
			sbCmd.Append("Delete From " & lclTableName)
			sbCmd.Append(" Where Student_Key = " & Item(0).Student_Key.ToString)
			sbCmd.Append(" And (")
			For i As Integer = 0 To Me.Count - 1
				If i > 0 Then sbCmd.Append(" OR ")
				sbCmd.Append("(Visit_No = " & Prep_Fld(Item(i).Visit_No))
				sbCmd.Append(" And Revision_No = " & Prep_Fld(Item(i).Revision_No) & ")")
			Next
			sbCmd.Append(")")
		End If
		Return sbCmd.ToString
	End Function
	Public Overloads Shared Sub Copy(ByRef from_item As Visit_Spcl, ByRef to_item As Visit_Spcl)
		' Copys all fields from one item to another
		With to_item
			.Student_Key = from_item.Student_Key
			.Revision_No = from_item.Revision_No
			.Visit_No = from_item.Visit_No
			.Visit_Type = from_item.Visit_Type
			.Measure_1 = from_item.Measure_1
			.Measure_2 = from_item.Measure_2
			.Notes = from_item.Notes
			.ExtraInfo = from_item.ExtraInfo
			.MoreData = from_item.MoreData
			.MoreData2 = from_item.MoreData2
		End With
	End Sub
	Public Shadows Function Count() As Integer
		Return MyBase.Count
	End Function
	Public Shadows Sub DB_Delete(ByVal dbtyp As Short, ByVal student_ky As Integer)
		DB_Delete(dbtyp, student_ky, 0, 0, "")
	End Sub
	Public Shadows Sub DB_Delete(ByVal dbtyp As Short, ByVal student_ky As Integer, ByVal num As Short)
		DB_Delete(dbtyp, student_ky, num, 0, "")
	End Sub
	Public Shadows Sub DB_Delete(ByVal dbtyp As Short, ByVal student_ky As Integer, ByVal num As Short, ByVal rev_no As Short)
		DB_Delete(dbtyp, student_ky, num, rev_no, "")
	End Sub
	''' <summary>
	''' Zero and "" mean "any". Revision and type narrow the delete only when num &gt; 0, so num
	''' = 0 deletes all of the student's rows, and rev_no = 0 cannot single out revision 0.
	''' </summary>
	Public Shadows Sub DB_Delete(ByVal dbtyp As Short, ByVal student_ky As Integer, ByVal num As Short, ByVal rev_no As Short, ByVal vtyp As String)
		' This version will delete the current item (not the whole group)
		Dim Cmd As String
		Dim rc As Integer = 0

		Try
			If dbtyp = -1 Then dbtyp = NA_Globals.DBType
			'Remove just the current record in the db, not the whole group
			Cmd = "DELETE FROM " & lclTableName
			Cmd = Cmd & " WHERE Student_Key = " & student_ky.ToString
			If num > 0 Then
				Cmd = Cmd & " AND Visit_No = " & num.ToString
				If rev_no > 0 Then
					Cmd = Cmd & " AND Revision_No = " & rev_no.ToString
				End If
				If Len(vtyp) > 0 Then
					Cmd = Cmd & " AND Visit_Type = " & Prep_Fld(vtyp.Trim, 16)
				End If
			End If

			DB_Access.Run_SQL_Cmd(dbtyp, Cmd, rc)
		Catch ex As Exception
			' When HandleError does not ask for a rethrow, the failure is swallowed and the
			' caller cannot tell that nothing was deleted.
			rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Retry, 235119, _
			  "Error deleting records from database.", ex, "No remedy is available.", lclClsName & ":DB_Delete")
			If rethrow Then Throw

		End Try
	End Sub
	Public Overrides Sub DB_Add_SubTables(ByVal dbtyp As Short, ByRef rec As Visit_Spcl)
		' none to add        
	End Sub
	Public Overrides Sub DB_Update_SubTables(ByVal dbtyp As Short, ByRef rec As Visit_Spcl)
		' No subtables to update
	End Sub
	Public Function Get_Index(ByVal student_ky As Integer, ByVal num As Short, ByVal rev_no As Short) As Integer
		Return Get_Index(student_ky, num, rev_no, "")
	End Function
	Public Function Get_Index(ByVal student_ky As Integer, ByVal num As Short, ByVal rev_no As Short, ByVal typ As String) As Integer
		' Description: Return the index of the requested object in the collection.
		' Parameters:  student_ky - Search key
		'			  num - item number
		'			  rev_no - Revision of the visit
		'			  typ - Visit_Type
		' Description of Algorithm:
		' Loop thru the list to see if the record is
		' in it; if it is, return the index of that record

		Dim i As Integer
		Dim idx As Integer = -1
		' An empty typ matches any type. With Option Compare Text, the type comparison ignores
		' case. Unlike the loaders, zero in num or rev_no is matched literally.
		Dim typYes As Boolean = typ.Length > 0
		With Me
			For i = 0 To .Count - 1
				With .Item(i)
					If .Student_Key = student_ky Then
						If .Visit_No = num Then
							If .Revision_No = rev_no Then
								If typYes Then
									If .Visit_Type <> typ Then
										GoTo NextOne
									End If
								End If
								idx = i
								Exit For
							End If
						End If
					End If
				End With
NextOne:
			Next i
		End With
		' Returns -1 when no item matches, otherwise the first match in list order.
		Return idx
	End Function
	Public Function Get_Spcls(ByVal student_ky As Integer) As Integer
		Return Get_Spcls(student_ky, 0, 0, "", -1)
	End Function
	Public Function Get_Spcls(ByVal student_ky As Integer, ByVal num As Short) As Integer
		Return Get_Spcls(student_ky, num, 0, "", -1)
	End Function
	Public Function Get_Spcls(ByVal student_ky As Integer, ByVal num As Short, ByVal rev_no As Short) As Integer
		Return Get_Spcls(student_ky, num, rev_no, "", -1)
	End Function
	Public Function Get_Spcls(ByVal student_ky As Integer, ByVal num As Short, ByVal rev_no As Short, ByVal typ As String) As Integer
		Return Get_Spcls(student_ky, num, rev_no, typ, -1)
	End Function
	Public Function Get_Spcls(ByVal student_ky As Integer, ByVal num As Short, ByVal rev_no As Short, ByVal typ As String, ByVal dbtyp As Short) As Integer
		' Return args: Number of records got
		' Parameters:  student_key - Search key
		' Description of Algorithm: Select the records using the where part of the select

		If dbtyp = -1 Then dbtyp = NA_Globals.DBType
		' The list is emptied before loading, so earlier contents are always discarded.
		Clear()

		' Create string to load from Visit_Special table
		Dim sqlWhere As String = "Student_Key = " & student_ky.ToString
		' The revision filter applies only when num > 0. The type filter does not depend on
		' num, unlike DB_Delete.
		If num > 0 Then
			sqlWhere = sqlWhere & " AND Visit_No = " & num.ToString
			If rev_no > 0 Then
				sqlWhere = sqlWhere & " AND Revision_No = " & rev_no.ToString
			End If
		End If
		If typ.Trim.Length > 0 Then
			sqlWhere = sqlWhere & " AND Visit_Type = " & Prep_Fld(typ.Trim, 16)
		End If
		' TableName is forced for this load and then restored.
		Dim hld As String = TableName
		TableName = "Visit_Special"
		Get_Spcls = Load_col(sqlWhere, dbtyp)
		TableName = hld
	End Function
	''' <summary>
	''' This flag is never set by the code in this class.
	''' </summary>
	Public Property Modified() As Boolean
		Get
			Return changed
		End Get
		Set(ByVal Value As Boolean)
			changed = Value
		End Set
	End Property
	Public Function Personal_Best(ByVal student_ky As Integer) As Integer
		' Description: This function will return the personal best peak flow for a student
		' Parameters:  student_key - Search key
		' Description of Algorithm: Select the records using the where part of the select
		Return Personal_Best(student_ky, Date.Today)
	End Function
	''' <summary>
	''' Returns the higher of the largest Measure_1 and largest Measure_2 over Asthma visits on
	''' or before vstDate. For example, 320 and 350 give 350. Returns 0 when there are none, and
	''' -1 on an error that is not rethrown.
	''' </summary>
	Public Function Personal_Best(ByVal student_ky As Integer, ByVal vstDate As Date) As Integer
		' Description: This function will return the personal best peak flow for a student
		' Parameters:  student_key - Search key
		' Description of Algorithm: Select the records using the where part of the select
		Dim sqlWhere As String
		Dim M2 As Integer
		Dim M1 As Integer = 0
		Dim dr As SqlDataReader = Nothing

		Try

			sqlWhere = "SELECT Max(Measure_1) as MaxMeasure_1,"
			sqlWhere &= " Max(Measure_2) as MaxMeasure_2"
			' NoLock reads can include uncommitted rows.
			sqlWhere &= " FROM Visit_Special as vsp (NoLock)"
			sqlWhere &= " Left Join Visit_Log as vl (Nolock)"
			sqlWhere &= " On vsp.Student_Key = vl.Student_Key and vsp.Visit_No = vl.Visit_No and vsp.Revision_No = vl.Revision_No"
			sqlWhere &= " WHERE vsp.Student_Key = " & student_ky.ToString
			sqlWhere &= " AND vsp.Visit_Type = " & Prep_Fld("Asthma")
			' Filtering on vl.Visit_Date drops special rows with no matching Visit_Log row,
			' because a NULL date never passes.
			sqlWhere &= " AND vl.Visit_Date <= " & Prep_Fld(vstDate)
			dr = DB_Access.Run_SQL_Select(NA_Globals.DBType, sqlWhere)
			If dr.HasRows Then
				If dr.Read Then
					M1 = CatchNullI(dr, 0, 0)
					M2 = CatchNullI(dr, 1, 0)
					If M2 > M1 Then M1 = M2
				End If
			End If
		Catch ex As Exception
			M1 = -1
			rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Retry, 235120, _
			 "Error reading records from database.", ex, "No remedy is available.", "Visit_Spcls:Personal_Best")
			If rethrow Then Throw
		Finally
			DB_Access.CloseDataReader(dr)
		End Try
		Return M1
	End Function
	Public Function Recent_PeakFlow(ByVal student_ky As Integer) As Integer
		' Description: This function will return the most recent peak flow for a student
		' Parameters:  student_key - Search key
		' Description of Algorithm: Select the records using the where part of the select
		Return Recent_PeakFlow(student_ky, Date.Today)
	End Function
	''' <summary>
	''' "Most recent" means highest Visit_No, then highest Revision_No, not the latest date.
	''' </summary>
	Public Function Recent_PeakFlow(ByVal student_ky As Integer, ByVal vstDate As Date) As Integer
		' Description: This function will return the most recent peak flow for a student
		' Parameters:  student_key - Search key
		' Description of Algorithm: Select the records using the where part of the select
		Dim sqlWhere As String
		Dim M1 As Integer = 0
		Dim dr As SqlDataReader = Nothing

		Try

			sqlWhere = "SELECT Top 1 vsp.ExtraInfo"
			sqlWhere &= " FROM Visit_Special as vsp (NoLock)"
			sqlWhere &= " Left Join Visit_Log as vl (Nolock)"
			sqlWhere &= " On vsp.Student_Key = vl.Student_Key and vsp.Visit_No = vl.Visit_No and vsp.Revision_No = vl.Revision_No"
			sqlWhere &= " WHERE vsp.Student_Key = " & student_ky.ToString
			sqlWhere &= " AND vsp.Visit_Type = " & Prep_Fld("Asthma")
			sqlWhere &= " AND vl.Visit_Date <= " & Prep_Fld(vstDate)
			sqlWhere &= " Order by vsp.Visit_No desc, vsp.Revision_No desc"
			dr = DB_Access.Run_SQL_Select(NA_Globals.DBType, sqlWhere)
			If dr.HasRows AndAlso dr.Read Then
				' The leading "0" makes an empty ExtraInfo parse as 0. The stored number is
				' divided by 100 with integer division, so "35049" gives 350. Text that is not
				' numeric gives 0. A number beyond Integer range fails in CInt and is handled
				' like a read error, giving -1.
				sqlWhere = "0" & CatchNullC(dr, 0, "0").Trim
				If IsNumeric(sqlWhere) Then
					M1 = CInt(sqlWhere) \ 100
				Else
					M1 = 0
				End If
			End If
		Catch ex As Exception
			M1 = -1
			rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Retry, 235141, _
			 "Error reading records from database.", ex, "No remedy is available.", "Visit_Spcls:Recent_PeakFlow")
			If rethrow Then Throw
		Finally
			DB_Access.CloseDataReader(dr)
		End Try
		Return M1
	End Function
	''' <summary>
	''' Revision 0 is a valid key value, but Student_Key and Visit_No must be positive and
	''' Visit_Type must not be blank.
	''' </summary>
	Public Overrides Function RecordIsValid(ByRef rec As Visit_Spcl) As Boolean
		' Verifies that fields being used as keys have values
		Return rec.Visit_Type.Trim.Length > 0 AndAlso _
				  rec.Student_Key > 0 AndAlso _
				  rec.Visit_No > 0 AndAlso _
				  rec.Revision_No > -1
	End Function
	Public Overrides Sub WhenConnDropped(ByRef rec As Visit_Spcl)
		' Ignore?
	End Sub
End Class
