''' <summary>
''' Holds one student's diagnosis entry, keyed by Student_Key, IHP_No, Seq_No and Diagnosis_No,
''' together with a list of Outcome objects, each of which carries indicators and interventions. The
''' Text property flattens this tree into one string: rows are separated by semicolons, and each row
''' is a list of comma-separated fields. Copy builds an independent record whose outcome list is
''' made by calling each Outcome's own Copy. Every key field and iiFlag starts at -1 until it is
''' assigned.
''' </summary>
Public Class IHP_NicNoc
Private lclStudent_Key As Integer = -1
Private lclIHP_No As Short = -1
Private lclSeq_No As Integer = -1
Private lclDiagnosis_No As Integer = -1
Private lcliiFlag As Integer = -1
''' <summary>
''' The Outcomes property shares this list by reference: its getter returns this same object, and
''' its setter stores the caller's list as it is.
''' </summary>
Private lclOutcomes As New List(Of Outcome)


Public Property Diagnosis_No() As Integer
  Get
     Return Me.lclDiagnosis_No
  End Get
  Set(ByVal Value As Integer)
     If IsDBNull(Value) Then
        Me.lclDiagnosis_No = -1
     Else
        Me.lclDiagnosis_No = Value
     End If
  End Set
End Property

Public Property iiFlag() As Integer
  Get
     Return Me.lcliiFlag
  End Get
  Set(ByVal Value As Integer)
     If IsDBNull(Value) Then
        Me.lcliiFlag = -1
     Else
        Me.lcliiFlag = Value
     End If
  End Set
End Property

Public Property IHP_No() As Int16
  Get
     Return Me.lclIHP_No
  End Get
  Set(ByVal Value As Int16)
     If IsDBNull(Value) Then
        Me.lclIHP_No = 1
     Else
        Me.lclIHP_No = Value
     End If
  End Set
End Property

Public Property Outcomes() As List(Of Outcome)
  Get
     Return lclOutcomes
  End Get
  Set(ByVal Value As List(Of Outcome))
     lclOutcomes = Value
  End Set
End Property

Public Property Seq_No() As Integer
  Get
     Return Me.lclSeq_No
  End Get
  Set(ByVal Value As Integer)
     If IsDBNull(Value) Then
        Me.lclSeq_No = 0
        Exit Property
     End If

     If Me.lclSeq_No <> Value Then
        Me.lclSeq_No = Value
     End If
  End Set
End Property

Public Property Student_Key() As Integer
  Get
     Return Me.lclStudent_Key
  End Get
  Set(ByVal Value As Integer)
     If IsDBNull(Value) Then
        Me.lclStudent_Key = -1
     Else
        Me.lclStudent_Key = Value
     End If
  End Set
End Property

''' <summary>
''' Every row begins with the four key fields, then the outcome number, then a kind flag (0 for an
''' indicator, 1 for an intervention), then the item number and a final field; an outcome with no
''' indicators or no interventions still gets a placeholder row for that kind.
''' </summary>
Public Property Text As String
  Get
     Dim rowTextRoot, rowText, subTxt, subTxt2 As String
     Dim fldDlmtr As String = ", "
     ' Despite its name, this variable accumulates the whole result; a semicolon is added only
     ' when something is already present, so the string never starts with one.
     Dim rowDlmtr As String = ""

     'Write the key
     rowTextRoot = Prep_Fld(Student_Key)
     rowTextRoot &= fldDlmtr & Prep_Fld(IHP_No)
     rowTextRoot &= fldDlmtr & Prep_Fld(Seq_No)
     rowTextRoot &= fldDlmtr & Prep_Fld(Diagnosis_No)

     If Outcomes.Count > 0 Then
        For Each outcome As Outcome In Outcomes
           ' This prefix (the key fields plus the outcome number) is shared by every row written
           ' for the current outcome.
           rowText = rowTextRoot & fldDlmtr & Prep_Fld(outcome.Outcome_No)
           If outcome.Indicators.Count > 0 Then
              For Each Indicator As Indicator In outcome.Indicators
                 subTxt2 = fldDlmtr & Prep_Fld(0) & fldDlmtr & Prep_Fld(Indicator.Indicator_No)
                 ' The three levels are packed into one field, two digits each; for example,
                 ' levels 3, 4 and 12 give "030412".
                 subTxt2 &= fldDlmtr & Indicator.CurrentLevel.ToString("00") & Indicator.MaintainLevel.ToString("00") & Indicator.Increase2Level.ToString("00")
                 If rowDlmtr.Length > 0 Then
                    rowDlmtr &= ";"
                 End If
                 rowDlmtr &= rowText & subTxt2
              Next
           Else
              If rowDlmtr.Length > 0 Then
                 rowDlmtr &= ";"
              End If
              rowDlmtr &= rowText & ", 0, -1, 0"
           End If

           If outcome.Interventions.Count > 0 Then
              For Each Intervention As Intervention In outcome.Interventions
                 subTxt = fldDlmtr & Prep_Fld(1) & fldDlmtr & Prep_Fld(Intervention.Intervention_No)
                 ' Each activity produces its own row, with the activity number last; an
                 ' intervention whose Activities list is empty adds no row at all, because the
                 ' placeholder below is written only when Interventions itself is empty.
                 For Each Activity_No As Integer In Intervention.Activities
                    subTxt2 = subTxt & fldDlmtr & Prep_Fld(Activity_No)
                    If rowDlmtr.Length > 0 Then
                       rowDlmtr &= ";"
                    End If
                    rowDlmtr &= rowText & subTxt2
                 Next
              Next
           Else
              If rowDlmtr.Length > 0 Then
                 rowDlmtr &= ";"
              End If
              rowDlmtr &= rowText & ", 1, -1, 0"
           End If
        Next
     Else
        'no outcome, no intervention
        rowDlmtr = rowTextRoot & ", -1, 0, -1, 0"
     End If
     Return rowDlmtr

  End Get
  Set(ByVal value As String)

  End Set
End Property

''' <summary>
''' Key fields and iiFlag are copied by value. A fresh list receives a copy of each outcome, so
''' adding or removing outcomes on the copy leaves this record's list unchanged.
''' </summary>
Public Function Copy() As IHP_NicNoc
  Dim rec As New IHP_NicNoc

  With rec
     .Student_Key = Student_Key
     .IHP_No = IHP_No
     .Seq_No = Seq_No
     .Diagnosis_No = Diagnosis_No
     .iiFlag = iiFlag
     .Outcomes = New List(Of Outcome)
     For Each e In Outcomes
        .Outcomes.Add(e.Copy)
     Next
  End With

  Return rec

End Function

End Class
