' Fills a single-page eye-examination form from one stored assessment record. ReportStart reads
' the selection string from Tag, loads the matching records into the shared ImpAsses collection
' and cancels the report when there is no report data or nothing matches. Detail_Format then turns
' the first record's coded fields into checkbox states, text and pupil-size numbers. Option
' Compare Text makes the plain "=" tests below case-insensitive, while String.Contains stays
' case-sensitive, which is why fields are upper-cased before Contains is called.
Option Compare Text
Option Strict On
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document
Imports GrapeCity.ActiveReports.Document.Section
Imports GrapeCity.ActiveReports.SectionReportModel
Imports NAV4_DBAcc
Public Class RptImpAss_Eyes

    ''' <summary>
    ''' Filled by ReportStart and only read by Detail_Format, so it must be loaded before any detail
    ''' section is formatted.
    ''' </summary>
    Dim ImpAsses As Visit_ImpAsses

    Private Sub RptImpAss_Eyes_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        Dim ImpAssSel As String = Tag.ToString

        If IsNothing(ReportData) Then
            Cancel()
            Return
        End If

        ImpAsses = New Visit_ImpAsses
        ' Load_col returns how many records matched the selection, and that count decides whether
        ' the report is cancelled.
        RecordCount = ImpAsses.Load_col(ImpAssSel)

        If naTrace Then Logit.LogMulti("RptImpAss_Eyes:Start - Selection='" & ImpAssSel & "'; Count=" & RecordCount.ToString())
        If RecordCount = 0 Then
            Cancel()
            Return
        End If
        ' Only the first loaded record is shown, so the count is cut to one to match
        ' Detail_Format, which fills controls only when CurrentIndex is 0.
        RecordCount = 1
    End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        Dim ImpAsses_Rec As Visit_ImpAss

        Dim outS As String = ""

        Try

            ' Any later detail pass leaves the controls as they are rather than reading past the
            ' first record.
            If CurrentIndex < 1 Then
                ImpAsses_Rec = ImpAsses(CurrentIndex)

                ' Each Y/N pair checks at most one box; any other value, including empty, leaves
                ' both unchecked.
                chk_Eye_Contacts_1.Checked = (ImpAsses_Rec.Eye_ContactsGlasses.ToUpper = "Y")
                chk_Eye_Contacts_0.Checked = (ImpAsses_Rec.Eye_ContactsGlasses.ToUpper = "N")

                chk_Eye_Tracking_1.Checked = (ImpAsses_Rec.Eye_EqualTracking.ToUpper = "Y")
                chk_Eye_Tracking_0.Checked = (ImpAsses_Rec.Eye_EqualTracking.ToUpper = "N")


                chk_Eye_PupilSize_1.Checked = (ImpAsses_Rec.Eye_EqualPupilSize.ToUpper = "Y")
                chk_Eye_PupilSize_0.Checked = (ImpAsses_Rec.Eye_EqualPupilSize.ToUpper = "N")


                chk_Eye_Nystagmus_1.Checked = (ImpAsses_Rec.Eye_RestingNystagmus.ToUpper = "Y")
                chk_Eye_Nystagmus_0.Checked = (ImpAsses_Rec.Eye_RestingNystagmus.ToUpper = "N")

                chk_Eye_Conjunctiva_0.Checked = (ImpAsses_Rec.Eye_Conjunctiva.ToUpper = "NORMAL")
                chk_Eye_Conjunctiva_1.Checked = (ImpAsses_Rec.Eye_Conjunctiva.ToUpper = "REDNESS")

                outS = ImpAsses_Rec.Eye_GeneralObs.ToUpper
                ' Bracketed tokens are matched as substrings, so several can be ticked at once,
                ' e.g. "[NORMAL][WATERY]" checks boxes 0 and 2.
                chk_Eye_GeneralObs_0.Checked = outS.Contains("[NORMAL]")
                chk_Eye_GeneralObs_1.Checked = outS.Contains("[BLOODSHOT]")
                chk_Eye_GeneralObs_2.Checked = outS.Contains("[WATERY]")
                txt_Eye_GeneralObs.Text = ImpAsses_Rec.Eye_OtherNotes

                ' Short notes put a blank in the spacer label, while notes of 120 characters or
                ' more collapse it to zero height.
                If ImpAsses_Rec.Eye_OtherNotes.Length < 120 Then
                    lbl_vSpace.Text = " "
                Else
                    lbl_vSpace.Height = 0
                End If

                outS = ImpAsses_Rec.Nyst_SmoothPursuit.ToUpper
                ' The code holds side and result as pairs of letters; "LP RN" checks the
                ' left-positive and right-negative boxes and clears the other two.
                chk_Eye_SmoothPursuit_P_0.Checked = outS.Contains("LP")
                chk_Eye_SmoothPursuit_P_1.Checked = outS.Contains("RP")
                chk_Eye_SmoothPursuit_NP_0.Checked = outS.Contains("LN")
                chk_Eye_SmoothPursuit_NP_1.Checked = outS.Contains("RN")

                outS = ImpAsses_Rec.Nyst_MaxDeviation.ToUpper
                chk_Eye_DistinctNyst_P_0.Checked = outS.Contains("LP")
                chk_Eye_DistinctNyst_P_1.Checked = outS.Contains("RP")
                chk_Eye_DistinctNyst_NP_0.Checked = outS.Contains("LN")
                chk_Eye_DistinctNyst_NP_1.Checked = outS.Contains("RN")

                outS = ImpAsses_Rec.Nyst_OnsetOf.ToUpper
                chk_Eye_OnsetNyst_P_0.Checked = outS.Contains("LP")
                chk_Eye_OnsetNyst_P_1.Checked = outS.Contains("RP")
                chk_Eye_OnsetNyst_NP_0.Checked = outS.Contains("LN")
                chk_Eye_OnsetNyst_NP_1.Checked = outS.Contains("RN")

                chk_Eye_VerticalNyst_1.Checked = (ImpAsses_Rec.Nyst_Vertical = "P")
                chk_Eye_VerticalNyst_0.Checked = (ImpAsses_Rec.Nyst_Vertical = "N")

                chk_Eye_LackConvergence_1.Checked = (ImpAsses_Rec.Nyst_Convergence = "P")
                chk_Eye_LackConvergence_0.Checked = (ImpAsses_Rec.Nyst_Convergence = "N")

                ' The "##.##" custom format drops leading and trailing zeros, so 4.50 becomes
                ' "4.5" and 0 becomes an empty string before FmtNumber gets it.
                txt_Eye_RoomLight_L.Text = FmtNumber(ImpAsses_Rec.EyePS_RoomLight_L.ToString("##.##"))
                txt_Eye_RoomLight_R.Text = FmtNumber(ImpAsses_Rec.EyePS_RoomLight_R.ToString("##.##"))

                txt_Eye_Darkness_L.Text = FmtNumber(ImpAsses_Rec.EyePS_Darkness_L.ToString("##.##"))
                txt_Eye_Darkness_R.Text = FmtNumber(ImpAsses_Rec.EyePS_Darkness_R.ToString("##.##"))

                txt_Eye_DirectLight_L.Text = FmtNumber(ImpAsses_Rec.EyePS_DirectLight_L.ToString("##.##"))
                txt_Eye_DirectLight_R.Text = FmtNumber(ImpAsses_Rec.EyePS_DirectLight_R.ToString("##.##"))

                outS = ImpAsses_Rec.EyePS_Reaction2Light.ToUpper
                ' These are substring tests, so a value that holds several of these words checks
                ' each matching box.
                chk_Eye_React2Light_0.Checked = outS.Contains("LITTLE/NONE")
                chk_Eye_React2Light_1.Checked = outS.Contains("SLOW")
                chk_Eye_React2Light_2.Checked = outS.Contains("NORMAL")

                chk_Eye_ReboundDilation_1.Checked = (ImpAsses_Rec.EyePS_ReboundDilation = "P")
                chk_Eye_ReboundDilation_0.Checked = (ImpAsses_Rec.EyePS_ReboundDilation = "N")

                chk_AtRisk_Eye_1.Checked = (ImpAsses_Rec.AtRisk_Eye.ToUpper = "Y")
                chk_AtRisk_Eye_0.Checked = (ImpAsses_Rec.AtRisk_Eye.ToUpper = "N")

                ImpAsses_Rec = Nothing
            End If
        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptVisionDtl:Detail_Format")
        End Try
    End Sub

End Class
