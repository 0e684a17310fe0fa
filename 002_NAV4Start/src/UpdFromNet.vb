Option Compare Text
Imports System.IO

Module UpdFromNet
   ''' <summary>
   ''' Logger used by Put2LogFile, which writes through it only when naTrace is True, so it must be
   ''' set before naTrace is turned on.
   ''' </summary>
   Public LogIt As Log2Ini = Nothing
   '---------------------------------------------------------------
   Public RunPgms As List(Of String)
   '---------------------------------------------------------------
   Public cur_dir As String = ""
   ''' <summary>
   ''' Destination folder for the update, set by Get_Updates from destPath. File names and "BackUp"
   ''' are appended to it directly, so it needs a trailing backslash.
   ''' </summary>
   Public NA_Dir As String = ""
   Public iniFile As String = ""
   Public AppPath_pgm As String = ""
   Public AppPath_data As String = ""
   '-----------------------------
   Public naTrace As Boolean = False
   ''' <summary>
   ''' Filled by Search_Files. Each even index holds the destination's full path, or an empty string
   ''' when no such file exists yet, and the following odd index holds the bare file name.
   ''' </summary>
   Public file_list As List(Of String) 'file path, file name pairs
   '---------------------------------------------------------------
   Public Function Backup_Files(ByRef rollback As String) As Boolean
      ' Walks the pairs in file_list. rollback has one character per list entry, and for a pair at
      ' x, the character at x becomes "1" once the existing file has been renamed to its name plus
      ' "_old", which RollBackFiles can later undo.
      Try
         '-------------------------------------------------------------------------------------
         If Not Directory.Exists(NA_Dir & "BackUp") Then
            Directory.CreateDirectory(NA_Dir & "BackUp")
            Put2LogFile("Backup_Files: Created backup directory.")
         End If
         '-------------------------------------------------------------------------------------
         Dim fn As String
         Dim rtn As Integer
         For x As Integer = 0 To file_list.Count - 2 Step 2
            fn = file_list.Item(x)
            ' An empty path means the file is new at the destination, so there is nothing to back
            ' up or rename.
            If fn.Length > 0 Then
               fn = My.Computer.FileSystem.GetName(fn)
               ' The old backup is removed first because Copy_Rpt does not overwrite; a result of
               ' 0 is taken as success.
               rtn = Kill_Rpt(NA_Dir & "BackUp\" & fn, True)
               If rtn = 0 Then
                  rtn = Copy_Rpt(NA_Dir & fn, NA_Dir & "BackUp\" & fn)
                  ' A missing current file still counts as backed up, via the code Copy_Rpt sets
                  ' for FileNotFoundException.
                  If rtn = 0 OrElse rtn = 235462 Then '235462=file_not_found
                     rtn = Kill_Rpt(NA_Dir & fn & "_old", True) 'in preparation for rename
                     If rtn = 0 Then
                        ' Renaming the current file away frees its name, so Replace_Files can copy
                        ' the new version there without overwriting.
                        rtn = Rename_Rpt(NA_Dir & fn, NA_Dir & fn & "_old")
                        If rtn = 0 Then 'successful
                           rollback = RepChar(rollback, x, "1"c)
                        Else
                           Put2LogFile("Backup_Files: Could not rename file '" & fn & "'.")
                           ' Any failure stops the loop at once, and the "1" marks already set
                           ' stay in place so the caller can undo them.
                           Return False
                        End If
                     Else
                        Put2LogFile("Backup_Files: Could not delete file '" & fn & "_old'.")
                        Return False
                     End If
                  Else
                     Put2LogFile("Backup_Files: Could not copy file '" & fn & "'.")
                     Return False
                  End If
               Else
                  Put2LogFile("Backup_Files: Could not delete file 'BackUp\" & fn & "'.")
                  Return False
               End If
            End If
         Next
         Return True
      Catch ex As Exception
         Put2LogFile("Backup_Files: Error - " & ex.Message)
      End Try
      Return False
   End Function
   '----------------------------------------------------------------
   Public Sub Get_Updates(ByVal srcPath As String, ByVal destPath As String)
      Try
         ' The steps run in order: find changed files, back them up, copy the new ones, and roll
         ' back if either middle step fails.
         If srcPath.Trim.Length = 0 Then
            Put2LogFile("Get_Updates: No Source directory provided.)")
            Exit Sub
         Else
            srcPath = EndDelim(srcPath)
         End If
         NA_Dir = destPath
         '-------------------------------------------------------------------------------------
         If srcPath.ToUpper = NA_Dir.ToUpper Then
            Put2LogFile("Get_Updates: Source and Destination directories are the same (" & srcPath & ")")
            Exit Sub
         Else
            Put2LogFile("Get_Updates: Start moving files from '" & srcPath & "' to '" & NA_Dir & "'.")
         End If
         '-------------------------------------------------------------------------------------
         If Not Search_Files(srcPath, False) Then
            Put2LogFile("Get_Updates: Exiting after 'Search_Files'.")
            Exit Sub
         End If
         '-------------------------------------------------------------------------------------
         Dim rollback As String = " ".PadLeft(file_list.Count, " "c)
         Dim ok_1 As Boolean = False
         If Backup_Files(rollback) Then
            SafeNativeMethods.Do_Events()
            Put2LogFile("Get_Updates: 'Backup_Files' completed successfully.")
            If Replace_Files(srcPath, rollback) Then
               SafeNativeMethods.Do_Events()
               Put2LogFile("Get_Updates: 'Replace_Files' completed successfully.")
               ok_1 = True
               SafeNativeMethods.Do_Events()
            End If
         End If
         '-------------------------------------------------------------------------------------
         If Not ok_1 Then
            If RollBackFiles(rollback) Then
               Put2LogFile("Get_Updates: Process failed; restored to previous version.")
            Else
               Put2LogFile("Get_Updates: Process failed; previous version not restored!")
            End If
         End If
      Catch ex As Exception
         Put2LogFile("Get_Updates: Error - " & ex.Message)
      End Try
   End Sub
   '----------------------------------------------------------------
   Public Function GetDataDir() As String
      Dim dataDir As String = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData
      ' The path is cut right after its "\Application Data" segment (17 characters) or, failing
      ' that, its "\AppData" segment (8 characters), and the application's folder name is
      ' appended.
      Dim ipos As Integer = dataDir.IndexOf("\Application Data")
      If ipos > -1 Then
         dataDir = dataDir.Substring(0, ipos + 17) & "\Nurse's Aide\"
      Else
         ipos = dataDir.IndexOf("\AppData")
         If ipos > -1 Then
            dataDir = dataDir.Substring(0, ipos + 8) & "\Nurse's Aide\"
            ' If the folder directly under AppData does not exist, the same folder under
            ' AppData\Roaming is used instead.
            If Not Directory.Exists(dataDir) Then dataDir = dataDir.Replace("\AppData\", "\AppData\Roaming\")
         End If
      End If
      If Not dataDir.EndsWith("\") Then dataDir &= "\"
      Return dataDir
   End Function
   '----------------------------------------------------------------
   Public Sub Put2LogFile(ByVal txt As String)
      ' Nothing is written unless naTrace is set, and empty text is never logged.
      If naTrace AndAlso txt.Length > 0 Then LogIt.LogMulti(txt)
   End Sub
   '----------------------------------------------------------------
   Public Function Replace_Files(ByRef srcPath As String, ByRef rollback As String) As Boolean
      Try
         '-------------------------------------------------------------------------------------
         Dim fn As String
         Dim rtn As Integer
         ' Visits only the odd entries of file_list, the bare names, so it also copies files that
         ' have no current version at the destination.
         For x As Integer = 1 To file_list.Count - 1 Step 2
            fn = file_list.Item(x)
            fn = My.Computer.FileSystem.GetName(fn)
            ' Names are appended to srcPath and NA_Dir directly. The destination name is free
            ' because Backup_Files renamed any existing file away.
            rtn = Copy_Rpt(srcPath & fn, NA_Dir & fn, True, False) 'don't do CD_Retry; file on network
            ' A source file that vanished since Search_Files still counts as done. Either way,
            ' position x is marked "2", so RollBackFiles will delete that name at the destination.
            If rtn = 0 OrElse rtn = 235462 Then '235462=file_not_found
               rollback = RepChar(rollback, x, "2"c)
               Put2LogFile("Replace_Files: Successfully copied file '" & fn & "'.")
            Else
               Put2LogFile("Replace_Files: Could not copy file '" & fn & "' (error=" & rtn.ToString & ").")
               Return False
            End If
         Next
         '-------------------------------------------------------------------------------------
         Return True
      Catch ex As Exception
         Put2LogFile("Replace_Files: Error - " & ex.Message)
      End Try
      Return False
   End Function
   '----------------------------------------------------------------
   Public Function RollBackFiles(ByRef rollback As String) As Boolean
      Try
         '-------------------------------------------------------------------------------------
         Dim fn As String
         Dim rtn As Integer
         Dim ok As Boolean = True
         ' For each pair, the even position's "1" means the original was renamed to "_old", and
         ' the odd position's "2" means a new copy was placed.
         For x As Integer = 0 To file_list.Count - 2 Step 2
            fn = file_list.Item(x + 1)
            '--------------------------------------------------------------
            If "2" = rollback.Substring(x + 1, 1) Then 'copied from net, so remove new version
               rtn = Kill_Rpt(NA_Dir & fn, True)
               If rtn = 0 AndAlso rollback.Substring(x, 1) = "1" Then 'successful, so rename backup to original
                  rtn = Rename_Rpt(NA_Dir & fn & "_old", NA_Dir & fn)
               End If
               ' Failures are recorded but the loop continues, so as many files as possible are
               ' restored before False is returned.
               If rtn <> 0 Then ok = False
            End If
            '--------------------------------------------------------------
            If rollback.Substring(x, 1) = "1" AndAlso rollback.Substring(x + 1, 1) <> "2" Then 'renamed current version to _old, so now rename to original
               rtn = Rename_Rpt(NA_Dir & fn & "_old", NA_Dir & fn)
               If rtn <> 0 Then ok = False
            End If
         Next
         '-------------------------------------------------------------------------------------
         Return ok
      Catch ex As Exception
         Put2LogFile("RollBackFiles: Error - " & ex.Message)
      End Try
      Return False
   End Function
   '----------------------------------------------------------------
   Public Function Search_Files(ByRef srcPath As String, ByVal updateAll As Boolean) As Boolean
      Try
         ' The list is recreated on every call, so no entries survive from a previous search.
         file_list = New List(Of String)
         '-----------------------------------------------------
         Dim fn As String
         Dim fn_d As String
         Dim ftm1, ftm2 As Date
         Dim flen1, flen2 As Long
         '-----------------------------------------------------
         Dim destExists As Boolean
         For Each fn_s As String In Directory.GetFiles(srcPath, "*.*", SearchOption.TopDirectoryOnly) 'read from Net
            fn = My.Computer.FileSystem.GetName(fn_s)
            ' Under Option Compare Text this match ignores case.
            If fn <> "Update_NAV4.exe" Then
               '-------------------------------------------------------------------------------------------------
               'don't replace Update_NAV4.exe; it won't work!
               If Not fn.ToUpper.EndsWith("_OLD") Then
                  If File.Exists(srcPath & fn) Then
                     ftm1 = File.GetLastWriteTime(srcPath & fn)
                     flen1 = New FileInfo(srcPath & fn).Length
                  Else
                     ftm1 = New Date(1980, 1, 1)
                     flen1 = 0
                  End If
                  destExists = False
                  fn_d = NA_Dir & fn
                  '-----------------------------------------------
                  If File.Exists(fn_d) Then
                     ' A zero-length destination keeps length 0 and destExists False, so updateAll
                     ' alone will not choose it. Any non-empty source still differs in length and
                     ' is added.
                     If My.Computer.FileSystem.GetFileInfo(fn_d).Length > 0 Then
                        ftm2 = File.GetLastWriteTime(fn_d)
                        flen2 = New FileInfo(fn_d).Length
                        destExists = True
                     Else
                        ftm2 = New Date(1980, 1, 1)
                        flen2 = 0
                     End If
                  Else
                     ' A missing destination is recorded with an empty path, which Backup_Files
                     ' reads as nothing to back up.
                     fn_d = ""
                     ftm2 = New Date(1980, 1, 1)
                     flen2 = 0
                     destExists = True
                  End If
                  '-----------------------------------------------
                  If (updateAll AndAlso destExists) OrElse (ftm1 > ftm2 OrElse flen1 <> flen2) Then
                     ' NA_WPF.xaml is added only when no file of that name is at the destination,
                     ' so an existing one is kept.
                     If fn <> "NA_WPF.xaml" OrElse fn_d.Length <= 0 Then
                        file_list.Add(fn_d)
                        file_list.Add(fn) 'really just the file name
                        If fn_d.Length > 0 Then
                           Put2LogFile("Search_Files: Add file '" & fn_d & "' to copy list.")
                        Else
                           Put2LogFile("Search_Files: Add file '" & fn & "' to copy list.")
                        End If
                     End If
                  End If
               End If
            End If
         Next 'fn_s
         '------------------------------------------------------------------------------------------------------------------------
      Catch ex As Exception
         Put2LogFile("Search_Files: Error - " & ex.Message)
         ' Clearing the list on error makes the function return False, so Get_Updates stops before
         ' touching any file.
         file_list.Clear()
      End Try
      '-----------------------------------------------------------------------------
      Return file_list.Count > 0
   End Function
   '----------------------------------------------------------------
End Module
