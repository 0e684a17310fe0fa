' Helpers for shared reports: an audit record written when a report is printed for review,
' normalisation of colon-separated vision screening values, and order-preserving removal of
' duplicate strings. VisionParse splits a screening value into per-eye parts and passes each
' through VisionAssureValid, which turns a bare number into "20/N" form and keeps any plus at the
' end. VisionGetNumber reads the number back from such a value. The audit routine creates the
' shared revs object on its first call and reuses it.
Option Compare Text

Imports NAV4_DBAcc

Partial Public Module Share_Rpts

#Region "Declarations"

#End Region 'Declarations

#Region "AuditTrail"
    Public Sub Update_RevTbl(std_key As Integer, revTyp As Integer, schlNo As Short, ByRef rpt As GenericReport)
        Try
            If rpt Is Nothing Then Return
            ' A record is written only when ReviewFlag is exactly 1 and ReviewType is above -999;
            ' in every other case nothing is logged.
            If rpt.ReviewFlag <> 1 OrElse rpt.ReviewType <= -999 Then Return
            If revs Is Nothing Then revs = New Visit_Reviews
            ' CShort throws an OverflowException for a revTyp outside the Short range, and that
            ' exception is handled below like a database failure.
            revs.DB_AddRec_Vals(std_key, CShort(revTyp), Date.Now, "Print", NA_Globals.NursesInitials, rpt.ReviewWho, rpt.ReviewReason, schlNo)
        Catch ex As Exception
            ' HandleError decides whether the exception is rethrown; a bare Throw keeps the
            ' original stack trace.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Message, 235468,
                    "Error writing audit record to database table.", ex,
                    "No remedy is available.", "Share_Rpts:Update_RevTbl")
            If rethrow Then Throw
        End Try
    End Sub
#End Region 'AuditTrail

#Region "Vision"
    Public Sub VisionAssureValid(ByRef vizValue As String)
        vizValue = vizValue.Trim
        If vizValue.Length = 0 Then Return
        Dim hasPlus As Boolean = False
        ' The plus is removed before the numeric test and added back at the end, so "40+" becomes
        ' "20/40+", "+20/40" becomes "20/40+", and "0" becomes empty.
        If vizValue.Contains("+") Then
            hasPlus = True
            vizValue = vizValue.Replace("+", "")
        End If
        If IsNumeric(vizValue) Then
            If vizValue = "0" Then
                vizValue = ""
            Else
                vizValue = "20/" & Math.Abs(SharedFns.ParseInt(vizValue)).ToString
            End If
        End If
        If hasPlus Then vizValue = vizValue & "+"
    End Sub 'VisionAssureValid

    ''' <summary>
    ''' A plus doubles the result, so "20/40+" gives 80. A trailing slash keeps the part before it,
    ''' so "40/" gives 40. Text that is not numeric gives 0.
    ''' </summary>
    Public Function VisionGetNumber(vizValue As String) As Integer   'helper function
        If vizValue.Length = 0 Then Return 0
        Dim multiply As Integer
        If vizValue.Contains("+") Then
            multiply = 2
            vizValue = vizValue.Replace("+", "")
        Else
            multiply = 1
        End If
        Dim barPlace As Integer = vizValue.IndexOf("/"c)
        If barPlace > -1 Then
            If barPlace = vizValue.Length - 1 Then
                vizValue = vizValue.Substring(0, barPlace)
            Else
                vizValue = vizValue.Substring(barPlace + 1)
            End If
        End If
        If IsNumeric(vizValue) Then
            Return multiply * SharedFns.ParseInt(vizValue)
        Else
            Return 0
        End If
    End Function

    Public Sub VisionParse(ScrnValue As String, ByRef LeftEye As String, ByRef RightEye As String)
        Dim BothEyes As String = ""
        ' This overload discards the both-eyes value.
        VisionParse(ScrnValue, LeftEye, RightEye, BothEyes)
    End Sub 'overload

    Public Sub VisionParse(ScrnValue As String, ByRef LeftEye As String, ByRef RightEye As String, ByRef BothEyes As String)
        ScrnValue = ScrnValue.Trim
        Dim vision() As String = ScrnValue.Split(":"c)
        For ix = 0 To vision.Length - 1
            ' Blank or "0" parts become "N/A", which is not numeric, so VisionAssureValid leaves
            ' it as it is; "40:0" gives "20/40" for the left eye and "N/A" for the right.
            If vision(ix).Trim.Length = 0 OrElse vision(ix) = "0" Then vision(ix) = "N/A"
        Next
        Select Case vision.Length
            Case 0
                LeftEye = ""
                RightEye = ""
                BothEyes = ""
            Case 1
                LeftEye = vision(0)
                RightEye = ""
                BothEyes = ""
                VisionAssureValid(LeftEye)
            Case 2
                LeftEye = vision(0)
                RightEye = vision(1)
                BothEyes = ""
                VisionAssureValid(LeftEye)
                VisionAssureValid(RightEye)
            ' Parts after the third are ignored. The both-eyes value is kept only when
            ' ShowVisBothEyes is set.
            Case Else
                LeftEye = vision(0)
                RightEye = vision(1)
                BothEyes = vision(2)
                VisionAssureValid(LeftEye)
                VisionAssureValid(RightEye)
                If BothEyes.Trim.Length > 0 AndAlso NA_Globals.ShowVisBothEyes Then
                    VisionAssureValid(BothEyes)
                Else
                    BothEyes = ""
                End If
        End Select
    End Sub 'VisionParse
#End Region 'Vision

#Region "Common Functions"
    ''' <summary>
    ''' The first occurrence of each string wins and order is kept. List.Contains compares
    ''' ordinally, so "A" and "a" are both kept.
    ''' </summary>
    Public Function Without_Dups(initCol As List(Of String)) As List(Of String)
        Dim counter As String
        Dim options As New List(Of String)
        For ix = 0 To initCol.Count - 1
            counter = initCol(ix)
            If Not options.Contains(counter) Then options.Add(counter)
        Next
        Return options
    End Function
#End Region 'Common Functions

End Module
