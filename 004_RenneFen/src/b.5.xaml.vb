Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Threading
Imports System.Windows.Xps
Imports System.Windows.Xps.Serialization
Imports NAV4_DBAcc.L
Imports DorvaLor.x
Imports DorvaLor.AQSRptData
Imports DorvaLor.ESARptData
Imports DorvaLor.IARptData
Imports Microsoft.VisualBasic.Conversion
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.FileIO.SpecialDirectories
Imports Microsoft.VisualBasic.Strings
Imports VB = Microsoft.VisualBasic


Partial Public Class b
    Inherits System.Windows.Window

    ''' <summary>
    ''' Being Friend, each control field can be reached from any code in the same assembly. Being
    ''' WithEvents, its events can be bound by a method of this class through a Handles clause
    ''' naming the field.
    ''' </summary>
    Friend WithEvents cmd_2RptCriteria As System.Windows.Controls.Button
    ''' <summary>
    ''' Checking a RadioButton unchecks the others in its GroupName, or in its parent panel when no
    ''' group is set, so IsChecked here can change without any direct assignment.
    ''' </summary>
    Friend WithEvents opt_RptFor_6 As System.Windows.Controls.RadioButton
    Friend WithEvents gb_Reports As System.Windows.Controls.GroupBox
    Friend WithEvents dp_ImmAssess As System.Windows.Controls.DockPanel
    Friend WithEvents txt_ImmAssessFrom As System.Windows.Controls.TextBox
    Friend WithEvents lbl_ImmAssessTo As System.Windows.Controls.Label
    Friend WithEvents txt_ImmAssessTo As System.Windows.Controls.TextBox
    Friend WithEvents gb_FormLetter As System.Windows.Controls.GroupBox
    Friend WithEvents dp_SaveLtr As System.Windows.Controls.DockPanel
    Friend WithEvents tab_Admin_Selections As System.Windows.Controls.TabItem
    Friend WithEvents cmd_Print As System.Windows.Controls.Button
    Friend WithEvents cmd_Clear As System.Windows.Controls.Button
    Friend WithEvents cmd_CountRecs As System.Windows.Controls.Button
    ''' <summary>
    ''' Label.Content is typed Object, so a number assigned here is shown through its ToString text
    ''' rather than kept as a numeric value.
    ''' </summary>
    Friend WithEvents lbl_CountRecs As System.Windows.Controls.Label
    Friend WithEvents tab_Sel_Sub As System.Windows.Controls.TabControl
    Friend WithEvents tab_Sel_Sub_FldSelect As System.Windows.Controls.TabItem
    ''' <summary>
    ''' CheckBox.IsChecked is a Nullable(Of Boolean), so a three-state box can report Nothing; test
    ''' it against True rather than converting it straight to Boolean.
    ''' </summary>
    Friend WithEvents chk_MinimalData As System.Windows.Controls.CheckBox
    Friend WithEvents lbl_RptSelStep1 As System.Windows.Controls.Label
    Friend WithEvents tab_Sel_Sub_SavSelect As System.Windows.Controls.TabItem
    Friend WithEvents cmd_CritSave As System.Windows.Controls.Button
    Friend WithEvents txt_CriteriaName As System.Windows.Controls.TextBox
    Friend WithEvents cmd_DelSavedCrit As System.Windows.Controls.Button
    ''' <summary>
    ''' ListBox items are typed Object, so anything read back from this list must be cast to the
    ''' type that was added.
    ''' </summary>
    Friend WithEvents lst_SavedCrit As System.Windows.Controls.ListBox
    ''' <summary>
    ''' Assigning a new instance to any WithEvents field moves its Handles-bound events to the new
    ''' object and detaches the old one, so replace controls only through these fields.
    ''' </summary>
    Friend WithEvents grd_Selections As System.Windows.Controls.Grid
    Friend WithEvents dp_FldData As System.Windows.Controls.DockPanel
    Friend WithEvents grd_Criterion As System.Windows.Controls.Grid
    Friend WithEvents lbl_RptSelStep2 As System.Windows.Controls.Label
    Friend WithEvents lbl_FldName As System.Windows.Controls.Label
    Friend WithEvents chk_ReportOnSelected As System.Windows.Controls.CheckBox

End Class
