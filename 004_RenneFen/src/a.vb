' Reconfigures one shared panel of labels, a list box, combo boxes, text boxes and check boxes on
' the student window so that it asks the questions for one procedure, chosen by an integer index.
' Set_AuxProcCntrls first returns the text boxes' widths and length limits to a common baseline. A
' Select Case then relabels the controls that procedure uses, empties them, and fills their
' choices from named INI lists, fixed strings or the current student's medications, then makes
' them Visible. Every procedure reuses the same controls, so the baseline reset and the per-case
' clearing keep one procedure's values and limits from reaching the next. The method sets
' Visibility only to Visible and never hides a control.
Imports RenneFen.ProjStuf

Imports NAV4_DBAcc.CntrlHelpers
Imports System.Windows.Controls

Partial Public Class StudentInfo
    Inherits System.Windows.Window

    ' txt_ProcTxt_0's MaxLength as first found, so cases 20 and 22 do not carry their limits over.
    Private txt_ProcTxt_0_BaseMaxLength As Integer = -1

#Region "Methods"

    ''' <summary>
    ''' Lays out the auxiliary procedure controls for procedure index indx. Every value from 1 to 24
    ''' has a case, and 2, 8, 18, 19, 21 and 24 share an empty one. Those indexes, and any value
    ''' outside 1 to 24, get only the baseline reset done before the Select. Each other case sets
    ''' Content, clears Items or Text, loads choices and then sets its controls Visible, in that
    ''' order.
    ''' </summary>
    Private Sub Set_AuxProcCntrls(ByVal indx As Integer)

        ' txt_ProcTxt_2 serves as the template because no case here changes its Width or
        ' MaxLength. Copying from it undoes case 14's wider phone box with its 17-character limit,
        ' and case 20's 17-character limit, on txt_ProcTxt_1.
        txt_ProcTxt_1.Width = txt_ProcTxt_2.Width
        txt_ProcTxt_1.MaxLength = txt_ProcTxt_2.MaxLength

        ' Applies the same reset to txt_ProcTxt_3, which case 10 limits to 20 characters and case
        ' 15 widens to txt_ProcTxt_0's width with a 17-character limit.
        txt_ProcTxt_3.Width = txt_ProcTxt_2.Width
        txt_ProcTxt_3.MaxLength = txt_ProcTxt_2.MaxLength

        ' The first call records txt_ProcTxt_0's starting MaxLength. -1 can only mean "not yet
        ' recorded", because a TextBox MaxLength is never negative. Each later call restores that
        ' value, so after case 22 has set it to 3, choosing case 6 brings back the original limit
        ' instead of keeping 3 characters. Only MaxLength is restored for this box, because no
        ' case here changes its Width.
        If txt_ProcTxt_0_BaseMaxLength < 0 Then txt_ProcTxt_0_BaseMaxLength = txt_ProcTxt_0.MaxLength
        txt_ProcTxt_0.MaxLength = txt_ProcTxt_0_BaseMaxLength

        ' Holds each load call's return value and, in the medication loops, the index returned by
        ' Find_Index. Each assignment overwrites the previous one.
        Dim i As Integer

        Select Case indx

            ' Suctioning uses the list, combos 0 and 3 and three check boxes, and leaves the text
            ' boxes as they were.
            Case 1
                'Suctioning

                Lbl_SI_120.Content = "Suctioning type"
                ' Emptying the list before loading means it holds only this procedure's entries,
                ' not those left by the previously chosen procedure.
                lst_ProcLst.Items.Clear()
                ' The key is passed both to INILists.GetSource and to the loader. In every case
                ' here, list loads pass False as the last argument and combo loads pass True.
                i = lst_Load_from_INI(INILists.GetSource("Suction_Type"), lst_ProcLst, "Suction_Type", False)

                Lbl_SI_121.Content = "Catheter size"
                cbo_ProcCbo_0.Items.Clear()
                ' Case 7 loads the same "Catheter_Size" key into the same combo.
                i = cbo_Load_from_INI(INILists.GetSource("Catheter_Size"), cbo_ProcCbo_0, "Catheter_Size", True)

                Lbl_SI_122.Content = "Trach. type"
                cbo_ProcCbo_3.Items.Clear()
                i = cbo_Load_from_INI(INILists.GetSource("Trach_Type"), cbo_ProcCbo_3, "Trach_Type", True)

                ' Each relabelled check box is unticked, so a tick given for the previous
                ' procedure cannot show up as an answer to the new label.
                chk_Procchk_0.Content = "Saline installation"
                chk_Procchk_0.IsChecked = False
                chk_Procchk_1.Content = "Supplemental oxygen"
                chk_Procchk_1.IsChecked = False
                chk_Procchk_2.Content = "Reinsert tube as needed"
                chk_Procchk_2.IsChecked = False

                ' Visibility is set after the content and items are in place, and only the
                ' controls this procedure uses are touched.
                Lbl_SI_120.Visibility = Windows.Visibility.Visible
                lst_ProcLst.Visibility = Windows.Visibility.Visible

                Lbl_SI_121.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_0.Visibility = Windows.Visibility.Visible

                Lbl_SI_122.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_3.Visibility = Windows.Visibility.Visible

                chk_Procchk_0.Visibility = Windows.Visibility.Visible
                chk_Procchk_1.Visibility = Windows.Visibility.Visible
                chk_Procchk_2.Visibility = Windows.Visibility.Visible

            ' Feeding uses most of the panel. It pairs the amount and duration text boxes each
            ' with a units combo, and adds a flush type and a flush amount with its own units
            ' combo.
            Case 3
                'Feeding

                Lbl_SI_120.Content = "Tube type"
                lst_ProcLst.Items.Clear()
                i = lst_Load_from_INI(INILists.GetSource("Tube_Type"), lst_ProcLst, "Tube_Type", False)

                Lbl_SI_121.Content = "Feeding method"
                cbo_ProcCbo_0.Items.Clear()
                i = cbo_Load_from_INI(INILists.GetSource("Feeding_Method"), cbo_ProcCbo_0, "Feeding_Method", True)

                Lbl_SI_126.Content = "Feeding solution"
                ' Text is cleared wherever a text box is relabelled, for the same reason the lists
                ' are emptied.
                txt_ProcTxt_0.Text = ""
                Lbl_SI_123.Content = "Solution amount"
                txt_ProcTxt_1.Text = ""
                cbo_ProcCbo_1.Items.Clear()
                ' The units for the solution amount come from the "Med_Measure" list.
                i = cbo_Load_from_INI(INILists.GetSource("Med_Measure"), cbo_ProcCbo_1, "Med_Measure", True)

                Lbl_SI_124.Content = "Duration"
                txt_ProcTxt_2.Text = ""
                cbo_ProcCbo_2.Items.Clear()
                ' Every fixed combo in this method starts with an empty item except case 14's, so
                ' the user can leave a unit unchosen.
                Add_cbo_Item(cbo_ProcCbo_2, "")
                Add_cbo_Item(cbo_ProcCbo_2, "mins")
                Add_cbo_Item(cbo_ProcCbo_2, "mL/hr")

                Lbl_SI_122.Content = "Flush type"
                cbo_ProcCbo_3.Items.Clear()
                i = cbo_Load_from_INI(INILists.GetSource("Flush_Type"), cbo_ProcCbo_3, "Flush_Type", True)

                Lbl_SI_125.Content = "Flush amount"
                txt_ProcTxt_3.Text = ""
                cbo_ProcCbo_4.Items.Clear()
                Add_cbo_Item(cbo_ProcCbo_4, "")
                Add_cbo_Item(cbo_ProcCbo_4, "mL")
                Add_cbo_Item(cbo_ProcCbo_4, "ounces")

                ' Unlike case 1, only the first check box is used here, and it carries case 1's
                ' third label.
                chk_Procchk_0.Content = "Reinsert tube as needed"
                chk_Procchk_0.IsChecked = False

                Lbl_SI_120.Visibility = Windows.Visibility.Visible
                lst_ProcLst.Visibility = Windows.Visibility.Visible

                Lbl_SI_121.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_0.Visibility = Windows.Visibility.Visible

                Lbl_SI_126.Visibility = Windows.Visibility.Visible
                txt_ProcTxt_0.Visibility = Windows.Visibility.Visible

                Lbl_SI_123.Visibility = Windows.Visibility.Visible
                txt_ProcTxt_1.Visibility = Windows.Visibility.Visible

                cbo_ProcCbo_1.Visibility = Windows.Visibility.Visible
                Lbl_SI_124.Visibility = Windows.Visibility.Visible

                txt_ProcTxt_2.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_2.Visibility = Windows.Visibility.Visible

                Lbl_SI_122.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_3.Visibility = Windows.Visibility.Visible

                Lbl_SI_125.Visibility = Windows.Visibility.Visible
                txt_ProcTxt_3.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_4.Visibility = Windows.Visibility.Visible

                chk_Procchk_0.Visibility = Windows.Visibility.Visible

            ' Bathroom help shows only an ostomy type combo and a care type list. The fill order
            ' does not matter because each call works on its own control.
            Case 4
                'Bathroom help

                Lbl_SI_121.Content = "Ostomy type"
                cbo_ProcCbo_0.Items.Clear()
                i = cbo_Load_from_INI(INILists.GetSource("Ostomy_Type"), cbo_ProcCbo_0, "Ostomy_Type", True)

                Lbl_SI_120.Content = "Care type"
                lst_ProcLst.Items.Clear()
                i = lst_Load_from_INI(INILists.GetSource("Care_Type"), lst_ProcLst, "Care_Type", False)

                Lbl_SI_121.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_0.Visibility = Windows.Visibility.Visible
                Lbl_SI_120.Visibility = Windows.Visibility.Visible
                lst_ProcLst.Visibility = Windows.Visibility.Visible

            ' Oxygen shows its units as fixed labels, Lbl_SI_127 with "%" and Lbl_SI_128 with
            ' "mL/min", beside the text boxes. This case does not touch or show the unit combos
            ' cbo_ProcCbo_1 and cbo_ProcCbo_2.
            Case 5
                'Oxygen 

                Lbl_SI_121.Content = "Oxygen type"
                cbo_ProcCbo_0.Items.Clear()
                i = cbo_Load_from_INI(INILists.GetSource("Oxygen_Type"), cbo_ProcCbo_0, "Oxygen_Type", True)

                Lbl_SI_123.Content = "Percentage"
                txt_ProcTxt_1.Text = ""
                Lbl_SI_127.Content = "%"

                Lbl_SI_124.Content = "Flow rate"
                txt_ProcTxt_2.Text = ""
                Lbl_SI_128.Content = "mL/min"

                chk_Procchk_0.Content = "Humidified"
                chk_Procchk_0.IsChecked = False

                ' The delivery type combo and its label are filled from "Delivery_Type" in the
                ' same way as the oxygen type combo above.
                Lbl_SI_122.Content = "Delivery type"
                cbo_ProcCbo_3.Items.Clear()
                i = cbo_Load_from_INI(INILists.GetSource("Delivery_Type"), cbo_ProcCbo_3, "Delivery_Type", True)

                Lbl_SI_121.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_0.Visibility = Windows.Visibility.Visible

                Lbl_SI_123.Visibility = Windows.Visibility.Visible
                txt_ProcTxt_1.Visibility = Windows.Visibility.Visible
                Lbl_SI_127.Visibility = Windows.Visibility.Visible

                Lbl_SI_124.Visibility = Windows.Visibility.Visible
                txt_ProcTxt_2.Visibility = Windows.Visibility.Visible
                Lbl_SI_128.Visibility = Windows.Visibility.Visible

                chk_Procchk_0.Visibility = Windows.Visibility.Visible

                Lbl_SI_122.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_3.Visibility = Windows.Visibility.Visible

            ' Pairs a saturation threshold (txt_ProcTxt_1 with "%") with a call list and a phone
            ' number. The phone goes in txt_ProcTxt_0, which keeps the baseline MaxLength restored
            ' at the top.
            Case 6
                'Oxygen Therapy

                Lbl_SI_123.Content = "Saturation level"
                txt_ProcTxt_1.Text = ""
                Lbl_SI_127.Content = "%"

                Lbl_SI_120.Content = "If below %, call"
                lst_ProcLst.Items.Clear()
                i = lst_Load_from_INI(INILists.GetSource("OxTher_Callist"), lst_ProcLst, "OxTher_Callist", False)

                Lbl_SI_126.Content = "Phone"
                txt_ProcTxt_0.Text = ""

                Lbl_SI_123.Visibility = Windows.Visibility.Visible
                txt_ProcTxt_1.Visibility = Windows.Visibility.Visible
                Lbl_SI_127.Visibility = Windows.Visibility.Visible

                Lbl_SI_120.Visibility = Windows.Visibility.Visible
                lst_ProcLst.Visibility = Windows.Visibility.Visible

                Lbl_SI_126.Visibility = Windows.Visibility.Visible
                txt_ProcTxt_0.Visibility = Windows.Visibility.Visible

            ' Urine catheter follows case 1's layout (list, combos 0 and 3, one check box). Case
            ' 11 shares its "Proc_Position" combo.
            Case 7
                'Urine catheter 

                Lbl_SI_120.Content = "Catheter type"
                lst_ProcLst.Items.Clear()
                i = lst_Load_from_INI(INILists.GetSource("Cath_Type"), lst_ProcLst, "Cath_Type", False)

                Lbl_SI_121.Content = "Catheter size"
                cbo_ProcCbo_0.Items.Clear()
                i = cbo_Load_from_INI(INILists.GetSource("Catheter_Size"), cbo_ProcCbo_0, "Catheter_Size", True)

                Lbl_SI_122.Content = "Position"
                cbo_ProcCbo_3.Items.Clear()
                i = cbo_Load_from_INI(INILists.GetSource("Proc_Position"), cbo_ProcCbo_3, "Proc_Position", True)

                chk_Procchk_0.Content = "Record output"
                chk_Procchk_0.IsChecked = False

                Lbl_SI_120.Visibility = Windows.Visibility.Visible
                lst_ProcLst.Visibility = Windows.Visibility.Visible

                Lbl_SI_121.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_0.Visibility = Windows.Visibility.Visible

                Lbl_SI_122.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_3.Visibility = Windows.Visibility.Visible

                chk_Procchk_0.Visibility = Windows.Visibility.Visible

            ' All choices here are fixed strings. Combo 0 offers an empty item, "Parent" and
            ' "School", and two check boxes and two text boxes complete the layout.
            Case 9

                Lbl_SI_121.Content = "Provided by"
                cbo_ProcCbo_0.Items.Clear()
                Add_cbo_Item(cbo_ProcCbo_0, "")
                Add_cbo_Item(cbo_ProcCbo_0, "Parent")
                Add_cbo_Item(cbo_ProcCbo_0, "School")

                Lbl_SI_121.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_0.Visibility = Windows.Visibility.Visible

                chk_Procchk_0.Content = "Snack optional"
                chk_Procchk_0.IsChecked = False

                chk_Procchk_1.Content = "Insulin coverage/correction"
                chk_Procchk_1.IsChecked = False

                chk_Procchk_0.Visibility = Windows.Visibility.Visible
                chk_Procchk_1.Visibility = Windows.Visibility.Visible

                ' txt_ProcTxt_0 and txt_ProcTxt_1 get new captions here. Their limits are whatever
                ' the reset at the top left: the recorded baseline and txt_ProcTxt_2's limit.
                Lbl_SI_126.Content = "Carb content (grams)"
                txt_ProcTxt_0.Text = ""
                Lbl_SI_123.Content = "Do NOT give if glucometer reading above"
                txt_ProcTxt_1.Text = ""

                Lbl_SI_126.Visibility = Windows.Visibility.Visible
                txt_ProcTxt_0.Visibility = Windows.Visibility.Visible
                Lbl_SI_123.Visibility = Windows.Visibility.Visible
                txt_ProcTxt_1.Visibility = Windows.Visibility.Visible

            ' Blood glucose monitoring shows every text box. txt_ProcTxt_0 and txt_ProcTxt_4 form
            ' the target range, with Lbl_SI_129 showing "to" between them.
            Case 10
                'Blood glucose monitoring

                Lbl_SI_120.Content = "Interventions"
                lst_ProcLst.Items.Clear()
                i = lst_Load_from_INI(INILists.GetSource("BGProc_Intervs"), lst_ProcLst, "BGProc_Intervs", False)

                ' The testing sites are fixed strings, in display order, after an empty first
                ' entry.
                Lbl_SI_121.Content = "Preferred testing site"
                cbo_ProcCbo_0.Items.Clear()
                Add_cbo_Item(cbo_ProcCbo_0, "")
                Add_cbo_Item(cbo_ProcCbo_0, "fingertip")
                Add_cbo_Item(cbo_ProcCbo_0, "continuous glucose monitor")
                Add_cbo_Item(cbo_ProcCbo_0, "palm")
                Add_cbo_Item(cbo_ProcCbo_0, "hand")
                Add_cbo_Item(cbo_ProcCbo_0, "forearm")
                Add_cbo_Item(cbo_ProcCbo_0, "upper arm")
                Add_cbo_Item(cbo_ProcCbo_0, "thigh")
                Add_cbo_Item(cbo_ProcCbo_0, "calf")

                Lbl_SI_121.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_0.Visibility = Windows.Visibility.Visible

                chk_Procchk_0.Content = "Insulin coverage/correction"
                chk_Procchk_0.IsChecked = False

                Lbl_SI_126.Content = "Target blood sugar range"
                txt_ProcTxt_0.Text = ""
                Lbl_SI_129.Content = "to"
                ' txt_ProcTxt_4 is only cleared and shown; no case resizes it or changes its
                ' limit.
                txt_ProcTxt_4.Text = ""
                Lbl_SI_123.Content = "Give glucagon if BG less than"
                txt_ProcTxt_1.Text = ""
                Lbl_SI_124.Content = "Check ketones if BG greater than"
                txt_ProcTxt_2.Text = ""
                Lbl_SI_125.Content = "Glucometer brand/model"
                txt_ProcTxt_3.Text = ""
                ' Limits the brand/model box to 20 characters. The copy from txt_ProcTxt_2 at the
                ' start of the next call replaces this limit.
                txt_ProcTxt_3.MaxLength = 20

                Lbl_SI_120.Visibility = Windows.Visibility.Visible
                lst_ProcLst.Visibility = Windows.Visibility.Visible
                chk_Procchk_0.Visibility = Windows.Visibility.Visible
                Lbl_SI_126.Visibility = Windows.Visibility.Visible
                txt_ProcTxt_0.Visibility = Windows.Visibility.Visible
                Lbl_SI_129.Visibility = Windows.Visibility.Visible
                txt_ProcTxt_4.Visibility = Windows.Visibility.Visible
                Lbl_SI_123.Visibility = Windows.Visibility.Visible
                txt_ProcTxt_1.Visibility = Windows.Visibility.Visible
                Lbl_SI_124.Visibility = Windows.Visibility.Visible
                txt_ProcTxt_2.Visibility = Windows.Visibility.Visible
                Lbl_SI_125.Visibility = Windows.Visibility.Visible
                txt_ProcTxt_3.Visibility = Windows.Visibility.Visible

            ' Blood pressure uses the list and combos 0 and 3. Case 7 loads the same
            ' "Proc_Position" key into combo 3.
            Case 11
                'Blood pressure 

                Lbl_SI_120.Content = "Cuff size"
                lst_ProcLst.Items.Clear()
                i = lst_Load_from_INI(INILists.GetSource("Proc_CuffSize"), lst_ProcLst, "Proc_CuffSize", False)

                Lbl_SI_121.Content = "Site"
                cbo_ProcCbo_0.Items.Clear()
                i = cbo_Load_from_INI(INILists.GetSource("Proc_BPSite"), cbo_ProcCbo_0, "Proc_BPSite", True)

                Lbl_SI_122.Content = "Position"
                cbo_ProcCbo_3.Items.Clear()
                i = cbo_Load_from_INI(INILists.GetSource("Proc_Position"), cbo_ProcCbo_3, "Proc_Position", True)

                Lbl_SI_120.Visibility = Windows.Visibility.Visible
                lst_ProcLst.Visibility = Windows.Visibility.Visible

                Lbl_SI_121.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_0.Visibility = Windows.Visibility.Visible

                Lbl_SI_122.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_3.Visibility = Windows.Visibility.Visible

            ' Technique uses two fixed list entries with no blank. Both combos start with one
            ' empty item and then receive the same medication codes.
            Case 12
                'I&D 

                Lbl_SI_120.Content = "Technique"
                lst_ProcLst.Items.Clear()
                Add_lst_Item(lst_ProcLst, "Clean")
                Add_lst_Item(lst_ProcLst, "Sterile")

                Lbl_SI_121.Content = "Cleansing solution"
                cbo_ProcCbo_0.Items.Clear()
                Add_cbo_Item(cbo_ProcCbo_0, "")

                Lbl_SI_122.Content = "Medication appl."
                cbo_ProcCbo_3.Items.Clear()
                Add_cbo_Item(cbo_ProcCbo_3, "")

                ' Walks the current student's medications. A medication is offered only if its
                ' Status is 2, its Med_Key is found in MedsLst_All (Find_Index gives more than
                ' -1), and that entry's Prescription is not 2. For example, with Status values 2,
                ' 2 and 1, where the second key is not found, only the first code is added. With
                ' no medications the loop runs zero times and each combo holds only its empty
                ' item.
                For x = 0 To cur_stud.Medz.Count - 1
                    With cur_stud.Medz(x)

                        If .Status = 2 Then 'Active?
                            i = MedsLst_All.Find_Index(.Med_Key)
                            If i > -1 Then
                                If MedsLst_All(i).Prescription <> 2 Then 'AS Needed?
                                    ' Each match goes into both combos, so they end up with
                                    ' identical entries in the same order.
                                    Add_cbo_Item(cbo_ProcCbo_0, MedsLst_All(i).Med_Code)
                                    Add_cbo_Item(cbo_ProcCbo_3, MedsLst_All(i).Med_Code)
                                End If
                            End If
                        End If

                    End With
                Next

                ' The precaution check box is unticked as it is relabelled, as in the other cases.
                chk_Procchk_0.Content = "Communicable cond. precaution"
                chk_Procchk_0.IsChecked = False

                Lbl_SI_120.Visibility = Windows.Visibility.Visible
                lst_ProcLst.Visibility = Windows.Visibility.Visible

                Lbl_SI_121.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_0.Visibility = Windows.Visibility.Visible

                Lbl_SI_122.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_3.Visibility = Windows.Visibility.Visible

                chk_Procchk_0.Visibility = Windows.Visibility.Visible

            ' Hygiene uses only a supplies list loaded from "Hygiene_Supplies" and one check box.
            Case 13
                'Hygiene 

                Lbl_SI_120.Content = "Supplies"
                lst_ProcLst.Items.Clear()
                i = lst_Load_from_INI(INILists.GetSource("Hygiene_Supplies"), lst_ProcLst, "Hygiene_Supplies", False)

                chk_Procchk_0.Content = "Supervision required"
                chk_Procchk_0.IsChecked = False

                Lbl_SI_120.Visibility = Windows.Visibility.Visible
                lst_ProcLst.Visibility = Windows.Visibility.Visible

                chk_Procchk_0.Visibility = Windows.Visibility.Visible

            ' The monitoring type combo has no empty first entry, so it has no blank choice.
            Case 14

                Lbl_SI_121.Content = "Monitoring type"
                cbo_ProcCbo_0.Items.Clear()
                Add_cbo_Item(cbo_ProcCbo_0, "Monitoring only")
                Add_cbo_Item(cbo_ProcCbo_0, "Monitoring & transmitting")

                Lbl_SI_126.Content = "Physician"
                txt_ProcTxt_0.Text = ""
                Lbl_SI_123.Content = "Phone"
                txt_ProcTxt_1.Text = ""
                ' Widens the phone box to txt_ProcTxt_0's width and limits it to 17 characters.
                ' The copy from txt_ProcTxt_2 at the start of the next call undoes both.
                txt_ProcTxt_1.Width = txt_ProcTxt_0.Width
                txt_ProcTxt_1.MaxLength = 17

                Lbl_SI_121.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_0.Visibility = Windows.Visibility.Visible
                Lbl_SI_126.Visibility = Windows.Visibility.Visible
                txt_ProcTxt_0.Visibility = Windows.Visibility.Visible
                Lbl_SI_123.Visibility = Windows.Visibility.Visible
                txt_ProcTxt_1.Visibility = Windows.Visibility.Visible

            ' Seizure sets txt_ProcTxt_3's width and 17-character limit before anything else, so
            ' the phone box has its phone-sized shape before it is shown. The reset at the top of
            ' the next call replaces the width and limit.
            Case 15
                'Seizure

                txt_ProcTxt_3.Width = txt_ProcTxt_0.Width
                txt_ProcTxt_3.MaxLength = 17
                txt_ProcTxt_3.Tag = "Phone"

                Lbl_SI_121.Content = "Seizure type"
                cbo_ProcCbo_0.Items.Clear()
                Add_cbo_Item(cbo_ProcCbo_0, "")
                Add_cbo_Item(cbo_ProcCbo_0, "grand mal")
                Add_cbo_Item(cbo_ProcCbo_0, "Absence")
                Add_cbo_Item(cbo_ProcCbo_0, "Myoclonic")
                Add_cbo_Item(cbo_ProcCbo_0, "Clonic")
                Add_cbo_Item(cbo_ProcCbo_0, "Tonic")
                Add_cbo_Item(cbo_ProcCbo_0, "Atonic")
                Add_cbo_Item(cbo_ProcCbo_0, "Simple")
                Add_cbo_Item(cbo_ProcCbo_0, "Complex")

                ' The seizure-time threshold uses a fixed "mins" label instead of a unit combo.
                Lbl_SI_123.Content = "Seizure time >"
                txt_ProcTxt_1.Text = ""
                Lbl_SI_127.Content = "mins"

                ' "Call" reuses the duration combo cbo_ProcCbo_2 for a fixed list of contacts, so
                ' the items case 3 gave it are replaced here.
                Lbl_SI_124.Content = "Call"
                cbo_ProcCbo_2.Items.Clear()
                Add_cbo_Item(cbo_ProcCbo_2, "")
                Add_cbo_Item(cbo_ProcCbo_2, "Parent")
                Add_cbo_Item(cbo_ProcCbo_2, "EMS")
                Add_cbo_Item(cbo_ProcCbo_2, "Medical Provider")

                Lbl_SI_125.Content = "Phone #"
                txt_ProcTxt_3.Text = ""

                ' As in the other cases, these check boxes are unticked as they are relabelled.
                chk_Procchk_0.Content = "Vagus Nerve Stimulation "
                chk_Procchk_0.IsChecked = False
                chk_Procchk_1.Content = "Emergency med. administration "
                chk_Procchk_1.IsChecked = False

                Lbl_SI_122.Content = "Medication"
                cbo_ProcCbo_3.Items.Clear()
                Add_cbo_Item(cbo_ProcCbo_3, "")

                ' Uses the same medication filter as case 12, but adds each entry only to combo 3
                ' and appends the student's strength in brackets. A Med_Code of "ABC" with
                ' Strength "10" becomes "ABC [10]". The strength comes from the student's own
                ' medication record, not from the MedsLst_All entry.
                For x = 0 To cur_stud.Medz.Count - 1
                    With cur_stud.Medz(x)

                        If .Status = 2 Then 'Active?
                            i = MedsLst_All.Find_Index(.Med_Key)
                            If i > -1 Then
                                If MedsLst_All(i).Prescription <> 2 Then 'AS Needed?
                                    Add_cbo_Item(cbo_ProcCbo_3, MedsLst_All(i).Med_Code & " [" & cur_stud.Medz(x).Strength & "]")
                                End If
                            End If
                        End If

                    End With
                Next

                ' Shows only the controls set above. Text boxes 0 and 2 and the list box are left
                ' as they were.
                Lbl_SI_121.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_0.Visibility = Windows.Visibility.Visible
                Lbl_SI_123.Visibility = Windows.Visibility.Visible
                txt_ProcTxt_1.Visibility = Windows.Visibility.Visible
                Lbl_SI_127.Visibility = Windows.Visibility.Visible

                Lbl_SI_124.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_2.Visibility = Windows.Visibility.Visible
                Lbl_SI_125.Visibility = Windows.Visibility.Visible
                txt_ProcTxt_3.Visibility = Windows.Visibility.Visible

                chk_Procchk_0.Visibility = Windows.Visibility.Visible
                chk_Procchk_1.Visibility = Windows.Visibility.Visible

                Lbl_SI_122.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_3.Visibility = Windows.Visibility.Visible

            ' Eye patch uses only fixed choices: an eye combo and a patch action combo.
            Case 16
                'Eye patch 

                Lbl_SI_121.Content = "Eye"
                cbo_ProcCbo_0.Items.Clear()
                Add_cbo_Item(cbo_ProcCbo_0, "")
                Add_cbo_Item(cbo_ProcCbo_0, "Left")
                Add_cbo_Item(cbo_ProcCbo_0, "Right")

                Lbl_SI_122.Content = "Patch"
                cbo_ProcCbo_3.Items.Clear()
                Add_cbo_Item(cbo_ProcCbo_3, "")
                Add_cbo_Item(cbo_ProcCbo_3, "Apply")
                Add_cbo_Item(cbo_ProcCbo_3, "Remove")
                Add_cbo_Item(cbo_ProcCbo_3, "Replace")

                Lbl_SI_121.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_0.Visibility = Windows.Visibility.Visible

                Lbl_SI_122.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_3.Visibility = Windows.Visibility.Visible

            ' The medication combo uses the code-and-strength format of case 15, and the Patch
            ' combo repeats case 16's choices.
            Case 17
                'Eye medication application

                Lbl_SI_121.Content = "Medication"
                cbo_ProcCbo_0.Items.Clear()
                Add_cbo_Item(cbo_ProcCbo_0, "")

                ' A student with no medication that passes the filter leaves only the empty item
                ' in this combo.
                For x = 0 To cur_stud.Medz.Count - 1
                    With cur_stud.Medz(x)

                        If .Status = 2 Then 'Active?
                            i = MedsLst_All.Find_Index(.Med_Key)
                            If i > -1 Then
                                If MedsLst_All(i).Prescription <> 2 Then 'AS Needed?
                                    Add_cbo_Item(cbo_ProcCbo_0, MedsLst_All(i).Med_Code & " [" & cur_stud.Medz(x).Strength & "]")
                                End If
                            End If
                        End If

                    End With
                Next

                Lbl_SI_122.Content = "Patch"
                cbo_ProcCbo_3.Items.Clear()
                Add_cbo_Item(cbo_ProcCbo_3, "")
                Add_cbo_Item(cbo_ProcCbo_3, "Apply")
                Add_cbo_Item(cbo_ProcCbo_3, "Remove")
                Add_cbo_Item(cbo_ProcCbo_3, "Replace")

                Lbl_SI_121.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_0.Visibility = Windows.Visibility.Visible

                Lbl_SI_122.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_3.Visibility = Windows.Visibility.Visible

            ' Both combos get the same label and the same plain medication codes through the case
            ' 12 filter, so each can be set on its own.
            Case 20

                Lbl_SI_121.Content = "Response medication"
                cbo_ProcCbo_0.Items.Clear()
                Add_cbo_Item(cbo_ProcCbo_0, "")

                Lbl_SI_122.Content = "Response medication"
                cbo_ProcCbo_3.Items.Clear()
                Add_cbo_Item(cbo_ProcCbo_3, "")

                ' Each matching code is added to both combos in one pass, so their entries stay in
                ' step.
                For x = 0 To cur_stud.Medz.Count - 1
                    With cur_stud.Medz(x)

                        If .Status = 2 Then 'Active?
                            i = MedsLst_All.Find_Index(.Med_Key)
                            If i > -1 Then
                                If MedsLst_All(i).Prescription <> 2 Then 'AS Needed?
                                    Add_cbo_Item(cbo_ProcCbo_0, MedsLst_All(i).Med_Code)
                                    Add_cbo_Item(cbo_ProcCbo_3, MedsLst_All(i).Med_Code)
                                End If
                            End If
                        End If

                    End With
                Next

                chk_Procchk_0.Content = "In AM"
                chk_Procchk_0.IsChecked = False

                chk_Procchk_1.Content = "Before activity/PE"
                chk_Procchk_1.IsChecked = False

                Lbl_SI_126.Content = "Physician"
                txt_ProcTxt_0.Text = ""
                ' The 50- and 17-character limits last only until the next call. That call
                ' restores txt_ProcTxt_0 to its recorded baseline and copies txt_ProcTxt_2's limit
                ' onto txt_ProcTxt_1.
                txt_ProcTxt_0.MaxLength = 50
                Lbl_SI_123.Content = "Phone"
                txt_ProcTxt_1.Text = ""
                txt_ProcTxt_1.MaxLength = 17

                Lbl_SI_121.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_0.Visibility = Windows.Visibility.Visible

                Lbl_SI_122.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_3.Visibility = Windows.Visibility.Visible

                chk_Procchk_0.Visibility = Windows.Visibility.Visible
                chk_Procchk_1.Visibility = Windows.Visibility.Visible

                Lbl_SI_126.Visibility = Windows.Visibility.Visible
                txt_ProcTxt_0.Visibility = Windows.Visibility.Visible
                Lbl_SI_123.Visibility = Windows.Visibility.Visible
                txt_ProcTxt_1.Visibility = Windows.Visibility.Visible

            Case 22

                ' Offers "Urine" or "Blood" after an empty first entry.
                Lbl_SI_121.Content = "Type"
                cbo_ProcCbo_0.Items.Clear()
                Add_cbo_Item(cbo_ProcCbo_0, "")
                Add_cbo_Item(cbo_ProcCbo_0, "Urine")
                Add_cbo_Item(cbo_ProcCbo_0, "Blood")

                Lbl_SI_120.Content = "Interventions"
                lst_ProcLst.Items.Clear()
                chk_Procchk_0.Content = "Test if injury/illness, nausea/vomiting"
                chk_Procchk_0.IsChecked = False
                Lbl_SI_126.Content = "Test if glucometer reading over"
                txt_ProcTxt_0.Text = ""
                ' With a three-character limit, a reading of "250" fits but "1000" does not.
                ' Lbl_SI_129 shows "mg/dL" after the box, the same label that case 10 uses for
                ' "to".
                txt_ProcTxt_0.MaxLength = 3
                Lbl_SI_129.Content = "mg/dL"

                Lbl_SI_121.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_0.Visibility = Windows.Visibility.Visible
                Lbl_SI_120.Visibility = Windows.Visibility.Visible
                lst_ProcLst.Visibility = Windows.Visibility.Visible

                chk_Procchk_0.Visibility = Windows.Visibility.Visible
                Lbl_SI_126.Visibility = Windows.Visibility.Visible
                txt_ProcTxt_0.Visibility = Windows.Visibility.Visible
                Lbl_SI_129.Visibility = Windows.Visibility.Visible

            ' These indexes need no auxiliary controls. They still get the width and limit reset
            ' at the top, and this call shows no control for them.
            Case 2, 8, 18, 19, 21, 24
                'nothing more required

            Case 23
                ' Case 23 reuses case 3's tube type list and flush type and amount controls,
                ' without the feeding fields.
                Lbl_SI_120.Content = "Tube type"
                lst_ProcLst.Items.Clear()
                i = lst_Load_from_INI(INILists.GetSource("Tube_Type"), lst_ProcLst, "Tube_Type", False)

                Lbl_SI_122.Content = "Flush type"
                cbo_ProcCbo_3.Items.Clear()
                i = cbo_Load_from_INI(INILists.GetSource("Flush_Type"), cbo_ProcCbo_3, "Flush_Type", True)

                Lbl_SI_125.Content = "Flush amount"
                txt_ProcTxt_3.Text = ""
                ' The flush units match case 3's: an empty item, "mL" and "ounces".
                cbo_ProcCbo_4.Items.Clear()
                Add_cbo_Item(cbo_ProcCbo_4, "")
                Add_cbo_Item(cbo_ProcCbo_4, "mL")
                Add_cbo_Item(cbo_ProcCbo_4, "ounces")

                Lbl_SI_120.Visibility = Windows.Visibility.Visible
                lst_ProcLst.Visibility = Windows.Visibility.Visible

                Lbl_SI_122.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_3.Visibility = Windows.Visibility.Visible

                Lbl_SI_125.Visibility = Windows.Visibility.Visible
                txt_ProcTxt_3.Visibility = Windows.Visibility.Visible
                cbo_ProcCbo_4.Visibility = Windows.Visibility.Visible

        End Select

    End Sub


#End Region

End Class
