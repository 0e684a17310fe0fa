' Holds one immunization entry for WPF display: its code, name and requirement values, eighteen
' dose-date slots with matching brush slots, deferral and exemption values, and the drop-down
' flags required by IdispRec. A record is built either empty or from an St_Immun, and both
' constructors end by calling init, which blanks every text field and gives every brush its
' starting value. Date getters pass the stored text through DisplayDate, so readers get formatted
' text while the backing fields keep exactly what was set. Numbered slots are reached by index
' through dateGet, dateSet and setColor, and Copy clones a record through the public getters and
' setters. Option Compare Text makes the = string comparisons in this file case-insensitive; .NET
' methods such as EndsWith and Contains are not affected by it.
Option Compare Text

Imports System.ComponentModel
Imports NAV4_DBAcc

''' <summary>
''' Bound properties raise PropertyChanged from their setters, so WPF views refresh when a value is
''' assigned through the property rather than through its backing field.
''' </summary>
Public Class dispImm
    Implements IdispRec
    Implements INotifyPropertyChanged

#Region "properties"

    ''' <summary>
    ''' Setting Text raises a change notice, but it never changes what Text returns, because the
    ''' getter rebuilds lclText from ToString on every read, so Text always reads as ImmType.
    ''' </summary>
    Private lclText As String = "" '--- from IdispRec  (is shown in combo dd)
    Public Property Text As String Implements IdispRec.Text
        Get
            lclText = Me.ToString
            Return lclText
        End Get
        Set(value As String)
            lclText = value
            NotifyPropertyChanged("Text")
        End Set
    End Property

    ''' <summary>
    ''' Starts False, so a new record stays disabled until a caller sets IsEnabled.
    ''' </summary>
    Private lclIsEnabled As Boolean = False '--- from IdispRec  (if immun is eligible)
    Public Property IsEnabled As Boolean Implements IdispRec.IsEnabled
        Get
            Return lclIsEnabled
        End Get
        Set(value As Boolean)
            lclIsEnabled = value
            NotifyPropertyChanged("IsEnabled")
        End Set
    End Property

    Private lclIsSelected As Boolean = False '--- from IdispRec  (if immun is selected from dd - not really ised??)
    Public Property IsSelected As Boolean Implements IdispRec.IsSelected
        Get
            Return lclIsSelected
        End Get
        Set(value As Boolean)
            lclIsSelected = value
            NotifyPropertyChanged("IsSelected")
        End Set
    End Property

    Private lclIsChecked As Boolean = False '--- from IdispRec ( if immun is selected with checkbox)
    Public Property IsChecked As Boolean Implements IdispRec.IsChecked
        Get
            Return lclIsChecked
        End Get
        Set(value As Boolean)
            lclIsChecked = value
            NotifyPropertyChanged("IsChecked")
        End Set
    End Property

    ''' <summary>
    ''' The event is raised synchronously on the caller's thread, and handlers run before the setter
    ''' returns.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' The name passed in must match the property name exactly, or a binding on that property will
    ''' not pick up the change.
    ''' </summary>
    Private Sub NotifyPropertyChanged(info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub

    ''' <summary>
    ''' Stays -1 for records made with the parameterless constructor until ImmCode is assigned; the
    ''' St_Immun constructor replaces it.
    ''' </summary>
    Private lclImmCode As Short = -1
    Private lclImmType As String = ""
    ''' <summary>
    ''' Has no initializer; both constructors give it a brush through init.
    ''' </summary>
    Private lclImmColor As System.Windows.Media.SolidColorBrush
    Private lclIsRequired As Boolean = False
    Private lclNumRequired As Integer = 0


    Public Sub New()
        init()
    End Sub

    ''' <summary>
    ''' Copies the code, name, required flag and series count from imm, then calls init. This order
    ''' is safe because init resets only text, date and brush fields and leaves these four values in
    ''' place. The series count goes through the NumRequired setter, which only stores it.
    ''' </summary>
    Public Sub New(ByRef imm As St_Immun)
        With imm
            lclImmCode = .Immuniz_Code
            lclImmType = .Immuniz_Name
            lclIsRequired = .Required
            NumRequired = .Series
        End With
        init()
    End Sub


    ''' <summary>
    ''' The ImmCode, ImmType, IsRequired and NumRequired setters raise no PropertyChanged. A bound
    ''' view therefore shows changes to them only when it rereads the record, and this includes
    ''' Text, which is derived from ImmType.
    ''' </summary>
    Public Property ImmCode As Short
        Get
            Return lclImmCode
        End Get
        Set(value As Short)
            lclImmCode = value
        End Set
    End Property
    Public Property ImmType As String
        Get
            Return lclImmType
        End Get
        Set(value As String)
            lclImmType = value
        End Set
    End Property


    Public Property IsRequired As Boolean
        Get
            Return lclIsRequired
        End Get
        Set(value As Boolean)
            lclIsRequired = value
        End Set
    End Property
    Public Property NumRequired As Integer
        Get
            Return lclNumRequired
        End Get
        Set(value As Integer)
            lclNumRequired = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing until init sets it to "". Its setter raises no change notice.
    ''' </summary>
    Private lclSubImms As String
    Public Property SubImms As String
        Get
            Return lclSubImms
        End Get
        Set(value As String)
            lclSubImms = value
        End Set
    End Property

    Private lclDeferralDate As String
    ''' <summary>
    ''' Reads go through DisplayDate, so the returned text can differ from the stored text. For
    ''' example, under a month-first culture a stored "03/04/2021" reads back as "3/4/21".
    ''' </summary>
    Public Property DeferralDate As String
        Get
            Return DisplayDate(lclDeferralDate)
        End Get
        Set(value As String)
            lclDeferralDate = value
            NotifyPropertyChanged("DeferralDate")
        End Set
    End Property

    ''' <summary>
    ''' Stored and returned unchanged, unlike the date fields on either side, which are formatted on
    ''' read.
    ''' </summary>
    Private lclExemption As String
    Public Property Exemption As String
        Get
            Return lclExemption
        End Get
        Set(value As String)
            lclExemption = value
            NotifyPropertyChanged("Exemption")
        End Set
    End Property

    Private lclExemptionDate As String
    ''' <summary>
    ''' Formatted on read by DisplayDate in the same way as DeferralDate.
    ''' </summary>
    Public Property ExemptionDate As String
        Get
            Return DisplayDate(lclExemptionDate)
        End Get
        Set(value As String)
            lclExemptionDate = value
            NotifyPropertyChanged("ExemptionDate")
        End Set
    End Property

    ''' <summary>
    ''' ImmDate_1 through ImmDate_18 all follow one pattern: the raw text is stored, DisplayDate is
    ''' applied on read, and the change notice carries the property's own name. A new slot would
    ''' need matching entries in init, Copy, dateGet and dateSet, plus a paired ImmColor slot and a
    ''' case in setColor.
    ''' </summary>
    Private lclImmDate_1 As String
    Public Property ImmDate_1 As String
        Get
            Return DisplayDate(lclImmDate_1)
        End Get
        Set(value As String)
            lclImmDate_1 = value
            NotifyPropertyChanged("ImmDate_1")
        End Set
    End Property
    Private lclImmDate_2 As String
    Public Property ImmDate_2 As String
        Get
            Return DisplayDate(lclImmDate_2)
        End Get
        Set(value As String)
            lclImmDate_2 = value
            NotifyPropertyChanged("ImmDate_2")
        End Set
    End Property
    Private lclImmDate_3 As String
    Public Property ImmDate_3 As String
        Get
            Return DisplayDate(lclImmDate_3)
        End Get
        Set(value As String)
            lclImmDate_3 = value
            NotifyPropertyChanged("ImmDate_3")
        End Set
    End Property
    Private lclImmDate_4 As String
    Public Property ImmDate_4 As String
        Get
            Return DisplayDate(lclImmDate_4)
        End Get
        Set(value As String)
            lclImmDate_4 = value
            NotifyPropertyChanged("ImmDate_4")
        End Set
    End Property
    Private lclImmDate_5 As String
    Public Property ImmDate_5 As String
        Get
            Return DisplayDate(lclImmDate_5)
        End Get
        Set(value As String)
            lclImmDate_5 = value
            NotifyPropertyChanged("ImmDate_5")
        End Set
    End Property
    Private lclImmDate_6 As String
    Public Property ImmDate_6 As String
        Get
            Return DisplayDate(lclImmDate_6)
        End Get
        Set(value As String)
            lclImmDate_6 = value
            NotifyPropertyChanged("ImmDate_6")
        End Set
    End Property
    Private lclImmDate_7 As String
    Public Property ImmDate_7 As String
        Get
            Return DisplayDate(lclImmDate_7)
        End Get
        Set(value As String)
            lclImmDate_7 = value
            NotifyPropertyChanged("ImmDate_7")
        End Set
    End Property
    Private lclImmDate_8 As String
    Public Property ImmDate_8 As String
        Get
            Return DisplayDate(lclImmDate_8)
        End Get
        Set(value As String)
            lclImmDate_8 = value
            NotifyPropertyChanged("ImmDate_8")
        End Set
    End Property
    Private lclImmDate_9 As String
    Public Property ImmDate_9 As String
        Get
            Return DisplayDate(lclImmDate_9)
        End Get
        Set(value As String)
            lclImmDate_9 = value
            NotifyPropertyChanged("ImmDate_9")
        End Set
    End Property
    Private lclImmDate_10 As String
    Public Property ImmDate_10 As String
        Get
            Return DisplayDate(lclImmDate_10)
        End Get
        Set(value As String)
            lclImmDate_10 = value
            NotifyPropertyChanged("ImmDate_10")
        End Set
    End Property
    Private lclImmDate_11 As String
    Public Property ImmDate_11 As String
        Get
            Return DisplayDate(lclImmDate_11)
        End Get
        Set(value As String)
            lclImmDate_11 = value
            NotifyPropertyChanged("ImmDate_11")
        End Set
    End Property
    Private lclImmDate_12 As String
    Public Property ImmDate_12 As String
        Get
            Return DisplayDate(lclImmDate_12)
        End Get
        Set(value As String)
            lclImmDate_12 = value
            NotifyPropertyChanged("ImmDate_12")
        End Set
    End Property
    Private lclImmDate_13 As String
    Public Property ImmDate_13 As String
        Get
            Return DisplayDate(lclImmDate_13)
        End Get
        Set(value As String)
            lclImmDate_13 = value
            NotifyPropertyChanged("ImmDate_13")
        End Set
    End Property
    Private lclImmDate_14 As String
    Public Property ImmDate_14 As String
        Get
            Return DisplayDate(lclImmDate_14)
        End Get
        Set(value As String)
            lclImmDate_14 = value
            NotifyPropertyChanged("ImmDate_14")
        End Set
    End Property
    Private lclImmDate_15 As String
    Public Property ImmDate_15 As String
        Get
            Return DisplayDate(lclImmDate_15)
        End Get
        Set(value As String)
            lclImmDate_15 = value
            NotifyPropertyChanged("ImmDate_15")
        End Set
    End Property
    Private lclImmDate_16 As String
    Public Property ImmDate_16 As String
        Get
            Return DisplayDate(lclImmDate_16)
        End Get
        Set(value As String)
            lclImmDate_16 = value
            NotifyPropertyChanged("ImmDate_16")
        End Set
    End Property
    Private lclImmDate_17 As String
    Public Property ImmDate_17 As String
        Get
            Return DisplayDate(lclImmDate_17)
        End Get
        Set(value As String)
            lclImmDate_17 = value
            NotifyPropertyChanged("ImmDate_17")
        End Set
    End Property
    Private lclImmDate_18 As String
    Public Property ImmDate_18 As String
        Get
            Return DisplayDate(lclImmDate_18)
        End Get
        Set(value As String)
            lclImmDate_18 = value
            NotifyPropertyChanged("ImmDate_18")
        End Set
    End Property

    ''' <summary>
    ''' The record-wide brush, separate from the per-slot brushes; init gives it its first value
    ''' through ConvertHex2Brush.
    ''' </summary>
    Public Property ImmColor As System.Windows.Media.SolidColorBrush
        Get
            Return lclImmColor
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclImmColor = value
            NotifyPropertyChanged("ImmColor")
        End Set
    End Property

    ''' <summary>
    ''' ImmColor_1 through ImmColor_18 pair by number with ImmDate_1 through ImmDate_18. setColor
    ''' reaches them by index, and each one starts as brush_Window.
    ''' </summary>
    Private lclImmColor_1 As System.Windows.Media.SolidColorBrush
    Public Property ImmColor_1 As System.Windows.Media.SolidColorBrush
        Get
            Return lclImmColor_1
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclImmColor_1 = value
            NotifyPropertyChanged("ImmColor_1")
        End Set
    End Property
    Private lclImmColor_2 As System.Windows.Media.SolidColorBrush
    Public Property ImmColor_2 As System.Windows.Media.SolidColorBrush
        Get
            Return lclImmColor_2
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclImmColor_2 = value
            NotifyPropertyChanged("ImmColor_2")
        End Set
    End Property
    Private lclImmColor_3 As System.Windows.Media.SolidColorBrush
    Public Property ImmColor_3 As System.Windows.Media.SolidColorBrush
        Get
            Return lclImmColor_3
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclImmColor_3 = value
            NotifyPropertyChanged("ImmColor_3")
        End Set
    End Property
    Private lclImmColor_4 As System.Windows.Media.SolidColorBrush
    Public Property ImmColor_4 As System.Windows.Media.SolidColorBrush
        Get
            Return lclImmColor_4
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclImmColor_4 = value
            NotifyPropertyChanged("ImmColor_4")
        End Set
    End Property
    Private lclImmColor_5 As System.Windows.Media.SolidColorBrush
    Public Property ImmColor_5 As System.Windows.Media.SolidColorBrush
        Get
            Return lclImmColor_5
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclImmColor_5 = value
            NotifyPropertyChanged("ImmColor_5")
        End Set
    End Property
    Private lclImmColor_6 As System.Windows.Media.SolidColorBrush
    Public Property ImmColor_6 As System.Windows.Media.SolidColorBrush
        Get
            Return lclImmColor_6
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclImmColor_6 = value
            NotifyPropertyChanged("ImmColor_6")
        End Set
    End Property
    Private lclImmColor_7 As System.Windows.Media.SolidColorBrush
    Public Property ImmColor_7 As System.Windows.Media.SolidColorBrush
        Get
            Return lclImmColor_7
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclImmColor_7 = value
            NotifyPropertyChanged("ImmColor_7")
        End Set
    End Property
    Private lclImmColor_8 As System.Windows.Media.SolidColorBrush
    Public Property ImmColor_8 As System.Windows.Media.SolidColorBrush
        Get
            Return lclImmColor_8
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclImmColor_8 = value
            NotifyPropertyChanged("ImmColor_8")
        End Set
    End Property
    Private lclImmColor_9 As System.Windows.Media.SolidColorBrush
    Public Property ImmColor_9 As System.Windows.Media.SolidColorBrush
        Get
            Return lclImmColor_9
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclImmColor_9 = value
            NotifyPropertyChanged("ImmColor_9")
        End Set
    End Property
    Private lclImmColor_10 As System.Windows.Media.SolidColorBrush
    Public Property ImmColor_10 As System.Windows.Media.SolidColorBrush
        Get
            Return lclImmColor_10
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclImmColor_10 = value
            NotifyPropertyChanged("ImmColor_10")
        End Set
    End Property
    Private lclImmColor_11 As System.Windows.Media.SolidColorBrush
    Public Property ImmColor_11 As System.Windows.Media.SolidColorBrush
        Get
            Return lclImmColor_11
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclImmColor_11 = value
            NotifyPropertyChanged("ImmColor_11")
        End Set
    End Property
    Private lclImmColor_12 As System.Windows.Media.SolidColorBrush
    Public Property ImmColor_12 As System.Windows.Media.SolidColorBrush
        Get
            Return lclImmColor_12
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclImmColor_12 = value
            NotifyPropertyChanged("ImmColor_12")
        End Set
    End Property
    Private lclImmColor_13 As System.Windows.Media.SolidColorBrush
    Public Property ImmColor_13 As System.Windows.Media.SolidColorBrush
        Get
            Return lclImmColor_13
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclImmColor_13 = value
            NotifyPropertyChanged("ImmColor_13")
        End Set
    End Property
    Private lclImmColor_14 As System.Windows.Media.SolidColorBrush
    Public Property ImmColor_14 As System.Windows.Media.SolidColorBrush
        Get
            Return lclImmColor_14
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclImmColor_14 = value
            NotifyPropertyChanged("ImmColor_14")
        End Set
    End Property
    Private lclImmColor_15 As System.Windows.Media.SolidColorBrush
    Public Property ImmColor_15 As System.Windows.Media.SolidColorBrush
        Get
            Return lclImmColor_15
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclImmColor_15 = value
            NotifyPropertyChanged("ImmColor_15")
        End Set
    End Property
    Private lclImmColor_16 As System.Windows.Media.SolidColorBrush
    Public Property ImmColor_16 As System.Windows.Media.SolidColorBrush
        Get
            Return lclImmColor_16
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclImmColor_16 = value
            NotifyPropertyChanged("ImmColor_16")
        End Set
    End Property
    Private lclImmColor_17 As System.Windows.Media.SolidColorBrush
    Public Property ImmColor_17 As System.Windows.Media.SolidColorBrush
        Get
            Return lclImmColor_17
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclImmColor_17 = value
            NotifyPropertyChanged("ImmColor_17")
        End Set
    End Property
    Private lclImmColor_18 As System.Windows.Media.SolidColorBrush
    Public Property ImmColor_18 As System.Windows.Media.SolidColorBrush
        Get
            Return lclImmColor_18
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclImmColor_18 = value
            NotifyPropertyChanged("ImmColor_18")
        End Set
    End Property

    ''' <summary>
    ''' init never assigns this field, so Reason reads Nothing until it is set. Copy does not carry
    ''' it over.
    ''' </summary>
    Private lclReason As String
    Public Property Reason As String
        Get
            Return lclReason
        End Get
        Set(value As String)
            lclReason = value
            NotifyPropertyChanged("Reason")
        End Set
    End Property

    ''' <summary>
    ''' Writes backing fields directly, so no PropertyChanged fires. Calling init on a record that
    ''' is already bound resets its dates and brushes without telling the view. It leaves the code,
    ''' name, requirement values, the four IdispRec flags and Reason untouched.
    ''' </summary>
    Public Sub init()
        ' Because these fields are set to "" and not left as Nothing, the date getters can safely
        ' call Trim inside DisplayDate on a fresh record.
        lclSubImms = ""
        lclDeferralDate = ""
        lclExemption = ""
        lclExemptionDate = ""
        lclImmDate_1 = ""
        lclImmDate_2 = ""
        lclImmDate_3 = ""
        lclImmDate_4 = ""
        lclImmDate_5 = ""
        lclImmDate_6 = ""
        lclImmDate_7 = ""
        lclImmDate_8 = ""
        lclImmDate_9 = ""
        lclImmDate_10 = ""
        lclImmDate_11 = ""
        lclImmDate_12 = ""
        lclImmDate_13 = ""
        lclImmDate_14 = ""
        lclImmDate_15 = ""
        lclImmDate_16 = ""
        lclImmDate_17 = ""
        lclImmDate_18 = ""
        ' Builds the record-wide brush from a hex string through clsRGB.ConvertHex2Brush.
        lclImmColor = clsRGB.ConvertHex2Brush("#FFF5F5F5")
        ' Every slot receives the same brush_Window reference, not a separate brush for each slot.
        lclImmColor_1 = brush_Window
        lclImmColor_2 = brush_Window
        lclImmColor_3 = brush_Window
        lclImmColor_4 = brush_Window
        lclImmColor_5 = brush_Window
        lclImmColor_6 = brush_Window
        lclImmColor_7 = brush_Window
        lclImmColor_8 = brush_Window
        lclImmColor_9 = brush_Window
        lclImmColor_10 = brush_Window
        lclImmColor_11 = brush_Window
        lclImmColor_12 = brush_Window
        lclImmColor_13 = brush_Window
        lclImmColor_14 = brush_Window
        lclImmColor_15 = brush_Window
        lclImmColor_16 = brush_Window
        lclImmColor_17 = brush_Window
        lclImmColor_18 = brush_Window
    End Sub
    ''' <summary>
    ''' Builds a new record from fromImm, not from Me, so the instance it is called on only serves
    ''' as a way to reach the method. Values are read through the public getters, so the copy's date
    ''' fields hold the DisplayDate form of the source, such as "3/4/21" for a stored "03/04/2021",
    ''' and not the raw text. Brushes are assigned by reference, so the copy and the source share
    ''' brush objects. IsChecked and Reason keep their new-instance values.
    ''' </summary>
    Public Function Copy(ByRef fromImm As dispImm) As dispImm
        ' The parameterless constructor runs init first, so any field not assigned below keeps its
        ' init default in the copy.
        Copy = New dispImm
        With fromImm
            ' This has no lasting effect on what the copy displays: the copy's Text getter returns
            ' ImmType, which is assigned a few lines below.
            Copy.Text = .Text
            Copy.IsEnabled = .IsEnabled
            Copy.IsSelected = .IsSelected

            Copy.ImmCode = .ImmCode
            Copy.ImmType = .ImmType
            Copy.ImmColor = .ImmColor
            Copy.IsRequired = .IsRequired
            Copy.NumRequired = .NumRequired

            Copy.SubImms = .SubImms

            ' Copies the formatted deferral value; reformatting it on a later read gives the same
            ' result for an M/d/yy date such as "3/4/21".
            Copy.DeferralDate = .DeferralDate
            Copy.Exemption = .Exemption
            Copy.ExemptionDate = .ExemptionDate

            ' Each slot is copied through its setter, so the new record raises eighteen date
            ' notices here, though nothing is listening to it yet.
            Copy.ImmDate_1 = .ImmDate_1
            Copy.ImmDate_2 = .ImmDate_2
            Copy.ImmDate_3 = .ImmDate_3
            Copy.ImmDate_4 = .ImmDate_4
            Copy.ImmDate_5 = .ImmDate_5
            Copy.ImmDate_6 = .ImmDate_6
            Copy.ImmDate_7 = .ImmDate_7
            Copy.ImmDate_8 = .ImmDate_8
            Copy.ImmDate_9 = .ImmDate_9
            Copy.ImmDate_10 = .ImmDate_10
            Copy.ImmDate_11 = .ImmDate_11
            Copy.ImmDate_12 = .ImmDate_12
            Copy.ImmDate_13 = .ImmDate_13
            Copy.ImmDate_14 = .ImmDate_14
            Copy.ImmDate_15 = .ImmDate_15
            Copy.ImmDate_16 = .ImmDate_16
            Copy.ImmDate_17 = .ImmDate_17
            Copy.ImmDate_18 = .ImmDate_18

            ' Shares the source's brush objects slot by slot instead of creating new brushes.
            Copy.ImmColor_1 = .ImmColor_1
            Copy.ImmColor_2 = .ImmColor_2
            Copy.ImmColor_3 = .ImmColor_3
            Copy.ImmColor_4 = .ImmColor_4
            Copy.ImmColor_5 = .ImmColor_5
            Copy.ImmColor_6 = .ImmColor_6
            Copy.ImmColor_7 = .ImmColor_7
            Copy.ImmColor_8 = .ImmColor_8
            Copy.ImmColor_9 = .ImmColor_9
            Copy.ImmColor_10 = .ImmColor_10
            Copy.ImmColor_11 = .ImmColor_11
            Copy.ImmColor_12 = .ImmColor_12
            Copy.ImmColor_13 = .ImmColor_13
            Copy.ImmColor_14 = .ImmColor_14
            Copy.ImmColor_15 = .ImmColor_15
            Copy.ImmColor_16 = .ImmColor_16
            Copy.ImmColor_17 = .ImmColor_17
            Copy.ImmColor_18 = .ImmColor_18
        End With
    End Function
    ''' <summary>
    ''' Maps 1 through 18 to the matching ImmDate slot and returns its displayed form. Any other
    ''' number, including 0 and negative values, returns "".
    ''' </summary>
    Public Function dateGet(fldNo As Integer) As String
        Select Case fldNo
            Case 1 : dateGet = ImmDate_1
            Case 2 : dateGet = ImmDate_2
            Case 3 : dateGet = ImmDate_3
            Case 4 : dateGet = ImmDate_4
            Case 5 : dateGet = ImmDate_5
            Case 6 : dateGet = ImmDate_6
            Case 7 : dateGet = ImmDate_7
            Case 8 : dateGet = ImmDate_8
            Case 9 : dateGet = ImmDate_9
            Case 10 : dateGet = ImmDate_10
            Case 11 : dateGet = ImmDate_11
            Case 12 : dateGet = ImmDate_12
            Case 13 : dateGet = ImmDate_13
            Case 14 : dateGet = ImmDate_14
            Case 15 : dateGet = ImmDate_15
            Case 16 : dateGet = ImmDate_16
            Case 17 : dateGet = ImmDate_17
            Case 18 : dateGet = ImmDate_18
            Case Else : dateGet = ""
        End Select
    End Function
    ''' <summary>
    ''' Assigns the raw text to slot fldNo through its setter, so a change notice fires. A number
    ''' outside 1 through 18 is ignored silently.
    ''' </summary>
    Public Sub dateSet(fldNo As Integer, dat As String)
        Select Case fldNo
            Case 1 : ImmDate_1 = dat
            Case 2 : ImmDate_2 = dat
            Case 3 : ImmDate_3 = dat
            Case 4 : ImmDate_4 = dat
            Case 5 : ImmDate_5 = dat
            Case 6 : ImmDate_6 = dat
            Case 7 : ImmDate_7 = dat
            Case 8 : ImmDate_8 = dat
            Case 9 : ImmDate_9 = dat
            Case 10 : ImmDate_10 = dat
            Case 11 : ImmDate_11 = dat
            Case 12 : ImmDate_12 = dat
            Case 13 : ImmDate_13 = dat
            Case 14 : ImmDate_14 = dat
            Case 15 : ImmDate_15 = dat
            Case 16 : ImmDate_16 = dat
            Case 17 : ImmDate_17 = dat
            Case 18 : ImmDate_18 = dat
        End Select
    End Sub
    ''' <summary>
    ''' Formats stored text for display by checking four cases in order: blank text, a trailing "+",
    ''' a trailing "-", and a slash date with two or more slashes. Anything else comes back
    ''' unchanged; for example "N/A", which has one slash, is returned as "N/A". dat must not be
    ''' Nothing, because Trim would throw. IsDate and CDate follow the current culture.
    ''' </summary>
    Private Function DisplayDate(dat As String) As String
        ' Whitespace-only text returns "" and not the spaces themselves.
        If dat.Trim.Length = 0 Then Return ""

        ' Replace removes every "+", not just the last one. A remainder that is numeric or not a
        ' date is returned with the suffix restored, so "12+" gives "12+", while "3/4/2021+" gives
        ' "3/4/21+".
        If dat.EndsWith("+") Then
            dat = dat.Replace("+", "")
            ' IsNumeric is tested first, so a numeric remainder is kept as typed even if it would
            ' also parse as a date.
            If (IsNumeric(dat)) OrElse (IsDate(dat) = False) Then
                Return dat & "+"
            Else
                Return CDate(dat).ToString("M/d/yy") & "+"
            End If
        ElseIf dat.EndsWith("-") Then
            ' Replace removes every hyphen, so a hyphen-separated date loses its separators before
            ' the IsDate test. A slash date such as "3/4/2021-" gives "3/4/21-".
            dat = dat.Replace("-", "")
            If (IsNumeric(dat)) OrElse (IsDate(dat) = False) Then
                Return dat & "-"
            Else
                Return CDate(dat).ToString("M/d/yy") & "-"
            End If
        ElseIf (dat.Contains("/")) AndAlso (IsDate(dat)) AndAlso (dat.IndexOf("/") <> dat.LastIndexOf("/")) Then
            ' Two distinct slashes mean the length is at least 2, so the Substring index cannot be
            ' negative. A one-character last part, as in "4/1/1", is returned as typed and not
            ' reformatted.
            If dat.Substring(dat.Length - 2, 1) = "/" Then   '--- something like "4/1/1"
                Return dat
            Else
                Dim lclDat As Date = CDate(dat)
                ' Dates on or before 1/3/1900 display as "". A later date is shortened, so
                ' "04/15/2019" becomes "4/15/19" under a month-first culture.
                If lclDat > #1/3/1900# Then
                    Return lclDat.ToString("M/d/yy")
                Else
                    Return ""
                End If
            End If
        End If

        ' Text that matches none of the cases, such as "Exempt" or a date with a single slash, is
        ' returned unchanged.
        Return dat
    End Function
    ''' <summary>
    ''' Assigns clr to ImmColor slot fldNo through its setter, which raises that slot's change
    ''' notice. A number outside 1 through 18 is ignored silently.
    ''' </summary>
    Public Sub setColor(fldNo As Integer, clr As System.Windows.Media.SolidColorBrush)
        Select Case fldNo
            Case 1 : ImmColor_1 = clr
            Case 2 : ImmColor_2 = clr
            Case 3 : ImmColor_3 = clr
            Case 4 : ImmColor_4 = clr
            Case 5 : ImmColor_5 = clr
            Case 6 : ImmColor_6 = clr
            Case 7 : ImmColor_7 = clr
            Case 8 : ImmColor_8 = clr
            Case 9 : ImmColor_9 = clr
            Case 10 : ImmColor_10 = clr
            Case 11 : ImmColor_11 = clr
            Case 12 : ImmColor_12 = clr
            Case 13 : ImmColor_13 = clr
            Case 14 : ImmColor_14 = clr
            Case 15 : ImmColor_15 = clr
            Case 16 : ImmColor_16 = clr
            Case 17 : ImmColor_17 = clr
            Case 18 : ImmColor_18 = clr
        End Select
    End Sub

    ''' <summary>
    ''' Used by the Text getter and by a ComboBox showing this item. It returns "" for a record
    ''' built with the parameterless constructor until ImmType is set, and the St_Immun name
    ''' otherwise.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return lclImmType '--- by default, for display in ComboBox
    End Function

#End Region

End Class
