Option Strict On
Option Explicit On

Imports System.Windows
Imports System.Windows.Automation
Imports System.Windows.Controls
Imports System.Windows.Markup


Partial Public Class StudentInfo
        Inherits System.Windows.Window

        Friend WithEvents cbo_Grade_1 As System.Windows.Controls.ComboBox

        Friend WithEvents cbo_Teacher_1 As System.Windows.Controls.ComboBox

        Friend WithEvents grd_Gen2 As System.Windows.Controls.Grid

        Friend WithEvents txt_SSN As System.Windows.Controls.TextBox

        Friend WithEvents txt_MedicaidNo As System.Windows.Controls.TextBox

        Friend WithEvents chk_CustomYN_1 As System.Windows.Controls.CheckBox

        Friend WithEvents chk_CustomYN_2 As System.Windows.Controls.CheckBox

        Friend WithEvents chk_CustomYN_3 As System.Windows.Controls.CheckBox

        Friend WithEvents chk_CustomYN_4 As System.Windows.Controls.CheckBox

        Friend WithEvents lbl_CustomDate As System.Windows.Controls.Label

        Friend WithEvents txt_CustomDate As System.Windows.Controls.TextBox

        Friend WithEvents lbl_CustomDate2 As System.Windows.Controls.Label

        Friend WithEvents txt_CustomDate2 As System.Windows.Controls.TextBox

        Friend WithEvents grd_Gen1 As System.Windows.Controls.Grid

        Friend WithEvents lv_CustomList_0 As System.Windows.Controls.ListView

        Friend WithEvents gv_CustomList_0 As System.Windows.Controls.GridView

        Friend WithEvents lv_CustomList_0_Hdr As System.Windows.Controls.GridViewColumn

        Friend WithEvents lv_CustomList_1 As System.Windows.Controls.ListView

        Friend WithEvents gv_CustomList_1 As System.Windows.Controls.GridView

        Friend WithEvents lv_CustomList_1_Hdr As System.Windows.Controls.GridViewColumn

        Friend WithEvents lv_CustomList_2 As System.Windows.Controls.ListView

        Friend WithEvents gv_CustomList_2 As System.Windows.Controls.GridView

        Friend WithEvents lv_CustomList_2_Hdr As System.Windows.Controls.GridViewColumn

        Friend WithEvents lv_CustomList_3 As System.Windows.Controls.ListView

        Friend WithEvents gv_CustomList_3 As System.Windows.Controls.GridView

        Friend WithEvents lv_CustomList_3_Hdr As System.Windows.Controls.GridViewColumn

        Friend WithEvents cmd_LocatePix As System.Windows.Controls.Button

        Friend WithEvents img_Picture As System.Windows.Controls.Image

        Friend WithEvents txt_Notes As System.Windows.Controls.TextBox

        Friend WithEvents cmd_AddStudent As System.Windows.Controls.Button
    End Class
