' Declares the controls of a WPF window as WithEvents fields, so that handlers in the class can
' attach to their events through Handles clauses.
Imports NAV4_DBAcc
Imports DorvaLor
Imports System.Data.SqlClient
Imports System.Security.Principal
Imports System.Windows.Controls

Partial Public Class b
    Inherits System.Windows.Window


#Region "FORM CONTROL"
    ''' <summary>
    ''' The school text boxes are numbered 1 through 8, so any code that builds these names from an
    ''' index must stay within that range.
    ''' </summary>
    Friend WithEvents txt_School_1 As TextBox
    Friend WithEvents txt_School_2 As TextBox
    Friend WithEvents txt_School_3 As TextBox
    Friend WithEvents txt_School_4 As TextBox
    Friend WithEvents txt_School_5 As TextBox
    Friend WithEvents txt_School_6 As TextBox
    Friend WithEvents txt_School_7 As TextBox
    Friend WithEvents txt_School_8 As TextBox
    Friend WithEvents gb_NurseData As GroupBox
    ''' <summary>
    ''' The nurse text boxes are numbered 0 and 2; no field carries the number 1.
    ''' </summary>
    Friend WithEvents txt_Nurse_0 As TextBox
    Friend WithEvents cbo_NurseInits As ComboBox
    Friend WithEvents txt_Nurse_2 As TextBox
    Friend WithEvents lv_Schools As ListView
    Friend WithEvents gv_Schools As GridView
    Friend WithEvents lv_Grades As ListView
    Friend WithEvents gv_Grades As GridView
    Friend WithEvents grd_Reports As Grid
    Friend WithEvents gb_RptType As GroupBox
    Friend WithEvents grd_rptTypes As Grid
    Friend WithEvents opt_RptFor_4 As RadioButton
#End Region

End Class
