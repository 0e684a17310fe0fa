Public Module SafeNativeMethods

    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String,
                                                                                                    ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer,
                                                                                                    ByVal lpFileName As String) As Integer

    'USE APICALLS ACROSS THE BOARD -- MORE RESPONSIVE
    Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String,
                                                                        ByVal lpString As String, ByVal lpFileName As String) As Integer

    Public Declare Function GetDriveType Lib "kernel32" Alias "GetDriveTypeA" (ByVal nDrive As String) As Integer

    ''' <summary>
    ''' Returns "Invalid" when the first character is not a letter. An empty argument falls back to
    ''' drive C, because "C" is appended before the first character is taken.
    ''' </summary>
    Public Function DetermineDriveType(drvLtr As String) As String

        Dim rv As String = (drvLtr & "C").Substring(0, 1).ToUpper

        If Not "ABCDEFGHIJKLMNOPQRSTUVWXYZ".Contains(rv) Then
            rv = "Invalid"
            Return rv
        End If

        Dim drv As String = rv & ":\"

        ' Any result other than 2 to 6 maps to "Unrecognized".
        Select Case GetDriveType(drv)
            Case 2
                rv = "Removable"
            Case 3
                rv = "Fixed"
            Case 4
                rv = "Remote"
            Case 5
                rv = "CD"
            Case 6
                rv = "RAM"
            Case Else
                rv = "Unrecognized"
        End Select

        Return rv
    End Function

    ''' <summary>
    ''' Lets the windows repaint and answer the user (a progress bar, a click on Exit) while long
    ''' work runs on their thread: the dispatcher runs the work waiting above Background priority,
    ''' then returns. Where no WPF application runs (a test run) there is nothing to pump.
    ''' </summary>
    Public Sub Do_Events()
        If Error_Handler.HasWpfApp() Then PumpDispatcher()
    End Sub

    ''' <summary>
    ''' An empty step queued at Background priority: waiting for it runs everything queued above it
    ''' (input, layout, rendering) first.
    ''' </summary>
    Private Sub PumpDispatcher()
        System.Windows.Threading.Dispatcher.CurrentDispatcher.Invoke(Sub() Exit Sub, System.Windows.Threading.DispatcherPriority.Background)
    End Sub

    Public Function Get_INI_Val(ByRef FileName As String, ByRef Section As String, ByRef Entry As String) As String
        Return Get_INI_Val(FileName, Section, Entry, "")
    End Function
    ''' <summary>
    ''' An empty FileName returns dflt without calling the API. The buffer holds 1024 characters, so
    ''' longer values come back cut short.
    ''' </summary>
    Public Function Get_INI_Val(FileName As String, Section As String, Entry As String, dflt As String) As String
        Dim rv As String = ""

        If FileName.Length = 0 Then
            Return dflt
        End If

        ' Off Windows there is no kernel32: the file is read directly, with the same results.
        If Not OperatingSystem.IsWindows() Then
            rv = Read_INI(FileName, Section, Entry)
            Return If(rv.Length > 0, rv, dflt)
        End If

        rv = Space(1024)

        Dim SizeOfBuf As Integer = rv.Length

        Dim RetVal As Integer = GetPrivateProfileString(Section, Entry, dflt, rv, SizeOfBuf, FileName)

        ' RetVal is the count of characters copied, so the Substring drops the space padding.
        ' PadRight only keeps Substring in range.
        If RetVal > 0 Then
            Return rv.PadRight(RetVal, " "c).Substring(0, RetVal)
        End If

        ' A zero count, from an empty value or a missing key with an empty default, returns dflt.
        Return dflt
    End Function

    ''' <summary>
    ''' Returns "" when the key or value is missing or the read fails. Only the exact text
    ''' "%UserProfile%" is expanded; any other variable in the value is returned as stored.
    ''' </summary>
    Public Function GetFolderPath(typ As String) As String
        Dim rv As String = ""
        Try
            Dim up As String = Environ("UserProfile")
            Dim key As Microsoft.Win32.RegistryKey = _
                Microsoft.Win32.Registry.CurrentUser.OpenSubKey( _
                "Software\Microsoft\Windows\CurrentVersion\Explorer\User Shell Folders\", False)

            If key IsNot Nothing Then
                rv = key.GetValue(typ, "").ToString()
                rv = rv.Replace("%UserProfile%", up)
                key.Close()
            End If

        Catch ex As Exception
            rv = ""
        End Try

        Return rv
    End Function

    ''' <summary>
    ''' An empty FileName is replaced with a fixed path. Because the parameter is ByRef, the
    ''' caller's variable changes too.
    ''' </summary>
    Public Function Set_INI_Val(ByRef FileName As String, ByRef Section As String, ByRef Entry As String, ByRef Value As String) As Integer
        If FileName.Length = 0 Then
            FileName = "C:\TempINI.INI"
        End If

        ' If profile file specified, write to the profile file 
        If Not OperatingSystem.IsWindows() Then Return Write_INI(FileName, Section, Entry, Value)
        Return WritePrivateProfileString(Section, Entry, Value, FileName)
    End Function

    ''' <summary>
    ''' Managed reading of an INI file, used off Windows: section and key names match in any case,
    ''' the value is trimmed and one pair of enclosing quotes is dropped. A missing file, section or
    ''' key gives "".
    ''' </summary>
    Private Function Read_INI(FileName As String, Section As String, Entry As String) As String
        If Not IO.File.Exists(FileName) Then Return ""
        Dim inSect As Boolean = False
        For Each ln As String In IO.File.ReadAllLines(FileName)
            Dim t As String = ln.Trim
            If t.StartsWith("[") AndAlso t.EndsWith("]") Then
                inSect = String.Equals(t.Substring(1, t.Length - 2).Trim, Section, StringComparison.OrdinalIgnoreCase)
            ElseIf inSect AndAlso t.IndexOf("="c) > 0 AndAlso
                   String.Equals(t.Substring(0, t.IndexOf("="c)).Trim, Entry, StringComparison.OrdinalIgnoreCase) Then
                t = t.Substring(t.IndexOf("="c) + 1).Trim
                If t.Length > 1 AndAlso t.StartsWith("""") AndAlso t.EndsWith("""") Then t = t.Substring(1, t.Length - 2)
                Return t
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Managed writing of an INI file, used off Windows: replaces the key's value in its section,
    ''' or adds the key (and the section) when missing. Returns 1 on success and 0 on failure, as
    ''' WritePrivateProfileString does.
    ''' </summary>
    Private Function Write_INI(FileName As String, Section As String, Entry As String, Value As String) As Integer
        Try
            Dim lines As New List(Of String)
            If IO.File.Exists(FileName) Then lines.AddRange(IO.File.ReadAllLines(FileName))
            Dim ins As Integer = -1
            For i As Integer = 0 To lines.Count - 1
                Dim t As String = lines(i).Trim
                If t.StartsWith("[") AndAlso t.EndsWith("]") Then
                    If ins >= 0 Then Exit For
                    If String.Equals(t.Substring(1, t.Length - 2).Trim, Section, StringComparison.OrdinalIgnoreCase) Then ins = i + 1
                ElseIf ins >= 0 AndAlso t.Length > 0 Then
                    ins = i + 1
                    If t.IndexOf("="c) > 0 AndAlso
                       String.Equals(t.Substring(0, t.IndexOf("="c)).Trim, Entry, StringComparison.OrdinalIgnoreCase) Then
                        lines(i) = Entry & "=" & Value
                        IO.File.WriteAllLines(FileName, lines)
                        Return 1
                    End If
                End If
            Next
            If ins < 0 Then
                lines.Add("[" & Section & "]")
                ins = lines.Count
            End If
            lines.Insert(ins, Entry & "=" & Value)
            IO.File.WriteAllLines(FileName, lines)
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

End Module
