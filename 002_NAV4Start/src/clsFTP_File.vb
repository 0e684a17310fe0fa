Option Compare Text

Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>
''' Kind of a listing entry; clsFTP_File.DirectoryEntryTypes carries the same values.
''' </summary>
Public Enum FTP_FileType
    File
    Directory
End Enum

''' <summary>
''' One entry of an FTP LIST reply, in Unix ("ls -l") or IIS/DOS form.
''' </summary>
Public Class clsFTP_File

    Public Enum DirectoryEntryTypes
        File = FTP_FileType.File
        Directory = FTP_FileType.Directory
    End Enum

    ' -rw-r--r-- 1 owner group 5000 Dec 15 10:30 name   (the group column may be absent)
    Private Shared ReadOnly unixLine As New Regex("^([-dl])\S*\s+\d+\s+\S+\s+(?:\S+\s+)?(\d+)\s+(\w{3}\s+\d{1,2})\s+(\d{1,2}:\d{2}|\d{4})\s+(.+)$")
    ' 12-15-21  10:30AM       <DIR>          name   or   12-15-21  10:30AM    5000 name
    Private Shared ReadOnly dosLine As New Regex("^(\d{2}-\d{2}-\d{2,4}\s+\d{1,2}:\d{2}\s*[AP]M)\s+(<DIR>|\d+)\s+(.+)$", RegexOptions.IgnoreCase)

    Public ReadOnly Property Filename As String = ""
    Public ReadOnly Property Size As Long
    Public ReadOnly Property FileDateTime As Date
    Public ReadOnly Property FileType As DirectoryEntryTypes = DirectoryEntryTypes.File

    ''' <summary>
    ''' A line of neither form keeps the whole line as its name and Date.MinValue as its date.
    ''' </summary>
    Public Sub New(ByVal line As String, ByVal path As String)
        Dim inv As CultureInfo = CultureInfo.InvariantCulture
        Dim m As Match = unixLine.Match(line.Trim)

        If m.Success Then
            If m.Groups(1).Value = "d" Then _FileType = DirectoryEntryTypes.Directory
            _Size = CLng(m.Groups(2).Value)
            Dim dt As String = Regex.Replace(m.Groups(3).Value, "\s+", " ")
            If m.Groups(4).Value.Contains(":") Then
                ' No year: the latest such date that is not in the future
                _FileDateTime = Date.ParseExact(dt & " " & Date.Now.Year & " " & m.Groups(4).Value, "MMM d yyyy H:mm", inv)
                If _FileDateTime > Date.Now.AddDays(1) Then _FileDateTime = _FileDateTime.AddYears(-1)
            Else
                _FileDateTime = Date.ParseExact(dt & " " & m.Groups(4).Value, "MMM d yyyy", inv)
            End If
            _Filename = m.Groups(5).Value
            Exit Sub
        End If

        m = dosLine.Match(line.Trim)
        If m.Success Then
            _FileDateTime = Date.ParseExact(Regex.Replace(m.Groups(1).Value, "\s+", " ").ToUpper.Replace(" AM", "AM").Replace(" PM", "PM"),
                                            New String() {"MM-dd-yy h:mmtt", "MM-dd-yyyy h:mmtt"}, inv, DateTimeStyles.None)
            If m.Groups(2).Value = "<DIR>" Then
                _FileType = DirectoryEntryTypes.Directory
            Else
                _Size = CLng(m.Groups(2).Value)
            End If
            _Filename = m.Groups(3).Value
            Exit Sub
        End If

        _Filename = line.Trim
    End Sub

    ''' <summary>
    ''' The name's extension without the dot ("" for none).
    ''' </summary>
    Public ReadOnly Property Extension As String
        Get
            Return IO.Path.GetExtension(Filename).TrimStart("."c)
        End Get
    End Property

End Class
