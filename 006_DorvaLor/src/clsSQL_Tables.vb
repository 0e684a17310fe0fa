Option Compare Text

Partial Public Class clsSQL_Tables
    Private lclTableList As System.Collections.Generic.List(Of String)
    '
    Public Sub New()
        ' Initialize all of the tables and joins
        lclTableList = Get_Table_List()
    End Sub

#Region "Build SQL From Clause"
    Private Sub AddOrOrder(ByRef tblList As System.Collections.ObjectModel.Collection(Of String))
        ' ---------------------------------------------------------------
        ' Date          :   06/29/2022                      Ticket Number:
        '
        ' Purpose       :   Add or move the linking tables so they come
        '                   before the tables that depend on them.
        ' ---------------------------------------------------------------
        Dim visitI As Integer = tblList.IndexOf("MedGeneral")
        Dim visitM As Integer = tblList.IndexOf("MedDoses")
        Dim visitT As Integer = tblList.IndexOf("MedTrack")
        If visitM >= 0 OrElse visitT >= 0 Then
            ' A missing table gets 1000 so it never wins the earliest-position comparison; at
            ' least one of the two is present, so the result is always a real index.
            If visitM < 0 Then visitM = 1000
            If visitT < 0 Then visitT = 1000
            ' Keep the earlier of the two positions, so MedGeneral lands before whichever
            ' dependent table appears first.
            If visitM >= visitT Then visitM = visitT
            If visitI < 0 Then
                tblList.Insert(visitM, "MedGeneral")
            ElseIf visitI > visitM Then
                ' Removing first is safe because MedGeneral sits after the target, so the target
                ' index does not shift.
                tblList.RemoveAt(visitI)
                tblList.Insert(visitM, "MedGeneral")
            End If
        End If
        '
        visitI = tblList.IndexOf("Visit_Log")
        visitM = tblList.IndexOf("Visit_Meds")
        visitT = tblList.IndexOf("Visit_Procs")
        Dim visitS As Integer = tblList.IndexOf("Visit_Special")
        Dim visitA As Integer = tblList.IndexOf("Visit_ImpAssess")
        If visitM >= 0 OrElse visitT >= 0 OrElse visitS >= 0 OrElse visitA >= 0 Then
            ' Note: Visit_Log Is the first table in the visit linkage chain
            If visitM < 0 Then visitM = 1000
            If visitT < 0 Then visitT = 1000
            If visitS < 0 Then visitS = 1000
            If visitA < 0 Then visitA = 1000
            ' Choose the smallest position among the four visit tables; MedGeneral's 1000 rule
            ' applies the same way here.
            If visitM >= visitT OrElse visitM >= visitS OrElse visitM >= visitA Then
                If visitT < visitM AndAlso visitT < visitS AndAlso visitT < visitA Then
                    visitM = visitT
                ElseIf visitS < visitA Then
                    visitM = visitS
                Else
                    visitM = visitA
                End If
            End If
            ' Inserting at the earliest dependent's index pushes that table and the rest one place
            ' to the right.
            If visitI < 0 Then
                tblList.Insert(visitM, "Visit_Log")
            ElseIf visitI > visitM Then
                tblList.RemoveAt(visitI)
                tblList.Insert(visitM, "Visit_Log")
            End If
        End If
        '
        ' move AlertGeneral item to before AlertNotes
        visitM = tblList.IndexOf("AlertNotes")
        ' AlertGeneral is only added or moved when AlertNotes is in the list.
        If visitM >= 0 Then
            visitI = tblList.IndexOf("AlertGeneral")
            If visitI < 0 Then
                tblList.Insert(visitM, "AlertGeneral")
            ElseIf visitI > visitM Then
                tblList.RemoveAt(visitI)
                tblList.Insert(visitM, "AlertGeneral")
            End If
        End If
        Return
    End Sub

    Public Function Build_SQL_FromClause(ByVal mainTbl As String) As String
        ' ---------------------------------------------------------------
        ' Date          :   06/29/2022                      Ticket Number:
        '
        ' Purpose       :   Build the SQL From clause for a single table.
        ' ---------------------------------------------------------------
        '
        Dim tblList As New System.Collections.ObjectModel.Collection(Of String)
        ' A Nothing argument throws here; only a blank or whitespace name returns an empty clause.
        If mainTbl.Trim.Length = 0 Then
            Return ""
        Else
            tblList.Add(mainTbl)
            Return Build_SQL_FromClause(tblList)
        End If
    End Function

    Public Function Build_SQL_FromClause(ByVal tblList As System.Collections.ObjectModel.Collection(Of String)) As String
        ' ---------------------------------------------------------------
        ' Date          :   06/29/2022                      Ticket Number:
        '
        ' Purpose       :   Build the SQL From clause for a list of tables.
        ' ---------------------------------------------------------------
        '
        Dim SQLFrom As String = ""
        If tblList.Count = 0 Then
            Return ""
        Else
            tblList = Get_Tables_Needed(tblList)
        End If
        Dim i As Integer
        Select Case tblList.Count
            Case 0
                Return ""
            Case 1
                ' A single table needs no join; (NoLock) is the SQL Server hint that reads without
                ' shared locks.
                Return "From " & tblList.Item(0) & " As " & Share_Rpts.Table_Abbr(tblList.Item(0)) & " (NoLock)"
            Case Else
                SQLFrom = "From "
                ' Entries are read in pairs: i and i + 1 feed one join clause.
                For i = 0 To tblList.Count - 2 Step 2
                    If i = 0 Then
                        SQLFrom = SQLFrom & tblList.Item(i) & " As " & Share_Rpts.Table_Abbr(tblList.Item(i)) & " (NoLock) "
                        ' The first pair passes its tables to Get_Join_Clause in reverse order.
                        SQLFrom = SQLFrom & Get_Join_Clause(tblList.Item(i + 1), tblList.Item(i))
                    Else
                        ' Each later join starts on its own line.
                        SQLFrom = SQLFrom & RptStuf.CRLF
                        SQLFrom = SQLFrom & Get_Join_Clause(tblList.Item(i), tblList.Item(i + 1))
                    End If
                Next
                Return SQLFrom
        End Select
    End Function

    Public Function canJoinTables(ByVal tblLeft As String, ByVal tblRight As String) As Boolean
        '--------------------------------------------------------------------------------------
        ' Date Created:  02/08/18
        '
        ' Purpose     :  Determine if the two tables can join
        '--------------------------------------------------------------------------------------
        Return (0 < Get_Join_Clause(tblLeft, tblRight).Length)
    End Function

    Private Function Find_LinkingTable(ByVal searchTbl As String, ByRef tblList As System.Collections.ObjectModel.Collection(Of String)) As String
        ' --------------------------------------------------------------------------------
        ' Date          :
        '
        ' Purpose       :   Function to build SQL From Clause.
        '                   Given two tables, the search table is in one and the
        '                       other into the From clause must have a table
        '                       in the search table's join chain
        ' INPUT         :   Search table
        '                   Collection of all tables, any one of which may or may not
        '                       be in the search table's join chain.
        ' RETURNS       :   First table that is in the searched table's join chain;
        '                       this table is the linking table into the FROM statement 
        '                       or an empty string is none are in the chain.
        ' --------------------------------------------------------------------------------
        For i As Integer = 0 To tblList.Count - 1
            ' Under Option Compare Text this comparison ignores case.
            If searchTbl <> tblList.Item(i) Then
                Dim fndTbl As String = Get_LinkingTable(searchTbl, tblList.Item(i))
                If fndTbl.Length > 0 Then
                    ' The first match wins, so list order decides which linking table is used.
                    Return fndTbl
                End If
            End If

        Next
        Return ""
    End Function
#End Region

End Class
