' Declares the student window's named controls as fields, so code in other parts of this partial
' class can reach them and handle their events; WPF's XAML loader assigns each field through the
' IComponentConnector Connect method.
Option Strict Off
Option Explicit On

Imports System.Windows
Imports System.Windows.Controls

Partial Public Class StudentInfo

    Inherits Window
    Implements System.Windows.Markup.IComponentConnector
    ''' <summary>
    ''' WithEvents lets methods elsewhere in the partial class attach handlers with Handles clauses;
    ''' each field holds Nothing until the loader assigns it.
    ''' </summary>
    Friend WithEvents chk_LatexAllergy As CheckBox
    Friend WithEvents chk_SHARS_Proc As CheckBox
    Friend WithEvents tab_SI_Immunizations As TabItem
    Friend WithEvents chk_Exempts As CheckBox
    Friend WithEvents lbl_Assess_Date As Label
    Friend WithEvents txt_Assess_Date As TextBox
    Friend WithEvents cmd_ImmunNotice As Button
    Friend WithEvents lbl_SI_Immstat_1 As Label
    Friend WithEvents lbl_SI_Immstat_0 As Label
    Friend WithEvents lbl_SI_Immstat_2 As Label
    Friend WithEvents lbl_TBInduration As Label
    Friend WithEvents cbo_TBInduration As ComboBox
    Friend WithEvents lbl_ImmNotes As Label
    Friend WithEvents txt_ImmNotes As TextBox
    ''' <summary>
    ''' The field is typed DataGrid_SpedUp, so the matching XAML element must be of that type for
    ''' the assignment to succeed.
    ''' </summary>
    Friend WithEvents dg_Imms As DataGrid_SpedUp
    Friend WithEvents dg_cbo_ImmsExempts As DataGridComboBoxColumn
    Friend WithEvents tab_SI_Screenings As TabItem
    Friend WithEvents cmd_AddScrn As Button
    Friend WithEvents cmd_DelScrn As Button
    Friend WithEvents cmd_GrpInsert As Button
    Friend WithEvents cmd_ScrnNotice As Button
    Friend WithEvents cbo_Screen_by As ComboBox
    Friend WithEvents txt_ScrnDate As TextBox
    Friend WithEvents tab_Scr As TabControl
    Friend WithEvents Tab_Scr_Vision As TabItem
    Friend WithEvents grd_ScrnVis As Grid
    Friend WithEvents grd_NearFarData As Grid
    ''' <summary>
    ''' These names carry numeric suffixes, so code must refer to each control by its exact name.
    ''' </summary>
    Friend WithEvents cbo_Vision_1 As ComboBox
    Friend WithEvents cbo_Vision_0 As ComboBox
    Friend WithEvents cbo_Vision_2 As ComboBox
    Friend WithEvents Opt_Lens_0 As RadioButton
End Class
