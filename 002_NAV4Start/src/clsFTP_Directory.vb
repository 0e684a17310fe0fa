' Holds the entries of one FTP directory listing as a list of clsFTP_File objects and lets callers
' filter, look up and sort them. A listing string is split into lines, and each non-blank line is
' parsed by clsFTP_File together with the directory path. Option Compare Text makes every =
' comparison of strings here case-insensitive, so extension filters and file name lookups ignore
' case. Sort builds one string key per entry, has SharedFns.Sort_strs order them, then rebuilds
' the list in that order.
Option Compare Text

Public Class clsFTP_Directory
    Inherits List(Of clsFTP_File)

    Private Const slash As Char = "/"c

    Public Sub New()
    End Sub

    Public Sub New(ByVal dir As String, ByVal path As String)
        ' Line feeds are removed and carriage returns split the text, so CRLF and CR-only listings
        ' both give one entry per line, while an LF-only listing ends up as a single line.
        Dim ary As String() = dir.Replace(Convert.ToChar(10), "").Split(Convert.ToChar(13))

        For Each curLine As String In ary
            If curLine.Trim.Length > 0 Then Me.Add(New clsFTP_File(curLine, path))
        Next
    End Sub

    ''' <summary>
    ''' Return Files with the given extension
    ''' </summary>
    ''' <returns>Files with given ext</returns>
    ''' <remarks>Extension without dot ("bmp")</remarks>
    Public Function GetFiles(ByVal ext As String) As clsFTP_Directory
        Return Me.GetFileOrDir(clsFTP_File.DirectoryEntryTypes.File, ext)
    End Function

    ''' <summary>
    ''' Return all files in Directory
    ''' </summary>
    ''' <returns>All Files in Directory</returns>
    Public Function GetFiles() As clsFTP_Directory
        Return GetFiles("")
    End Function

    Public Function GetDirectories() As clsFTP_Directory
        Return Me.GetFileOrDir(clsFTP_File.DirectoryEntryTypes.Directory)
    End Function


    Private Function GetFileOrDir(ByVal type As clsFTP_File.DirectoryEntryTypes, ByVal ext As String) As clsFTP_Directory
        Dim lst As New clsFTP_Directory

        For Each ftpFile As clsFTP_File In Me
            If ftpFile.FileType = type Then
                ' An empty extension means no filter, so every entry of the requested type is
                ' returned.
                If ext = "" Then
                    lst.Add(ftpFile)
                ElseIf ext = ftpFile.Extension Then
                    lst.Add(ftpFile)
                End If
            End If
        Next
        Return lst
    End Function


    Private Function GetFileOrDir(ByVal type As clsFTP_File.DirectoryEntryTypes) As clsFTP_Directory
        Return Me.GetFileOrDir(type, "")
    End Function

    Public Function GetIndex(fn As String) As Integer
        For i = 0 To Me.Count - 1
            ' Returns the first matching position, or -1 when no entry has that name.
            If Me.Item(i).Filename = fn Then Return i
        Next
        Return -1
    End Function

    Public Function FileExists(ByVal filename As String) As Boolean
        For Each ftpFile As clsFTP_File In Me
            If ftpFile.Filename = filename Then Return True
        Next
        Return False
    End Function

    Public Shared Function GetParentDirectory(ByVal dir As String) As String
        ' The trailing slash is trimmed first, so "/a/b/" and "/a/b" both give "/a". A top-level
        ' path like "/a" gives index 0 and throws, as does a name with no slash.
        Dim tmp As String = dir.TrimEnd(slash)
        Dim i As Integer = tmp.LastIndexOf(slash)
        If i > 0 Then
            Return tmp.Substring(0, i)
        Else
            Throw New ApplicationException("No parent for root")
        End If
    End Function


    Public Sub Sort()
        Sort(0, 1)
    End Sub


    Public Sub Sort(ByVal fld As Integer)
        Sort(fld, 1)
    End Sub

    Public Sub Sort(ByVal fld As Integer, ByVal ordr As Integer)
        Dim n As Integer = Me.Count - 1

        ' With zero or one entry there is nothing to order.
        If n < 1 Then Exit Sub

        Dim vals(n) As String
        Dim inds(n) As Integer
        Dim val As String

        'assign values to array for sort   
        For i As Integer = 0 To n
            Select Case fld
                Case 0
                    val = Me.Item(i).Filename.ToUpper

                    'this ensures all directories appear before  
                    ' files, when sorting by Filename  
                    If Me.Item(i).FileType = clsFTP_File.DirectoryEntryTypes.Directory Then
                        val = " " & val
                    End If


                Case 1
                    ' Zero-padding to ten digits makes string order follow numeric order, so 42
                    ' becomes "0000000042" and sorts before 1000 as "0000001000".
                    val = Me.Item(i).Size.ToString("0000000000")
                Case 2
                    ' Year-first digits make string order match time order.
                    val = Me.Item(i).FileDateTime.ToString("yyyyMMddHHmmss")
                Case 3
                    If Me.Item(i).FileType = clsFTP_File.DirectoryEntryTypes.Directory Then
                        val = "0"
                    Else
                        val = "1"
                    End If
                Case Else
                    ' An unknown field number gives every entry the same key, so their order rests
                    ' on Sort_strs alone.
                    val = " "
            End Select
            vals(i) = val

        Next

        'do sort    and store index results in inds  
        SharedFns.Sort_strs(vals, inds)

        Dim clsFTP_Dir As New clsFTP_Directory
        ' An ordr of 1 sorts ascending, and any other value reverses the sorted order.
        If ordr = 1 Then   'ascending  
            For i As Integer = 0 To n
                clsFTP_Dir.Add(Me.Item(inds(i)))
            Next
        Else              'descending  
            For i As Integer = n To 0 Step -1
                clsFTP_Dir.Add(Me.Item(inds(i)))
            Next
        End If


        ' The new order is collected in a separate list first because the loop above reads entries
        ' of Me by their old indexes; the list is cleared and refilled only once that copy is
        ' complete.
        Me.Clear()
        For i As Integer = 0 To n
            Me.Add(clsFTP_Dir.Item(i))
        Next
        clsFTP_Dir = Nothing


    End Sub

End Class
