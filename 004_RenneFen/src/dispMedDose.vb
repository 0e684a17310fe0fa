' Wraps one medication dose as a bindable display row. Each editable value has a property that
' raises PropertyChanged, and most of them call SetColors, which recomputes a brush per field to
' flag required, invalid or acceptable entries. A row is built either blank or from a MedDose
' record plus a strength string, with the medication's type and code looked up in MedsLst_All.
' Split_Dosage splits the dose string into amount and unit text, and the Dosage getter rebuilds
' it. The FindSourceIndex overloads map a row back to Visit_Meds, MedGenerals or MedDoses entries
' by key matching, and ToString produces the one-line summary that Text returns.
Option Compare Text
Imports System.ComponentModel
Imports System.Windows

Imports NAV4_DBAcc
Imports DorvaLor
Imports RenneFen.ProjStuf

Public Class dispMedDose : Implements IdispRec, INotifyPropertyChanged
    Private lclText As String = "", lclIsEnabled As Boolean = False, lclIsSelected As Boolean = False, lclIsChecked As Boolean = False
    Public Property IsChecked As Boolean Implements IdispRec.IsChecked
        Get
            Return lclIsChecked
        End Get
        Set(ByVal toWhat As Boolean)
            lclIsChecked = toWhat
            NotifyPropertyChanged("IsChecked")
        End Set
    End Property

    Public Property IsEnabled As Boolean Implements IdispRec.IsEnabled         'IsEnabled = False - disallows user from "selecting" item; IsSeleced = False - calls gray_Color else calls nav4_selected_color, this is handled by userControl.xaml/Item_Style/[DataTemplate ]
        Get
            Return lclIsEnabled
        End Get
        Set(ByVal toWhat As Boolean)
            lclIsEnabled = toWhat
            NotifyPropertyChanged("IsEnabled")
        End Set
    End Property

    Public Property IsSelected As Boolean Implements IdispRec.IsSelected       'IsEnabled = False - disallows user from "selecting" item; IsSeleced = False - calls gray_Color else calls nav4_selected_color, this is handled by userControl.xaml/Item_Style/[DataTemplate ]
        Get
            Return lclIsSelected
        End Get
        Set(ByVal toWhat As Boolean)
            lclIsSelected = toWhat
            NotifyPropertyChanged("IsSelected")
        End Set
    End Property

    ''' <summary>
    ''' The getter always rebuilds the text from ToString, so a value assigned here is replaced on
    ''' the next read. The setter's main effect is raising PropertyChanged so bindings read the text
    ''' again.
    ''' </summary>
    Public Property Text As String Implements IdispRec.Text
        Get
            lclText = ToString()

            Return lclText
        End Get
        Set(ByVal txt As String)
            lclText = txt
            NotifyPropertyChanged("Text")
        End Set
    End Property

    Private Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub

    Public Event PropertyChanged(obj As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Setting AdminTime, DoseAmt, DoseText, EndDate, Frequency or StartDate trims the value,
    ''' notifies, and reruns SetColors, because each of them affects the validation colours of other
    ''' fields.
    ''' </summary>
    Public Property AdminTime As String
        Get
            Return lclAdminTime
        End Get
        Set(value As String)
            lclAdminTime = value.Trim : NotifyPropertyChanged("AdminTime")
            SetColors()
        End Set
    End Property

    ''' <summary>
    ''' The colour properties are assigned by SetColors. Each assignment raises its own
    ''' PropertyChanged so the bound cell repaints.
    ''' </summary>
    Public Property AdminTimeColor As Media.SolidColorBrush
        Get
            Return lclAdminTimeColor
        End Get
        Set(ByVal toWhat As Media.SolidColorBrush)
            lclAdminTimeColor = toWhat : NotifyPropertyChanged("AdminTimeColor")
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the displayed dosage. A DoseText of "sliding" (any case) shows just "Sliding";
    ''' otherwise the amount, with "[New]" treated as empty, is formatted by FmtNumber and joined to
    ''' the unit text with a space. The setter goes through Split_Dosage, which writes the backing
    ''' fields directly, so it raises no PropertyChanged and does not rerun SetColors.
    ''' </summary>
    Public Property Dosage As String
        Get
            Dim newDosage As String
            If String.Compare(DoseText, "sliding", True) = 0 Then
                newDosage = "Sliding"
            Else
                newDosage = DoseAmt.Trim
                If String.Compare(newDosage, "[New]", True) = 0 Then newDosage = ""
                newDosage = FmtNumber(newDosage) & " " & DoseText
            End If
            Return StrDeb(newDosage)
        End Get
        Set(value As String)
            Split_Dosage(value)
        End Set
    End Property

    ''' <summary>
    ''' Protocol meds (MedType 2) always read 0 here and store 0 when set. Changing MedType later
    ''' does not clear the stored value, but the getter still hides it.
    ''' </summary>
    Public Property Dose_No As Integer              'if med_type = 2 Then Dose_No = 0 else Return lcl_Dose_No
        Get
            If lclMedType = 2 Then Return 0
            Return lclDose_No
        End Get
        Set(value As Integer)
            If lclMedType = 2 Then
                lclDose_No = 0
            Else
                lclDose_No = value
            End If

            NotifyPropertyChanged("Dose_No")
        End Set
    End Property

    ''' <summary>
    ''' An empty or "0" amount reads back as empty, so a zero dose displays blank.
    ''' </summary>
    Public Property DoseAmt As String
        Get
            If lclDoseAmt.Length = 0 OrElse lclDoseAmt = "0" Then
                Return ""
            End If
            Return lclDoseAmt
        End Get
        Set(value As String)
            lclDoseAmt = value.Trim

            NotifyPropertyChanged("DoseAmt")
            SetColors()
        End Set
    End Property

    Public Property DoseAmtColor As Media.SolidColorBrush
        Get
            Return lclDoseAmtColor
        End Get
        Set(ByVal toWhat As Media.SolidColorBrush)
            lclDoseAmtColor = toWhat : NotifyPropertyChanged("DoseAmtColor")
        End Set
    End Property

    Public Property DoseText As String
        Get
            Return lclDoseText
        End Get
        Set(value As String)
            lclDoseText = value.Trim
            NotifyPropertyChanged("DoseText")
            SetColors()
        End Set
    End Property

    Public Property DoseTextColor As Media.SolidColorBrush
        Get
            Return lclDoseTextColor
        End Get
        Set(ByVal toWhat As Media.SolidColorBrush)
            lclDoseTextColor = toWhat : NotifyPropertyChanged("DoseTextColor")
        End Set
    End Property

    Public Property DoseTime_No() As Short
        Get
            Return lclDoseTime_No
        End Get

        Set(value As Short)
            lclDoseTime_No = value
            NotifyPropertyChanged("DoseTime_No")
        End Set
    End Property

    Public Property EndDate As String
        Get
            Return lclEndDate
        End Get
        Set(value As String)
            lclEndDate = value.Trim : NotifyPropertyChanged("EndDate")
            SetColors()
        End Set
    End Property

    Public Property EndDateColor As Media.SolidColorBrush
        Get
            Return lclEndDateColor
        End Get
        Set(ByVal toWhat As Media.SolidColorBrush)
            lclEndDateColor = toWhat : NotifyPropertyChanged("EndDateColor")
        End Set
    End Property

    ''' <summary>
    ''' A one-character frequency is returned with a trailing space; the stored value itself is
    ''' trimmed.
    ''' </summary>
    Public Property Frequency As String
        Get
            If lclFrequency.Trim.Length = 1 Then Return lclFrequency & " "
            Return lclFrequency
        End Get
        Set(value As String)
            lclFrequency = value.Trim
            NotifyPropertyChanged("Frequency")
            SetColors()
        End Set
    End Property

    Public Property FrequencyColor As Media.SolidColorBrush
        Get
            Return lclFrequencyColor
        End Get
        Set(ByVal toWhat As Media.SolidColorBrush)
            lclFrequencyColor = toWhat : NotifyPropertyChanged("FrequencyColor")
        End Set
    End Property

    ''' <summary>
    ''' Med_No, Med_Key, MedCode, MedType, Seq_No, Strength and Student_Key raise no
    ''' PropertyChanged. Bound views, including Text, only see changes to them after a refresh.
    ''' </summary>
    Public Property Med_No As Integer
        Get
            Return lclMed_No
        End Get
        Set(value As Integer)
            lclMed_No = value
        End Set
    End Property

    Public Property Med_Key() As Short
        Get
            Return lclMed_Key
        End Get

        Set(value As Short)
            lclMed_Key = value
        End Set
    End Property

    Private lclMedCode As String
    Public Property MedCode As String
        Get
            Return lclMedCode
        End Get
        Set(value As String)
            lclMedCode = value.Trim
        End Set
    End Property

    Private lclMedType As Integer
    ''' <summary>
    ''' MedType 2 marks a protocol: Dose_No then reads 0 and ToString shows only "protocol".
    ''' </summary>
    Public Property MedType As Integer
        Get
            Return lclMedType
        End Get
        Set(value As Integer)
            lclMedType = value
        End Set
    End Property

    Public Property Route As String
        Get
            Return lclRoute
        End Get
        Set(value As String)
            lclRoute = value.Trim
            NotifyPropertyChanged("Route")
        End Set
    End Property
    Public Property Seq_No() As Short
        Get
            Return lclSeq_No
        End Get

        Set(value As Short)
            lclSeq_No = value
        End Set
    End Property

    Public Property StartDate As String
        Get
            Return lclStartDate
        End Get
        Set(value As String)
            lclStartDate = value.Trim : NotifyPropertyChanged("StartDate")
            SetColors()
        End Set
    End Property

    Public Property StartDateColor As Media.SolidColorBrush
        Get
            Return lclStartDateColor
        End Get
        Set(ByVal toWhat As Media.SolidColorBrush)
            lclStartDateColor = toWhat : NotifyPropertyChanged("StartDateColor")
        End Set
    End Property

    Public Property Strength As String
        Get
            Return lclStrength
        End Get
        Set(value As String)
            lclStrength = value
        End Set
    End Property
    Public Property Student_Key() As Integer
        Get
            Return lclStudent_Key
        End Get

        Set(value As Integer)
            lclStudent_Key = value
        End Set
    End Property

    ''' <summary>
    ''' Sets every key to -1 and every string to empty before SetColors runs. SetColors reads the
    ''' dosage, dates, time and frequency through getters that call Length or Trim, which need
    ''' non-Nothing strings.
    ''' </summary>
    Public Sub New()
        lclStudent_Key = -1 : lclMed_Key = -1 : lclMed_No = -1 : lclDoseTime_No = -1 : lclDose_No = -1 : lclSeq_No = -1
        lclMedType = 1 : lclMedCode = ""
        lclStrength = "" : lclDoseAmt = "" : lclDoseText = "" : lclAdminTime = "" : lclStartDate = "" : lclEndDate = "" : lclFrequency = "" : lclRoute = ""

        SetColors()
    End Sub

    ''' <summary>
    ''' Copies values straight into the backing fields, so no PropertyChanged fires during
    ''' construction, and runs SetColors once at the end. lclMed_Key must be set before
    ''' Split_Dosage, which uses it to choose between a zero and an empty amount for a blank dose.
    ''' </summary>
    Public Sub New(ByRef dos As MedDose, strng As String)
        With dos
            Student_Key = .Student_Key : lclMed_Key = .Med_Key : lclMed_No = .Med_No : lclDose_No = .Dose_No : lclDoseTime_No = .DoseTime_No : lclSeq_No = .Seq_No

            ' Type and code come from the global MedsLst_All; a key not found there leaves the
            ' code empty.
            lclMedType = MedsLst_All.MedType(.Med_Key)

            Dim medIndx As Integer = MedsLst_All.Find_Index(lclMed_Key)
            If medIndx > -1 Then
                lclMedCode = MedsLst_All(medIndx).Med_Code
            Else
                lclMedCode = ""
            End If

            lclStrength = strng
            Split_Dosage(.Dosage)
            lclAdminTime = FmtTime(.Time_Of_Day, False)
            ' Dates earlier than the cutoff literal are treated as unset and shown blank, which
            ' SetColors can then flag as required.
            If .StartDate < #1/3/1900# Then lclStartDate = "" Else lclStartDate = .StartDate.ToString("M/d/yy")
            If .EndDate < #1/3/1900# Then lclEndDate = "" Else lclEndDate = .EndDate.ToString("M/d/yy")
            lclFrequency = .Frequency : lclRoute = .Route

            SetColors()

        End With
    End Sub

    ''' <summary>
    ''' Matches on Med_Key and revision, and compares the visit med's Med_No with this row's
    ''' Dose_No, which reads 0 for protocols. Returns the first match or -1.
    ''' </summary>
    Public Function FindSourceIndex(meds As Visit_Meds, revNo As Short) As Integer
        For X As Integer = 0 To meds.Count - 1
            If meds(X).Med_Key = Med_Key AndAlso meds(X).Revision_No = revNo AndAlso meds(X).Med_No = Dose_No Then Return X
        Next

        Return -1
    End Function

    ''' <summary>
    ''' An exact match on Med_Key and Med_No returns at once. Otherwise the method remembers a
    ''' general with the same Med_Key whose Doses list contains this row, as found by the MedDoses
    ''' overload. The scan continues, so the last such general wins, and -1 means neither case was
    ''' found.
    ''' </summary>
    Public Function FindSourceIndex(meds As MedGenerals) As Integer
        'If drag_drop then match the med_key before testing generals' med_no
        Dim parentIdx As Integer = -1
        For x As Integer = 0 To meds.Count - 1
            If meds(x).Med_Key = Med_Key Then
                If meds(x).Med_No = Med_No Then
                    Return x
                ElseIf FindSourceIndex(meds(x).Doses) > -1 Then
                    parentIdx = x
                End If
            End If
        Next

        Return parentIdx
    End Function

    ''' <summary>
    ''' A dose matches when its Med_Key agrees, its Med_No or Dose_No equals this row's Med_No, and
    ''' its DoseTime_No and Seq_No also agree. Returns the first match, else -1.
    ''' </summary>
    Public Function FindSourceIndex(medDoses As MedDoses) As Integer
        For X As Integer = 0 To medDoses.Count - 1
            If medDoses(X).Med_Key = Med_Key AndAlso (medDoses(X).Med_No = Med_No OrElse medDoses(X).Dose_No = Med_No) Then
                If medDoses(X).DoseTime_No = DoseTime_No AndAlso medDoses(X).Seq_No = Seq_No Then Return X
            End If
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Colours are computed only when a dosage is present or DoseTime_No is 1; otherwise every
    ''' field gets the normal window brush at the end. Each branch assigns both colours of a pair,
    ''' so no stale colour is left behind.
    ''' </summary>
    Private Sub SetColors()
        If Dosage.Trim.Length > 0 OrElse DoseTime_No = 1 Then
            ' A sliding-scale dose has no amount, so both amount and unit are accepted.
            If String.Compare(DoseText, "Sliding", StringComparison.InvariantCultureIgnoreCase) = 0 Then
                DoseAmtColor = ProjStuf.brush_Window : DoseTextColor = ProjStuf.brush_Window
            Else
                'check dose amt
                If SharedFns.ParseDbl("0" & DoseAmt) <= 0 Then
                    DoseAmtColor = ProjStuf.brush_Required
                Else
                    DoseAmtColor = ProjStuf.brush_Window
                End If

                'check dose text
                If DoseText.Trim.Length = 0 Then
                    DoseTextColor = ProjStuf.brush_Required
                Else
                    DoseTextColor = ProjStuf.brush_Window
                End If
            End If

            'check start & end dates
            If StartDate.Length = 0 Then
                StartDateColor = ProjStuf.brush_Required
            ElseIf IsNumeric(lclStartDate) Then
                StartDateColor = ProjStuf.brush_Window
            ElseIf Not IsDate(lclStartDate) Then
                StartDateColor = ProjStuf.brush_Error
            ElseIf CDate(lclStartDate) > Date.Today Then
                StartDateColor = ProjStuf.brush_Required
            Else
                StartDateColor = ProjStuf.brush_Window
            End If
            ' End date: empty is required, a number is accepted, and text that is not a date or
            ' lies before today is an error. OrElse keeps CDate from running on text that is not a
            ' date.
            If EndDate.Length = 0 Then
                EndDateColor = ProjStuf.brush_Required
            ElseIf IsNumeric(lclEndDate) Then
                EndDateColor = ProjStuf.brush_Window
            ElseIf Not IsDate(lclEndDate) OrElse CDate(lclEndDate) < Date.Today Then
                EndDateColor = ProjStuf.brush_Error
            Else
                EndDateColor = ProjStuf.brush_Window
            End If

            'check Time & Frequency = at least one required
            If AdminTime.Length = 0 AndAlso Frequency.Length = 0 Then
                AdminTimeColor = ProjStuf.brush_Required
                FrequencyColor = ProjStuf.brush_Required
            ElseIf AdminTime.Length = 0 AndAlso Not Frequency.ToUpper.Contains("PRN") Then
                AdminTimeColor = ProjStuf.brush_Required
                FrequencyColor = ProjStuf.brush_Window
            ElseIf Frequency.Length = 0 Then
                AdminTimeColor = ProjStuf.brush_Window
                FrequencyColor = ProjStuf.brush_Required
            Else
                AdminTimeColor = ProjStuf.brush_Window
                FrequencyColor = ProjStuf.brush_Window
            End If

            'End check Time & Frequency
            Exit Sub
        End If

        'always set these to good
        DoseAmtColor = ProjStuf.brush_Window : DoseTextColor = ProjStuf.brush_Window
        StartDateColor = ProjStuf.brush_Window : EndDateColor = ProjStuf.brush_Window
        AdminTimeColor = ProjStuf.brush_Window : FrequencyColor = ProjStuf.brush_Window
    End Sub

    ''' <summary>
    ''' Splits a stored dosage string into amount and unit text, writing the backing fields
    ''' directly. "Sliding" becomes an empty amount with unit "Sliding". A blank, "[New]" or "0"
    ''' dose gets amount 0 when Med_Key is positive, and the -1 marker, meaning an empty amount,
    ''' otherwise. Other text is prefixed with "0" and its leading number taken by first_num. Equals
    ''' is used because NaN never tests equal with =, and a NaN result becomes 0.
    ''' </summary>
    Private Sub Split_Dosage(ByVal txt As String)
        Try
            If String.Compare(txt.Trim, "Sliding", True) = 0 Then
                lclDoseAmt = "" : lclDoseText = "Sliding" : Return
            End If

            Dim dosText As String, dosAmt As Double
            If txt.Trim.Length = 0 OrElse txt.Trim = "[New]" OrElse txt.Trim = "0" Then
                If Me.lclMed_Key > 0 Then dosAmt = 0.0 Else dosAmt = -1
                dosText = ""
            Else
                dosText = "0" & txt
                dosAmt = first_num(dosText)
                If dosAmt.Equals(Double.NaN) Then dosAmt = 0.0
            End If

            ' Values above -1 are formatted; -1 and anything lower leave the amount empty.
            If dosAmt > -1 Then
                lclDoseAmt = FmtNumber(dosAmt, True)
            Else
                lclDoseAmt = ""
            End If
            lclDoseText = dosText.Trim

        Catch ex As Exception
            If uiTrace Then Put2LogFile("dispMedDose.Split_Dosage: Error - " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Builds "code [details]", where a protocol shows "code [protocol]". Otherwise strength,
    ''' numeric amount, unit, "@ time", frequency and route are joined, and the frequency is always
    ''' preceded by a comma. For example code X1, strength 10mg, amount 2, unit tabs, time 8:00,
    ''' frequency BID and route PO give "X1 [10mg - 2 tabs @ 8:00, BID, PO]". With every detail
    ''' empty the text is "X1 [, ]", which the Replace calls and Trim reduce to "X1".
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim newTxt As String = Me.lclMedCode & " ["

        'If the med is a protocol then "protocol" replaces everything else.
        If MedType = 2 Then
            newTxt &= "protocol"
        Else
            If Strength.Length > 0 Then newTxt &= Strength & " - "
            ' Testing IsNumeric on the raw field leaves out an empty amount.
            If IsNumeric(lclDoseAmt) Then newTxt &= lclDoseAmt & " "
            newTxt &= lclDoseText

            If lclAdminTime.Trim.Length > 0 Then newTxt &= " @ " & lclAdminTime
            newTxt &= ", " & lclFrequency
            If lclRoute.Trim.Length > 0 Then newTxt &= ", " & lclRoute
        End If

        newTxt = (newTxt & "]").Replace("[, ]", "").Replace("[]", "").Trim

        Return newTxt
    End Function

    ''' <summary>
    ''' These strings must be non-Nothing before SetColors or ToString runs, since both call Length
    ''' or Trim on them.
    ''' </summary>
    Private lclStudent_Key As Integer
    Private lclMed_Key As Short, lclMed_No As Integer, lclDose_No As Integer
    Private lclDoseTime_No As Short, lclSeq_No As Short
    Private lclStrength As String, lclDoseAmt As String, lclDoseText As String
    Private lclAdminTime As String, lclStartDate As String, lclEndDate As String
    Private lclFrequency As String, lclRoute As String
    Private lclDoseAmtColor As Media.SolidColorBrush, lclDoseTextColor As Media.SolidColorBrush
    Private lclAdminTimeColor As Media.SolidColorBrush
    Private lclStartDateColor As Media.SolidColorBrush, lclEndDateColor As Media.SolidColorBrush
    Private lclFrequencyColor As Media.SolidColorBrush
End Class
