' Prints one row per vaccine for a single client grade, using a 63-value slice copied out of the
' full report's data. The caller sets Start_Rec before Rpt_Data, because the Rpt_Data setter reads
' the start offset while copying; GradeNo must also be set before the report runs. ReportStart
' picks how many detail rows to print from the grade. Detail_Format then maps each row index and
' the grade to a vaccine name and a block of seven counts. It shows six of those counts and their
' sum.
Partial Public Class RptTexasComplSub1
    Inherits NABaseSubRpt
    ''' <summary>
    ''' Offset into the caller's full array where this subreport's slice begins; only read by the
    ''' Rpt_Data setter.
    ''' </summary>
    Private lcl_StartPosn As Integer
    ''' <summary>
    ''' Negative values mean pre-kindergarten; both ReportStart and Detail_Format branch on this
    ''' value.
    ''' </summary>
    Private lcl_GradeNo As Integer = 0               'Client's Grade for this extract
    ''' <summary>
    ''' Holds 63 counts (indexes 0 to 62) in blocks of seven per vaccine, starting at 0, 7, 14 and
    ''' so on up to 56.
    ''' </summary>
    Private lcl_Data() As Integer                           'Local array for report data
    Public Property GradeNo As Integer                      'Client's Grade for this extract
        Get
            Return lcl_GradeNo
        End Get
        Set(value As Integer)
            lcl_GradeNo = value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the copied slice, not the array that was assigned.
    ''' </summary>
    Public Property Rpt_Data() As Integer()         'Full report's Data()
        Get
            Return lcl_Data
        End Get
        Set(value As Integer())
            ' The assigned array must hold at least Start_Rec + 63 elements or the copy throws;
            ' with Start_Rec 63 it copies value(63) through value(125).
            ReDim lcl_Data(62)
            For lcl_Row = 0 To 62
                lcl_Data(lcl_Row) = value(lcl_StartPosn + lcl_Row)
            Next
        End Set
    End Property

    Public Property Start_Rec As Integer
        Get
            Return lcl_StartPosn
        End Get
        Set(value As Integer)
            lcl_StartPosn = value
        End Set
    End Property

    ''' <summary>
    ''' Example: grade 8 is above 6 and below 11, so 7 rows print; grade 11 and kindergarten (0) get
    ''' 6 rows, and pre-kindergarten (-1) gets 8.
    ''' </summary>
    Private Sub RptTexasComplSub1_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        'Set number of detail rows based on grade
        If lcl_GradeNo < 0 Then
            RecordCount = 8                         'Pre-Kindergarten - 8 vaccines
        ElseIf lcl_GradeNo > 6 AndAlso lcl_GradeNo < 11 Then
            RecordCount = 7                        'Grades 7-10 - 7 vaccines
        Else
            RecordCount = 6                         'Other grades - 6 vaccines
        End If
    End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail.Format
        Dim Vaccine_Nm As String = "???"               'Set out of limits condition
        Dim Vaccine_Ptr As Integer                  'Starting location in Report_Data array
        Dim LastAdult As Integer = 11               'First grade to use adult schedule
        Try
            ' Exit Sub inside Try still runs the Finally block, so Do_Events is called on this
            ' path too.
            If CurrentIndex > 7 Then Exit Sub       'Index from 0 to 7 - too many printing rows
            Select Case CurrentIndex
                Case Is = 0                         'Set vaccine name based on grade
                    If lcl_GradeNo < 7 Then         'DTaP in grades < 7, Tdap in 7 and after
                        Vaccine_Nm = "DTaP"
                    Else
                        Vaccine_Nm = "Tdap/Td"
                    End If
                    Vaccine_Ptr = 0
                Case Is = 1
                    ' From grade 11 on, Hepatitis A is dropped, and each later vaccine moves up
                    ' one row index.
                    If lcl_GradeNo < LastAdult Then 'Hepatitis B series changes for 11
                        Vaccine_Nm = "Hepatitis A"
                        Vaccine_Ptr = 7
                    Else
                        Vaccine_Nm = "Hepatitis B"
                        Vaccine_Ptr = 14
                    End If
                Case Is = 2
                    If lcl_GradeNo < LastAdult Then     'Hepatitis B series changes for 11
                        Vaccine_Nm = "Hepatitis B"
                        Vaccine_Ptr = 14
                    Else
                        Vaccine_Nm = "MMR (2)"
                        Vaccine_Ptr = 21
                    End If
                Case Is = 3
                    If lcl_GradeNo < 0 Then         'Pre-Kindergarten - MMR (1) only
                        Vaccine_Nm = "MMR"
                        Vaccine_Ptr = 21
                    ElseIf lcl_GradeNo < LastAdult Then     'Grades 0 to 10 (MMR2, Polio. Varicella2)
                        Vaccine_Nm = "MMR (2)"
                        Vaccine_Ptr = 21
                    Else
                        Vaccine_Nm = "Polio"                'Grades 11 - 13 - Polio, menB, MenC
                        Vaccine_Ptr = 28
                    End If
                Case Is = 4
                    If lcl_GradeNo < LastAdult Then         'Grades 0 to 10
                        Vaccine_Nm = "Polio"
                        Vaccine_Ptr = 28
                    Else                                    'Grades 11+
                        Vaccine_Nm = "Varicella (2)"
                        Vaccine_Ptr = 35
                    End If
                Case Is = 5
                    If lcl_GradeNo < 0 Then                 'Pre-Kindergarten
                        Vaccine_Nm = "Varicella"
                        Vaccine_Ptr = 35
                    ElseIf lcl_GradeNo < LastAdult Then     'Grades 0 to 10 (MMR2, Polio. Varicella2)
                        Vaccine_Nm = "Varicella (2)"
                        Vaccine_Ptr = 35
                    Else
                        Vaccine_Nm = "Meningococcal"        'Grades 11-13 - menB, MenC
                        Vaccine_Ptr = 49
                    End If
                ' Only pre-kindergarten uses the Pneumococcal block at 42 and the Hib block at 56;
                ' the Hib block's last read, 56 + 6, is the slice's final index 62.
                Case Is = 6
                    If lcl_GradeNo < 0 Then
                        Vaccine_Nm = "Pneumococcal"
                        Vaccine_Ptr = 42
                    ElseIf lcl_GradeNo < LastAdult Then
                        Vaccine_Nm = "Meningococcal"
                        Vaccine_Ptr = 49
                    Else
                        ' Grades 11 and up have no seventh vaccine, so an empty name suppresses
                        ' this row.
                        Vaccine_Nm = ""
                        Vaccine_Ptr = -1
                    End If
                Case Is = 7
                    If lcl_GradeNo < 0 Then
                        Vaccine_Nm = "Hib"
                        Vaccine_Ptr = 56
                    Else
                        Vaccine_Nm = ""
                        Vaccine_Ptr = -1
                    End If

                Case Else
                    Vaccine_Nm = ""
                    Vaccine_Ptr = -1
            End Select
            ' Every empty-name branch sets Vaccine_Ptr to -1, and this check keeps that value from
            ' being used as an array index.
            If Vaccine_Nm.Length > 0 Then
                LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection      'Print the detail row
                txt_Vaccine.Text = Vaccine_Nm                     'Send to report
                ' The format adds thousands separators and shows zero as "0", e.g. 1234 becomes
                ' "1,234".
                txt_Complete.Text = lcl_Data(Vaccine_Ptr).ToString("###,##0")       'Complete
                txt_Prov.Text = lcl_Data(Vaccine_Ptr + 1).ToString("###,##0")       'Provisional
                txt_Relig.Text = lcl_Data(Vaccine_Ptr + 2).ToString("###,##0")      'Conscientious
                txt_Medical.Text = lcl_Data(Vaccine_Ptr + 3).ToString("###,##0")    'Medical
                txt_Delinq.Text = lcl_Data(Vaccine_Ptr + 4).ToString("###,##0")     'Delinquent
                ' Offset 5 of each block is neither shown nor totalled; for the Hepatitis B block
                ' at 14 the row reads 14 through 18 and then 20.
                txt_History.Text = lcl_Data(Vaccine_Ptr + 6).ToString("###,##0")    'History
                ' Sums exactly the six displayed counts, so the total matches the visible columns.
                txt_Tot.Text = (lcl_Data(Vaccine_Ptr) + lcl_Data(Vaccine_Ptr + 1) + lcl_Data(Vaccine_Ptr + 2) _
                                + lcl_Data(Vaccine_Ptr + 3) + lcl_Data(Vaccine_Ptr + 4) + lcl_Data(Vaccine_Ptr + 6)).ToString("###,##0")       'Add row
            Else
                ' Only PrintSection is set, without MoveLayout or NextRecord.
                LayoutAction = GrapeCity.ActiveReports.LayoutAction.PrintSection          'No detail row
            End If
            Exit Sub

        Catch ex As Exception
            ' Any exception, including a bad index into lcl_Data, is passed on with a tag naming
            ' this method instead of propagating.
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptTexasComplSub1:Format")
        Finally
            ' Runs on every exit from the Try, normal or failed.
            Do_Events()
        End Try

    End Sub

End Class
