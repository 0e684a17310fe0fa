' Builds one page of compliance totals from integer count arrays that the caller supplies. The
' caller sets the as-of date, student count, start position and both arrays before the report
' runs. ReportStart then gives the report one record when the start position is zero or more, and
' none otherwise. On that single record, detail formatting sums fixed slots across 17 repeating
' blocks in each array and writes the totals and enrollment figures into the text boxes. Any
' exception goes to the shared error handler.
Partial Public Class RptOregonComplSub1
    Inherits NABaseSubRpt
    Dim lcl_asofDate As Date
    Dim lcl_pmed, lcl_StartPosn, lcl_NoStuds As Integer
    Dim lcl_Data() As Integer
    Dim lcl_DataByStud() As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property As_of_Date() As Date
        Get
            Return Me.lcl_asofDate
        End Get
        Set(ByVal Value As Date)
            Me.lcl_asofDate = Value
        End Set
    End Property
    Public Property NumberStudents() As Integer
        Get
            Return Me.lcl_NoStuds
        End Get
        Set(ByVal Value As Integer)
            Me.lcl_NoStuds = Value
        End Set
    End Property
    Public Property PermMedExempts() As Integer
        Get
            Return Me.lcl_pmed
        End Get
        Set(ByVal Value As Integer)
            Me.lcl_pmed = Value
        End Set
    End Property
    Public Property Rpt_Data() As Integer()
        Get
            Return Me.lcl_Data
        End Get
        Set(ByVal Value As Integer())
            Me.lcl_Data = Value
        End Set
    End Property

    Public Property Rpt_DataByStudent() As Integer()
        Get
            Return Me.lcl_DataByStud
        End Get
        Set(ByVal Value As Integer())
            ' Keeps its own copy of the first 119 entries (indexes 0 to 118), so Value must hold
            ' at least 119 items. Later changes to the caller's array are not seen here, unlike
            ' Rpt_Data, which stores the caller's array itself.
            ReDim Me.lcl_DataByStud(118)
            For J As Integer = 0 To 118
                Me.lcl_DataByStud(J) = Value(J)
            Next
        End Set
    End Property

    Public Property Start_Rec() As Integer
        Get
            Return Me.lcl_StartPosn
        End Get
        Set(ByVal Value As Integer)
            Me.lcl_StartPosn = Value
        End Set
    End Property

    Private Sub RptOregonComplSub1_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        ' A negative Start_Rec gives zero records, so Detail_Format fills in none of the totals.
        If Me.lcl_StartPosn >= 0 Then
            Me.RecordCount = 1
        Else
            Me.RecordCount = 0
        End If
        Me.Label12.Text = Me.As_of_Date.ToString("d")
    End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        Dim blockOfs As Integer

        Try
            If Me.CurrentIndex < Me.RecordCount Then
                ' Not counted is fixed at zero, so adjusted enrollment always shows the same
                ' figure as total enrollment.
                Me.txt_TtlEnrollment.Text = Me.lcl_NoStuds.ToString("###,##0")
                Me.txt_NotCounted.Text = "0"
                Me.txt_AdjEnrollment.Text = Me.lcl_NoStuds.ToString("###,##0")

                Dim MedTemp As Integer = 0
                Dim ttlNoCount As Integer = 0
                Dim HealInComp As Integer = 0
                Dim HealCompl As Integer = 0
                Dim HealRecvd As Integer = 0
                Dim HealGrace As Integer = 0
                Dim ToTProv As Integer = 0
                ' Offsets 0, 110 and so on up to 1760 give 17 blocks of 110 slots. The deepest
                ' read is 107 + 1760 = 1867, so Rpt_Data needs at least 1868 entries. In each
                ' block, slot 100 feeds the temporary medical box, slots 102 and 103 feed
                ' incomplete, 104 and 105 feed complete, 106 feeds no record and 107 feeds the
                ' permanent medical box.
                For blockOfs = 0 To 1760 Step 110   'acct for gr code in bucket #s
                    MedTemp = MedTemp + lcl_Data(100 + blockOfs)
                    ttlNoCount = ttlNoCount + lcl_Data(102 + blockOfs) + lcl_Data(103 + blockOfs)
                    HealInComp = HealInComp + lcl_Data(104 + blockOfs)
                    HealCompl = HealCompl + lcl_Data(105 + blockOfs)
                    HealRecvd = HealRecvd + lcl_Data(106 + blockOfs)
                    HealGrace = HealGrace + lcl_Data(107 + blockOfs)
                Next blockOfs
                ' Also 17 blocks, of 7 slots each, summing slot 3 of each. This reads indexes 3,
                ' 10 and so on up to 115, all inside the 119 entries copied by Rpt_DataByStudent.
                For blockOfs = 0 To 112 Step 7
                    ToTProv = ToTProv + lcl_DataByStud(3 + blockOfs)
                Next blockOfs

                Me.txt_Complete.Text = (HealInComp + HealCompl).ToString("###,##0")
                Me.txt_Relig.Text = ToTProv.ToString("###,##0")
                Me.txt_Medical_P.Text = HealGrace.ToString("###,##0")
                Me.txt_Medical_T.Text = MedTemp.ToString("###,##0")
                Me.txt_Incomp.Text = ttlNoCount.ToString("###,##0")
                txt_NoRecord.Text = HealRecvd.ToString("###,##0")

            End If
            Do_Events()

        Catch ex As Exception
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptOregonComplSub1:Format")
        End Try
    End Sub


End Class
