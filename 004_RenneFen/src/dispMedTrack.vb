' Wraps one MedTrack record as a bindable row for a WPF grid. The constructor copies the record's
' keys, turns its dates and amounts into editable strings and picks two background brushes. After
' that, each setter raises PropertyChanged so bound controls refresh. The brought date, expiration
' date and withdrawn amount feed a shared colouring rule, so changing any of them re-evaluates the
' Brought_Date or Expiration_Date brush. FindSourceIndex maps an edited row back to its position
' in a MedTracks list. Under Option Compare Text, string "=" comparisons here ignore case.
Option Compare Text
Option Explicit On
Option Strict On
Option Infer Off
Imports System.ComponentModel
Imports RenneFen.ProjStuf
Imports NAV4_DBAcc
Imports System.Windows.Media.Brushes

Imports DorvaLor.Share_Rpts
Imports System.Windows.Media
Imports NAV4_DBAcc.SharedFns

''' <summary>
''' Display properties for each medication
''' </summary>
Public Class dispMedTrack : Implements IdispRec, System.ComponentModel.INotifyPropertyChanged

    Private lclText As String = ""
    ''' <summary>
    ''' Each read rebuilds the text from ToString and stores it in lclText, so a value given to the
    ''' setter is replaced on the next read; the setter mainly raises the notification.
    ''' </summary>
    Property Text As String Implements IdispRec.Text
        Get
            lclText = ToString()
            Return lclText
        End Get
        Set(value As String)
            lclText = value
            NotifyPropertyChanged("Text")
        End Set
    End Property
    Private lclIsEnabled As Boolean = False
    Private lclIsSelected As Boolean = False
    Private lclIsChecked As Boolean = False

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Private Sub NotifyPropertyChanged(info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub

    Public Sub New()
        SetColors()
    End Sub
    ''' <summary>
    ''' Writes the backing fields directly rather than the properties, so no PropertyChanged events
    ''' or per-field recolouring happen while the row is half built. The record is only read, even
    ''' though it is passed ByRef.
    ''' </summary>
    Public Sub New(ByRef trk As MedTrack)
        With trk
            Student_Key = .Student_Key
            lclMed_Key = .Med_Key
            lclMed_No = .Med_No
            ' Any stored date before 1900-01-03 counts as unset and shows as blank; otherwise it
            ' is formatted as M/dd/yy, which the date-matching in FindSourceIndex relies on.
            If .Brought_Date < New Date(1900, 1, 3) Then lclBrought_Date = "" Else lclBrought_Date = .Brought_Date.ToString("M/dd/yy")
            lclSeq_No = .Seq_No
            lclAssociatedSeqNo = .AssociatedSeqNo
            ' The medication code comes from the shared MedsLst_All list; an unknown Med_Key
            ' leaves the code blank, so ToString starts with an empty code.
            Dim x As Integer = MedsLst_All.Find_Index(lclMed_Key)
            If x > -1 Then lclMedCode = MedsLst_All(x).Med_Code Else lclMedCode = ""
            lclStatus = .Status()
            If .Expiration_Date < New Date(1900, 1, 3) Then lclExpiration_Date = "" Else lclExpiration_Date = .Expiration_Date.ToString("M/dd/yy")
            ' A negative Start_Level marks a withdrawal rather than a receipt: for example, -5
            ' leaves received and remaining blank and puts the magnitude 5, formatted by
            ' FmtNumber, into AmtWithdrawn.
            If .Start_Level >= 0 Then
                lclAmtReceived = FmtNumber(CDbl(.Start_Level), True)
                lclAmtRemaining = FmtNumber(CDbl(.Current_Level), True)
                lclAmtWithdrawn = ""
            Else
                lclAmtReceived = ""
                lclAmtRemaining = ""
                lclAmtWithdrawn = FmtNumber(CDbl(-.Start_Level), True)
            End If
            ' Cumulative is never taken from the record; it stays blank until assigned through its
            ' property.
            lclCumulative = ""
            lclBrought_By = .Brought_By
            lclDisposition = .Disposition
            ' Colours are chosen only after all fields are filled, because the rules combine the
            ' brought date, expiration date and withdrawn amount.
            SetColors()
        End With

    End Sub

    Public Property IsChecked As Boolean Implements IdispRec.IsChecked
        Get
            Return lclIsChecked
        End Get
        Set(value As Boolean)
            lclIsChecked = value
            NotifyPropertyChanged("IsChecked")
        End Set
    End Property

    Public Property IsEnabled As Boolean Implements IdispRec.IsEnabled
        Get
            Return lclIsEnabled
        End Get
        Set(value As Boolean)
            lclIsEnabled = value
            NotifyPropertyChanged("IsEnabled")
        End Set
    End Property
    Public Property IsSelected As Boolean Implements IdispRec.IsSelected
        Get
            Return lclIsSelected
        End Get
        Set(value As Boolean)
            lclIsSelected = value
            NotifyPropertyChanged("IsSelected")
        End Set
    End Property

    Private lclStudent_Key As Integer = -1
    Property Student_Key As Integer
        Get
            Return lclStudent_Key
        End Get
        Set(value As Integer)
            lclStudent_Key = value
        End Set
    End Property

    Private lclMed_Key As Short = -1
    Property Med_Key As Short
        Get
            Return lclMed_Key
        End Get
        Set(value As Short)
            lclMed_Key = value
        End Set
    End Property

    Private lclMed_No As Integer = -1
    Property Med_No As Integer
        Get
            Return lclMed_No
        End Get
        Set(value As Integer)
            lclMed_No = value
        End Set
    End Property

    Private lclBrought_Date As String = ""
    ''' <summary>
    ''' Returns the stored text only when it is blank, a whole number, a date after 1900-01-01 on a
    ''' non-withdrawal row, or a partly typed date such as "3/1", "3/1/" or "3/1/2". Anything else
    ''' reads as blank, although the text stays stored.
    ''' </summary>
    Property Brought_Date As String
        Get
            If Me.lclBrought_Date.Length = 0 Then Return ""
            If ParseInt(Me.lclBrought_Date, -1) <> -1 Then Return Me.lclBrought_Date
            If IsDate(Me.lclBrought_Date) Then
                ' A withdrawal row never shows a full brought date.
                If Me.AmtWithdrawn.Trim.Length > 0 Then Return ""
                If CDate(Me.lclBrought_Date) > #1/1/1900# Then Return Me.lclBrought_Date
                Return ""
            End If
            If Count_Chars(Me.lclBrought_Date, "/") = 1 Then Return Me.lclBrought_Date
            If Count_Chars(Me.lclBrought_Date, "/") = 2 Then
                If Me.lclBrought_Date.EndsWith("/") Then Return Me.lclBrought_Date
                ' Two slashes with a single character after the last one, such as "3/1/2", is a
                ' year still being typed.
                If "/" = Me.lclBrought_Date.Substring(Me.lclBrought_Date.Length - 2, 1) Then Return Me.lclBrought_Date
                Return ""
            End If
            Return ""
        End Get

        Set(value As String)
            Me.lclBrought_Date = value.Trim
            NotifyPropertyChanged("Brought_Date")
            ' Brought_Date is required only when an expiration date exists and the row is not a
            ' withdrawal.
            If Me.lclBrought_Date.Length = 0 AndAlso Me.lclExpiration_Date.Length > 0 AndAlso Me.AmtWithdrawn.Trim.Length = 0 Then
                Me.Brought_DateColor = brush_Required
            Else
                Me.Brought_DateColor = brush_Window
            End If
        End Set
    End Property


    Private lclSeq_No As Short = -1
    Property Seq_No As Short
        Get
            Return lclSeq_No
        End Get
        Set(value As Short)
            lclSeq_No = value
        End Set
    End Property
    Private lclAssociatedSeqNo As Short
    Property AssociatedSeqNo As Short
        Get
            Return lclAssociatedSeqNo
        End Get
        Set(value As Short)
            lclAssociatedSeqNo = value
        End Set
    End Property
    Private lclMedCode As String = ""
    Private lclStatus As Integer = 0
    Property Status As Integer
        Get
            Return lclStatus
        End Get
        Set(value As Integer)
            lclStatus = value
            NotifyPropertyChanged("Status")
        End Set
    End Property
    Private lclExpiration_Date As String = ""
    Property Expiration_Date As String
        Get
            Return lclExpiration_Date
        End Get
        Set(value As String)
            lclExpiration_Date = value.Trim
            NotifyPropertyChanged("Expiration_Date")
            ' A blank expiration returns early, leaving the Brought_Date brush unchanged; it is
            ' required only on withdrawal rows.
            If lclExpiration_Date.Length = 0 Then
                If Me.AmtWithdrawn.Trim.Length = 0 Then
                    Me.Expiration_DateColor = brush_Window
                Else
                    Me.Expiration_DateColor = brush_Required
                End If
                Return
            ElseIf IsNumeric(Me.lclExpiration_Date) Then
                Me.Expiration_DateColor = brush_Window
            ElseIf IsDate(Me.lclExpiration_Date) AndAlso CDate(Me.lclExpiration_Date) >= Date.Today Then
                Me.Expiration_DateColor = brush_Window
            Else
                ' A past or unparseable date is an error on receipt rows but is accepted on
                ' withdrawal rows.
                If Me.AmtWithdrawn.Trim.Length = 0 Then
                    Me.Expiration_DateColor = brush_Error
                Else
                    Me.Expiration_DateColor = brush_Window
                End If
            End If
            ' Reached only when the expiration is non-blank, so this matches the constructor's
            ' rule that a brought date is required alongside an expiration.
            If Me.lclBrought_Date.Length = 0 AndAlso Me.AmtWithdrawn.Trim.Length = 0 Then
                Me.Brought_DateColor = brush_Required
            Else
                Me.Brought_DateColor = brush_Window
            End If
        End Set
    End Property
    Private lclAmtReceived As String = ""
    Property AmtReceived As String
        Get
            ' A zero or blank amount reads as blank, so empty grid cells stay empty.
            If lclAmtReceived.Length = 0 OrElse lclAmtReceived.Trim = "0" Then Return ""
            Return lclAmtReceived
        End Get
        Set(value As String)
            ' Minus signs are stripped because the sign is carried by which column holds the
            ' amount, not by the text.
            lclAmtReceived = value.Trim.Replace("-", "")
            NotifyPropertyChanged("AmtReceived")
        End Set
    End Property
    Private lclAmtRemaining As String = ""
    Property AmtRemaining As String
        Get
            ' Remaining shows "0" rather than blank only when something was received.
            If lclAmtRemaining.Length = 0 OrElse lclAmtRemaining.Trim = "0" Then
                If AmtReceived.Length = 0 Then Return ""
                Return "0"
            End If
            Return lclAmtRemaining
        End Get
        Set(value As String)
            value = value.Replace("-", "").Trim
            ' The "0" prefix lets blank input parse as 0 and ".5" parse as 0.5; the -9999 fallback
            ' marks unparseable text, which is stored as blank.
            Dim x As Double = ParseDbl("0" + value, -9999)
            If x = -9999 Then
                value = ""
            ElseIf x > ParseDbl(Me.lclAmtReceived, 0) Then
                value = Me.lclAmtReceived
            End If
            lclAmtRemaining = value
            NotifyPropertyChanged("AmtRemaining")
        End Set
    End Property
    Private lclAmtWithdrawn As String = ""
    Property AmtWithdrawn As String
        Get
            If lclAmtWithdrawn.Length = 0 OrElse lclAmtWithdrawn.Trim = "0" Then Return ""
            Return lclAmtWithdrawn
        End Get
        Set(value As String)
            lclAmtWithdrawn = value.Trim.Replace("-", "")
            NotifyPropertyChanged("AmtWithdrawn")

            ' Changing the withdrawn amount re-evaluates only the Brought_Date brush. A non-blank
            ' withdrawal clears the requirement; this branch does not check the expiration date.
            If Me.lclBrought_Date.Length = 0 AndAlso Me.AmtWithdrawn.Trim.Length = 0 Then
                Me.Brought_DateColor = brush_Required
            Else
                Me.Brought_DateColor = brush_Window
            End If
        End Set
    End Property

    Private lclBrought_By As String = ""
    Property Brought_By As String
        Get
            Return lclBrought_By
        End Get
        Set(value As String)
            lclBrought_By = value.Trim
            NotifyPropertyChanged("Brought_By")
        End Set
    End Property

    Private lclCumulative As String = ""
    Property Cumulative As String
        Get
            ' Blank when the row has neither a receipt nor a withdrawal; otherwise a missing or
            ' zero total shows as "0".
            If Me.AmtReceived.Length = 0 AndAlso Me.AmtWithdrawn.Length = 0 Then Return ""
            If lclCumulative.Length = 0 OrElse lclCumulative.Trim = "0" Then Return "0"
            Return lclCumulative
        End Get
        Set(value As String)
            lclCumulative = value.Trim
            NotifyPropertyChanged("Cumulative")
        End Set
    End Property
    Private lclDisposition As String = ""
    Property Disposition As String
        Get
            Return lclDisposition
        End Get
        Set(value As String)
            ' A Nothing value is stored as blank, so the getter never returns Nothing.
            If value Is Nothing Then
                lclDisposition = ""
            Else
                lclDisposition = value.Trim
            End If
            NotifyPropertyChanged("Disposition")
        End Set
    End Property
    Private lclBrought_DateColor As SolidColorBrush
    Property Brought_DateColor As SolidColorBrush
        Get
            Return lclBrought_DateColor
        End Get
        Set(value As SolidColorBrush)
            lclBrought_DateColor = value
            NotifyPropertyChanged("Brought_DateColor")
        End Set
    End Property

    Private lclExpiration_DateColor As SolidColorBrush
    Property Expiration_DateColor As SolidColorBrush
        Get
            Return lclExpiration_DateColor
        End Get
        Set(value As SolidColorBrush)
            lclExpiration_DateColor = value
            NotifyPropertyChanged("Expiration_DateColor")

        End Set
    End Property

    ''' <summary>
    ''' Sets the backing fields mostly directly, raising no events except in the blank-expiration
    ''' branch. It assumes any non-blank expiration converts with CDate, which holds for the M/dd/yy
    ''' text written by the constructor.
    ''' </summary>
    Private Sub SetColors()
        If Me.lclBrought_Date.Length = 0 AndAlso Me.lclExpiration_Date.Length > 0 AndAlso Me.AmtWithdrawn.Trim.Length = 0 Then
            Me.lclBrought_DateColor = brush_Required
        Else
            Me.lclBrought_DateColor = brush_Window
        End If
        If lclExpiration_Date.Length = 0 Then
            If Me.AmtWithdrawn.Trim.Length = 0 Then
                Me.Expiration_DateColor = brush_Window
            Else
                Me.Expiration_DateColor = brush_Required
            End If
        ElseIf CDate(Me.lclExpiration_Date) >= Date.Today OrElse Me.AmtWithdrawn.Trim.Length > 0 Then
            Me.lclExpiration_DateColor = brush_Window
        Else
            Me.lclExpiration_DateColor = brush_Error
        End If
    End Sub

    ''' <summary>
    ''' Function finds this display item in the 'Source' list
    ''' </summary>
    ''' <param name="medTrks">Source list to be searched</param>
    ''' <returns>Index into 'Source' list.  If No match, Index of the last item with same Med_Key, Med_No and Seq_No is returned, If none found -1 is returned</returns>
    ''' <remarks> Matches Med_Key, Med_No, Seq_No, and Brought_Date if possible</remarks>
    Public Function FindSourceIndex(medTrks As MedTracks) As Integer
        ' Holds the index of the last row whose keys match, used when no row also matches the
        ' brought date.
        Dim i As Integer = -1
        For x As Integer = 0 To medTrks.Count - 1
            With medTrks(x)
                If .Med_Key = Me.Med_Key AndAlso .Med_No = Me.Med_No AndAlso .Seq_No = Me.Seq_No Then
                    ' Both dates count as unset when the source date is before 1901-01-03 and the
                    ' row's is blank. Otherwise the source date is formatted the same way as the
                    ' constructor and compared to the stored text, so a partly typed date never
                    ' matches.
                    If (.Brought_Date < #1/3/1901# AndAlso Me.lclBrought_Date.Length = 0) OrElse .Brought_Date.ToString("M/dd/yy") = Me.lclBrought_Date Then Return x
                    i = x
                End If
            End With
        Next
        ' For example, if rows 2 and 5 share the keys but neither date matches, 5 is returned; -1
        ' means no row shares the keys.
        Return i
    End Function
    ''' <summary>
    ''' Uses the raw stored dates, not the filtered Brought_Date getter, so partial or withdrawal
    ''' dates still appear; a blank code gives text starting " [".
    ''' </summary>
    Public Overrides Function ToString() As String
        Return lclMedCode + " [" + lclBrought_Date + " - " + lclExpiration_Date + "]"
    End Function

End Class
