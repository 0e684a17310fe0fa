Partial Public Class b
    Inherits System.Windows.Window

    Friend WithEvents txt_Assign_0 As System.Windows.Controls.TextBox
    Friend WithEvents opt_Acts_2 As System.Windows.Controls.RadioButton
    Friend WithEvents cbo_Assign_2 As System.Windows.Controls.ComboBox
    Friend WithEvents txt_Assign_1 As System.Windows.Controls.TextBox
    Friend WithEvents opt_Acts_3 As System.Windows.Controls.RadioButton
    Friend WithEvents txt_Export2_0 As System.Windows.Controls.TextBox
    Friend WithEvents Cmd_GrpExport As System.Windows.Controls.Button
    Friend WithEvents opt_Acts_4 As System.Windows.Controls.RadioButton
    Friend WithEvents txt_Export2_1 As System.Windows.Controls.TextBox
    Friend WithEvents Cmd_GrpArchive As System.Windows.Controls.Button
    Friend WithEvents tab_Admin_Lists As System.Windows.Controls.TabItem
    Friend WithEvents dp_MedsInput As System.Windows.Controls.DockPanel
    Friend WithEvents lbl_MedDesc As System.Windows.Controls.TextBox
    Friend WithEvents cbo_MedType As System.Windows.Controls.ComboBox
    Friend WithEvents txt_MedDesc As System.Windows.Controls.TextBox
    Friend WithEvents gb_Lists As System.Windows.Controls.GroupBox
    Friend WithEvents opt_ListType_0 As System.Windows.Controls.RadioButton
    Friend WithEvents opt_ListType_1 As System.Windows.Controls.RadioButton
    Friend WithEvents lst_Lists As System.Windows.Controls.ListBox
    Friend WithEvents txt_Edit As System.Windows.Controls.TextBox
    Friend WithEvents cbo_Edit As System.Windows.Controls.ComboBox
    Friend WithEvents lbl_LocalServer As System.Windows.Controls.Label
    Friend WithEvents lbl_ListDescrip As System.Windows.Controls.Label
    Friend WithEvents cmd_ToClip As System.Windows.Controls.Button
    Friend WithEvents cmd_ListDelete As System.Windows.Controls.Button
    Friend WithEvents cmd_ListSort As System.Windows.Controls.Button
    Friend WithEvents cmd_ListMoveUp As System.Windows.Controls.Button
    Friend WithEvents cmd_ListMoveDown As System.Windows.Controls.Button
    Friend WithEvents cmd_ListSave As System.Windows.Controls.Button
    Friend WithEvents lst_List As System.Windows.Controls.ListBox
    Friend WithEvents tab_Admin_Staff As System.Windows.Controls.TabItem
    Friend WithEvents cmd_StaffDelete As System.Windows.Controls.Button
    Friend WithEvents cmd_StaffArchive As System.Windows.Controls.Button
    Friend WithEvents cmd_StaffAdd As System.Windows.Controls.Button
End Class
