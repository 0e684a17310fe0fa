Imports NAV4_DBAcc
Imports System.Windows.Controls

<System.Runtime.InteropServices.ComVisible(False)>
Friend Class clsHandleStuds
    'EXPERIMENTAL AT THIS TIME
    'At present, StuSrch is in the main Window (Search_Student), and an object (srch) contains a separate
    ' instance of it.

    '****************************************************************************
    ' API references removed from this class -- MyVisuals (a/k/a SearchList)
    ' does not use API to handle scrolling data in a listbox.
    '****************************************************************************

#Region "Private attributes"
    Private Const millisecsPerDay As Integer = (24 * 60 * 60 * 1000)    'Number of milliseconds in a day

    Private updating As Boolean         'Flag to prevent update attempt at same time as save operation
    Private charBuf As String           'Key buffer for user entries
    Private bufferTimeout As Integer    'Specified in seconds (negative value) before buffer is reset
    Private lastCharTime As Date        'Timestamp (System) of last character entered
    Private srchIndex(25) As Integer    'For ease in searching is/has user pressed alpha keys
    Private cbo As ComboBox
    Private frm As StudentInfo
#End Region

#Region "Constructor"
    Public Sub New()
        updating = False
        charBuf = ""
        lastCharTime = DateTime.Now
        ' Two whole seconds. Because TimeElapsed floors, a gap of 2.9 s keeps the buffer and a gap
        ' of 3.0 s starts a new one.
        bufferTimeout = 2
    End Sub                   'New
#End Region

#Region "Properties"
    Public Property Buffer() As String
        Get
            ' Reading after the timeout empties the buffer, so a stale prefix never reaches a
            ' search. Reading does not refresh lastCharTime.
            If TimeElapsed(lastCharTime, DateTime.Now) > bufferTimeout Then charBuf = ""
            Return charBuf
        End Get
        Set(ByVal value As String)
            charBuf = value
        End Set
    End Property

    Public Property CallingForm() As StudentInfo
        Get
            Return frm
        End Get
        Set(Value As StudentInfo)
            frm = Value
        End Set
    End Property

    Public Property TargetComboBox() As ComboBox
        Get
            Return cbo
        End Get
        Set(Value As ComboBox)
            cbo = Value
        End Set
    End Property

#End Region

#Region "Methods"
    Public Sub BufferAdd(ByRef oneChar As String)
        ' A key typed after the timeout replaces the buffer instead of extending it. With "SM"
        ' typed and "I" added 1 s later the buffer is "SMI", but 5 s later it is "I".
        If TimeElapsed(lastCharTime, DateTime.Now) > bufferTimeout Then
            charBuf = oneChar
        Else
            charBuf = charBuf & oneChar
        End If
        lastCharTime = DateTime.Now
    End Sub               'BufferAdd

    Public Sub BufferClear()
        charBuf = ""
    End Sub               'BufferClear

    Public Sub BufferRemove1()
        Dim WorkLen As Integer
        WorkLen = charBuf.Length
        ' An empty buffer is left alone, but the timestamp is refreshed either way, so deleting
        ' counts as activity.
        If WorkLen > 0 Then charBuf = SharedFns.MaxLength(charBuf, WorkLen - 1)
        lastCharTime = DateTime.Now
    End Sub               'BufferRemove

    Public Function BufferSearch() As Integer
        Return BufferSearch("Use Internal Buffer")
    End Function          'BufferSearch w/o srch (string to search) arg

    Public Function BufferSearch(ByRef srch As String) As Integer
        'API refs removed 11/23/2014!
        Return -1
    End Function          'BufferSearch

    Public Function BuildSearchIndex() As Boolean
        'API refs removed 11/23/2014!
        Return False
    End Function          'BuildSearchIndex

    Public Function KeyDown(ByRef KeyCode As Integer, ByRef Shift As Integer) As Boolean
        'API refs removed 11/23/2014!
        Return False
    End Function          'KeyDown

    ''' <summary>
    ''' studRec is replaced by a new Student before any check, so every False return hands back an
    ''' empty record. TargetComboBox must be set and indx must be inside its Items.
    ''' </summary>
    Public Function StudentSelect(indx As Integer, studKey As Integer, ByRef studRec As Student) As Boolean
        'If a student is selected ($$), return the object and True.
        'Otherwise, return object, showing student_key = -1 and returning False flag.

        'indx may be to row in Results (list of possibles) or in Combobox
        studRec = New Student
        If updating Then Return False
        If indx < 0 Then Return False
        'NOTE: Combo Box can also be used to add a NEW student record.
        'Therefore it is possible to select the blank entry at the end of the list.

        If CType(cbo.Items(indx), StudItem).Student_Key <> studKey Then Return False         'Ignore stale queries
        ' A key below 1 is the blank entry used to add a new student, returned as an empty record
        ' with True.
        If studKey < 1 Then
            Return True

        Else
            'NOTE: The ListEx item does NOT contain all the data from the student record. We need to
            '   Extract all of the student info into the student form from the database.

            Dim SL As New Students                          'Collection class for students
            ' Only exactly one matching row counts. None or several give False with the empty
            ' record.
            If SL.Get_Students(studKey) = 1 Then
                studRec = SL(0)
                Return True
            Else
                Return False
            End If
        End If
    End Function          'StudentSelect

    Public Function StudentUpdate(ByRef cur_stud As Student) As Integer
        'Returns:   0 if successful
        '           -1 if unsuccessful (error)
        '           1 if successfully saved, but student_nbr is missing
        '           2 if successfully saved, but student_nbr already exists in this Customer (DB_No)

        Dim RetValue As Integer = -1
        ' A call made during another save returns -1, the same code as a failure, and saves
        ' nothing.
        If updating Then
            If uiTrace Then Logit.LogMulti("clsHandleStuds.StudentUpdate: Exiting, since another record is being processed.")
            Return -1
        End If

        Try
            updating = True
            ' A new record with no name and a negative key counts as success without touching the
            ' database.
            If cur_stud.FullName.Length = 0 AndAlso cur_stud.Student_Key < 0 Then
                If uiTrace Then Logit.LogMulti("clsHandleStuds.StudentUpdate: Exiting since this is a blank record.")
                RetValue = 0
                Exit Try
            End If

            If cur_stud.Modified("Any") Then
                '*******************************************
                'There have been changes, so update the database first. If successful,
                '   Add the student record to the Results Collection.
                '*******************************************
                Try
                    Dim S As New Students
                    S.DB_UpdRec(cur_stud)
                    If uiTrace Then Logit.LogMulti("clsHandleStuds.StudentUpdate: Record successfully updated.")
                    SharedFns.SoundBeep()
                    ' Flags are cleared only after the write succeeds, so a failed save keeps the
                    ' changes marked as modified.
                    cur_stud.Modified("All") = False

                    RetValue = 0

                Catch ex As Exception
                    ' Order matters here. A duplicate key with a blank Student_ID reports a
                    ' missing ID (1) before the 2601 test, so only a non-blank duplicate ID shows
                    ' the message and returns 2.
                    If ex.Message.Contains("duplicate key") AndAlso cur_stud.Student_ID.Trim.Length = 0 Then
                        If uiTrace Then Logit.LogMulti("clsHandleStuds.StudentUpdate: Failed to update - Student ID is missing.")
                        RetValue = 1
                    ElseIf ex.Message.Contains("duplicate key") AndAlso ex.Message.Contains("2601") Then
                        If uiTrace Then Logit.LogMulti("clsHandleStuds.StudentUpdate: Failed to update - duplicate Student ID.")
                        SharedFns.ShowMsg("You must change the Student ID on this record, since there" & CRLF &
                                        "is already a student record in the database with this value.", "Duplicate Student ID")
                        RetValue = 2
                    Else
                        If uiTrace Then
                            Logit.LogMulti("clsHandleStuds.StudentUpdate: Failed to update student record. Error - " & ex.Message)
                        End If
                        ' If the handler asks for a rethrow, the outer Catch receives it and
                        ' returns -1, so the exception never leaves this method.
                        rethrow = errhdlr.HandleError(Error_Handler.ErrActions.DB_Err, 235469,
                                                      "Student record not updated!", ex,
                                                      "No remedy is available.", "clsHandleStuds.StudentUpdate")
                        If rethrow Then Throw
                    End If

                End Try

            Else
                If uiTrace Then Logit.LogMulti("clsHandleStuds.StudentUpdate: Exiting since no changes made to record.")
                RetValue = 0

            End If

        Catch ex As Exception
            If uiTrace Then
                Logit.LogMulti("clsHandleStuds.StudentUpdate: Error - " & ex.Message)
            End If
            RetValue = -1

        Finally
            ' Runs on every path, including Exit Try and a rethrow, so the flag can never stay
            ' set.
            updating = False
        End Try

        '******************************************************************************
        If uiTrace Then Logit.LogMulti("clsHandleStuds.StudentUpdate: Exiting with return code = " & RetValue.ToString())
        Return RetValue

    End Function          'StudentUpdate

    ''' <summary>
    ''' Whole seconds rounded down. A clock set backwards gives a negative value, which never
    ''' exceeds the timeout.
    ''' </summary>
    Private Shared Function TimeElapsed(ByRef fromdate As Date, ByRef todate As Date) As Integer
        'It is possible to get error if Year slips, this at least does not have to change in the new year (?)
        TimeElapsed = CInt(Math.Floor(todate.Subtract(fromdate).TotalSeconds))
    End Function          'TimeElapsed
#End Region

End Class
