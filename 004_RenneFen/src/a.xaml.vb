' Declares control fields for the StudentInfo window; WithEvents lets handler methods attach to
' their events through Handles clauses.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Data.SqlClient
Imports System.Windows.Controls.Primitives

Partial Public Class StudentInfo
    Inherits Window

    ''' <summary>
    ''' The phone text boxes are numbered 0 to 5, but only numbers 1 to 3 have labels declared here.
    ''' </summary>
    Friend WithEvents txt_RelPhone_0 As TextBox
    Friend WithEvents lbl_RelPhone_1 As Label
    Friend WithEvents txt_RelPhone_1 As TextBox
    Friend WithEvents txt_RelPhone_5 As TextBox
    Friend WithEvents lbl_RelPhone_2 As Label
    Friend WithEvents txt_RelPhone_2 As TextBox
    Friend WithEvents lbl_RelPhone_3 As Label
    Friend WithEvents txt_RelPhone_3 As TextBox
    Friend WithEvents txt_RelPhone_4 As TextBox
    Friend WithEvents txt_ContactNotes As TextBox
    ''' <summary>
    ''' The remaining fields are a tab item, two buttons, a combo box, a group box, a grid, and a
    ''' list view with its GridView and one column.
    ''' </summary>
    Friend WithEvents tab_SI_Alerts2 As TabItem
    Friend WithEvents cmd_AA2Chg As Button
    Friend WithEvents cmd_AA2Add As Button
    Friend WithEvents cbo_ShowAA2s As ComboBox
    Friend WithEvents gb_AA2 As GroupBox
    Friend WithEvents grd_AA2 As Grid
    Friend WithEvents lv_AA2sList As ListView
    Friend WithEvents gv_AA2sList As GridView
    Friend WithEvents lvCol_AA2Name As GridViewColumn

End Class
