Option Compare Text
Imports System.IO
Imports System.Windows

Module GenTools

   ''' <summary>
   ''' Carriage return plus line feed, used to break lines inside the error text shown to the user.
   ''' </summary>
   Public CRLF As String = Convert.ToChar(13) & Convert.ToChar(10)
   '----------------------------------------------------------------
   Public Function Copy_Rpt(ByVal from_fn As String, ByVal to_fn As String) As Integer
      ' The shortest overload shows errors in a message box and allows the CD staging retry.
      Return Copy_Rpt(from_fn, to_fn, True, True)
   End Function
   '-----------------------------------------------------------------------------------
   Public Function Copy_Rpt(ByVal from_fn As String, ByVal to_fn As String, _
                            ByVal verbose As Boolean) As Integer
      Return Copy_Rpt(from_fn, to_fn, verbose, True)
   End Function
   '-----------------------------------------------------------------------------------
   Public Function Copy_Rpt(ByVal from_fn As String, ByVal to_fn As String, _
                            ByVal verbose As Boolean, ByVal CD_retry As Boolean) As Integer
      ' A return code of 0 means the copy succeeded. Each catch below sets its own nonzero code,
      ' so callers can test for one specific failure, as the update code does with 235462 for a
      ' missing source.
      Dim rtn As Integer = 0
      Dim Uerr As String = ""
      Try
         ' The message is built before copying and holds an XXX placeholder, so each catch only
         ' has to substitute its own reason.
         Uerr = "Could not copy file '" & from_fn & "'" & CRLF & _
                "    to '" & to_fn & "'." & CRLF & CRLF
         '-----------------------------------------------------------------
         Uerr &= "Error: XXX" & CRLF
         Uerr &= CRLF & CRLF & "Task will not complete!"
         '-----------------------------------------------------------------
         File.Copy(from_fn, to_fn)
      Catch ex As FileNotFoundException
         rtn = 235462
         Uerr = Uerr.Replace("XXX", "Source file not found")
         If verbose Then CopyErrBox(Uerr)
      Catch ex As DirectoryNotFoundException
         rtn = 235463
         Uerr = Uerr.Replace("XXX", "Directory not found")
         If verbose Then CopyErrBox(Uerr)
      Catch ex As DriveNotFoundException
         ' A missing drive is retried at most once, because the retry passes CD_retry as False.
         ' Paths of three characters or fewer, such as "E:\", are never retried.
         If CD_retry AndAlso to_fn.Length > 3 Then
            ' 235466 marks a missing drive that was eligible for the retry but was not a CD drive.
            rtn = 235466
            ' For a drive-letter path on a CD drive, the file goes into the per-user CD Burning
            ' staging folder instead, keeping the part below the root. For example, "E:\rpt\a.txt"
            ' becomes that folder plus "rpt\a.txt", and the retry's own code is returned.
            If to_fn.Substring(1, 1) = ":" AndAlso "CD" = SafeNativeMethods.DetermineDriveType(to_fn) Then
               Dim cdp As String = SafeNativeMethods.GetFolderPath("Local AppData").Trim
               If Not cdp.EndsWith("\") Then cdp &= "\"
               cdp &= "Microsoft\CD Burning\"
               Return Copy_Rpt(from_fn, cdp & to_fn.Substring(3), verbose, False)
            End If
            Uerr = Uerr.Replace("XXX", "Drive not found")
            If verbose Then CopyErrBox(Uerr)
         Else
            ' 235464 marks a missing drive when no retry was allowed.
            rtn = 235464
            Uerr = Uerr.Replace("XXX", "Drive not found")
            If verbose Then CopyErrBox(Uerr)
         End If
      Catch ex As Exception
         ' Any other failure returns 235465 with the framework message in place of XXX. This
         ' includes a destination that already exists, since File.Copy is not told to overwrite.
         rtn = 235465
         Uerr = Uerr.Replace("XXX", ex.Message)
         If verbose Then CopyErrBox(Uerr)
      End Try
      Return rtn
   End Function
   '----------------------------------------------------------------
   ' Shown from its own method, so that Copy_Rpt also runs where WPF is absent (the tests).
   Private Sub CopyErrBox(ByVal Uerr As String)
      MessageBox.Show(Uerr, "Error Copying File(s)", MessageBoxButton.OK, MessageBoxImage.Error, MessageBoxResult.OK)
   End Sub
   '----------------------------------------------------------------
   Public Function Delay(ByRef secs As Double) As Double
      Dim StartTime As DateTime = DateTime.Now
      StartTime = DateTime.Now
      ' The value is negative so the loop can compare against EndTime shifted back. For secs =
      ' 0.5, millisecs is -500, and the loop runs until more than 500 ms have passed since
      ' StartTime.
      Dim millisecs As Integer = -CInt(secs * 1000)
      Dim EndTime As DateTime
      '-----------------------------------------------------------
      Do
         SafeNativeMethods.Do_Events()
         EndTime = DateTime.Now
      Loop While StartTime >= EndTime.AddMilliseconds(millisecs)
      ' Returns the seconds actually waited, which slightly exceeds secs because the loop exits
      ' only on the first pass past the limit. Although secs is ByRef, it is left unchanged.
      Return EndTime.Subtract(StartTime).TotalMilliseconds * 0.001
   End Function
   '----------------------------------------------------------------
   Public Function Get_Form_Index(ByVal frm_id As String) As Integer
      Return Get_Form_Index(frm_id, 0)
   End Function
   '----------------------------------------------------------------
   Public Function Get_Form_Index(ByVal frm_id As String, ByVal prop As Integer) As Integer
      ' Holds the position of the first matching window in Application.Current.Windows, or -1 when
      ' frm_id is empty or nothing matches.
      Dim rtn As Integer = -1
      Dim name As String
      Dim idLen As Integer = frm_id.Length
      If idLen > 0 Then
         For i As Integer = 0 To Application.Current.Windows.Count - 1
            ' prop 0 and any unknown value compare the window's class name; prop 1 compares its
            ' title.
            Select Case prop
               Case 0
                  name = Application.Current.Windows.Item(i).GetType.Name
               Case 1
                  name = Application.Current.Windows.Item(i).Title
               Case Else
                  name = Application.Current.Windows.Item(i).GetType.Name
            End Select
            ' Titles match by prefix: a title longer than frm_id is cut to that length, so "Main"
            ' finds a window titled "Main - Report". Under Option Compare Text the comparison also
            ' ignores case.
            If name.Length > idLen AndAlso prop = 1 Then name = name.Substring(0, idLen)
            If name = frm_id Then
               rtn = i
               Exit For
            End If
         Next
      End If
      '---------------------------------------------------
      Return rtn
   End Function
   '----------------------------------------------------------------
   Public Function ReadFile(ByRef FN As String) As String()
      Try
         ' A missing file yields an empty array rather than an error, so callers can loop over the
         ' result without checking first.
         If Not File.Exists(FN) Then Return New String() {}
         Return File.ReadAllLines(FN)
      Catch ex As Exception
         Return New String(0) {}
      End Try
   End Function
   '----------------------------------------------------------------
   Public Function Rename_Rpt(ByVal from_fn As String, ByVal to_fn As String) As Integer
      Return Rename_Rpt(from_fn, to_fn, True)
   End Function
   '----------------------------------------------------------------
   Public Function Rename_Rpt(ByVal from_fn As String, ByVal to_fn As String, ByVal verbose As Boolean) As Integer
      Dim rtn As Integer = 0
      Try
         ' An existing destination is replaced in place, and its previous contents are kept as
         ' to_fn plus "_bu". The True argument tells File.Replace to ignore metadata errors.
         If File.Exists(to_fn) Then
            File.Replace(from_fn, to_fn, to_fn & "_bu", True)
         Else
            ' Otherwise the file is moved; a missing source or a failed move ends in the catch.
            File.Move(from_fn, to_fn)
         End If
      Catch ex As Exception
         If verbose Then
            Dim Uerr As String = "Could not rename file '" & from_fn & "'" & _
                              CRLF & "    to '" & to_fn & "'." & CRLF & CRLF
            Uerr &= "Error: " & ex.Message & CRLF & CRLF & "Program will abort."
            ShowMsg(Uerr, "Error Renaming File")
         End If
         ' Callers get only 0 or -1 here, unlike the distinct codes from Copy_Rpt.
         rtn = -1
      End Try
      Return rtn
   End Function
   '----------------------------------------------------------------
   Public Function Replace_Rpt(ByVal old_fn As String, ByVal new_fn As String) As Integer
      Return Replace_Rpt(old_fn, new_fn, True)
   End Function
   '----------------------------------------------------------------
   Public Function Replace_Rpt(ByVal old_fn As String, ByVal new_fn As String, ByVal verbose As Boolean) As Integer
      Dim rtn As Integer = 0
      Dim newFN As String = ""
      Try
         ' When old_fn does not exist, nothing is done and 0 is returned, so new_fn is not copied
         ' in its place.
         If File.Exists(old_fn) Then
            ' The current file is renamed aside first because Copy_Rpt will not overwrite an
            ' existing target; this frees old_fn for the copy.
            newFN = old_fn & "_old"
            rtn = Rename_Rpt(old_fn, newFN, verbose)
            If rtn = 0 Then
               rtn = Copy_Rpt(new_fn, old_fn, verbose)
               If rtn = 0 Then
                  ' The renamed original is deleted only after the copy has succeeded.
                  Kill_Rpt(newFN, Not verbose)
               Else 'copy failed; rename back
                  ' On a failed copy the original is renamed back, and the copy's error code
                  ' remains the return value.
                  Rename_Rpt(newFN, old_fn, verbose)
               End If
            End If
         End If
      Catch ex As Exception
         If verbose Then
            Dim Uerr As String = "Could not replace file '" & old_fn & "'" & _
                              CRLF & "    to '" & new_fn & "'." & CRLF & CRLF
            Uerr &= "Error: " & ex.Message & CRLF & CRLF & "Program will abort."
            ShowMsg(Uerr, "Error Replacing File")
         End If
         rtn = -1
      End Try
      Return rtn
   End Function
   '----------------------------------------------------------------
End Module
