''' <summary>
''' A subreport that shows one grade's immunization counts on a single detail record, taking its own
''' slice of three flat count arrays. Start_Rec must be set before the three data properties,
''' because each setter uses the start position to choose its slice. ReportStart turns the
''' GradeHeader text into a grade number and uses it to relabel, hide and move controls.
''' Detail_Format then fills the text boxes from the copied slices, with some fields chosen by that
''' grade number.
''' </summary>
Public Class RptOregonComplSub2
    Inherits NABaseSubRpt
    '
    Private lcl_Grade As String
    Private lcl_GradeNo As Int32
    ''' <summary>
    ''' Offset of this grade's block of 110 values in the full Rpt_Data array; the other two setters
    ''' divide it by 110 to get the block index.
    ''' </summary>
    Private lcl_StartPosn As Int32 = 0
    Private lcl_Data() As Int32
    Private lcl_DataCDC() As Int32
    Private lcl_DataByStud() As Int32
    '
    Private kless2 As String = ""
    '
    Public Property GradeHeader As String
        Set(ByVal Value As String)
            lcl_Grade = Value
        End Set
        Get
            Return lcl_Grade
        End Get
    End Property
    Public Property Rpt_Data() As Int32()
        Set(ByVal Value As Int32())
            ' Copies 110 values starting at lcl_StartPosn, so Value needs at least lcl_StartPosn +
            ' 110 entries or indexing throws; changing Start_Rec afterwards does not recopy.
            ReDim lcl_Data(109)
            Dim dex As Int32
            For dex = 0 To 109
                lcl_Data(dex) = Value(lcl_StartPosn + dex)
            Next
        End Set
        Get
            Return lcl_Data
        End Get
    End Property
    Public Property Rpt_DataCDC() As Int32()
        Set(ByVal Value As Int32())
            ReDim lcl_DataCDC(10)
            Dim dex As Int32
            ' Integer division gives the block index, 11 values per block: a start of 220 is block
            ' 2, so entries 22 to 32 are copied; a start that is not a multiple of 110 rounds
            ' down.
            Dim cdcStrt As Int32 = (lcl_StartPosn \ 110) * 11
            For dex = 0 To 10
                lcl_DataCDC(dex) = Value(cdcStrt + dex)
            Next
        End Set
        Get
            Return lcl_DataCDC
        End Get
    End Property
    Public Property Rpt_DataByStudent() As Int32()
        Set(ByVal Value As Int32())
            ReDim lcl_DataByStud(6)
            Dim dex As Int32
            ' Same block index with 7 values per block: a start of 220 copies entries 14 to 20.
            Dim cdcStrt As Int32 = (lcl_StartPosn \ 110) * 7
            For dex = 0 To 6
                lcl_DataByStud(dex) = Value(cdcStrt + dex)
            Next
        End Set
        Get
            Return lcl_DataByStud
        End Get
    End Property
    Public Property Start_Rec As Int32
        Set(ByVal Value As Int32)
            lcl_StartPosn = Value
        End Set
        Get
            Return lcl_StartPosn
        End Get
    End Property
    '
    Private Sub RptOregonComplSub2_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        ' With one record, the CurrentIndex < RecordCount check in Detail_Format passes only for
        ' the first index.
        RecordCount = 1
        kless2 = RptStuf.NA_Globals.K_Less_2
        ' An empty K_Less_2 falls back to "EC" so the early-childhood prefix test still has
        ' something to match.
        If kless2.Length() = 0 Then kless2 = "EC"
        ' Padding with nine spaces stops Substring(7) from throwing on short headers; the grade id
        ' is the text from the eighth character on, so a three-character header becomes five
        ' spaces.
        Dim gradeID As String = (lcl_Grade + "         ").Substring(7)
        If gradeID.StartsWith("SP") Then
            lcl_GradeNo = -3 'special prog - no rpt
        ElseIf gradeID.StartsWith(kless2) Then
            lcl_GradeNo = -2
        ElseIf gradeID.StartsWith("Pre-") Then
            lcl_GradeNo = -1
        ElseIf gradeID.StartsWith("Kinder") Then
            lcl_GradeNo = 0
        ElseIf gradeID.StartsWith("12") Then
            lcl_GradeNo = 12
        ElseIf gradeID.StartsWith("11") Then
            lcl_GradeNo = 11
        ElseIf gradeID.StartsWith("10") Then
            lcl_GradeNo = 10
        Else
            ' Only the first character is parsed, with -9 as the default, so an unrecognised id
            ' gives a negative grade number.
            lcl_GradeNo = NAV4_DBAcc.SharedFns.ParseInt(gradeID.Substring(0, 1), -9)
        End If
        ' Negative grades keep the under-18-months and Hib rows; kindergarten and above hide them
        ' and move adjusted enrollment up into the under-18-months slot.
        If lcl_GradeNo < 0 Then
            Label5.Text = "HIB"
        ElseIf lcl_GradeNo = 0 Then
            Label4.Text = Label15.Text
            Label15.Visible = False
            txt_AdjEnrollment.Top = txt_Under18mos.Top
            txt_Under18mos.Visible = False
            txt_Hib.Visible = False
            Label22.Visible = False
        Else
            ' Grades above 6 use Tdap labels instead of D/T/P.
            If lcl_GradeNo > 6 Then
                Label6.Text = "Tdap"
                Label106.Text = "Tdap"
                If lcl_GradeNo > 12 Then
                    Label13.Visible = False
                    txt_HepA.Visible = False
                    Label113.Visible = False
                    txt_HepA_2.Visible = False
                Else
                    Label13.Visible = True
                    txt_HepA.Visible = True
                    Label113.Visible = True
                    txt_HepA_2.Visible = True
                End If
            Else
                Label6.Text = "D/T/P"
                Label106.Text = "D/T/P"
                Label13.Visible = True
                txt_HepA.Visible = True
                Label113.Visible = True
                txt_HepA_2.Visible = True
            End If
            Label4.Text = Label15.Text
            Label15.Visible = False
            txt_AdjEnrollment.Top = txt_Under18mos.Top
            txt_Under18mos.Visible = False
            txt_Hib.Visible = False
            Label22.Visible = False
        End If

    End Sub
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail.Format
        Try
            ' display title
            If CurrentIndex < RecordCount Then
                ' lcl_DataCDC and lcl_Data are also read below, so all three data setters must
                ' have run whenever this array is set.
                If lcl_DataByStud Is Nothing Then
                    'nada
                Else
                    ' top area
                    lbl_Grade.Text = lcl_Grade
                    txt_TtlEnrollment.Text = lcl_DataByStud(0).ToString("###,##0")
                    txt_NotCounted.Text = "0"
                    ' Adjusted enrollment is total minus by-student index 1, the count shown as
                    ' under 18 months for grades below kindergarten: 120 and 5 give 115.
                    txt_AdjEnrollment.Text = (lcl_DataByStud(0) - lcl_DataByStud(1)).ToString("###,##0")
                    '
                    txt_DT.Text = lcl_DataCDC(0).ToString("###,##0")
                    txt_Polio.Text = lcl_DataCDC(1).ToString("###,##0")
                    txt_Varicella.Text = lcl_DataCDC(8).ToString("###,##0")
                    txt_MMR.Text = lcl_DataCDC(2).ToString("###,##0")
                    txt_Measles2.Text = lcl_DataCDC(3).ToString("###,##0")
                    txt_HepB.Text = lcl_DataCDC(6).ToString("###,##0")
                    txt_HepA.Text = lcl_DataCDC(7).ToString("###,##0")
                    txt_Complete.Text = lcl_DataCDC(10).ToString("###,##0")
                    '
                    txt_NoRecord.Text = lcl_DataByStud(2).ToString("###,##0")
                    txt_Medical.Text = lcl_DataByStud(4).ToString("###,##0")
                    txt_Relig.Text = lcl_Data(101).ToString("###,##0")
                    '
                    txt_NonMed_Mod.Text = lcl_Data(108).ToString("###,##0")
                    txt_NonMed_HCP.Text = lcl_Data(109).ToString("###,##0")

                    'text box includes dtap and whooping cough
                    txt_DT_2.Text = (lcl_Data(1) + lcl_Data(8) + lcl_Data(9)).ToString("###,##0")
                    txt_Polio_2.Text = (lcl_Data(11) + lcl_Data(18) + lcl_Data(19)).ToString("###,##0")
                    txt_Varicella_2.Text = (lcl_Data(81) + lcl_Data(88) + lcl_Data(89)).ToString("###,##0")
                    txt_Measles2_2.Text = (lcl_Data(31) + lcl_Data(38) + lcl_Data(39)).ToString("###,##0")
                    txt_Mumps.Text = (lcl_Data(41) + lcl_Data(48) + lcl_Data(49)).ToString("###,##0")
                    txt_Rubella.Text = (lcl_Data(51) + lcl_Data(58) + lcl_Data(59)).ToString("###,##0")
                    txt_HepB_2.Text = (lcl_Data(61) + lcl_Data(68) + lcl_Data(69)).ToString("###,##0")
                    txt_Complete_2.Text = lcl_DataByStud(6).ToString("###,##0")

                    ' if below kindergarten
                    If lcl_GradeNo < 0 Then
                        txt_Under18mos.Text = lcl_DataByStud(1).ToString("###,##0")
                        txt_Measles2.Text = lcl_DataCDC(9).ToString("###,##0")
                        txt_HepA_2.Text = (lcl_Data(71) + lcl_Data(78) + lcl_Data(79)).ToString("###,##0")
                        txt_Hib.Text = (lcl_Data(91) + lcl_Data(98) + lcl_Data(99)).ToString("###,##0")
                    ElseIf lcl_GradeNo < 13 Then
                        txt_HepA.Text = lcl_Data(75).ToString("###,##0")
                        txt_HepA_2.Text = (lcl_Data(71) + lcl_Data(78) + lcl_Data(79)).ToString("###,##0")
                    Else
                        txt_HepA.Text = "N/A"
                        txt_HepA_2.Text = (lcl_Data(71) + lcl_Data(78) + lcl_Data(79)).ToString("###,##0")
                    End If
                End If
            End If
            ' Any exception is passed to the shared handler with the user-cancelled flag and this
            ' method's name.
            Do_Events()
        Catch ie As Exception
            RptStuf.Err_Hndler(ie, ReportData.UserCancelled, "RptOregonComplSub2:Format")
        End Try
    End Sub
End Class
