' Declares the controls of the StudentInfo window's medication-tracking and procedures areas as
' fields, so the class's code can reach each one by name. Because every field is WithEvents, any
' method in the class can handle a control's events with a Handles clause.
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class StudentInfo
    Inherits System.Windows.Window

#Region "Form Controls"
    ''' <summary>
    ''' Each field is Friend, so other code in the assembly can reach these controls. Assigning a
    ''' new control to a WithEvents field moves its Handles bindings to the new instance.
    ''' </summary>
    Friend WithEvents txt_Med_Instructions As TextBox
    Friend WithEvents exp_MedCounts As Expander
    Friend WithEvents dg_MedTrack As DataGrid
    Friend WithEvents dg_cbo_MedDisposition As DataGridComboBoxColumn
    Friend WithEvents dg_cbo_TrackBrought As DataGridComboBoxColumn
    Friend WithEvents tab_SI_Procedures As TabItem
    Friend WithEvents cmd_ProcChg As Button
    Friend WithEvents cmd_ProcAdd As Button
    Friend WithEvents cbo_ShowProcs As ComboBox
    Friend WithEvents lv_ProcsList As ListView
    Friend WithEvents gv_ProcsList As GridView
    Friend WithEvents lvCol_ProcName As GridViewColumn
    Friend WithEvents dg_Procs As DataGrid
    Friend WithEvents dg_cbo_ProcFreq As DataGridComboBoxColumn
    Friend WithEvents cbo_Procedure As ComboBox
    Friend WithEvents txt_Procedure As TextBox
    Friend WithEvents txt_ProcNotes As TextBox
    Friend WithEvents Lbl_SI_121 As Label
    Friend WithEvents cbo_ProcCbo_0 As ComboBox
    Friend WithEvents Lbl_SI_120 As Label
    Friend WithEvents lst_ProcLst As ListBox
    Friend WithEvents Lbl_SI_122 As Label
    Friend WithEvents cbo_ProcCbo_3 As ComboBox
    Friend WithEvents chk_Procchk_0 As CheckBox
    Friend WithEvents chk_Procchk_1 As CheckBox
    Friend WithEvents chk_Procchk_2 As CheckBox
    Friend WithEvents Lbl_SI_126 As Label
#End Region
End Class
