' Writes timestamped log text as key/value entries into an INI file through
' SafeNativeMethods.Set_INI_Val. The section defaults to the time the object was created, and each
' call takes the next number from a shared counter to build keys Entry_1, Entry_2 and so on.
' LogNext writes one entry per call. LogMulti writes one entry per line, adding a letter suffix to
' the key. All failures are swallowed, so logging never raises an error to the caller.
Imports System.Runtime.InteropServices

<ComVisible(False)> _
Public Class Log2Ini
    Private cur_FileName As String = "C:\TempIni.ini"
    Private cur_Section As String = Date.Now.ToString("yyyy/MM/dd HH:mm:ss")
    ''' <summary>
    ''' Shared by LogMulti and LogNext, so the entry numbers keep rising across both methods within
    ''' one instance.
    ''' </summary>
    Private nxt_Entry As Integer = 1
    Public Sub LogMulti(txtEntry As String)
        Try
            Dim EntryName As String = "Entry_" & nxt_Entry.ToString
            nxt_Entry += 1

            Dim timeText As String = "[" & Date.Now.ToString("yyyy/MM/dd HH:mm:ss") & "]"
            ' Text without StartDB.CRLF is written as a single entry with no letter suffix.
            If Not txtEntry.Contains(StartDB.CRLF) Then
                LogEntry(EntryName, timeText & txtEntry)
                Return
            End If

            ' The 52 letters give each line of one call its own key; with nxt_Entry 3, "a" CRLF
            ' "b" becomes Entry_3A and Entry_3B.
            Dim chrsEntry As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz"

            txtEntry = txtEntry.Replace(Chr(10), "")
            Dim linesPart As String() = txtEntry.Split(Chr(13))
            Dim idxPart As Integer
            For idxPart = linesPart.GetLowerBound(0) To linesPart.GetUpperBound(0)
                Dim EntryName1 As String = EntryName & chrsEntry.Substring(idxPart, 1)
                LogEntry(EntryName1, timeText & linesPart(idxPart))
                ' The loop stops after index 51, the last letter, so at most 52 lines are written
                ' and the Substring call stays in range.
                If idxPart > 50 Then Exit For
            Next

        Catch ex As Exception

        End Try
    End Sub

    Public Property FileName As String
        Get
            Return cur_FileName
        End Get
        Set(value As String)
            ' An empty name restores the default path.
            If value.Length = 0 Then
                cur_FileName = "C:\TempINI.INI"
                Return
            End If
            cur_FileName = value
        End Set
    End Property
    Public Property Section As String
        Get
            Return cur_Section
        End Get
        Set(value As String)
            cur_Section = value
        End Set
    End Property
    Public Sub LogEntry(ByRef EntryName As String, ByRef txtEntry As String)
        Try
            SafeNativeMethods.Set_INI_Val(cur_FileName, cur_Section, EntryName, txtEntry)
        Catch ex As Exception
        End Try
    End Sub
    Public Sub LogNext(txtEntry As String)
        Try
            Dim EntryName As String = "Entry_" & nxt_Entry.ToString
            nxt_Entry += 1

            Dim timeText As String = "[" & Date.Now.ToString("yyyy/MM/dd HH:mm:ss") & "]"
            LogEntry(EntryName, timeText & txtEntry)
        Catch ex As Exception

        End Try
    End Sub


End Class
