Option Compare Text
Imports NAV4_DBAcc
Imports System.ComponentModel

''' <summary>
''' List wrapper for one MedGeneral. Text always shows Med_Code.
''' </summary>
Public Class dispMed
    Implements IdispRec
    Implements INotifyPropertyChanged

    Private lclText As String = ""
    Private lclIsEnabled As Boolean = False
    Private lclIsSelected As Boolean = False
    Private lclIsChecked As Boolean = False
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Property IsChecked As Boolean Implements IdispRec.IsChecked
        Get
            Return lclIsChecked
        End Get
        Set(ByVal value As Boolean)
            lclIsChecked = value
            NotifyPropertyChanged("IsChecked")
        End Set
    End Property

    Public Property IsEnabled As Boolean Implements IdispRec.IsEnabled
        Get
            Return lclIsEnabled
        End Get
        Set(ByVal value As Boolean)
            lclIsEnabled = value
            NotifyPropertyChanged("IsEnabled")
        End Set
    End Property

    Public Property IsSelected As Boolean Implements IdispRec.IsSelected
        Get
            Return lclIsSelected
        End Get
        Set(ByVal value As Boolean)
            lclIsSelected = value
            NotifyPropertyChanged("IsSelected")
        End Set
    End Property

    Public Property Text As String Implements IdispRec.Text
        Get
            ' The getter overwrites lclText with ToString, so a value set through Text raises the
            ' event but is never read back.
            lclText = Me.ToString
            Return lclText
        End Get
        Set(ByVal value As String)
            lclText = value
            NotifyPropertyChanged("Text")
        End Set
    End Property

    Private Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub

    Public Property Med_Code As String
        Get
            Return lclMed_Code
        End Get
        Set(ByVal value As String)
            ' Text also changes here, but only "Med_Code" is raised.
            lclMed_Code = value
            NotifyPropertyChanged("Med_Code")
        End Set
    End Property

    Public Property Med_Key As Short
        Get
            Return lclMed_Key
        End Get
        Set(value As Short)
            ' Med_Key, Med_No and Student_Key raise no change notification, so bound views do not
            ' refresh when they change.
            lclMed_Key = value
        End Set
    End Property

    Public Property Med_No As Integer
        Get
            Return lclMed_No
        End Get
        Set(value As Integer)
            lclMed_No = value
        End Set
    End Property

    Public Property RegimenNo As String
        Get
            Return lclRegimenNo
        End Get
        Set(value As String)
            lclRegimenNo = value
            NotifyPropertyChanged("RegimenNo")
        End Set
    End Property

    Public Property Strength As String
        Get
            Return lclStrength
        End Get
        Set(ByVal value As String)
            lclStrength = value
            NotifyPropertyChanged("Strength")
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


    ''' <summary>
    ''' -1 marks a record not filled from a MedGeneral.
    ''' </summary>
    Private lclStudent_Key As Integer = -1
    Private lclMed_Key As Short = -1
    Private lclMed_No As Integer = -1
    Private lclStrength As String = ""
    Private lclMed_Code As String = ""
    Private lclRegimenNo As String = ""

    Public Sub New()

    End Sub


    Public Sub New(ByRef med As MedGeneral)
        With med
            Student_Key = .Student_Key
            lclMed_Key = .Med_Key
            lclMed_No = .Med_No
            lclStrength = .Strength

            'My join to the Med's file gets me access to the code
            lclMed_Code = MedsLst_All.Get_Code(.Med_Key)
            ' RegimenNo is Med_No as text. For example, Med_No 3 gives "3".
            lclRegimenNo = .Med_No.ToString
        End With
    End Sub

    ''' <summary>
    ''' Returns the first index where Med_Key, Med_No and Strength all match. Failing that, it
    ''' returns the last index where only Med_Key and Med_No match, or -1 if none do.
    ''' </summary>
    Public Function FindSourceIndex(ByVal meds As MedGenerals) As Integer
        Dim i As Integer
        Dim lclSrc_Item As Integer = -1

        For i = 0 To meds.Count - 1
            If meds(i).Med_Key = Me.Med_Key Then
                If meds(i).Med_No = Me.Med_No Then
                    ' Option Compare Text makes this Strength match case-insensitive.
                    If meds(i).Strength = Me.Strength Then
                        Return i
                    Else
                        'Med_key is (almost) the critical key for the file. This is because it was supposed to be
                        'the key for this particular med to this particular student. Sadly, this turned out to be wrong.
                        'So in this table, the Med_Key in combination with Med_No IS THE key for the file.

                        'We go so far as to assume th Med_No is unique for this child when looking at just one med...
                        'Substituting the med_code would be more accurate for record identification and
                        'should likely only be done so when this assumption starts to fall apart.
                        lclSrc_Item = i
                    End If
                End If
            End If
        Next

        Return lclSrc_Item
    End Function

    Public Overrides Function ToString() As String
        Return lclMed_Code
    End Function
End Class
