' Holds one scheduled medication entry for a student: the student's details, the medicine with its
' strength, dosage and frequency, scheduled and administration times, starting and current levels,
' notes, and the Admitted_By user. Each instance keeps the NA_Users list it was built with, and
' the Admitted_By setter uses it to produce Admitted_By_Disp. Med_No packs three two-digit parts,
' which are read and written through Med_No_Strength, Med_No_DoseNo and Med_No_SeqNo. Copy builds
' a fresh instance through the setters, so that lookup runs again against the list passed in.
Option Compare Binary
Option Strict On
Option Explicit On
Imports System
Imports System.ComponentModel

<System.Runtime.InteropServices.ComVisible(False)> Public Class clsSchedMed

#Region " Private Data members "
  Private lclStudent_Key As Integer = -1
  Private lclFullName As String = ""
  Private lclGender As String = ""
  Private lclGrade As Short = -9
  Private lclReferenceNo As Integer = -1
  Private lclVisit_No As Short = 0
  Private lclSched_Time As Short = 0
  Private lclAdmin_Time As Short = 0
  Private lclMed_Key As Short = 0
  Private lclMed_No As Integer = -1
  Private lclSeq_No As Short = -1
  Private lclMed_Name As String = ""
  Private lclStrength As String = ""
  Private lclDosage As String = ""
  Private lclFrequency As String = ""
  Private lclStart_Level As Decimal = 0D
  Private lclCurrent_Level As Decimal = 0D
  Private lclMed_Note As String = ""
  Private lclReasonMissed As String = ""
  Private lclAdmitted_By As String = ""
  Private lclProcPerformer As String = ""
  Private lclCanChange As Boolean = True
  Private lclTeacherName As String = ""
  ''' <summary>
  ''' Written only by the Admitted_By setter. It starts as Nothing rather than an empty string, so
  ''' Admitted_By_Disp returns Nothing until Admitted_By is assigned.
  ''' </summary>
  Private lclAdmitted_By_Disp As String
  ''' <summary>
  ''' Supplied by the constructor and used by the Admitted_By setter; it must not be Nothing before
  ''' a non-blank Admitted_By is assigned.
  ''' </summary>
  Private lclUserLst As NA_Users
#End Region

  Public Sub New(ByRef UserLst As NA_Users)
    lclUserLst = UserLst
  End Sub

#Region " Public Fields "
  Property Admin_Time() As Short
    Get
      Return lclAdmin_Time
    End Get
    Set(ByVal Value As Short)
      If IsDBNull(Value) Then
        lclAdmin_Time = 0
      Else
        lclAdmin_Time = Value
      End If
    End Set
  End Property

  Property Admitted_By() As String
    Get
      Return lclAdmitted_By
    End Get
    Set(ByVal Value As String)

      ' A blank or whitespace-only name clears both the code and its display text. Otherwise the
      ' display text is the ToString of the user list's match, computed once here and not
      ' refreshed if the list changes later.
      If IsDBNull(Value) = True OrElse Value.Trim.Length = 0 Then
        lclAdmitted_By = ""
        lclAdmitted_By_Disp = ""
      Else
        lclAdmitted_By = Value
        lclAdmitted_By_Disp = lclUserLst.Find_Rec_Anywhere(-1, Value).ToString
      End If
    End Set
  End Property

  ReadOnly Property Admitted_By_Disp() As String
    Get
      Return lclAdmitted_By_Disp
    End Get
  End Property

  Property CanChange As Boolean
    Get
      Return lclCanChange
    End Get
    Set(ByVal Value As Boolean)
      If IsDBNull(Value) Then
        lclCanChange = False
      Else
        lclCanChange = Value
      End If
    End Set
  End Property

  Property Current_Level() As Decimal
    Get
      Return lclCurrent_Level
    End Get
    Set(ByVal Value As Decimal)
      If IsDBNull(Value) Then
        lclCurrent_Level = 0D
      Else
        lclCurrent_Level = Value
      End If
    End Set
  End Property

  Property Dosage() As String
    Get
      Return lclDosage
    End Get
    Set(ByVal Value As String)
      If IsDBNull(Value) Then
        lclDosage = ""
      Else
        lclDosage = Value
      End If
    End Set
  End Property

  Property Frequency() As String
    Get
      Return lclFrequency
    End Get
    Set(ByVal Value As String)
      If IsDBNull(Value) Then
        lclFrequency = ""
      Else
        lclFrequency = Value
      End If
    End Set
  End Property

  Property FullName() As String
    Get
      Return lclFullName
    End Get
    Set(ByVal Value As String)
      If IsDBNull(Value) Then
        lclFullName = ""
      Else
        lclFullName = Value
      End If
    End Set
  End Property

  Property Gender() As String
    Get
      Return lclGender
    End Get
    Set(ByVal Value As String)
      If IsDBNull(Value) Then
        lclGender = ""
      Else
        lclGender = Value
      End If
    End Set
  End Property

  Property Grade() As Short
    Get
      Return lclGrade
    End Get
    Set(ByVal Value As Short)
      If IsDBNull(Value) Then
        lclGrade = 0
      Else
        lclGrade = Value
      End If
    End Set
  End Property

  Property Med_Key() As Short
    Get
      Return lclMed_Key
    End Get
    Set(ByVal Value As Short)
      If IsDBNull(Value) Then
        lclMed_Key = 0
      Else
        lclMed_Key = Value
      End If
    End Set
  End Property

  Property Med_Name() As String
    Get
      Return lclMed_Name
    End Get
    Set(ByVal Value As String)
      If IsDBNull(Value) Then
        lclMed_Name = ""
      Else
        lclMed_Name = Value
      End If
    End Set
  End Property

  Property Med_No() As Integer
    Get
      Return lclMed_No
    End Get
    Set(ByVal Value As Integer)
      If IsDBNull(Value) Then
        lclMed_No = 0
      Else
        lclMed_No = Value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Med_No holds strength * 10000 + dose number * 100 + sequence number, each part kept in 0..99
  ''' by these setters. For example, 30512 reads as strength 3, dose 5, sequence 12.
  ''' </summary>
  Property Med_No_SeqNo() As Integer
    Get
      Return lclMed_No Mod 100
    End Get
    Set(ByVal Value As Integer)
      If IsDBNull(Value) Then
        Value = 0
      ElseIf Value < 0 Then
        Value = 0
      ElseIf Value > 99 Then
        Value = 99
      End If
      ' Keeps the higher parts and replaces the last two digits: with 30512, setting 7 gives 30500
      ' + 7 = 30507. Values are clamped first, so 150 stores 99.
      lclMed_No = ((lclMed_No \ 100) * 100) + Value
    End Set
  End Property

  Property Med_No_DoseNo() As Integer
    Get
      Return (lclMed_No \ 100) Mod 100
    End Get
    Set(ByVal Value As Integer)
      If IsDBNull(Value) Then
        Value = 0
      ElseIf Value < 0 Then
        Value = 0
      ElseIf Value > 99 Then
        Value = 99
      End If
      ' Rebuilds Med_No from the strength part, the new dose and the old sequence: 30512 with dose
      ' 7 gives 30000 + 700 + 12 = 30712. On the default -1, VB's \ and Mod keep the sign, so -1
      ' Mod 100 is -1 and setting dose 5 yields 499.
      lclMed_No = ((lclMed_No \ 10000) * 10000) + (100 * Value) + (lclMed_No Mod 100)
    End Set
  End Property

  Property Med_No_Strength() As Integer
    Get
      Return (lclMed_No \ 10000)
    End Get
    Set(ByVal Value As Integer)
      If IsDBNull(Value) Then
        Value = 0
      ElseIf Value < 0 Then
        Value = 0
      ElseIf Value > 99 Then
        Value = 99
      End If
      ' Replaces everything above the last four digits: 30512 with strength 12 gives 120000 + 512
      ' = 120512.
      lclMed_No = (10000 * Value) + (lclMed_No Mod 10000)
    End Set
  End Property

  Property Med_Note() As String
    Get
      Return lclMed_Note
    End Get
    Set(ByVal Value As String)
      If IsDBNull(Value) = True Then
        lclMed_Note = ""
      Else
        lclMed_Note = Value
      End If
    End Set
  End Property

  Property ProcPerformer() As String
    Get
      Return lclProcPerformer
    End Get
    Set(ByVal Value As String)
      If IsDBNull(Value) Then
        lclAdmitted_By = ""
      Else
        lclProcPerformer = Value
      End If
    End Set
  End Property

  Property ReasonMissed() As String
    Get
      Return lclReasonMissed
    End Get
    Set(ByVal Value As String)
      If IsDBNull(Value) Then
        lclReasonMissed = ""
      Else
        lclReasonMissed = Value
      End If
    End Set
  End Property

  Property ReferenceNo() As Integer
    Get
      Return lclReferenceNo
    End Get
    Set(ByVal Value As Integer)
      If IsDBNull(Value) Then
        lclReferenceNo = -1
      Else
        lclReferenceNo = Value
      End If
    End Set
  End Property

  Property Sched_Time() As Short
    Get
      Return lclSched_Time
    End Get
    Set(ByVal Value As Short)
      If IsDBNull(Value) Then
        lclSched_Time = 0
      Else
        lclSched_Time = Value
      End If
    End Set
  End Property

  Property Seq_No() As Short
    Get
      Return lclSeq_No
    End Get
    Set(ByVal Value As Short)
      If IsDBNull(Value) Then
        lclSeq_No = -1
      Else
        lclSeq_No = Value
      End If
    End Set
  End Property

  Property Start_Level() As Decimal
    Get
      Return lclStart_Level
    End Get
    Set(ByVal Value As Decimal)
      If IsDBNull(Value) Then
        lclStart_Level = 0D
      Else
        lclStart_Level = Value
      End If
    End Set
  End Property

  Property Strength() As String
    Get
      Return lclStrength
    End Get
    Set(ByVal Value As String)
      If IsDBNull(Value) Then
        lclStrength = ""
      Else
        lclStrength = Value
      End If
    End Set
  End Property

  Property Student_Key() As Integer
    Get
      Return lclStudent_Key
    End Get
    Set(ByVal Value As Integer)
      If IsDBNull(Value) Then
        lclStudent_Key = 0
      Else
        lclStudent_Key = Value
      End If
    End Set
  End Property

  Property TeacherName() As String
    Get
      Return lclTeacherName
    End Get
    Set(ByVal Value As String)
      If IsDBNull(Value) Then
        lclTeacherName = ""
      Else
        lclTeacherName = Value
      End If
    End Set
  End Property

  Property Visit_No() As Short
    Get
      Return lclVisit_No
    End Get
    Set(ByVal Value As Short)
      If IsDBNull(Value) Then
        lclVisit_No = 0
      Else
        lclVisit_No = Value
      End If
    End Set
  End Property

  ReadOnly Property Percent_Remaining() As Decimal
    Get
      Dim lclPercent_Remaining As Decimal
      ' A start level below 1, including 0, reports 100 and never divides. Otherwise the ratio is
      ' capped at 100: start 40 with current 10 gives 25, current 50 gives 100, and a negative
      ' current level gives a negative percentage.
      If lclStart_Level >= 1D Then
        lclPercent_Remaining = 100 * lclCurrent_Level / lclStart_Level
        If lclPercent_Remaining > 100 Then lclPercent_Remaining = 100
      Else
        lclPercent_Remaining = 100
      End If
      Return lclPercent_Remaining
    End Get
  End Property
#End Region

  ''' <summary>
  ''' Every value passes through its setter, so Admitted_By_Disp is looked up again in UserLst
  ''' rather than taken from this instance. Med_No is assigned whole, which carries its three packed
  ''' parts without setting them one by one.
  ''' </summary>
  Public Function Copy(ByRef UserLst As NA_Users) As clsSchedMed
    Return New clsSchedMed(UserLst) With {
      .Student_Key = Student_Key, .FullName = FullName, .Gender = Gender, .Grade = Grade, .ReferenceNo = ReferenceNo,
      .Visit_No = Visit_No, .Sched_Time = Sched_Time, .Admin_Time = Admin_Time, .Med_Key = Med_Key, .Med_No = Med_No,
      .Seq_No = Seq_No, .Med_Name = Med_Name, .Strength = Strength, .Dosage = Dosage, .Frequency = Frequency,
      .Start_Level = Start_Level, .Current_Level = Current_Level, .Med_Note = Med_Note, .ReasonMissed = ReasonMissed,
      .Admitted_By = Admitted_By, .ProcPerformer = ProcPerformer, .CanChange = If(CanChange, True, False),
      .TeacherName = TeacherName
      }
  End Function
End Class
