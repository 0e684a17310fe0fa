' Saves and restores the column widths of WPF grid views in application settings, copies address
' fields from one contact link to another, and works out a per-dose medication count from dosage
' text. lv_Config_Save and lv_Config_Set share one text format, widths joined by "|" with a
' trailing "|", stored under the layout name passed in. Set can only restore what Save last wrote
' under the same name. Option Compare Text makes every string comparison here case-insensitive,
' including the Select Case name matches and the field comparisons in Make_Same_Addr.
Option Compare Text

Imports System.Windows

Partial Module Generic

    Public Sub lv_Config_Save(ByVal gv As System.Windows.Controls.GridView, ByVal nam As String)
        ' Builds the width string column by column, e.g. widths 120.7 and 85 give "120|85|", since
        ' Fix drops the fraction. An auto-sized column has a Width of Double.NaN and is written as
        ' "NaN".
        Dim s As String = ""
        For ndx As Integer = 0 To gv.Columns.Count - 1
            s += Fix(gv.Columns(ndx).Width).ToString + "|"
        Next

        'Used to save the column widths of the layout in the .config file.
        Select Case nam
            Case "Admin_lv_DataFlds" : My.Settings.Admin_lv_DataFlds = s
            Case "Admin_lv_SelFlds" : My.Settings.Admin_lv_SelFlds = s

            Case "Admin_lv_FldsList" : My.Settings.Admin_lv_FldsList = s
            Case "Admin_lv_Grades" : My.Settings.Admin_lv_Grades = s
            Case "Admin_lv_ImmsList" : My.Settings.Admin_lv_ImmsList = s
            Case "Admin_lv_CS_List" : My.Settings.Admin_lv_CS_List = s
            Case "Admin_lv_CS_Fonts" : My.Settings.Admin_lv_CS_Fonts = s

            Case "NA_GainAccess_lv_SchoolList" : My.Settings.NA_GainAccess_lv_SchoolList = s
            Case "nncloc_lv_ToDo" : My.Settings.nncloc_lv_ToDo = s

            Case "StudentInfo_lv_CustomList_0" : My.Settings.StudentInfo_lv_CustomList_0 = s
            Case "StudentInfo_lv_CustomList_1" : My.Settings.StudentInfo_lv_CustomList_1 = s
            Case "StudentInfo_lv_CustomList_2" : My.Settings.StudentInfo_lv_CustomList_2 = s
            Case "StudentInfo_lv_CustomList_3" : My.Settings.StudentInfo_lv_CustomList_3 = s
            Case "StudentInfo_lv_CustomList_4" : My.Settings.StudentInfo_lv_CustomList_4 = s
            Case "StudentInfo_lv_Documents" : My.Settings.StudentInfo_lv_Documents = s
            Case "StudentInfo_lv_IHPsList" : My.Settings.StudentInfo_lv_IHPsList = s
            Case "StudentInfo_lv_Imms" : My.Settings.StudentInfo_lv_Imms = s
            Case "StudentInfo_lv_MedsList" : My.Settings.StudentInfo_lv_MedsList = s
            Case "StudentInfo_lv_ProcsList" : My.Settings.StudentInfo_lv_ProcsList = s
            Case "StudentInfo_lv_ScrnHist" : My.Settings.StudentInfo_lv_ScrnHist = s
            Case "StudentInfo_lv_ObsrvListHL" : My.Settings.StudentInfo_lv_ObsrvListHL = s
            Case "StudentInfo_lv_ObsrvListDental" : My.Settings.StudentInfo_lv_ObsrvListDental = s
            Case "StudentInfo_lv_Visits" : My.Settings.StudentInfo_lv_Visits = s

            Case "VisitDtl_lv_Checked" : My.Settings.VisitDtl_lv_Checked = s
            Case "VisitDtl_lv_Complaints_0" : My.Settings.VisitDtl_lv_Complaints_0 = s
            Case "VisitDtl_lv_Complaints_1" : My.Settings.VisitDtl_lv_Complaints_1 = s
            Case "VisitDtl_lv_IHPsList" : My.Settings.VisitDtl_lv_IHPsList = s
            Case "VisitDtl_lv_VisitRes" : My.Settings.VisitDtl_lv_VisitRes = s
            Case "VisitDtl_lv_Interventions" : My.Settings.VisitDtl_lv_Interventions = s
            Case "VisitDtl_lv_Medication" : My.Settings.VisitDtl_lv_Medication = s
            Case "VisitDtl_lv_PrivRecs" : My.Settings.VisitDtl_lv_PrivRecs = s
            Case "VisitDtl_lv_Procedure" : My.Settings.VisitDtl_lv_Procedure = s
            Case "VisitDtl_lv_Type_0" : My.Settings.VisitDtl_lv_Type_0 = s
            Case "VisitDtl_lv_Type_1" : My.Settings.VisitDtl_lv_Type_1 = s
            Case "VisitDtl_lv_Type_2" : My.Settings.VisitDtl_lv_Type_2 = s
            Case "VisitDtl_lv_Type_3" : My.Settings.VisitDtl_lv_Type_3 = s
            Case "VisitDtl_lv_Type_4" : My.Settings.VisitDtl_lv_Type_4 = s

            Case "Visits_lv_Visits_0" : My.Settings.Visits_lv_Visits_0 = s
            Case "Visits_lv_Visits_1" : My.Settings.Visits_lv_Visits_1 = s
            Case "ToDo_Clock_lv_Meds" : My.Settings.ToDo_Clock_lv_Meds = s
            Case "ToDo_Clock_lv_Visits" : My.Settings.ToDo_Clock_lv_Visits = s
            Case "ToDo_Clock_lv_Screenings" : My.Settings.ToDo_Clock_lv_Screenings = s
            Case "Loc8Cntx_lv_Matching" : My.Settings.Loc8Cntx_lv_Matching = s
            Case "Loc8Cntx_lv_Related" : My.Settings.Loc8Cntx_lv_Related = s

        End Select
        ' Persists all settings right away, so the widths survive a restart without any later save
        ' call.
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Applies stored widths to gv's columns by position. A name with no matching case leaves vals
    ''' empty, and the columns keep their current widths.
    ''' </summary>
    Public Sub lv_Config_Set(ByVal lv As System.Windows.Controls.ListView, ByVal gv As System.Windows.Controls.GridView, ByVal nam As String)
        Dim vals As String = ""

        Select Case nam
            Case "Admin_lv_DataFlds" : vals = My.Settings.Admin_lv_DataFlds
            Case "Admin_lv_SelFlds" : vals = My.Settings.Admin_lv_SelFlds

            Case "Admin_lv_FldsList" : vals = My.Settings.Admin_lv_FldsList
            Case "Admin_lv_Grades" : vals = My.Settings.Admin_lv_Grades
            Case "Admin_lv_ImmsList" : vals = My.Settings.Admin_lv_ImmsList
            Case "Admin_lv_CS_List" : vals = My.Settings.Admin_lv_CS_List
            Case "Admin_lv_CS_Fonts" : vals = My.Settings.Admin_lv_CS_Fonts

            Case "NA_GainAccess_lv_SchoolList" : vals = My.Settings.NA_GainAccess_lv_SchoolList
            Case "nncloc_lv_ToDo" : vals = My.Settings.nncloc_lv_ToDo

            Case "StudentInfo_lv_CustomList_0" : vals = My.Settings.StudentInfo_lv_CustomList_0
            Case "StudentInfo_lv_CustomList_1" : vals = My.Settings.StudentInfo_lv_CustomList_1
            Case "StudentInfo_lv_CustomList_2" : vals = My.Settings.StudentInfo_lv_CustomList_2
            Case "StudentInfo_lv_CustomList_3" : vals = My.Settings.StudentInfo_lv_CustomList_3
            Case "StudentInfo_lv_CustomList_4" : vals = My.Settings.StudentInfo_lv_CustomList_4
            Case "StudentInfo_lv_Documents" : vals = My.Settings.StudentInfo_lv_Documents
            Case "StudentInfo_lv_IHPsList" : vals = My.Settings.StudentInfo_lv_IHPsList
            Case "StudentInfo_lv_Imms" : vals = My.Settings.StudentInfo_lv_Imms
            Case "StudentInfo_lv_MedsList" : vals = My.Settings.StudentInfo_lv_MedsList
            Case "StudentInfo_lv_ProcsList" : vals = My.Settings.StudentInfo_lv_ProcsList
            Case "StudentInfo_lv_ScrnHist" : vals = My.Settings.StudentInfo_lv_ScrnHist
            Case "StudentInfo_lv_ObsrvListHL" : vals = My.Settings.StudentInfo_lv_ObsrvListHL
            Case "StudentInfo_lv_ObsrvListDental" : vals = My.Settings.StudentInfo_lv_ObsrvListDental
            Case "StudentInfo_lv_Visits" : vals = My.Settings.StudentInfo_lv_Visits

            Case "VisitDtl_lv_Checked" : vals = My.Settings.VisitDtl_lv_Checked
            Case "VisitDtl_lv_Complaints_0" : vals = My.Settings.VisitDtl_lv_Complaints_0
            Case "VisitDtl_lv_Complaints_1" : vals = My.Settings.VisitDtl_lv_Complaints_1
            Case "VisitDtl_lv_IHPsList" : vals = My.Settings.VisitDtl_lv_IHPsList
            Case "VisitDtl_lv_VisitRes" : vals = My.Settings.VisitDtl_lv_VisitRes
            Case "VisitDtl_lv_Interventions" : vals = My.Settings.VisitDtl_lv_Interventions
            Case "VisitDtl_lv_Medication" : vals = My.Settings.VisitDtl_lv_Medication
            Case "VisitDtl_lv_PrivRecs" : vals = My.Settings.VisitDtl_lv_PrivRecs
            Case "VisitDtl_lv_Procedure" : vals = My.Settings.VisitDtl_lv_Procedure
            Case "VisitDtl_lv_Type_0" : vals = My.Settings.VisitDtl_lv_Type_0
            Case "VisitDtl_lv_Type_1" : vals = My.Settings.VisitDtl_lv_Type_1
            Case "VisitDtl_lv_Type_2" : vals = My.Settings.VisitDtl_lv_Type_2
            Case "VisitDtl_lv_Type_3" : vals = My.Settings.VisitDtl_lv_Type_3
            Case "VisitDtl_lv_Type_4" : vals = My.Settings.VisitDtl_lv_Type_4

            Case "Visits_lv_Visits_0" : vals = My.Settings.Visits_lv_Visits_0
            Case "Visits_lv_Visits_1" : vals = My.Settings.Visits_lv_Visits_1
            Case "ToDo_Clock_lv_Meds" : vals = My.Settings.ToDo_Clock_lv_Meds
            Case "ToDo_Clock_lv_Visits" : vals = My.Settings.ToDo_Clock_lv_Visits
            Case "ToDo_Clock_lv_Screenings" : vals = My.Settings.ToDo_Clock_lv_Screenings
            Case "Loc8Cntx_lv_Matching" : vals = My.Settings.Loc8Cntx_lv_Matching
            Case "Loc8Cntx_lv_Related" : vals = My.Settings.Loc8Cntx_lv_Related

        End Select
        vals = vals.Trim

        If vals.Length > 0 Then
            ' The trailing "|" from Save yields one empty last element. For "120|85|" the split
            ' gives {"120","85",""} with upper bound 2.
            Dim valsList() As String = vals.Split("|")
            Dim maxNdx As Integer = valsList.GetUpperBound(0)
            ' Clamps to the existing columns so extra stored widths are ignored. With 2 columns
            ' maxNdx becomes 1. With 4 columns it stays 2, and columns 2 and 3 keep their current
            ' widths.
            If gv.Columns.Count <= maxNdx Then maxNdx = gv.Columns.Count - 1
            For ndx As Integer = 0 To maxNdx
                ' Skips the empty trailing element and any "NaN" entry, which would otherwise be
                ' passed to CType, so such columns keep their current width.
                If (IsNumeric(valsList(ndx)) AndAlso valsList(ndx) <> "NaN") Then gv.Columns(ndx).Width = CType(valsList(ndx), Integer)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies the address fields of the entry at from_indx onto the entry at to_indx. It returns
    ''' False when either index is outside 0 to Count-1 or the source has no address data. Otherwise
    ''' it returns whether any target field actually changed.
    ''' </summary>
    Public Function Make_Same_Addr(ByRef cntx As NAV4_DBAcc.ContLinks, ByVal from_indx As Integer, ByVal to_indx As Integer) As Boolean
        'For in-district gaining-school referral.
        'Copy the origin location address to the gaining school location.
        Dim from_cntx As NAV4_DBAcc.ContLink
        Dim to_cntx As NAV4_DBAcc.ContLink
        If cntx.Count > from_indx AndAlso from_indx >= 0 Then from_cntx = cntx(from_indx) Else Return False
        If cntx.Count > to_indx AndAlso to_indx >= 0 Then to_cntx = cntx(to_indx) Else Return False

        ' Each test below compares True with "field is not blank", so move_addrs is set when any
        ' one of Address1, Address2, City, Zip or Home_Phone has non-space text. State and
        ' LivesWith are not checked here.
        Dim chk_addrs_moved As Boolean = True
        With from_cntx.ContactData
            Dim move_addrs As Boolean
            If chk_addrs_moved = (.Address1.Trim.Length > 0) Then
                move_addrs = True
            ElseIf chk_addrs_moved = (.Address2.Trim.Length > 0) Then
                move_addrs = True
            ElseIf chk_addrs_moved = (.City.Trim.Length > 0) Then
                move_addrs = True
            ElseIf chk_addrs_moved = (.Zip.Trim.Length > 0) Then
                move_addrs = True
            ElseIf chk_addrs_moved = (.Home_Phone.Trim.Length > 0) Then
                move_addrs = True
            End If
            ' Stops before touching the target when the source address is entirely blank, so an
            ' empty address never overwrites a filled one.
            If Not move_addrs Then
                Dim s As String = "There is no data in the other address." + ProjStuf.CRLF
                s += "The address will not be changed."
                NAV4_DBAcc.SharedFns.ShowMsg(s, "No Address from which to Update")
                Return False
            End If
        End With

        With to_cntx.ContactData
            ' mod_addrs starts False and is set only by a copied field. Each field is copied only
            ' when it differs from the source.
            Dim mod_addrs As Boolean
            Dim s As String
            s = from_cntx.ContactData.Address1
            ' Because of Option Compare Text, "main st" and "Main St" compare equal. A change in
            ' letter case alone is therefore not copied and does not count as a modification.
            If .Address1 <> s Then .Address1 = s : mod_addrs = True

            s = from_cntx.ContactData.Address2
            If .Address2 <> s Then .Address2 = s : mod_addrs = True

            s = from_cntx.ContactData.City
            If .City <> s Then .City = s : mod_addrs = True

            s = from_cntx.ContactData.State
            If .State <> s Then .State = s : mod_addrs = True

            s = from_cntx.ContactData.Zip
            If .Zip <> s Then .Zip = s : mod_addrs = True

            ' LivesWith is copied and compared along with the address fields, though the
            ' blank-source check above ignores it.
            If .LivesWith <> from_cntx.ContactData.LivesWith Then .LivesWith = from_cntx.ContactData.LivesWith : mod_addrs = True

            s = from_cntx.ContactData.Home_Phone
            If .Home_Phone <> s Then .Home_Phone = s : mod_addrs = True

            ' Marks the target modified only when something changed, so an identical address
            ' leaves the flag untouched.
            If mod_addrs Then to_cntx.ContactData.Modified = True
            Return mod_addrs
        End With
    End Function

    ''' <summary>
    ''' Reads the leading number and the first word after it from the dosage text. It returns 0 when
    ''' the cleaned text is empty or its number is zero.
    ''' </summary>
    Public Function MedCount_Get(ByVal dosg As String) As Decimal
        'This module returns how many should be pulled out of a new bottle of meds.
        'dosg = 250 mg/taken.
        '       3.5 pills/taken.
        '       1 tablespoon/taken.
        Dim perTk As Decimal
        Dim perTkBy As String
        Dim dosgStr As String = DorvaLor.Share_Rpts.StrDeb(dosg)
        If dosgStr.Length = 0 Then
            perTk = 0 : perTkBy = ""
        Else
            ' The leading "0" puts a digit before a bare decimal, so ".5 tabs" becomes "0.5". The
            ' appended " mg " guarantees a second element, so a plain "250" gives {"0250","mg",""}
            ' and the unit defaults to "mg". For "3.5 pills/taken" the elements are
            ' {"03.5","pills/taken","mg",""}.
            Dim dosgList() As String = ("0" + dosgStr + " mg ").Split(" ")
            ' The number comes from the start of the first token, and perTkBy is the text after
            ' the first space.
            perTk = DorvaLor.Share_Rpts.GetLeadingNos(dosgList(0), True)
            perTkBy = dosgList(1)
        End If

        Dim pillsInBox As Decimal = 0
        Dim pillsInBoxBy As String = ""
        'A pill is this much,
        ' The box contains these pills.

        If perTk = 0 Then Return 0
        ' With the box count at zero, the per-dose amount is returned as parsed, e.g. 3.5 for "3.5
        ' pills/taken".
        If pillsInBox = 0 Then Return perTk
        ' Divides only when the dose unit and the box unit match, compared case-insensitively. For
        ' example, 2 tabs per dose against 10 tabs per box gives 0.2.
        If perTkBy = pillsInBoxBy Then Return perTk / pillsInBox
        Return perTk
    End Function

End Module
