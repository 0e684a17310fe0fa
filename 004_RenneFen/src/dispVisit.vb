' Wraps one Visit_Log row for display in bound lists. The constructor copies the row's keys and
' looks up a person name: first in the active student list, then the teacher list, then stored
' student and teacher records. It also formats the date, times, document marker and row colour as
' strings. IsChecked, IsEnabled, IsSelected and Text raise PropertyChanged so bound controls
' update; the other properties do not notify. ToString builds the line shown for the visit, and
' the Text getter returns that same line.
Imports System.ComponentModel
Imports NAV4_DBAcc

'DispList and DispRecList are interfaces & all of the following 
'   are implementations of those classes/objects.
Public Class dispVisit : Implements IdispRec 'interface
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Backing field for Text; every read of Text overwrites it.
    ''' </summary>
    Private lclText As String = ""
    Private lclIsEnabled As Boolean = False
    Private lclIsSelected As Boolean = False
    Private lclIsChecked As Boolean = False 'for any selects for popups (for now)
    ''' <summary>
    ''' IsChecked, IsEnabled and IsSelected each store the value and raise PropertyChanged with
    ''' their own name, even when the value has not changed.
    ''' </summary>
    Public Property IsChecked() As Boolean Implements IdispRec.IsChecked
        Get
            Return lclIsChecked
        End Get
        Set(ByVal value As Boolean)
            lclIsChecked = value
            NotifyPropertyChanged("IsChecked")
        End Set
    End Property

    Public Property IsEnabled() As Boolean Implements IdispRec.IsEnabled
        Get
            Return lclIsEnabled
        End Get
        Set(ByVal Value As Boolean)
            lclIsEnabled = Value
            NotifyPropertyChanged("IsEnabled")
        End Set
    End Property

    Public Property IsSelected() As Boolean Implements IdispRec.IsSelected
        Get
            Return lclIsSelected
        End Get
        Set(ByVal Value As Boolean)
            lclIsSelected = Value
            NotifyPropertyChanged("IsSelected")
        End Set
    End Property

    ''' <summary>
    ''' The getter always returns ToString() and replaces the stored value. The setter stores the
    ''' value and raises PropertyChanged for Text.
    ''' </summary>
    Public Overloads Property Text() As String Implements IdispRec.Text
        Get
            lclText = ToString()
            Return lclText
        End Get
        Set(ByVal Value As String)
            lclText = Value
            NotifyPropertyChanged("Text")
        End Set
    End Property
    Public Event PropertyChanged As PropertyChangedEventHandler _
        Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' With no subscribers, RaiseEvent does nothing.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub

    Dim lclStudent_Key As Integer
    Dim lclVisit_No As Integer
    Dim lclRevision_No As Int16 'SHOULD BE SYSTEM GENERATED (NEVER OUT OF INITIAL SEQUENCE)
    Dim lclVisit_Type As String '= Menu (from def).Text (use 1 char only for crit SELECT)
    Dim lclName As String
    Dim lclHasDocs As String
    Dim lclVisit_Date As String '(start date if appt)
    Dim lclTime_In As String 'at end of visit, was not back in class? (for absence ref)
    Dim lclTime_Out As String 'had permission etc to leave class & WAS signed out by SchOff
    Dim lclReleaseTo As String 'If WAS signed out - to whom?
    Dim lclDescription As String
    Dim lclVisitColor As String
    Dim lclTag As String

    Property Student_Key() As Integer
        Get
            Return lclStudent_Key
        End Get
        Set(ByVal value As Integer)
            lclStudent_Key = value
        End Set
    End Property
    Property Visit_No() As Integer
        Get
            Return lclVisit_No
        End Get
        Set(ByVal value As Integer)
            lclVisit_No = value
        End Set
    End Property
    Property Revision_No() As Int16
        Get
            Return lclRevision_No
        End Get
        Set(ByVal value As Int16)
            lclRevision_No = value
        End Set
    End Property
    ''' <summary>
    ''' The string setters trim their input. hasDocs is the exception, so its single-space
    ''' placeholder is kept.
    ''' </summary>
    Property Visit_Type() As String
        Get
            Return lclVisit_Type
        End Get
        Set(ByVal value As String)
            lclVisit_Type = value.Trim
        End Set
    End Property
    Property Name() As String
        Get
            Return lclName
        End Get
        Set(ByVal value As String)
            lclName = value.Trim
        End Set
    End Property
    Property Visit_Date() As String
        Get
            Return lclVisit_Date
        End Get
        Set(ByVal value As String)
            lclVisit_Date = value.Trim
        End Set
    End Property
    Property Tag() As String
        Get
            Return lclTag
        End Get
        Set(ByVal value As String)
            lclTag = value.Trim
        End Set
    End Property
    Property Time_In() As String
        Get
            Return lclTime_In
        End Get
        Set(ByVal value As String)
            lclTime_In = value.Trim
        End Set
    End Property
    Property Time_Out() As String
        Get
            Return lclTime_Out
        End Get
        Set(ByVal value As String)
            lclTime_Out = value.Trim
        End Set
    End Property
    Property ReleaseTo() As String
        Get
            Return lclReleaseTo
        End Get
        Set(ByVal value As String)
            lclReleaseTo = value.Trim
        End Set
    End Property
    Property Description() As String
        Get
            Return lclDescription
        End Get
        Set(ByVal value As String)
            lclDescription = value.Trim
        End Set
    End Property
    ''' <summary>
    ''' Holds "≡" when the visit has documents and " " otherwise, as set by the constructor.
    ''' </summary>
    Property hasDocs() As String
        Get
            Return lclHasDocs
        End Get
        Set(ByVal value As String)
            lclHasDocs = value
        End Set
    End Property
    Property VisitColor() As String
        Get
            Return lclVisitColor
        End Get
        Set(ByVal value As String)
            lclVisitColor = value.Trim
        End Set
    End Property
    ''' <summary>
    ''' Blank record: keys and revision start at -1, texts are empty, the document marker is a
    ''' single space and the colour is White.
    ''' </summary>
    Sub New()
        lclStudent_Key = -1
        lclVisit_No = -1
        lclRevision_No = -1
        lclVisit_Type = ""
        lclName = ""
        lclHasDocs = " "
        lclVisit_Date = ""
        lclTime_In = ""
        lclTime_Out = ""
        lclReleaseTo = ""
        lclDescription = ""
        lclVisitColor = "White"
    End Sub
    ''' <summary>
    ''' Builds the display row from a stored visit. If the key is in neither active list, the row is
    ''' marked archived, which turns VisitColor Gray.
    ''' </summary>
    Sub New(ByRef vst As Visit_Log)
        Dim local As Visit_Log = vst
        Dim indx As Integer
        Dim hasArchstud As Boolean = False
        Student_Key = local.Student_Key
        Visit_No = local.Visit_No
        Revision_No = local.Revision_No
        ' Visit_Type and the name are written straight to the fields, so they are not trimmed the
        ' way values passed through the setters are.
        lclVisit_Type = local.Visit_Type
        indx = studlst_All.Find_Index(local.Student_Key)
        If indx >= 0 Then
            lclName = studlst_All(indx).Student_Name
        Else  'need to search archived students
            'we are searching by student-key and are getting a msg: 
            '"Can't find Teacher - Teacher Longevity Changed. How to Fix..."
            'All teacher record entries have (now) by default, a negative key value
            'When searching for "1234" - we will NOT find "-1234" - SO go to the FULL teachers list!
            indx = Teacherlst_All.Get_Index(local.Student_Key)
            If indx > 0 Then 'its a TEACHER VISIT
                lclName = Teacherlst_All(indx).FullName
            Else
                hasArchstud = True
                Dim stuRecs As New Students
                ' A result below 1 means no student row came back for the key, so stored teacher
                ' records are tried. Exactly one teacher match gives the name plus " (Archived)";
                ' any other count leaves the name empty.
                If stuRecs.Get_Students(local.Student_Key) < 1 Then
                    If uiTrace Then Logit.LogNext("dispVisit.New: No student name for " & local.Student_Key.ToString)
                    'student MAY have left the school system: ie look for teachernum
                    'could be a DOC(tbl=ETC) student
                    Dim teachRecs As New Teachers
                    If teachRecs.Get_Teacher(local.Student_Key) = 1 Then
                        lclName = teachRecs(0).FullName & " (Archived)"
                    Else
                        lclName = ""
                    End If
                Else
                    ' The school number follows the name in brackets, and "(999)" is shown as
                    ' "(Archived)". Example: School_No 12 gives "Name (12)".
                    lclName = stuRecs(0).FullName(False)
                    lclName &= " (" & stuRecs(0).School_No.ToString & ")"
                    lclName = lclName.Replace("(999)", "(Archived)")
                End If
            End If
        End If 'If indx >= 0 Then

        If local.hasDocs = True Then : lclHasDocs = "≡" 'USE Wingdings font (convert "=")
        Else : lclHasDocs = " " : End If
        ' M/dd/yy gives the month without a leading zero, a two-digit day and a two-digit year.
        Visit_Date = local.Visit_Date.ToString("M/dd/yy")
        ' SharedFns.FmtTime formats the times, and the property setters then trim them.
        Time_In = SharedFns.FmtTime(local.Time_In, False)
        Time_Out = SharedFns.FmtTime(local.Time_Out, False)
        ReleaseTo = local.ReleaseTo
        Description = VisitDescrip(vst)
        ' hasArchstud is set whenever neither active list has the key, including rows named from
        ' stored teacher records, so all of these are drawn Gray.
        If hasArchstud Then
            lclVisitColor = "Gray"
        Else
            lclVisitColor = "White"
        End If
        local = Nothing
    End Sub
    ''' <summary>
    ''' Returns the index of the first document whose Seq_No equals this visit's Visit_No, or -1
    ''' when none match or eDocs is empty.
    ''' </summary>
    Function FindIndex(ByVal eDocs As ExtDocuments) As Integer
        For i As Integer = 0 To eDocs.Count - 1
            If Me.Visit_No = eDocs.Item(i).Seq_No Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Gives "Name: date @ timeIn [visitNo]" from the stored fields; the Text getter returns this
    ''' same string.
    ''' </summary>
    Overrides Function ToString() As String
        Return lclName & ": " & lclVisit_Date & " @ " & lclTime_In & " [" & lclVisit_No.ToString & "]"
    End Function
End Class
