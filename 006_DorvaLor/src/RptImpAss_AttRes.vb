' Prints a single impairment assessment as one report section. At report start, the text in Tag is
' used as the selection for loading assessments. The section is cancelled when there is no report
' data or nothing loads. The visit log and specials are then fetched for the first assessment's
' student and visit. Detail_Format fills Y/N checkbox pairs, numeric fields and clinical signs
' from that record, then reads the last visit-log entry for the release details.
Option Compare Text

Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.SectionReportModel

Imports NAV4_DBAcc

Partial Public Class RptImpAss_AttRes
    Inherits NABaseSubRpt

    Dim vsts As Visit_Logs
    Dim spcl As Visit_Spcls
    ''' <summary>
    ''' Assessments loaded in ReportStart; Detail_Format reads the item at CurrentIndex.
    ''' </summary>
    Dim ImpAsses As Visit_ImpAsses

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub RptImpAss_AttRes_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        ' Tag must hold the selection before the report runs, because calling ToString on a
        ' Nothing Tag throws.
        Dim selStr As String = Me.Tag.ToString

        If ReportData Is Nothing Then
            Cancel()
            Exit Sub
        Else
            ImpAsses = New Visit_ImpAsses
            ' The value returned by Load_col becomes the record count, which is logged next and
            ' tested for zero below.
            Me.RecordCount = ImpAsses.Load_col(selStr)
        End If
        If naTrace Then Logit.LogMulti("RptImpAss_AttRes:Start - Selection='" & selStr & "'; Count=" & Me.RecordCount.ToString)

        If Me.RecordCount = 0 Then
            Me.Cancel()
            Exit Sub
        End If

        ' The count is forced to 1 so the detail formats once. If Load_col returns 3, only item 0
        ' is printed.
        Me.RecordCount = 1

        vsts = New Visit_Logs
        spcl = New Visit_Spcls

        ' The visit log and specials are fetched for the student and visit of the first loaded
        ' assessment.
        With ImpAsses.Item(0)
            vsts.Get_Log(.Student_Key, .Visit_No)
            spcl.Get_Spcls(.Student_Key, .Visit_No)
        End With

    End Sub
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail.Format

        Try
            ' Only index 0 is filled, which matches the record count of 1 set at start.
            If Me.CurrentIndex >= 1 Then Exit Sub

            With Me.ImpAsses.Item(Me.CurrentIndex)

                'Romberg Balance
                chk_EyelidTremors_1.Checked = .Romberg_EyelidTremors.ToUpper = "Y"
                ' Each pair works the same way: "Y" ticks the _1 box and "N" ticks the _0 box. Any
                ' other value, such as blank, leaves both boxes clear.
                chk_EyelidTremors_0.Checked = .Romberg_EyelidTremors.ToUpper = "N"

                chk_BodyTremors_1.Checked = .Romberg_BodyTremors.ToUpper = "Y"
                chk_BodyTremors_0.Checked = .Romberg_BodyTremors.ToUpper = "N"

                chk_SwaySide2Side_1.Checked = .Romberg_SwaySide2Side.ToUpper = "Y"
                chk_SwaySide2Side_0.Checked = .Romberg_SwaySide2Side.ToUpper = "N"
                txt_SwaySide2Side_Dist.Text = Share_Rpts.FmtNumber(.Romberg_SwaySide2Side_Dist, False)

                chk_SwayFront2Back_1.Checked = .Romberg_SwayFront2Back.ToUpper = "Y"
                chk_SwayFront2Back_0.Checked = .Romberg_SwayFront2Back.ToUpper = "N"
                txt_SwayFront2Back_Dist.Text = Share_Rpts.FmtNumber(.Romberg_SwayFront2Back_Dist, False)

                chk_SwayCircular_1.Checked = .Romberg_SwayCircular.ToUpper = "Y"
                chk_SwayCircular_0.Checked = .Romberg_SwayCircular.ToUpper = "N"
                txt_SwayCircular_Dist.Text = Share_Rpts.FmtNumber(.Romberg_SwayCircular_Dist, False)

                ' The "###" format prints no digits for zero, so 0 gives an empty string and 30
                ' gives "30".
                txt_30SecEstimate.Text = Share_Rpts.FmtNumber(.Romberg_Estimated30Secs.ToString("###"))

                txt_LegStandSwaying.Text = Share_Rpts.FmtNumber(.LegStand_SwayNo, False)
                txt_LegStandUsesArms.Text = Share_Rpts.FmtNumber(.LegStand_UseArmsNo, False)
                txt_LegStandHops.Text = Share_Rpts.FmtNumber(.LegStand_HopsNo, False)
                txt_LegStandFootDown.Text = Share_Rpts.FmtNumber(.LegStand_FootDownNo, False)

                chk_AtRisk_Attention_1.Checked = .AtRisk_Attn.ToUpper = "Y"
                chk_AtRisk_Attention_0.Checked = .AtRisk_Attn.ToUpper = "N"

                'Clinical Signs
                txt_Temperature.Text = Share_Rpts.FmtNumber(.Temperature.ToString("###.##"))
                ' Each side uses "###", so a systolic of 0 and a diastolic of 80 print as " / 80".
                txt_BP.Text = .BP_Systolic.ToString("###") + " / " + .BP_Diastolic.ToString("###")
                txt_FinalPulse.Text = .PulseFinal.ToString("###")
                txt_Respirations.Text = .Respirations.ToString("###")

                txt_TongueInspect.Text = .Clinical_TongueLip
                txt_NasalInspect.Text = .Clinical_Nasal
                txt_ClinicalNotes.Text = .Clinical_Notes

                chk_AtRisk_Clinical_1.Checked = .AtRisk_Clnc.ToUpper = "Y"
                chk_AtRisk_Clinical_0.Checked = .AtRisk_Clnc.ToUpper = "N"

                'Results/Disposition
                chk_AtRisk_1.Checked = .AtRisk_Imp.ToUpper = "Y"
                chk_AtRisk_0.Checked = .AtRisk_Imp.ToUpper = "N"

                chk_MedicallyStable_1.Checked = .MedStable.ToUpper = "Y"
                chk_MedicallyStable_0.Checked = .MedStable.ToUpper = "N"

            End With

            If vsts.Count > 0 Then
                ' The last entry in the visit log supplies the seen-by, time-out, release and
                ' result fields.
                With vsts.Item(vsts.Count - 1)
                    Dim str As String = Get_NurseName(.Admitted_By.Trim).Trim
                    Dim k As Integer = str.IndexOf(":"c)
                    ' Text after the first colon is kept, so "AB:CD" becomes "CD". Text without a
                    ' colon is used whole.
                    If k > -1 Then str = (str & " ").Substring(k + 1).Trim

                    txt_SeenBy.Text = str
                    lbl_TimeOut.Text = SharedFns.FmtTime(.Time_Out)
                    lbl_ReleasedTo.Text = .ReleaseTo
                    txt_VisitResults.Text = .VisitResult
                End With
            Else
                ' With no log entry, these fields are blanked instead of showing earlier text.
                txt_SeenBy.Text = ""
                lbl_TimeOut.Text = ""
                lbl_ReleasedTo.Text = ""
                txt_VisitResults.Text = ""
            End If

        Catch ie As Exception

            ' Any exception in formatting goes to Err_Hndler along with the user-cancelled flag
            ' instead of leaving the Format event.
            Err_Hndler(ie, Me.ReportData.UserCancelled, "RptVisionDtl:Detail_Format")

        End Try

    End Sub

End Class
