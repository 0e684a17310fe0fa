' Keeps a list of trimmed strings in which AddFirst and AddLast allow no two equal items under
' case-insensitive text comparison: adding an item moves it to the front or to the end. The list
' can be loaded from and saved to either an INI file or a database Lists table. Every change sets
' HasBeenChanged, and the two Put methods write only while it is set and clear it after writing,
' so a list that is loaded and left alone is not rewritten. The INI pair uses a NumberOfEntries
' key plus zero-padded Item keys, and INI_Get reads back the same keys that INI_Put writes. The
' database pair goes through Ini_Data and DB_Access, using the dbtyp chosen through DBType.
Option Compare Text
Option Explicit On
Option Infer Off
Option Strict On

Imports NAV4_DBAcc

<System.Runtime.InteropServices.ComVisible(False)>
Friend Class clsOrderedList
    Inherits List(Of String)

#Region " Declarations "
    ''' <summary>
    ''' Set by every method that adds or removes an item and by the Modified setter. SQL_INI_Put and
    ''' INI_Put return True without writing while it is False, and reset it after writing.
    ''' </summary>
    Private HasBeenChanged As Boolean = False

    ''' <summary>
    ''' Passed as the database type to Ini_Data.Get_INI, DB_Access.Run_SQL_Cmd and
    ''' DB_Access.Put_to_Lists. The DBType setter keeps it to 1, 2, 4 or 8.
    ''' </summary>
    Private dbtyp As Short = 1
    Private db_name As String = ""
    ''' <summary>
    ''' INI file path used by INI_Get and INI_Put. It is set through IniFile, which trims it.
    ''' </summary>
    Private ini_name As String = ""
#End Region

#Region " Public Subs "
    ''' <summary>
    ''' Trims newitem, drops every existing equal item, then puts newitem at index 0, so a repeated
    ''' item moves to the front. Under Option Compare Text the match ignores case: with {"B", "a"},
    ''' AddFirst(" A ") gives {"A", "B"}.
    ''' </summary>
    Public Sub AddFirst(ByVal newitem As String)
        newitem = newitem.Trim()
        If Count() = 0 Then
            Add(newitem)
        Else
            RemoveMatches(newitem)
            If Count() = 0 Then
                Add(newitem)
            Else
                Insert(0, newitem)
            End If
        End If
        HasBeenChanged = True
    End Sub

    ''' <summary>
    ''' Works like AddFirst but places the item last: with {"a", "B"}, AddLast("A") gives {"B",
    ''' "A"}.
    ''' </summary>
    Public Sub AddLast(ByVal newitem As String)
        newitem = newitem.Trim()
        RemoveMatches(newitem)
        Add(newitem)
        HasBeenChanged = True
    End Sub

    Public Function Count() As Integer
        Return MyBase.Count
    End Function

    ''' <summary>
    ''' Returns the first index whose item equals MatchStr under Option Compare Text. Any item
    ''' longer than MatchStr is first passed through SharedFns.MaxLength with MatchStr's length.
    ''' Returns -1 when nothing matches or when MatchStr is empty after TrimStart.
    ''' </summary>
    Public Function GetIndex(ByVal MatchStr As String) As Integer
        MatchStr = MatchStr.TrimStart()
        Dim ndx1 As Integer
        Dim ndx, mln As Integer
        mln = MatchStr.Length
        ndx = -1    ' Default = NOT FOUND
        If mln > 0 Then
            Dim curItem As String
            For ndx1 = 0 To Count() - 1
                curItem = Me(ndx1)
                If curItem.Length > mln Then
                    curItem = SharedFns.MaxLength(curItem, mln)
                End If
                If MatchStr = curItem Then
                    ndx = ndx1
                    Exit For
                End If
            Next
        End If
        Return ndx
    End Function

    ''' <summary>
    ''' Replaces the combo box's items with this list's items, in list order.
    ''' </summary>
    Public Sub Load_cbo(ByRef cbo As System.Windows.Controls.ComboBox)
        cbo.Items.Clear()
        Dim lu As Integer
        For lu = 0 To Me.Count() - 1
            CntrlHelpers.Add_cbo_Item(cbo, Me(lu))
        Next
    End Sub

    ''' <summary>
    ''' Does nothing on an empty list, and leaves Modified unchanged in that case.
    ''' </summary>
    Public Sub RemoveLast()
        Dim ndx As Integer
        ndx = Count() - 1
        If ndx >= 0 Then
            RemoveAt(ndx)
            HasBeenChanged = True
        End If
    End Sub

    Public Sub RemoveMatches(ByVal MatchStr As String)
        MatchStr = MatchStr.TrimStart()
        ' Only leading spaces of MatchStr are removed, and each stored item is compared whole and
        ' case-insensitively. Modified is set only if something is removed.
        For index As Integer = Count() - 1 To 0 Step -1
            If MatchStr = Me(index) Then
                RemoveAt(index)     ' Reverse order assures all matches are removed
                HasBeenChanged = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Appends the Key_Value of each entry that Ini_Data.Get_INI loads for Section, through
    ''' AddLast, so repeats collapse and existing items are kept. Returns the number of entries
    ''' read, which can differ from Count when duplicates or earlier items exist; 0 means nothing
    ''' was read.
    ''' </summary>
    Public Function SQL_INI_Get(ByVal Section As String) As Integer
        Dim works As String
        Dim sections As New Ini_Data()
        Dim NmbrOfNames As Integer = sections.Get_INI(dbtyp, Section)
        If NmbrOfNames = 0 Then Return 0
        For index As Integer = 0 To NmbrOfNames - 1
            works = sections(index).Key_Value
            AddLast(works)
        Next
        Return NmbrOfNames
    End Function

    ''' <summary>
    ''' Reads NumberOfEntries as its absolute value mod 1000, with non-numeric text giving 0. It
    ''' then reads Item keys padded to the digit count of that number: 12 gives Item00 to Item11,
    ''' and 10 gives Item00 to Item09. Blank values are skipped and the rest go through AddLast.
    ''' Returns Count, which includes items already in the list.
    ''' </summary>
    Public Function INI_Get(ByVal Section As String) As Integer
        Dim works As String = SafeNativeMethods.Get_INI_Val(ini_name, Section, "NumberOfEntries", "0").Trim()
        Dim NmbrOfNames As Integer
        Dim PadLen As Integer
        If IsNumeric(works) Then
            NmbrOfNames = CInt(Math.Abs(Val(works)) Mod 1000)
            PadLen = NmbrOfNames
            If PadLen > 999 Then
                PadLen = 4
            ElseIf PadLen > 99 Then
                PadLen = 3
            ElseIf PadLen > 9 Then
                PadLen = 2
            Else
                PadLen = 1
            End If
        Else
            NmbrOfNames = 0
            PadLen = 1
        End If
        For index As Integer = 0 To NmbrOfNames - 1
            works = "Item" & index.ToString().PadLeft(PadLen, "0"c)
            works = SafeNativeMethods.Get_INI_Val(ini_name, Section, works, "").Trim
            If works.Length > 0 Then
                AddLast(works)
            End If
        Next

        Return Me.Count()
    End Function

    ''' <summary>
    ''' Writes at most 10 items.
    ''' </summary>
    Public Function SQL_INI_Put(ByVal Section As String) As Boolean
        Return SQL_INI_Put(Section, 10)
    End Function
    ''' <summary>
    ''' In one transaction, deletes the Lists rows for the current school and Section; the school is
    ''' School_No when it is 1 to 998, otherwise 999. It then writes the first lim items as
    ''' ListItem_ keys padded to the digit count of the number written: 12 items with lim 10 give
    ''' ListItem_00 to ListItem_09. Modified is cleared and the work committed. On any exception it
    ''' rolls back and errhdlr reports the problem; it then rethrows or returns False.
    ''' </summary>
    Public Function SQL_INI_Put(ByVal Section As String, ByRef lim As Integer) As Boolean
        If Not HasBeenChanged Then Return True  ' No update needed
        Dim LowItm, HghItm, min, max As Integer
        LowItm = 0
        HghItm = Count()
        Dim NmbrOfItms As Integer
        Section = Section.Trim()
        Dim SchoolNo As String
        Dim ItemKey As String
        Try
            DB_Access.Transaction("Begin")
            If DB_Access.School_No > 0 AndAlso DB_Access.School_No < 999 Then
                SchoolNo = DB_Access.School_No.ToString()
            Else
                SchoolNo = "999"
            End If
            ' SchoolNo is reused to hold the delete command, then each item value, then the error
            ' message.
            SchoolNo = "Delete from Lists Where School_No = " & SchoolNo
            SchoolNo = SchoolNo & " And Section_Name = " & GenDB.Prep_Fld(Section, 16S)
            DB_Access.Run_SQL_Cmd(dbtyp, SchoolNo)
            NmbrOfItms = HghItm - LowItm
            If NmbrOfItms > lim Then NmbrOfItms = lim
            max = NmbrOfItms
            If max > 999 Then
                min = 4
            ElseIf max > 99 Then
                min = 3
            ElseIf max > 9 Then
                min = 2
            Else
                min = 1
            End If
            For index As Integer = 0 To NmbrOfItms - 1
                SchoolNo = Me(LowItm + index)
                ItemKey = "ListItem_" & index.ToString().PadLeft(min, "0"c)
                DB_Access.Put_to_Lists(dbtyp, Section, ItemKey, SchoolNo)
            Next
            HasBeenChanged = False
            DB_Access.Transaction("Commit")
            Return True
        Catch ex As Exception
            DB_Access.Transaction("Rollback")

            SchoolNo = "Problem encountered trying to Update the list '" & Section & "'."
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Err_24Hours, 235472, SchoolNo, ex, _
                    "No remedy is available.", "clsOrderedList:SQL_INI_Put")
            If rethrow Then Throw
        End Try

        Return False
    End Function

    Public Function INI_Put(ByVal Section As String) As Boolean
        Return INI_Put(Section, 10)
    End Function

    ''' <summary>
    ''' Writes NumberOfEntries as the number of items written: at most lim, which is 10 through the
    ''' one-argument overload. Item keys follow, padded to that number's digit count, the same
    ''' scheme INI_Get reads back. Item keys left from a longer earlier write stay in the file but
    ''' fall outside NumberOfEntries, so INI_Get ignores them.
    ''' </summary>
    Public Function INI_Put(ByVal Section As String, ByVal lim As Short) As Boolean
        If Not HasBeenChanged Then
            Return True  ' No update needed
        End If
        Dim LowItm, HghItm As Integer
        LowItm = 0
        HghItm = Count()
        Section = Section.Trim()
        Dim index As Integer

        Dim NmbrOfItms As Integer = HghItm - LowItm
        If NmbrOfItms > lim Then NmbrOfItms = lim
        Dim PadLen As Integer
        PadLen = NmbrOfItms
        If PadLen > 999 Then
            PadLen = 4
        ElseIf PadLen > 99 Then
            PadLen = 3
        ElseIf PadLen > 9 Then
            PadLen = 2
        Else
            PadLen = 1
        End If
        SafeNativeMethods.Set_INI_Val(ini_name, Section, "NumberOfEntries", NmbrOfItms.ToString())
        For index = 0 To NmbrOfItms - 1
            Dim str As String = Me(LowItm + index)
            Dim PgmKey As String = "Item" & index.ToString().PadLeft(PadLen, "0"c)
            SafeNativeMethods.Set_INI_Val(ini_name, Section, PgmKey, str)
        Next

        HasBeenChanged = False
        Return True
    End Function

#End Region

#Region " Properties "
    ''' <summary>
    ''' Lets callers force or skip the next SQL_INI_Put or INI_Put write.
    ''' </summary>
    Public Property Modified() As Boolean
        Get
            Return HasBeenChanged
        End Get
        Set(ByVal newVal As Boolean)
            HasBeenChanged = newVal
        End Set
    End Property

    Public Property DBType() As Short
        Get
            Return dbtyp
        End Get
        Set(ByVal value As Short)
            ' Any value other than 1, 2, 4 or 8 is stored as 1, so DBType = 3 leaves dbtyp at 1.
            Select Case value
                Case 1, 2, 4, 8
                    'No Action Needed; keep legitimate value
                Case Else
                    value = 1 ' Bogus value!
            End Select
            dbtyp = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return db_name
        End Get
        Set(ByVal newVal As String)
            db_name = newVal.Trim()
        End Set
    End Property

    Public Property IniFile() As String
        Get
            Return ini_name
        End Get
        Set(ByVal newVal As String)
            ini_name = newVal.Trim()
        End Set
    End Property

#End Region

End Class
