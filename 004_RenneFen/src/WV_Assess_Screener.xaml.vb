' Declares the controls of the StudentInfo WPF window as Friend fields, grouped by tab: hearing
' check boxes, height and weight entry with a graph button, spinal screening, and acanthosis. Each
' field is WithEvents, so methods in this class can attach to its events with Handles clauses.
Imports Microsoft.Win32
Imports System.Resources
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup
Imports System.Windows.Interop
Imports System.Windows.Threading
Partial Public Class StudentInfo
    Inherits Window

    Friend WithEvents chk_Hearing_5 As CheckBox
    Friend WithEvents chk_Hearing_4 As CheckBox
    Friend WithEvents chk_Hearing_Caption_3 As CheckBox
    Friend WithEvents chk_Hearing_7 As CheckBox
    Friend WithEvents chk_Hearing_6 As CheckBox
    Friend WithEvents chk_Hearing_Caption_4 As CheckBox
    Friend WithEvents chk_Hearing_9 As CheckBox
    Friend WithEvents chk_Hearing_8 As CheckBox
    Friend WithEvents Tab_Scr_HtWt As TabItem
    Friend WithEvents lbl_Scrn_HtWtDescr_0 As Label
    Friend WithEvents txt_HtWt_0 As TextBox
    Friend WithEvents txt_HtWt_1 As TextBox
    Friend WithEvents txt_HtWt_2 As TextBox
    Friend WithEvents cmd_Graph As Button
    Friend WithEvents lbl_Scrn_HtWtDescr_1 As Label
    Friend WithEvents lbl_Scrn_HtWtDescr_2 As Label
    Friend WithEvents lbl_Scrn_HtWtDescr_3 As Label
    Friend WithEvents lbl_Scrn_HtWtDescr_7 As Label
    Friend WithEvents Tab_Scr_Spinal As TabItem
    ''' <summary>
    ''' These two are RadioButtons, so WPF lets only one be checked among buttons sharing a group
    ''' name or parent panel.
    ''' </summary>
    Friend WithEvents Opt_Spinal_0 As RadioButton
    Friend WithEvents Opt_Spinal_1 As RadioButton
    Friend WithEvents chk_ScrnSpnl_0 As CheckBox
    Friend WithEvents chk_ScrnSpnl_1 As CheckBox
    Friend WithEvents chk_ScrnSpnl_2 As CheckBox
    Friend WithEvents cbo_Scoliometer As ComboBox
    Friend WithEvents lbl_SpinalCat As Label
    Friend WithEvents dg_Spinal As DataGrid
    ''' <summary>
    ''' These hold the column definitions of dg_Spinal, not cell values; each row's checked state
    ''' comes from that column's binding.
    ''' </summary>
    Friend WithEvents dg_Spinal_Right As DataGridCheckBoxColumn
    Friend WithEvents dg_Spinal_Left As DataGridCheckBoxColumn
    Friend WithEvents Tab_Scr_Acanthosis As TabItem
    Friend WithEvents chk_AN_PriorTreatment As CheckBox

End Class
