' Declares, for the StudentInfo window, the PE and medication controls of the health tab as Friend
' WithEvents fields, so event handlers in this class can bind to them through Handles clauses.
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class StudentInfo
    Inherits Window

#Region "Health Info Tab"

#Region "3 Part PE"
    Friend WithEvents chk_PE_Excused As CheckBox
    ''' <summary>
    ''' Typed as DataGrid_SpedUp, unlike the plain DataGrid of dg_MedDoses, so code using this field
    ''' sees that type's members.
    ''' </summary>
    Friend WithEvents dg_AA2_Descrip As DataGrid_SpedUp
    Friend WithEvents dg_cbo_EnteredBy As DataGridComboBoxColumn
    Friend WithEvents txt_AA2Notes As TextBox
#End Region

#Region "AA2 Meds Administration Record"
    Friend WithEvents tab_SI_Medications As TabItem
    Friend WithEvents grd_Meds As Grid
    Friend WithEvents cmd_MedChg As Button
    Friend WithEvents cmd_MedAdd As Button
    Friend WithEvents cbo_ShowMeds As ComboBox
    Friend WithEvents lv_MedsList As ListView
    Friend WithEvents gv_MedsList As GridView
    Friend WithEvents cmd_MedSSChg As Button
    Friend WithEvents dg_MedDoses As DataGrid
    ''' <summary>
    ''' Assigning a new column to any of these WithEvents fields moves Handles-bound handlers to it.
    ''' </summary>
    Friend WithEvents dg_cbo_DosesDosage As DataGridComboBoxColumn
    Friend WithEvents dg_cbo_DosesFreq As DataGridComboBoxColumn
    Friend WithEvents dg_cbo_DosesRoute As DataGridComboBoxColumn
    Friend WithEvents cbo_Medlist As ComboBox
    Friend WithEvents txt_Medlist As TextBox
    Friend WithEvents txt_MedNum As TextBox
    Friend WithEvents cbo_MedMeasure As ComboBox
    Friend WithEvents cbo_MedRelease As ComboBox
    ''' <summary>
    ''' Kept as two separate fields, since WithEvents fields cannot be typed as arrays.
    ''' </summary>
    Friend WithEvents chk_Phys_Sig_0 As CheckBox
    Friend WithEvents chk_Phys_Sig_1 As CheckBox
    Friend WithEvents chk_Student_Take_Home As CheckBox
    Friend WithEvents chk_SHARS_Med As CheckBox
#End Region

#End Region

End Class
