Option Compare Text

Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Media
Imports NAV4_DBAcc
Imports DorvaLor

<System.Runtime.InteropServices.ComVisible(False)>
Module GenTools

    ''' <summary>Date_Chk's check flags: odd checks a date, even a time; MDY4 is a date written M/dd/yyyy.</summary>
    Public Enum chkDate As Short
        MDY4 = 1
    End Enum

#Region "Code for Check for Open Forms"

    ''' <summary>
    ''' True when a window is open whose class is not named in excepts.
    ''' </summary>
    Public Function Chk4OpenForms(ByRef excepts As Collection(Of String)) As Boolean
        For Each w As Window In Application.Current.Windows
            If Not excepts.Contains(w.GetType.Name) Then Return True
        Next
        Return False
    End Function

#End Region

#Region "Code for Non-Standard Fields"

    ''' <summary>
    ''' True when the program's settings (the Lists parameters) define the optional field keyName.
    ''' </summary>
    Public Function Non_Std_Field_Present(ByRef params As clsListParams, ByVal keyName As String) As Boolean
        If params Is Nothing Then Return False
        Return params.Exists(Function(p) p.Key_Name = keyName)
    End Function

    ''' <summary>
    ''' True when the database's tables are of generation minTables or later, so that they hold
    ''' the optional field fieldName (NA_Globals.DBTables).
    ''' </summary>
    Public Function Use_Non_Std_Field(ByVal fieldName As String, ByVal dbTables As Short, ByVal minTables As Short) As Boolean
        Return dbTables >= minTables
    End Function

#End Region

#Region "Code for Manipulation of Files"

    ''' <summary>
    ''' Deletes identifed file.
    ''' </summary>
    ''' <param name="fn">The identified file (name-ext).</param>
    ''' <returns>0 if successful - 235465 if not</returns>
    ''' <remarks></remarks>
    Public Function Delete_Rpt(fn As String) As Integer
        Return Delete_Rpt(fn, True, True)
    End Function

    ''' <summary>
    ''' Deletes identified file
    ''' </summary>
    ''' <param name="fn">The identified file (name-ext).</param>
    ''' <param name="verbose">(optional) When true a message will be forthcoming. Default = true</param>
    ''' <returns>0 if successful - 235465 if not</returns>
    ''' <remarks></remarks>
    Public Function Delete_Rpt(fn As String, verbose As Boolean) As Integer
        Return Delete_Rpt(fn, verbose, True)
    End Function

    ''' <summary>
    ''' Deletes identified file
    ''' </summary>
    ''' <param name="fn">The identified file (name-ext).</param>
    ''' <param name="verbose">When true a message will be forthcoming. Default = true.</param>
    ''' <param name="CD_retry">(optional) When true will retry the delete operation in case deleting from CD and failing. Default = true</param>
    ''' <returns>0 if successful - 235465 else upon failure</returns>
    ''' <remarks></remarks>
    Public Function Delete_Rpt(fn As String, verbose As Boolean, CD_retry As Boolean) As Integer
        Dim lResult As Integer = 0
        Dim errmsg As String = ""
        Try
            ' The message is built before the work so every Catch can fill the XXX placeholder.
            errmsg = "Could not delete file '" & fn & "'." & CRLF & CRLF
            errmsg &= "Error: XXX" & CRLF & CRLF & "Task will not complete!"

            ' A missing file is not an error, so deleting an absent file returns 0.
            If IO.File.Exists(fn) Then IO.File.Delete(fn)
        Catch nfex As IO.FileNotFoundException
            lResult = 0
        Catch dnex As IO.DirectoryNotFoundException
            lResult = 0
        Catch drex As IO.DriveNotFoundException
            ' The length check keeps Substring(3) valid for the "X:\" prefix that the CD Burning
            ' redirect removes. Option Compare Text makes the ":" and "CD" tests case-insensitive.
            If CD_retry AndAlso fn.Length > 3 Then
                If fn.Substring(1, 1) = ":" AndAlso "CD" = SafeNativeMethods.DetermineDriveType(fn) Then
                    Return Delete_Rpt(SharedFns.EndDelim(SafeNativeMethods.GetFolderPath("Local AppData")) & "Microsoft\CD Burning\" & fn.Substring(3), verbose, False)
                End If
            Else
                lResult = 0
            End If

        Catch ex As Exception
            lResult = 235465
            errmsg = errmsg.Replace("XXX", ex.Message)
            If uiTrace Then Logit.LogMulti("Gentools.Delete_Rpt: " & errmsg)
            If verbose Then MessageBox.Show(errmsg, "Error Deleting File(s)", MessageBoxButton.OK, MessageBoxImage.Error, MessageBoxResult.OK)
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Notify, lResult, ex.Message, ex, "No remedy is available.", "GenTools:Delete_Rpt")
            If rethrow Then Throw
        End Try
        Return lResult
    End Function

    ''' <summary>
    ''' Copies one file to another.
    ''' </summary>
    ''' <param name="from_fn">The identified file to be copied (path-name-ext).</param>
    ''' <param name="to_fn">The identified file to be copied to (path-name-ext).</param>
    ''' <returns>0 if successful; 235462 if source file not found; 235463 if directory not found; 235464 if destination drive not found; 235465 for any other error</returns>
    ''' <remarks></remarks>
    Public Function Copy_Rpt(from_fn As String, to_fn As String) As Integer
        Return Copy_Rpt(from_fn, to_fn, True, True)
    End Function

    ''' <summary>
    ''' Copies one file to another.
    ''' </summary>
    ''' <param name="from_fn">The identified file to be copied (path-name-ext).</param>
    ''' <param name="to_fn">The identified file to be copied to (path-name-ext).</param>
    ''' <param name="verbose">When true a message will be forthcoming. Default = true.</param>
    ''' <param name="CD_retry">When true will retry the copy operation in case copying to CD and failing. Default = true</param>
    ''' <returns>0 if successful; 235462 if source file not found; 235463 if directory not found; 235464 if destination drive not found; 235465 for any other error</returns>
    ''' <remarks></remarks>
    Public Function Copy_Rpt(from_fn As String, to_fn As String, verbose As Boolean, CD_retry As Boolean) As Integer
        Dim lResult As Integer = 0
        Dim errmsg As String = ""
        Dim pth As String

        Try
            errmsg = "Could not copy file '" & from_fn & "'" & CRLF & "    to '" & to_fn & "'." & CRLF & CRLF
            errmsg &= "Error: XXX" & CRLF
            errmsg &= CRLF & CRLF & "Task will not complete!"

            ' No overwrite is requested, so an existing destination ends in the general error
            ' branch with 235465.
            IO.File.Copy(from_fn, to_fn)

        Catch nfex As IO.FileNotFoundException
            lResult = 235462
            errmsg = errmsg.Replace("XXX", "Source file not found")
            If verbose Then MessageBox.Show(errmsg, "Error Copying File(s)", MessageBoxButton.OK, MessageBoxImage.Error, MessageBoxResult.OK)
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_Notify, lResult, "Error Copying File(s)", nfex, "No remedy is available.", "SafeNativeMethods:Copy_Rpt")
            If rethrow Then Throw

        Catch dnex As IO.DirectoryNotFoundException
            lResult = 235463
            errmsg = errmsg.Replace("XXX", "Directory not found")
            If verbose Then MessageBox.Show(errmsg, "Error Copying File(s)", MessageBoxButton.OK, MessageBoxImage.Error, MessageBoxResult.OK)
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_Notify, lResult, "Error Copying File(s)", dnex, "No remedy is available.", "SafeNativeMethods:Copy_Rpt")
            If rethrow Then Throw

        Catch drex As IO.DriveNotFoundException
            If CD_retry AndAlso to_fn.Length > 3 AndAlso to_fn.Substring(1, 1) = ":" AndAlso "CD" = SafeNativeMethods.DetermineDriveType(to_fn) Then
                ' On a missing CD drive, the target is redirected into the local CD Burning
                ' staging folder. For example, "E:\Reports\a.txt" becomes "<Local
                ' AppData>\Microsoft\CD Burning\Reports\a.txt". Passing False as CD_retry allows
                ' at most one redirect.
                pth = SafeNativeMethods.GetFolderPath("Local AppData")
                pth = SharedFns.EndDelim(pth) & "Microsoft\CD Burning\"
                Return Copy_Rpt(from_fn, pth & to_fn.Substring(3), verbose, False)
            Else
                lResult = 235464
                errmsg = errmsg.Replace("XXX", "Drive not found")
                If verbose Then MessageBox.Show(errmsg, "Error Copying File(s)", MessageBoxButton.OK, MessageBoxImage.Error, MessageBoxResult.OK)
                rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_Notify, lResult, "Error Copying File(s)", drex, "No remedy is available.", "SafeNativeMethods:Copy_Rpt")
                If rethrow Then Throw
            End If
        Catch ex As Exception
            lResult = 235465
            errmsg = errmsg.Replace("XXX", "General error in copy procedure")
            If verbose Then MessageBox.Show(errmsg, "Error Copying File(s)", MessageBoxButton.OK, MessageBoxImage.Error, MessageBoxResult.OK)
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_Notify, lResult, ex.Message, ex, "No remedy is available.", "SafeNativeMethods:Copy_Rpt")
            If rethrow Then Throw
        End Try
        Return lResult
    End Function

    ''' <summary>
    ''' Copies one file to another if the source is newer than the destination.
    ''' </summary>
    ''' <param name="from_fn">The identified file to be copied (path-name-ext).</param>
    ''' <param name="to_fn">The identified file to be copied to (path-name-ext).</param>
    ''' <returns>-1 if the source file does not exist; 0 if successful or not newer; 235462 if source file not found; 235463 if directory not found; 235464 if destination drive not found; 235465 for any other error</returns>
    ''' <remarks></remarks>
    Public Function CopyIfNewer(from_fn As String, to_fn As String, Optional verbose As Boolean = True, Optional CD_retry As Boolean = True) As Integer
        ' -1 is kept only when the source file does not exist.
        Dim lResult As Integer = -1
        If IO.File.Exists(from_fn) Then
            ' FileDateTime compares last-write times. Equal times count as not newer, so no copy
            ' is made and 0 is returned.
            If (IO.File.Exists(to_fn) = False) OrElse (FileDateTime(from_fn) > FileDateTime(to_fn)) Then
                lResult = Copy_Rpt(from_fn, to_fn, verbose, CD_retry)
            Else
                lResult = 0
            End If
        End If
        Return lResult
    End Function

    ''' <summary>
    ''' Reads a file into memory.
    ''' </summary>
    ''' <param name="FN">File name to be read.</param>
    ''' <returns>0 if successful - -1 if not</returns>
    ''' <remarks></remarks>
    Public Function FileRead(FN As String, ByRef contents As String) As Integer
        Return FileRead(FN, contents, False)
    End Function

    ''' <summary>
    ''' Reads a file into memory.
    ''' </summary>
    ''' <param name="FN">File name to be read.</param>
    ''' <returns>0 if successful - -1 if not</returns>
    ''' <remarks></remarks>
    Public Function FileRead(FN As String, ByRef contents As String, ByRef asBinary As Boolean) As Integer
        Dim lResult As Integer = 0
        Try
            ' A missing file is not an error here: contents become "" and the result is 0.
            If IO.File.Exists(FN) = False Then
                contents = ""
            ElseIf asBinary Then
                ' Binary mode decodes the raw bytes as UTF-16 little-endian.
                contents = System.Text.Encoding.Unicode.GetString(My.Computer.FileSystem.ReadAllBytes(FN))
            Else
                contents = My.Computer.FileSystem.ReadAllText(FN)
            End If
        Catch ex As Exception
            lResult = -1
            contents = ""
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_Notify, 235423, "Error reading file.", ex, "No remedy is available.", "GenTools:FileRead")
            If rethrow Then Throw
        End Try
        Return lResult
    End Function

    ''' <summary>
    ''' Reads a file into a string table.
    ''' </summary>
    ''' <param name="FN">File name to be read.</param>
    ''' <returns>Read data.</returns>
    ''' <remarks></remarks>
    Public Function ReadFile(FN As String) As String()
        Return ReadFile(FN, False, False)
    End Function

    ''' <summary>
    ''' Reads a file into a string table.
    ''' </summary>
    ''' <param name="FN">File name to be read.</param>
    ''' <param name="remove2Quotes">Should be true ONLY if reading a rtf_rtxt file.</param>
    ''' <returns>Read data.</returns>
    ''' <remarks></remarks>
    Public Function ReadFile(FN As String, remove2Quotes As Boolean, AsBinary As Boolean) As String()
        Dim typ() As String = Nothing
        Dim rtxt As String = ""

        Try
            If IO.File.Exists(FN) = False Then
                ' A missing file yields a one-element array, not Nothing, so callers can always
                ' index element 0.
                ReDim typ(0) : Return typ
            End If

            If FileRead(FN, rtxt, AsBinary) = 0 Then
                If rtxt.Length = 0 Then
                    ReDim typ(0)
                Else
                    ' Strips one pair of enclosing quotes, allowing a trailing CRLF after the
                    ' closing quote. For example, "abc" followed by CRLF is 7 characters. After
                    ' the leading quote goes, the Length - 3 bound of 3 leaves abc, and CRLF is
                    ' re-added.
                    If remove2Quotes AndAlso rtxt.StartsWith("""") Then
                        If rtxt.EndsWith("""") OrElse rtxt.EndsWith("""" & CRLF) Then
                            rtxt = rtxt.Substring(1)
                            If rtxt.EndsWith("""") Then
                                rtxt = SharedFns.MaxLength(rtxt, rtxt.Length - 1)
                            Else
                                rtxt = SharedFns.MaxLength(rtxt, rtxt.Length - 3) & CRLF
                            End If
                        End If
                    End If

                    rtxt = rtxt.Replace(vbLf, "")
                    ' LF characters are removed first, and CChar takes only the CR of CRLF.
                    ' Splitting on CR then yields one entry per line, with no stray LF.
                    typ = rtxt.Split(CChar(CRLF))
                End If
            End If

        Catch ex As Exception
            ReDim typ(0)
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_Notify, 235430, "Problem encountered trying to read the file '" & FN & "'.", ex, "No remedy is available.", "GenTools:ReadFile")
            If rethrow Then Throw
        End Try
        Return typ
    End Function

    ''' <summary>
    ''' Runs a SQL script file as GO-separated batches inside one transaction, with a progress
    ''' display. An optional first line starting with "*" may carry "MaxFailures=n", which replaces
    ''' lim. Returns 0 when committed and -1 when rolled back; successes counts the batches that
    ''' returned 0.
    ''' </summary>
    Public Function RunStmtsFromFile(dbtyp As Short, FN As String, TitleTxt As String, lim As Integer, ByRef successes As Integer) As Integer
        Dim rvalue As Integer = -1
        Dim srclns() As String
        Dim ln As Integer

        Dim i, firstNdx As Integer
        Dim rslt As Long
        Dim stmt As String
        Dim txtln As String

        Dim fails As Integer
        Dim pgind As New Prog_Ind
        Dim tempStr As String

        Try
            srclns = ReadFile(FN)
            ln = srclns.GetUpperBound(0) + 1
            If ln < 1 OrElse srclns(srclns.GetLowerBound(0)) Is Nothing Then
                stmt = "Could not find valid resource file '" & FN & "'."
                stmt &= CRLF & "This file is required to update the database."
                stmt &= CRLF & CRLF & "The program cannot continue."
                SharedFns.ShowMsg(stmt, "Required File is Misssing")
                Return rvalue
            End If

            pgind.Set_Title(TitleTxt)
            ' The progress count is in source lines, not batches, so AtItem takes the line index.
            pgind.No_Items = ln
            pgind.AtItem(0)
            pgind.OnTop = False

            fails = 0
            successes = 0

            firstNdx = srclns.GetLowerBound(0)
            txtln = srclns(firstNdx).Trim
            If txtln.StartsWith("*") Then
                firstNdx += 1
                ' Appending a space before Substring keeps a bare "*" or a short line from
                ' throwing.
                txtln = (txtln & " ").Substring(1).Trim

                If txtln.StartsWith("MaxFailures=") Then
                    ' "MaxFailures=" is 12 characters, so Substring(12) leaves the value. For
                    ' example, "*MaxFailures=5" gives lim = 5.
                    txtln = (txtln & " ").Substring(12).Trim
                    If txtln.Length > 0 Then
                        tempStr = Share_Rpts.GetLeadingNos(txtln)
                        If tempStr.Length > 0 Then
                            lim = SharedFns.ParseInt(tempStr, lim)
                        End If
                    End If
                End If
            End If
            stmt = ""


            DB_Access.Transaction("Begin")
            ' A failed batch does not end the run by itself. rvalue is reset to 0 after each
            ' batch, so rollback happens only once fails exceeds lim. If no GO line ever completes
            ' a batch, rvalue stays -1 and the run rolls back.
            For i = firstNdx To ln - 1
                txtln = srclns(i).Trim
                If txtln.Length = 0 Then Continue For
                ' Separator lines match GO case-insensitively and must hold nothing else. Blank
                ' lines are dropped before this test.
                If String.Compare(txtln, "GO", True) = 0 Then
                    If stmt.Length > 0 Then
                        pgind.AtItem(i)
                        SafeNativeMethods.Do_Events()
                        Try
                            DB_Access.Run_SQL_Cmd(dbtyp, stmt, rvalue, rslt)
                            If rvalue = 0 Then
                                successes += 1
                            Else
                                fails += 1
                            End If
                        Catch ex As Exception
                            SafeNativeMethods.Do_Events()
                            fails += 1
                        End Try

                        If fails > lim Then rvalue = -1 : Exit For

                        rvalue = 0
                        stmt = ""
                    End If
                Else
                    stmt &= txtln & CRLF
                End If
            Next
            If rvalue <> 0 Then
                DB_Access.Transaction("RollBack")   ' not OK so Rollback
            Else
                ' Text after the last GO runs here, outside the per-batch Try, so a failure in it
                ' goes to the outer Catch and rolls back everything.
                If rvalue = 0 And stmt.Length > 0 Then
                    pgind.AtItem(i)
                    DB_Access.Run_SQL_Cmd(dbtyp, stmt)
                End If
                DB_Access.Transaction("Commit")
            End If
        Catch ex As Exception
            DB_Access.Transaction("RollBack")
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_Notify, 235447, "Problem encountered trying to update the database.", ex, "No remedy is available.", "GenTools:RunStmtsFromFile")
            If rethrow Then Throw
        Finally
            ' Runs on every path, so the progress display is hidden even after a rollback or
            ' rethrow.
            pgind.Visible = False
            pgind = Nothing

        End Try

        Return rvalue
    End Function


    Public Function WriteFile(FN As String, ByRef txt As String) As Boolean
        Try
            If IO.File.Exists(FN) Then
                SharedFns.Kill_Rpt(FN, False)
                If SharedFns.Kill_Rpt(FN, False) <> 0 Then
                    Throw New IO.InvalidDataException("Could not delete existing file specified by '" & FN & "'.")
                End If
            End If
            ' The append flag only adds to a file when the deletion above did not happen. The
            ' existing file is removed first, so the text replaces it.
            My.Computer.FileSystem.WriteAllText(FN, txt, True)
            Return True
        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_Notify, 235448, "Could not write data to file specified by '" & FN & "'.", ex, "No remedy is available.", "GenTools:WriteFile")
            If rethrow Then Throw
        End Try
        Return False
    End Function

#End Region

#Region "General Functions and Subs"

    Private lc As Long  ' last chkpt ticks

    ''' <summary>
    ''' Returns the string having the first word in it.
    ''' </summary>
    ''' <param name="txt"></param>
    ''' <returns>If the string contains at least 1 non-space sequence, returns everything prior to the first space in that string. Otherwise returns "".</returns>
    ''' <remarks></remarks>
    Public Function First_Word(txt As String) As String
        Dim a As Integer
        Dim retStr As String = txt.TrimStart()

        If retStr.Length > 0 Then
            ' TrimStart means IndexOf can never be 0. Only the space character ends the word; a
            ' tab does not.
            a = retStr.IndexOf(" ")
            If a > 0 Then retStr = retStr.Substring(0, a)
        End If
        Return retStr
    End Function

    ''' <summary>
    ''' Returns the current time as a integer (hhmm).
    ''' </summary>
    ''' <returns>Value to be returned - integer hours+minutes</returns>
    ''' <remarks></remarks>
    Public Function Get_CurTime() As Integer
        Return Get_CurTime(DateTime.Now)
    End Function

    ''' <summary>
    ''' Returns the parameter as a integer (hhmm).
    ''' </summary>
    ''' <param name="tim">The date and time to convert.</param>
    ''' <returns>Value to be returned - integer hours+minutes</returns>
    ''' <remarks></remarks>
    Public Function Get_CurTime(tim As Date) As Integer
        ' For example, 14:05 gives 1405. Midnight to 00:59 gives 0 to 59.
        Return tim.Hour * 100 + tim.Minute
    End Function

    ''' <summary>
    '''  Returns the index or -1.
    ''' </summary>
    ''' <param name="col">The text/number pair list being searched.</param>
    ''' <param name="ky">The key value being searched for</param>
    ''' <returns>The index into the list or -1 if not found.</returns>
    ''' <remarks></remarks>
    Public Function Get_TN_index(ByRef col As List(Of TxtNum), ky As Integer) As Integer
        Dim rslt As Integer = -1

        For i = 0 To col.Count - 1
            ' Returns the first match only; the search is linear.
            If ky = col(i).Number Then rslt = i : Exit For
        Next
        Return rslt
    End Function

    ''' <summary>
    ''' Returns the leading text of a passed string.
    ''' </summary>
    ''' <param name="txt">The string to be evaluated.</param>
    ''' <param name="delim">The delimiter which shows end of the leading text.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetLeadingText(txt As String, delim As Char) As String
        Dim typ As String = txt
        Dim ndx As Integer = typ.IndexOf(delim)
        ' Text is trimmed only when the delimiter is found. Otherwise txt is returned unchanged.
        If ndx > -1 Then typ = typ.Substring(0, ndx).Trim
        Return typ
    End Function


    ''' <summary>
    ''' Creates a new string list and populates it from a passed list.
    ''' </summary>
    ''' <param name="src">The list to be cloned</param>
    ''' <returns>A new list containing the same strings in the same order</returns>
    ''' <remarks></remarks>
    Public Function CloneList(ByRef src As ObservableCollection(Of String)) As ObservableCollection(Of String)
        Dim retcol As New ObservableCollection(Of String)

        ' The new collection holds the same string references. Changes to either collection do not
        ' affect the other.
        For i = 0 To src.Count - 1
            retcol.Add(src(i))
        Next
        Return retcol
    End Function

    ''' <summary>
    ''' Returns a new solid color brush same hue as passed but with a transparent level = 60%.
    ''' </summary>
    ''' <param name="brsh"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ColorAttenuate(brsh As SolidColorBrush) As SolidColorBrush
        Dim newColor As String

        newColor = clsRGB.ConvertBrush2Hex(brsh)
        ' This assumes ConvertBrush2Hex returns "#AARRGGBB". The first three characters are
        ' swapped for "#60", keeping RGB. Hex 60 is 96 of 255, about 38% opacity.
        newColor = "#60" & newColor.Substring(3)
        Return clsRGB.ConvertHex2Brush(newColor)
    End Function

    ''' <summary>
    ''' Returns true if tics have elapsed since the last check point; the check point is then set to the current time.
    ''' </summary>
    ''' <param name="tics">The test value of interest.</param>
    ''' <returns>True if time has elapsed; false if not.</returns>
    ''' <remarks></remarks>
    Public Function hasMinTimeElapsed(tics As Long) As Boolean
        Dim rslt As Boolean

        ' lc is shared by all callers and is reset on every call, whether or not enough time has
        ' passed. Ticks are 100 ns, so 10,000,000 means one second. On the first call lc is 0, so
        ' any realistic tics returns True.
        rslt = tics < DateTime.Now.Ticks - lc
        lc = DateTime.Now.Ticks
        Return rslt
    End Function

    ''' <summary>
    ''' Returns true if tics have elapsed.
    ''' </summary>
    ''' <param name="tics">The test value of interest.</param>
    ''' <returns>True if time has elapsed; false if not.</returns>
    ''' <remarks></remarks>
    Public Function hasMinTimeElapsed(tics As Long, lastChkPt As Long) As Boolean
        ' Unlike the one-argument overload, this overload leaves the caller to keep and update
        ' lastChkPt.
        Return tics < DateTime.Now.Ticks - lastChkPt
    End Function

    ''' <summary>
    ''' Returns the smaller of text and its position of mismatched characters
    ''' </summary>
    ''' <param name="orig">Original text to be compared from</param>
    ''' <param name="chgd">Modified text to be compared to</param>
    ''' <returns>Index to first mismatched character between the two, or length of shorter text</returns>
    ''' <remarks></remarks>
    Public Function MismatchLocation(orig As String, chgd As String) As Integer
        Dim mismatchAt As Integer = -1
        Dim lngChgd As Integer = chgd.Length

        ' For example, "abc" against "abx" gives 2. "abc" against "ab" gives 2, and "ab" against
        ' "abc" gives 2, the length of orig. Equal strings give orig.Length.
        For i = 0 To orig.Length - 1
            If i >= lngChgd Then mismatchAt = i : Exit For
            If String.Compare(orig.Substring(i, 1), chgd.Substring(i, 1), StringComparison.InvariantCulture) <> 0 Then mismatchAt = i : Exit For
        Next
        If mismatchAt = -1 Then mismatchAt = orig.Length
        Return mismatchAt
    End Function

    ''' <summary>
    ''' Writes the data contained in an array of strings to the DB as a list "section".
    ''' </summary>
    ''' <param name="lst">Passes the array.</param>
    ''' <param name="section_name">The list name into the section_name field for each row added.</param>
    ''' <param name="dbtyp">Identifies the database affected.</param>
    ''' <returns>True</returns>
    ''' <remarks></remarks>
    Public Function Put_List_to_INI(ByRef lst() As String, section_name As String, dbtyp As Short) As Boolean
        Dim lower As Integer = lst.GetLowerBound(0)
        Dim upper As Integer = lst.GetUpperBound(0)
        Dim stmt As String
        Dim keyName As String
        Dim lng As Integer
        Dim wd As Integer

        Try
            lng = upper - lower + 1
            ' The index width grows with the count so keys sort in order as text. For example, 150
            ' items give width 3, ListItem_000 to ListItem_149.
            Select Case lng
                Case Is > 999
                    wd = 4
                Case Is > 99
                    wd = 3
                Case Is > 9
                    wd = 2
                Case Else
                    wd = 1
            End Select

            stmt = "Delete from Lists Where"
            If dbtyp = DBTypes.MSAccess Then
                stmt &= " School_No = " & DB_Access.School_No.ToString
            Else
                ' Any dbtyp other than 1 stores the list under School_No 999.
                stmt &= " School_No = " & 999.ToString
            End If
            stmt &= " And Section_Name = '" & section_name.Trim.Replace("'", "''") & "'"
            ' The delete and all inserts share one transaction, so a failure restores the previous
            ' list.
            DB_Access.Transaction("Begin")  ' making sure old version really gone before saving new
            DB_Access.Run_SQL_Cmd(dbtyp, stmt)

            For i = 0 To lng - 1
                stmt = lst(lower + i)
                ' Nothing entries are skipped, but they still use up their index number, so gaps
                ' can appear in the keys.
                If stmt IsNot Nothing Then
                    keyName = "ListItem_" & i.ToString.PadLeft(wd, "0"c)
                    DB_Access.Put_to_Lists(dbtyp, section_name, keyName, stmt, True)
                End If
            Next
            DB_Access.Transaction("Commit")

        Catch ex As Exception
            DB_Access.Transaction("RollBack")
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_Notify, 235429, "Problem encountered trying to Update the list '" & section_name & "'.", ex, "No remedy is available.", "GenTools:Put_List_to_INI")
            ' Only dbtyp 2 can rethrow. The function returns True whether or not the save worked.
            If dbtyp = DBTypes.SQLServer AndAlso rethrow Then Throw
        End Try
        Return True
    End Function

    Public Function SetType4Admin(curTyp As Short) As Short
        ' Administrators always get the global database type, whatever curTyp holds.
        If NA_Globals.IsAdministrator Then
            Return NA_Globals.DBType
        Else
            Return curTyp
        End If
    End Function


    ''' <summary>
    ''' Returns the text of a passed string following its leading digits.
    ''' </summary>
    ''' <param name="txt">The string to be evaluated.</param>
    ''' <param name="delim">The delimiter which shows end of the leading digits.</param>
    ''' <returns>All text following the leadiing digits (w/ text prior to first delimiter/space)</returns>
    ''' <remarks></remarks>
    Public Function stripLeadingNos(txt As String, delim As Char) As String
        Dim s As String
        Dim a As Integer
        Dim sum As Integer

        s = txt.TrimStart()
        If s.Length = 0 Then Return ""
        ' Only text whose first non-space character is a digit is changed. With delim present,
        ' everything after its first occurrence is returned, trimmed at the start.
        If "0123456789".Contains(s.Substring(0, 1)) Then
            a = s.IndexOf(delim)
            If a > -1 Then
                If a + 1 = s.Length Then
                    s = ""
                Else
                    s = s.Substring(a + 1).TrimStart()
                End If
            Else
                sum = 0
                For i = 0 To s.Length - 1
                    If "0123456789".Contains(s.Substring(i, 1)) Then sum += 1
                Next
                If sum = s.Length Then
                    s = ""
                Else
                    s = s.Substring(sum).TrimStart()
                End If
            End If
        End If
        Return s
    End Function

    ''' <summary>
    ''' Returns the leading text of a passed string.
    ''' </summary>
    ''' <param name="txt">The string to be evaluated.</param>
    ''' <returns>All text prior to trailing numbers (w/ no trailing spaces)</returns>
    ''' <remarks></remarks>
    Public Function stripTrailingNos(txt As String) As String
        Dim s As String
        Dim i As Integer

        s = txt.TrimEnd()
        If s.Length = 0 Then Return ""
        i = s.Length - 1
        ' For example, "Room12" gives "Room" and "123" gives "". Only digits are removed, so
        ' spaces before the digits remain.
        Do While i >= 0 AndAlso "0123456789".Contains(s.Substring(i, 1))
            i -= 1
        Loop
        s = s.Substring(0, i + 1)
        Return s
    End Function

    ''' <summary>
    ''' Provides a list of strings (no duplication) given a list of strings which might contain duplicates.
    ''' </summary>
    ''' <param name="col">The col of strings to be evaluated for uniqueness.</param>
    ''' <returns>The revised version of the passed col, but with no duplicate strings.</returns>
    ''' <remarks></remarks>
    Public Function GetUniqueCol(col As Collection(Of String)) As Collection(Of String)
        Dim retCol As New Collection(Of String)
        For i = 0 To col.Count - 1
            ' Contains uses default string equality, which is exact and case-sensitive despite
            ' Option Compare Text. The first occurrence is kept, in its original order.
            If retCol.Contains(col.Item(i)) = False Then retCol.Add(col.Item(i))
        Next
        Return retCol
    End Function

    ''' <summary>
    ''' Returns an integer within a random range.
    ''' </summary>
    ''' <param name="uprLim">The exclusive upper bound of the number returned, up to Int32.MaxValue (2,147,483,647)</param>
    ''' <returns>An integer within the range of possible answers</returns>
    ''' <remarks></remarks>
    Public Function GetRandomInt(uprLim As Integer) As Integer
        ' A new Random is seeded from the clock on each call, so calls made very close together
        ' can return the same value. uprLim 0 returns 0; a negative uprLim throws.
        Dim rdsObj As New Random
        Return rdsObj.Next(uprLim)
    End Function

    ''' <summary>
    ''' Chooses non-blank text from the two passed in order of preference.
    ''' </summary>
    ''' <param name="txt1">Text is checked for non-blank text; returned if non-blank.</param>
    ''' <param name="txt2">txt2 is only returned if txt1 is empty.</param>
    ''' <returns>The selected text.</returns>
    ''' <remarks></remarks>
    Public Function ChooseNonBlank(txt1 As String, txt2 As String) As String
        ' Both inputs are trimmed and must not be Nothing. The result is trimmed even when txt1 is
        ' chosen.
        Dim txt As String = txt1.Trim()
        If txt.Length = 0 Then txt = txt2.Trim()
        Return txt
    End Function

    ''' <summary>
    ''' Check status of SQL Express and start the service if necessary.
    ''' </summary>
    ''' <param name="svcName">The name of the service to be verified</param>
    ''' <returns>Empty text string if successful or an explanatory message</returns>
    ''' <remarks></remarks>
    Public Function chkSQLExpress(svcName As String) As String
        If uiTrace Then Logit.LogMulti("GenTools:chkSQLExpress-Entering")

        Dim svc As ServiceProcess.ServiceController = Nothing
        Dim rtn As String = ""

        Try
            If uiTrace Then Logit.LogMulti("GenTools:chkSQLExpress-Service Name requested=" & svcName)
            ' An unknown service name does not fail here; it fails at the first Status read, which
            ' lands in the outer Catch as "not found".
            svc = New ServiceProcess.ServiceController(svcName)
            If uiTrace Then Logit.LogMulti("GenTools:chkSQLExpress-Service Name retrieved=" & svc.ServiceName)
            If uiTrace Then Logit.LogMulti("GenTools:chkSQLExpress-Service Status=" & svc.Status.ToString)

            ' Only Stopped or StopPending triggers a start. Running, Paused or StartPending states
            ' return "" without change.
            If svc.Status.Equals(ServiceProcess.ServiceControllerStatus.Stopped) OrElse svc.Status.Equals(ServiceProcess.ServiceControllerStatus.StopPending) Then

                Try
                    svc.Start()
                    ' A service that falls back to Stopped never reports Running, so the wait ends
                    ' after a minute with a timeout error.
                    svc.WaitForStatus(ServiceProcess.ServiceControllerStatus.Running, TimeSpan.FromMinutes(1))
                Catch ex2 As Exception
                    rtn = "Error in starting the SQL Express service: " & CRLF & "Error: " & ex2.Message
                End Try

                If rtn.Length = 0 Then
                    If svc.Status.Equals(ServiceProcess.ServiceControllerStatus.Running) Then
                        rtn = ""
                    Else
                        rtn = "SQL Express service status is '" & svc.Status.ToString & "'."
                    End If
                End If
            End If

        Catch ex As Exception
            rtn = "SQL Express service not found." & CRLF & "Error: " & ex.Message
            If uiTrace Then Logit.LogMulti("GenTools:chkSQLExpress-" & rtn)
        Finally
            ' Runs on every path, so the controller handle is always released.
            If svc IsNot Nothing Then svc.Dispose()
        End Try

        Return rtn
    End Function

#End Region

End Module
