' Declares fields on the StudentInfo window for combo boxes, check boxes, text boxes, a grid with
' two text columns, group boxes, a tab item and radio buttons. Each is Friend WithEvents, so code
' in the same assembly can reach it, and Handles-bound handlers follow whichever control is
' assigned to the field.
Imports System.Data.SqlClient
Imports System.Windows.Threading
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports DorvaLor

Partial Public Class StudentInfo
    Inherits System.Windows.Window

    ''' <summary>
    ''' These fields start as Nothing, so using one before a control is assigned throws a
    ''' NullReferenceException.
    ''' </summary>
    Friend WithEvents cbo_DrugReason As ComboBox
    Friend WithEvents cbo_DrugResult As ComboBox
    Friend WithEvents chk_Drug_Notify As CheckBox
    Friend WithEvents txt_ScrnNotes As TextBox
    Friend WithEvents dg_ScrnHist As DataGrid
    Friend WithEvents dg_ScrnHist_Col1 As DataGridTextColumn
    Friend WithEvents dg_ScrnHist_Col2 As DataGridTextColumn
    Friend WithEvents gb_Screen_1 As GroupBox
    Friend WithEvents chk_ScrnRes_Pass As CheckBox
    Friend WithEvents chk_ScrnRes_Fail As CheckBox
    Friend WithEvents gb_Screen_0 As GroupBox
    Friend WithEvents chk_Disposition_0 As CheckBox
    Friend WithEvents chk_Disposition_1 As CheckBox
    Friend WithEvents cbo_Under_Care As ComboBox
    Friend WithEvents chk_Disposition_2 As CheckBox
    Friend WithEvents chk_LiceTreatment As CheckBox
    Friend WithEvents cbo_SpinalCare As ComboBox
    Friend WithEvents tab_SI_Visits As TabItem
    ''' <summary>
    ''' Declaration order here does not affect how these radio buttons group or display.
    ''' </summary>
    Friend WithEvents opt_Time_0 As RadioButton
    Friend WithEvents opt_Time_7 As RadioButton
    Friend WithEvents opt_Time_1 As RadioButton
    Friend WithEvents opt_Time_2 As RadioButton
    Friend WithEvents opt_Time_3 As RadioButton
    Friend WithEvents opt_Time_4 As RadioButton
    Friend WithEvents opt_Time_5 As RadioButton
    Friend WithEvents opt_Time_6 As RadioButton
    Friend WithEvents opt_Time_8 As RadioButton
    Friend WithEvents txt_VisitDates_0 As TextBox

End Class
