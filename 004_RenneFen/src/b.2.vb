' Declares the controls of the partial WPF window class b as Friend WithEvents fields: combo
' boxes, text boxes, radio buttons, labels, buttons, layout panels, and list views with grid
' views. Because each field is WithEvents, methods elsewhere in the class can handle its events
' with Handles clauses, and assigning a new control to a field moves those handlers to it. Nothing
' here assigns the fields, so they stay Nothing until set elsewhere.
Imports NAS.DB
Imports System.Windows.Controls

Partial Public Class b
    Inherits System.Windows.Window

    Friend WithEvents cbo_FldOperation As System.Windows.Controls.ComboBox
    Friend WithEvents lbl_RptSelStep3 As System.Windows.Controls.Label
    Friend WithEvents txt_FldText0 As System.Windows.Controls.TextBox
    Friend WithEvents sp_Between As System.Windows.Controls.StackPanel
    Friend WithEvents txt_FldText1 As System.Windows.Controls.TextBox
    Friend WithEvents txt_FldText2 As System.Windows.Controls.TextBox
    Friend WithEvents sp_YandN As System.Windows.Controls.StackPanel
    Friend WithEvents opt_FldYes As System.Windows.Controls.RadioButton
    Friend WithEvents opt_FldNo As System.Windows.Controls.RadioButton
    ''' <summary>
    ''' A ListView shows columns only when a GridView, such as gv_fldValues with its
    ''' gv_fldValues_Hdr column, is set as its View.
    ''' </summary>
    Friend WithEvents lv_fldValues As System.Windows.Controls.ListView
    Friend WithEvents gv_fldValues As System.Windows.Controls.GridView
    Friend WithEvents gv_fldValues_Hdr As System.Windows.Controls.GridViewColumn
    Friend WithEvents dp_FldsCriteria As System.Windows.Controls.DockPanel
    Friend WithEvents dp_SelFld_Buttons As System.Windows.Controls.DockPanel
    Friend WithEvents cmd_FldDown As System.Windows.Controls.Button
    Friend WithEvents cmd_FldUp As System.Windows.Controls.Button
    Friend WithEvents cmd_DelSelItem As System.Windows.Controls.Button
    Friend WithEvents lv_FldsList As System.Windows.Controls.ListView
    Friend WithEvents gv_FldsList As System.Windows.Controls.GridView
    Friend WithEvents tab_Admin_GrpChanges As System.Windows.Controls.TabItem
    Friend WithEvents cmd_PrintSelected As System.Windows.Controls.Button
    Friend WithEvents cmd_DoIt As System.Windows.Controls.Button
    Friend WithEvents cmd_Retrieve As System.Windows.Controls.Button
    Friend WithEvents lbl_NumRetrieved As System.Windows.Controls.Label
    Friend WithEvents cmd_Select As System.Windows.Controls.Button
    Friend WithEvents lbl_NumSelected As System.Windows.Controls.Label
    Friend WithEvents gb_GrpActions As System.Windows.Controls.GroupBox
    ''' <summary>
    ''' WPF radio buttons that share a parent or GroupName are mutually exclusive, so checking one
    ''' unchecks the others.
    ''' </summary>
    Friend WithEvents opt_Acts_0 As System.Windows.Controls.RadioButton
    Friend WithEvents cbo_Assign_0 As System.Windows.Controls.ComboBox
    Friend WithEvents cbo_Assign_Value As System.Windows.Controls.ComboBox
    Friend WithEvents opt_Acts_1 As System.Windows.Controls.RadioButton
    Friend WithEvents cbo_Assign_1 As System.Windows.Controls.ComboBox
End Class
