' Provides an observable list of lightweight student entries for lookup and selection, plus a
' small text/number pair whose ToString shows the text. StudLst fills itself through Load_col,
' which appends a caller's WHERE fragment to a fixed select on Students. Its filter methods first
' search the entries already loaded. If RetrieveAsNeeded is on and nothing matched, they query the
' database into the new list instead. Name lookups expect entries sorted by name, which is
' Load_col's default order.
Option Compare Text

Imports System
Imports System.Collections.ObjectModel
Imports System.Data.SqlClient

<System.Runtime.InteropServices.ComVisible(False)>
Public Class StudLst
    Inherits ObservableCollection(Of StudItem)

#Region "init and properites"
    ''' <summary>
    ''' When True, ForTeacher, InGrade and TeacherGrade fall back to a database query if the
    ''' in-memory filter finds nothing.
    ''' </summary>
    Private lclRetrieveAsNeeded As Boolean = False
    Public Sub New()
        MyBase.New()
    End Sub
    Public Property RetrieveAsNeeded() As Boolean
        Get
            Return lclRetrieveAsNeeded
        End Get
        Set(ByVal Value As Boolean)
            If IsDBNull(Value) Then
                lclRetrieveAsNeeded = False
            Else
                lclRetrieveAsNeeded = Value
            End If
        End Set
    End Property
#End Region

#Region "methods"
    Public Overloads Function Count() As Integer
        Return ((MyBase.Count()))
    End Function
    Public Function Find_Index(ByVal ky As Integer) As Integer
        Find_Index = -1
        For i As Integer = 0 To Count() - 1
            If Me(i).Student_Key = ky Then
                Find_Index = i
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' The search stops at the first name that sorts after txt, so the list must be in ascending
    ''' name order for a match to be found. An empty txt returns -1.
    ''' </summary>
    Public Function Find_Index(ByVal txt As String) As Integer
        If txt = "" Then Return -1
        Find_Index = -1
        For i As Integer = 0 To Count() - 1
            Select Case String.Compare(Me(i).Student_Name, txt, StringComparison.InvariantCultureIgnoreCase)
                Case 0
                    Find_Index = i
                    Exit For
                Case Is > 0
                    Exit For
            End Select
        Next
    End Function
    Public Function Find_IndexByID(ByVal txt As String) As Integer
        If txt = "" Then Return -1
        Find_IndexByID = -1
        For i As Integer = 0 To Count() - 1
            If String.Compare(Me(i).Student_ID, txt, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                Find_IndexByID = i
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' The fallback query matches Teacher_Key -1 as well as tchr.
    ''' </summary>
    Public Function ForTeacher(ByVal tchr As Integer) As StudLst
        Dim lst As New StudLst
        For i As Integer = 0 To Count() - 1
            If Me(i).Teacher_Key = tchr Then lst.Add(Me(i))
        Next
        If lclRetrieveAsNeeded AndAlso lst.Count = 0 Then
            Dim stmt As String = "School_No = 999 And Student_Key <> 99900000 And Teacher_Key IN(-1, " & tchr.ToString & ")"
            lst.Load_col(stmt)
        End If
        Return lst
    End Function
    ''' <summary>
    ''' Returns the index of an equal name, or of the first name sorting after txt, or -1 when every
    ''' name sorts before it. For example, names Adams and Clark with txt "Baker" give 1.
    ''' </summary>
    Public Function GetInsertPosn(ByVal txt As String) As Integer

        GetInsertPosn = -1
        txt = txt.ToUpper
        For i As Integer = 0 To Count() - 1
            If String.Compare(Me(i).Student_Name, txt, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                GetInsertPosn = i
                Exit For
            ElseIf Me(i).Student_Name.ToUpper > txt Then
                GetInsertPosn = i
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' The fallback turns the grade into a Yr_Started_K value with Get_Yr_Started_K and queries on
    ''' that value.
    ''' </summary>
    Public Function InGrade(ByVal grd As Short) As StudLst
        Dim lst As New StudLst
        For i As Integer = 0 To Count() - 1
            If Me(i).Grade = grd Then lst.Add(Me(i))
        Next
        If lclRetrieveAsNeeded AndAlso lst.Count = 0 Then
            Dim stmt As String = "School_No = 999 And Student_Key <> 99900000 And " &
                    "Yr_Started_K = " & Get_Yr_Started_K(grd).ToString
            lst.Load_col(stmt)
        End If
        Return lst
    End Function

    ''' <summary>
    ''' stmt is a WHERE fragment joined with And after the fixed exclusion of key 99900000; an empty
    ''' stmt loads every other student. A stmt containing ORDER BY must end with it, and it replaces
    ''' the default name order. Rows whose built name is empty are skipped, and new items are
    ''' appended to any already held. Only MSAccess and SQLServer are read; other types raise an
    ''' error that goes to the handler. Returns the total count after loading.
    ''' </summary>
    Public Function Load_col(ByRef stmt As String) As Integer

        Dim dr As SqlDataReader = Nothing

        Try
            Dim sqlStr As String

            sqlStr = "SELECT Student_Key, Last_Name, First_Name, Middle_Initial,"
            sqlStr = sqlStr & " Yr_Started_K, Teacher_Key, Student_ID"
            sqlStr = sqlStr & " FROM Students (Nolock)"
            sqlStr = sqlStr & " Where Student_Key <> 99900000"
            If stmt.Trim.Length > 0 Then sqlStr = sqlStr & " And " & stmt
            If Not stmt.ToUpper.Contains("ORDER BY") Then
                sqlStr = sqlStr & " Order by Last_Name, First_Name, Middle_Initial"
            End If
            If dbaTrace Then logit.LogMulti("StudLst.Load_col: Select statement = " & sqlStr)
            dr = DB_Access.Run_SQL_Select(NA_Globals.DBType, sqlStr)
            Select Case NA_Globals.DBType
                Case DBTypes.MSAccess, DBTypes.SQLServer
                    If dr.HasRows Then
                        Do While dr.Read
                            Dim item As New StudItem
                            With item
                                .Student_Name =
                                Bld_Name(CatchNullC(dr, 1).Trim,
                                        CatchNullC(dr, 2).Trim, CatchNullC(dr, 3).Trim)
                                If .Student_Name.Length > 0 Then
                                    .Student_Key = CatchNullI(dr, 0)
                                    .Grade = Calc_Grade(CatchNullS(dr, 4))
                                    .Teacher_Key = CatchNullI(dr, 5)
                                    .Student_ID = CatchNullC(dr, 6)
                                    .IsSelected = False
                                    Add(item)
                                End If
                            End With
                        Loop
                    End If
                Case Else
                    Throw New PlatformNotSupportedException("Invalid database type")
            End Select
        Catch ex As Exception
            If DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogPerm,
                    235115, "Error loading student summary records from database.",
                    ex, "No remedy is available.",
                    "StudLst:Load_col") Then Throw
        Finally
            'Closing the connection closes the reader,
            '    but is a bad idea because the connection will not be re-useable.
            DB_Access.CloseDataReader(dr)
        End Try
        Return Me.Count()

    End Function
    Public Function SelectedItems() As StudLst
        Dim lst As New StudLst
        For i As Integer = 0 To Count() - 1
            If Me(i).IsSelected Then lst.Add(Me(i))
        Next
        Return lst
    End Function
    ''' <summary>
    ''' In memory, tchr -1 and grd -9 act as wildcards. In the fallback, grd -9 becomes an
    ''' always-true condition; otherwise rows with Yr_Started_K before 1970 match alongside the
    ''' grade's year. A positive tchr adds a teacher filter, e.g. tchr 12 gives "(Yr_Started_K &lt;
    ''' 1970 Or Yr_Started_K = y) And Teacher_Key IN(-1, 12)".
    ''' </summary>
    Public Function TeacherGrade(ByVal tchr As Integer, ByVal grd As Short) As StudLst
        Dim lst As New StudLst
        For i As Integer = 0 To Count() - 1
            If tchr = -1 OrElse Me(i).Teacher_Key = tchr Then
                If grd = -9 OrElse Me(i).Grade = grd Then lst.Add(Me(i))
            End If
        Next
        If lclRetrieveAsNeeded AndAlso lst.Count = 0 Then
            Dim stmt As String = "School_No = 999 And Student_Key <> 99900000 And"
            If grd = -9 Then
                stmt &= " (1 = 1"
            Else
                stmt &= " (Yr_Started_K < 1970 Or Yr_Started_K = " & Get_Yr_Started_K(grd).ToString
            End If
            If tchr > 0 Then
                stmt &= ") And Teacher_Key IN(-1, " & tchr.ToString & ")"
            Else
                stmt &= ")"
            End If
            lst.Load_col(stmt)
        End If
        Return lst
    End Function
#End Region
End Class
''' <summary>
''' Pairs a text with a number; ToString returns the text, so anything that formats the object shows
''' the text.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class TxtNum

#Region "init and properites"
    Private lclText As String = ""
    Private lclNumber As Integer = 0

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal txt As String, ByVal num As Integer)
        lclText = txt
        lclNumber = num
    End Sub
    Public Property Text As String
        Get
            Return lclText
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclText = ""
            Else
                lclText = Value
            End If
        End Set
    End Property
    Public Property Number As Integer
        Get
            Return lclNumber
        End Get
        Set(ByVal Value As Integer)
            If IsDBNull(Value) Then
                lclNumber = 0
            Else
                lclNumber = Value
            End If
        End Set
    End Property
#End Region

#Region "methods"
    Public Overrides Function ToString() As String
        Return Me.Text
    End Function
#End Region
End Class
