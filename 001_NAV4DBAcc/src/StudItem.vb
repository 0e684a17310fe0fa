Option Explicit On
Option Infer On
Option Strict On

''' <summary>
''' A student entry for lists. ToString returns the name, so list controls show it.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> Public Class StudItem
  Private lclStudent_Key As Int32
  Private lclStudent_Name As String
  Private lclGrade As Short
  Private lclTeacher_Key As Int32
  Private lclStudent_ID As String
  Private lclIsSelected As Boolean

  ''' <summary>
  ''' Keys of -1, a grade of -9 and empty strings mark values not yet set.
  ''' </summary>
  Public Sub New()
    lclStudent_Key = -1
    lclStudent_Name = ""
    lclGrade = -9
    lclTeacher_Key = -1
    lclStudent_ID = ""
    lclIsSelected = False
  End Sub
  ''' <summary>
  ''' Assigns through the public properties instead of the backing fields, so every argument passes
  ''' through the same setter code as later updates; a Name or ID of Nothing is stored as Nothing,
  ''' not as an empty string.
  ''' </summary>
  Public Sub New(ByVal SKey As Int32, Name As String, Grd As Int16, TKey As Int32, ID As String)
    Me.Student_Key = SKey
    Me.Student_Name = Name
    Me.Grade = Grd
    Me.Teacher_Key = TKey
    Me.Student_ID = ID
    ' New entries always start unselected, whatever the other arguments are.
    Me.IsSelected = False
  End Sub

  ''' <summary>
  ''' Reads return -9 until a grade is set, so sorting or comparing by grade places unset entries
  ''' before grade 0.
  ''' </summary>
  Public Property Grade() As Int16
    Set(ByVal value As Int16)
      If IsDBNull(value) Then
        lclGrade = -9
      Else
        lclGrade = value
      End If
    End Set
    Get
      Return lclGrade
    End Get
  End Property
  ''' <summary>
  ''' Only this setter and the two constructors change the flag, and nothing in the class ties it to
  ''' the other fields, so a list's selection state has to be pushed here by the caller.
  ''' </summary>
  Public Property IsSelected() As Boolean
    Set(ByVal value As Boolean)
      If IsDBNull(value) Then
        lclIsSelected = False
      Else
        lclIsSelected = value
      End If
    End Set
    Get
      Return lclIsSelected
    End Get
  End Property
  Public Property Student_ID() As String
    Set(ByVal value As String)
      If IsDBNull(value) Then
        lclStudent_ID = ""
      Else
        lclStudent_ID = value
      End If
    End Set
    Get
      Return lclStudent_ID
    End Get
  End Property
  ''' <summary>
  ''' Keys read -1 after the parameterless constructor; the second constructor stores whatever key
  ''' it is given, including -1.
  ''' </summary>
  Public Property Student_Key() As Int32
    Set(ByVal value As Int32)
      If IsDBNull(value) Then
        lclStudent_Key = -1
      Else
        lclStudent_Key = value
      End If
    End Set
    Get
      Return lclStudent_Key
    End Get
  End Property
  Public Property Student_Name() As String
    Set(ByVal value As String)
      If IsDBNull(value) Then
        lclStudent_Name = ""
      Else
        lclStudent_Name = value
      End If
    End Set
    Get
      Return lclStudent_Name
    End Get
  End Property
  Public Property Teacher_Key() As Int32
    Set(ByVal value As Int32)
      If IsDBNull(value) Then
        lclTeacher_Key = -1
      Else
        lclTeacher_Key = value
      End If
    End Set
    Get
      Return lclTeacher_Key
    End Get
  End Property

  ''' <summary>
  ''' Returns the backing field directly, so an entry built with the parameterless constructor shows
  ''' as empty text and one given a Nothing name returns Nothing.
  ''' </summary>
  Public Overrides Function ToString() As String
    Return lclStudent_Name
  End Function

End Class
