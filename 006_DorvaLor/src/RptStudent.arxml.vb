' Prepares a student report before it runs: it creates the data collections the report fills, lays
' out its sections, and sets the header labels for custom fields. Laying out depends on
' ReportData.SubReportNo. A value of zero keeps the full layout and creates the visit-log
' collection. Any other value hides the contact, medication, procedure, alert, allergy, illness
' and visit sections, then moves the remaining detail blocks up. Each custom field's configured
' name becomes its label text, or hides the label when blank, and sets a matching uses_ flag in
' the class.
Imports GrapeCity.ActiveReports

Partial Public Class RptStudent
    Inherits NABaseRpt

    ''' <summary>
    ''' Passes values straight through to the lclTypes field, with no checking or conversion.
    ''' </summary>
    Public Property Types() As String
        Get
            Return lclTypes
        End Get
        Set(ByVal Value As String)
            lclTypes = Value
        End Set
    End Property


    ''' <summary>
    ''' ActiveReports raises ReportStart before it processes any data, so every collection and
    ''' layout change made here is in place before the report fills.
    ''' </summary>
    Private Sub RptStudent_ReportStart(sender As Object, e As System.EventArgs) Handles Me.ReportStart

        ' use REPORTSTART Properly - you should be able to EXIT SUB at any point within this method
        '   and still LOAD the report WITHOUT ERRORS

        Dim lclCust As String

        ' Every failure goes to Err_Hndler together with ReportData.UserCancelled, so the report
        ' can still load with whatever setup finished before the error.
        Try

            If naTrace Then Logit.LogMulti("RptStudent:Start - Entering")

            studs = New NAV4_DBAcc.Students

            ' Initialize the Arrays that will be used for the Data
            rpt_clinks = New NAV4_DBAcc.ContLinks
            rpt_meds = New NAV4_DBAcc.MedGenerals
            rpt_procs = New NAV4_DBAcc.Procedures
            rpt_genAlrtz = New NAV4_DBAcc.AlertGenerals
            Me.ShowRecordCount = False

            'Make Sections and Changes for Subreports only
            Label6.Top = Label5.Top
            ' In every mode the visits subreport moves into the IHP slot, and the IHP section and
            ' Label5 are hidden and collapsed onto Label1's top.
            RptSubVsts.Top = RptSubIHPs.Top
            Label5.Visible = False
            Label5.Top = Label1.Top
            RptSubIHPs.Visible = False
            RptSubIHPs.Top = Label1.Top

            ' Only the top-level report (number 0) creates rpt_vsts; in drill-down mode the visits
            ' section is hidden and the collection is never created here.
            If ReportData.SubReportNo = 0 Then
                rpt_vsts = New NAV4_DBAcc.Visit_Logs
                If naTrace Then Logit.LogMulti("RptStudent:Start - Classes initialized")
            Else
                'Make Certain Sections Invisible and move tops for subreports (ie drug alert)
                Label1.Visible = False
                ' Each hidden control is also moved to Label1.Top, so hidden sections stack at one
                ' position and leave no gap.
                RptSubConts.Visible = False
                RptSubConts.Top = Label1.Top
                Label2.Visible = False
                Label2.Top = Label1.Top
                Label3.Visible = False
                Label3.Top = Label1.Top
                RptSubMeds.Visible = False
                RptSubMeds.Top = Label1.Top
                RptSubProcs.Visible = False
                RptSubProcs.Top = Label1.Top
                AlertDtl.Visible = False
                AlertDtl.Top = Label1.Top


                AllergyDtl.Visible = False
                AllergyDtl.Top = Label1.Top
                IllnessDtl.Visible = False
                IllnessDtl.Top = Label1.Top

                Label6.Visible = False
                Label6.Top = Label1.Top
                RptSubVsts.Visible = False
                RptSubVsts.Top = Label1.Top
                'Get top dif between Immunz and Cont
                Dim topDif As Single = ImmunzDtl.Top - RptSubConts.Top
                Label4.Top = Label1.Top
                With ImmunzDtl
                    .Top = .Top - topDif
                End With
                With VisionDtl
                    .Top = .Top - topDif
                End With
                With HearingDtl
                    .Top = .Top - topDif
                End With
                With HtWtDtl
                    .Top = .Top - topDif
                End With
                With SpinalDtl
                    .Top = .Top - topDif
                End With
                With AcanthosisDtl
                    .Top = .Top - topDif
                End With
                With DentalDtl
                    .Top = .Top - topDif
                End With
                With HeadLiceDtl
                    .Top = .Top - topDif
                End With
                With BloodPressDtl
                    .Top = .Top - topDif
                End With
                ' DrugDtl moves up with the rest and stays visible, as the drug alert drill-down
                ' needs it.
                With DrugDtl
                    .Top = .Top - topDif
                End With

                If naTrace Then Logit.LogMulti("RptStudent:Start - Sections removed")
            End If
            ' ReportData.SubReportNo is the Sub Report Number used when Drill Downs occur
            '   ie. Alerts Drill Down to Student and the Student has a child record for that
            '       Alerts...Student is the parent and Alerts: the drill down is the subreport
            '       and number 1

            ' Set the HEADER Labels based on custion Field Names

            ' NOTE : Visiblity or Invisibilty (shows OR hides) of lines (ie. Custom1) is based 
            '         on whether the Text EQUALS Zero or Blank (ie. LblCustom1.Text = String.Empty)
            '         NOT elsewhere!!!

            'CustomYN_1
            lclCust = DB_Access.Get_from_Lists(NAV4_DBAcc.SharedFns.GetINISource("Global:CustomYN_1"), "Global", "CustomYN_1", "").Trim
            ' A blank or whitespace-only configured name hides the label and clears the flag;
            ' otherwise the name is shown. Each custom field below repeats this pattern with its
            ' own key, label and flag.
            If lclCust.Length = 0 Then
                lbl_Dtl8.Visible = False
                uses_CustomYN_1 = False
            Else
                ' A colon is added to the configured text, so "Bus Route" displays as "Bus
                ' Route:".
                lbl_Dtl8.Text = lclCust & ":"
                uses_CustomYN_1 = True
            End If

            lclCust = DB_Access.Get_from_Lists(NAV4_DBAcc.SharedFns.GetINISource("Global:CustomYN_2"), "Global", "CustomYN_2", "").Trim
            If lclCust.Length = 0 Then
                lbl_Dtl12.Visible = False
                uses_CustomYN_2 = False
            Else
                lbl_Dtl12.Text = lclCust & ":"
                uses_CustomYN_2 = True
            End If

            lclCust = DB_Access.Get_from_Lists(NAV4_DBAcc.SharedFns.GetINISource("Global:CustomYN_3"), "Global", "CustomYN_3", "").Trim
            If lclCust.Length = 0 Then
                lbl_Dtl13.Visible = False
                uses_CustomYN_3 = False
            Else
                lbl_Dtl13.Text = lclCust & ":"
                uses_CustomYN_3 = True
            End If

            lclCust = DB_Access.Get_from_Lists(NAV4_DBAcc.SharedFns.GetINISource("Global:CustomYN_4"), "Global", "CustomYN_4", "").Trim
            If lclCust.Length = 0 Then
                ' The fourth yes/no field uses Label8 rather than one of the lbl_Dtl labels, so
                ' keep this pairing when editing the layout.
                Label8.Visible = False
                uses_CustomYN_4 = False
            Else
                Label8.Text = lclCust & ":"
                uses_CustomYN_4 = True
            End If

            lclCust = DB_Access.Get_from_Lists(NAV4_DBAcc.SharedFns.GetINISource("Global:Custom"), "Global", "Custom", "").Trim
            If lclCust.Length = 0 Then
                lbl_Dtl14.Visible = False
                uses_Custom = False
            Else
                lbl_Dtl14.Text = lclCust & ":"
                uses_Custom = True
            End If

            lclCust = DB_Access.Get_from_Lists(NAV4_DBAcc.SharedFns.GetINISource("Global:Custom2"), "Global", "Custom2", "").Trim
            If lclCust.Length = 0 Then
                lbl_Dtl9.Visible = False
                uses_Custom2 = False
            Else
                lbl_Dtl9.Text = lclCust & ":"
                uses_Custom2 = True
            End If

            ' Custom2 formatted as a 'LIST'
            lclCust = DB_Access.Get_from_Lists(NAV4_DBAcc.SharedFns.GetINISource("Global:Custom2_List"), "Global", "Custom2_List", "").Trim
            ' Custom2_List is read as its own key and has its own flag, so it can be shown or
            ' hidden separately from Custom2.
            If lclCust.Length = 0 Then
                lbl_Dtl15.Visible = False
                uses_Custom2L = False
            Else
                lbl_Dtl15.Text = lclCust & ":"
                uses_Custom2L = True
            End If

            lclCust = DB_Access.Get_from_Lists(NAV4_DBAcc.SharedFns.GetINISource("Global:Custom4"), "Global", "Custom4", "").Trim
            If lclCust.Length = 0 Then
                lbl_Dtl6.Visible = False
                uses_Custom4 = False
            Else
                lbl_Dtl6.Text = lclCust & ":"
                uses_Custom4 = True
            End If

            ' The two custom date fields follow the same rule, using lbl_Dtl17 and Label9.
            lclCust = DB_Access.Get_from_Lists(NAV4_DBAcc.SharedFns.GetINISource("Global:Custom_Date"), "Global", "Custom_Date", "").Trim
            If lclCust.Length = 0 Then
                lbl_Dtl17.Visible = False
                uses_CustomDate = False
            Else
                lbl_Dtl17.Text = lclCust & ":"
                uses_CustomDate = True
            End If

            lclCust = DB_Access.Get_from_Lists(NAV4_DBAcc.SharedFns.GetINISource("Global:Custom_Date2"), "Global", "Custom_Date2", "").Trim
            If lclCust.Length = 0 Then
                Label9.Visible = False
                uses_CustomDate2 = False
            Else
                Label9.Text = lclCust & ":"
                uses_CustomDate2 = True
            End If

            If naTrace Then Logit.LogMulti("RptStudent:Start - Report header titles set")


        Catch ex As Exception
            ' Errors are logged under "RptStudent:ReportStart", so any labels not yet reached keep
            ' their designer text and visibility, and their flags keep their previous values.
            Err_Hndler(ex, ReportData.UserCancelled, "RptStudent:ReportStart")
        End Try

    End Sub

End Class
