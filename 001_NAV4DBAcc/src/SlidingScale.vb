' Holds one row of the sliding scale table: a student key and a sequence number that identify it,
' reference numbers, range amounts, BG and carb settings and two unit factors. Integer settings
' start at -1, sequence and reference numbers at 0 and the unit factors at 1. The setters trim and
' cut the two text fields and keep Ref_No from going negative. The record moves three ways:
' FillSQL reads it from a SqlDataReader by column position, Text writes and reads it as a
' delimited string in the same column order, and BuildUpdateStatement renders the SET and WHERE
' parts of an UPDATE keyed by Student_Key and Seq_No.
Option Compare Text
Public Class SlidingScale
   Implements IdbTable

   ''' <summary>
   ''' -1 marks a record not yet tied to a student.
   ''' </summary>
   Private lclStudent_Key As Int32 = -1
   ''' <summary>
   ''' Seq_No and Student_Key together pick the row in BuildUpdateStatement's WHERE clause.
   ''' </summary>
   Private lclSeq_No As Int16 = 0S
   Private lclRef_Key As Int16 = -1S
   Private lclRef_No As Int32 = 0
   Private lclRef_Seq_No As Int32 = 0
   ''' <summary>
   ''' Holds at most 125 characters after trimming; see the Range_Amts setter.
   ''' </summary>
   Private lclRange_Amts As String = ""
   Private lclAutoCalc As Boolean = False
   ''' <summary>
   ''' The BG and carb integer fields use -1 as their unset value.
   ''' </summary>
   Private lclBG_Target As Int32 = -1
   Private lclBG_CorrectionFactor1 As Int32 = -1
   Private lclBG_Threshhold1 As Int32 = -1
   ''' <summary>
   ''' Decimal counterpart of the -1 unset value used by the integer settings.
   ''' </summary>
   Private lclBG_AdminAfterHrs As Decimal = -1D
   Private lclBG_CorrectionFactor2 As Int32 = -1
   Private lclBG_Threshhold2 As Int32 = -1
   Private lclCarbCoverage As Int32 = -1
   Private lclNotes As String = ""
   ''' <summary>
   ''' Both unit factors start at 1, and FillSQL and the Text setter also set them to 1 when the
   ''' source has no unit columns.
   ''' </summary>
   Private lclUnit4CorFac As Decimal = 1D
   Private lclUnit4CarbCnt As Decimal = 1D

   'these variables are not database fields
   Private lclIsNew As Boolean = True
   Private lclModified As Boolean = False

   ''' <summary>
   ''' AutoCalc starts False and is carried unchanged through Text, FillSQL and the update
   ''' statement.
   ''' </summary>
   Public Property AutoCalc() As Boolean
      Get
         Return lclAutoCalc
      End Get
      Set(ByVal Value As Boolean)
         If IsDBNull(Value) Then
            lclAutoCalc = False
         Else
            lclAutoCalc = Value
         End If
      End Set 'Value
   End Property
   Public Property BG_AdminAfterHrs() As Decimal
      Get
         Return lclBG_AdminAfterHrs
      End Get
      Set(ByVal Value As Decimal)
         If IsDBNull(Value) Then
            lclBG_AdminAfterHrs = -1D
         Else
            lclBG_AdminAfterHrs = Value
         End If
      End Set 'Value
   End Property
   Public Property BG_CorrectionFactor1() As Int32
      Get
         Return lclBG_CorrectionFactor1
      End Get
      Set(ByVal Value As Int32)
         If IsDBNull(Value) Then
            lclBG_CorrectionFactor1 = -1
         Else
            lclBG_CorrectionFactor1 = Value
         End If
      End Set 'Value
   End Property
   Public Property BG_CorrectionFactor2() As Int32
      Get
         Return lclBG_CorrectionFactor2
      End Get
      Set(ByVal Value As Int32)
         If IsDBNull(Value) Then
            lclBG_CorrectionFactor2 = -1
         Else
            lclBG_CorrectionFactor2 = Value
         End If
      End Set 'Value
   End Property
   Public Property BG_Target() As Int32
      Get
         Return lclBG_Target
      End Get
      Set(ByVal Value As Int32)
         If IsDBNull(Value) Then
            lclBG_Target = -1
         Else
            lclBG_Target = Value
         End If
      End Set 'Value
   End Property
   Public Property BG_Threshhold1() As Int32
      Get
         Return lclBG_Threshhold1
      End Get
      Set(ByVal Value As Int32)
         If IsDBNull(Value) Then
            lclBG_Threshhold1 = -1
         Else
            lclBG_Threshhold1 = Value
         End If
      End Set 'Value
   End Property
   Public Property BG_Threshhold2() As Int32
      Get
         Return lclBG_Threshhold2
      End Get
      Set(ByVal Value As Int32)
         If IsDBNull(Value) Then
            lclBG_Threshhold2 = -1
         Else
            lclBG_Threshhold2 = Value
         End If
      End Set 'Value
   End Property
   Public Property CarbCoverage() As Int32
      Get
         Return lclCarbCoverage
      End Get
      Set(ByVal Value As Int32)
         If IsDBNull(Value) Then
            lclCarbCoverage = -1
         Else
            lclCarbCoverage = Value
         End If
      End Set 'Value
   End Property
   ''' <summary>
   ''' A freshly built record reports IsNew True until a caller sets it False.
   ''' </summary>
   Public Property IsNew() As Boolean
      Get
         Return lclIsNew
      End Get
      Set(ByVal Value As Boolean)
         If IsDBNull(Value) Then
            lclIsNew = False
         Else
            lclIsNew = Value
         End If
      End Set 'Value
   End Property
   Public Property Modified() As Boolean
      Get
         Return lclModified
      End Get
      Set(ByVal Value As Boolean)
         ' Unlike the other setters, this one stores the value exactly as given.
         lclModified = Value
      End Set
   End Property
   Public Property Notes() As String
      Get
         Return lclNotes
      End Get
      Set(ByVal Value As String)
         If IsDBNull(Value) Then
            lclNotes = ""
         Else
            ' Trimming happens before the length check, so surrounding spaces don't count toward
            ' the limit; a 260-character note keeps its first 250 characters.
            Value = Value.Trim
            If Value.Length > 250 Then
               Value = Value.Substring(0, 250)
            End If
            lclNotes = Value
         End If
      End Set 'Value
   End Property
   Public Property Range_Amts() As String
      Get
         Return lclRange_Amts
      End Get
      Set(ByVal Value As String)
         If IsDBNull(Value) Then
            lclRange_Amts = ""
         Else
            ' Same trim-then-cut rule as Notes, with a 125-character limit.
            Value = Value.Trim
            If Value.Length > 125 Then
               Value = Value.Substring(0, 125)
            End If
            lclRange_Amts = Value
         End If
      End Set 'Value
   End Property
   ''' <summary>
   ''' Ref_Key is Int16 and starts at -1, while Ref_No and Ref_Seq_No are Int32 and start at 0.
   ''' </summary>
   Public Property Ref_Key() As Int16
      Get
         Return lclRef_Key
      End Get
      Set(ByVal Value As Int16)
         If IsDBNull(Value) Then
            lclRef_Key = -1S
         Else
            lclRef_Key = Value
         End If
      End Set 'Value
   End Property
   Public Property Ref_No() As Int32
      Get
         Return lclRef_No
      End Get
      Set(ByVal Value As Int32)
         If IsDBNull(Value) Then
            lclRef_No = 0
         Else
            ' Negative reference numbers are stored as 0, so -5 reads back as 0.
            If Value < 0 Then
               lclRef_No = 0
            Else
               lclRef_No = Value
            End If
         End If
      End Set 'Value
   End Property
   Public Property Ref_Seq_No() As Int32
      Get
         Return lclRef_Seq_No
      End Get
      Set(ByVal Value As Int32)
         If IsDBNull(Value) Then
            lclRef_Seq_No = 0
         Else
            lclRef_Seq_No = Value
         End If
      End Set 'Value
   End Property
   Public Property Seq_No() As Int16
      Get
         Return lclSeq_No
      End Get
      Set(ByVal Value As Int16)
         If IsDBNull(Value) Then
            lclSeq_No = 0S
         Else
            lclSeq_No = Value
         End If
      End Set 'Value
   End Property
   Public Property Student_Key() As Int32
      Get
         Return lclStudent_Key
      End Get
      Set(ByVal Value As Int32)
         If IsDBNull(Value) Then
            ' -1S is a short literal widened to Int32, giving the same -1 as the field's default.
            lclStudent_Key = -1S
         Else
            lclStudent_Key = Value
         End If
      End Set 'Value
   End Property
   ''' <summary>Returns a bar-delimited string that contains the sliding scale
   ''' properties of this object.</summary>
   ''' <param name="delim">A single or multiple character delimited to build
   ''' text string on.  Any line breaks required to be added after passed
   ''' in delimiter.</param>
   Public Property Text(ByVal delim As String) As String
      Get
         Dim result As New System.Text.StringBuilder
         Dim dlm As String

         ' With a comma the output puts a space after each delimiter; other delimiters are used
         ' exactly as passed.
         If delim = "," Then
            dlm = delim & " "
         Else
            dlm = delim
         End If
         ' Fields go out in the same order as the reader columns in FillSQL, 17 in all, with the
         ' two unit factors last.
         result.Append(GenDB.Prep_Fld(Me.Student_Key))
         result.Append(dlm & GenDB.Prep_Fld(Me.Seq_No))
         result.Append(dlm & GenDB.Prep_Fld(Me.Ref_Key))
         result.Append(dlm & GenDB.Prep_Fld(Me.Ref_No))
         result.Append(dlm & GenDB.Prep_Fld(Me.Ref_Seq_No))
         result.Append(dlm & GenDB.Prep_Fld(Me.Range_Amts))
         result.Append(dlm & GenDB.Prep_Fld(Me.AutoCalc))
         result.Append(dlm & GenDB.Prep_Fld(Me.BG_Target))
         result.Append(dlm & GenDB.Prep_Fld(Me.BG_CorrectionFactor1))
         result.Append(dlm & GenDB.Prep_Fld(Me.BG_Threshhold1))
         result.Append(dlm & GenDB.Prep_Fld(Me.BG_AdminAfterHrs))
         result.Append(dlm & GenDB.Prep_Fld(Me.BG_CorrectionFactor2))
         result.Append(dlm & GenDB.Prep_Fld(Me.BG_Threshhold2))
         result.Append(dlm & GenDB.Prep_Fld(Me.CarbCoverage))
         result.Append(dlm & GenDB.Prep_Fld(Me.Notes))
         result.Append(dlm & GenDB.Prep_Fld(Me.Unit4CorFac))
         result.Append(dlm & GenDB.Prep_Fld(Me.Unit4CarbCnt))

         Return result.ToString
      End Get
      Set(ByVal Value As String)
         ' Split uses delim converted to one Char; Convert.ToChar throws for a string that is not
         ' exactly one character long.
         Dim flds() As String = Value.Split(System.Convert.ToChar(delim))
         ' GetUpperBound gives the last index: 14 for 15 fields or 16 for 17 fields.
         Dim i As Int32 = flds.GetUpperBound(0)

         ' Any other field count leaves the record unchanged and raises no error.
         If i = 14 OrElse
            i = 16 Then
            Me.Student_Key = GenDB.UnPrep_FldI(flds(0))
            Me.Seq_No = GenDB.UnPrep_FldS(flds(1))
            Me.Ref_Key = GenDB.UnPrep_FldS(flds(2))
            Me.Ref_No = GenDB.UnPrep_FldI(flds(3))
            Me.Ref_Seq_No = GenDB.UnPrep_FldI(flds(4))
            Me.Range_Amts = GenDB.UnPrep_FldC(flds(5))
            Me.AutoCalc = GenDB.UnPrep_FldB(flds(6))
            Me.BG_Target = GenDB.UnPrep_FldI(flds(7))
            Me.BG_CorrectionFactor1 = GenDB.UnPrep_FldI(flds(8))
            Me.BG_Threshhold1 = GenDB.UnPrep_FldI(flds(9))
            ' UnPrep_FldR's result is converted with CDec because BG_AdminAfterHrs is Decimal; the
            ' unit factors below are handled the same way.
            Me.BG_AdminAfterHrs = CDec(GenDB.UnPrep_FldR(flds(10)))
            Me.BG_CorrectionFactor2 = GenDB.UnPrep_FldI(flds(11))
            Me.BG_Threshhold2 = GenDB.UnPrep_FldI(flds(12))
            Me.CarbCoverage = GenDB.UnPrep_FldI(flds(13))
            Me.Notes = GenDB.UnPrep_FldC(flds(14))
            ' A 15-field string carries no unit factors, so both are set to 1.
            If i = 14 Then
               Me.Unit4CorFac = 1
               Me.Unit4CarbCnt = 1
            Else
               Me.Unit4CorFac = CDec(GenDB.UnPrep_FldR(flds(15)))
               Me.Unit4CarbCnt = CDec(GenDB.UnPrep_FldR(flds(16)))
            End If
         End If
      End Set 'Value
   End Property
   Public Property Unit4CarbCnt() As Decimal
      Get
         Return lclUnit4CarbCnt
      End Get
      Set(ByVal Value As Decimal)
         If IsDBNull(Value) Then
            lclUnit4CarbCnt = 1D
         Else
            lclUnit4CarbCnt = Value
         End If
      End Set 'Value
   End Property
   ''' <summary>
   ''' The unit factors accept any Decimal, including 0 or negative values; no range is enforced
   ''' here.
   ''' </summary>
   Public Property Unit4CorFac() As Decimal
      Get
         Return lclUnit4CorFac
      End Get
      Set(ByVal Value As Decimal)
         If IsDBNull(Value) Then
            lclUnit4CorFac = 1D
         Else
            lclUnit4CorFac = Value
         End If
      End Set 'Value
   End Property
   ''' <summary>
   ''' Creates an update statement for a record in this table.
   ''' </summary>
   ''' <returns>Update statement for this record </returns>
   ''' <remarks></remarks>
   Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement
      ' The text starts at the SET clause, so the caller must put the UPDATE keyword and table
      ' name in front of it. Student_Key and Seq_No are left out of SET because they pick the row
      ' in WHERE.
      Dim result As New System.Text.StringBuilder

      result.Append(" Set Ref_Key = " & GenDB.Prep_Fld(Me.Ref_Key))
      result.Append(", Ref_No = " & GenDB.Prep_Fld(Me.Ref_No))
      result.Append(", Ref_Seq_No = " & GenDB.Prep_Fld(Me.Ref_Seq_No))
      result.Append(", Range_Amts = " & GenDB.Prep_Fld(Me.Range_Amts))
      result.Append(", AutoCalc = " & GenDB.Prep_Fld(Me.AutoCalc))
      result.Append(", BG_Target = " & GenDB.Prep_Fld(Me.BG_Target))
      result.Append(", BG_CorrectionFactor1 = " & GenDB.Prep_Fld(Me.BG_CorrectionFactor1))
      result.Append(", BG_Threshhold1 = " & GenDB.Prep_Fld(Me.BG_Threshhold1))
      result.Append(", BG_AdminAfterHrs = " & GenDB.Prep_Fld(Me.BG_AdminAfterHrs))
      result.Append(", BG_CorrectionFactor2 = " & GenDB.Prep_Fld(Me.BG_CorrectionFactor2))
      result.Append(", BG_Threshhold2 = " & GenDB.Prep_Fld(Me.BG_Threshhold2))
      result.Append(", CarbCoverage = " & GenDB.Prep_Fld(Me.CarbCoverage))
      result.Append(", Notes = " & GenDB.Prep_Fld(Me.Notes))
      result.Append(", Unit4CorFac = " & GenDB.Prep_Fld(Me.Unit4CorFac))
      result.Append(", Unit4CarbCnt = " & GenDB.Prep_Fld(Me.Unit4CarbCnt))

      ' Changing Student_Key or Seq_No on the object makes the update target a different row
      ' rather than rekey this one.
      result.Append(" WHERE Student_Key = " & GenDB.Prep_Fld(Me.Student_Key))
      result.Append(" AND Seq_No = " & GenDB.Prep_Fld(Me.Seq_No))
      Return result.ToString
   End Function   'BuildUpdateStatement

   ''' <summary>
   ''' Ordinals 0 to 14 must match the column order of the query that opened dr, the same order Text
   ''' uses.
   ''' </summary>
   Public Sub FillSQL(ByRef dr As Data.SqlClient.SqlDataReader) Implements IdbTable.FillSQL
      Me.Student_Key = GenDB.CatchNullI(dr, 0)
      Me.Seq_No = GenDB.CatchNullS(dr, 1)
      Me.Ref_Key = GenDB.CatchNullS(dr, 2)
      Me.Ref_No = GenDB.CatchNullI(dr, 3)
      Me.Ref_Seq_No = GenDB.CatchNullI(dr, 4)
      Me.Range_Amts = GenDB.CatchNullC(dr, 5)
      Me.AutoCalc = GenDB.CatchNullB(dr, 6)
      Me.BG_Target = GenDB.CatchNullI(dr, 7)
      Me.BG_CorrectionFactor1 = GenDB.CatchNullI(dr, 8)
      Me.BG_Threshhold1 = GenDB.CatchNullI(dr, 9)
      Me.BG_AdminAfterHrs = GenDB.CatchNullF(dr, 10)
      Me.BG_CorrectionFactor2 = GenDB.CatchNullI(dr, 11)
      Me.BG_Threshhold2 = GenDB.CatchNullI(dr, 12)
      Me.CarbCoverage = GenDB.CatchNullI(dr, 13)
      Me.Notes = GenDB.CatchNullC(dr, 14)
      ' With 16 or fewer columns both unit fields fall back to 1. A null in either column also
      ' reads as 1.
      If dr.FieldCount > 16 Then
         ' These two assign the fields directly instead of going through the property setters.
         lclUnit4CorFac = GenDB.CatchNullF(dr, 15, 1D)
         lclUnit4CarbCnt = GenDB.CatchNullF(dr, 16, 1D)
      Else
         lclUnit4CorFac = 1D
         lclUnit4CarbCnt = 1D
      End If
   End Sub        'FillSQL

   ''' <summary>
   ''' Required by IdbTable; a sliding scale row has no child data to load, so the call does
   ''' nothing.
   ''' </summary>
   Public Sub GetSubData(ByVal dbTyp As Int16) Implements IdbTable.GetSubData
      'no subdata for sliding scale record
   End Sub        'GetSubData
End Class   'SlidingScale
