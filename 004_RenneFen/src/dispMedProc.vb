' Builds one display row for a scheduled medication or procedure, for binding to a list in the
' user interface. The second constructor copies a NAV4_DBAcc.clsSchedMed record into local fields,
' turning its times, notes and amount left into display text. It finishes by calling SetColors,
' which picks the brushes and font weight. Most property setters trim the value and raise
' PropertyChanged. Copy rebuilds a row through those setters, and FindSourceIndex maps a row back
' to its source record by ReferenceNo.
Option Compare Text
Imports System.Windows
Imports System.Windows.Media
Imports NAV4_DBAcc.SharedFns

Public Class dispMedProc : Implements NAV4_DBAcc.IdispRec : Implements ComponentModel.INotifyPropertyChanged

    Dim lclText As String = ""
    Dim lclIsEnabled As Boolean = False
    Dim lclIsSelected As Boolean = False
    Dim lclIsChecked As Boolean = False
    ''' <summary>
    ''' The IdispRec state flags store the value as given and raise PropertyChanged under the
    ''' property's own name.
    ''' </summary>
    Public Property IsChecked As Boolean Implements NAV4_DBAcc.IdispRec.IsChecked
        Get
            Return lclIsChecked
        End Get
        Set(value As Boolean)
            lclIsChecked = value
            NotifyPropertyChanged("IsChecked")
        End Set
    End Property
    Public Property IsEnabled As Boolean Implements NAV4_DBAcc.IdispRec.IsEnabled
        Get
            Return lclIsEnabled
        End Get
        Set(value As Boolean)
            lclIsEnabled = value
            NotifyPropertyChanged("IsEnabled")
        End Set
    End Property
    Public Property IsSelected As Boolean Implements NAV4_DBAcc.IdispRec.IsSelected
        Get
            Return lclIsSelected
        End Get
        Set(value As Boolean)
            lclIsSelected = value
            NotifyPropertyChanged("IsSelected")
        End Set
    End Property
    Public Property Text As String Implements NAV4_DBAcc.IdispRec.Text
        Get
            ' The getter overwrites lclText with ToString() on every read, so text assigned
            ' through the setter is replaced by the composed "name: description @ time" string.
            lclText = ToString()
            Return lclText
        End Get
        Set(value As String)
            lclText = value
            NotifyPropertyChanged("Text")
        End Set
    End Property
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' The parameterless constructor leaves every field at its declared default; Copy relies on it.
    ''' </summary>
    Sub New()

    End Sub
    Sub New(ByRef dos As NAV4_DBAcc.clsSchedMed, ByVal isToday As Boolean, ByVal alertInterv As Integer)
        Dim mp_note As String

        With dos
            Student_Key = .Student_Key
            ' A Med_Key of -1 or less marks a non-medication record. For those, Rec_Key takes
            ' Med_No and Rec_No takes Seq_No instead of Med_Key and Med_No.
            lclIsMed = .Med_Key > -1
            If lclIsMed Then
                lclRec_Key = .Med_Key
                lclRec_No = .Med_No
            Else
                lclRec_Key = .Med_No
                lclRec_No = .Seq_No
            End If
            lclReferenceNo = .ReferenceNo
            ' Scheduled times from 1 to 2400 are formatted. Outside that range, the frequency text
            ' is shown when it contains "PRN" in any case. For example, Sched_Time 0 with
            ' Frequency "prn q4h" shows "prn q4h". Otherwise the out-of-range value is formatted
            ' anyway.
            If .Sched_Time >= 1 AndAlso .Sched_Time <= 2400 Then
                lclSchedTime = FmtTime(.Sched_Time)
            Else
                If .Frequency.ToUpper.Contains("PRN") Then
                    lclSchedTime = .Frequency
                Else
                    lclSchedTime = FmtTime(.Sched_Time)
                End If
            End If
            ' With no admin time, or a reason starting with "-", the reason text is shown as the
            ' admin time even if it is empty. For example, Admin_Time 930 with ReasonMissed
            ' "-held" shows "-held".
            If dos.Admin_Time = 0 OrElse dos.ReasonMissed.StartsWith("-") Then
                lclAdminTime = .ReasonMissed
            ElseIf .Admin_Time > 0 AndAlso .Admin_Time <= 2400 Then
                lclAdminTime = FmtTime(.Admin_Time)
            Else
                lclAdminTime = ""
            End If
            lclAdminBy = .Admitted_By_Disp
            lclStudentName = .FullName
            lclTeacherName = .TeacherName
            lclDescrip = .Med_Name
            If lclIsMed Then
                lclDescrip &= " [" & .Strength & " - " & .Dosage & "]"
                ' A start level of zero or less leaves the amount blank. A current level of zero
                ' or less still shows "0" while more than 50 percent is reported remaining.
                ' Otherwise the current level is rounded to 0.01 and formatted.
                If .Start_Level <= 0 Then
                    lclAmtLeft = ""
                ElseIf .Current_Level <= 0 AndAlso .Percent_Remaining > 50 Then
                    lclAmtLeft = "0"
                Else
                    lclAmtLeft = DorvaLor.Share_Rpts.FmtNumber(RoundNum(.Current_Level, 0.01), True)
                End If
            Else 'non-med
                lclAmtLeft = ""
            End If
            ' This joins frequency and note as "Frequency: Note" and strips a dangling colon.
            ' "BID: " trims to "BID:" and becomes "BID". ": take with food" becomes " take with
            ' food", keeping its leading space. A lone ":" becomes empty.
            lclMP_Notes = (.Frequency & ": " & .Med_Note).Trim
            If lclMP_Notes.StartsWith(":") Then
                If lclMP_Notes.Length = 1 Then
                    lclMP_Notes = ""
                Else
                    lclMP_Notes = lclMP_Notes.Substring(1)
                End If
            ElseIf lclMP_Notes.EndsWith(":") Then
                lclMP_Notes = lclMP_Notes.Substring(0, lclMP_Notes.Length - 1)
            End If
            ' Only keys above zero look up a sliding-scale table, so a Med_Key of 0 counts as a
            ' medication but gets no table. Any table text goes on a new line after existing
            ' notes.
            If .Med_Key > 0 Then
                mp_note = DorvaLor.Share_Rpts.Get_SlidingScaleTbl(.Student_Key, .Med_Key, .Med_No_DoseNo, .Med_No_SeqNo)
                If lclMP_Notes.Length > 0 AndAlso mp_note.Length > 0 Then
                    lclMP_Notes &= ProjStuf.CRLF & mp_note
                ElseIf mp_note.Length > 0 Then
                    lclMP_Notes = mp_note
                End If
            End If
            lclGrade = Convert_Grade(.Grade)
            lclFreq = .Frequency
            ' This must stay last, because SetColors reads lclIsMed, which is set above.
            SetColors(dos, isToday, alertInterv)
        End With

    End Sub
    Public Function Copy() As dispMedProc
        ' The initializer runs the property setters in the order listed. IsMed must come before
        ' AmtLeft, because the new instance starts with IsMed False and the AmtLeft setter would
        ' blank the amount. AdminTimeColor must come after AdminTime, because the AdminTime setter
        ' resets the color when the time is non-empty.
        Dim temp As New dispMedProc With {
                .Text = lclText,
                .IsEnabled = lclIsEnabled,
                .IsSelected = lclIsSelected,
                .IsChecked = lclIsChecked,
                .Student_Key = lclStudent_Key,
                .Rec_Key = lclRec_Key,
                .IsMed = lclIsMed,
                .Rec_No = lclRec_No,
                .ReferenceNo = lclReferenceNo,
                .SchedTime = lclSchedTime,
                .AdminTime = lclAdminTime,
                .AdminBy = lclAdminBy,
                .StudentName = lclStudentName,
                .Descrip = lclDescrip,
                .MP_Notes = lclMP_Notes,
                .AmtLeft = lclAmtLeft,
                .Grade = lclGrade,
                .Frequency = lclFreq,
                .TeacherName = lclTeacherName,
                .AdminTimeColor = lclAdminTimeColor,
                .StudentNameColor = lclStudentNameColor,
                .DescripColor = lclDescripColor,
                .DescripFntWt = lclDescripFntWt,
                .AmtLeftColor = lclAmtLeftColor
        }
        Return temp
    End Function
    ''' <summary>
    ''' Returns the index of the first record whose ReferenceNo matches this row, or -1 when none
    ''' matches or the collection is empty.
    ''' </summary>
    Public Function FindSourceIndex(ByVal meds As NAV4_DBAcc.clsSchedMeds) As Integer
        FindSourceIndex = -1
        Dim key_time As Integer = FmtTime(AdminTime)
        For i As Integer = 0 To meds.Count - 1
            If meds(i).ReferenceNo = ReferenceNo Then Return i
        Next
    End Function
    Private Sub SetColors(ByRef dos As NAV4_DBAcc.clsSchedMed, ByVal isToday As Boolean, ByVal alertInterv As Integer)
        With dos
            SetAdminTimeColor(dos, isToday, alertInterv)
            ' Option Compare Text makes these "=" tests case-insensitive, so "f" and "m" match
            ' too. Any other value, including empty, gets the window brush.
            If .Gender = "F" Then
                lclStudentNameColor = Brushes.MistyRose
            ElseIf .Gender = "M" Then
                lclStudentNameColor = Brushes.LightBlue
            Else
                lclStudentNameColor = ProjStuf.brush_Window
            End If
            ' Any note text, even whitespace, highlights the description. Non-medication rows are
            ' drawn in bold.
            If .Med_Note.Length > 0 Then
                lclDescripColor = ProjStuf.brush_Focus
            Else
                lclDescripColor = ProjStuf.brush_Window
            End If
            If lclIsMed Then
                lclDescripFntWt = FontWeights.Regular
            Else
                lclDescripFntWt = FontWeights.Bold
            End If
            ' The alert brush is used at 10 percent remaining or less. The check also runs for
            ' non-medication rows, whose amount text is blank.
            If .Percent_Remaining > 10 Then
                lclAmtLeftColor = ProjStuf.brush_Border
            Else
                lclAmtLeftColor = ProjStuf.brush_Error
            End If
        End With
    End Sub
    ''' <summary>
    ''' The color is reset to the window brush first, so repeated calls never leave a stale alert.
    ''' The alert brush is set only for today's rows with no admin time and a blank reason. The
    ''' scheduled time must also lie strictly between 0 and 2400 and be earlier than now. Finally,
    ''' the time elapsed since the schedule must exceed alertInterv. This writes the field directly,
    ''' so no PropertyChanged is raised for AdminTimeColor.
    ''' </summary>
    Public Sub SetAdminTimeColor(ByRef dos As NAV4_DBAcc.clsSchedMed, ByVal isToday As Boolean, ByVal alertInterv As Integer)
        With dos
            lclAdminTimeColor = ProjStuf.brush_Window
            If (.Admin_Time = 0) AndAlso .ReasonMissed.Trim.Length = 0 Then
                If isToday Then
                    If .Admin_Time <= 0 OrElse .Admin_Time >= 2400 Then
                        If (.Sched_Time > 0) And (.Sched_Time < 2400) Then
                            ' The current clock time is taken as a 24-hour "HH:mm" string and
                            ' converted by FmtTime, so it can be compared with Sched_Time.
                            If .Sched_Time < FmtTime(Date.Now.ToString("HH:mm")) Then
                                If alertInterv < DorvaLor.Share_Rpts.Elapsed_Time(.Sched_Time, FmtTime(Date.Now.ToString("HH:mm"))) Then
                                    lclAdminTimeColor = ProjStuf.brush_Required
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End With
    End Sub
#Region "local properties"
    ''' <summary>
    ''' These are the defaults the parameterless constructor leaves in place until Copy or a caller
    ''' assigns them.
    ''' </summary>
    Dim lclAdminTimeColor As SolidColorBrush = ProjStuf.brush_Window
    Dim lclStudentNameColor As SolidColorBrush = ProjStuf.brush_Window
    Dim lclDescripColor As SolidColorBrush = ProjStuf.brush_Window
    Dim lclDescripFntWt As FontWeight = FontWeights.Regular
    Dim lclAmtLeftColor As SolidColorBrush = ProjStuf.brush_Window
    Dim lclStudent_Key As Integer = -1
    Dim lclIsMed As Boolean
    Dim lclRec_Key As Short = -1
    Dim lclRec_No As Integer = -1
    Dim lclReferenceNo As Integer = -1
    Dim lclSchedTime As String = ""
    Dim lclAdminTime As String = ""
    Dim lclAdminBy As String = ""
    Dim lclStudentName As String = ""
    Dim lclDescrip As String = ""
    Dim lclMP_Notes As String = ""
    Dim lclAmtLeft As String = ""
    Dim lclGrade As String = ""
    Dim lclFreq As String = ""
    Dim lclTeacherName As String = ""
#End Region
#Region "Specific properties"
    ''' <summary>
    ''' Bindings match on the name string, so each call must pass the exact property name.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(info))
    End Sub
    Public Property AdminBy As String
        Get
            Return lclAdminBy
        End Get
        Set(value As String)
            ' A Nothing value is ignored and the old text kept. Some other string setters such as
            ' Descrip call Trim directly and would throw on Nothing.
            If Not IsNothing(value) Then
                lclAdminBy = value.Trim
                NotifyPropertyChanged("AdminBy")
            End If
        End Set
    End Property
    Public Property AdminTime As String
        Get
            Return lclAdminTime
        End Get
        Set(value As String)
            If Not IsNothing(value) Then
                lclAdminTime = value.Trim
                NotifyPropertyChanged("AdminTime")
            End If
            ' Any non-empty admin time, whether new or kept after a Nothing assignment, clears the
            ' overdue color. The Integer length is converted to Boolean, so only zero counts as
            ' false.
            If lclAdminTime.Length Then AdminTimeColor = ProjStuf.brush_Window
        End Set
    End Property
    Public Property AdminTimeColor As SolidColorBrush
        Get
            Return lclAdminTimeColor
        End Get
        Set(value As SolidColorBrush)
            lclAdminTimeColor = value
            NotifyPropertyChanged("AdminTimeColor")
        End Set
    End Property
    Public Property AmtLeft As String
        Get
            Return lclAmtLeft
        End Get
        Set(value As String)
            ' Non-medication rows always hold an empty amount, whatever value is assigned.
            If lclIsMed Then
                lclAmtLeft = value.Trim
            Else
                lclAmtLeft = ""
            End If
            NotifyPropertyChanged("AmtLeft")
        End Set
    End Property
    Public Property AmtLeftColor As SolidColorBrush
        Get
            Return lclAmtLeftColor
        End Get
        Set(value As SolidColorBrush)
            lclAmtLeftColor = value
            NotifyPropertyChanged("AmtLeftColor")
        End Set
    End Property
    Public Property Descrip As String
        Get
            Return lclDescrip
        End Get
        Set(value As String)
            lclDescrip = value.Trim
            NotifyPropertyChanged("Descrip")
        End Set
    End Property
    Public Property DescripColor As SolidColorBrush
        Get
            Return lclDescripColor
        End Get
        Set(value As SolidColorBrush)
            lclDescripColor = value
            NotifyPropertyChanged("DescripColor")
        End Set
    End Property
    Public Property DescripFntWt As FontWeight
        Get
            Return lclDescripFntWt
        End Get
        Set(value As FontWeight)
            lclDescripFntWt = value
            NotifyPropertyChanged("DescripFntWt")
        End Set
    End Property
    Public Property Frequency As String
        Get
            Return lclFreq
        End Get
        Set(value As String)
            lclFreq = value.Trim
            NotifyPropertyChanged("Frequency")
        End Set
    End Property
    Public Property Grade As String
        Get
            Return lclGrade
        End Get
        Set(value As String)
            lclGrade = value.Trim
            NotifyPropertyChanged("Grade")
        End Set
    End Property
    Public Property IsMed As Boolean
        Get
            Return lclIsMed
        End Get
        Set(ByVal value As Boolean)
            lclIsMed = value
            NotifyPropertyChanged("IsMed")
        End Set
    End Property
    Public Property MP_Notes As String
        Get
            Return lclMP_Notes
        End Get
        Set(value As String)
            lclMP_Notes = value.Trim
            NotifyPropertyChanged("MP_Notes")
        End Set
    End Property
    ''' <summary>
    ''' The key and number setters below raise no PropertyChanged, because they identify the row
    ''' rather than display it.
    ''' </summary>
    Public Property Rec_Key As Short
        Get
            Return lclRec_Key
        End Get
        Set(ByVal value As Short)
            lclRec_Key = value
        End Set
    End Property
    Public Property Rec_No As Integer
        Get
            Return lclRec_No
        End Get
        Set(ByVal value As Integer)
            lclRec_No = value
        End Set
    End Property
    Public Property ReferenceNo As Integer
        Get
            Return lclReferenceNo
        End Get
        Set(ByVal value As Integer)
            lclReferenceNo = value
        End Set
    End Property
    Public Property SchedTime As String
        Get
            Return lclSchedTime
        End Get
        Set(ByVal value As String)
            lclSchedTime = value.Trim
            NotifyPropertyChanged("SchedTime")
        End Set
    End Property
    Public Property StudentName As String
        Get
            Return lclStudentName
        End Get
        Set(value As String)
            lclStudentName = value.Trim
            NotifyPropertyChanged("StudentName")
        End Set
    End Property
    Public Property StudentNameColor As SolidColorBrush
        Get
            Return lclStudentNameColor
        End Get
        Set(value As SolidColorBrush)
            lclStudentNameColor = value
            NotifyPropertyChanged("StudentNameColor")
        End Set
    End Property
    Public Property Student_Key As Integer
        Get
            Return lclStudent_Key
        End Get
        Set(value As Integer)
            lclStudent_Key = value
        End Set
    End Property
    Public Property TeacherName As String
        Get
            Return lclTeacherName
        End Get
        Set(value As String)
            lclTeacherName = value.Trim
            NotifyPropertyChanged("TeacherName")
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Builds the string the Text property returns. For example, "Ann Lee", "Insulin [10 - 2]" and
    ''' "08:00" give "Ann Lee: Insulin [10 - 2] @ 08:00".
    ''' </summary>
    Public Overrides Function ToString() As String
        Return lclStudentName & ": " & lclDescrip & " @ " & lclSchedTime
    End Function

End Class
