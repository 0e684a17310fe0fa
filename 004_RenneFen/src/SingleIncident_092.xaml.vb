' Declares, as part of the StudentInfo window class, the controls for visits, IHP lists, care
' plans and EAP text. Each is a Friend WithEvents field, so code in the same assembly can reach it
' and methods can bind its events with Handles clauses.
Imports System.Windows
Imports System.Windows.Controls

Imports NA_rtfEditor.NA_rtfEditor

Partial Public Class StudentInfo
    Inherits Window

#Region " Visits and IHPS Controls "

    ''' <summary>
    ''' Assigning a new control to a WithEvents field moves any Handles-bound handlers to the new
    ''' control.
    ''' </summary>
    Friend WithEvents txt_VisitDates_1 As TextBox
    Friend WithEvents cmd_Visit_Detail As Button
    Friend WithEvents cmd_CreateVisit As Button
    Friend WithEvents cbo_IHPNames As ComboBox
    Friend WithEvents lbl_IHPNames As Label
    Friend WithEvents lbl_VisitTots As Label
    Friend WithEvents lv_Visits As ListView
    Friend WithEvents gv_Visits As GridView
    Friend WithEvents tab_SI_Documents As TabItem
    Friend WithEvents tab_SI_IHPs As TabItem
    Friend WithEvents cmd_IHPChg As Button
    Friend WithEvents cmd_IHPAdd As Button
    Friend WithEvents cbo_ShowIHPs As ComboBox
    Friend WithEvents lv_IHPsList As ListView
    Friend WithEvents gv_IHPsList As GridView
    Friend WithEvents dg_IHPs As DataGrid
    ''' <summary>
    ''' A DataGrid column is not in the visual tree, so this field gives code a direct reference to
    ''' it.
    ''' </summary>
    Friend WithEvents dg_cbo_IHPCreatedBy As DataGridComboBoxColumn
    Friend WithEvents gb_CarePlans As GroupBox
    Friend WithEvents cbo_CarePlans As ComboBox
    Friend WithEvents txt_CarePlans As TextBox
    Friend WithEvents txt_IHPNotes As TextBox
    Friend WithEvents opt_IHPNicNoc As RadioButton
    Friend WithEvents cbo_IHP As ComboBox
    Friend WithEvents lbl_NN_UnAvail As Label
    Friend WithEvents opt_EAPFreeForm As RadioButton
    Friend WithEvents cbo_EAP As ComboBox
    Friend WithEvents lbl_IHPName As Label
    Friend WithEvents txt_IHPName As TextBox
    Friend WithEvents chk_IHPMedOrders As CheckBox
    Friend WithEvents cmd_IHPDisplay As Button
    ''' <summary>
    ''' RTFBox comes from the imported NA_rtfEditor namespace, not from WPF.
    ''' </summary>
    Friend WithEvents rtb_EAP As RTFBox

#End Region ' Visits and IHPS Controls

End Class
